' Two enumerations with no explicit values, so members are numbered from 0 in declaration order.
' For example, SplitRebar is 0, bar1_no is 25, and d32 is 7; reordering members changes these
' numbers.
Namespace BIMLINK.TEKLACOMPONENTS

Public Enum m30000070
    SplitRebar
    EndDirection
    StartDirection
    EndHook
    StartHook
    EndLength
    EndRadius
    EndAngle
    StartLength
    StartRadius
    StartAngle
    cc_mid
    cc_end
    cc_start
    cc_side
    cc_bottom
    bar1_startno
    bar1_pos
    bar1_class
    bar1_name
    bar1_usage
    bar1_grade
    bar1_size
    group_type
    bar1_spacing
    bar1_no
End Enum
Public Enum sizebars
    d6
    d8
    d10
    d12
    d16
    d20
    d25
    d32
End Enum
End Namespace
