namespace TalvoVo.LibrarySpace.Catalogs.Concrete_CIP
{
    public class ClassCircularColumn : AbsClassProfileFrameConcrete
    {
        #region Dynamic format for profiles name.
        /// <summary>
        /// Composite format with one placeholder; an argument of 600 gives "D600".
        /// </summary>
        private const string DynamicName = "D{0}";
        #endregion

        #region Others params.
        /// <summary>
        /// Integer code written by GetTypeRebar; it stays 0 until a ReadSection call runs.
        /// </summary>
        private int m_RebarType;
        #endregion

        #region Priperty.
        /// <summary>
        /// Gets or sets the RebarType.
        /// </summary>
        public int RebarType
        {
            // Reads the cached field only; it does not query the model again.
            get { return m_RebarType; }
            set { m_RebarType = value; }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// Create an instance class with out parameters.
        /// Please assign name.
        /// </summary>
        public ClassCircularColumn()
        {

        }
        #endregion
        #region Read Section Cast-In-Place Circular Column.Properties
        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">ETABS interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // GetCircle fills only m_T3 among the dimension fields. Any other inherited dimensions
            // keep their previous values.
            m_result = m_link.GetCircle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Color, ref m_Notes, ref m_GUID);
            // After this line m_result holds only the return value of GetTypeRebar, so the
            // GetCircle return value is replaced.
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
        }

        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">SAP2000 interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            // Same two-call sequence as the ETABS overload, with the same replacement of m_result.
            m_result = m_link.GetCircle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
        }

        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">CSiBridge interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            // Same two-call sequence, against the CSiBridge interface.
            m_result = m_link.GetCircle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
        }
        #endregion
    }
}
