using System.Linq;

namespace TalvoVo.LibrarySpace.Catalogs.Concrete_PC
{
    public class ClassPrecast_I : AbsClassProfileFrameConcrete
    {
        #region Dynamic format for profiles name.
        /// <summary>
        /// Composite format with eight placeholders and a fixed trailing "*0"; arguments 1 to 8
        /// give "CRH_I_A1*2*3*4*5*6*7*8*0".
        /// </summary>
        private const string DynamicName = "CRH_I_A{0}*{1}*{2}*{3}*{4}*{5}*{6}*{7}*0";
        #endregion
        #region Others params.
        private double b;
        private double c;
        private double d;
        private double e1;
        private double f;
        private double g;
        private double bw;
        private double hh;
        private double ch;
        /// <summary>
        /// BBB, TTT and DDD stay null until a ReadSection call fills them through ref; their
        /// lengths are whatever the API returns.
        /// </summary>
        private double[] BBB;
        private double[] TTT;
        private double[] DDD;
        #endregion Params 


        #region Constructor
        /// <summary>
        /// Create an instance class with out parameters.
        /// Please assign name.
        /// </summary>
        public ClassPrecast_I()
        {

        }
        #endregion
        #region Read Section Precast Beam Properties
        /// <summary>
        /// Read property data from ETABS.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">ETABS interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {

        }

        /// <summary>
        /// Read property data from SAP2000.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">SAP2000 interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            // The arrays go in the API's B, D, T order, so DDD comes before TTT even though they
            // are declared the other way round. The single C value lands in c.
            m_result = m_link.GetPrecastI_1(m_name, ref m_FileName, ref m_MatProp, ref BBB, ref DDD, ref TTT, ref c, ref m_Color, ref m_Notes, ref m_GUID);
        }

        /// <summary>
        /// Read property data from CSiBridge.
        /// The name serves to establish the link.
        /// </summary>
        /// <param name="m_link">CSiBridge interface.</param>
        /// <param name="m_name">Proerties section name(identifier).</param>
        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            // Same argument order as the SAP2000 overload: B, D, T, then C.
            m_result = m_link.GetPrecastI_1(m_name, ref m_FileName, ref m_MatProp, ref BBB, ref DDD, ref TTT, ref c, ref m_Color, ref m_Notes, ref m_GUID);
        }
        #endregion
    }
}
