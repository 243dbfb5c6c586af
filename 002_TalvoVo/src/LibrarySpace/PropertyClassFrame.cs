/*
 * Reads one frame section property by name from ETABS, SAP2000 or CSiBridge and attaches a
 * matching catalog profile. The constructor tries each program's frame-property interface in turn
 * and falls to the next on any exception. In each branch it reads the material and section type,
 * and reads the rebar type for rectangular, circular and concrete-tee sections. It then asks
 * Get_LOF for candidate profiles and lets a single candidate read its own section data. The API
 * section type is cast by number into the nested eFramePropType, which drives the profile class
 * Get_LOF picks.
 */
using System;
using System.Collections.Generic;
using TalvoVo.LibrarySpace.Catalogs;

namespace TalvoVo.LibrarySpace 
{
    public class PropertyClassFrame : AbsPropertyClassModel 
    {
        /// <summary>
        /// Candidate profiles from Get_LOF. It holds zero or one item, since every case there adds
        /// at most one.
        /// </summary>
        public List<AbsClassProfileFrame> LOF_prob_Profile
        {
            get { return mmm_LOF_prob_Profile; }
            set { mmm_LOF_prob_Profile = value; }
        }
        private List<AbsClassProfileFrame> mmm_LOF_prob_Profile;
        /// <summary>
        /// Rebar type from GetTypeRebar, -1 when not read; Get_LOF treats 1 as a column and 2 as a
        /// beam.
        /// </summary>
        private int m_RebarType;

        public PropertyClassFrame(object m_link, string m_name)
            : base(m_name)
        {
            // Defaults are set before the try, so fields that no branch reaches keep an empty
            // list, a rebar type of -1 and empty strings.
            this.mmm_LOF_prob_Profile = new List<AbsClassProfileFrame>();
            m_RebarType = -1;
            m_FramePropType = "";
            m_MatProp = "";
            try
            {
                ETABSv1.eFramePropType mmm_ePFT = ETABSv1.eFramePropType.Angle;
                ETABSv1.cPropFrame mtemp0 = m_link as ETABSv1.cPropFrame;
                // The material name goes straight into m_MatProp through ref. Each call overwrites
                // callresult, so after the constructor it holds only the last return code.
                this.callresult = mtemp0.GetMaterial(m_name, ref m_MatProp);
                // GetTypeOAPI gives the program's own section-type enum, whose text is kept in
                // FramePropType.
                this.callresult = mtemp0.GetTypeOAPI(m_name, ref mmm_ePFT);
                this.m_FramePropType = mmm_ePFT.ToString();
                // The cast is by integer value, so each number in the nested eFramePropType must
                // equal the API's number for that type. An API value outside 1 to 46 reaches
                // Get_LOF's default and yields no profile.
                mm_FPT = ((PropertyClassFrame.eFramePropType)mmm_ePFT);
                // Only these three types have rebar data read; for all others m_RebarType stays
                // -1. Get_LOF ignores the rebar type for ConcreteTee.
                if ((mm_FPT == PropertyClassFrame.eFramePropType.Rectangular) || (mm_FPT == PropertyClassFrame.eFramePropType.Circle)
                    || mm_FPT == PropertyClassFrame.eFramePropType.ConcreteTee)
                {
                    this.callresult = mtemp0.GetTypeRebar(m_name, ref m_RebarType);
                }
                // Get_LOF reads FPT and m_RebarType, so it must run after both are set.
                this.LOF_prob_Profile = Get_LOF();
                // ReadSection gets the typed API object and the name, so the profile can fill in
                // its own dimensions.
                if (LOF_prob_Profile.Count ==1)
                {
                    LOF_prob_Profile[0].ReadSection(mtemp0,m_name);
                }
                // If Get_LOF returned an empty list this index throws. The exception is caught and
                // control passes to the next program's branch, so Profile is set only if a later
                // branch succeeds. Example: a General section gets no candidate, so this line
                // throws.
                this.Profile = LOF_prob_Profile[0];
            }
            catch (Exception)
            {
                // Same steps as the ETABS branch, against SAP2000 types. Fields set before a
                // failure in the previous branch stay until this branch overwrites them.
                try
                {
                    SAP2000v1.eFramePropType mmm_ePFT = SAP2000v1.eFramePropType.Angle;
                    SAP2000v1.cPropFrame mtemp1 = m_link as SAP2000v1.cPropFrame;
                    this.callresult = mtemp1.GetMaterial(m_name, ref m_MatProp);
                    this.callresult = mtemp1.GetTypeOAPI(m_name, ref mmm_ePFT);
                    this.m_FramePropType = mmm_ePFT.ToString();
                    mm_FPT = ((PropertyClassFrame.eFramePropType)mmm_ePFT);
                    if ((mm_FPT == PropertyClassFrame.eFramePropType.Rectangular) || (mm_FPT == PropertyClassFrame.eFramePropType.Circle)
                    || mm_FPT == PropertyClassFrame.eFramePropType.ConcreteTee)
                    {
                        this.callresult = mtemp1.GetTypeRebar(m_name, ref m_RebarType);
                    }
                    this.LOF_prob_Profile = Get_LOF();
                    if (LOF_prob_Profile.Count == 1)
                    {
                        LOF_prob_Profile[0].ReadSection(mtemp1, m_name);
                    }
                    this.Profile = LOF_prob_Profile[0];
                }
                catch (Exception)
                {
                    // Last option; any exception here is swallowed and the object keeps whatever
                    // earlier steps set, so Profile may be null.
                    try
                    {
                        CSiBridge1.eFramePropType mmm_ePFT = CSiBridge1.eFramePropType.Angle;
                        CSiBridge1.cPropFrame mtemp2 = m_link as CSiBridge1.cPropFrame;
                        this.callresult = mtemp2.GetMaterial(m_name, ref m_MatProp);
                        this.callresult = mtemp2.GetTypeOAPI(m_name, ref mmm_ePFT);
                        this.m_FramePropType = mmm_ePFT.ToString();
                        mm_FPT = ((PropertyClassFrame.eFramePropType)mmm_ePFT);
                        if ((mm_FPT == PropertyClassFrame.eFramePropType.Rectangular) || (mm_FPT == PropertyClassFrame.eFramePropType.Circle)
                        || mm_FPT == PropertyClassFrame.eFramePropType.ConcreteTee)
                        {
                            this.callresult = mtemp2.GetTypeRebar(m_name, ref m_RebarType);
                        }
                        this.LOF_prob_Profile = Get_LOF();
                        if (LOF_prob_Profile.Count == 1)
                        {
                            LOF_prob_Profile[0].ReadSection(mtemp2, m_name);
                        }
                        this.Profile = LOF_prob_Profile[0];
                    }
                    catch (Exception)
                    {

                    }
                }
            }
        }
         
