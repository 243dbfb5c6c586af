/*
 * Declares frame-section calls for hot-rolled steel shapes in the get/set style of the CSi
 * cPropFrame interface. Each Get fills caller variables through ref parameters and returns an int,
 * and each Set takes the same dimensions by value. Only Get reports FileName, so a section read
 * with GetX can be written back with SetX by dropping that argument. Shapes are split into plain
 * shapes, shapes with a radius and mirror flags, and double shapes with a spacing Dis.
 */
namespace TalvoVo.IProps
{
    /// <summary>
    /// Declared without an access modifier, so it is internal to the assembly, while the two
    /// interfaces below are public.
    /// </summary>
    interface IHotRolled
    {
        /// <summary>
        /// Every ref argument must be a definitely assigned variable before the call. Color, Notes
        /// and GUID are optional on every Set and default to -1 and empty strings when omitted.
        /// </summary>
        int GetRod(string Name, ref string FileName, ref string MatProp, ref double T3, ref int Color, ref string Notes, ref string GUID);
        int SetRod(string Name, string MatProp, double T3, int Color = -1, string Notes = "", string GUID = "");

        int GetPipe(string Name, ref string FileName, ref string MatProp, ref double T3, ref double TW, ref int Color, ref string Notes, ref string GUID);
        int SetPipe(string Name, string MatProp, double T3, double TW, int Color = -1, string Notes = "", string GUID = "");

        int SetPlate(string Name, string MatProp, double T3, double T2, int Color = -1, string Notes = "", string GUID = "");
        int GetPlate(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref int Color, ref string Notes, ref string GUID);

        int GetAngle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID);

        int SetAngle(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "");

        int GetChannel(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID);

        int SetChannel(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "");

        /// <summary>
        /// GetTee has the same argument list as the cPropFrame.GetTee call in the Tee catalog
        /// class, which passes its inherited m_ fields in this order.
        /// </summary>
        int GetTee(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID);

        int SetTee(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "");

        int GetTube(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID);
        int SetTube(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "");

        int GetISection(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double T2b, ref double Tfb, ref int Color, ref string Notes, ref string GUID);
        int SetISection(string Name, string MatProp, double T3, double T2, double Tf, double Tw, double T2b, double Tfb, int Color = -1, string Notes = "", string GUID = "");
    }


    public interface ISteel_HotRolled_R
    {
        /// <summary>
        /// Compared with IHotRolled, the angle adds r and both mirror flags, while the tee adds r
        /// but only MirrorAbout3; Set takes them in the same order.
        /// </summary>
        int GetSteelAngle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double r, ref bool MirrorAbout2, ref bool MirrorAbout3, ref int Color, ref string Notes, ref string GUID);
        int GetSteelTee(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double r, ref bool MirrorAbout3, ref int Color, ref string Notes, ref string GUID);

        int SetSteelAngle(string Name, string MatProp, double T3, double T2, double Tf, double Tw, double r, bool MirrorAbout2, bool MirrorAbout3, int Color = -1, string Notes = "", string GUID = "");
        int SetSteelTee(string Name, string MatProp, double T3, double T2, double Tf, double Tw, double r, bool MirrorAbout3, int Color = -1, string Notes = "", string GUID = "");
    }

    public interface ISteel_HotRolled_Doubles
    {
        int GetDblAngle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double Dis, ref int Color, ref string Notes, ref string GUID);
        int GetDblChannel(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double Dis, ref int Color, ref string Notes, ref string GUID);

        int SetDblAngle(string Name, string MatProp, double T3, double T2, double Tf, double Tw, double Dis, int Color = -1, string Notes = "", string GUID = "");
        int SetDblChannel(string Name, string MatProp, double T3, double T2, double Tf, double Tw, double Dis, int Color = -1, string Notes = "", string GUID = "");
        }
}
