namespace TalvoVo.LibrarySpace.Catalogs.Concrete_CIP
{
    /// <summary>
    /// A rectangular beam that also reads its rebar covers and its four corner steel areas.
    /// </summary>
    public class ClassRectangularBeam : AbsClassProfileFrameConcrete
    {
        #region Dynamic format for profiles name.
        /// <summary>
        /// Composite format with two placeholders; arguments 500 and 300 give "500*300".
        /// </summary>
        private const string DynamicName = "{0}*{1}";
        #endregion
        #region Others params.
        /// <summary>
        /// These fields are written only by ReadSection and stay 0 until it runs.
        /// </summary>
        private int m_RebarType;
        private double m_CoverTop;
        private double m_CoverBot;
        /// <summary>
        /// The four areas are filled in the order top left, top right, bottom left, bottom right,
        /// as GetRebarBeam lists them.
        /// </summary>
        private double m_TopLeftArea;
        private double m_TopRightArea;
        private double m_BotLeftArea;
        private double m_BotRightArea;
        #endregion

        #region Priperty.
        /// <summary>
        /// Gets or sets the m_RebarType.
        /// </summary>
        public int RebarType
        {
            get { return m_RebarType; }
            set { m_RebarType = value; }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// Create an instance class with out parameters.
        /// Please assign name.
        /// </summary>
        public ClassRectangularBeam()
        {

        }
        #endregion

        #region Read Section Cast-In-Place Rectangular Beam Properties
        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">ETABS interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // GetRectangle fills m_T3 and m_T2. Each later call overwrites m_result, so it ends up
            // holding the GetRebarBeam return value.
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
            // All six trailing refs are doubles, so the compiler cannot catch a swapped pair. Keep
            // the order exactly as the GetRebarBeam signature lists it. The material names go into
            // the inherited m_MatPropLong and m_MatPropConfine.
            m_result = m_link.GetRebarBeam(m_name, ref m_MatPropLong, ref m_MatPropConfine, ref m_CoverTop, ref m_CoverBot,
                ref m_TopLeftArea, ref m_TopRightArea, ref m_BotLeftArea, ref m_BotRightArea);
        }

        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">SAP2000 interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            // Same three-call sequence and argument order as the ETABS overload.
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
            m_result = m_link.GetRebarBeam(m_name, ref m_MatPropLong, ref m_MatPropConfine, ref m_CoverTop, ref m_CoverBot,
                ref m_TopLeftArea, ref m_TopRightArea, ref m_BotLeftArea, ref m_BotRightArea);
        }

        /// <summary>
        /// Read property data.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">CSiBridge interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            // Same three-call sequence, against the CSiBridge interface.
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Color, ref m_Notes, ref m_GUID);
            m_result = m_link.GetTypeRebar(m_name, ref m_RebarType);
            m_result = m_link.GetRebarBeam(m_name, ref m_MatPropLong, ref m_MatPropConfine, ref m_CoverTop, ref m_CoverBot,
                ref m_TopLeftArea, ref m_TopRightArea, ref m_BotLeftArea, ref m_BotRightArea);
        }
        #endregion
    }
}
