/*
 * Shared base for named model properties read from an analysis program. It holds the name, GUID,
 * color index, notes and the last API return code. These live in protected fields because C# can
 * pass only variables, not properties, by ref, and subclasses pass them straight into the API
 * getters.
 */
using System.Windows.Forms;

namespace TalvoVo.LibrarySpace
{
    public abstract class AbsPropertyClassModel
    {
        protected AbsPropertyClassModel(string i_name)
        {
            this.Name = i_name;
        }

        #region INFO_MODEL
        public string Name
        {
            get { return m_name; }
            protected set { m_name = value; }
        }
        protected string m_name;

        public string GUID
        {
            get { return m_GUID; }
            set { m_GUID = value; }
        }
         
        protected string m_GUID;

        public int ColorIndex
        {
            get { return m_Color; }
            set { m_Color = value; }
        }
        protected int m_Color = -1;

        public string Notes 
        {
            get { return m_Notes; }
        }
        protected string m_Notes = "";
        #endregion 

        #region system
        protected int callresult = -1;
        #endregion 
    }
}
