namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    /// <summary>
    /// User has imported a Steel Tee section.
    /// </summary>
    public class Tee : AbsClassProfileFrameSteel
    {
        #region Dynamic format for profiles name.
        /// <summary>
        /// Composite format with four placeholders, filled in argument order by string.Format;
        /// arguments 200, 100, 10 and 8 give "T200-100-10-8".
        /// </summary>
        private const string DynamicName = "T{0}-{1}-{2}-{3}";
        #endregion

        #region Constructor
        /// <summary>
        /// Create an instance class with out parameters.
        /// Please assign name.
        /// </summary>
        public Tee()
        {
        }
        #endregion

        #region Read Section Steel Tee Properties
        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">ETABS interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // The ref arguments bind by position to the GetTee signature, so the field order here
            // must follow it. m_result keeps the integer that the API call returns.
            m_result = m_link.GetTee(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">SAP2000 interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            // Same call shape as the ETABS overload; the SAP2000 GetTee takes the same arguments
            // in the same order.
            m_result = m_link.GetTee(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">CSiBridge interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            // Same call shape as the other overloads, against the CSiBridge interface.
            m_result = m_link.GetTee(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }
        #endregion
    }
}
