<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_CSi_ETABS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_CSi_ETABS))
        Me.GBX_PRBARS = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CBX_PROFILES_CATALOGS = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PRB_WALLS = New System.Windows.Forms.ProgressBar()
        Me.PRB_BRACES = New System.Windows.Forms.ProgressBar()
        Me.PRB_SLABS = New System.Windows.Forms.ProgressBar()
        Me.ChBx_Walls = New System.Windows.Forms.CheckBox()
        Me.ChBx_Braces = New System.Windows.Forms.CheckBox()
        Me.LBL_BRACES = New System.Windows.Forms.Label()
        Me.LBL_FLOORS = New System.Windows.Forms.Label()
        Me.LBL_WALLS = New System.Windows.Forms.Label()
        Me.ChBx_Beams = New System.Windows.Forms.CheckBox()
        Me.ChBx_Cols = New System.Windows.Forms.CheckBox()
        Me.LBL_BEAMS = New System.Windows.Forms.Label()
        Me.LBL_COLS = New System.Windows.Forms.Label()
        Me.ChBx_Openings = New System.Windows.Forms.CheckBox()
        Me.LBL_OPENINGS = New System.Windows.Forms.Label()
        Me.ChBx_Floors = New System.Windows.Forms.CheckBox()
        Me.PRB_OPENINGS = New System.Windows.Forms.ProgressBar()
        Me.PRB_BEAMS = New System.Windows.Forms.ProgressBar()
        Me.PRB_COLS = New System.Windows.Forms.ProgressBar()
        Me.ChBx_Grids = New System.Windows.Forms.CheckBox()
        Me.Chbx_MATS = New System.Windows.Forms.CheckBox()
        Me.LBL_GRIDS = New System.Windows.Forms.Label()
        Me.LBL_MATERIALS = New System.Windows.Forms.Label()
        Me.PRB_MATS = New System.Windows.Forms.ProgressBar()
        Me.PRB_GRIDS = New System.Windows.Forms.ProgressBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChBx_All_ALL2 = New System.Windows.Forms.CheckBox()
        Me.Chbx_ALL_walls = New System.Windows.Forms.CheckBox()
        Me.BT_EXPORT_MAIN = New System.Windows.Forms.Button()
        Me.ChBx_ALL_Grids = New System.Windows.Forms.CheckBox()
        Me.BT_EXPORT_ALL = New System.Windows.Forms.Button()
        Me.Chbx_ALL_FloorSlabs = New System.Windows.Forms.CheckBox()
        Me.ChBx_All_ALL = New System.Windows.Forms.CheckBox()
        Me.Chbx_ALLOPENINGS = New System.Windows.Forms.CheckBox()
        Me.cHBX_all_FRAMES = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.UC_BimLink6 = New BIMLINKvY.UC_BimLink()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.UC_BimLink5 = New BIMLINKvY.UC_BimLink()
        Me.UC_BimLink4 = New BIMLINKvY.UC_BimLink()
        Me.UC_BimLink3 = New BIMLINKvY.UC_BimLink()
        Me.UC_BimLink2 = New BIMLINKvY.UC_BimLink()
        Me.UC_BimLink1 = New BIMLINKvY.UC_BimLink()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.BT_CLEAN_AREAS = New System.Windows.Forms.Button()
        Me.BT_CLEAN_FRAMES = New System.Windows.Forms.Button()
        Me.BT_CLEAN_MATS = New System.Windows.Forms.Button()
        Me.BW01 = New System.ComponentModel.BackgroundWorker()
        Me.BW02 = New System.ComponentModel.BackgroundWorker()
        Me.BW03 = New System.ComponentModel.BackgroundWorker()
        Me.GBX_PRBARS.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GBX_PRBARS
        '
        Me.GBX_PRBARS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GBX_PRBARS.Controls.Add(Me.Button2)
        Me.GBX_PRBARS.Controls.Add(Me.CBX_PROFILES_CATALOGS)
        Me.GBX_PRBARS.Controls.Add(Me.TableLayoutPanel1)
        Me.GBX_PRBARS.Controls.Add(Me.PictureBox1)
        Me.GBX_PRBARS.Controls.Add(Me.ChBx_All_ALL2)
        Me.GBX_PRBARS.Controls.Add(Me.Chbx_ALL_walls)
        Me.GBX_PRBARS.Controls.Add(Me.BT_EXPORT_MAIN)
        Me.GBX_PRBARS.Controls.Add(Me.ChBx_ALL_Grids)
        Me.GBX_PRBARS.Controls.Add(Me.BT_EXPORT_ALL)
        Me.GBX_PRBARS.Controls.Add(Me.Chbx_ALL_FloorSlabs)
        Me.GBX_PRBARS.Controls.Add(Me.ChBx_All_ALL)
        Me.GBX_PRBARS.Controls.Add(Me.Chbx_ALLOPENINGS)
        Me.GBX_PRBARS.Controls.Add(Me.cHBX_all_FRAMES)
        Me.GBX_PRBARS.Enabled = False
        Me.GBX_PRBARS.Location = New System.Drawing.Point(6, 12)
        Me.GBX_PRBARS.Name = "GBX_PRBARS"
        Me.GBX_PRBARS.Size = New System.Drawing.Size(490, 463)
        Me.GBX_PRBARS.TabIndex = 0
        Me.GBX_PRBARS.TabStop = False
        Me.GBX_PRBARS.Text = "Select elements to Export "
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(19, 262)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 30)
        Me.Button2.TabIndex = 173
        Me.Button2.Text = "Select/Deselect All"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CBX_PROFILES_CATALOGS
        '
        Me.CBX_PROFILES_CATALOGS.FormattingEnabled = True
        Me.CBX_PROFILES_CATALOGS.Items.AddRange(New Object() {"AISC14", "AISC14M", "AISC15", "AISC15M", "ArcelorMittal_British", "ArcelorMittal_BritishHISTAR", "ArcelorMittal_Europe", "ArcelorMittal_EuropeHISTAR", "ArcelorMittal_Japan", "ArcelorMittal_Russia", "ArcelorMittal_US_ASTM-913", "ArcelorMittal_US_ASTM-913M", "ArcelorMittal_US_ASTM-A992", "ArcelorMittal_US_ASTM-A992M", "Australia-NewZealand", "BSShapes2006", "ChineseGB08", "CISC9", "CISC10", "CoreBraceBRB_2016", "Euro", "Indian", "JIS-G-3192-2014", "Korean", "Nordic", "Russian", "SJIJoists", "StarSeismicBRB"})
        Me.CBX_PROFILES_CATALOGS.Location = New System.Drawing.Point(16, 347)
        Me.CBX_PROFILES_CATALOGS.Name = "CBX_PROFILES_CATALOGS"
        Me.CBX_PROFILES_CATALOGS.Size = New System.Drawing.Size(131, 21)
        Me.CBX_PROFILES_CATALOGS.TabIndex = 159
        Me.CBX_PROFILES_CATALOGS.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 136.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 114.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_WALLS, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_BRACES, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_SLABS, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Walls, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Braces, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_BRACES, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_FLOORS, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_WALLS, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Beams, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Cols, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_BEAMS, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_COLS, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Openings, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_OPENINGS, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Floors, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_OPENINGS, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_BEAMS, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_COLS, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ChBx_Grids, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Chbx_MATS, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_GRIDS, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.LBL_MATERIALS, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_MATS, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PRB_GRIDS, 2, 7)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(144, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(340, 224)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'PRB_WALLS
        '
        Me.PRB_WALLS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_WALLS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_WALLS.Location = New System.Drawing.Point(253, 128)
        Me.PRB_WALLS.Name = "PRB_WALLS"
        Me.PRB_WALLS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_WALLS.Step = 1
        Me.PRB_WALLS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_WALLS.TabIndex = 98
        '
        'PRB_BRACES
        '
        Me.PRB_BRACES.ForeColor = System.Drawing.Color.Lime
        Me.PRB_BRACES.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_BRACES.Location = New System.Drawing.Point(253, 78)
        Me.PRB_BRACES.Name = "PRB_BRACES"
        Me.PRB_BRACES.Size = New System.Drawing.Size(59, 15)
        Me.PRB_BRACES.Step = 1
        Me.PRB_BRACES.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_BRACES.TabIndex = 99
        '
        'PRB_SLABS
        '
        Me.PRB_SLABS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_SLABS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_SLABS.Location = New System.Drawing.Point(253, 103)
        Me.PRB_SLABS.Name = "PRB_SLABS"
        Me.PRB_SLABS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_SLABS.Step = 1
        Me.PRB_SLABS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_SLABS.TabIndex = 97
        '
        'ChBx_Walls
        '
        Me.ChBx_Walls.AutoSize = True
        Me.ChBx_Walls.Checked = True
        Me.ChBx_Walls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Walls.Location = New System.Drawing.Point(3, 128)
        Me.ChBx_Walls.Name = "ChBx_Walls"
        Me.ChBx_Walls.Size = New System.Drawing.Size(52, 17)
        Me.ChBx_Walls.TabIndex = 5
        Me.ChBx_Walls.Text = "Walls"
        Me.ChBx_Walls.UseVisualStyleBackColor = True
        '
        'ChBx_Braces
        '
        Me.ChBx_Braces.AutoSize = True
        Me.ChBx_Braces.Checked = True
        Me.ChBx_Braces.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Braces.Location = New System.Drawing.Point(3, 78)
        Me.ChBx_Braces.Name = "ChBx_Braces"
        Me.ChBx_Braces.Size = New System.Drawing.Size(59, 17)
        Me.ChBx_Braces.TabIndex = 3
        Me.ChBx_Braces.Text = "Braces"
        Me.ChBx_Braces.UseVisualStyleBackColor = True
        '
        'LBL_BRACES
        '
        Me.LBL_BRACES.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_BRACES.Location = New System.Drawing.Point(139, 75)
        Me.LBL_BRACES.Name = "LBL_BRACES"
        Me.LBL_BRACES.Size = New System.Drawing.Size(100, 20)
        Me.LBL_BRACES.TabIndex = 118
        Me.LBL_BRACES.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_FLOORS
        '
        Me.LBL_FLOORS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_FLOORS.Location = New System.Drawing.Point(139, 100)
        Me.LBL_FLOORS.Name = "LBL_FLOORS"
        Me.LBL_FLOORS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_FLOORS.TabIndex = 118
        Me.LBL_FLOORS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_WALLS
        '
        Me.LBL_WALLS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_WALLS.Location = New System.Drawing.Point(139, 125)
        Me.LBL_WALLS.Name = "LBL_WALLS"
        Me.LBL_WALLS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_WALLS.TabIndex = 118
        Me.LBL_WALLS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChBx_Beams
        '
        Me.ChBx_Beams.AutoSize = True
        Me.ChBx_Beams.Checked = True
        Me.ChBx_Beams.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Beams.Location = New System.Drawing.Point(3, 53)
        Me.ChBx_Beams.Name = "ChBx_Beams"
        Me.ChBx_Beams.Size = New System.Drawing.Size(58, 17)
        Me.ChBx_Beams.TabIndex = 1
        Me.ChBx_Beams.Text = "Beams"
        Me.ChBx_Beams.UseVisualStyleBackColor = True
        '
        'ChBx_Cols
        '
        Me.ChBx_Cols.AutoSize = True
        Me.ChBx_Cols.Checked = True
        Me.ChBx_Cols.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Cols.Location = New System.Drawing.Point(3, 28)
        Me.ChBx_Cols.Name = "ChBx_Cols"
        Me.ChBx_Cols.Size = New System.Drawing.Size(66, 17)
        Me.ChBx_Cols.TabIndex = 2
        Me.ChBx_Cols.Text = "Columns"
        Me.ChBx_Cols.UseVisualStyleBackColor = True
        '
        'LBL_BEAMS
        '
        Me.LBL_BEAMS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_BEAMS.Location = New System.Drawing.Point(139, 50)
        Me.LBL_BEAMS.Name = "LBL_BEAMS"
        Me.LBL_BEAMS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_BEAMS.TabIndex = 118
        Me.LBL_BEAMS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_COLS
        '
        Me.LBL_COLS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_COLS.Location = New System.Drawing.Point(139, 25)
        Me.LBL_COLS.Name = "LBL_COLS"
        Me.LBL_COLS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_COLS.TabIndex = 118
        Me.LBL_COLS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChBx_Openings
        '
        Me.ChBx_Openings.AutoSize = True
        Me.ChBx_Openings.Checked = True
        Me.ChBx_Openings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Openings.Location = New System.Drawing.Point(3, 153)
        Me.ChBx_Openings.Name = "ChBx_Openings"
        Me.ChBx_Openings.Size = New System.Drawing.Size(71, 17)
        Me.ChBx_Openings.TabIndex = 6
        Me.ChBx_Openings.Text = "Openings"
        Me.ChBx_Openings.UseVisualStyleBackColor = True
        '
        'LBL_OPENINGS
        '
        Me.LBL_OPENINGS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_OPENINGS.Location = New System.Drawing.Point(139, 150)
        Me.LBL_OPENINGS.Name = "LBL_OPENINGS"
        Me.LBL_OPENINGS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_OPENINGS.TabIndex = 118
        Me.LBL_OPENINGS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChBx_Floors
        '
        Me.ChBx_Floors.AutoSize = True
        Me.ChBx_Floors.Checked = True
        Me.ChBx_Floors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Floors.Location = New System.Drawing.Point(3, 103)
        Me.ChBx_Floors.Name = "ChBx_Floors"
        Me.ChBx_Floors.Size = New System.Drawing.Size(54, 17)
        Me.ChBx_Floors.TabIndex = 4
        Me.ChBx_Floors.Text = "Floors"
        Me.ChBx_Floors.UseVisualStyleBackColor = True
        '
        'PRB_OPENINGS
        '
        Me.PRB_OPENINGS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_OPENINGS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_OPENINGS.Location = New System.Drawing.Point(253, 153)
        Me.PRB_OPENINGS.Name = "PRB_OPENINGS"
        Me.PRB_OPENINGS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_OPENINGS.Step = 1
        Me.PRB_OPENINGS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_OPENINGS.TabIndex = 98
        '
        'PRB_BEAMS
        '
        Me.PRB_BEAMS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_BEAMS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_BEAMS.Location = New System.Drawing.Point(253, 53)
        Me.PRB_BEAMS.Name = "PRB_BEAMS"
        Me.PRB_BEAMS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_BEAMS.Step = 1
        Me.PRB_BEAMS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_BEAMS.TabIndex = 96
        '
        'PRB_COLS
        '
        Me.PRB_COLS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_COLS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_COLS.Location = New System.Drawing.Point(253, 28)
        Me.PRB_COLS.Name = "PRB_COLS"
        Me.PRB_COLS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_COLS.Step = 1
        Me.PRB_COLS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_COLS.TabIndex = 94
        '
        'ChBx_Grids
        '
        Me.ChBx_Grids.AutoSize = True
        Me.ChBx_Grids.Checked = True
        Me.ChBx_Grids.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_Grids.Location = New System.Drawing.Point(3, 180)
        Me.ChBx_Grids.Name = "ChBx_Grids"
        Me.ChBx_Grids.Size = New System.Drawing.Size(50, 17)
        Me.ChBx_Grids.TabIndex = 6
        Me.ChBx_Grids.Text = "Grids"
        Me.ChBx_Grids.UseVisualStyleBackColor = True
        '
        'Chbx_MATS
        '
        Me.Chbx_MATS.AutoSize = True
        Me.Chbx_MATS.Checked = True
        Me.Chbx_MATS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chbx_MATS.Enabled = False
        Me.Chbx_MATS.Location = New System.Drawing.Point(3, 3)
        Me.Chbx_MATS.Name = "Chbx_MATS"
        Me.Chbx_MATS.Size = New System.Drawing.Size(68, 17)
        Me.Chbx_MATS.TabIndex = 0
        Me.Chbx_MATS.Text = "Materials"
        Me.Chbx_MATS.UseVisualStyleBackColor = True
        '
        'LBL_GRIDS
        '
        Me.LBL_GRIDS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_GRIDS.Location = New System.Drawing.Point(139, 177)
        Me.LBL_GRIDS.Name = "LBL_GRIDS"
        Me.LBL_GRIDS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_GRIDS.TabIndex = 118
        Me.LBL_GRIDS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_MATERIALS
        '
        Me.LBL_MATERIALS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_MATERIALS.Location = New System.Drawing.Point(139, 0)
        Me.LBL_MATERIALS.Name = "LBL_MATERIALS"
        Me.LBL_MATERIALS.Size = New System.Drawing.Size(100, 20)
        Me.LBL_MATERIALS.TabIndex = 118
        Me.LBL_MATERIALS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PRB_MATS
        '
        Me.PRB_MATS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_MATS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_MATS.Location = New System.Drawing.Point(253, 3)
        Me.PRB_MATS.Name = "PRB_MATS"
        Me.PRB_MATS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_MATS.Step = 1
        Me.PRB_MATS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_MATS.TabIndex = 117
        '
        'PRB_GRIDS
        '
        Me.PRB_GRIDS.ForeColor = System.Drawing.Color.Lime
        Me.PRB_GRIDS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRB_GRIDS.Location = New System.Drawing.Point(253, 180)
        Me.PRB_GRIDS.Name = "PRB_GRIDS"
        Me.PRB_GRIDS.Size = New System.Drawing.Size(59, 15)
        Me.PRB_GRIDS.Step = 1
        Me.PRB_GRIDS.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PRB_GRIDS.TabIndex = 98
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(19, 385)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(166, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 165
        Me.PictureBox1.TabStop = False
        '
        'ChBx_All_ALL2
        '
        Me.ChBx_All_ALL2.AutoSize = True
        Me.ChBx_All_ALL2.Location = New System.Drawing.Point(340, 268)
        Me.ChBx_All_ALL2.Name = "ChBx_All_ALL2"
        Me.ChBx_All_ALL2.Size = New System.Drawing.Size(131, 17)
        Me.ChBx_All_ALL2.TabIndex = 135
        Me.ChBx_All_ALL2.Text = "Selected Objects Only"
        Me.ChBx_All_ALL2.UseVisualStyleBackColor = True
        '
        'Chbx_ALL_walls
        '
        Me.Chbx_ALL_walls.AutoSize = True
        Me.Chbx_ALL_walls.Checked = True
        Me.Chbx_ALL_walls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chbx_ALL_walls.Location = New System.Drawing.Point(30, 158)
        Me.Chbx_ALL_walls.Name = "Chbx_ALL_walls"
        Me.Chbx_ALL_walls.Size = New System.Drawing.Size(52, 17)
        Me.Chbx_ALL_walls.TabIndex = 145
        Me.Chbx_ALL_walls.Tag = """Walls ({0})"""
        Me.Chbx_ALL_walls.Text = "Walls"
        Me.Chbx_ALL_walls.UseVisualStyleBackColor = True
        '
        'BT_EXPORT_MAIN
        '
        Me.BT_EXPORT_MAIN.Enabled = False
        Me.BT_EXPORT_MAIN.Location = New System.Drawing.Point(371, 385)
        Me.BT_EXPORT_MAIN.Name = "BT_EXPORT_MAIN"
        Me.BT_EXPORT_MAIN.Size = New System.Drawing.Size(100, 30)
        Me.BT_EXPORT_MAIN.TabIndex = 0
        Me.BT_EXPORT_MAIN.Text = "Export"
        Me.BT_EXPORT_MAIN.UseVisualStyleBackColor = True
        Me.BT_EXPORT_MAIN.Visible = False
        '
        'ChBx_ALL_Grids
        '
        Me.ChBx_ALL_Grids.AutoSize = True
        Me.ChBx_ALL_Grids.Checked = True
        Me.ChBx_ALL_Grids.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_ALL_Grids.Location = New System.Drawing.Point(30, 35)
        Me.ChBx_ALL_Grids.Name = "ChBx_ALL_Grids"
        Me.ChBx_ALL_Grids.Size = New System.Drawing.Size(50, 17)
        Me.ChBx_ALL_Grids.TabIndex = 143
        Me.ChBx_ALL_Grids.Tag = """Grids ({0})"""
        Me.ChBx_ALL_Grids.Text = "Grids"
        Me.ChBx_ALL_Grids.UseVisualStyleBackColor = True
        '
        'BT_EXPORT_ALL
        '
        Me.BT_EXPORT_ALL.Location = New System.Drawing.Point(371, 419)
        Me.BT_EXPORT_ALL.Name = "BT_EXPORT_ALL"
        Me.BT_EXPORT_ALL.Size = New System.Drawing.Size(100, 30)
        Me.BT_EXPORT_ALL.TabIndex = 1
        Me.BT_EXPORT_ALL.Text = "Export"
        Me.BT_EXPORT_ALL.UseVisualStyleBackColor = True
        Me.BT_EXPORT_ALL.Visible = False
        '
        'Chbx_ALL_FloorSlabs
        '
        Me.Chbx_ALL_FloorSlabs.AutoSize = True
        Me.Chbx_ALL_FloorSlabs.Checked = True
        Me.Chbx_ALL_FloorSlabs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chbx_ALL_FloorSlabs.Location = New System.Drawing.Point(30, 117)
        Me.Chbx_ALL_FloorSlabs.Name = "Chbx_ALL_FloorSlabs"
        Me.Chbx_ALL_FloorSlabs.Size = New System.Drawing.Size(54, 17)
        Me.Chbx_ALL_FloorSlabs.TabIndex = 146
        Me.Chbx_ALL_FloorSlabs.Tag = """Floor Slabs ({0})"""
        Me.Chbx_ALL_FloorSlabs.Text = "Shells"
        Me.Chbx_ALL_FloorSlabs.UseVisualStyleBackColor = True
        '
        'ChBx_All_ALL
        '
        Me.ChBx_All_ALL.AutoSize = True
        Me.ChBx_All_ALL.Checked = True
        Me.ChBx_All_ALL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChBx_All_ALL.Location = New System.Drawing.Point(16, 296)
        Me.ChBx_All_ALL.Name = "ChBx_All_ALL"
        Me.ChBx_All_ALL.Size = New System.Drawing.Size(45, 17)
        Me.ChBx_All_ALL.TabIndex = 134
        Me.ChBx_All_ALL.Text = "ALL"
        Me.ChBx_All_ALL.UseVisualStyleBackColor = True
        Me.ChBx_All_ALL.Visible = False
        '
        'Chbx_ALLOPENINGS
        '
        Me.Chbx_ALLOPENINGS.AutoSize = True
        Me.Chbx_ALLOPENINGS.Checked = True
        Me.Chbx_ALLOPENINGS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chbx_ALLOPENINGS.Location = New System.Drawing.Point(30, 199)
        Me.Chbx_ALLOPENINGS.Name = "Chbx_ALLOPENINGS"
        Me.Chbx_ALLOPENINGS.Size = New System.Drawing.Size(71, 17)
        Me.Chbx_ALLOPENINGS.TabIndex = 148
        Me.Chbx_ALLOPENINGS.Tag = "Openings"
        Me.Chbx_ALLOPENINGS.Text = "Openings"
        Me.Chbx_ALLOPENINGS.UseVisualStyleBackColor = True
        '
        'cHBX_all_FRAMES
        '
        Me.cHBX_all_FRAMES.AutoSize = True
        Me.cHBX_all_FRAMES.Checked = True
        Me.cHBX_all_FRAMES.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cHBX_all_FRAMES.Location = New System.Drawing.Point(30, 76)
        Me.cHBX_all_FRAMES.Name = "cHBX_all_FRAMES"
        Me.cHBX_all_FRAMES.Size = New System.Drawing.Size(60, 17)
        Me.cHBX_all_FRAMES.TabIndex = 144
        Me.cHBX_all_FRAMES.Tag = """Frames ({0})"""
        Me.cHBX_all_FRAMES.Text = "Frames"
        Me.cHBX_all_FRAMES.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ListBox2)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Controls.Add(Me.UC_BimLink6)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.UC_BimLink5)
        Me.GroupBox1.Controls.Add(Me.UC_BimLink4)
        Me.GroupBox1.Controls.Add(Me.UC_BimLink3)
        Me.GroupBox1.Controls.Add(Me.UC_BimLink2)
        Me.GroupBox1.Controls.Add(Me.UC_BimLink1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.BT_CLEAN_AREAS)
        Me.GroupBox1.Controls.Add(Me.BT_CLEAN_FRAMES)
        Me.GroupBox1.Controls.Add(Me.BT_CLEAN_MATS)
        Me.GroupBox1.Controls.Add(Me.GBX_PRBARS)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(2, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(516, 595)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(706, 549)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(112, 31)
        Me.Button3.TabIndex = 178
        Me.Button3.Text = "Select "
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(781, 244)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(185, 30)
        Me.Label3.TabIndex = 177
        Me.Label3.Text = "TEKLA"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(554, 244)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 30)
        Me.Label2.TabIndex = 177
        Me.Label2.Text = "ETABS"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(782, 281)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.ScrollAlwaysVisible = True
        Me.ListBox2.Size = New System.Drawing.Size(184, 238)
        Me.ListBox2.TabIndex = 176
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(556, 281)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(184, 238)
        Me.ListBox1.TabIndex = 176
        '
        'UC_BimLink6
        '
        Me.UC_BimLink6.AutoSize = True
        Me.UC_BimLink6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UC_BimLink6.Checked = True
        Me.UC_BimLink6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UC_BimLink6.ItemName = "Points"
        Me.UC_BimLink6.Location = New System.Drawing.Point(539, 181)
        Me.UC_BimLink6.Name = "UC_BimLink6"
        Me.UC_BimLink6.Size = New System.Drawing.Size(387, 28)
        Me.UC_BimLink6.TabIndex = 175
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 499)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 30)
        Me.Button1.TabIndex = 174
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'UC_BimLink5
        '
        Me.UC_BimLink5.AutoSize = True
        Me.UC_BimLink5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UC_BimLink5.Checked = True
        Me.UC_BimLink5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UC_BimLink5.ItemName = "Walls"
        Me.UC_BimLink5.Location = New System.Drawing.Point(539, 150)
        Me.UC_BimLink5.Name = "UC_BimLink5"
        Me.UC_BimLink5.Size = New System.Drawing.Size(387, 28)
        Me.UC_BimLink5.TabIndex = 173
        '
        'UC_BimLink4
        '
        Me.UC_BimLink4.AutoSize = True
        Me.UC_BimLink4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UC_BimLink4.Checked = True
        Me.UC_BimLink4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UC_BimLink4.ItemName = "Floors"
        Me.UC_BimLink4.Location = New System.Drawing.Point(539, 121)
        Me.UC_BimLink4.Name = "UC_BimLink4"
        Me.UC_BimLink4.Size = New System.Drawing.Size(387, 28)
        Me.UC_BimLink4.TabIndex = 173
        '
        'UC_BimLink3
        '
        Me.UC_BimLink3.AutoSize = True
        Me.UC_BimLink3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UC_BimLink3.Checked = True
        Me.UC_BimLink3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UC_BimLink3.ItemName = "Braces"
        Me.UC_BimLink3.Location = New System.Drawing.Point(539, 92)
        Me.UC_BimLink3.Name = "UC_BimLink3"
        Me.UC_BimLink3.Size = New System.Drawing.Size(387, 28)
        Me.UC_BimLink3.TabIndex = 173
        '
        'UC_BimLink2
        '
        Me.UC_BimLink2.AutoSize = True
        Me.UC_BimLink2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UC_BimLink2.Checked = True
        Me.UC_BimLink2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UC_BimLink2.ItemName = "Columns"
        Me.UC_BimLink2.Location = New System.Drawing.Point(539, 63)
        Me.UC_BimLink2.Name = "UC_BimLink2"
        Me.UC_BimLink2.Size = New System.Drawing.Size(387, 28)
        Me.UC_BimLink2.TabIndex = 173
        '
        'UC_BimLink1
        '
        Me.UC_BimLink1.AutoSize = True
        Me.UC_BimLink1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UC_BimLink1.Checked = True
        Me.UC_BimLink1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UC_BimLink1.ItemName = "Materials"
        Me.UC_BimLink1.Location = New System.Drawing.Point(539, 34)
        Me.UC_BimLink1.Name = "UC_BimLink1"
        Me.UC_BimLink1.Size = New System.Drawing.Size(387, 28)
        Me.UC_BimLink1.TabIndex = 173
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(117, 534)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 30)
        Me.Label1.TabIndex = 172
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(117, 499)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(300, 30)
        Me.ProgressBar1.TabIndex = 171
        '
        'BT_CLEAN_AREAS
        '
        Me.BT_CLEAN_AREAS.Location = New System.Drawing.Point(423, 556)
        Me.BT_CLEAN_AREAS.Name = "BT_CLEAN_AREAS"
        Me.BT_CLEAN_AREAS.Size = New System.Drawing.Size(101, 25)
        Me.BT_CLEAN_AREAS.TabIndex = 170
        Me.BT_CLEAN_AREAS.Text = "Clean Areas"
        Me.BT_CLEAN_AREAS.UseVisualStyleBackColor = True
        '
        'BT_CLEAN_FRAMES
        '
        Me.BT_CLEAN_FRAMES.Location = New System.Drawing.Point(423, 523)
        Me.BT_CLEAN_FRAMES.Name = "BT_CLEAN_FRAMES"
        Me.BT_CLEAN_FRAMES.Size = New System.Drawing.Size(101, 25)
        Me.BT_CLEAN_FRAMES.TabIndex = 169
        Me.BT_CLEAN_FRAMES.Text = "Clean Frames"
        Me.BT_CLEAN_FRAMES.UseVisualStyleBackColor = True
        '
        'BT_CLEAN_MATS
        '
        Me.BT_CLEAN_MATS.Location = New System.Drawing.Point(423, 490)
        Me.BT_CLEAN_MATS.Name = "BT_CLEAN_MATS"
        Me.BT_CLEAN_MATS.Size = New System.Drawing.Size(101, 25)
        Me.BT_CLEAN_MATS.TabIndex = 168
        Me.BT_CLEAN_MATS.Text = "Clean Materials"
        Me.BT_CLEAN_MATS.UseVisualStyleBackColor = True
        '
        'BW01
        '
        Me.BW01.WorkerReportsProgress = True
        Me.BW01.WorkerSupportsCancellation = True
        '
        'BW02
        '
        Me.BW02.WorkerReportsProgress = True
        Me.BW02.WorkerSupportsCancellation = True
        '
        'BW03
        '
        Me.BW03.WorkerReportsProgress = True
        Me.BW03.WorkerSupportsCancellation = True
        '
        'Form_CSi_ETABS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 599)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_CSi_ETABS"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Tag = """BIM LINK Export {0} to {1}"""
        Me.Text = "BIM LINK Export Etabs to Tekla"
        Me.GBX_PRBARS.ResumeLayout(False)
        Me.GBX_PRBARS.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GBX_PRBARS As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PRB_WALLS As System.Windows.Forms.ProgressBar
    Friend WithEvents PRB_BRACES As System.Windows.Forms.ProgressBar
    Friend WithEvents PRB_SLABS As System.Windows.Forms.ProgressBar
    Friend WithEvents ChBx_Walls As System.Windows.Forms.CheckBox
    Friend WithEvents ChBx_Braces As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_BRACES As System.Windows.Forms.Label
    Friend WithEvents LBL_FLOORS As System.Windows.Forms.Label
    Friend WithEvents LBL_WALLS As System.Windows.Forms.Label
    Friend WithEvents ChBx_Grids As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_GRIDS As System.Windows.Forms.Label
    Friend WithEvents ChBx_Beams As System.Windows.Forms.CheckBox
    Friend WithEvents ChBx_Cols As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_BEAMS As System.Windows.Forms.Label
    Friend WithEvents LBL_COLS As System.Windows.Forms.Label
    Friend WithEvents Chbx_MATS As System.Windows.Forms.CheckBox
    Friend WithEvents ChBx_Openings As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_MATERIALS As System.Windows.Forms.Label
    Friend WithEvents LBL_OPENINGS As System.Windows.Forms.Label
    Friend WithEvents ChBx_Floors As System.Windows.Forms.CheckBox
    Friend WithEvents PRB_MATS As System.Windows.Forms.ProgressBar
    Friend WithEvents PRB_GRIDS As System.Windows.Forms.ProgressBar
    Friend WithEvents PRB_OPENINGS As System.Windows.Forms.ProgressBar
    Friend WithEvents PRB_BEAMS As System.Windows.Forms.ProgressBar
    Friend WithEvents PRB_COLS As System.Windows.Forms.ProgressBar
    Friend WithEvents ChBx_ALL_Grids As System.Windows.Forms.CheckBox
    Friend WithEvents ChBx_All_ALL2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChBx_All_ALL As System.Windows.Forms.CheckBox
    Friend WithEvents cHBX_all_FRAMES As System.Windows.Forms.CheckBox
    Friend WithEvents Chbx_ALLOPENINGS As System.Windows.Forms.CheckBox
    Friend WithEvents Chbx_ALL_walls As System.Windows.Forms.CheckBox
    Friend WithEvents Chbx_ALL_FloorSlabs As System.Windows.Forms.CheckBox
    Friend WithEvents BT_EXPORT_ALL As System.Windows.Forms.Button
    Friend WithEvents BT_EXPORT_MAIN As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CBX_PROFILES_CATALOGS As ComboBox
    Friend WithEvents BW01 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BW02 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button2 As Button
    Friend WithEvents BT_CLEAN_MATS As Button
    Friend WithEvents BT_CLEAN_AREAS As Button
    Friend WithEvents BT_CLEAN_FRAMES As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Label1 As Label
    Friend WithEvents BW03 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UC_BimLink5 As UC_BimLink
    Friend WithEvents UC_BimLink4 As UC_BimLink
    Friend WithEvents UC_BimLink3 As UC_BimLink
    Friend WithEvents UC_BimLink2 As UC_BimLink
    Friend WithEvents UC_BimLink1 As UC_BimLink
    Friend WithEvents Button1 As Button
    Friend WithEvents UC_BimLink6 As UC_BimLink
    Friend WithEvents Button3 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ListBox2 As ListBox
    Friend WithEvents ListBox1 As ListBox
End Class
