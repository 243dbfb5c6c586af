/*
 * Reads a rod section. ETABS uses GetRod, while SAP2000 and CSiBridge use GetCircle, and each
 * stores the return code in m_result.
 */
using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    public class Rod : AbsClassProfileFrameSteel
    {
        private const string DynamicName = "ROD{0}";

        public Rod() { }

        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // Only m_T3 is filled, so T2, Tw and Tf remain at 0 for a rod.
            m_result = m_link.GetRod(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetCircle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetCircle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Color, ref m_Notes, ref m_GUID);
        }

    }
}
