<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TesterStepByStep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the linked SAP2000 model, as Form_CSi_SAP2000 takes its own.
    ''' </summary>
    Public Sub New(ByVal linkmodel As SAP2000v1.cSapModel)
        InitializeComponent()
        _Mycsimodel = linkmodel
    End Sub

    ''' <summary>
    ''' The ten buttons, one under the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.BT_READ_POINTS = New System.Windows.Forms.Button With {.Name = "BT_READ_POINTS", .Text = "Read Points"}
        Me.BT_READ_PROP_MATERIALS = New System.Windows.Forms.Button With {.Name = "BT_READ_PROP_MATERIALS", .Text = "Read Materials"}
        Me.BT_READ_PROP_FRAMES = New System.Windows.Forms.Button With {.Name = "BT_READ_PROP_FRAMES", .Text = "Read Frame Sections"}
        Me.BT_READ_PROP_AREAS = New System.Windows.Forms.Button With {.Name = "BT_READ_PROP_AREAS", .Text = "Read Area Sections"}
        Me.BT_READ_FRAMES = New System.Windows.Forms.Button With {.Name = "BT_READ_FRAMES", .Text = "Read Frames"}
        Me.BT_READ_SHELLS = New System.Windows.Forms.Button With {.Name = "BT_READ_SHELLS", .Text = "Read Shells"}
        Me.BT_READ_aREAD_GridClass = New System.Windows.Forms.Button With {.Name = "BT_READ_aREAD_GridClass", .Text = "Grid Class"}
        Me.BT_READ_aBeamClass = New System.Windows.Forms.Button With {.Name = "BT_READ_aBeamClass", .Text = "Beam Class"}
        Me.BT_READ_PROP_FRAMES_PROFILES = New System.Windows.Forms.Button With {.Name = "BT_READ_PROP_FRAMES_PROFILES", .Text = "Frame Section Profiles"}
        Me.BT_READ2_aBeamClass = New System.Windows.Forms.Button With {.Name = "BT_READ2_aBeamClass", .Text = "Beam Class 2"}
        Me.SuspendLayout()
        Dim top As Integer = 12
        For Each button As System.Windows.Forms.Button In {Me.BT_READ_POINTS, Me.BT_READ_PROP_MATERIALS, Me.BT_READ_PROP_FRAMES, Me.BT_READ_PROP_AREAS,
                                                            Me.BT_READ_FRAMES, Me.BT_READ_SHELLS, Me.BT_READ_aREAD_GridClass, Me.BT_READ_aBeamClass,
                                                            Me.BT_READ_PROP_FRAMES_PROFILES, Me.BT_READ2_aBeamClass}
            button.SetBounds(12, top, 200, 26)
            Me.Controls.Add(button)
            top += 30
        Next
        Me.ClientSize = New System.Drawing.Size(224, top + 6)
        Me.Name = "TesterStepByStep"
        Me.Text = "Tester Step By Step"
        Me.ResumeLayout(False)
    End Sub
End Class
