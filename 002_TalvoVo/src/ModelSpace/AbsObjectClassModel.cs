/*
 * Base for model objects, holding a name, GUID, section name and selection flag. Name and
 * SectionName can be set only from this class or a subclass, while GUID and IsSelected are
 * publicly settable. The fields are protected so subclasses can pass them by ref straight into API
 * getters.
 */
namespace TalvoVo.ModelSpace
{
    public abstract class AbsObjectClassModel
    {
        protected string m_name;
        /// <summary>
        /// -1 until a subclass stores an API return code. Each later call overwrites it, so only
        /// the last code is kept.
        /// </summary>
        protected int result = -1;
        protected string m_GUID;
        protected string m_SectionName;
        protected bool m_IsSelected;
        protected AbsObjectClassModel(string i_name)
        {
            this.Name = i_name;
        }
        public bool IsSelected
        {
            get
            {
                return m_IsSelected;
            }
            set { m_IsSelected = value; }
        }
        public string Name
        {
            get
            {
                return m_name;
            }
            protected set { m_name = value; }
        }
        public string GUID
        {
            get
            {
                return m_GUID;
            }
            set { m_GUID = value; }
        }
        public string SectionName
        {
            get
            {
                return m_SectionName;
            }
            protected set { m_SectionName = value; }
        }
    }
}
