/*
 * Declares precast concrete I, super-tee and U section calls whose dimensions travel in arrays B
 * and D, plus T and C for some shapes. These arrays are passed by ref in both Get and Set.
 */
namespace TalvoVo.IProps
{
    interface IPrecast
    {
        int GetPrecastI(string Name, ref string FileName, ref string MatProp, ref double[] B, ref double[] D, ref int Color, ref string Notes, ref string GUID);
        int GetPrecastI_1(string Name, ref string FileName, ref string MatProp, ref double[] B, ref double[] D, ref double[] T, ref double C, ref int Color, ref string Notes, ref string GUID);
        int GetPrecastSuperT(string Name, ref string FileName, ref string MatProp, ref double[] B, ref double[] D, ref double[] T, ref double[] C, ref int CornerType, ref bool MaxBrBl, ref bool ClosedFlange, ref int Color, ref string Notes, ref string GUID);
        int GetPrecastU(string Name, ref string FileName, ref string MatProp, ref double[] B, ref double[] D, ref int Color, ref string Notes, ref string GUID);

        int SetPrecastI(string Name, string MatProp, ref double[] B, ref double[] D, int Color = -1, string Notes = "", string GUID = "");
        int SetPrecastI_1(string Name, string MatProp, ref double[] B, ref double[] D, ref double[] T, ref double C, int Color = -1, string Notes = "", string GUID = "");
        int SetPrecastSuperT(string Name, string MatProp, ref double[] B, ref double[] D, ref double[] T, ref double[] C, int CornerType, bool MaxBrBl, bool ClosedFlange, int Color = -1, string Notes = "", string GUID = "");
        int SetPrecastU(string Name, string MatProp, ref double[] B, ref double[] D, int Color = -1, string Notes = "", string GUID = "");
    }


}
