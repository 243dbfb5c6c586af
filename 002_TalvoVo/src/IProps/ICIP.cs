/*
 * Declares calls for cast-in-place concrete frame sections: circle, L, tee and rectangle shapes,
 * plus the rebar settings attached to a section. The catalog column classes read a shape with
 * GetCircle or GetRectangle and then call GetTypeRebar on the same name. The rectangular beam
 * class follows those two calls with GetRebarBeam.
 */
namespace TalvoVo.IProps
{
    interface ICIP
    {
        int GetCircle(string Name, ref string FileName, ref string MatProp, ref double T3, ref int Color, ref string Notes, ref string GUID);
        int SetCircle(string Name, string MatProp, double T3, int Color = -1, string Notes = "", string GUID = "");

        /// <summary>
        /// The L carries two web thicknesses, TwC and TwT, and both mirror flags; the tee has TwF
        /// and TwT with MirrorAbout3 only.
        /// </summary>
        int GetConcreteL(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double TwC, ref double TwT, ref bool MirrorAbout2, ref bool MirrorAbout3, ref int Color, ref string Notes, ref string GUID);
        int GetConcreteTee(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double TwF, ref double TwT, ref bool MirrorAbout3, ref int Color, ref string Notes, ref string GUID);

        int GetRectangle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref int Color, ref string Notes, ref string GUID);

        /// <summary>
        /// Rebar calls carry no FileName, Color, Notes or GUID; a section's material and geometry
        /// come from the shape call made first on the same name.
        /// </summary>
        int GetRebarBeam(string Name, ref string MatPropLong, ref string MatPropConfine, ref double CoverTop, ref double CoverBot, ref double TopLeftArea, ref double TopRightArea, ref double BotLeftArea, ref double BotRightArea);
        int GetRebarColumn(string Name, ref string MatPropLong, ref string MatPropConfine, ref int Pattern, ref int ConfineType, ref double Cover, ref int NumberCBars, ref int NumberR3Bars, ref int NumberR2Bars, ref string RebarSize, ref string TieSize, ref double TieSpacingLongit, ref int Number2DirTieBars, ref int Number3DirTieBars, ref bool ToBeDesigned);
        /// <summary>
        /// Takes the same arguments as GetRebarColumn in the same order, then three more at the
        /// end: LongitCornerRebarSize, LongitRebarArea and LongitCornerRebarArea.
        /// </summary>
        int GetRebarColumn_1(string Name, ref string MatPropLong, ref string MatPropConfine, ref int Pattern, ref int ConfineType, ref double Cover, ref int NumberCBars, ref int NumberR3Bars, ref int NumberR2Bars, ref string RebarSize, ref string TieSize, ref double TieSpacingLongit, ref int Number2DirTieBars, ref int Number3DirTieBars, ref bool ToBeDesigned, ref string LongitCornerRebarSize, ref double LongitRebarArea, ref double LongitCornerRebarArea);
        int GetTypeRebar(string Name, ref int MyType);

        int SetConcreteL(string Name, string MatProp, double T3, double T2, double Tf, double TwC, double TwT, bool MirrorAbout2, bool MirrorAbout3, int Color = -1, string Notes = "", string GUID = "");
        int SetConcreteTee(string Name, string MatProp, double T3, double T2, double Tf, double TwF, double TwT, bool MirrorAbout3, int Color = -1, string Notes = "", string GUID = "");
        int SetRectangle(string Name, string MatProp, double T3, double T2, int Color = -1, string Notes = "", string GUID = "");

        /// <summary>
        /// SetRebarBeam and SetRebarColumn take the same values as their Get counterparts, in the
        /// same order, all by value and none optional.
        /// </summary>
        int SetRebarBeam(string Name, string MatPropLong, string MatPropConfine, double CoverTop, double CoverBot, double TopLeftArea, double TopRightArea, double BotLeftArea, double BotRightArea);
        int SetRebarColumn(string Name, string MatPropLong, string MatPropConfine, int Pattern, int ConfineType, double Cover, int NumberCBars, int NumberR3Bars, int NumberR2Bars, string RebarSize, string TieSize, double TieSpacingLongit, int Number2DirTieBars, int Number3DirTieBars, bool ToBeDesigned);

    }


}
