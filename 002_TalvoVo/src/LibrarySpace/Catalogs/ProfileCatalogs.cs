/*
 * Holds the shared profile state in AbsClassProfileBase: name, GUID, file, material, color, notes
 * and result codes. AbsClassProfileItem defines three enum numberings and, in its constructor,
 * relates nine frame property types to a profile type and a subtype. ClassProfileItem reads one
 * frame section from an ETABS cPropFrame. It copies the name from a PropertyClassFrame, switches
 * on that object's FPT value, and calls the matching getter. The getter fills private dimension
 * fields and the inherited metadata by ref, and its return code is kept in m_callresult.
 */
using System.Collections.Generic;

#region etabs
using ETABSv1;
#endregion

#region sap2000
using SAP2000v1;
#endregion

#region csibridge
using CSiBridge1;
#endregion

namespace TalvoVo.LibrarySpace.Catalogs
{
    public abstract class AbsClassProfileBase
    {
        /// <summary>
        /// These four fields are protected so derived readers can pass them straight into the API
        /// getters by ref.
        /// </summary>
        protected string m_name;
        protected string m_GUID;
        protected string m_FileName;
        protected string m_MatProp;

        /// <summary>
        /// Starts at -1 and is overwritten only when a ReadSection override stores the return value
        /// of the getter it calls.
        /// </summary>
        protected int m_result = -1;
        /// <summary>
        /// Set only by the ClassProfileItem constructor. It stays -1 for every frame type whose
        /// switch case makes no call.
        /// </summary>
        protected int m_callresult = -1;
        /// <summary>
        /// -1 until a getter writes the section's color into it by ref.
        /// </summary>
        protected int m_Color = -1;
        /// <summary>
        /// Starts as an empty string rather than null, so a by-ref notes argument always arrives
        /// with a value.
        /// </summary>
        protected string m_Notes = "";

        public string Name
        {
            get { return m_name; }
            set { m_name = value; }
        }

        public string GUID
        {
            get { return m_GUID; }
            set { m_GUID = value; }
        }

        public int ColorIndex
        {
            get { return m_Color; }
            set { m_Color = value; }
        }

        public string Notes
        {
            get { return m_Notes; }
            set { m_Notes = value; }
        }

        public string FileName
        {
            get { return m_FileName; }
            set { m_FileName = value; }
        }

        public string Material
        {
            get { return m_MatProp; }
            set { m_MatProp = value; }
        }
    }

    /// <summary>
    /// Intermediate base for ClassProfileItem. It adds only an empty public constructor to the
    /// shared profile state.
    /// </summary>
    public abstract class AbsClassProfileItemBase : AbsClassProfileBase
    {
        public AbsClassProfileItemBase()
        {

        }

    }

    /// <summary>
    /// Not derived from AbsClassProfileBase. It holds only the type enums and the two lookup maps
    /// built in its constructor.
    /// </summary>
    public abstract class AbsClassProfileItem
    {
        /************************************************/
        #region INTERNAL ENUMERATORS
        /************************************************/
        protected enum eFramePropType
        {
            I = 1,
            Channel,
            T,
            Angle,
            DblAngle,
            Box,
            Pipe,
            Rectangular,
            Circle,
            General,
            DbChannel,
            Auto,
            SD,
            Variable,
            Joist,
            Bridge,
            Cold_C,
            Cold_2C,
            Cold_Z,
            Cold_L,
            Cold_2L,
            Cold_Hat,
            BuiltupICoverplate,
            PCCGirderI,
            PCCGirderU,
            BuiltupIHybrid,
            BuiltupUHybrid,
            Concrete_L,
            FilledTube,
            FilledPipe,
            EncasedRectangle,
            EncasedCircle,
            BucklingRestrainedBrace,
            CoreBrace_BRB,
            ConcreteTee,
            ConcreteBox,
            ConcretePipe,
            ConcreteCross,
            SteelPlate,
            SteelRod,
            PCCGirderSuperT,
            Cold_Box,
            Cold_I,
            Cold_Pipe,
            Cold_T,
            Trapezoidal
        }

