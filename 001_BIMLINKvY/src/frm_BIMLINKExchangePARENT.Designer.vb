<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_BIMLINKExchangePARENT
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_BIMLINKExchangePARENT))
        Me.BT_IMP_EXP_CSIBRIDGE = New System.Windows.Forms.Button()
        Me.BT_IMP_EXP_SAP2000 = New System.Windows.Forms.Button()
        Me.BT_IMP_EXP_ETABS = New System.Windows.Forms.Button()
        Me.BT_TEKLA_2_ETABS = New System.Windows.Forms.Button()
        Me.BT_TEKLA_2_SAP2000 = New System.Windows.Forms.Button()
        Me.BT_TEKLA_2_CSIBRIDGE = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BT_IMP_EXP_CSIBRIDGE
        '
        Me.BT_IMP_EXP_CSIBRIDGE.BackColor = System.Drawing.SystemColors.Control
        Me.BT_IMP_EXP_CSIBRIDGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_IMP_EXP_CSIBRIDGE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_IMP_EXP_CSIBRIDGE.Location = New System.Drawing.Point(26, 119)
        Me.BT_IMP_EXP_CSIBRIDGE.Name = "BT_IMP_EXP_CSIBRIDGE"
        Me.BT_IMP_EXP_CSIBRIDGE.Size = New System.Drawing.Size(175, 45)
        Me.BT_IMP_EXP_CSIBRIDGE.TabIndex = 2
        Me.BT_IMP_EXP_CSIBRIDGE.Text = "CSIBRIDGE TO TEKLA"
        Me.BT_IMP_EXP_CSIBRIDGE.UseVisualStyleBackColor = False
        '
        'BT_IMP_EXP_SAP2000
        '
        Me.BT_IMP_EXP_SAP2000.BackColor = System.Drawing.SystemColors.Control
        Me.BT_IMP_EXP_SAP2000.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_IMP_EXP_SAP2000.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_IMP_EXP_SAP2000.Location = New System.Drawing.Point(26, 71)
        Me.BT_IMP_EXP_SAP2000.Name = "BT_IMP_EXP_SAP2000"
        Me.BT_IMP_EXP_SAP2000.Size = New System.Drawing.Size(175, 45)
        Me.BT_IMP_EXP_SAP2000.TabIndex = 1
        Me.BT_IMP_EXP_SAP2000.Text = "SAP2000 TO TEKLA"
        Me.BT_IMP_EXP_SAP2000.UseVisualStyleBackColor = False
        '
        'BT_IMP_EXP_ETABS
        '
        Me.BT_IMP_EXP_ETABS.BackColor = System.Drawing.SystemColors.Control
        Me.BT_IMP_EXP_ETABS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_IMP_EXP_ETABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_IMP_EXP_ETABS.Location = New System.Drawing.Point(26, 23)
        Me.BT_IMP_EXP_ETABS.Name = "BT_IMP_EXP_ETABS"
        Me.BT_IMP_EXP_ETABS.Size = New System.Drawing.Size(175, 45)
        Me.BT_IMP_EXP_ETABS.TabIndex = 0
        Me.BT_IMP_EXP_ETABS.Text = "ETABS TO TEKLA"
        Me.BT_IMP_EXP_ETABS.UseVisualStyleBackColor = False
        '
        'BT_TEKLA_2_ETABS
        '
        Me.BT_TEKLA_2_ETABS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_TEKLA_2_ETABS.BackColor = System.Drawing.SystemColors.Control
        Me.BT_TEKLA_2_ETABS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_TEKLA_2_ETABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_TEKLA_2_ETABS.Location = New System.Drawing.Point(466, 23)
        Me.BT_TEKLA_2_ETABS.Name = "BT_TEKLA_2_ETABS"
        Me.BT_TEKLA_2_ETABS.Size = New System.Drawing.Size(175, 45)
        Me.BT_TEKLA_2_ETABS.TabIndex = 3
        Me.BT_TEKLA_2_ETABS.Text = "TEKLA TO ETABS"
        Me.BT_TEKLA_2_ETABS.UseVisualStyleBackColor = False
        '
        'BT_TEKLA_2_SAP2000
        '
        Me.BT_TEKLA_2_SAP2000.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_TEKLA_2_SAP2000.BackColor = System.Drawing.SystemColors.Control
        Me.BT_TEKLA_2_SAP2000.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_TEKLA_2_SAP2000.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_TEKLA_2_SAP2000.Location = New System.Drawing.Point(466, 74)
        Me.BT_TEKLA_2_SAP2000.Name = "BT_TEKLA_2_SAP2000"
        Me.BT_TEKLA_2_SAP2000.Size = New System.Drawing.Size(175, 45)
        Me.BT_TEKLA_2_SAP2000.TabIndex = 4
        Me.BT_TEKLA_2_SAP2000.Text = "TEKLA TO SAP2000"
        Me.BT_TEKLA_2_SAP2000.UseVisualStyleBackColor = False
        '
        'BT_TEKLA_2_CSIBRIDGE
        '
        Me.BT_TEKLA_2_CSIBRIDGE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BT_TEKLA_2_CSIBRIDGE.BackColor = System.Drawing.SystemColors.Control
        Me.BT_TEKLA_2_CSIBRIDGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BT_TEKLA_2_CSIBRIDGE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_TEKLA_2_CSIBRIDGE.Location = New System.Drawing.Point(466, 125)
        Me.BT_TEKLA_2_CSIBRIDGE.Name = "BT_TEKLA_2_CSIBRIDGE"
        Me.BT_TEKLA_2_CSIBRIDGE.Size = New System.Drawing.Size(175, 45)
        Me.BT_TEKLA_2_CSIBRIDGE.TabIndex = 5
        Me.BT_TEKLA_2_CSIBRIDGE.Text = "TEKLA TO CSIBRIDGE "
        Me.BT_TEKLA_2_CSIBRIDGE.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Highlight
        Me.PictureBox1.Image = My.Resources.Resources.logo
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(645, 186)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 206)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(667, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'frm_BIMLINKExchangePARENT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(667, 228)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.BT_IMP_EXP_ETABS)
        Me.Controls.Add(Me.BT_TEKLA_2_CSIBRIDGE)
        Me.Controls.Add(Me.BT_IMP_EXP_SAP2000)
        Me.Controls.Add(Me.BT_TEKLA_2_SAP2000)
        Me.Controls.Add(Me.BT_TEKLA_2_ETABS)
        Me.Controls.Add(Me.BT_IMP_EXP_CSIBRIDGE)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_BIMLINKExchangePARENT"
        Me.Text = "BIM-LINKExchange"
        Me.TransparencyKey = System.Drawing.Color.Yellow
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BT_IMP_EXP_CSIBRIDGE As Button
    Friend WithEvents BT_IMP_EXP_SAP2000 As Button
    Friend WithEvents BT_IMP_EXP_ETABS As Button
    Friend WithEvents BT_TEKLA_2_ETABS As Button
    Friend WithEvents BT_TEKLA_2_SAP2000 As Button
    Friend WithEvents BT_TEKLA_2_CSIBRIDGE As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripProgressBar1 As ToolStripProgressBar
End Class
