' Enumerations for structural model data: object kinds, material types, frame section shapes,
' frame and area design orientations, cardinal insertion points, contour plate types and beam
' types. Each member has an explicit value, so integer casts stay stable even if members are
' reordered. Six of the eight types start at 1; the contour plate and beam types include 0.
Namespace BIMLINK.InfoSTRU
Public Enum eBIM_CSIObjectsType
    Point = 1
    Frame = 2
    Cable = 3
    Tendon = 4
    Area = 5
    Solid = 6
    Link = 7
End Enum
Public Enum eBIM_MatType
    Steel = 1
    Concrete = 2
    NoDesign = 3
    Aluminum = 4
    ColdFormed = 5
    Rebar = 6
    Tendon = 7
    Masonry = 8
End Enum

''' <summary>
''' Values run from 1 to 41 with no gaps, so any integer in that range casts to a named member.
''' </summary>
Public Enum eBIM_FramePropType

    I = 1

    Channel = 2

    T = 3

    Angle = 4

    DblAngle = 5

    Box = 6

    Pipe = 7

    Rectangular = 8

    Circle = 9

    General = 10

    DbChannel = 11

    Auto = 12

    SD = 13

    Variable = 14

    Joist = 15

    Bridge = 16

    Cold_C = 17

    Cold_2C = 18

    Cold_Z = 19

    Cold_L = 20

    Cold_2L = 21

    Cold_Hat = 22

    BuiltupICoverplate = 23

    PCCGirderI = 24

    PCCGirderU = 25

    BuiltupIHybrid = 26

    BuiltupUHybrid = 27

    Concrete_L = 28

    FilledTube = 29

    FilledPipe = 30

    EncasedRectangle = 31

    EncasedCircle = 32

    BucklingRestrainedBrace = 33

    CoreBrace_BRB = 34

    ConcreteTee = 35

    ConcreteBox = 36

    ConcretePipe = 37

    ConcreteCross = 38

    SteelPlate = 39

    SteelRod = 40

    ConcreteBox5 = 41

End Enum
Public Enum eBIM_FrameDesignOrientation

    Column = 1

    Beam = 2

    Brace = 3

    Null = 4

    Other = 5

End Enum
Public Enum eBIM_FrameCardinalPoint

    bottom_left = 1

    bottom_center = 2

    bottom_right = 3

    middle_left = 4

    middle_center = 5

    middle_right = 6

    top_left = 7

    top_center = 8

    top_right = 9

    centroid = 10

    shear_center = 11

End Enum
Public Enum eBIM_AreaDesignOrientation

    Wall = 1

    Floor = 2

    RAMP_DONTUSE = 3

    Null = 4

    Other = 5

End Enum
''' <summary>
''' UNKNOWN is declared last but has value 0, so it is the value of any variable of this type that
''' was never assigned.
''' </summary>
Public Enum EBIM_ContourPlateTypeEnum

    PLATE = 1

    SLAB = 2

    UNKNOWN = 0

End Enum


''' <summary>
''' BEAM has value 0, so an unassigned variable of this type reads as BEAM, not as an unknown kind.
''' </summary>
Public Enum EBIM_BeamTypeEnum
    BEAM = 0
    PANEL = 1
    STRIP_FOOTING = 2
    PAD_FOOTING = 3
    COLUMN = 4
End Enum
End Namespace