        protected enum ProfileItemTypeEnum
        {
            ALL_PROFILES = -1,
            PROFILE_UNKNOWN = 0,
            PROFILE_I = 1,
            PROFILE_L = 2,
            /// <summary>
            /// PROFILE_FPL shares the value 2 with PROFILE_L, so the two compare equal and
            /// converting 2 back to a name can yield either one.
            /// </summary>
            PROFILE_FPL = 2,
            PROFILE_Z = 3,
            PROFILE_U = 4,
            PROFILE_PL = 5,
            PROFILE_D = 6,
            PROFILE_PD = 7,
            PROFILE_P = 8,
            PROFILE_C = 9,
            PROFILE_T = 10,
            PROFILE_HK = 11,
            PROFILE_HQ = 13,
            PROFILE_ZZ = 15,
            PROFILE_CC = 16,
            PROFILE_CW = 17,
            PROFILE_CU = 18,
            PROFILE_EB = 19,
            PROFILE_BF = 20,
            PROFILE_SPD = 21,
            PROFILE_EC = 22,
            PROFILE_ED = 23,
            PROFILE_EE = 24,
            PROFILE_EF = 25,
            PROFILE_EZ = 26,
            PROFILE_EW = 27,
            PROFILE_POLYGON_PLATE = 51,
            PROFILE_SP = 101,
            PROFILE_RCDL = 102,
            PROFILE_RCXX = 103,
            PROFILE_RCL = 104,
            PROFILE_RCDX = 105,
            PROFILE_RCX = 106,
            PROFILE_USER_DEFINED = 998,
            PROFILE_USER_PARAMETRIC = 999
        }

        /// <summary>
        /// Each subtype value is its type value times 1000 plus a running index. For example,
        /// PROFILE_I is 1, so PROFILE_I_HOT_ROLLED is 1*1000+1 = 1001, and PROFILE_RCDL is 102, so
        /// PROFILE_RCDL_UNSYMMETRICAL is 102*1000+2 = 102002.
        /// </summary>
        protected enum ProfileItemSubTypeEnum
        {
            PROFILE_UNKNOWN_SUBTYPE = 0,
            PROFILE_I_HOT_ROLLED = 1001,
            PROFILE_I_WELDED_SYMMETRICAL = 1002,
            PROFILE_I_WELDED_UNSYMMETRICAL = 1003,
            PROFILE_I_WELDED_SYMMETRICAL2 = 1004,
            PROFILE_I_WELDED_UNSYMMETRICAL2 = 1005,

            PROFILE_L_HOT_ROLLED = 2001,
            PROFILE_L_COLD_ROLLED = 2002,

            PROFILE_Z_COLD_ROLLED = 3001,

            PROFILE_U_HOT_ROLLED = 4001,
            PROFILE_U_COLD_ROLLED = 4002,

            PROFILE_PL_DEFAULT = 5001,

            PROFILE_D_CIRCULAR = 6001,
            PROFILE_D_ELLIPTICAL = 6002,

            PROFILE_PD_CIRCULAR = 7001,
            PROFILE_PD_ELLIPTICAL = 7002,
            PROFILE_PD_CIRCULAR_TAPERED = 7003,

            PROFILE_P_SQUARE = 8001,
            PROFILE_P_RECTANGULAR = 8002,
            PROFILE_P_ALTERING_HEIGHT = 8003,

            PROFILE_C_HOT_ROLLED = 9001,
            PROFILE_C_COLD_ROLLED = 9002,

            PROFILE_T_HOT_ROLLED = 10001,
            PROFILE_T_PARAMETRIC = 10002,

            PROFILE_HK_SYMMETRICAL = 11001,
            PROFILE_HK_UNSYMMETRICAL = 11002,

            PROFILE_HQ_CENTERED = 13001,
            PROFILE_HQ_NOT_CENTERED = 13002,

            PROFILE_ZZ_SYMMETRICAL = 15001,
            PROFILE_ZZ_NOT_SYMMETRICAL = 15002,

            PROFILE_CC_SYMMETRICAL = 16001,
            PROFILE_CC_NOT_SYMMETRICAL = 16002,

            PROFILE_CW_SYMMETRICAL = 17001,
            PROFILE_CW_UNSYMMETRICAL = 17002,

            PROFILE_CU_SYMMETRICAL = 18001,
            PROFILE_CU_NOT_SYMMETRICAL = 18002,

            PROFILE_EB_SYMMETRICAL = 19001,
            PROFILE_EB_NOT_SYMMETRICAL = 19002,

            PROFILE_BF_DEFAULT = 20001,

            PROFILE_SPD_CIRCULAR = 21001,
            PROFILE_SPD_ELLIPTICAL = 21002,
            PROFILE_SPD_CIRCULAR_TAPERED = 21003,

            PROFILE_EC_SYMMETRICAL = 22001,
            PROFILE_EC_NOT_SYMMETRICAL = 22002,

