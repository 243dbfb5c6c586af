' Builds attribute sets for Tekla reinforcement components. Each class derived from
' cTeklaComponentBase overrides Set_AttributeValues, which sets a component number on the passed
' Component, loads its "standard" attribute file and then writes a fixed list of named attributes
' mixed with values held on the instance. cTeklaComponent18 holds a grade plus a size and a
' spacing for four mesh layers (T1, T2, B1, B2). Either constructor or SETvALUES fills these, and
' they must be in place before Set_AttributeValues runs, because it only reads them.
' cTeklaComponent67 takes its bar data from an sInfo_Component67 value given at construction, and
' no state is shared between the classes.
Imports Tekla.Structures.Model
Namespace BIMLINK.TEKLACOMPONENTS
Public Class cTeklaComponent18
    Inherits cTeklaComponentBase
    Public Property GUIDREFERENCE As String
    ''' <summary>
    ''' Defaults used when no size or spacing is supplied are grade B500 and size "8" at spacing 150
    ''' for every layer, so Set_AttributeValues still writes a full set.
    ''' </summary>
    Public Sub New()
        MeshGrade = "B500"
        MeshSEPRARACION_T1 = 150
        MeshSEPRARACION_T2 = 150
        MeshSEPRARACION_B2 = 150
        MeshSEPRARACION_B1 = 150
        ' default assignment in case of lack of info
        MeshSize_T1 = "8"
        MeshSize_T2 = "8"
        MeshSize_B1 = "8"
        MeshSize_B2 = "8"
    End Sub

    ''' <summary>
    ''' barSI and barSS are staging values that reach the mesh properties only when SETvALUES is
    ''' called, and Set_AttributeValues never reads them directly.
    ''' </summary>
    Public Property barSI As String

    Public Property barSS As Double
    ''' <summary>
    ''' Applies one bar size and one spacing to all four layers; for example New("12", 200) makes
    ''' TopMainSpacing, TopCrossSpacing, MainSpacing and CrossSpacing all 200 and every size
    ''' attribute "12".
    ''' </summary>
    Public Sub New(BAR As String, S As Double)
        MeshGrade = "B500"
        MeshSEPRARACION_T1 = S
        MeshSEPRARACION_T2 = S
        MeshSEPRARACION_B2 = S
        MeshSEPRARACION_B1 = S

        MeshSize_T1 = BAR
        MeshSize_T2 = BAR
        MeshSize_B1 = BAR
        MeshSize_B2 = BAR
    End Sub
    ''' <summary>
    ''' Copies barSI and barSS over all four layers, replacing whatever a constructor set, so call
    ''' it after setting both properties and before Set_AttributeValues. If barSI was never assigned
    ''' the sizes become Nothing, and an unset barSS gives spacing 0.
    ''' </summary>
    Public Sub SETvALUES()
        MeshGrade = "B500"
        MeshSEPRARACION_T1 = barSS
        MeshSEPRARACION_T2 = barSS
        MeshSEPRARACION_B2 = barSS
        MeshSEPRARACION_B1 = barSS

        MeshSize_T1 = barSI
        MeshSize_T2 = barSI
        MeshSize_B1 = barSI
        MeshSize_B2 = barSI
    End Sub
    ''' <summary>
    ''' Sets the component number and loads the "standard" attribute file before writing each
    ''' attribute by name, so within this method the explicit values below are the last ones
    ''' applied.
    ''' </summary>
    Public Overrides Sub Set_AttributeValues(ByRef info As Component)
        info.Number = 30000018
        info.LoadAttributesFromFile("standard")

        ' Bottom bar groups use class 2 with name RebarBot and top groups class 3 with RebarTop,
        ' and the four Serie strings reuse the same layer labels as the mesh properties.
        info.SetAttribute("BotCrossBarClass", 2)
        info.SetAttribute("BotCrossBarName", "RebarBot")
        info.SetAttribute("BotCrossBarStartNo", 1)
        info.SetAttribute("BotCrossBarSerie", "B2")
        info.SetAttribute("TopCrossBarClass", 3)
        info.SetAttribute("TopCrossBarName", "RebarTop")
        info.SetAttribute("TopCrossBarStartNo", 1)
        info.SetAttribute("TopCrossBarSerie", "T2")
        info.SetAttribute("BottomBarClass", 2)
        info.SetAttribute("BottomBarName", "RebarBot")
        info.SetAttribute("BottomBarStartNo", 1)
        info.SetAttribute("BottomBarSerie", "B1")
        info.SetAttribute("TopBarClass", 3)
        info.SetAttribute("TopBarName", "RebarTop")
        info.SetAttribute("TopBarStartNo", 1)
        info.SetAttribute("TopBarSerie", "T1")
        info.SetAttribute("TopBendBottom", CDbl(Integer.MinValue))
        info.SetAttribute("TopEndBottom", 1)
        info.SetAttribute("TopBendTop", CDbl(Integer.MinValue))
        info.SetAttribute("TopEndTop", 1)
        info.SetAttribute("TopBendRight", CDbl(Integer.MinValue))
        info.SetAttribute("TopEndRight", 1)
        info.SetAttribute("TopBendLeft", CDbl(Integer.MinValue))
        info.SetAttribute("TopEndLeft", 1)
        ' All four top group extensions are 75.
        info.SetAttribute("TopGroupExtension3", 75.0)
        info.SetAttribute("TopGroupExtension4", 75.0)
        info.SetAttribute("TopGroupExtension", 75.0)
        info.SetAttribute("TopGroupExtension2", 75.0)
        info.SetAttribute("TopCutByFatherPartCut", 0)
        info.SetAttribute("TopCrossBar", 0)
        info.SetAttribute("TopRebartype", 1)
        info.SetAttribute("TopMeshOffsetPlane", 40.0)
        info.SetAttribute("TopSecondaryNoBars", CDbl(Integer.MinValue))
        ' In the top layer, T2 feeds the cross spacing and size and T1 feeds the main spacing and
        ' size, with the same grade going to both.
        info.SetAttribute("TopCrossSpacing", MeshSEPRARACION_T2)
        info.SetAttribute("TopSecondaryBarType", 0)
        info.SetAttribute("TopMeshCrossSize", MeshSize_T2)
        info.SetAttribute("TopMeshCrossGrade", MeshGrade)
        info.SetAttribute("TopPrimaryNoBars", CDbl(Integer.MinValue))
        info.SetAttribute("TopMainSpacing", MeshSEPRARACION_T1)
        info.SetAttribute("TopPrimaryBarType", 0)
        info.SetAttribute("TopMeshSize", MeshSize_T1)
        info.SetAttribute("TopMeshGrade", MeshGrade)
        info.SetAttribute("BottomBendBottom", CDbl(Integer.MinValue))
        info.SetAttribute("BottomEndBottom", 1)
        info.SetAttribute("BottomBendTop", CDbl(Integer.MinValue))
        info.SetAttribute("BottomEndTop", 1)
        info.SetAttribute("BottomBendRight", CDbl(Integer.MinValue))
        info.SetAttribute("BottomEndRight", 1)
        info.SetAttribute("BottomBendLeft", CDbl(Integer.MinValue))
        info.SetAttribute("BottomEndLeft", 1)
        ' Bottom group extensions are 50, where the top groups got 75.
        info.SetAttribute("BottomGroupExt3", 50.0)
        info.SetAttribute("BottomGroupExt4", 50.0)
        info.SetAttribute("BottomGroupExt", 50.0)
        info.SetAttribute("BottomGroupExt2", 50.0)
        info.SetAttribute("BotCutByFatherPartCut", 0)
        info.SetAttribute("BottomCrossBar", 0)
        info.SetAttribute("Rebartype", 1)
        info.SetAttribute("MeshOffsetInPlane", 40.0)
        info.SetAttribute("BottomSecondaryNoBars", CDbl(Integer.MinValue))
        ' Bottom layer attributes carry no prefix, so B2 feeds CrossSpacing and MeshCrossSize, and
        ' B1 feeds MainSpacing and MeshSize.
        info.SetAttribute("CrossSpacing", MeshSEPRARACION_B2)
        info.SetAttribute("BottomSecondaryBarType", 0)
        info.SetAttribute("MeshCrossSize", MeshSize_B2)
        info.SetAttribute("MeshCrossGrade", MeshGrade)
        info.SetAttribute("BottomPrimaryNoBars", CDbl(Integer.MinValue))
        info.SetAttribute("MainSpacing", MeshSEPRARACION_B1)
        info.SetAttribute("BottomPrimaryBarType", 0)
        info.SetAttribute("MeshSize", MeshSize_B1)
        info.SetAttribute("MeshGrade", MeshGrade)

        ' Layout settings apply to both layers: edge offsets are 50 for cross bars and 100 for
        ' main bars, and both z offsets are 50.
        info.SetAttribute("MacroIsRunning", 0)
        info.SetAttribute("UpDirection", 1)
        info.SetAttribute("MainDirection", 2)
        info.SetAttribute("CreateRebars", 0)
        info.SetAttribute("CrossBarEdgeOffset2", 50.0)
        info.SetAttribute("CrossBarEdgeOffset1", 50.0)
        info.SetAttribute("MainBarEdgeOffset2", 100.0)
        info.SetAttribute("MainBarEdgeOffset1", 100.0)
        info.SetAttribute("MeshZOffset", 50.0)
        info.SetAttribute("TopMeshZOffset", 50.0)
    End Sub
    Public Property MeshGrade As String
    Public Property MeshSize_T1 As String
    Public Property MeshSize_T2 As String
    Public Property MeshSize_B1 As String
    Public Property MeshSize_B2 As String
    Public Property MeshSEPRARACION_T1 As Double
    Public Property MeshSEPRARACION_T2 As Double
    Public Property MeshSEPRARACION_B1 As Double
    Public Property MeshSEPRARACION_B2 As Double
End Class
Public Class cTeklaComponent63

End Class
Public Class cTeklaComponent67
    Inherits cTeklaComponentBase
    ''' <summary>
    ''' Stores the bar data; because sInfo_Component67 is a structure the argument is copied, so
    ''' later changes to the caller's variable do not reach this instance.
    ''' </summary>
    Public Sub New(i_infoRebar As sInfo_Component67)
        Me.rebarInfo = i_infoRebar
    End Sub
    ''' <summary>
    ''' This property returns a copy, so a single field cannot be assigned through it, and changing
    ''' one value means assigning a whole new structure.
    ''' </summary>
    Public Property rebarInfo As sInfo_Component67
    ''' <summary>
    ''' Follows the same order as component 18: number, then the standard file, then explicit
    ''' attributes. Only cover, size, s_first, s_last and s_zone4 come from rebarInfo, and every
    ''' other value here is constant.
    ''' </summary>
    Public Overrides Sub Set_AttributeValues(ByRef COMP67 As Component)
        COMP67.Number = 30000067
        COMP67.LoadAttributesFromFile("standard")

        COMP67.SetAttribute("min_hole_size", CDbl(Integer.MinValue))
        COMP67.SetAttribute("cc_mid", 50.0)

        ' End and start spacings come from s_last and s_first, while the middle spacing is fixed
        ' at 50.
        COMP67.SetAttribute("cc_end", rebarInfo.s_last)
        COMP67.SetAttribute("cc_start", rebarInfo.s_first)
        'rebar 1
        COMP67.SetAttribute("Bundling_6", 0)
        COMP67.SetAttribute("bar1_spacing6", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_n_spacing6", CDbl(Integer.MinValue))
        'rebar 2
        COMP67.SetAttribute("Bundling_5", 0)
        COMP67.SetAttribute("bar1_spacing5", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_n_spacing5", CDbl(Integer.MinValue))
        'rebar 3
        COMP67.SetAttribute("Bundling_4", 0)
        COMP67.SetAttribute("bar1_spacing4", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_n_spacing4", CDbl(Integer.MinValue))
        'rebar 4
        COMP67.SetAttribute("Bundling_3", 0)
        ' This is the only zone spacing taken from rebarInfo: s_zone4 goes to bar1_spacing3, while
        ' the other six spacing slots and all seven counts get CDbl(Integer.MinValue).
        COMP67.SetAttribute("bar1_spacing3", rebarInfo.s_zone4)
        COMP67.SetAttribute("bar1_n_spacing3", CDbl(Integer.MinValue))
        'rebar 5
        COMP67.SetAttribute("Bundling_2", 0)
        COMP67.SetAttribute("bar1_spacing2", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_n_spacing2", CDbl(Integer.MinValue))
        'rebar 6
        COMP67.SetAttribute("Bundling_1", 0)
        COMP67.SetAttribute("bar1_spacing1", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_n_spacing1", CDbl(Integer.MinValue))
        'rebar 7
        COMP67.SetAttribute("Bundling_0", 0)
        COMP67.SetAttribute("bar1_spacing0", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_n_spacing0", CDbl(Integer.MinValue))
        'rebars springs
        COMP67.SetAttribute("Symmetric", 1)
        COMP67.SetAttribute("bar1_n_of_loops", CDbl(Integer.MinValue))
        COMP67.SetAttribute("bar1_shape", 0)

        COMP67.SetAttribute("bar1_end_hook", 2)
        COMP67.SetAttribute("bar1_start_hook", 2)
        COMP67.SetAttribute("end_length", CDbl(Integer.MinValue))
        COMP67.SetAttribute("end_radius", CDbl(Integer.MinValue))
        COMP67.SetAttribute("end_angle", CDbl(Integer.MinValue))
        COMP67.SetAttribute("start_length", CDbl(Integer.MinValue))
        COMP67.SetAttribute("start_radius", CDbl(Integer.MinValue))
        COMP67.SetAttribute("start_angle", CDbl(Integer.MinValue))

        COMP67.SetAttribute("BottomCover", CDbl(Integer.MinValue))
        COMP67.SetAttribute("RightCover", CDbl(Integer.MinValue))
        COMP67.SetAttribute("LeftCover", CDbl(Integer.MinValue))
        ' cover is a String in the structure and is passed as is, unlike the Double spacings,
        ' while the three side covers all get CDbl(Integer.MinValue).
        COMP67.SetAttribute("cover", Me.rebarInfo.cover)
        COMP67.SetAttribute("CoverDiffSide", 0)
        COMP67.SetAttribute("OnEnd", CDbl(Integer.MinValue))
        COMP67.SetAttribute("OnStart", CDbl(Integer.MinValue))

        COMP67.SetAttribute("bar1_startno", 1)
        COMP67.SetAttribute("bar1_pos", "st")
        ' The generated bars have fixed class "8" as a string, radius 20 and grade B500, so only
        ' the size varies, taken from rebarInfo.size.
        COMP67.SetAttribute("bar1_class", "8")
        COMP67.SetAttribute("bar1_name", "REBAR_STIRR")
        COMP67.SetAttribute("bar1_radius", 20.0)
        COMP67.SetAttribute("bar1_grade", "B500")
        COMP67.SetAttribute("bar1_size", Me.rebarInfo.size)
    End Sub
End Class

''' <summary>
''' Holds the input for cTeklaComponent67; as a value type, each assignment copies all eleven
''' fields.
''' </summary>
Public Structure sInfo_Component67
    Public Property cover As String
    Public Property size As String
    Public Property s_first As Double
    Public Property s_zone1 As Double
    Public Property s2 As Double
    Public Property s3 As Double
    Public Property s_zone4 As Double
    Public Property s5 As Double
    Public Property s6 As Double
    Public Property s_zone7 As Double
    Public Property s_last As Double
End Structure
Public Class cTeklaComponent83
    Inherits cTeklaComponentBase
    Public Overrides Sub Set_AttributeValues(ByRef info As Component)

    End Sub
End Class
Public Class CLASS_COMPONENT_TEMPLATE
End Class
End Namespace