        #region  INFO_PROP
        /// <summary>
        /// Material de la Seccion Transversal
        /// </summary>
        public string Material
        {
            get { return m_MatProp; }
            set { m_MatProp = value; }
        }
        private string m_MatProp;

        /// <summary>
        /// Tipo de Seccion Transversal del Elemento
        /// </summary>
        public string FramePropType
        {
            get { return m_FramePropType; }
            set { m_FramePropType = value; }
        }
        private string m_FramePropType;
        /// <summary>
        /// Perfil de la Seccion Transversal del Elemento
        /// </summary>
        public AbsClassProfileFrame Profile 
        { 
            get;
            set;
        }

        /// <summary>
        /// Tipos de Catalogos de Secciones Transversales
        /// </summary>
        public eFramePropType FPT
        {
            get { return mm_FPT; }
            set { mm_FPT = value; }
        }
        /// <summary>
        /// Set by the constructor from the API type. Changing it through FPT before calling Get_LOF
        /// changes which profile class is returned.
        /// </summary>
        private eFramePropType mm_FPT;
        #endregion

        /// <summary>
        /// Lista de Posibles Perfiles
        /// </summary>
        public List<AbsClassProfileFrame> Get_LOF()
        {
            // A new list is built on each call, so repeated calls return new profile instances
            // that have not read any section.
            List<AbsClassProfileFrame> mtemp0 = new List<AbsClassProfileFrame>();
            // Steel shapes map to hot-rolled catalog classes. DblAngle and ConcreteTee map to Tee,
            // DbChannel to ISection, and ConcreteBox and ConcretePipe to Box and Pipe. Types whose
            // case only breaks give an empty list.
            switch (this.FPT)
            {
                case eFramePropType.I:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.ISection());
                    break;
                case eFramePropType.Channel:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Channel());
                    break;
                case eFramePropType.T:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Tee());
                    break;
                case eFramePropType.Angle:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Angle());
                    break;
                case eFramePropType.DblAngle:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Tee());
                    break;
                case eFramePropType.Box:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Box());
                    break;
                case eFramePropType.Pipe:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Pipe());
                    break;
                case eFramePropType.Rectangular:
                    // Rebar type 1 gives a column class and 2 a beam class; any other value, such
                    // as -1 when no rebar was read, gives no profile.
                    if (m_RebarType == 1)
                    {
                        mtemp0.Add(new Catalogs.Concrete_CIP.ClassRectangularColumn());
                    }
                    if (m_RebarType == 2)
                    {
                        mtemp0.Add(new Catalogs.Concrete_CIP.ClassRectangularBeam());
                    }
                    break;
                case eFramePropType.Circle:
                    // Rebar type 1 gives a circular column; type 2 matches neither test and leaves
                    // the list empty.
                    if (m_RebarType == 1)
                    {
                        mtemp0.Add(new Catalogs.Concrete_CIP.ClassCircularColumn());
                    }
                    // -1 is the constructor default and 0 means no rebar, so a circle with no
                    // rebar is taken as a steel rod.
                    if (m_RebarType == -1 || m_RebarType == 0)
                    {
                        mtemp0.Add(new Catalogs.Steel_HotRolled.Rod());
                    }
                    break;
                case eFramePropType.General:
                    break;
                case eFramePropType.DbChannel:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.ISection());
                    break;
                case eFramePropType.Auto:
                    break;
                case eFramePropType.SD:
                    break;
                case eFramePropType.Variable:
                    break;
                case eFramePropType.Joist:
                    break;
                case eFramePropType.Bridge:
                    break;
                case eFramePropType.Cold_C:
                    break;
                case eFramePropType.Cold_2C:
                    break;
                case eFramePropType.Cold_Z:
                    break;
                case eFramePropType.Cold_L:
                    break;
                case eFramePropType.Cold_2L:
                    break;
                case eFramePropType.Cold_Hat:
                    break;
                case eFramePropType.BuiltupICoverplate:
                    break;
                case eFramePropType.PCCGirderI:
                    break;
                case eFramePropType.PCCGirderU:
                    break;
                case eFramePropType.BuiltupIHybrid:
                    break;
                case eFramePropType.BuiltupUHybrid:
                    break;
                case eFramePropType.Concrete_L:
                    break;
                case eFramePropType.FilledTube:
                    break;
                case eFramePropType.FilledPipe:
                    break;
                case eFramePropType.EncasedRectangle:
                    break;
                case eFramePropType.EncasedCircle:
                    break;
                case eFramePropType.BucklingRestrainedBrace:
                    break;
                case eFramePropType.CoreBrace_BRB:
                    break;
                case eFramePropType.ConcreteTee:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Tee());
                    break;
                case eFramePropType.ConcreteBox:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Box());
                    break;
                case eFramePropType.ConcretePipe:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Pipe());
                    break;
                case eFramePropType.ConcreteCross:
                    break;
                case eFramePropType.SteelPlate:
                    break;
                case eFramePropType.SteelRod:
                    mtemp0.Add(new Catalogs.Steel_HotRolled.Rod());
                    break;
                case eFramePropType.PCCGirderSuperT:
                    break;
                case eFramePropType.Cold_Box:
                    break;
                case eFramePropType.Cold_I:
                    break;
                case eFramePropType.Cold_Pipe:
                    break;
                case eFramePropType.Cold_T:
                    break;
                case eFramePropType.Trapezoidal:
                    break;
                // Reached for numbers outside the enum, such as a cast value of 0 or 47, and
                // returns an empty list.
                default:
                    break;
            }
            return mtemp0;
        }

        /// <summary>
        /// Tipos de Secciones Transversales
        /// </summary>
        public enum eFramePropType
        {
            /// <summary>
            /// Numbered 1 to 46 without gaps. The constructor casts the API's enum into this one by
            /// value, so these numbers must stay aligned with it.
            /// </summary>
            I=1,
            Channel=2,
            T=3,
            Angle=4,
            DblAngle=5,
            Box=6,
            Pipe=7,
            Rectangular=8,
            Circle=9,
            General=10,
            DbChannel=11,
            Auto=12,
            SD=13,
            Variable=14,
            Joist=15,
            Bridge=16,
            Cold_C=17,
            Cold_2C=18,
            Cold_Z=19,
            Cold_L=20,
            Cold_2L=21,
            Cold_Hat=22,
            BuiltupICoverplate=23,
            PCCGirderI=24,
            PCCGirderU=25,
            BuiltupIHybrid=26,
            BuiltupUHybrid=27,
            Concrete_L=28,
            FilledTube=29,
            FilledPipe=30,
            EncasedRectangle=31,
            EncasedCircle=32,
            BucklingRestrainedBrace=33,
            CoreBrace_BRB=34,
            ConcreteTee=35,
            ConcreteBox=36,
            ConcretePipe=37,
            ConcreteCross=38,
            SteelPlate=39,
            SteelRod=40,
            PCCGirderSuperT=41,
            Cold_Box=42,
            Cold_I=43,
            Cold_Pipe=44,
            Cold_T=45,
            Trapezoidal=46,  
        }
    }
}
