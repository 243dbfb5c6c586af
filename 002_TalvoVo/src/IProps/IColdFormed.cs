/*
 * Declares get and set calls for eight cold-formed steel shapes: box, C, hat, I, L, pipe, T and Z.
 * Each pair shares one dimension list. Get adds FileName and ref outputs, and Set adds optional
 * Color, Notes and GUID.
 */
namespace TalvoVo.IProps
{
    interface IColdFormed
    {
        /// <summary>
        /// Thickness and Radius stand in place of the Tf and Tw of the hot-rolled shapes; every
        /// shape here takes Thickness, and all but the pipe take Radius.
        /// </summary>
        int GetColdBox(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Thickness, ref double Radius, ref int Color, ref string Notes, ref string GUID);
        /// <summary>
        /// LipDepth appears only for C, hat, L and Z, always right after Radius.
        /// </summary>
        int GetColdC(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Thickness, ref double Radius, ref double LipDepth, ref int Color, ref string Notes, ref string GUID);
        int GetColdHat(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Thickness, ref double Radius, ref double LipDepth, ref int Color, ref string Notes, ref string GUID);
        int GetColdI(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double T2b, ref double Thickness, ref double Radius, ref int Color, ref string Notes, ref string GUID);
        /// <summary>
        /// L and pipe take no T2, so their argument lists are shorter; a call laid out by position
        /// for the box would not fit them.
        /// </summary>
        int GetColdL(string Name, ref string FileName, ref string MatProp, ref double T3, ref double Thickness, ref double Radius, ref double LipDepth, ref int Color, ref string Notes, ref string GUID);
        int GetColdPipe(string Name, ref string FileName, ref string MatProp, ref double T3, ref double Thickness, ref int Color, ref string Notes, ref string GUID);
        int GetColdT(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Thickness, ref double Radius, ref int Color, ref string Notes, ref string GUID);
        /// <summary>
        /// Z alone adds LipAngle, placed after LipDepth.
        /// </summary>
        int GetColdZ(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Thickness, ref double Radius, ref double LipDepth, ref double LipAngle, ref int Color, ref string Notes, ref string GUID);

        int SetColdBox(string Name, string MatProp, double T3, double T2, double Thickness, double Radius, int Color = -1, string Notes = "", string GUID = "");
        int SetColdC(string Name, string MatProp, double T3, double T2, double Thickness, double Radius, double LipDepth, int Color = -1, string Notes = "", string GUID = "");
        int SetColdHat(string Name, string MatProp, double T3, double T2, double Thickness, double Radius, double LipDepth, int Color = -1, string Notes = "", string GUID = "");
        int SetColdI(string Name, string MatProp, double T3, double T2, double T2b, double Thickness, double Radius, int Color = -1, string Notes = "", string GUID = "");
        int SetColdL(string Name, string MatProp, double T3, double Thickness, double Radius, double LipDepth, int Color = -1, string Notes = "", string GUID = "");
        int SetColdPipe(string Name, string MatProp, double T3, double Thickness, int Color = -1, string Notes = "", string GUID = "");
        int SetColdT(string Name, string MatProp, double T3, double T2, double Thickness, double Radius, int Color = -1, string Notes = "", string GUID = "");
        int SetColdZ(string Name, string MatProp, double T3, double T2, double Thickness, double Radius, double LipDepth, double LipAngle, int Color = -1, string Notes = "", string GUID = "");
    }


}
