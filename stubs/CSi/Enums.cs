// Stand-in for the CSi programs: the enumerations the project uses. Numbers follow the project's
// own mirror enums where it has them (eMatType, eFramePropType, eFrameDesignOrientation).
#if ETABS
namespace ETABSv1
#elif SAP2000
namespace SAP2000v1
#elif BRIDGE
namespace CSiBridge1
#else
namespace CSiAPIv1
#endif
{
    public enum eFramePropType
    {
        I = 1, Channel = 2, T = 3, Angle = 4, DblAngle = 5, Box = 6, Pipe = 7, Rectangular = 8, Circle = 9, General = 10,
        DbChannel = 11, Auto = 12, SD = 13, Variable = 14, Joist = 15, Bridge = 16, Cold_C = 17, Cold_2C = 18, Cold_Z = 19,
        Cold_L = 20, Cold_2L = 21, Cold_Hat = 22, BuiltupICoverplate = 23, PCCGirderI = 24, PCCGirderU = 25, BuiltupIHybrid = 26,
        BuiltupUHybrid = 27, Concrete_L = 28, FilledTube = 29, FilledPipe = 30, EncasedRectangle = 31, EncasedCircle = 32,
        BucklingRestrainedBrace = 33, CoreBrace_BRB = 34, ConcreteTee = 35, ConcreteBox = 36, ConcretePipe = 37, ConcreteCross = 38,
        SteelPlate = 39, SteelRod = 40, PCCGirderSuperT = 41, Cold_Box = 42, Cold_I = 43, Cold_Pipe = 44, Cold_T = 45, Trapezoidal = 46
    }
#if !CSIAPI
    /// <summary>Force, length and temperature units; 7 is kgf, mm, C.</summary>
    public enum eUnits
    {
        lb_in_F = 1, lb_ft_F = 2, kip_in_F = 3, kip_ft_F = 4, kN_mm_C = 5, kN_m_C = 6, kgf_mm_C = 7, kgf_m_C = 8,
        N_mm_C = 9, N_m_C = 10, Ton_mm_C = 11, Ton_m_C = 12, kN_cm_C = 13, kgf_cm_C = 14, N_cm_C = 15, Ton_cm_C = 16
    }
#endif
    public enum eMatType { Steel = 1, Concrete = 2, NoDesign = 3, Aluminum = 4, ColdFormed = 5, Rebar = 6, Tendon = 7, Masonry = 8 }
#if ETABS
    public enum eForce { lb = 1, kip = 2, N = 3, kN = 4, kgf = 5, tonf = 6 }
    public enum eLength { inch = 1, ft = 2, micron = 3, mm = 4, cm = 5, m = 6 }
    public enum eTemperature { F = 1, C = 2 }
    public enum eFrameDesignOrientation { Column = 1, Beam = 2, Brace = 3, Null = 4, Other = 5 }
    public enum eAreaDesignOrientation { Wall = 1, Floor = 2, Ramp = 3, Null = 4, Other = 5 }
    public enum eShellType { ShellThin = 1, ShellThick = 2, Membrane = 3, Layered = 4 }
    public enum eSlabType { Slab = 0, Drop = 1, Stiff = 2, Ribbed = 3, Waffle = 4 }
    public enum eWallPropType { Specified = 1, AutoSelectList = 2 }
    public enum eDeckType { Filled = 1, Unfilled = 2, SolidSlab = 3 }
    public enum eTendonGeometryType { Parabola = 1 }
#elif !CSIAPI
    public enum eMatTypeSteel { ASTM_A36 = 1, ASTM_A53GrB = 2, ASTM_A500GrB_Fy42 = 3, ASTM_A500GrB_Fy46 = 4, ASTM_A572Gr50 = 5, ASTM_A913Gr50 = 6, ASTM_A992_Fy50 = 7 }
    public enum eMatTypeConcrete { FC3000NormalWeight = 1, FC4000NormalWeight = 2, FC5000NormalWeight = 3 }
    public enum eMatTypeAluminum { AA6061_T6 = 1 }
    public enum eMatTypeColdFormed { ASTM_A653SQGr33 = 1, ASTM_A653SQGr50 = 2 }
    public enum eMatTypeRebar { ASTM_A615Gr40 = 1, ASTM_A615Gr60 = 2 }
    public enum eMatTypeTendon { ASTM_A416Gr250 = 1, ASTM_A416Gr270 = 2 }
#endif
#if SAP2000
    public enum e3DFrameType { OpenFrame = 0, PerimeterFrame = 1 }
#endif
#if BRIDGE
    public enum eItemType { Objects = 0, Group = 1, SelectedObjects = 2 }
#endif
}
