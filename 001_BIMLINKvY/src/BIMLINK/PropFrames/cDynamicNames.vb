Imports System.Text.RegularExpressions
Namespace BIMLINK.PropFrames
    ''' <summary>
    ''' Name templates for String.Format; each placeholder takes a section dimension in the order
    ''' the caller passes them.
    ''' </summary>
    Public MustInherit Class CDynamicNames
        ''' <summary>
        ''' Three values joined by literal asterisks, e.g. 100, 100 and 10 give "L100*100*10".
        ''' </summary>
        Protected Const NAME_DYNAMIC_STEEL_ANGLE As String = "L{0}*{1}*{2}"
        Protected Const NAME_DYNAMIC_STEEL_BOX As String = "P{0}*{1}*{2}"
        Protected Const NAME_DYNAMIC_STEEL_CHANNEL As String = "U{0}*{1}*{2}"
        ''' <summary>
        ''' Takes four values; NAME_DYNAMIC_STEEL_I_2 repeats this pattern and appends "-{4}*{5}",
        ''' so it needs six.
        ''' </summary>
        Protected Const NAME_DYNAMIC_STEEL_I_1 As String = "WI{0}-{1}-{2}*{3}"
        Protected Const NAME_DYNAMIC_STEEL_I_2 As String = "WI{0}-{1}-{2}*{3}-{4}*{5}"
        ''' <summary>
        ''' For example, 114 and 6 give "CHS114*6".
        ''' </summary>
        Protected Const NAME_DYNAMIC_STEEL_PIPE As String = "CHS{0}*{1}"
        Protected Const NAME_DYNAMIC_STEEL_ROD As String = "ROD{0}"
        Protected Const NAME_DYNAMIC_STEEL_T As String = "T{0}-{1}-{2}-{3}"
        ''' <summary>
        ''' Same text as NAME_DYNAMIC_STEEL_T, so both take four values and produce identically
        ''' shaped names.
        ''' </summary>
        Protected Const NAME_DYNAMIC_STEEL_2L As String = "T{0}-{1}-{2}-{3}"
        ''' <summary>
        ''' Same text as NAME_DYNAMIC_STEEL_I_1 and takes four values.
        ''' </summary>
        Protected Const NAME_DYNAMIC_STEEL_2C As String = "WI{0}-{1}-{2}*{3}"
        Protected Const NAME_DYNAMIC_STEEL_PLATE As String = "PL{0}*{1}"
        Protected Const NAME_DYNAMIC_CONCRETE_CIRCLE As String = "D{0}"
        ''' <summary>
        ''' For example, 300 and 600 give "300*600".
        ''' </summary>
        Protected Const NAME_DYNAMIC_CONCRETE_RECTANGLE As String = "{0}*{1}"
        ''' <summary>
        ''' Takes four values after the fixed "B_WLD_F" prefix.
        ''' </summary>
        Protected Const NAME_DYNAMIC_FILLED_CONCRETE_RECTANGLE As String = "B_WLD_F{0}*{1}*{2}*{3}"
        Protected Const NAME_DYNAMIC_CONCRETE_L As String = "BL_{0}-{1}-{2}-{3}"
        ''' <summary>
        ''' Takes five values, with a hyphen between the second and third, e.g. 1 to 5 give
        ''' "RCDX1*2-3*4*5".
        ''' </summary>
        Protected Const NAME_DYNAMIC_CONCRETE_CROSS As String = "RCDX{0}*{1}-{2}*{3}*{4}"
        ''' <summary>
        ''' Same text as NAME_DYNAMIC_STEEL_BOX.
        ''' </summary>
        Protected Const NAME_DYNAMIC_CONCRETE_BOX As String = "P{0}*{1}*{2}"
        Protected Const NAME_DYNAMIC_CONCRETE_PIPE As String = "PD{0}*{1}"
        Protected Const NAME_DYNAMIC_CONCRETE_STEP_TRIANGLE As String = "TRI_A{0}-{1}"
        ''' <summary>
        ''' Four dimensions followed by two fixed trailing zeros, e.g. 1 to 4 give "TC1-2-3-4-0-0".
        ''' </summary>
        Protected Const NAME_DYNAMIC_CONCRETE_TEE As String = "TC{0}-{1}-{2}-{3}-0-0"
        ''' <summary>
        ''' Eight dimensions followed by a fixed trailing 0.
        ''' </summary>
        Protected Const NAME_DYNAMIC_CONCRETE_PRECAST_I As String = "CRH_I_A{0}*{1}*{2}*{3}*{4}*{5}*{6}*{7}*0"

        ''' <summary>
        ''' The first two values get two decimals, e.g. 12.5 becomes "12.50"; the rest use default
        ''' formatting.
        ''' </summary>
        Protected Const NAME_DYNAMIC_STEEL_COVERPLATE_I As String = "B_WLD_P{0:0.00}*{1:0.00}*{2}*{3}*{4}*{5}*{6}*{7}"
        ''' <summary>
        ''' For example, 400 and 500 give "C400X500".
        ''' </summary>
        Protected Const NameFormat_ConcreteColumn As String = "C{0}X{1}"
        ''' <summary>
        ''' For example, 300 and 600 give "B300/600".
        ''' </summary>
        Protected Const NameFormat_ConcreteBeam As String = "B{0}/{1}"
        ''' <summary>
        ''' Same text as NAME_DYNAMIC_CONCRETE_CIRCLE, e.g. 800 gives "D800".
        ''' </summary>
        Protected Const NameFormat_Concrete_Circle As String = "D{0}"

        Public Sub readprofileREGULAREXPRESSIONS(mm As String)
            Dim nn As Regex = New Regex("L(\d+)*(\d+)*(\d+)")
            Dim mms As Match
            mms = nn.Match("L*12.5*6.29*5.68")

        End Sub
    End Class
End Namespace
