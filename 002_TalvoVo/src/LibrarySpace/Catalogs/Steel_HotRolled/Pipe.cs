/*
 * Reads a pipe section. Each host overload calls its GetPipe and stores the return code in
 * m_result.
 */
using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    public class Pipe : AbsClassProfileFrameSteel
    {
        private const string DynamicName = "CHS{0}*{1}";

        public Pipe() { }

        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // Only m_T3 and m_Tw are passed by ref, so T2 and Tf stay at 0 for a pipe after any of
            // the three reads.
            m_result = m_link.GetPipe(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetPipe(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetPipe(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

    }
}
