/*
 * Declares a contract for reading a column section's reinforcement settings by name, plus a
 * variant returning extra longitudinal bar details.
 */
namespace TalvoVo.LibrarySpace.Catalogs.Concrete_CIP
{
    interface colreb
    {
        /// <summary>
        /// Only the name is passed by value; every other argument is by ref, so an implementation
        /// can write values back into the caller's variables.
        /// </summary>
        int GetRebarColumn(string m_Name, ref string m_MatPropLong, ref string m_MatPropConfine, ref int m_Pattern, ref int m_ConfineType, ref double m_Cover, ref int m_NumberCBars, ref int m_NumberR3Bars, ref int m_NumberR2Bars, ref string m_RebarSize, ref string m_TieSize, ref double m_TieSpacingLongit, ref int m_Number2DirTieBars, ref int m_Number3DirTieBars, ref bool m_ToBeDesigned);
        /// <summary>
        /// Same arguments and order as GetRebarColumn, followed by three more ref parameters.
        /// </summary>
        int GetRebarColumn_1(string m_Name, ref string m_MatPropLong, ref string m_MatPropConfine, ref int m_Pattern, ref int m_ConfineType, ref double m_Cover, ref int m_NumberCBars, ref int m_NumberR3Bars, ref int m_NumberR2Bars, ref string m_RebarSize, ref string m_TieSize, ref double m_TieSpacingLongit, ref int m_Number2DirTieBars, ref int m_Number3DirTieBars, ref bool m_ToBeDesigned, ref string m_LongitCornerRebarSize, ref double m_LongitRebarArea, ref double m_LongitCornerRebarArea);
    }
}
