' Drives a two-way transfer between a SAP2000 model and a Tekla Structures model from one form,
' with background workers doing the counting and export work off the UI thread. When the form is
' shown, BW01 counts elements in whichever model the caption selects and writes those counts into
' the checkbox captions. BW02 copies from SAP2000 to Tekla: it takes the selection, then builds
' properties and database objects, then grids, frames and areas, and each element group is gated
' by its checkbox. BW03 copies from Tekla to SAP2000 through a shared enumerator held in
' TeklaReader.ModelObjectsEnum. Every worker reports progress as the bar's current value plus a
' step, and the shared handlers widen the bar's maximum when a report overshoots it.
Imports BIMLINKvY.BIMLINK
Imports SAP2000v1
Imports Tekla.Structures.Model

Imports TalvoVo

''' <summary>
''' Holds one reader and one writer for each direction, all built over the same two models and all
''' given Label1 for status text. It also keeps a table that pairs each element group with its own
''' progress bar and label.
''' </summary>
Public Class Form_CSi_SAP2000
    Public Sub New(ByVal linkmodel As cSapModel, ByVal myteklamodel As Tekla.Structures.Model.Model, ByVal coapi As cOAPI)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _SOLofControls = New SortedDictionary(Of EControls, SControls) From {
            {EControls.Grids, New SControls With {.cPB = PRB_GRIDS, .cLb = LBL_GRIDS}},
            {EControls.Materials, New SControls With {.cPB = PRB_MATS, .cLb = LBL_MATERIALS}},
            {EControls.Beams, New SControls With {.cPB = PRB_BEAMS, .cLb = LBL_BEAMS}},
            {EControls.Columns, New SControls With {.cPB = PRB_COLS, .cLb = LBL_COLS}},
            {EControls.Braces, New SControls With {.cPB = PRB_BRACES, .cLb = LBL_BRACES}},
            {EControls.Walls, New SControls With {.cPB = PRB_WALLS, .cLb = LBL_WALLS}},
            {EControls.Floors, New SControls With {.cPB = PRB_SLABS, .cLb = LBL_FLOORS}},
            {EControls.Openings, New SControls With {.cPB = PRB_OPENINGS, .cLb = LBL_OPENINGS}}}
        ' These backing fields must be set before the readers and writers are built, because their
        ' constructors read the models through the Mytklmodel and Mycsimodel properties, which
        ' return these fields.
        _Mycsimodel = linkmodel
        _Mytklmodel = myteklamodel
        _OAP = coapi
        _TeklaWriter = New BIMLINK.Export.CWrite_TeklaV19(Mytklmodel, Label1)
        _CSiReader = New BIMLINK.Import.CRead_CSiSAP2000(Mycsimodel, Label1)
        _CSiWriter = New BIMLINK.Export.CWrite_CSiSAP2000(Mycsimodel, Label1)
        _TeklaReader = New BIMLINK.Import.CRead_Tekla2019(Mytklmodel, Label1)
    End Sub

#Region "INITIALIZERS"
    ''' <summary>
    ''' These are read-only auto-properties, assigned in the constructor through their underscore
    ''' backing fields.
    ''' </summary>
    Public ReadOnly Property TeklaWriter As BIMLINK.Export.CWrite_TeklaV19
    Public ReadOnly Property CSiReader As BIMLINK.Import.CRead_CSiSAP2000
    Public ReadOnly Property CSiWriter As BIMLINK.Export.CWrite_CSiSAP2000
    Public ReadOnly Property TeklaReader As BIMLINK.Import.CRead_Tekla2019
    Public ReadOnly Property OAP As cOAPI
    Public ReadOnly Property Mycsimodel As cSapModel
    Public ReadOnly Property Mytklmodel As Tekla.Structures.Model.Model
    Public ReadOnly Property SOLofControls As SortedDictionary(Of EControls, SControls)
#End Region

    Private Sub frm_CSI_SAP2000_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Turns off the WinForms cross-thread check, so the DoWork handlers below can set label
        ' text, progress bar values and checkbox captions directly from worker threads without
        ' raising InvalidOperationException.
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    Private Sub frm_CSI_SAP2000_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Counting starts only once the form is visible, so the per-group bars can be seen moving
        ' while the model is read.
        BW01.RunWorkerAsync()
    End Sub

    Public Sub UPDATE_AFFTER_SHOWN_CountElements()
        ' Seven is only a starting range; the ProgressChanged handler raises it when a report goes
        ' past it.
        ProgressBar1.Maximum = 7
        ' Runs on BW01's thread. The caption updates below use the NBase_ counts that
        ' Count_elements leaves on CSiReader, and SetControls must come first so the reader has
        ' the bar table.
        CSiReader.SetControls(SOLofControls)
        CSiReader.Count_elements(BW01)
        Chbx_MATS.Text = String.Format("Materials({0})", CSiReader.NBase_Materials)

        ChBx_Cols.Text = String.Format("Columns({0})", CSiReader.NBase_Frames_Cols)
        ChBx_Beams.Text = String.Format("Beams({0})", CSiReader.NBase_Frames_Beams)
        ChBx_Braces.Text = String.Format("Braces({0})", CSiReader.NBase_Frames_Braces)

        ChBx_Floors.Text = String.Format("Floors({0})", CSiReader.NBase_Shells_Slabs)
        ChBx_Walls.Text = String.Format("Walls({0})", CSiReader.NBase_Shells_Walls)
        cHBX_all_FRAMES.Text = String.Format("Frames ({0})", CSiReader.NBase_Frames)
        ChBx_Openings.Text = String.Format("Openings({0})", CSiReader.NBase_Shells_Openings)
        Chbx_ALL_FloorSlabs.Text = String.Format("Areas ({0})", CSiReader.NBase_Shells)
        ' Chbx_ALL_walls repeats the NBase_Shells_Walls count shown on ChBx_Walls, while
        ' Chbx_ALL_FloorSlabs shows the overall NBase_Shells count.
        Chbx_ALL_walls.Text = String.Format("Walls ({0})", CSiReader.NBase_Shells_Walls)
        ChBx_Grids.Text = String.Format("Grids ({0})", CSiReader.NBase_Grids)
    End Sub

    Public Sub UPDATE_AFFTER_SHOWN_CountElementsTEKLA()
        ProgressBar1.Maximum = 7
        ' Unlike the SAP2000 path, this path resets the bar to zero before counting.
        ProgressBar1.Value = 0
        TeklaReader.SetControls(SOLofControls)
        TeklaReader.CountElementsInModel(BW01)
        ' The same checkboxes are relabelled in Tekla terms: the braces box shows polybeams and
        ' the walls box poly panels. No material or opening count is taken here, so N/A is shown.
        Chbx_MATS.Text = String.Format("Materials({0})", "N/A")
        ChBx_Cols.Text = String.Format("Columns({0})", TeklaReader.N_Beams_Cols)
        ChBx_Beams.Text = String.Format("Beams({0})", TeklaReader.N_Beams_Beam)
        ChBx_Braces.Text = String.Format("PolyBeams({0})", TeklaReader.N_Polybeams)

        ChBx_Floors.Text = String.Format("Floors({0})", TeklaReader.N_ContourPlates)
        ChBx_Walls.Text = String.Format("PolyPanels({0})", TeklaReader.N_Polybeams_Panels)
        cHBX_all_FRAMES.Text = String.Format("Frames ({0})", TeklaReader.N_TOTAL_BEAMS)
        ChBx_Openings.Text = String.Format("Openings({0})", "N/A")
        Chbx_ALL_FloorSlabs.Text = String.Format("Areas ({0})", TeklaReader.N_ContourPlates)
        Chbx_ALL_walls.Text = String.Format("Panels ({0})", TeklaReader.N_Beams_Panels)
        ChBx_Grids.Text = String.Format("Grids ({0})", TeklaReader.N_Grids)
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW01.DoWork
        ' The caption picks the direction. Tag holds a format string, and if the form's Text
        ' equals it filled with TEKLA first and SAP2000 second, the Tekla model is counted. For
        ' example, a Tag of "{0} to {1}" matches a caption of "TEKLA to SAP2000"; any other
        ' caption counts the SAP2000 model.
        Dim Mystring As String = String.Format(CStr(Tag), "TEKLA", "SAP2000")
        If Me.Text.Equals(Mystring) Then
            UPDATE_AFFTER_SHOWN_CountElementsTEKLA()
        Else
            UPDATE_AFFTER_SHOWN_CountElements()
        End If

    End Sub
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW01.ProgressChanged
        ' ProgressBar throws when Value is set above Maximum, so an overshooting report first
        ' widens the range. For example, with Maximum 14 a report of 15 sets Maximum to 16 and
        ' then Value to 15.
        If ProgressBar1.Maximum < e.ProgressPercentage Then
            ProgressBar1.Maximum = e.ProgressPercentage + 1
        End If
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW01.RunWorkerCompleted
        ' Enabling the export button and the progress group here ties their availability to the
        ' end of counting.
        BT_EXPORT_MAIN.Enabled = True
        GBX_PRBARS.Enabled = True
    End Sub

    Private Sub BT_EXPORT_MAIN_Click(sender As Object, e As EventArgs) Handles BT_EXPORT_MAIN.Click
        ' RunWorkerAsync throws InvalidOperationException on a worker that is still running, so a
        ' click during an export is ignored.
        If BW02.IsBusy Then Exit Sub
        BW02.RunWorkerAsync()
    End Sub

    Private Sub BTK_TEST_Export_CSI_TO_TEKLA()
        Me.ProgressBar1.Value = 0
        ' The progress group stays disabled through the export and is re-enabled by BW02's
        ' RunWorkerCompleted, which also runs after an early return or a caught exception.
        GBX_PRBARS.Enabled = False
        Try
            ''************** SELECTED OBJECTS ONLY
            Dim Mystate_ As Integer = -1
            Dim Mylist As New InfoSTRU.NameListCounter
            ' With the all-objects box unchecked, GetAllSelected is called first. Its return code
            ' is then overwritten, and the list always comes from GetSelected, which fills the
            ' count, the type codes and the names.
            If ChBx_All_ALL2.CheckState.Equals(CheckState.Unchecked) Then
                Mystate_ = CSiReader.GetAllSelected()
            End If
            Mystate_ = CSiReader.GetSelected(Mylist.NumberOfElements, Mylist.MyObjectsType, Mylist.MyNames)
            ' An empty selection ends the export here. The Finally block still unhides SAP2000,
            ' and the completion message still appears.
            If Mylist.NumberOfElements > 0 Then
            Else
                Exit Sub
            End If
            ' This method and its two Pass_Info helpers report ten one-step increments. The frame
            ' and area steps are handed their own group bars instead.
            ProgressBar1.Maximum = 14
            Call BTK_TEST_Pass_Info_Properties()
            Call BTK_TEST_Pass_Info_ModelObjects()
            Call BTK_TEST_GRIDS_Click()
            Call BTK_TEST_FRAMES_Click()
            Call BTK_TEST_FLOORS_Click()
            Me.Label1.Text = "Finishing...."
            BW02.ReportProgress(Me.ProgressBar1.Value + 1)
            Me.Label1.Text = "Clear Selection...."

            CSiReader.Model.SelectObj.ClearSelection()
            BW02.ReportProgress(Me.ProgressBar1.Value + 1)
            Me.OAP.Unhide()
            Me.Label1.Text = "Unhide CSi...."

            BW02.ReportProgress(Me.ProgressBar1.Value + 1)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Me.OAP.Unhide()
        End Try
    End Sub
    Private Sub BTK_TEST_Pass_Info_Properties()
        TeklaWriter.CreateMaterials(CSiReader)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
        ' Each label is set after the previous step's report and names the call about to run.
        Me.Label1.Text = "Reading Frames from CSi"
        TeklaWriter.CreateProfilesBeamClassFaster(CSiReader)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
        Me.Label1.Text = "Reading Horizontal Shells from CSi"
        TeklaWriter.CreateProfilesContourPlateClass(CSiReader, Label1)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
        Me.Label1.Text = "Reading Vertical Shells from CSi"
        TeklaWriter.CreateProfilesContourPlateClassWalls(CSiReader, Label1)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
    End Sub
    Private Sub BTK_TEST_Pass_Info_ModelObjects()
        Me.Label1.Text = "Creating DB InfoPoints in Tekla"
        ' Three writer steps, each reading from CSiReader and each followed by one progress
        ' increment.
        TeklaWriter.CreateDBInfPoints(CSiReader)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
        Me.Label1.Text = "Creating DB Frame Objects in Tekla"
        TeklaWriter.CreateDBFrameObj(CSiReader)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
        Me.Label1.Text = "Creating DB Area Objects in Tekla"
        TeklaWriter.CreateDBAreaObj(CSiReader)
        BW02.ReportProgress(Me.ProgressBar1.Value + 1)
    End Sub

    Private Sub BTK_TEST_GRIDS_Click()
        Try
            ' GetInfoAdvancedGrid's result is turned into an array for CreateGridSystem. Any
            ' failure is shown in a message box, and the export continues with the frames.
            TeklaWriter.CreateGridSystem(CSiReader.GetInfoAdvancedGrid().ToArray)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BTK_TEST_FRAMES_Click()
        ' Sets SAP2000's working units to kgf, mm and Celsius before this step reads anything, so
        ' values taken from the model here come in those units.
        Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
        ''''' EXPORTING THE FRAMES
        Try
            Dim Mystate As Integer = -1
            Dim MyFrameNames As New List(Of String)
            Dim Mysel As New InfoSTRU.sDataSelTool
            ' SelectObj.GetSelected fills parallel arrays of object type codes and names, with the
            ' count in NumberOfNames. Type code 2 marks frame objects in the SAP2000 API, and
            ' every other type is skipped.
            Mystate = Mycsimodel.SelectObj.GetSelected(Mysel.NumberOfNames, Mysel.ElementsType, Mysel.MyNames)
            For i As Integer = 0 To Mysel.NumberOfNames - 1
                Select Case Mysel.ElementsType(i)
                    Case 2
                        ' Keys in KeyCODES_LABEL join type code and name; for example, type 2 and
                        ' name "12" give "2_12". Item throws KeyNotFoundException for a key that
                        ' is not present, which ends the whole frame step through the Catch below.
                        Dim NewKey As String = String.Format("{0}_{1}", Mysel.ElementsType(i), Mysel.MyNames(i))
                        MyFrameNames.Add(CSiReader.KeyCODES_LABEL.Item(NewKey))
                End Select
            Next
            '''' columns first
            If Me.ChBx_Cols.CheckState = CheckState.Checked Then
                ' Stored labels carry a four-character prefix that picks the draw call: 2_C_ for
                ' columns, 2_B_ for beams and 2_D_ for braces. Substring(4) strips it, so "2_C_17"
                ' becomes "17". A label shorter than four characters makes Substring throw, and
                ' the Catch reports it.
                Dim MyCols = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "2_C_").ToList
                Dim MyCOline As New List(Of String)
                For Each line In MyCols
                    MyCOline.Add(line.Substring(4))
                Next
                If MyCOline.Count > 0 Then
                    ' Columns are drawn before beams and braces, and each group gets its own bar
                    ' and label from the form.
                    TeklaWriter.Draw_Columns_In_TeklaModelSpace(MyCOline, PRB_COLS, LBL_COLS)
                End If
            End If
            ''' beams second
            If Me.ChBx_Beams.CheckState = CheckState.Checked Then
                Dim MyBeams = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "2_B_").ToList
                Dim MyBMline As New List(Of String)
                For Each line In MyBeams
                    MyBMline.Add(line.Substring(4))
                Next
                If MyBMline.Count > 0 Then
                    TeklaWriter.Draw_Beams_In_TeklaModelSpace(MyBMline, PRB_BEAMS, LBL_BEAMS)
                End If
            End If

            '' braces third
            If Me.ChBx_Braces.CheckState = CheckState.Checked Then
                Dim Mybraces = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "2_D_").ToList
                Dim MyBRline As New List(Of String)
                For Each line In Mybraces
                    MyBRline.Add(line.Substring(4))
                Next
                If MyBRline.Count > 0 Then
                    TeklaWriter.Draw_Braces_In_TeklaModelSpace(MyBRline, PRB_BRACES, LBL_BRACES)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub BTK_TEST_FLOORS_Click()
        Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
        ''''' EXPORTING THE AREAS
        Try
            Dim Mystate As Integer = -1
            Dim MyFrameNames As New List(Of String)
            Dim Mysel As New InfoSTRU.sDataSelTool
            ' Reads the current SAP2000 selection again instead of reusing the list built at the
            ' export entry point. Type code 5 marks area objects.
            Mystate = Mycsimodel.SelectObj.GetSelected(Mysel.NumberOfNames, Mysel.ElementsType, Mysel.MyNames)
            For i As Integer = 0 To Mysel.NumberOfNames - 1
                Select Case Mysel.ElementsType(i)
                    Case 5
                        Dim NewKey As String = String.Format("{0}_{1}", Mysel.ElementsType(i), Mysel.MyNames(i))
                        MyFrameNames.Add(CSiReader.KeyCODES_LABEL.Item(NewKey))
                End Select
            Next
            If Me.ChBx_Floors.CheckState = CheckState.Checked Then
                ' Area labels use 5_F_ for floors, 5_W_ for walls and 5_A_ for openings. Each is
                ' cut to the part after the prefix, so "5_W_3" becomes "3".
                Dim MySlabs = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "5_F_").ToList
                Dim MySBline As New List(Of String)
                For Each line In MySlabs
                    MySBline.Add(line.Substring(4))
                Next
                If MySBline.Count > 0 Then
                    Me.Label1.Text = "Exporting Floor Areas/ Horizontal Areas...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_SLABS(MySBline, PRB_SLABS, LBL_FLOORS)
                End If
            End If
            '' walls 
            If Me.ChBx_Walls.CheckState = CheckState.Checked Then
                Dim Mywalls = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "5_W_").ToList
                Dim MyWLline As New List(Of String)
                For Each line In Mywalls
                    MyWLline.Add(line.Substring(4))
                Next
                If MyWLline.Count > 0 Then
                    Me.Label1.Text = "Exporting Walls/Ramps...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_WALLS(MyWLline, PRB_WALLS, LBL_WALLS)
                End If
            End If
            '' Openings third
            If Me.ChBx_Openings.CheckState = CheckState.Checked Then
                Dim MyOpeni = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "5_A_").ToList
                Dim MyOpline As New List(Of String)
                For Each line In MyOpeni
                    MyOpline.Add(line.Substring(4))
                Next
                If MyOpline.Count > 0 Then
                    Me.Label1.Text = "Exporting Opening/ null Areas...."
                    ' Openings are drawn last, after floors and walls.
                    TeklaWriter.Draw_Openings_In_TeklaModelSpace(MyOpline, PRB_OPENINGS, LBL_OPENINGS)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BTK_TEST_WALLS_Click()
        ' Repeats only the wall branch of BTK_TEST_FLOORS_Click, with the same units, the same
        ' selection read and key lookup, and the same 5_W_ filter and draw call.
        Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
        ''''' EXPORTING THE WALLS
        Try
            Dim Mystate As Integer = -1
            Dim MyFrameNames As New List(Of String)
            Dim Mysel As New InfoSTRU.sDataSelTool
            Mystate = Mycsimodel.SelectObj.GetSelected(Mysel.NumberOfNames, Mysel.ElementsType, Mysel.MyNames)
            For i As Integer = 0 To Mysel.NumberOfNames - 1
                Select Case Mysel.ElementsType(i)
                    Case 5
                        Dim NewKey As String = String.Format("{0}_{1}", Mysel.ElementsType(i), Mysel.MyNames(i))
                        MyFrameNames.Add(CSiReader.KeyCODES_LABEL.Item(NewKey))
                End Select
            Next
            If Me.ChBx_Walls.CheckState = CheckState.Checked Then
                Dim Mywalls = MyFrameNames.Where(Function(m) m.Substring(0, 4) = "5_W_").ToList
                Dim MyWLline As New List(Of String)
                For Each line In Mywalls
                    MyWLline.Add(line.Substring(4))
                Next
                If MyWLline.Count > 0 Then
                    Me.Label1.Text = "Exporting Walls/Ramps...."
                    TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_WALLS(MyWLline, PRB_WALLS, LBL_WALLS)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW02.DoWork
        ' The SAP2000-to-Tekla export runs on BW02's thread.
        Call BTK_TEST_Export_CSI_TO_TEKLA()
    End Sub
    Private Sub BackgroundWorker2_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW02.ProgressChanged
        ' Same overshoot rule as BW01's handler.
        If ProgressBar1.Maximum < e.ProgressPercentage Then
            ProgressBar1.Maximum = e.ProgressPercentage + 1
        End If
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW02.RunWorkerCompleted
        ' The finished message appears whether the export drew anything, returned early or caught
        ' an exception.
        MessageBox.Show("Export has finished", "Export SAP2000 to TEKLA", MessageBoxButtons.OK, MessageBoxIcon.Information)
        GBX_PRBARS.Enabled = True
    End Sub

    Private Sub BETA_TEST_EXPORT_ALL_Click(sender As Object, e As EventArgs) Handles BT_EXPORT_ALL.Click
        Try
            ' There is no IsBusy check here. A click while BW03 runs makes RunWorkerAsync throw,
            ' and the Catch shows that exception instead of starting a second run.
            BW03.RunWorkerAsync()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BackgroundWorker3_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW03.DoWork
        ' Resets the bar from the worker thread, which the disabled cross-thread check allows.
        Me.ProgressBar1.Value = 0
        Call BETA_TEST_Export_TEKLA_To_CSi()
    End Sub

    Private Sub BackgroundWorker3_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW03.ProgressChanged
        If ProgressBar1.Maximum < e.ProgressPercentage Then
            ProgressBar1.Maximum = e.ProgressPercentage + 1
        End If
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker3_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW03.RunWorkerCompleted
        MessageBox.Show("Export has finished", "Export Tekla to CSi", MessageBoxButtons.OK, MessageBoxIcon.Information)
        GBX_PRBARS.Enabled = True
    End Sub

    Private Sub BETA_TEST_Export_TEKLA_To_CSi()
        GBX_PRBARS.Enabled = False
        Try
            ''************** SELECTED OBJECTS ONLY //CALLS TO TEKLA GET SELECTED OBJECTS
            Dim Mystate_ As Integer = -1
            Dim Mylist As New InfoSTRU.NameListCounter
            ' Unchecked exports every object in the Tekla model, and checked exports only the
            ' current Tekla selection. The result becomes TeklaReader.ModelObjectsEnum, the shared
            ' enumerator that the frame and area steps read.
            If ChBx_All_ALL2.CheckState.Equals(CheckState.Unchecked) Then
                TeklaReader.ModelObjectsEnum = TeklaReader.GetAllObjects
            Else
                TeklaReader.ModelObjectsEnum = TeklaReader.GetSelectedObjects
            End If
            ' If there is nothing to export, the run ends here, and the Finally still unhides
            ' SAP2000.
            If TeklaReader.ModelObjectsEnum.GetSize > 0 Then
            Else
                Exit Sub
            End If
            ' Nine is a starting range. With all steps run, the reports here and in
            ' BETA_TEST_ReadInfoProperties add up to twelve increments, and the ProgressChanged
            ' handler widens the bar as they pass nine.
            ProgressBar1.Maximum = 9
            ' Properties come from the whole model, while the frames and areas that follow come
            ' from the export set.
            Call BETA_TEST_ReadInfoProperties()
            ' Grids are drawn only when the reader counted at least one. A grid failure is shown
            ' as a message, and the export goes on.
            If TeklaReader.N_Grids > 0 Then
                Call BETA_TEST_GRIDS_Click()
            End If
            BW03.ReportProgress(Me.ProgressBar1.Value + 1)
            Call BETA_TEST_FRAMES_Click()
            BW03.ReportProgress(Me.ProgressBar1.Value + 3)
            Call BETA_TEST_FLOORS_Click()
            BW03.ReportProgress(Me.ProgressBar1.Value + 2)
            Me.Label1.Text = "Finishing...."
            BW03.ReportProgress(Me.ProgressBar1.Value + 1)
            Me.Label1.Text = "Clear Selection...."

            ' The SAP2000 selection is cleared in this direction too, after the areas are drawn.
            CSiReader.Model.SelectObj.ClearSelection()
            BW03.ReportProgress(Me.ProgressBar1.Value + 1)
            Me.OAP.Unhide()
            Me.Label1.Text = "Unhide CSi...."

            BW03.ReportProgress(Me.ProgressBar1.Value + 1)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Me.OAP.Unhide()
        End Try
    End Sub
    ''' <summary>
    ''' Reads properties from the whole Tekla model, not from the export set. If beams, polybeams and
    ''' contour plates are all absent, it returns before creating materials and profiles and before its
    ''' three progress reports.
    ''' </summary>
    Private Sub BETA_TEST_ReadInfoProperties()
        ' Each query asks for one object type across the model, and at least one non-empty set is
        ' needed to go on.
        Dim MyBeamsEnum = TeklaReader.GetAllObjsWType(ModelObject.ModelObjectEnum.BEAM)
        Dim MyPolyBeansEnum = TeklaReader.GetAllObjsWType(ModelObject.ModelObjectEnum.POLYBEAM)
        Dim MyPolyAreaEnum = TeklaReader.GetAllObjsWType(ModelObject.ModelObjectEnum.CONTOURPLATE)
        If MyBeamsEnum.GetSize > 0 OrElse MyPolyBeansEnum.GetSize > 0 OrElse MyPolyAreaEnum.GetSize > 0 Then
        Else
            Exit Sub
        End If
        Dim MyListTot As New List(Of ModelObject)
        ' The three enumerators are drained into one list, which is then split again by exact
        ' runtime type name. An object whose class name is not exactly Beam, PolyBeam or
        ' ContourPlate is left out.
        Do While MyBeamsEnum.MoveNext
            MyListTot.Add(MyBeamsEnum.Current)
        Loop
        Do While MyPolyBeansEnum.MoveNext
            MyListTot.Add(MyPolyBeansEnum.Current)
        Loop
        Do While MyPolyAreaEnum.MoveNext
            MyListTot.Add(MyPolyAreaEnum.Current)
        Loop

        Dim MyBeams = MyListTot.Where(Function(m) m.GetType.Name = "Beam").Select(Function(m) CType(m, Beam))
        Dim MyPolyBeans = MyListTot.Where(Function(m) m.GetType.Name = "PolyBeam").Select(Function(m) CType(m, PolyBeam))
        Dim MyConturArea = MyListTot.Where(Function(m) m.GetType.Name = "ContourPlate").Select(Function(m) CType(m, ContourPlate))
        Dim MyListBeams As New List(Of Beam)
        Dim MyListPolyBeams As New List(Of PolyBeam)
        Dim MyListContourAreas As New List(Of ContourPlate)
        MyListBeams = MyBeams.ToList
        MyListPolyBeams = MyPolyBeans.ToList
        MyListContourAreas = MyConturArea.ToList
        ' The full read happens before the three CSiWriter calls below, which take TeklaReader as
        ' their source.
        TeklaReader.START_READING_ALL_Info_faster(MyListBeams, MyListPolyBeams, MyListContourAreas)

        ' Each create call catches and shows its own exception, so a failed material step does not
        ' stop profile or area creation.
        BETA_TEST_PROP_MATERIALS_Click()
        BW03.ReportProgress(Me.ProgressBar1.Value + 1)
        BETA_TEST_PROP_FRAMES_PROFILES_Click()
        BW03.ReportProgress(Me.ProgressBar1.Value + 1)
        BETA_TEST_PROP_AREAS_PROFILES_Click()
        BW03.ReportProgress(Me.ProgressBar1.Value + 1)
    End Sub

    Private Sub BETA_TEST_PROP_MATERIALS_Click()
        Try
            CSiWriter.CreateMaterials(TeklaReader, Label1)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_PROP_FRAMES_PROFILES_Click()
        Try
            CSiWriter.CreateProfilesFromBeamsAndPolyBeams(TeklaReader, Label1)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub BETA_TEST_PROP_AREAS_PROFILES_Click()
        Try
            CSiWriter.CreateDataBasePropAreas(TeklaReader, Label1)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub BETA_TEST_GRIDS_Click()
        Try
            If Me.ChBx_Grids.CheckState = CheckState.Checked Then
                Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
                ' Units are set to kgf, mm and Celsius before the grids are written. Only
                ' ex.Message is shown on failure, not the full exception text.
                CSiWriter.CreateSystemGrid(TeklaReader, Label1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub BETA_TEST_FRAMES_Click()
        Try
            ' Reads the shared enumerator set by BETA_TEST_Export_TEKLA_To_CSi, and the Do loop
            ' below moves it to its end.
            Dim MyModelObjectsEnum = TeklaReader.ModelObjectsEnum
            If MyModelObjectsEnum.GetSize > 0 Then
            Else
                Exit Sub
            End If
            Dim MylistOBJ As New List(Of ModelObject)
            Do While MyModelObjectsEnum.MoveNext
                MylistOBJ.Add(MyModelObjectsEnum.Current)
            Loop
            ' Objects are split by exact runtime type name. Plain beams are then divided into
            ' beams and columns by BeamTypeEnum through the _faster filter.
            Dim MyBeams = MylistOBJ.Where(Function(m) m.GetType.Name = "Beam").Select(Function(m) CType(m, Beam))
            Dim MyPolyBeans = MylistOBJ.Where(Function(m) m.GetType.Name = "PolyBeam").Select(Function(m) CType(m, PolyBeam))
            Dim MyListBeams As New List(Of Beam)
            Dim MyListPolyBeams As New List(Of PolyBeam)
            MyListBeams = MyBeams.ToList
            MyListPolyBeams = MyPolyBeans.ToList
            Dim MyInfoBeams = TeklaReader.FromSubFilter_GetInfoFrameObject_faster(MyListBeams, Beam.BeamTypeEnum.BEAM)
            Dim MylistColumns = TeklaReader.FromSubFilter_GetInfoFrameObject_faster(MyListBeams, Beam.BeamTypeEnum.COLUMN)
            ' Polybeams are filtered from the enumerator itself rather than from MyListPolyBeams.
            ' The Reset afterwards puts the enumerator back at its start for the area step.
            Dim MylistPolyBe = TeklaReader.FromSubFilter_GetInfoFrameObject(MyModelObjectsEnum, PolyBeam.PolyBeamTypeEnum.BEAM)
            MyModelObjectsEnum.Reset()

            ' Beams are sent before columns and polybeams. Each helper checks its own checkbox, so
            ' a non-empty list is still skipped when its box is clear.
            If MyInfoBeams.Count > 0 Then
                Call BETA_TEST_FRAMES_Click_Beams(MyInfoBeams)
            End If
            If MylistColumns.Count > 0 Then
                Call BETA_TEST_FRAMES_Click_Columns(MylistColumns)
            End If

            If MylistPolyBe.Count > 0 Then
                Call BETA_TEST_FRAMES_Click_PolyBeams(MylistPolyBe)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub BETA_TEST_FRAMES_Click_Columns(ListFrames As List(Of InfoSTRU.Info_FrameObject))
        Try
            If Me.ChBx_Cols.CheckState = CheckState.Checked Then
                Me.Label1.Text = "Drawing Columns in CSi ModelSpace"
                CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, PRB_COLS, LBL_COLS)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_FRAMES_Click_Beams(ListFrames As List(Of InfoSTRU.Info_FrameObject))
        Try
            If Me.ChBx_Beams.CheckState = CheckState.Checked Then
                Me.Label1.Text = "Drawing Beams in CSi ModelSpace"
                CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, PRB_BEAMS, LBL_BEAMS)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_FRAMES_Click_PolyBeams(ListFrames As List(Of InfoSTRU.Info_FrameObject))
        Try
            ' Polybeams are gated by the braces checkbox and drawn with the braces bar and label,
            ' which matches the PolyBeams caption the Tekla count puts on that box.
            If Me.ChBx_Braces.CheckState = CheckState.Checked Then
                Me.Label1.Text = "Drawing PolyBeams in CSi ModelSpace"
                CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, PRB_BRACES, LBL_BRACES)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_FLOORS_Click()
        Try
            Dim MyModelObjectsEnum = TeklaReader.ModelObjectsEnum
            If MyModelObjectsEnum.GetSize > 0 Then
            Else
                Exit Sub
            End If
            ' Each area filter reads the shared enumerator from its start, so the enumerator is
            ' reset before both calls.
            MyModelObjectsEnum.Reset()
            ' PANEL contour plates go to the _SLABS helper and SLAB plates to the _PLATES helper.
            ' Both helpers check ChBx_Floors and use the slab bar, so ChBx_Walls and ChBx_Openings
            ' have no effect in this direction.
            Dim ListFloorsEnum = TeklaReader.FromSubFilter_GetInfoAreaObjects(MyModelObjectsEnum, ContourPlate.ContourPlateTypeEnum.PANEL)
            MyModelObjectsEnum.Reset()
            Dim ListPlatesEnum = TeklaReader.FromSubFilter_GetInfoAreaObjects(MyModelObjectsEnum, ContourPlate.ContourPlateTypeEnum.SLAB)
            If ListFloorsEnum.Count > 0 Then
                Call BETA_TEST_FLOORS_Click_SLABS(ListFloorsEnum)
            End If
            If ListPlatesEnum.Count > 0 Then
                Call BETA_TEST_FLOORS_Click_PLATES(ListPlatesEnum)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BETA_TEST_FLOORS_Click_SLABS(ByVal ListAreas As List(Of InfoSTRU.Info_AreaFloor))
        Try
            If Me.ChBx_Floors.CheckState = CheckState.Checked Then
                CSiWriter.Draw_Areas_InCSiModelSpace(ListAreas, PRB_SLABS, LBL_FLOORS)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub BETA_TEST_FLOORS_Click_PLATES(ByVal ListAreas As List(Of InfoSTRU.Info_AreaFloor))
        Try
            If Me.ChBx_Floors.CheckState = CheckState.Checked Then
                CSiWriter.Draw_Areas_InCSiModelSpace(ListAreas, PRB_SLABS, LBL_FLOORS)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ChBx_All_ALL_CheckedChanged(sender As Object, e As EventArgs) Handles ChBx_All_ALL.CheckedChanged
        ' Copies the master state to the eight group boxes. The frame, area and wall master boxes
        ' and ChBx_All_ALL2 are left as they are.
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
        ' These cleaners run directly on the UI thread against the SAP2000 model, not through a
        ' worker.
        CSiCleaners.CleanDBPropMaterials(Mycsimodel)
    End Sub

    Private Sub BT_CLEAN_FRAMES_Click(sender As Object, e As EventArgs) Handles BT_CLEAN_FRAMES.Click
        CSiCleaners.CleanDBPropFrames(Mycsimodel)
    End Sub

    Private Sub BT_CLEAN_AREAS_Click(sender As Object, e As EventArgs) Handles BT_CLEAN_AREAS.Click
        CSiCleaners.CleanDBPropAreas(Mycsimodel)
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Flips the master box between checked and unchecked. The change raises its CheckedChanged
        ' handler, which pushes the new state to the group boxes.
        If ChBx_All_ALL.CheckState = CheckState.Checked Then
            ChBx_All_ALL.CheckState = CheckState.Unchecked
        Else
            ChBx_All_ALL.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' The new instance is not kept. Only its constructor runs with OAP, and any exception
            ' it throws is shown.
            Dim myOAPI As New OAPIStatic(OAP)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
