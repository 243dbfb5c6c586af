using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    public class ISection : AbsClassProfileFrameSteel
    {
        private const string DynamicName = "WI{0}-{1}-{2}*{3}";
        /// <summary>
        /// An instance field rather than a const, with six placeholders where DynamicName has four.
        /// </summary>
        private string DynamicName_2 = "WI{0}-{1}-{2}*{3}-{4}*{5}";


        /// <summary>
        /// Exist only on ISection. GetISection writes them by ref right after Tw, so they stay at 0
        /// until a ReadSection call.
        /// </summary>
        private double m_T2b;
        private double m_Tfb;

        public double T2b
        {
            get { return m_T2b; }
            set { m_T2b = value; }
        }

        public double Tfb
        {
            get { return m_Tfb; }
            set { m_Tfb = value; }
        }


        public ISection() { }

        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // The argument order is T3, T2, Tf, Tw, then T2b and Tfb. All three overloads keep
            // this order.
            m_result = m_link.GetISection(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_T2b, ref m_Tfb, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetISection(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_T2b, ref m_Tfb, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetISection(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_T2b, ref m_Tfb, ref m_Color, ref m_Notes, ref m_GUID);
        }

    }
}