            PROFILE_ED_DEFAULT = 23001,
            PROFILE_EE_DEFAULT = 24001,
            PROFILE_EF_DEFAULT = 25001,
            PROFILE_EZ_DEFAULT = 26001,
            PROFILE_EW_DEFAULT = 27001,

            PROFILE_RCDL_SYMMETRICAL = 102001,
            PROFILE_RCDL_UNSYMMETRICAL = 102002,

            PROFILE_RCXX_DEFAULT = 103001,

            PROFILE_RCL_DEFAULT = 104001,

            PROFILE_RCDX_SYMMETRICAL = 105001,
            PROFILE_RCDX_UNSYMMETRICAL = 105002,
            PROFILE_RCDX_UNSYMMETRICAL2 = 105003,

            PROFILE_RCX_DEFAULT = 106001
        }
        #endregion

        /// <summary>
        /// Both maps are keyed by frame property type, and SortedDictionary enumerates them in
        /// ascending enum value order. They are readonly references, filled once in the
        /// constructor.
        /// </summary>
        readonly SortedDictionary<eFramePropType, ProfileItemTypeEnum> eqtypes = new SortedDictionary<eFramePropType, ProfileItemTypeEnum>();
        readonly SortedDictionary<eFramePropType, ProfileItemSubTypeEnum> eqtypes_SUB = new SortedDictionary<eFramePropType, ProfileItemSubTypeEnum>();

        /// <summary>
        /// Add throws on a duplicate key, so each frame type can be entered only once per map,
        /// while values may repeat. Circle and SteelRod both map to PROFILE_D and
        /// PROFILE_D_CIRCULAR. Box maps to the rectangular P subtype, and Channel maps to the U
        /// profile rather than C.
        /// </summary>
        protected AbsClassProfileItem()
        {
            eqtypes.Add(eFramePropType.I, ProfileItemTypeEnum.PROFILE_I);
            eqtypes.Add(eFramePropType.Channel, ProfileItemTypeEnum.PROFILE_U);
            eqtypes.Add(eFramePropType.T, ProfileItemTypeEnum.PROFILE_T);
            eqtypes.Add(eFramePropType.Angle, ProfileItemTypeEnum.PROFILE_L);
            eqtypes.Add(eFramePropType.Box, ProfileItemTypeEnum.PROFILE_P);
            eqtypes.Add(eFramePropType.Pipe, ProfileItemTypeEnum.PROFILE_PD);
            eqtypes.Add(eFramePropType.Circle, ProfileItemTypeEnum.PROFILE_D);
            eqtypes.Add(eFramePropType.SteelPlate, ProfileItemTypeEnum.PROFILE_PL);
            eqtypes.Add(eFramePropType.SteelRod, ProfileItemTypeEnum.PROFILE_D);

            eqtypes_SUB.Add(eFramePropType.I, ProfileItemSubTypeEnum.PROFILE_I_HOT_ROLLED);
            eqtypes_SUB.Add(eFramePropType.Channel, ProfileItemSubTypeEnum.PROFILE_U_HOT_ROLLED);
            eqtypes_SUB.Add(eFramePropType.T, ProfileItemSubTypeEnum.PROFILE_T_HOT_ROLLED);
            eqtypes_SUB.Add(eFramePropType.Angle, ProfileItemSubTypeEnum.PROFILE_L_HOT_ROLLED);
            eqtypes_SUB.Add(eFramePropType.Box, ProfileItemSubTypeEnum.PROFILE_P_RECTANGULAR);
            eqtypes_SUB.Add(eFramePropType.Pipe, ProfileItemSubTypeEnum.PROFILE_PD_CIRCULAR);
            eqtypes_SUB.Add(eFramePropType.Circle, ProfileItemSubTypeEnum.PROFILE_D_CIRCULAR);
            eqtypes_SUB.Add(eFramePropType.SteelPlate, ProfileItemSubTypeEnum.PROFILE_PL_DEFAULT);
            eqtypes_SUB.Add(eFramePropType.SteelRod, ProfileItemSubTypeEnum.PROFILE_D_CIRCULAR);
        }
    }

    public class ClassProfileItem : AbsClassProfileItemBase
    {
        /// <summary>
        /// Per-section dimensions read by ref from ETABS. T2b and Tfb are written only by the
        /// I-section getter; every field a case does not pass stays at 0.
        /// </summary>
        private double T3, T2, Tw, Tf, T2b, Tfb;
        /// <summary>
        /// Keeps the PropertyClassFrame that supplied the name and the frame type.
        /// </summary>
        private PropertyClassFrame mmm_propframe;


