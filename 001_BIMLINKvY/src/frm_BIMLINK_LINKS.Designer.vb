<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_BIMLINK_LINKS
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_BIMLINK_LINKS))
        Me.BT_LINK_TO_TEKLA = New System.Windows.Forms.Button()
        Me.bt_link_sap2000 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.BT_LINK_TO_ETABS = New System.Windows.Forms.Button()
        Me.BT_READER_ETABS = New System.Windows.Forms.Button()
        Me.BT_UNLINK_ETABS = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TB_L = New System.Windows.Forms.TextBox()
        Me.TB_W = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_AN = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB_TS = New System.Windows.Forms.TextBox()
        Me.TB_NAME = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BT_LINK_TO_TEKLA
        '
        Me.BT_LINK_TO_TEKLA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_LINK_TO_TEKLA.Location = New System.Drawing.Point(33, 376)
        Me.BT_LINK_TO_TEKLA.Name = "BT_LINK_TO_TEKLA"
        Me.BT_LINK_TO_TEKLA.Size = New System.Drawing.Size(100, 27)
        Me.BT_LINK_TO_TEKLA.TabIndex = 76
        Me.BT_LINK_TO_TEKLA.Text = "LINK TEKLA"
        Me.BT_LINK_TO_TEKLA.UseVisualStyleBackColor = True
        Me.BT_LINK_TO_TEKLA.Visible = False
        '
        'bt_link_sap2000
        '
        Me.bt_link_sap2000.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.bt_link_sap2000.Location = New System.Drawing.Point(6, 196)
        Me.bt_link_sap2000.Name = "bt_link_sap2000"
        Me.bt_link_sap2000.Size = New System.Drawing.Size(20, 27)
        Me.bt_link_sap2000.TabIndex = 77
        Me.bt_link_sap2000.Text = "LINK CSiBridge"
        Me.bt_link_sap2000.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button16.Location = New System.Drawing.Point(139, 376)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(100, 27)
        Me.Button16.TabIndex = 79
        Me.Button16.Text = "Unlink TEKLA"
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'BT_LINK_TO_ETABS
        '
        Me.BT_LINK_TO_ETABS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BT_LINK_TO_ETABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_LINK_TO_ETABS.Location = New System.Drawing.Point(259, 376)
        Me.BT_LINK_TO_ETABS.Name = "BT_LINK_TO_ETABS"
        Me.BT_LINK_TO_ETABS.Size = New System.Drawing.Size(100, 27)
        Me.BT_LINK_TO_ETABS.TabIndex = 74
        Me.BT_LINK_TO_ETABS.Text = "LINK ETABS"
        Me.BT_LINK_TO_ETABS.UseVisualStyleBackColor = True
        Me.BT_LINK_TO_ETABS.Visible = False
        '
        'BT_READER_ETABS
        '
        Me.BT_READER_ETABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_READER_ETABS.Location = New System.Drawing.Point(467, 376)
        Me.BT_READER_ETABS.Name = "BT_READER_ETABS"
        Me.BT_READER_ETABS.Size = New System.Drawing.Size(100, 27)
        Me.BT_READER_ETABS.TabIndex = 78
        Me.BT_READER_ETABS.Text = "Unlink Sap2000"
        Me.BT_READER_ETABS.UseVisualStyleBackColor = True
        Me.BT_READER_ETABS.Visible = False
        '
        'BT_UNLINK_ETABS
        '
        Me.BT_UNLINK_ETABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_UNLINK_ETABS.Location = New System.Drawing.Point(365, 376)
        Me.BT_UNLINK_ETABS.Name = "BT_UNLINK_ETABS"
        Me.BT_UNLINK_ETABS.Size = New System.Drawing.Size(100, 27)
        Me.BT_UNLINK_ETABS.TabIndex = 75
        Me.BT_UNLINK_ETABS.Text = "unlink ETABS"
        Me.BT_UNLINK_ETABS.UseVisualStyleBackColor = True
        Me.BT_UNLINK_ETABS.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(195, 185)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(117, 26)
        Me.Button1.TabIndex = 80
        Me.Button1.Text = "Draw Pile Cap"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TB_L
        '
        Me.TB_L.Location = New System.Drawing.Point(204, 118)
        Me.TB_L.Name = "TB_L"
        Me.TB_L.Size = New System.Drawing.Size(134, 26)
        Me.TB_L.TabIndex = 81
        Me.TB_L.Text = "12.50"
        '
        'TB_W
        '
        Me.TB_W.Location = New System.Drawing.Point(204, 89)
        Me.TB_W.Name = "TB_W"
        Me.TB_W.Size = New System.Drawing.Size(134, 26)
        Me.TB_W.TabIndex = 81
        Me.TB_W.Text = "5.00"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(467, 93)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(147, 20)
        Me.TextBox3.TabIndex = 82
        Me.TextBox3.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(474, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "Point Name"
        Me.Label1.Visible = False
        '
        'TB_AN
        '
        Me.TB_AN.Location = New System.Drawing.Point(204, 149)
        Me.TB_AN.Name = "TB_AN"
        Me.TB_AN.Size = New System.Drawing.Size(134, 26)
        Me.TB_AN.TabIndex = 84
        Me.TB_AN.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 20)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Angle"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 121)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "Pile Cap L"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(41, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 20)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "Pile Cap W"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TB_L)
        Me.GroupBox1.Controls.Add(Me.bt_link_sap2000)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TB_NAME)
        Me.GroupBox1.Controls.Add(Me.TB_TS)
        Me.GroupBox1.Controls.Add(Me.TB_W)
        Me.GroupBox1.Controls.Add(Me.TB_AN)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(404, 229)
        Me.GroupBox1.TabIndex = 86
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(142, 20)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Pile Cap Thickness"
        '
        'TB_TS
        '
        Me.TB_TS.Location = New System.Drawing.Point(204, 60)
        Me.TB_TS.Name = "TB_TS"
        Me.TB_TS.Size = New System.Drawing.Size(134, 26)
        Me.TB_TS.TabIndex = 81
        Me.TB_TS.Text = "1.25"
        '
        'TB_NAME
        '
        Me.TB_NAME.Location = New System.Drawing.Point(204, 25)
        Me.TB_NAME.Name = "TB_NAME"
        Me.TB_NAME.Size = New System.Drawing.Size(134, 26)
        Me.TB_NAME.TabIndex = 81
        Me.TB_NAME.Text = "PCAP_A"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(41, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 20)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "Pile Cap Name"
        '
        'frm_BIMLINK_LINKS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(426, 255)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.BT_LINK_TO_TEKLA)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.BT_LINK_TO_ETABS)
        Me.Controls.Add(Me.BT_READER_ETABS)
        Me.Controls.Add(Me.BT_UNLINK_ETABS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_BIMLINK_LINKS"
        Me.Text = "SubSTCaribe"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BT_LINK_TO_TEKLA As Button
    Friend WithEvents bt_link_sap2000 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents BT_LINK_TO_ETABS As Button
    Friend WithEvents BT_READER_ETABS As Button
    Friend WithEvents BT_UNLINK_ETABS As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents TB_L As TextBox
    Friend WithEvents TB_W As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TB_AN As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TB_TS As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TB_NAME As TextBox
End Class
