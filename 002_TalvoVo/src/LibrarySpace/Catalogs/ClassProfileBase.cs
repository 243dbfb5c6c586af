/*
 * Abstract frame-section profile classes built on AbsClassProfileBase. The frame class adds three
 * empty virtual ReadSection overloads, one each for the ETABS, SAP2000 and CSiBridge
 * frame-property interfaces. The steel and concrete subclasses add dimension fields that overrides
 * fill by passing them by ref to the host's getter. Precast adds nothing.
 */
using ETABSv1;

namespace TalvoVo.LibrarySpace.Catalogs
{
    public abstract class AbsClassProfileFrame : AbsClassProfileBase
    {
        /// <summary>
        /// Each class under Steel_HotRolled declares its own private DynamicName, which hides this
        /// constant inside that class.
        /// </summary>
        public const string DynamicName = "base";

        /// <summary>
        /// for override
        /// </summary>
        /// <param name="m_link"></param>
        /// <param name="m_name"></param>
        public virtual void ReadSection(ETABSv1.cPropFrame m_link, string m_name) { }

        /// <summary>
        /// Same contract as the ETABS overload, for a SAP2000 frame-property link.
        /// </summary>
        public virtual void ReadSection(SAP2000v1.cPropFrame m_link, string m_name) { }

        /// <summary>
        /// Same contract again, for a CSiBridge frame-property link.
        /// </summary>
        public virtual void ReadSection(CSiBridge1.cPropFrame m_link, string m_name) { }
    }

    public abstract class AbsClassProfileFrameSteel : AbsClassProfileFrame
    {
        protected object mylinked;

        public double T3
        {
            get { return m_T3; }
            set { m_T3 = value; }
        }

        public double T2
        {
            get { return m_T2; }
            set { m_T2 = value; }
        }

        public double Tw
        {
            get { return m_Tw; }
            set { m_Tw = value; }
        }

        public double Tf
        {
            get { return m_Tf; }
            set { m_Tf = value; }
        }

        /// <summary>
        /// These must be fields rather than properties because C# cannot pass a property by ref,
        /// and the ReadSection overrides hand them to the API getters by ref.
        /// </summary>
        public double m_T3 = 0.0d;
        public double m_Tf = 0.0d;
        public double m_Tw = 0.0d;
        public double m_T2 = 0.0d;
    }

    public abstract class AbsClassProfileFrameConcrete : AbsClassProfileFrame
    {
        /// <summary>
        /// Concrete sections keep separate longitudinal and confinement material names alongside
        /// the inherited single Material.
        /// </summary>
        protected string m_MatPropLong;
        protected string m_MatPropConfine;

        protected object mylinked;

        public string MaterialLong
        {
            get { return m_MatPropLong; }
            set { m_MatPropLong = value; }
        }

        public string MaterialConfine
        {
            get { return m_MatPropConfine; }
            set { m_MatPropConfine = value; }
        }


        public double T3
        {
            get { return m_T3; }
            set { m_T3 = value; }
        }

        public double T2
        {
            get { return m_T2; }
            set { m_T2 = value; }
        }

        public double Tw
        {
            get { return m_Tw; }
            set { m_Tw = value; }
        }

        public double Tf
        {
            get { return m_Tf; }
            set { m_Tf = value; }
        }

        /// <summary>
        /// Protected rather than public, but still fields, so derived classes can pass them by ref
        /// to the host getters.
        /// </summary>
        protected double m_T3 = 0.0d;
        protected double m_Tf = 0.0d;
        protected double m_Tw = 0.0d;
        protected double m_T2 = 0.0d;
    }

    public abstract class AbsClassProfileFramePrecast : AbsClassProfileFrame { }
}
