' Runs a two-way transfer of a structural model between an ETABS model, reached through the
' ETABSv1 API, and an open Tekla Structures model, from one Windows form with counts, check boxes
' and per-category progress bars. The constructor wraps the two models in a CSi reader and writer
' and a Tekla reader and writer, which all write status text to Label1, plus a static-API wrapper
' that supplies the item captions. When the form is shown, worker BW01 counts elements on one side
' and then enables export; the side is chosen by comparing the title with Tag. BW02 runs the
' ETABS-to-Tekla export and BW03 the Tekla-to-ETABS export. Each worker handles properties first,
' then grids, frames and areas, each gated by its category check box, and both end by clearing the
' ETABS selection and unhiding ETABS.
Imports BIMLINKvY.BIMLINK
Imports BIMLINKvY.BIMLINK.Export
Imports BIMLINKvY.BIMLINK.Import
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports TalvoVo
Imports Tekla.Structures.Model

Public Class Form_CSi_ETABS

    ''' <summary>
    ''' RETURNS THE CLASS _TeklaWriter
    ''' </summary>
    ''' <value>_TeklaWriter</value>
    ''' <returns>Returns the class _TeklaWriter </returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TeklaWriter As CWrite_TeklaV19

    ''' <summary>
    ''' RETURNS THE CLASS _CSiReader
    ''' </summary>
    ''' <value>_CSiReader</value>
    ''' <returns>Returns the class _CSiReader </returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CSiReader As CRead_CSiEtabs

    ''' <summary>
    ''' RETURNS THE CLASS _CSiWriter
    ''' </summary>
    ''' <value>_CSiWriter</value>
    ''' <returns>Returns the class _CSiWriter </returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CSiWriter As CWrite_CSiEtabs

    ''' <summary>
    ''' RETURNS THE CLASS _TeklaReader
    ''' </summary>
    ''' <value>_TeklaReader</value>
    ''' <returns>Returns the class _TeklaReader </returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TeklaReader As CRead_Tekla2019

    ''' <summary>
    ''' Stores the CSi model
    ''' </summary>
    Public ReadOnly Property Mycsimodel As ETABSv1.cSapModel

    ''' <summary>
    ''' Stores the Tekla Open API
    ''' </summary>
    ''' <value>Model that has been currently opened in Tekla</value>
    ''' <returns>Returns Tekla Open API </returns>
    ''' <remarks>An OpenAPI is imperative to continue</remarks>
    Public ReadOnly Property Mytklmodel As Model

    ''' <summary>
    ''' ETABS application object kept so both export paths can call Unhide on it when they finish,
    ''' fail or return early.
    ''' </summary>
    Public Property OAP As ETABSv1.cOAPI

    ''' <summary>
    ''' Maps each transfer category to its own progress bar and label pair; the readers receive it
    ''' through SetControls before counting, so they can update the matching pair themselves.
    ''' </summary>
    Public ReadOnly Property SOLofControls As SortedDictionary(Of EControls, SControls)

    ''' <summary>
    ''' Wrapper built from the ETABS application object; its CSiModel supplies the counts shown in
    ''' the UC_BimLink captions and the material list used in the ETABS-to-Tekla export.
    ''' </summary>
    Dim csiModelReader As OAPIStatic

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="linkEtabs"></param>
    ''' <param name="linkedTEKLA"></param>
    ''' <param name="OAPI"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal linkEtabs As ETABSv1.cSapModel, ByVal linkedTEKLA As Model, ByVal OAPI As ETABSv1.cOAPI)
        InitializeComponent()
        ' Each of the eight categories gets its own bar and label here, while Label1 stays the
        ' shared status line for every reader and writer.
        _SOLofControls = New SortedDictionary(Of EControls, SControls) From {
        {EControls.Grids, New SControls With {.cPB = Me.PRB_GRIDS, .cLb = Me.LBL_GRIDS}},
        {EControls.Materials, New SControls With {.cPB = Me.PRB_MATS, .cLb = Me.LBL_MATERIALS}},
        {EControls.Beams, New SControls With {.cPB = Me.PRB_BEAMS, .cLb = Me.LBL_BEAMS}},
        {EControls.Columns, New SControls With {.cPB = Me.PRB_COLS, .cLb = Me.LBL_COLS}},
        {EControls.Braces, New SControls With {.cPB = Me.PRB_BRACES, .cLb = Me.LBL_BRACES}},
        {EControls.Walls, New SControls With {.cPB = Me.PRB_WALLS, .cLb = Me.LBL_WALLS}},
        {EControls.Floors, New SControls With {.cPB = Me.PRB_SLABS, .cLb = Me.LBL_FLOORS}},
        {EControls.Openings, New SControls With {.cPB = Me.PRB_OPENINGS, .cLb = Me.LBL_OPENINGS}}
        }
        ' The model references are stored before the readers and writers are built, because each
        ' of them takes Mycsimodel or Mytklmodel as its constructor argument.
        _Mycsimodel = linkEtabs
        _Mytklmodel = linkedTEKLA
        Me.OAP = OAPI
        ' All four readers and writers receive the same Label1, so any of them can overwrite the
        ' status text the form also sets.
        _CSiWriter = New CWrite_CSiEtabs(Mycsimodel, Me.Label1)
        Me._CSiReader = New CRead_CSiEtabs(Mycsimodel, Me.Label1)
        Me._TeklaReader = New CRead_Tekla2019(Mytklmodel, Me.Label1)
        Me._TeklaWriter = New CWrite_TeklaV19(Mytklmodel, Me.Label1)
        Me.csiModelReader = New TalvoVo.OAPIStatic(OAPI)

    End Sub

    Private Sub frm_CSI_ETABS_2_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Both workers' DoWork handlers run methods that set label texts and read check boxes
        ' directly; turning this check off keeps WinForms from throwing on those cross-thread
        ' control accesses.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    Private Sub frm_CSI_ETABS_export_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        ' The six captions are filled on the UI thread before any worker starts; materials and
        ' point objects come from a dictionary counter keyed by element type, and the other four
        ' come straight from model fields.
        Me.UC_BimLink1.ItemName = String.Format("Materials ({0})", Me.csiModelReader.CSiModel.DicCounter(TalvoVo.ModelSpace.ObjectClassModelSpace.ElementsType.PropMaterial))
        Me.UC_BimLink2.ItemName = String.Format("Prop Frames ({0})", Me.csiModelReader.CSiModel.mm_prop_Frames)
        Me.UC_BimLink3.ItemName = String.Format("Prop Areas ({0})", Me.csiModelReader.CSiModel.mm_prop_Areas)
        Me.UC_BimLink4.ItemName = String.Format("Obj Frames ({0})", Me.csiModelReader.CSiModel.m_Obj_Frames)
        Me.UC_BimLink5.ItemName = String.Format("Obj Areas ({0})", Me.csiModelReader.CSiModel.m_Obj_Areas)
        Me.UC_BimLink6.ItemName = String.Format("Obj Points ({0})", Me.csiModelReader.CSiModel.DicCounter(TalvoVo.ModelSpace.ObjectClassModelSpace.ElementsType.PointObj))

        ' Counting runs in the background; BT_EXPORT_MAIN and GBX_PRBARS are enabled only in
        ' RunWorkerCompleted, after the counts are in place.
        Me.BW01.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Counts the ETABS side. The maximum of 7 is the scale for the progress that Count_elements
    ''' reports through BW01. Once counting ends, the NBase totals become the check box captions,
    ''' such as "Columns(12)" for twelve counted columns.
    ''' </summary>
    Public Sub UPDATE_AFFTER_SHOWN_CountElements()
        'Materials
        'Frames
        'Areas
        Me.ProgressBar1.Maximum = 7
        ' SetControls must come before Count_elements so the reader can drive the per-category
        ' bars while it counts.
        Me.CSiReader.SetControls(SOLofControls)
        CSiReader.Count_elements(Me.BW01)


        Me.Chbx_MATS.Text = String.Format("Materials({0})", Me._CSiReader.NBase_Materials)

        Me.ChBx_Cols.Text = String.Format("Columns({0})", Me._CSiReader.NBase_Frames_Cols)
        Me.ChBx_Beams.Text = String.Format("Beams({0})", Me._CSiReader.NBase_Frames_Beams)
        Me.ChBx_Braces.Text = String.Format("Braces({0})", Me._CSiReader.NBase_Frames_Braces)
        Me.ChBx_Floors.Text = String.Format("Floors({0})", Me._CSiReader.NBase_Shells_Slabs)
        Me.ChBx_Walls.Text = String.Format("Walls({0})", Me._CSiReader.NBase_Shells_Walls)
        Me.cHBX_all_FRAMES.Text = String.Format("Frames ({0})", Me._CSiReader.NBase_Frames)

        Me.ChBx_Openings.Text = String.Format("Openings({0})", Me._CSiReader.NBase_Shells_Openings)
        Me.Chbx_ALL_FloorSlabs.Text = String.Format("Areas ({0})", Me._CSiReader.NBase_Shells)
        ' Chbx_ALL_walls and ChBx_Walls both show the same wall count, NBase_Shells_Walls.
        Me.Chbx_ALL_walls.Text = String.Format("Walls ({0})", Me._CSiReader.NBase_Shells_Walls)
        Me.ChBx_Grids.Text = String.Format("Grids ({0})", Me._CSiReader.NBase_Grids)


    End Sub
    ''' <summary>
    ''' Tekla-side counterpart of the method above. Categories the Tekla reader does not count show
    ''' "N/A". The Braces check box is relabelled "PolyBeams", because on this path that box gates
    ''' the polybeam transfer in BETA_TEST_FRAMES_Click_PolyBeams.
    ''' </summary>
    Public Sub UPDATE_AFFTER_SHOWN_CountElementsTEKLA()
        'Materials
        'Frames
        'Areas
        Me.ProgressBar1.Maximum = 7
        ' The value is reset here, but not in the ETABS counting method; both run on BW01 and
        ' report into the same bar.
        Me.ProgressBar1.Value = 0
        Me.TeklaReader.SetControls(SOLofControls)
        Me.TeklaReader.CountElementsInModel(Me.BW01)


        Me.Chbx_MATS.Text = String.Format("Materials({0})", "N/A")

        Me.ChBx_Cols.Text = String.Format("Columns({0})", Me._TeklaReader.N_Beams_Cols)
        Me.ChBx_Beams.Text = String.Format("Beams({0})", Me._TeklaReader.N_Beams_Beam)
        Me.ChBx_Braces.Text = String.Format("PolyBeams({0})", Me._TeklaReader.N_Polybeams)
        Me.ChBx_Floors.Text = String.Format("Floors({0})", Me._TeklaReader.N_ContourPlates)
        Me.ChBx_Walls.Text = String.Format("Walls({0})", "N/A")
        Me.cHBX_all_FRAMES.Text = String.Format("Frames ({0})", Me._TeklaReader.N_TOTAL_BEAMS)
        Me.ChBx_Openings.Text = String.Format("Openings({0})", "N/A")
        ' Contour plates are the only area type counted on the Tekla side, so they fill both the
        ' Floors caption and the Areas caption.
        Me.Chbx_ALL_FloorSlabs.Text = String.Format("Areas ({0})", Me._TeklaReader.N_ContourPlates)
        Me.Chbx_ALL_walls.Text = String.Format("Walls ({0})", "N/A")
        Me.ChBx_Grids.Text = String.Format("Grids ({0})", Me._TeklaReader.N_Grids)


    End Sub


    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW01.DoWork
        ' Tag holds a format string with two slots, and the title is compared with it filled in as
        ' TEKLA then ETABS. For example, a Tag of "{0} to {1}" yields "TEKLA to ETABS"; a matching
        ' title counts Tekla elements, and any other title counts ETABS elements.
        Dim TEKLA_2_ETABS_I As String = String.Format(CStr(Me.Tag), "TEKLA", "ETABS")
        If Me.Text.Equals(TEKLA_2_ETABS_I) Then
            Me.UPDATE_AFFTER_SHOWN_CountElementsTEKLA()
        Else
            Me.UPDATE_AFFTER_SHOWN_CountElements()
        End If

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW01.ProgressChanged
        ' Unlike the BW02 and BW03 handlers, this one never widens Maximum, so every value
        ' reported during counting has to stay between 0 and 7; ProgressBar.Value throws outside
        ' that range.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW01.RunWorkerCompleted
        Me.BT_EXPORT_MAIN.Enabled = True

        Me.GBX_PRBARS.Enabled = True


    End Sub

    Private Sub BT_EXPORT_MAIN_Click(sender As System.Object, e As System.EventArgs) Handles BT_EXPORT_MAIN.Click
        ' RunWorkerAsync throws InvalidOperationException while the worker is busy, so a second
        ' click during an export is ignored instead.
        If Me.BW02.IsBusy Then Exit Sub
        Me.BW02.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' EXPORT CSi ETABS to TEKLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_Export_CSI_TO_TEKLA()
        ' ETABS-to-Tekla export, run on BW02. It resolves the ETABS selection, stops if nothing is
        ' selected, and then runs properties, model objects, grids, frames and areas in that order
        ' before cleaning up.
        Me.ProgressBar1.Value = 0

        Me.GBX_PRBARS.Enabled = False

        Try

            Dim Ret_Value As Integer = -1 'STORES THE RETURNING VALUE FROM FUNCTIONS

            Dim nameLists As New NameListCounter
            ' With the all/selected box unchecked, GetAllSelected is called first to select the
            ' whole model. GetSelected then always reads whatever is currently selected, so a
            ' checked box exports only the user's own selection.
            If ChBx_All_ALL2.CheckState = CheckState.Unchecked Then

                'MainObjectSelected
                Ret_Value = CSiReader.GetAllSelected()

            End If


            Ret_Value = CSiReader.GetSelected(nameLists.NumberOfElements, nameLists.MyObjectsType, nameLists.MyNames)

            ' An empty selection returns here; the Finally block still runs, so ETABS is unhidden
            ' even on this early exit.
            If nameLists.NumberOfElements <= 0 Then
                Return
            End If
            ' The steps below report at most sixteen increments: three in properties (two when no
            ' materials are found), three in model objects, one for grids, three for frames, three
            ' for floors and three at the end. BackgroundWorker2_ProgressChanged raises Maximum
            ' whenever a report goes beyond 14.
            Me.ProgressBar1.Maximum = 14


            ' Properties go first, so the Tekla writer has materials and profiles before the
            ' point, frame and area databases and the drawing steps that follow.
            Me.BTK_TEST_Pass_Info_Properties()
            Me.BTK_TEST_Pass_Info_ModelObjects()
            Me.BTK_TEST_GRIDS_Click()
            Me.BTK_TEST_FRAMES_Click()
            Me.BTK_TEST_FLOORS_Click()

            Me.Label1.Text = "Finishing...."
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

            Me.Label1.Text = "Clear Selection...."
            ' Clears the ETABS selection built up for the export, so it does not carry over to the
            ' next run.
            Me.CSiReader.Model.SelectObj.ClearSelection()
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

            Me.OAP.Unhide()
            Me.Label1.Text = "Unhide CSi...."
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

        Catch ex As Exception
            ' Any exception is shown with its full text, and the worker still finishes normally,
            ' so the "Export has finished" message appears afterwards as well.
            MessageBox.Show(ex.ToString)

        Finally
            ' Unhide runs here on every path, covering success, early return and error alike; on
            ' success that is its second call.
            Me.OAP.Unhide()

        End Try

    End Sub

    ''' <summary>
    ''' Passes Model Information from CSI to TEKLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_Pass_Info_Properties()

        'SelectAll
        'Read Materials
        'Read Rebar Materials
        'Read Prop Frames
        'Read Prop Areas
        Me.csiModelReader.CSiModel.UpDate_Reading_Properties()

        ' Only the non-rebar materials are exported, going by the method's name; the count below
        ' decides whether model objects are read and Tekla materials are created.
        Dim listMATERIALS = Me.csiModelReader.CSiModel.DBase_Materials.ExportOnlyMaterials()

        'Create Materials  ####
        If listMATERIALS.Count > 0 Then
            MessageBox.Show("Good work")
            ' The wrapper's model objects are reloaded only inside this branch, so they stay
            ' unread whenever no materials are found.
            Me.csiModelReader.CSiModel.UpDate_Reading_ModelObjects()
            MessageBox.Show("Model Objects: OK")
            Me.TeklaWriter.CreateMaterials(listMATERIALS)
            ' This report happens only when materials exist, which is why the total step count
            ' changes by one.
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

        End If


        'Create Profiles Beam      ####

        Me.TeklaWriter.CreateProfilesBeamClass(Me.CSiReader)
        Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

        Label1.Text = "Reading Area Properties"

        'Create Profiles ContourPlate ####
        Me.TeklaWriter.CreateProfilesContourPlateClass(Me.CSiReader, Me.Label1)

        Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)


    End Sub

    ''' <summary>
    ''' Passes Model Information from CSI to TEKLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_Pass_Info_ModelObjects()
        Try

        Catch ex As Exception
            MessageBox.Show("ERROR")

        End Try
        ' Fills the Tekla writer's databases in order: points, then frame objects, then area
        ' objects, each read through CSiReader and each followed by one progress step.
        Label1.Text = "Reading Point Objects"
        Me.TeklaWriter.CreateDBInfPoints(Me.CSiReader)
        Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

        Label1.Text = "Reading Frame Objects"
        'Create Beams
        Me.TeklaWriter.CreateDBFrameObj(Me.CSiReader)
        Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

        Label1.Text = "Reading Area Objects"
        'Create ContourPlate
        Me.TeklaWriter.CreateDBAreaObj(Me.CSiReader)
        Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

    End Sub

    Private Sub BTK_TEST_GRIDS_Click()
        ' The grid system is created only when ChBx_Grids is checked, but the progress step is
        ' reported either way, so the step count stays fixed.
        If Me.ChBx_Grids.CheckState = CheckState.Checked Then Me.TeklaWriter.CreateGridSystem(Me.CSiReader)

        Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)
    End Sub


    ''' <summary>
    ''' Passes Model Information from CSI to TEKLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_FRAMES_Click()
        ' Sets ETABS units to kgf, mm and °C before any frame data is read, so lengths from this
        ' point on are in millimetres.
        Me.CSiReader.Model.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)


        Dim StrucData As sDataSelTool

        Dim retvalue As Integer
        'GetSelected
        'GetNamesOf_SelectedFrames
        'NumberOfNames
        'NumberOfElements
        'array of eframes
        'array of names

        Try


            StrucData = New sDataSelTool
            ' The raw selection fills StrucData, and the frame names are then taken from it by
            ' type; the later design-orientation filters work on the arrays rebuilt below.
            retvalue = Me.CSiReader.GetSelected(StrucData.NumberOfNames, StrucData.ElementsType, StrucData.MyNames)
            Dim mynulabelsframes As New List(Of String)
            Dim mynueltstylevalues As New List(Of Integer)

            Dim FrameNames As List(Of String)
            FrameNames = StrucData.GetNamesOf_SelectedFrames_By_TYPE_NAME()
            Me.Label1.Text = "Reading Frames in ModelSpace...."
            ' Each selected frame name is turned into its ETABS label; the element type stored
            ' alongside it is fixed at 2 for every entry.
            For Each itemframename In FrameNames

                Dim CSILABEL = String.Empty
                Dim CSINAME = String.Empty
                retvalue = Me.CSiReader.Model.FrameObj.GetLabelFromName(itemframename, CSILABEL, CSINAME)
                mynulabelsframes.Add(CSILABEL)
                mynueltstylevalues.Add(2)


            Next
            ' The arrays are rebuilt so that names, labels and types line up index by index and
            ' contain frames only. For example, three selected frames give NumberOfNames 3, three
            ' names, three labels and types {2,2,2}.
            StrucData.NumberOfNames = mynulabelsframes.Count

            StrucData.MyNames = FrameNames.ToArray
            StrucData.MyLabels = mynulabelsframes.ToArray
            StrucData.ElementsType = mynueltstylevalues.ToArray
            '//need to sort this list from frames into 3 categories, Beams, Columns and bracings
            Dim teklacolums = StrucData.GetNamesOf_SelectedFrames_By_TYPE_NAME_DesignOrient(ETABSv1.eFrameDesignOrientation.Column)
            ' Frames are split by design orientation into columns, beams and braces, and each
            ' group goes to its own drawing method. Each split reports one progress step even when
            ' its list is empty or its check box is off.
            If teklacolums.Count > 0 Then
                Me.BTK_TEST_FRAMES_Click_Columns(teklacolums)
            End If
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

            Dim teklabeams As List(Of String) = StrucData.GetNamesOf_SelectedFrames_By_TYPE_NAME_DesignOrient(ETABSv1.eFrameDesignOrientation.Beam)
            If teklabeams.Count > 0 Then
                Me.BTK_TEST_FRAMES_Click_Beams(teklabeams)
            End If
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)
            '//POLYLINES NOT SUPPORTED BY CSi
            Dim teklabrace As List(Of String) = StrucData.GetNamesOf_SelectedFrames_By_TYPE_NAME_DesignOrient(ETABSv1.eFrameDesignOrientation.Brace)
            If teklabrace.Count > 0 Then
                Me.BTK_TEST_FRAMES_Click_Braces(teklabrace)
            End If
            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)


        Catch ex As Exception
            ' A failure anywhere in frame handling stops the rest of the frame groups but not the
            ' export, because the floors step is called separately after this returns.
            MessageBox.Show(ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' EXPORT CSi ETABS to TEKLA  : Create and Draw Columns
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_FRAMES_Click_Columns(ByVal LISTNAMES_COLS As List(Of String))
        Try

            ' The column list is always built by the caller, but columns are drawn in Tekla only
            ' when ChBx_Cols is checked; drawing reports to the columns bar and label.
            If Me.ChBx_Cols.CheckState = CheckState.Checked Then
                Me.Label1.Text = "Creating Columns in Tekla ModelSpace"
                Me.TeklaWriter.Draw_Columns_In_TeklaModelSpace(LISTNAMES_COLS, Me.PRB_COLS, Me.LBL_COLS)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' EXPORT CSi ETABS to TEKLA  : Create and Draw Beams
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_FRAMES_Click_Beams(ByVal LISTNAMES_BEAMS As List(Of String))
        Try
            ' Same gating as for columns, using ChBx_Beams and the beams bar and label.
            If Me.ChBx_Beams.CheckState = CheckState.Checked Then


                Me.Label1.Text = "Creating Beams in Tekla ModelSpace"
                Me.TeklaWriter.Draw_Beams_In_TeklaModelSpace(LISTNAMES_BEAMS, Me.PRB_BEAMS, Me.LBL_BEAMS)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub BTK_TEST_FRAMES_Click_Braces(ByVal LISTNAMES_BRACES As List(Of String))
        Try
            ' Braces are drawn only when ChBx_Braces is checked, and they report to the braces bar
            ' and label.
            If Me.ChBx_Braces.CheckState = CheckState.Checked Then


                Me.Label1.Text = "Creating Braces in Tekla ModelSpace"
                Me.TeklaWriter.Draw_Braces_In_TeklaModelSpace(LISTNAMES_BRACES, Me.PRB_BRACES, Me.LBL_BRACES)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' EXPORT CSi ETABS to TEKLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BTK_TEST_FLOORS_Click()

        ' Units are set on Mycsimodel directly, the same model object that CSiReader was built
        ' around in the constructor.
        Me.Mycsimodel.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)


        Try
            Dim list_floorslabnames As New List(Of String)

            Dim retval As Integer
            Dim strucInfo As New sDataSelTool
            'NUEVO ALGORITMO DE CAPTURE Y PERSEO
            retval = Me.Mycsimodel.SelectObj.GetSelected(strucInfo.NumberOfNames, strucInfo.ElementsType, strucInfo.MyNames)


            Dim tipo_ As List(Of Integer) = strucInfo.ElementsType.ToList
            Dim nombre_ As List(Of String) = strucInfo.MyNames.ToList

            Me.Label1.Text = "Reading  Floors Walls and Openings...."
            ' Only entries with type code 5 are kept. Each is looked up in the reader's
            ' key-to-label map under the key "5_" plus its name; for example, name "12" becomes
            ' key "5_12".
            For itmIndex As Integer = 0 To strucInfo.NumberOfNames - 1 Step 1

                Dim Tyype_valuei As Integer = strucInfo.ElementsType(itmIndex)
                If Tyype_valuei.Equals(5) Then
                    Dim Keyi As String = String.Format("{0}_{1}", 5, strucInfo.MyNames(itmIndex))


                    Dim label2_i As String = Me.CSiReader.KeyCODES_LABEL().Item(Keyi)

                    list_floorslabnames.Add(label2_i)
                End If

            Next


            Dim list_floorslabnames_out As New List(Of String)
            Dim list_designOrientation As New List(Of Integer)

            ' Area takeoff?   // FIRST WORK ON REBAR ITEM.
            Dim Areas_Sure = From m As String In list_floorslabnames Where m.Substring(0, 4) = "5_F_"
            Dim Walls_Sure = From m As String In list_floorslabnames Where m.Substring(0, 4) = "5_W_"
            Dim Openings_Sure = From m As String In list_floorslabnames Where m.Substring(0, 4) = "5_A_"

            'ESTA LISTA NO TRABAJA EN LA BASE DE DATOS PROFESSIONALMENTE
            If Me.ChBx_Walls.CheckState = CheckState.Checked Then
                Dim list_string As New List(Of String)
                For Each fi In Walls_Sure
                    list_string.Add(fi.Substring(4))
                Next
                If list_string.Count > 0 Then
                    Me.Label1.Text = "Exporting Walls/Ramps...."
                    Me.TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_WALLS(list_string, Me.PRB_WALLS, Me.LBL_WALLS)
                End If
            End If

            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)
            If Me.ChBx_Floors.CheckState = CheckState.Checked Then


                Dim list_string As New List(Of String)
                For Each fi In Areas_Sure
                    list_string.Add(fi.Substring(4))
                Next
                If list_string.Count > 0 Then
                    Me.Label1.Text = "Exporting Floor Areas/ Horizontal Areas...."
                    Me.TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_SLABS(list_string, Me.PRB_SLABS, Me.LBL_FLOORS)
                End If

            End If

            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)
            If Me.ChBx_Openings.CheckState = CheckState.Checked Then


                Dim list_string As New List(Of String)
                For Each fi In Openings_Sure
                    list_string.Add(fi.Substring(4))
                Next

                If list_string.Count > 0 Then
                    Me.Label1.Text = "Exporting Opening/ null Areas...."
                    Me.TeklaWriter.Draw_FloorsPlates_In_TeklaModelSpace_NULL_OR_OPEN(list_string, Me.PRB_OPENINGS, Me.LBL_OPENINGS)
                End If
            End If


            Me.BW02.ReportProgress(Me.ProgressBar1.Value + 1)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW02.DoWork
        ' Runs the whole ETABS-to-Tekla export on the worker thread; the UI changes it makes rely
        ' on the cross-thread check being turned off in Load.
        Me.BTK_TEST_Export_CSI_TO_TEKLA()

    End Sub


    Private Sub BackgroundWorker2_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW02.ProgressChanged
        ' Widens the bar when a report goes past the maximum, so Value never falls out of range.
        ' For example, with Maximum 14, a report of 15 sets Maximum to 16 and Value to 15.
        If Me.ProgressBar1.Maximum < e.ProgressPercentage Then
            Me.ProgressBar1.Maximum = e.ProgressPercentage + 1
        End If
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW02.RunWorkerCompleted
        ' Shown after every run, including an empty selection or a caught error; GBX_PRBARS, which
        ' was disabled when the export began, is enabled again here.
        MessageBox.Show("Export has finished", "Export ETABS to TEKLA", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.GBX_PRBARS.Enabled = True


    End Sub

    Private Sub BT_EXPORT_ALL_Click(sender As System.Object, e As System.EventArgs) Handles BT_EXPORT_ALL.Click
        Try
            ' No IsBusy check here: a second click while BW03 runs makes RunWorkerAsync throw, and
            ' the Catch shows that exception.
            Me.ProgressBar1.Value = 0

            Me.BW03.RunWorkerAsync()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Read Materials
    ''' Read prop Frames
    ''' Read prop Areas
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BETA_TEST_Export_TEKLA_To_CSi()

        ' Tekla-to-ETABS export, run on BW03. It gathers Tekla objects into
        ' TeklaReader.ModelObjectsEnum, the enumerator that the frame and floor steps filter
        ' later.
        Me.GBX_PRBARS.Enabled = False

        Try
            Dim Ret_Value As Integer = -1 'STORES THE RETURNING VALUE FROM FUNCTIONS

            Dim nameLists As New NameListCounter

            ' Unlike the ETABS direction, the unchecked state takes every object in the Tekla
            ' model and the checked state takes only the current Tekla selection.
            If ChBx_All_ALL2.CheckState = CheckState.Unchecked Then

                'MainObjectSelected
                Me.TeklaReader.ModelObjectsEnum = Me.TeklaReader.GetAllObjects()

            Else
                ' //GET SELECTED OBJECTS
                Me.TeklaReader.ModelObjectsEnum = Me.TeklaReader.GetSelectedObjects()
            End If


            ' An empty enumerator returns early; Finally still unhides ETABS, and the completion
            ' message still appears.
            If Me.TeklaReader.ModelObjectsEnum.GetSize <= 0 Then
                Return
            End If

            'model data base numbers
            Me.ProgressBar1.Maximum = 12

            Me.BETA_TEST_ReadInfoProperties()

            'Create Grids 
            If Me.TeklaReader.N_Grids > 0 Then Me.BETA_TEST_GRIDS_Click()

            Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)


            'Create Beams
            Me.BETA_TEST_FRAMES_Click()
            ' Frames advance the bar by three and floors by two, so the bar moves in proportion to
            ' the weight of each step rather than once per call.
            Me.BW03.ReportProgress(Me.ProgressBar1.Value + 3)

            Me.BETA_TEST_FLOORS_Click()

            Me.BW03.ReportProgress(Me.ProgressBar1.Value + 2)


            Me.Label1.Text = "Finishing...."
            Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)
            Me.Label1.Text = "Clear Selection...."

            'LIMPIAR SELECCION CSI

            Me.CSiReader.Model.SelectObj.ClearSelection()
            Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)
            Me.OAP.Unhide()
            Me.Label1.Text = "Unhide CSi...."
            Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        Finally
            OAP.Unhide()
        End Try

    End Sub


    Private Sub BETA_TEST_ReadInfoProperties()
        ' Reads all Tekla information once, then creates ETABS materials, frame profiles and area
        ' properties from it, in that order, so later frame and area drawing can refer to them.
        ' Each step catches its own errors, so a failure in one does not stop the next.
        Me.TeklaReader.START_READING_ALL_Info()
        Me.BETA_TEST_PROP_MATERIALS_Click()
        Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)
        Me.BETA_TEST_PROP_FRAMES_PROFILES_Click()
        Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)
        Me.BETA_TEST_PROP_AREAS_PROFILES_Click()
        Me.BW03.ReportProgress(Me.ProgressBar1.Value + 1)

    End Sub

    Private Sub BETA_TEST_PROP_MATERIALS_Click()
        Try
            Me.CSiWriter.CreateMaterials(Me.TeklaReader)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub BETA_TEST_PROP_FRAMES_PROFILES_Click()
        Try
            Me.CSiWriter.CreateProfilesFromBeamsAndPolyBeams(Me.TeklaReader)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub BETA_TEST_PROP_AREAS_PROFILES_Click()
        Try
            Me.CSiWriter.CreateDataBasePropAreas(Me.TeklaReader)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_GRIDS_Click()

        Try
            If Me.ChBx_Grids.CheckState = CheckState.Checked Then
                ' The grid system is created before the stories, and both come from the same Tekla
                ' reader; only a message is shown on failure.
                Me.CSiWriter.CreateSystemGrid(Me.TeklaReader)
                Me.CSiWriter.CreateStory(Me.TeklaReader)
            End If

        Catch ex As Exception
            Dim ms1 = ex.Message
            MessageBox.Show(ms1)
        End Try

    End Sub

    Private Sub BETA_TEST_FRAMES_Click()
        Try

            ' One shared enumerator is filtered three times. Reset rewinds it between passes, so
            ' each filter starts from the first object, and the final Reset leaves it rewound for
            ' the floors step.
            Dim StruModel As ModelObjectEnumerator = Me.TeklaReader.ModelObjectsEnum

            Dim nsize = StruModel.GetSize
            If nsize <= 0 Then
                Return
            End If

            ' Frames are sorted into beams, columns and polybeams by their Tekla type.
            Dim listBeams As List(Of Info_FrameObject) = Me.TeklaReader.FromSubFilter_GetInfoFrameObject(StruModel, Beam.BeamTypeEnum.BEAM)

            StruModel.Reset()
            Dim ListColumns As List(Of Info_FrameObject) = Me.TeklaReader.FromSubFilter_GetInfoFrameObject(StruModel, Beam.BeamTypeEnum.COLUMN)
            StruModel.Reset()
            Dim ListPolybeams As List(Of Info_FrameObject) = Me.TeklaReader.FromSubFilter_GetInfoFrameObject(StruModel, PolyBeam.PolyBeamTypeEnum.BEAM)

            StruModel.Reset()
            ' Drawing order is beams, columns, polybeams; each list is drawn only when it is not
            ' empty, and also only when its check box is on.
            If listBeams.Count > 0 Then Me.BETA_TEST_FRAMES_Click_Beams(listBeams)
            If ListColumns.Count > 0 Then Me.BETA_TEST_FRAMES_Click_Columns(ListColumns)
            If ListPolybeams.Count > 0 Then Me.BETA_TEST_FRAMES_Click_PolyBeams(ListPolybeams)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_FRAMES_Click_Columns(ByVal ListFrames As List(Of Info_FrameObject))
        Try

            If Me.ChBx_Cols.CheckState = CheckState.Checked Then


                Me.Label1.Text = "Drawing Columns in CSi ModelSpace"
                ' All three frame kinds go through the same Draw_Frames_InCSiModelSpace call and
                ' differ only in which bar and label receive progress.
                Me.CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, Me.PRB_COLS, Me.LBL_COLS)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub BETA_TEST_FRAMES_Click_Beams(ByVal ListFrames As List(Of Info_FrameObject))
        Try


            If Me.ChBx_Beams.CheckState = CheckState.Checked Then


                Me.Label1.Text = "Drawing Beams in CSi ModelSpace"
                Me.CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, Me.PRB_BEAMS, Me.LBL_BEAMS)


            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BETA_TEST_FRAMES_Click_PolyBeams(ByVal ListFrames As List(Of Info_FrameObject))
        Try


            ' Polybeams are gated by the braces check box, whose caption reads "PolyBeams" in
            ' Tekla mode, and they report to the braces bar.
            If Me.ChBx_Braces.CheckState = CheckState.Checked Then


                Me.Label1.Text = "Drawing PolyBeams in CSi ModelSpace"
                Me.CSiWriter.Draw_Frames_InCSiModelSpace(ListFrames, Me.PRB_BRACES, Me.LBL_BRACES)


            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub BETA_TEST_FLOORS_Click()
        Try

            Dim StruModel As ModelObjectEnumerator = Me.TeklaReader.ModelObjectsEnum
            Dim nsize = StruModel.GetSize
            If nsize <= 0 Then
                Return
            End If

            ' Rewinds the enumerator left by the frame step, then filters it twice: once for slabs
            ' and once for plates.
            StruModel.Reset()
            Dim listContourPlateFLOOR As List(Of Info_AreaFloor) = Me.TeklaReader.FromSubFilter_GetInfoAreaObjects(StruModel, ContourPlate.ContourPlateTypeEnum.SLAB)

            StruModel.Reset()
            Dim ListContourPlatesPLATE As List(Of Info_AreaFloor) = Me.TeklaReader.FromSubFilter_GetInfoAreaObjects(StruModel, ContourPlate.ContourPlateTypeEnum.PLATE)


            ' Slabs and plates are both drawn as ETABS areas, and both are gated by ChBx_Floors
            ' and report to the slabs bar.
            If listContourPlateFLOOR.Count > 0 Then Me.BETA_TEST_FLOORS_Click_SLABS(listContourPlateFLOOR)
            If ListContourPlatesPLATE.Count > 0 Then Me.BETA_TEST_FLOORS_Click_PLATES(ListContourPlatesPLATE)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BETA_TEST_FLOORS_Click_SLABS(ByVal ListAreas As List(Of Info_AreaFloor))
        Try
            If Me.ChBx_Floors.CheckState = CheckState.Checked Then


                Me.CSiWriter.Draw_Areas_InCSiModelSpace(ListAreas, Me.PRB_SLABS, Me.LBL_FLOORS)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub BETA_TEST_FLOORS_Click_PLATES(ByVal ListAreas As List(Of Info_AreaFloor))
        Try
            If Me.ChBx_Floors.CheckState = CheckState.Checked Then


                Me.CSiWriter.Draw_Areas_InCSiModelSpace(ListAreas, Me.PRB_SLABS, Me.LBL_FLOORS)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BackgroundWorker3_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW03.DoWork
        Me.BETA_TEST_Export_TEKLA_To_CSi()

    End Sub


    Private Sub BackgroundWorker3_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BW03.ProgressChanged
        If Me.ProgressBar1.Maximum < e.ProgressPercentage Then
            ' Same widening rule as for BW02: a report above Maximum raises it to one more than
            ' the reported value.
            Me.ProgressBar1.Maximum = e.ProgressPercentage + 1
        End If
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker3_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW03.RunWorkerCompleted
        MessageBox.Show("Export has finished", "Export Tekla to Etabs", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.GBX_PRBARS.Enabled = True


    End Sub
    Private Sub BETA_TEST_WALLS_Click()

        Try

            Dim listAREAWALLS As New List(Of Info_AreaWalls)

            ' Passes the SLAB plate type to the reader's wall transform and hands the resulting
            ' wall list to the ETABS wall drawing; the empty list built on the line before is
            ' replaced by this result.
            listAREAWALLS = Me.TeklaReader.Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SELECTOR_BYTYPE_WALL(EBIM_ContourPlateTypeEnum.SLAB)


            Me.CSiWriter.Draw_Wall_IN_ETABS_MODELSPACE(listAREAWALLS)


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ChBx_All_ALL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChBx_All_ALL.CheckedChanged

        ' Copies the master box's state to eight category boxes, including walls, openings and
        ' grids; ChBx_All_ALL2, which sets the selection scope, is left alone.
        Me.Chbx_MATS.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Cols.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Beams.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Braces.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Floors.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Walls.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Openings.CheckState = Me.ChBx_All_ALL.CheckState
        Me.ChBx_Grids.CheckState = Me.ChBx_All_ALL.CheckState
    End Sub


    Private Sub BT_CLEAN_MATS_Click(sender As System.Object, e As System.EventArgs) Handles BT_CLEAN_MATS.Click
        ' Each of the three clean buttons hands the ETABS model to one CSiCleaners routine:
        ' materials, frame properties or area properties.
        CSiCleaners.CleanDBPropMaterials(Me.Mycsimodel)
    End Sub

    Private Sub BT_CLEAN_FRAMES_Click(sender As System.Object, e As System.EventArgs) Handles BT_CLEAN_FRAMES.Click
        CSiCleaners.CleanDBPropFrames(Me.Mycsimodel)

    End Sub

    Private Sub BT_CLEAN_AREAS_Click(sender As System.Object, e As System.EventArgs) Handles BT_CLEAN_AREAS.Click
        CSiCleaners.CleanDBPropAreas(Me.Mycsimodel)
    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' Toggles the master box; its CheckedChanged handler then spreads the new state to all the
        ' category boxes.
        If Me.ChBx_All_ALL.CheckState = CheckState.Checked Then
            Me.ChBx_All_ALL.CheckState = CheckState.Unchecked
        Else
            Me.ChBx_All_ALL.CheckState = CheckState.Checked
        End If
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            ' Builds a ClassModel and drops it at once, so the only visible effect is a message
            ' box if construction throws.
            Dim model As New TalvoVo.BimLink.ModelSpace.ClassModel
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

    End Sub
End Class
