/*
 * Abstract frame base holding a result code that starts at -1.
 */
namespace TalvoVo.LibrarySpace
{
    public abstract class AbsPropertyFrameBase : AbsCSiBaseClass
    {
        protected int result = -1;
        protected AbsPropertyFrameBase()
        { 
          
        }
    }
}
