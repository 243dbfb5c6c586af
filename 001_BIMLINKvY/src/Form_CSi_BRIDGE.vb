' Moves structural model data between a CSi Bridge model and a Tekla Structures model in either
' direction, with one reader and one writer per side, all four built around Label1 for status
' text. Once the form is shown, background worker BW01 counts the elements on one side and writes
' the counts into the category checkboxes. The title decides the side: Tekla when it matches the
' Tag format, CSi otherwise. When counting ends, the export button is enabled. BT_EXPORT_MAIN runs
' the CSi-to-Tekla export on BW02 and BT_EXPORT_ALL runs the Tekla-to-CSi export on BW03; each
' handles properties first, then grids, frames and areas, with every category gated by its
' checkbox. All three workers touch labels, checkboxes and ProgressBar1 from their own threads,
' which the Load handler allows by turning off the cross-thread check.
Imports System.ComponentModel
Imports CSiBridge1
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK.Import
Imports BIMLINKvY.BIMLINK.Export
Imports BIMLINKvY.ModelGetter
Imports BIMLINKvY.BIMLINK.Calculation
Imports BIMLINKvY.ModelGetter.ModelGTR2

Public Class Form_CSi_BRIDGE
    ''' <summary>
    ''' TeklaWriter is paired with CSiReader for the CSi-to-Tekla export, and CSiWriter with
    ''' TeklaReader for the reverse export. All four are built once in New and never replaced.
    ''' </summary>
    Public ReadOnly Property TeklaWriter As BIMLINK.Export.CWrite_TeklaV19
    Public ReadOnly Property CSiReader As BIMLINK.Import.CRead_CSiBridge
    Public ReadOnly Property CSiWriter As BIMLINK.Export.CWrite_CSiBridge
    Public ReadOnly Property TeklaReader As BIMLINK.Import.CRead_Tekla2019
    ''' <summary>
    ''' Used after each export to unhide the CSi application, including when the export stops early
    ''' or throws.
    ''' </summary>
    Public ReadOnly Property OAP As CSiBridge1.cOAPI
    Public ReadOnly Property Mycsimodel As CSiBridge1.cSapModel
    Public ReadOnly Property Mytklmodel As Tekla.Structures.Model.Model
    ''' <summary>
    ''' Being a SortedDictionary, enumeration follows the EControls key order, not the order written
    ''' here. It is built when read, so it holds the controls that InitializeComponent made.
    ''' </summary>
    Public ReadOnly Property SOLofControls As Generic.SortedDictionary(Of EControls, SControls)
        Get
            ' Pairs each EControls key with that category's progress bar and status label. Every
            ' read builds a fresh dictionary, and the readers' SetControls receives that
            ' dictionary.
            Return New SortedDictionary(Of EControls, SControls) From {
            {EControls.Grids, New SControls() With {.cPB = PRB_GRIDS, .cLb = LBL_GRIDS}},
            {EControls.Materials, New SControls() With {.cPB = PRB_MATS, .cLb = LBL_MATERIALS}},
            {EControls.Beams, New SControls() With {.cPB = PRB_BEAMS, .cLb = LBL_BEAMS}},
            {EControls.Columns, New SControls() With {.cPB = PRB_COLS, .cLb = LBL_COLS}},
            {EControls.Braces, New SControls() With {.cPB = PRB_BRACES, .cLb = LBL_BRACES}},
            {EControls.Walls, New SControls() With {.cPB = PRB_WALLS, .cLb = LBL_WALLS}},
            {EControls.Floors, New SControls() With {.cPB = PRB_SLABS, .cLb = LBL_FLOORS}},
            {EControls.Openings, New SControls() With {.cPB = PRB_OPENINGS, .cLb = LBL_OPENINGS}}
        }
        End Get
    End Property
    ''' <summary>
    ''' InitializeComponent has to come first: Label1 is a designer control, and it is handed to all
    ''' four readers and writers built below.
    ''' </summary>
    Public Sub New(linkmodel As cSapModel, myteklamodel As Tekla.Structures.Model.Model, coapi As cOAPI)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Mycsimodel = linkmodel
        _Mytklmodel = myteklamodel
        _OAP = coapi

        _TeklaWriter = New BIMLINK.Export.CWrite_TeklaV19(Mytklmodel, Label1)
        _CSiReader = New BIMLINK.Import.CRead_CSiBridge(Mycsimodel, Label1)
        _CSiWriter = New BIMLINK.Export.CWrite_CSiBridge(Mycsimodel, Label1)
        _TeklaReader = New BIMLINK.Import.CRead_Tekla2019(Mytklmodel, Label1)
    End Sub
    ''' <summary>
    ''' Same steps as the other constructor, but this one takes the CSiAPIv1 model and OAPI types
    ''' and stores them in the same properties.
    ''' </summary>
    Public Sub New(linkmodel As CSiAPIv1.cSapModel, myteklamodel As Tekla.Structures.Model.Model, coapi As CSiAPIv1.cOAPI)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Mycsimodel = linkmodel
        _Mytklmodel = myteklamodel
        _OAP = coapi

        _TeklaWriter = New BIMLINK.Export.CWrite_TeklaV19(Mytklmodel, Label1)
        _CSiReader = New BIMLINK.Import.CRead_CSiBridge(Mycsimodel, Label1)
        _CSiWriter = New BIMLINK.Export.CWrite_CSiBridge(Mycsimodel, Label1)
        _TeklaReader = New BIMLINK.Import.CRead_Tekla2019(Mytklmodel, Label1)
    End Sub
    Private Sub frm_CSI_BRIDGE_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' The three background workers set label text, checkbox text and progress bar values
        ' directly. With the check off, those calls from worker threads do not raise the
        ' cross-thread InvalidOperationException.
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub
    Private Sub Frm_CSI_BRIDGE_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Shown fires after the form is first displayed, so counting runs on BW01 while the window
        ' is already visible. BT_EXPORT_MAIN is enabled only when BW01 completes.
        BW01.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the BW01 thread when the title does not match the Tekla format. It counts the CSi
    ''' model's objects and writes each count into the matching checkbox caption.
    ''' </summary>
    Public Sub UPDATE_AFFTER_SHOWN_CountElements()
        ' Seven is only the starting range; BW01's ProgressChanged handler widens Maximum whenever
        ' a higher value is reported.
        ProgressBar1.Maximum = 7

        CSiReader.SetControls(SOLofControls)
        ' The worker is passed in, so progress reported during counting goes through BW01's
        ' ProgressChanged handler rather than setting the bar directly.
        CSiReader.Count_elements(BW01)

        Chbx_MATS.Text =
        String.Format("Materials({0})", CSiReader.NBase_Materials)
        ChBx_Cols.Text =
        String.Format("Columns({0})", CSiReader.NBase_Frames_Cols)
        ChBx_Beams.Text =
        String.Format("Beams({0})", CSiReader.NBase_Frames_Beams)
        ChBx_Braces.Text =
        String.Format("Braces({0})", CSiReader.NBase_Frames_Braces)

        ChBx_Floors.Text =
        String.Format("Floors({0})", CSiReader.NBase_Shells_Slabs)
        ChBx_Walls.Text =
           String.Format("Walls({0})", CSiReader.NBase_Shells_Walls)
        ' The category boxes show per-kind counts, while the frame total and the area total below
        ' come from the reader's overall frame and shell counts.
        cHBX_all_FRAMES.Text = String.Format("Frames ({0})", CSiReader.NBase_Frames)
        ChBx_Openings.Text =
           String.Format("Openings({0})", CSiReader.NBase_Shells_Openings)
        Chbx_ALL_FloorSlabs.Text = String.Format("Areas ({0})", CSiReader.NBase_Shells)
        ' Both wall checkboxes show the same NBase_Shells_Walls value.
        Chbx_ALL_walls.Text = String.Format("Walls ({0})", CSiReader.NBase_Shells_Walls)

        ChBx_Grids.Text = String.Format("Grids ({0})", CSiReader.NBase_Grids)

    End Sub
    ''' <summary>
    ''' Tekla counterpart of the CSi count, chosen when the form title equals the Tag format filled
    ''' with "TEKLA" and "CSIBRIDGE".
    ''' </summary>
    Public Sub UPDATE_AFFTER_SHOWN_CountElementsTEKLA()
        ProgressBar1.Maximum = 7
        ' Unlike the CSi count, this one also resets the bar to zero before counting.
        ProgressBar1.Value = 0
        TeklaReader.SetControls(SOLofControls)
        TeklaReader.CountElementsInModel(BW01)
        ' Materials, walls and openings show "N/A" because this path takes no Tekla count for
        ' them.
        Chbx_MATS.Text =
        String.Format("Materials({0})", "N/A")
        ChBx_Cols.Text =
        String.Format("Columns({0})", TeklaReader.N_Beams_Cols)
        ChBx_Beams.Text =
        String.Format("Beams({0})", TeklaReader.N_Beams_Beam)
        ' The Braces checkbox is relabelled to show the polybeam count. In the Tekla-to-CSi export
        ' this same checkbox gates the drawing of polybeams.
        ChBx_Braces.Text =
        String.Format("PolyBeams({0})", TeklaReader.N_Polybeams)

        ChBx_Floors.Text =
        String.Format("Floors({0})", TeklaReader.N_ContourPlates)
        ChBx_Walls.Text =
           String.Format("Walls({0})", "N/A")
        cHBX_all_FRAMES.Text = String.Format("Frames ({0})", TeklaReader.N_TOTAL_BEAMS)
        ChBx_Openings.Text =
           String.Format("Openings({0})", "N/A")
        ' Floors and Areas both show N_ContourPlates, so the two captions always carry the same
        ' number on this path.
        Chbx_ALL_FloorSlabs.Text = String.Format("Areas ({0})", TeklaReader.N_ContourPlates)
        Chbx_ALL_walls.Text = String.Format("Walls ({0})", "N/A")

        ChBx_Grids.Text = String.Format("Grids ({0})", TeklaReader.N_Grids)

    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW01.DoWork


        ' Me.Tag holds the designer string with its surrounding quote characters, so the title
        ' must equal that quoted text filled with "TEKLA" and "CSIBRIDGE", as the main window
        ' sets it. Any other title, including the designer default, runs the CSi count instead.
        Dim teklaTitle As String = String.Format(Me.Tag, "TEKLA", "CSIBRIDGE")
        If Me.Text.Equals(teklaTitle) Then
            UPDATE_AFFTER_SHOWN_CountElementsTEKLA()
        Else
            UPDATE_AFFTER_SHOWN_CountElements()
        End If

    End Sub
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object,
                                                  e As System.ComponentModel.ProgressChangedEventArgs) Handles BW01.ProgressChanged
        ' The bar throws when Value exceeds Maximum, so Maximum is raised first. With Maximum 7
        ' and a report of 9, Maximum becomes 10 and Value becomes 9.
        If ProgressBar1.Maximum < e.ProgressPercentage Then ProgressBar1.Maximum = e.ProgressPercentage + 1

        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object,
                                                     e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW01.RunWorkerCompleted
        ' Counting is finished, so the export button and the progress group are enabled, whichever
        ' model was counted.
        BT_EXPORT_MAIN.Enabled = True
        GBX_PRBARS.Enabled = True

    End Sub
    Private Sub BT_EXPORT_MAIN_Click(sender As Object, e As EventArgs) Handles BT_EXPORT_MAIN.Click
        ' RunWorkerAsync throws InvalidOperationException on a worker that is already running, so
        ' a second click during an export is ignored.
        If Me.BW02.IsBusy Then Exit Sub
        Me.BW02.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Body of BW02: copies the CSi selection into Tekla. It runs on a worker thread and reports
    ''' progress as the bar's current value plus one per step.
    ''' </summary>
    Private Sub BTK_TEST_Export_CSI_TO_TEKLA()
        ProgressBar1.Value = 0
        ' The progress group stays disabled until BW02's RunWorkerCompleted handler enables it
        ' again.
        GBX_PRBARS.Enabled = False
        Dim MyNumbOBJECTS As Integer = -1
        Try

            Dim MyListSELECTION As New BIMLINK.InfoSTRU.NameListCounter
            ' When ChBx_All_ALL2 is unchecked, GetAllSelected runs first. In either case, the
            ' count and names used afterwards come from the GetSelected call.
            If ChBx_All_ALL2.CheckState = CheckState.Unchecked Then MyNumbOBJECTS = CSiReader.GetAllSelected()
            MyNumbOBJECTS = CSiReader.GetSelected(MyListSELECTION.NumberOfElements,
                                                  MyListSELECTION.MyObjectsType,
                                                  MyListSELECTION.MyNames)
            ' With nothing selected the method returns at once. The Finally block still unhides
            ' CSi, and the completion handler still shows its finished message.
            If MyListSELECTION.NumberOfElements > 0 Then
            Else
                Exit Sub
            End If
            ' The steps below report ten increments: four property steps, three database steps and
            ' three finishing steps. That stays inside 14, which matters because BW02's progress
            ' handler never raises Maximum.
            ProgressBar1.Maximum = 14
            ' Materials and profiles are created first, then the database point, frame and area
            ' objects. Only after those do grids, frames and areas get drawn.
            BTK_TEST_Pass_Info_Properties()
            BTK_TEST_Pass_Info_ModelObjects()

            ' Grids are drawn only when ChBx_Grids is checked. Frames and areas always run, and
            ' their own checkboxes decide which categories are drawn.
            If ChBx_Grids.CheckState = CheckState.Checked Then BTK_TEST_GRIDS_Click()
            BTK_TEST_FRAMES_Click()
            BTK_TEST_FLOORS_Click()
            Label1.Text = "Finishing...."
            BW02.ReportProgress(ProgressBar1.Value + 1)
            Label1.Text = "Clear Selection...."
            ' Clears the selection in the CSi model once its objects have been sent to Tekla.
            CSiReader.Model.SelectObj.ClearSelection()
            BW02.ReportProgress(ProgressBar1.Value + 1)
            Me.OAP.Unhide()
            Label1.Text = "Unhide CSi...."
            BW02.ReportProgress(ProgressBar1.Value + 1)
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        Finally
            ' Runs on success, on the early return for an empty selection, and after an exception,
            ' so CSi is unhidden in every case.
            OAP.Unhide()
        End Try

    End Sub

    ''' <summary>
    ''' Four TeklaWriter property stages, each fed from CSiReader and each advancing the bar by one.
    ''' </summary>
    Private Sub BTK_TEST_Pass_Info_Properties()
        TeklaWriter.CreateMaterials(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)
        TeklaWriter.CreateProfilesBeamClassFaster(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)
        TeklaWriter.CreateProfilesContourPlateClass(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)
        TeklaWriter.CreateProfilesContourPlateClassWalls(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)

    End Sub

    ''' <summary>
    ''' Three database stages for points, frames and areas. Label1 is updated before each stage so
    ''' the current stage shows while it runs.
    ''' </summary>
    Private Sub BTK_TEST_Pass_Info_ModelObjects()
        Label1.Text = "Creating DB InfoPoints in Tekla"
        TeklaWriter.CreateDBInfPoints(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)
        Label1.Text = "Creating DB Frame Objects in Tekla"
        TeklaWriter.CreateDBFrameObj(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)
        Label1.Text = "Creating DB Area Objects in Tekla"
        TeklaWriter.CreateDBAreaObj(CSiReader)
        BW02.ReportProgress(ProgressBar1.Value + 1)
    End Sub
    Private Sub BTK_TEST_GRIDS_Click()
        Try

            ' A failure while building grids shows its message here and is not rethrown, so the
            ' frames and areas steps still run.
            TeklaWriter.CreateGridSystem(CSiReader.GetInfoAdvancedGrid.ToArray)

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Sends the selected CSi frame objects to Tekla, split into columns, beams and braces by a
    ''' prefix on their label.
    ''' </summary>
    Private Sub BTK_TEST_FRAMES_Click()
        ' Present units are set to kgf, mm and Celsius before any model data is read, so the
        ' values that follow are in those units.
        Mycsimodel.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
        Dim Val1 As Integer = -1
        Try
            Dim MyListNames As New List(Of String)
            Dim MyDataSel As New sDataSelTool()
            ' Get Selected 
            Val1 = Mycsimodel.SelectObj.GetSelected(MyDataSel.NumberOfNames, MyDataSel.ElementsType, MyDataSel.MyNames)
            For index = 0 To MyDataSel.NumberOfNames - 1
                Select Case MyDataSel.ElementsType(index)
                    Case 2
                        ' The key joins the type code and the name with an underscore; type 2 and
                        ' name "12" give the key "2_12".
                        Dim MyKey As String = String.Format("{0}_{1}",
                                                            MyDataSel.ElementsType(index),
                                                            MyDataSel.MyNames(index))
                        ' Each key is turned into a label through CSiReader.KeyCODES_LABEL, and
                        ' that label carries the category prefix tested below.
                        MyListNames.Add(CSiReader.KeyCODES_LABEL(MyKey))
                End Select
            Next
            'Control of control COLUMNS
            If ChBx_Cols.CheckState = Windows.Forms.CheckState.Checked Then
                ' Keeps labels starting "2_C_". Every label must be at least four characters long,
                ' or Substring throws and the Catch below skips the remaining categories.
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                            Function(m) m.Substring(0, 4) = "2_C_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ' Strips the four-character prefix, so "2_C_12" is passed on as "12".
                    ButForcedTo.Add(n.Substring(4))
                Next
                ' The drawing call is skipped when no selected object falls in this category.
                If ButForcedTo.Count > 0 Then
                    TeklaWriter.Draw_Columns_In_TeklaModelSpace(ButForcedTo, PRB_COLS, LBL_COLS)
                End If
            End If
            'Control of control Beams
            If ChBx_Beams.CheckState = Windows.Forms.CheckState.Checked Then
                ' Same filter as for columns, with the prefix "2_B_".
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                Function(m) m.Substring(0, 4) = "2_B_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                If ButForcedTo.Count > 0 Then
                    TeklaWriter.Draw_Beams_In_TeklaModelSpace(ButForcedTo, PRB_BEAMS, LBL_BEAMS)
                End If
            End If
            'Control of control Braces
            If ChBx_Braces.CheckState = Windows.Forms.CheckState.Checked Then
                ' Braces use the prefix "2_D_".
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                Function(m) m.Substring(0, 4) = "2_D_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                If ButForcedTo.Count > 0 Then
                    TeklaWriter.Draw_Braces_In_TeklaModelSpace(ButForcedTo, PRB_BRACES, LBL_BRACES)
                End If
            End If
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the parameterless overload below, which is the one the CSi-to-Tekla export
    ''' calls.
    ''' </summary>
    Private Sub BTK_TEST_FLOORS_Click(sender As Object, e As EventArgs)
        Mycsimodel.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
        Dim Val1 As Integer = -1
        Try
            Dim MyListNames As New List(Of String)
            Dim MyDataSel As New sDataSelTool()
            ' Get Selected 
            Val1 = Mycsimodel.SelectObj.GetSelected(MyDataSel.NumberOfNames, MyDataSel.ElementsType, MyDataSel.MyNames)
            For index = 0 To MyDataSel.NumberOfNames - 1
                Select Case MyDataSel.ElementsType(index)
                    Case 5
                        Dim MyKey As String = String.Format("{0}_{1}",
                                                            MyDataSel.ElementsType(index),
                                                            MyDataSel.MyNames(index))
                        MyListNames.Add(CSiReader.KeyCODES_LABEL(MyKey))
                End Select
            Next
            'First Control FLOOR
            If ChBx_Floors.CheckState = Windows.Forms.CheckState.Checked Then
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                            Function(m) m.Substring(0, 4) = "5_F_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                If ButForcedTo.Count > 0 Then
                    Label1.Text = "Exporting Floor Areas/ Horizontal Areas...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_SLABS(ButForcedTo, PRB_SLABS, LBL_FLOORS)
                End If
            End If
            'Second Control WAll
            If ChBx_Walls.CheckState = Windows.Forms.CheckState.Checked Then
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                Function(m) m.Substring(0, 4) = "5_W_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                If ButForcedTo.Count > 0 Then
                    Label1.Text = "Exporting Walls/Ramps...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_WALLS(ButForcedTo, PRB_WALLS, LBL_WALLS)
                End If
            End If
            'Thir OPENINGS
            If ChBx_Openings.CheckState = Windows.Forms.CheckState.Checked Then
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                            Function(m) m.Substring(0, 4) = "5_A_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                If ButForcedTo.Count > 0 Then
                    Label1.Text = "Exporting Opening/ null Areas...."
                    TeklaWriter.Draw_Openings_In_TeklaModelSpace(ButForcedTo, PRB_OPENINGS, LBL_OPENINGS)
                End If
            End If




        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Sends the selected CSi objects with type code 5 to Tekla, split by label prefix into floors
    ''' ("5_F_"), walls ("5_W_") and openings ("5_A_").
    ''' </summary>
    Private Sub BTK_TEST_FLOORS_Click()
        Mycsimodel.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
        Dim Val1 As Integer = -1
        Try
            Dim MyListNames As New List(Of String)
            Dim MyDataSel As New sDataSelTool()
            ' Get Selected 
            Val1 = Mycsimodel.SelectObj.GetSelected(MyDataSel.NumberOfNames, MyDataSel.ElementsType, MyDataSel.MyNames)
            For index = 0 To MyDataSel.NumberOfNames - 1
                Select Case MyDataSel.ElementsType(index)
                    ' Only type code 5 is kept; the key and the label are built the same way as in
                    ' the frames step.
                    Case 5
                        Dim MyKey As String = String.Format("{0}_{1}",
                                                            MyDataSel.ElementsType(index),
                                                            MyDataSel.MyNames(index))
                        MyListNames.Add(CSiReader.KeyCODES_LABEL(MyKey))
                End Select
            Next
            'First Control FLOOR
            If ChBx_Floors.CheckState = Windows.Forms.CheckState.Checked Then
                ' The same four-character rule applies: a label shorter than the prefix makes
                ' Substring throw, and the Catch then ends every category.
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                            Function(m) m.Substring(0, 4) = "5_F_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                ' Label1 is set before the call, so the status shows while the slab export runs.
                If ButForcedTo.Count > 0 Then
                    Label1.Text = "Exporting Floor Areas/ Horizontal Areas...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_SLABS(ButForcedTo, PRB_SLABS, LBL_FLOORS)
                End If
            End If
            'Second Control WAll
            If ChBx_Walls.CheckState = Windows.Forms.CheckState.Checked Then
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                Function(m) m.Substring(0, 4) = "5_W_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                If ButForcedTo.Count > 0 Then
                    Label1.Text = "Exporting Walls/Ramps...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_WALLS(ButForcedTo, PRB_WALLS, LBL_WALLS)
                End If
            End If
            'Thir OPENINGS
            If ChBx_Openings.CheckState = Windows.Forms.CheckState.Checked Then
                Dim MyNames As IEnumerable(Of String) = MyListNames.Where(
                            Function(m) m.Substring(0, 4) = "5_A_")
                Dim ButForcedTo As New List(Of String)
                For Each n In MyNames
                    ButForcedTo.Add(n.Substring(4))
                Next
                ' Openings are drawn only when at least one selected label carries the "5_A_"
                ' prefix.
                If ButForcedTo.Count > 0 Then
                    Label1.Text = "Exporting Opening/ null Areas...."
                    TeklaWriter.Draw_Openings_In_TeklaModelSpace(ButForcedTo, PRB_OPENINGS, LBL_OPENINGS)
                End If
            End If
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BTK_TEST_WALLS_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW02.DoWork
        BTK_TEST_Export_CSI_TO_TEKLA()
    End Sub

    Private Sub BackgroundWorker2_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW02.ProgressChanged
        ' Unlike the BW01 and BW03 handlers, this one never raises Maximum. Values reported by
        ' BW02 must therefore stay within the 14 set by the export.
        Me.ProgressBar1.Value = e.ProgressPercentage

    End Sub
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW02.RunWorkerCompleted
        'cool thing tekla export finished
        System.Windows.Forms.MessageBox.Show("Export has finish", "Export CSI to TEKLA", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The message shows and the group is enabled again however BW02 ended, including the early
        ' return for an empty selection.
        GBX_PRBARS.Enabled = True
    End Sub
    Private Sub BT_EXPORT_ALL_Click(sender As Object, e As EventArgs) Handles BT_EXPORT_ALL.Click
        Try
            ProgressBar1.Value = 0
            ' There is no IsBusy check here. Starting BW03 while it runs throws
            ' InvalidOperationException, which the Catch shows in a message box.
            BW03.RunWorkerAsync()

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Body of BW03: reads Tekla objects and writes materials, profiles, grids, frames and areas
    ''' into the CSi model.
    ''' </summary>
    Private Sub BETA_TEST_Export_TEKLA_To_CSi()
        GBX_PRBARS.Enabled = False
        Dim MyNumbOBJECTS As Integer = -1
        Try
            ' Unchecked ChBx_All_ALL2 takes every object in the Tekla model; checked takes only
            ' the Tekla selection. The chosen enumerator is stored on TeklaReader for the frame
            ' and area passes.
            If ChBx_All_ALL2.CheckState = CheckState.Unchecked Then
                '   Get all objects from the model in Tekla
                TeklaReader.ModelObjectsEnum = TeklaReader.GetAllObjects()
            Else
                TeklaReader.ModelObjectsEnum = TeklaReader.GetSelectedObjects()
                '   GET OBJECTS FROM SELECTION 
            End If
            ' With no objects the method returns, but Finally still unhides CSi and BW03's
            ' completion message still shows.
            If TeklaReader.ModelObjectsEnum.GetSize > 0 Then
            Else
                Exit Sub
            End If
            ' The reports below add 3 + 1 + 3 + 2 + 1 + 1 + 1 = 12, matching this Maximum; BW03's
            ' handler would widen the bar if a step reported more.
            ProgressBar1.Maximum = 12

            ''STARTING READING MODEL OBJECTS IN TEKLA 
            BETA_TEST_ReadInfoProperties()

            ' N_Grids is filled by the Tekla count that BW01 runs when the form is shown.
            If TeklaReader.N_Grids > 0 Then BETA_TEST_GRIDS_Click()
            BW03.ReportProgress(ProgressBar1.Value + 1)

            BETA_TEST_FRAMES_Click()
            BW03.ReportProgress(ProgressBar1.Value + 3)

            BETA_TEST_FLOORS_Click()
            BW03.ReportProgress(ProgressBar1.Value + 2)

            Label1.Text = "Finishing...."
            BW03.ReportProgress(ProgressBar1.Value + 1)
            Label1.Text = "Clear Selection...."
            ' Clears the selection in the CSi model after Tekla objects have been written into it.
            CSiReader.Model.SelectObj.ClearSelection()
            BW03.ReportProgress(ProgressBar1.Value + 1)
            Me.OAP.Unhide()
            Label1.Text = "Unhide CSi...."
            BW03.ReportProgress(ProgressBar1.Value + 1)
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        Finally
            OAP.Unhide()
        End Try
    End Sub
#Region "Reading TEKLA to CSi Functions"
    ''' <summary>
    ''' Each writer call below has its own Try, so a failed materials step is reported and the
    ''' profile steps still run.
    ''' </summary>
    Private Sub BETA_TEST_ReadInfoProperties()
        ' Loads the Tekla information that the CSiWriter calls below receive through TeklaReader,
        ' so it has to run first.
        TeklaReader.START_READING_ALL_Info()
        BETA_TEST_PROP_MATERIALS_Click()
        BW03.ReportProgress(ProgressBar1.Value + 1)
        BETA_TEST_PROP_FRAMES_PROFILES_Click()
        BW03.ReportProgress(ProgressBar1.Value + 1)
        BETA_TEST_PROP_AREAS_PROFILES_Click()
        BW03.ReportProgress(ProgressBar1.Value + 1)

    End Sub
    Private Sub BETA_TEST_PROP_MATERIALS_Click()
        Try
            CSiWriter.CreateMaterials(TeklaReader, Label1)


        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BETA_TEST_PROP_FRAMES_PROFILES_Click()
        Try
            CSiWriter.CreateProfilesFromBeamsAndPolyBeams(TeklaReader, Label1)
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BETA_TEST_PROP_AREAS_PROFILES_Click()
        Try
            CSiWriter.CreateDataBasePropAreas(TeklaReader, Label1)
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BETA_TEST_GRIDS_Click()
        Try
            ' The grid step needs both conditions: N_Grids above zero and ChBx_Grids checked.
            ' Units are set to kgf, mm and Celsius before writing.
            If ChBx_Grids.CheckState = Windows.Forms.CheckState.Checked Then
                Mycsimodel.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
                CSiWriter.CreateSystemGrid(TeklaReader, Label1)
            End If
        Catch ex As Exception
            ' Only the exception message is shown here, while most other steps show the full
            ' exception text.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the stored Tekla objects into beams, columns and polybeams, then draws each non-empty
    ''' group in CSi.
    ''' </summary>
    Private Sub BETA_TEST_FRAMES_Click()
        Try
            Dim MyListOfAllObjects As Tekla.Structures.Model.ModelObjectEnumerator
            ' One enumerator is shared by all three filter passes, and by the area passes later.
            MyListOfAllObjects = TeklaReader.ModelObjectsEnum
            If MyListOfAllObjects.GetSize > 0 Then
            Else
                Exit Sub
            End If
            Dim MyListOfFramesFromBeams =
                    TeklaReader.FromSubFilter_GetInfoFrameObject(MyListOfAllObjects,
                                                           Tekla.Structures.Model.Beam.BeamTypeEnum.BEAM)
            ' Rewinds the shared enumerator so the next filter pass walks it from the first object
            ' again.
            MyListOfAllObjects.Reset()
            Dim MyListOfFramesFromColumns =
                    TeklaReader.FromSubFilter_GetInfoFrameObject(MyListOfAllObjects,
                                                           Tekla.Structures.Model.Beam.BeamTypeEnum.COLUMN)
            MyListOfAllObjects.Reset()
            Dim MyListOfFramesFromPolyBeams =
                    TeklaReader.FromSubFilter_GetInfoFrameObject(MyListOfAllObjects,
                                                           Tekla.Structures.Model.PolyBeam.PolyBeamTypeEnum.BEAM)
            MyListOfAllObjects.Reset()

            ' Groups are drawn in the order beams, columns, polybeams, each only when its list is
            ' non-empty and its checkbox is checked.
            If MyListOfFramesFromBeams.Count > 0 Then BETA_TEST_FRAMES_Click_Beams(MyListOfFramesFromBeams)
            If MyListOfFramesFromColumns.Count > 0 Then BETA_TEST_FRAMES_Click_Columns(MyListOfFramesFromColumns)
            If MyListOfFramesFromPolyBeams.Count > 0 Then BETA_TEST_FRAMES_Click_PolyBeams(MyListOfFramesFromPolyBeams)
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try


    End Sub
    Private Sub BETA_TEST_FRAMES_Click_Columns(ListFrames As List(Of Info_FrameObject))
        Try
            If ChBx_Cols.CheckState = Windows.Forms.CheckState.Checked Then
                'beams in CSi Platform
                Label1.Text = "Drawing Columns in CSi ModelSpace"
                ' Columns report on the columns bar and label, though all three groups use the
                ' same CSiWriter drawing method.
                Me.CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, PRB_COLS, LBL_COLS)
            End If

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BETA_TEST_FRAMES_Click_Beams(ListFrames As List(Of Info_FrameObject))
        Try
            If ChBx_Beams.CheckState = Windows.Forms.CheckState.Checked Then
                'beams in CSi Platform
                Label1.Text = "Drawing Beams in CSi ModelSpace"

                Me.CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, PRB_BEAMS, LBL_BEAMS)
            End If

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BETA_TEST_FRAMES_Click_PolyBeams(ListFrames As List(Of Info_FrameObject))
        Try
            If ChBx_Braces.CheckState = Windows.Forms.CheckState.Checked Then
                'beams in CSi Platform
                Label1.Text = "Drawing PolyBeams in CSi ModelSpace"

                ' Polybeams use the braces checkbox, progress bar and label.
                Me.CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, PRB_BRACES, LBL_BRACES)
            End If

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub BETA_TEST_FLOORS_Click()
        Try
            Dim MyListOfAllObjects As Tekla.Structures.Model.ModelObjectEnumerator
            MyListOfAllObjects = TeklaReader.ModelObjectsEnum
            If MyListOfAllObjects.GetSize > 0 Then
            Else
                Exit Sub
            End If
            ' Rewound before the first pass as well, since the frame passes walked the same
            ' enumerator earlier.
            MyListOfAllObjects.Reset()
            Dim MyListOfAreas_SLABS =
                    TeklaReader.FromSubFilter_GetInfoAreaObjects(MyListOfAllObjects,
                                                           Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum.SLAB)
            MyListOfAllObjects.Reset()
            Dim MyListOfAreas_PLATES =
                    TeklaReader.FromSubFilter_GetInfoAreaObjects(MyListOfAllObjects,
                                                           Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum.PLATE)


            ' Slabs are filtered from Tekla contour plates of type SLAB and plates from type
            ' PLATE. Both go to the CSi area drawing.
            If MyListOfAreas_SLABS.Count > 0 Then BETA_TEST_FLOORS_Click_SLABS(MyListOfAreas_SLABS)
            If MyListOfAreas_PLATES.Count > 0 Then BETA_TEST_FLOORS_Click_PLATES(MyListOfAreas_PLATES)
        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub BETA_TEST_FLOORS_Click_SLABS(ListAreas As List(Of Info_AreaFloor))
        Try
            If ChBx_Floors.CheckState = Windows.Forms.CheckState.Checked Then
                'Export Floors in CSi Platform  
                Me.CSiWriter.Draw_Areas_InCSiModelSpace(ListAreas, PRB_SLABS, LBL_FLOORS)
            End If

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BETA_TEST_FLOORS_Click_PLATES(ListAreas As List(Of Info_AreaFloor))
        Try
            ' Plates are also gated by ChBx_Floors and report on the slabs bar, so one checkbox
            ' controls both kinds.
            If ChBx_Floors.CheckState = Windows.Forms.CheckState.Checked Then
                'Export Floors in CSi Platform  
                Me.CSiWriter.Draw_Areas_InCSiModelSpace(ListAreas, PRB_SLABS, LBL_FLOORS)
            End If

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BETA_TEST_WALLS_Click(sender As Object, e As EventArgs)

    End Sub
#End Region

    Private Sub BackgroundWorker3_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW03.DoWork
        BETA_TEST_Export_TEKLA_To_CSi()
    End Sub
    Private Sub BackgroundWorker3_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW03.ProgressChanged
        If ProgressBar1.Maximum < e.ProgressPercentage Then ProgressBar1.Maximum = e.ProgressPercentage + 1
        Me.ProgressBar1.Value = e.ProgressPercentage

    End Sub
    Private Sub BackgroundWorker3_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW03.RunWorkerCompleted
        'cool thing tekla export finished
        System.Windows.Forms.MessageBox.Show("Export has finished", "Export Tekla to CSi", MessageBoxButtons.OK, MessageBoxIcon.Information)
        GBX_PRBARS.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies the master box's state to all eight category boxes; ChBx_All_ALL2 is not among them.
    ''' </summary>
    Private Sub ChBx_All_ALL_CheckedChanged(sender As Object, e As EventArgs) Handles ChBx_All_ALL.CheckedChanged
        Chbx_MATS.CheckState = ChBx_All_ALL.CheckState
        ChBx_Cols.CheckState = ChBx_All_ALL.CheckState
        ChBx_Beams.CheckState = ChBx_All_ALL.CheckState
        ChBx_Braces.CheckState = ChBx_All_ALL.CheckState
        ChBx_Floors.CheckState = ChBx_All_ALL.CheckState
        ChBx_Walls.CheckState = ChBx_All_ALL.CheckState
        ChBx_Openings.CheckState = ChBx_All_ALL.CheckState
        ChBx_Grids.CheckState = ChBx_All_ALL.CheckState


    End Sub

    Private Sub BT_CLEAN_MATS_Click(sender As Object, e As EventArgs) Handles BT_CLEAN_MATS.Click

        ' Runs on the UI thread, directly on the CSi model, with no worker and no progress
        ' reporting.
        CSiCleaners.CleanDBPropMaterials(Me.Mycsimodel)

    End Sub


    Private Sub BT_CLEAN_FRAMES_Click(sender As Object, e As EventArgs) Handles BT_CLEAN_FRAMES.Click
        CSiCleaners.CleanDBPropFrames(Me.Mycsimodel)

    End Sub
    Private Sub BT_CLEAN_AREAS_Click(sender As Object, e As EventArgs) Handles BT_CLEAN_AREAS.Click
        CSiCleaners.CleanDBPropAreas(Me.Mycsimodel)
    End Sub
    Private Sub BT_READ_BRIDGE_PROP_Click(sender As Object, e As EventArgs)
        Dim MYncounter As Integer = -1
        Dim MyArray_strings() As String = New String() {}

        Dim istrue As Integer = -1
        ' Units are set before the bridge data is read; the return codes land in istrue.
        istrue = Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)

        ' Fills MYncounter and the name array, and the loop below reads layout and span data for
        ' each name.
        istrue = Mycsimodel.BridgeObj.GetNameList(MYncounter, MyArray_strings)
        For abc = 0 To MYncounter - 1
            Dim MyBridgEname As New sinfo_BridgeObject()
            MyBridgEname.Name = MyArray_strings(abc)
            ' The target is a local structure variable, so properties passed as ByRef arguments
            ' are copied back into it after each call.
            istrue = Mycsimodel.BridgeObj.GetBridgeLayoutLine(MyBridgEname.Name, MyBridgEname.LayoutLine)
            istrue = Mycsimodel.BridgeObj.GetBridgeSpanSections(MyBridgEname.Name, MyBridgEname.NumberSpans, MyBridgEname.SectionName)


        Next

    End Sub

    ''' <summary>
    ''' Holds one bridge object's name, layout line, span count and span section names.
    ''' </summary>
    Public Structure sinfo_BridgeObject
        Public Property Name As String
        Public Property LayoutLine As String
        Public Property NumberSpans As Integer
        Public Property SectionName As String()
    End Structure

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Changing the state raises ChBx_All_ALL's CheckedChanged handler, which copies the new
        ' state to the category boxes. An Indeterminate state is treated as unchecked and becomes
        ' Checked.
        If ChBx_All_ALL.CheckState = CheckState.Checked Then
            ChBx_All_ALL.CheckState = CheckState.Unchecked
        Else
            ChBx_All_ALL.CheckState = CheckState.Checked
        End If

    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Read_Info_Bridge()
    End Sub
    Private Sub Read_Info_Bridge()
        Dim anyCounter As Integer
        Dim mykeys() As String = New String() {}
        Dim mytext() As String = New String() {}
        Dim mynumbers() As Integer = New Integer() {}
        ' Asks the CSi model for its available database tables; the count and the three arrays are
        ' filled by the call.
        Mycsimodel.DatabaseTables.GetAvailableTables(anyCounter, mykeys, mytext, mynumbers)


        MessageBox.Show("tester")

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Built from the form's OAPI object; any exception thrown while constructing it is
            ' shown in a message box.
            Dim CSIapiOas As New TalvoVo.OAPIStatic(Me.OAP)

        Catch ex As Exception
            ' Catching all System exceptions
            System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
End Class
