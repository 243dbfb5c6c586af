/*
 * Reads a plate section. The ETABS overload uses GetPlate, while SAP2000 and CSiBridge use
 * GetRectangle, and all three store the return code in m_result.
 */
using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    public class Plate : AbsClassProfileFrameSteel
    {
        private const string DynamicName = "PL{0}*{1}";

        public Plate() { }

        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // The second dimension goes into m_Tw, not m_T2, in all three overloads, so T2 and Tf
            // stay at 0.
            m_result = m_link.GetPlate(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetRectangle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

    }
}
