/*
 * Reads a channel section into the inherited steel fields. Each host overload calls its GetChannel
 * with identical arguments and stores the return code in m_result.
 */
using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    public class Channel : AbsClassProfileFrameSteel
    {
        private const string DynamicName = "U{0}*{1}*{2}";

        public Channel() { }

        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // Arguments go in the order T3, T2, Tf, Tw, so swapping them would store the
            // dimensions in the wrong properties.
            m_result = m_link.GetChannel(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetChannel(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetChannel(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }
    }
}
