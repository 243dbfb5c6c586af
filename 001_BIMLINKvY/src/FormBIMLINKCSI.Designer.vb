<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBIMLINKCSI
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
        Me.BT_IMP_EXP_ETABS = New System.Windows.Forms.Button()
        Me.BT_IMP_EXP_SAP2000 = New System.Windows.Forms.Button()
        Me.BT_IMP_EXP_CSIBRIDGE = New System.Windows.Forms.Button()
        Me.RB_READ_ETABS = New System.Windows.Forms.RadioButton()
        Me.RB_READ_SAP2000 = New System.Windows.Forms.RadioButton()
        Me.RB_READ_CSIBRIDGE = New System.Windows.Forms.RadioButton()
        Me.GBX_READ = New System.Windows.Forms.GroupBox()
        Me.GBX_WRITE = New System.Windows.Forms.GroupBox()
        Me.RB_WRITE_ETABS = New System.Windows.Forms.RadioButton()
        Me.RB_WRITE_CSIBRIDGE = New System.Windows.Forms.RadioButton()
        Me.RB_WRITE_SAP2000 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GBX_READ.SuspendLayout()
        Me.GBX_WRITE.SuspendLayout()
        Me.SuspendLayout()
        '
        'BT_IMP_EXP_ETABS
        '
        Me.BT_IMP_EXP_ETABS.BackColor = System.Drawing.SystemColors.Control
        Me.BT_IMP_EXP_ETABS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_IMP_EXP_ETABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_IMP_EXP_ETABS.Location = New System.Drawing.Point(12, 197)
        Me.BT_IMP_EXP_ETABS.Name = "BT_IMP_EXP_ETABS"
        Me.BT_IMP_EXP_ETABS.Size = New System.Drawing.Size(210, 29)
        Me.BT_IMP_EXP_ETABS.TabIndex = 3
        Me.BT_IMP_EXP_ETABS.Text = "Read From Etabs"
        Me.BT_IMP_EXP_ETABS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BT_IMP_EXP_ETABS.UseVisualStyleBackColor = False
        '
        'BT_IMP_EXP_SAP2000
        '
        Me.BT_IMP_EXP_SAP2000.BackColor = System.Drawing.SystemColors.Control
        Me.BT_IMP_EXP_SAP2000.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_IMP_EXP_SAP2000.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_IMP_EXP_SAP2000.Location = New System.Drawing.Point(12, 232)
        Me.BT_IMP_EXP_SAP2000.Name = "BT_IMP_EXP_SAP2000"
        Me.BT_IMP_EXP_SAP2000.Size = New System.Drawing.Size(210, 29)
        Me.BT_IMP_EXP_SAP2000.TabIndex = 4
        Me.BT_IMP_EXP_SAP2000.Text = "Read From Sap2000"
        Me.BT_IMP_EXP_SAP2000.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BT_IMP_EXP_SAP2000.UseVisualStyleBackColor = False
        '
        'BT_IMP_EXP_CSIBRIDGE
        '
        Me.BT_IMP_EXP_CSIBRIDGE.BackColor = System.Drawing.SystemColors.Control
        Me.BT_IMP_EXP_CSIBRIDGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_IMP_EXP_CSIBRIDGE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_IMP_EXP_CSIBRIDGE.Location = New System.Drawing.Point(12, 267)
        Me.BT_IMP_EXP_CSIBRIDGE.Name = "BT_IMP_EXP_CSIBRIDGE"
        Me.BT_IMP_EXP_CSIBRIDGE.Size = New System.Drawing.Size(210, 29)
        Me.BT_IMP_EXP_CSIBRIDGE.TabIndex = 5
        Me.BT_IMP_EXP_CSIBRIDGE.Text = "Read From CSiBridge"
        Me.BT_IMP_EXP_CSIBRIDGE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BT_IMP_EXP_CSIBRIDGE.UseVisualStyleBackColor = False
        '
        'RB_READ_ETABS
        '
        Me.RB_READ_ETABS.AutoSize = True
        Me.RB_READ_ETABS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_READ_ETABS.Location = New System.Drawing.Point(17, 31)
        Me.RB_READ_ETABS.Name = "RB_READ_ETABS"
        Me.RB_READ_ETABS.Size = New System.Drawing.Size(60, 17)
        Me.RB_READ_ETABS.TabIndex = 6
        Me.RB_READ_ETABS.Text = "ETABS"
        Me.RB_READ_ETABS.UseVisualStyleBackColor = True
        '
        'RB_READ_SAP2000
        '
        Me.RB_READ_SAP2000.AutoSize = True
        Me.RB_READ_SAP2000.Checked = True
        Me.RB_READ_SAP2000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_READ_SAP2000.Location = New System.Drawing.Point(17, 63)
        Me.RB_READ_SAP2000.Name = "RB_READ_SAP2000"
        Me.RB_READ_SAP2000.Size = New System.Drawing.Size(70, 17)
        Me.RB_READ_SAP2000.TabIndex = 6
        Me.RB_READ_SAP2000.TabStop = True
        Me.RB_READ_SAP2000.Text = "SAP2000"
        Me.RB_READ_SAP2000.UseVisualStyleBackColor = True
        '
        'RB_READ_CSIBRIDGE
        '
        Me.RB_READ_CSIBRIDGE.AutoSize = True
        Me.RB_READ_CSIBRIDGE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_READ_CSIBRIDGE.Location = New System.Drawing.Point(16, 102)
        Me.RB_READ_CSIBRIDGE.Name = "RB_READ_CSIBRIDGE"
        Me.RB_READ_CSIBRIDGE.Size = New System.Drawing.Size(83, 17)
        Me.RB_READ_CSIBRIDGE.TabIndex = 6
        Me.RB_READ_CSIBRIDGE.Text = "CSIBRIDGE"
        Me.RB_READ_CSIBRIDGE.UseVisualStyleBackColor = True
        '
        'GBX_READ
        '
        Me.GBX_READ.Controls.Add(Me.RB_READ_ETABS)
        Me.GBX_READ.Controls.Add(Me.RB_READ_CSIBRIDGE)
        Me.GBX_READ.Controls.Add(Me.RB_READ_SAP2000)
        Me.GBX_READ.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GBX_READ.Location = New System.Drawing.Point(12, 12)
        Me.GBX_READ.Name = "GBX_READ"
        Me.GBX_READ.Size = New System.Drawing.Size(210, 134)
        Me.GBX_READ.TabIndex = 7
        Me.GBX_READ.TabStop = False
        Me.GBX_READ.Text = "Read From:"
        '
        'GBX_WRITE
        '
        Me.GBX_WRITE.Controls.Add(Me.RB_WRITE_ETABS)
        Me.GBX_WRITE.Controls.Add(Me.RB_WRITE_CSIBRIDGE)
        Me.GBX_WRITE.Controls.Add(Me.RB_WRITE_SAP2000)
        Me.GBX_WRITE.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GBX_WRITE.Location = New System.Drawing.Point(292, 12)
        Me.GBX_WRITE.Name = "GBX_WRITE"
        Me.GBX_WRITE.Size = New System.Drawing.Size(201, 134)
        Me.GBX_WRITE.TabIndex = 7
        Me.GBX_WRITE.TabStop = False
        Me.GBX_WRITE.Text = "Write to:"
        '
        'RB_WRITE_ETABS
        '
        Me.RB_WRITE_ETABS.AutoSize = True
        Me.RB_WRITE_ETABS.Checked = True
        Me.RB_WRITE_ETABS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_WRITE_ETABS.Location = New System.Drawing.Point(17, 40)
        Me.RB_WRITE_ETABS.Name = "RB_WRITE_ETABS"
        Me.RB_WRITE_ETABS.Size = New System.Drawing.Size(60, 17)
        Me.RB_WRITE_ETABS.TabIndex = 6
        Me.RB_WRITE_ETABS.TabStop = True
        Me.RB_WRITE_ETABS.Text = "ETABS"
        Me.RB_WRITE_ETABS.UseVisualStyleBackColor = True
        '
        'RB_WRITE_CSIBRIDGE
        '
        Me.RB_WRITE_CSIBRIDGE.AutoSize = True
        Me.RB_WRITE_CSIBRIDGE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_WRITE_CSIBRIDGE.Location = New System.Drawing.Point(17, 86)
        Me.RB_WRITE_CSIBRIDGE.Name = "RB_WRITE_CSIBRIDGE"
        Me.RB_WRITE_CSIBRIDGE.Size = New System.Drawing.Size(83, 17)
        Me.RB_WRITE_CSIBRIDGE.TabIndex = 6
        Me.RB_WRITE_CSIBRIDGE.Text = "CSIBRIDGE"
        Me.RB_WRITE_CSIBRIDGE.UseVisualStyleBackColor = True
        '
        'RB_WRITE_SAP2000
        '
        Me.RB_WRITE_SAP2000.AutoSize = True
        Me.RB_WRITE_SAP2000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_WRITE_SAP2000.Location = New System.Drawing.Point(17, 63)
        Me.RB_WRITE_SAP2000.Name = "RB_WRITE_SAP2000"
        Me.RB_WRITE_SAP2000.Size = New System.Drawing.Size(70, 17)
        Me.RB_WRITE_SAP2000.TabIndex = 6
        Me.RB_WRITE_SAP2000.Text = "SAP2000"
        Me.RB_WRITE_SAP2000.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(28, 447)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 33)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(29, 495)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(230, 31)
        Me.ProgressBar1.TabIndex = 9
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(28, 154)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(151, 28)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(309, 154)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(151, 28)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Button1"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FormBIMLINKCSI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 600)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GBX_WRITE)
        Me.Controls.Add(Me.GBX_READ)
        Me.Controls.Add(Me.BT_IMP_EXP_ETABS)
        Me.Controls.Add(Me.BT_IMP_EXP_SAP2000)
        Me.Controls.Add(Me.BT_IMP_EXP_CSIBRIDGE)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "FormBIMLINKCSI"
        Me.Text = "FormBIMLINKCSI"
        Me.GBX_READ.ResumeLayout(False)
        Me.GBX_READ.PerformLayout()
        Me.GBX_WRITE.ResumeLayout(False)
        Me.GBX_WRITE.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BT_IMP_EXP_ETABS As Button
    Friend WithEvents BT_IMP_EXP_SAP2000 As Button
    Friend WithEvents BT_IMP_EXP_CSIBRIDGE As Button
    Friend WithEvents RB_READ_ETABS As RadioButton
    Friend WithEvents RB_READ_SAP2000 As RadioButton
    Friend WithEvents RB_READ_CSIBRIDGE As RadioButton
    Friend WithEvents GBX_READ As GroupBox
    Friend WithEvents GBX_WRITE As GroupBox
    Friend WithEvents RB_WRITE_ETABS As RadioButton
    Friend WithEvents RB_WRITE_CSIBRIDGE As RadioButton
    Friend WithEvents RB_WRITE_SAP2000 As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
