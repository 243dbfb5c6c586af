<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_BimLink
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de componentes
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de componentes requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de componentes.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Chbx_i = New System.Windows.Forms.CheckBox()
        Me.LBL_i = New System.Windows.Forms.Label()
        Me.PRB_i = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'Chbx_i
        '
        Me.Chbx_i.Checked = True
        Me.Chbx_i.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chbx_i.Location = New System.Drawing.Point(4, 4)
        Me.Chbx_i.Name = "Chbx_i"
        Me.Chbx_i.Size = New System.Drawing.Size(120, 21)
        Me.Chbx_i.TabIndex = 1
        Me.Chbx_i.Text = "Materials"
        Me.Chbx_i.UseVisualStyleBackColor = True
        '
        'LBL_i
        '
        Me.LBL_i.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_i.Location = New System.Drawing.Point(134, 4)
        Me.LBL_i.Name = "LBL_i"
        Me.LBL_i.Size = New System.Drawing.Size(120, 21)
        Me.LBL_i.TabIndex = 119
        Me.LBL_i.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PRB_i
        '
        Me.PRB_i.ForeColor = System.Drawing.Color.Lime
        Me.PRB_i.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_i.Location = New System.Drawing.Point(264, 4)
        Me.PRB_i.Name = "PRB_i"
        Me.PRB_i.Size = New System.Drawing.Size(120, 21)
        Me.PRB_i.Step = 1
        Me.PRB_i.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_i.TabIndex = 120
        '
        'UC_BimLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.PRB_i)
        Me.Controls.Add(Me.LBL_i)
        Me.Controls.Add(Me.Chbx_i)
        Me.Name = "UC_BimLink"
        Me.Size = New System.Drawing.Size(387, 28)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Chbx_i As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_i As System.Windows.Forms.Label
    Friend WithEvents PRB_i As System.Windows.Forms.ProgressBar

End Class
