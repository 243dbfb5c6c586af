/*
 * Reads an angle frame section into the inherited steel fields. Each overload passes the same
 * fields by ref to its host's GetAngle and stores the return code in m_result.
 */
using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled
{
    public class Angle : AbsClassProfileFrameSteel
    {
        private const string DynamicName = "L{0}*{1}*{2}";

        public Angle() { }

        public override void ReadSection(ETABSv1.cPropFrame m_link, string m_name)
        {
            // The ref order T3, T2, Tf, Tw fixes which inherited field receives each dimension.
            // The SAP2000 and CSiBridge overloads keep the same order.
            m_result = m_link.GetAngle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(SAP2000v1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetAngle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }

        public override void ReadSection(CSiBridge1.cPropFrame m_link, string m_name)
        {
            m_result = m_link.GetAngle(m_name, ref m_FileName, ref m_MatProp, ref m_T3, ref m_T2, ref m_Tf, ref m_Tw, ref m_Color, ref m_Notes, ref m_GUID);
        }
    }
}
