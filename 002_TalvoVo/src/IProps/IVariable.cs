/*
 * Declares get and set calls for a non-prismatic frame section described by NumberItems and six
 * ref arrays, StartSec through EI22, in the same order for both.
 */
namespace TalvoVo.IProps
{
    interface IVariable
    {
        int GetNonPrismatic(string Name, ref int NumberItems, ref string[] StartSec, ref string[] EndSec, ref double[] MyLength, ref int[] MyType, ref int[] EI33, ref int[] EI22, ref int Color, ref string Notes, ref string GUID);
        int SetNonPrismatic(string Name, int NumberItems, ref string[] StartSec, ref string[] EndSec, ref double[] MyLength, ref int[] MyType, ref int[] EI33, ref int[] EI22, int Color = -1, string Notes = "", string GUID = "");
    }
}