        public ClassProfileItem(ETABSv1.cPropFrame m_link, PropertyClassFrame i_prop)
        {
            mmm_propframe = i_prop;
            // The name must be set before the switch because every getter takes it as the input
            // key for the lookup.
            this.m_name = i_prop.Name;

            // Switches on PropertyClassFrame's own eFramePropType, not the enum declared in
            // AbsClassProfileItem.
            switch (i_prop.FPT)
            {
                case PropertyClassFrame.eFramePropType.I:
                    m_callresult = m_link.GetISection(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref T2, ref Tf, ref Tw, ref T2b, ref Tfb, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.Channel:
                    // Channel, Tee and Angle share one argument order. The ordering of T3, T2, Tf
                    // and Tw decides which private field receives each dimension.
                    m_callresult = m_link.GetChannel(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref T2, ref Tf, ref Tw, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.T:
                    m_callresult = m_link.GetTee(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref T2, ref Tf, ref Tw, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.Angle:
                    m_callresult = m_link.GetAngle(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref T2, ref Tf, ref Tw, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                // This case and every other empty case make no call, leaving m_callresult at -1
                // and all dimensions at 0.
                case PropertyClassFrame.eFramePropType.DblAngle:
                    break;

                case PropertyClassFrame.eFramePropType.Box:
                    // Box sections are read with GetTube, using the same argument order as
                    // Channel.
                    m_callresult = m_link.GetTube(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref T2, ref Tf, ref Tw, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.Pipe:
                    // Only T3 and Tw are passed, so T2 and Tf stay at 0 for pipes.
                    m_callresult = m_link.GetPipe(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref Tw, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.Rectangular:
                    // Rectangular sections fill T3 and T2 only.
                    m_callresult = m_link.GetRectangle(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref T2, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.Circle:
                    // Circle fills T3 alone.
                    m_callresult = m_link.GetCircle(this.m_name, ref this.m_FileName, ref this.m_MatProp, ref T3, ref this.m_Color, ref this.m_Notes, ref this.m_GUID);
                    break;

                case PropertyClassFrame.eFramePropType.General:
                    break;

                case PropertyClassFrame.eFramePropType.DbChannel:
                    break;

                case PropertyClassFrame.eFramePropType.Auto:
                    break;

                case PropertyClassFrame.eFramePropType.SD:
                    break;

                case PropertyClassFrame.eFramePropType.Variable:
                    break;

                case PropertyClassFrame.eFramePropType.Joist:
                    break;

                case PropertyClassFrame.eFramePropType.Bridge:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_C:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_2C:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_Z:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_L:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_2L:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_Hat:
                    break;

                case PropertyClassFrame.eFramePropType.BuiltupICoverplate:
                    break;

                case PropertyClassFrame.eFramePropType.PCCGirderI:
                    break;

                case PropertyClassFrame.eFramePropType.PCCGirderU:
                    break;

                case PropertyClassFrame.eFramePropType.BuiltupIHybrid:
                    break;

                case PropertyClassFrame.eFramePropType.BuiltupUHybrid:
                    break;

                case PropertyClassFrame.eFramePropType.Concrete_L:
                    break;

                case PropertyClassFrame.eFramePropType.FilledTube:
                    break;

                case PropertyClassFrame.eFramePropType.FilledPipe:
                    break;

                case PropertyClassFrame.eFramePropType.EncasedRectangle:
                    break;

                case PropertyClassFrame.eFramePropType.EncasedCircle:
                    break;

                case PropertyClassFrame.eFramePropType.BucklingRestrainedBrace:
                    break;

                case PropertyClassFrame.eFramePropType.CoreBrace_BRB:
                    break;

                case PropertyClassFrame.eFramePropType.ConcreteTee:
                    break;

                case PropertyClassFrame.eFramePropType.ConcreteBox:
                    break;

                case PropertyClassFrame.eFramePropType.ConcretePipe:
                    break;

                case PropertyClassFrame.eFramePropType.ConcreteCross:
                    break;

                // SteelPlate and SteelRod have entries in AbsClassProfileItem's maps, but this
                // constructor reads nothing for them.
                case PropertyClassFrame.eFramePropType.SteelPlate:
                    break;

                case PropertyClassFrame.eFramePropType.SteelRod:
                    break;

                case PropertyClassFrame.eFramePropType.PCCGirderSuperT:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_Box:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_I:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_Pipe:
                    break;

                case PropertyClassFrame.eFramePropType.Cold_T:
                    break;

                case PropertyClassFrame.eFramePropType.Trapezoidal:
                    break;
            }
        }

    }
}
