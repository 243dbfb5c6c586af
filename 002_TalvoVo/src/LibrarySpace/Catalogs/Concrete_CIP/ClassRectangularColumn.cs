using System.Linq;

namespace TalvoVo.LibrarySpace.Catalogs.Concrete_CIP
{
    /// <summary>
    /// User has imported a rectangular concrete section.
    /// </summary>
    public class ClassRectangularColumn : AbsClassProfileFrameConcrete
    {
        #region Dynamic format for profiles name.
        /// <summary>
        /// Composite format with two placeholders; arguments 600 and 400 give "600*400".
        /// </summary>
        private const string DynamicName = "{0}*{1}";
        #endregion

        #region Others params.
        /// <summary>
        /// Only m_RebarType is written by the ReadSection methods shown here.
        /// </summary>
        private int m_RebarType;
        private double m_CoverTop;
        private double m_CoverBot;
        private double m_TopLeftArea;
        private double m_TopRightArea;
        private double m_BotLeftArea;
        private double m_BotRightArea;
        /// <summary>
        /// These names match the Pattern, ConfineType and Cover parameters of GetRebarColumn in
        /// ICIP.
        /// </summary>
        private int m_Pattern;
        private int m_ConfineType;
        private double m_Cover;
        #endregion

        #region Priperty.
        /// <summary>
        /// Gets or sets the RebarType.
        /// </summary>
        public int RebarType
        {
            // Returns the cached value; setting it changes only this object, not the model.
            get { return m_RebarType; }
            set { m_RebarType = value; }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// Create an instance class with out parameters.
        /// Please assign name.
        /// </summary>
        public ClassRectangularColumn()
        {

        }
        #endregion

        #region Read Section Cast-In-Place Rectangular Column Properties
        /// <summary>
        /// Read property data from ETABS.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">ETABS interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // GetRectangle fills m_T3 and m_T2. The next call then overwrites m_result, so it
            // holds the GetTypeRebar return value.
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
        }

        /// <summary>
        /// Read property data from SAP2000.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">SAP2000 interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            // Same two-call sequence as the ETABS overload.
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
        }

        /// <summary>
        /// Read property data from CSiBridge.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">CSiBridge interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            // Same two-call sequence, against the CSiBridge interface.
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
        }
        #endregion
    }
}
