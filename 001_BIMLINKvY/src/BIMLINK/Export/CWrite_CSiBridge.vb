' Pushes structural data into a CSiBridge model through the CSi API: coordinate systems with grid
' lines, materials, frame and area section properties, and frame and area objects, all taken from
' a CRead_Tekla2019 reader. Grids are built by editing the program's database tables as delimited
' text. SetCoordSys creates the system, its Type cell is patched in the "Coordinate Systems"
' table, and rows are appended to the "Grid Lines" table. ApplyEditionTables then saves and
' applies those edits. Every method works on the single model handle given to the constructor, and
' CallResult holds only the most recent API return code.
Imports BIMLINKvY.BIMLINK
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK.Import
Imports BIMLINKvY.FunctionLibrary
Imports CSiBridge1
Imports Tekla.Structures.Catalogs
Imports System.Math

Namespace BIMLINK.Export
Partial Public NotInheritable Class CWrite_CSiBridge
    Inherits BIMLINKvY.BMLINK.CBimLink
    ''' <summary>
    ''' Set only by the constructor; Getmodel and Model return this same handle, so all three are
    ''' interchangeable.
    ''' </summary>
    Public ReadOnly Property Mycsimodel() As cSapModel
    Public Function Getmodel() As cSapModel
        Return Mycsimodel
    End Function
    Public ReadOnly Property Model As cSapModel
        Get
            Return Mycsimodel
        End Get
    End Property
    ''' <summary>
    ''' Stores the model handle and the label that later progress messages are written to through
    ''' LabelInfoWork.
    ''' </summary>
    Public Sub New(ByVal linkedVar As cSapModel, Label1 As Label)
        Mycsimodel = linkedVar
        Me.LabelInfoWork = Label1
    End Sub
    Function RefreshView() As Integer
        ' Redraws the model views and returns the API code, which is 0 on success.
        Return Mycsimodel.View.RefreshView(0, True)
    End Function
    ''' <summary>
    ''' Overwritten by nearly every API call in this class, so after a multi-step method it reflects
    ''' only the last step.
    ''' </summary>
    Public Property CallResult As Integer
    ''' <summary>
    ''' Creates one Cartesian system per rectangular grid from the reader. It always returns False
    ''' and reports any exception in a message box.
    ''' </summary>
    Public Function CreateSystemGrid(TeklaReader As CRead_Tekla2019, Label1 As Label) As Boolean
        Dim reload As Boolean = False
        Try
            Dim ret As Integer
            ' Units are set to kgf-mm first so that origins and ordinates are read as millimetres.
            ret = Getmodel.SetPresentUnits(eUnits.kgf_mm_C)
            Dim SystemGridlist As List(Of sInfo_GridRectangular) = TeklaReader.Get_LOFInfo_RectangularGrid
            For Each infogrid In SystemGridlist
                Dim Countsist = Getmodel.CoordSys.Count
                ' The grid name is used as a format template numbered after the existing systems.
                ' For example, "GRID{0}" with 2 systems already present becomes "GRID3".
                infogrid.Name = String.Format(infogrid.Name, Countsist + 1)
                LabelInfoWork.Text = "Creating CoordSys in CSiBridge"
                ' With 15 arguments this resolves to the overload taking separate X, Y and Z
                ' id/value arrays, with no rotation and a Cartesian type.
                CreateGridSAP2000(Getmodel, infogrid.Name, infogrid.Xo, infogrid.Yo, infogrid.Zo, 0, 0, 0, False, infogrid.GridLineIDX, infogrid.OrdinateX, infogrid.GridLineIDY, infogrid.OrdinateY, infogrid.GridLineIDZ, infogrid.OrdinateZ)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return reload
    End Function

#Region "Methods GridSystem"

#Region "CreateSystemGrid"
    ''' <summary>
    ''' Creates the system, then appends rows built from caller-supplied axis letters, bubble
    ''' locations and visibility to the existing grid-line table. Existing rows are kept because the
    ''' fetched text is extended rather than replaced.
    ''' </summary>
    Public Sub CreateGridSAP2000(Model As cSapModel, name As String, X As Double, Y As Double, Z As Double, RZ As Double, RY As Double, RX As Double, IsCilindrical As Boolean, GridTypes() As String, Ids() As String, values() As Double, BubbleLocs() As String, Visibles() As String)
        CreateGridSystemSAP2000(Model, name, X, Y, Z, RZ, RY, RX, IsCilindrical)
        Dim TableVersion As Integer
        Dim TableData As String
        TableData = ""
        TableVersion = 0

        ' TableVersion comes back from the fetch and is handed back on the set, pairing the edit
        ' with the table that was read.
        CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Lines", "", TableVersion, TableData, ",")
        ' An empty table gets this 11-column header, whose order must match the fields written per
        ' row by the eight-array CreateGridLinesSAP2000.
        If TableData = "" Then TableData = "CoordSys,AxisDir,GridID,XRYZCoord,TAngle,LineType,LineColor,Visible,BubbleLoc,AllVisible,BubbleSize" & vbNewLine
        TableData = CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)
        CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Lines", TableVersion, TableData, ",")
        ApplyEditionTables(Model)
    End Sub
    ''' <summary>
    ''' Same flow as the previous overload, but each axis gets its own id/value arrays, which are
    ''' merged with default axis letters and bubble locations.
    ''' </summary>
    Public Sub CreateGridSAP2000(Model As cSapModel, name As String, X As Double, Y As Double, Z As Double, RZ As Double, RY As Double, RX As Double, IsCilindrical As Boolean, Grid1Ids() As String, Grid1values() As Double, Grid2Ids() As String, Grid2values() As Double, Grid3Ids() As String, Grid3values() As Double)
        CreateGridSystemSAP2000(Model, name, X, Y, Z, RZ, RY, RX, IsCilindrical)
        Dim TableVersion As Integer
        Dim TableData As String
        TableData = ""
        TableVersion = 0

        CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Lines", "", TableVersion, TableData, ",")
        If TableData = "" Then TableData = "CoordSys,AxisDir,GridID,XRYZCoord,TAngle,LineType,LineColor,Visible,BubbleLoc,AllVisible,BubbleSize" & vbNewLine
        TableData = CreateGridLinesSAP2000(Model, TableData, name, IsCilindrical, Grid1Ids, Grid1values, Grid2Ids, Grid2values, Grid3Ids, Grid3values)
        CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Lines", TableVersion, TableData, ",")
        ApplyEditionTables(Model)
    End Sub
    ''' <summary>
    ''' Creates and applies only the coordinate system, with no grid lines.
    ''' </summary>
    Public Sub CreateGridSAP2000(Model As cSapModel, name As String, X As Double, Y As Double, Z As Double, RZ As Double, RY As Double, RX As Double, IsCilindrical As Boolean)
        CreateGridSystemSAP2000(Model, name, X, Y, Z, RZ, RY, RX, IsCilindrical)
        ApplyEditionTables(Model)
    End Sub
    ''' <summary>
    ''' Defines the system with SetCoordSys, then rewrites its Type cell in the "Coordinate Systems"
    ''' table. The edit is left pending here; the CreateGridSAP2000 callers apply it.
    ''' </summary>
    Public Sub CreateGridSystemSAP2000(Model As cSapModel, name As String, X As Double, Y As Double, Z As Double, RZ As Double, RY As Double, RX As Double, IsCilindrical As Boolean)
        CallResult = Model.CoordSys.SetCoordSys(name, X, Y, Z, RZ, RY, RX)
        Dim TableVersion As Integer
        Dim TableData As String
        TableData = ""
        TableVersion = 0
        ' Any pending table edits are cancelled before the fetch, so unapplied changes from
        ' earlier calls are dropped rather than mixed in.
        CallResult = Model.DatabaseTables.CancelTableEditing
        CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Coordinate Systems", "", TableVersion, TableData, "~")
        If IsCilindrical Then
            TableData = ChangeNameTableString(TableData, "Name", name, "Type", "Cylindrical", "~")
        Else
            TableData = ChangeNameTableString(TableData, "Name", name, "Type", "Cartesian", "~")
        End If

        CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Coordinate Systems", TableVersion, TableData, "~")

    End Sub
    ''' <summary>
    ''' Merges the three per-axis arrays into parallel arrays for the row writer. Each ids array
    ''' must be no longer than its values array.
    ''' </summary>
    Public Function CreateGridLinesSAP2000(Model As cSapModel, TableData As String, name As String, IsCilindrical As Boolean, Grid1Ids() As String, Grid1values() As Double, Grid2Ids() As String, Grid2values() As Double, Grid3Ids() As String, Grid3values() As Double) As String
        ' VB array bounds are upper indexes, hence the -1. For example, 3 X, 2 Y and 1 Z ids give
        ' an upper bound of 5, which is 6 slots.
        Dim lengthIds As Integer = (Grid1Ids.Length + Grid2Ids.Length + Grid3Ids.Length) - 1
        Dim GridTypes As String() = New String(lengthIds) {}
        Dim Ids As String() = New String(lengthIds) {}
        Dim values As Double() = New Double(lengthIds) {}
        Dim BubbleLocs As String() = New String(lengthIds) {}
        Dim Visibles As String() = New String(lengthIds) {}
        ' Reused from here on as the write position shared by all three loops, so the axes land
        ' consecutively.
        lengthIds = 0
        For I As Integer = 0 To Grid1Ids.Length - 1
            ' Cylindrical systems label their first axis R and second T; Cartesian ones use X and
            ' Y. The third axis is Z in both cases.
            If IsCilindrical Then
                GridTypes(lengthIds) = "R"
            Else
                GridTypes(lengthIds) = "X"
            End If
            Ids(lengthIds) = Grid1Ids(I)
            values(lengthIds) = Grid1values(I)
            BubbleLocs(lengthIds) = "End"
            Visibles(lengthIds) = "Yes"
            lengthIds += 1
        Next
        For I As Integer = 0 To Grid2Ids.Length - 1
            If IsCilindrical Then
                GridTypes(lengthIds) = "T"
                BubbleLocs(lengthIds) = "End"
            Else
                GridTypes(lengthIds) = "Y"
                ' Only Cartesian Y lines place their bubble at the start; every other line uses
                ' the end.
                BubbleLocs(lengthIds) = "Start"
            End If
            Ids(lengthIds) = Grid2Ids(I)
            values(lengthIds) = Grid2values(I)
            Visibles(lengthIds) = "Yes"
            lengthIds += 1
        Next
        For I As Integer = 0 To Grid3Ids.Length - 1
            GridTypes(lengthIds) = "Z"
            BubbleLocs(lengthIds) = "End"
            Ids(lengthIds) = Grid3Ids(I)
            values(lengthIds) = Grid3values(I)
            Visibles(lengthIds) = "Yes"
            lengthIds += 1
        Next
        Return CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)
    End Function
    ''' <summary>
    ''' Fills defaults (all visible; bubble at the start for Y lines, at the end otherwise) and
    ''' forwards to the eight-array overload.
    ''' </summary>
    Public Function CreateGridLinesSAP2000(Model As cSapModel, TableData As String, name As String, GridTypes() As String, Ids() As String, values() As Double) As String
        Dim Visibles() As String = New String(GridTypes.Length - 1) {}
        Dim BubbleLocs() As String = New String(GridTypes.Length - 1) {}
        For I As Integer = 0 To Visibles.Length - 1
            Visibles(I) = "Yes"
            If GridTypes(I) = "Y" Then BubbleLocs(I) = "Start" Else BubbleLocs(I) = "End"
        Next
        Return CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)
    End Function

    ''' <summary>
    ''' Keeps the given bubble locations, marks every line visible, and forwards.
    ''' </summary>
    Public Function CreateGridLinesSAP2000(Model As cSapModel, TableData As String, name As String, GridTypes() As String, Ids() As String, values() As Double, BubbleLocs() As String) As String
        Dim Visibles() As String = New String(GridTypes.Length - 1) {}
        For I As Integer = 0 To Visibles.Length - 1
            Visibles(I) = "Yes"
        Next
        Return CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)
    End Function
    ''' <summary>
    ''' Appends one CSV row per line to the table text and returns it. GridTypes, Ids, values,
    ''' BubbleLocs and Visibles are read by the same index, so they need equal lengths.
    ''' </summary>
    Public Function CreateGridLinesSAP2000(Model As cSapModel, TableString As String, name As String, GridTypes() As String, Ids() As String, values() As Double, BubbleLocs() As String, Visibles() As String) As String
        For I As Integer = 0 To GridTypes.Length - 1
            ' A T (angular) line puts its value in the TAngle column and leaves XRYZCoord empty;
            ' all others do the reverse. Values use the invariant culture so the decimal mark
            ' stays a point. Only the first row of each call fills AllVisible and BubbleSize. For
            ' example, name G1, type X, id A, value 1500 gives
            ' "G1,X,A,1500,,Primary,Gray8Dark,Yes,End,Yes, 1.25".
            TableString += name & "," & GridTypes(I) & "," & Ids(I) & "," & If(GridTypes(I) = "T", "," & values(I).ToString(Globalization.CultureInfo.InvariantCulture), values(I).ToString(Globalization.CultureInfo.InvariantCulture) & ",") & ",Primary,Gray8Dark," & Visibles(I) & "," & BubbleLocs(I) & If(I = 0, ",Yes, 1.25", ",,") & vbNewLine
        Next
        Return TableString
    End Function
    ''' <summary>
    ''' Finds the row whose fieldcompare column equals search and puts replacevalue into its
    ''' fieldreturn cell. Only the first matching row is changed.
    ''' </summary>
    Public Function ChangeNameTableString(TableString As String, fieldcompare As String, search As String, fieldreturn As String, replacevalue As String, split As String) As String
        Dim indexcompare As Integer = -1
        Dim indexreturn As Integer = -1
        Dim stablerow As String() = TableString.Split(Environment.NewLine)
        Dim sindextablerow As String() = stablerow(0).Split(split)
        For I As Integer = 0 To sindextablerow.Length - 1
            ' Columns are located by substring match on the header row, and the loop exits once
            ' both indexes are set.
            If sindextablerow(I).Contains(fieldcompare) Then indexcompare = I
            If sindextablerow(I).Contains(fieldreturn) Then indexreturn = I
            If indexcompare <> -1 And indexreturn <> -1 Then Exit For
        Next
        ' The last element is skipped, which expects the table text to end with a line break.
        For I = 0 To stablerow.Length - 2
            Dim svalue As String = stablerow(I).Split(split)(indexcompare)
            ' CR and LF are trimmed from the cell so that leftover line-break characters from the
            ' split do not block the match.
            If svalue.Trim(ControlChars.Lf, ControlChars.Cr) = search Then
                ' Every occurrence of the old cell text in that row is replaced, not only the cell
                ' at indexreturn.
                stablerow(I) = stablerow(I).Replace(stablerow(I).Split(split)(indexreturn), replacevalue)
                TableString = ""
                For II As Integer = 0 To stablerow.Length - 1
                    TableString += stablerow(II).Replace(vbLf, vbCrLf)
                Next
                ChangeNameTableString = TableString
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Saves the model file, then applies all pending table edits. The error counts and import log
    ''' are discarded, so only CallResult from the apply step remains.
    ''' </summary>
    Public Sub ApplyEditionTables(Model As cSapModel)
        Dim NumFatalErrors, NumErrorMsgs, NumWarnMsgs, NumInfoMsgs As Integer
        Dim ImportLog As String
        ImportLog = ""
        CallResult = Model.File.Save("")
        CallResult = Model.DatabaseTables.ApplyEditedTables(True, NumFatalErrors, NumErrorMsgs, NumWarnMsgs, NumInfoMsgs, ImportLog)
    End Sub
#End Region

#Region "Create New Materials"
    ''' <summary>
    ''' Adds a concrete material unless one with this name already exists. GetMaterial returning 0
    ''' means the material is present, and it is then returned untouched. Any exception is
    ''' swallowed, and the last CallResult is returned.
    ''' </summary>
    Public Function Create_NewMaterial_Concrete(ByVal info As Info_PropMaterial) As Integer
        Try
            Dim Name As String = info.Name
            Dim eType As eMatType = eMatType.Concrete

            CallResult = Mycsimodel.PropMaterial.GetMaterial(Name, eType, info.color, info.Notes, info.GUID)
            If 0 = CallResult Then
                Return CallResult
            End If
            ' The material is created from the program's FC4000 normal-weight concrete template;
            ' the other enum arguments are required by AddQuick but not used for a concrete type.
            CallResult = Mycsimodel.PropMaterial.AddQuick(Name, eMatType.Concrete, eMatTypeSteel.ASTM_A992_Fy50, eMatTypeConcrete.FC4000NormalWeight, eMatTypeAluminum.AA6061_T6, CType(2, eMatTypeColdFormed), eMatTypeRebar.ASTM_A615Gr60, eMatTypeTendon.ASTM_A416Gr270, "")
            Dim W As Double = 0.0
            Dim M As Double = 0.0
            ' The weight below is given per cubic metre, so units switch to kgf-m for the set and
            ' back to kgf-mm afterwards.
            Mycsimodel.SetPresentUnits(eUnits.kgf_m_C)
            CallResult = Mycsimodel.PropMaterial.GetWeightAndMass(Name, W, M, 0.0)
            ' Option 1 sets weight per unit volume, here 2500 kgf/m³, and the program derives mass
            ' from it.
            CallResult = Mycsimodel.PropMaterial.SetWeightAndMass(Name, 1, 2500, 0.0)
            Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)

            ' AddQuick takes the name by reference and may return an altered one, so the material
            ' is renamed to the requested name.
            CallResult = Mycsimodel.PropMaterial.ChangeName(Name, info.Name)

        Catch ex As Exception
        End Try
        Return CallResult
    End Function
    ''' <summary>
    ''' Same flow as the concrete case, using the ASTM A36 steel template and 7849 kgf/m³.
    ''' </summary>
    Public Function Create_NewMaterial_Steel(ByVal info As Info_PropMaterial) As Integer
        Try
            Dim Name As String = info.Name
            Dim eType As eMatType = eMatType.Steel

            CallResult = Mycsimodel.PropMaterial.GetMaterial(Name, eType, info.color, info.Notes, info.GUID)
            If 0 = CallResult Then
                Return CallResult
            End If

            CallResult = Mycsimodel.PropMaterial.AddQuick(Name, eMatType.Steel, eMatTypeSteel.ASTM_A36, eMatTypeConcrete.FC4000NormalWeight, eMatTypeAluminum.AA6061_T6, CType(2, eMatTypeColdFormed), eMatTypeRebar.ASTM_A615Gr60, eMatTypeTendon.ASTM_A416Gr270, "")
            Dim W As Double = 0.0
            Dim M As Double = 0.0
            Mycsimodel.SetPresentUnits(eUnits.kgf_m_C)
            CallResult = Mycsimodel.PropMaterial.GetWeightAndMass(Name, W, M, 0.0)
            CallResult = Mycsimodel.PropMaterial.SetWeightAndMass(Name, 1, 7849, 0.0)
            Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)

            CallResult = Mycsimodel.PropMaterial.ChangeName(Name, info.Name)
        Catch ex As Exception

        End Try
        Return CallResult
    End Function
    ''' <summary>
    ''' Same as the steel case except that the template is A992 Fy50. Here the rename runs before
    ''' the units are restored to kgf-mm.
    ''' </summary>
    Public Function Create_NewMaterial_Rebar(ByVal info As Info_PropMaterial) As Integer
        Try
            Dim Name As String = info.Name
            Dim eType As eMatType = eMatType.Steel

            CallResult = Mycsimodel.PropMaterial.GetMaterial(Name, eType, info.color, info.Notes, info.GUID)
            If 0 = CallResult Then
                Return CallResult
            End If

            CallResult = Mycsimodel.PropMaterial.AddQuick(Name, eMatType.Steel, eMatTypeSteel.ASTM_A992_Fy50, eMatTypeConcrete.FC4000NormalWeight, eMatTypeAluminum.AA6061_T6, CType(2, eMatTypeColdFormed), eMatTypeRebar.ASTM_A615Gr60, eMatTypeTendon.ASTM_A416Gr270, "")
            Dim W As Double = 0.0
            Dim M As Double = 0.0
            Mycsimodel.SetPresentUnits(eUnits.kgf_m_C)
            CallResult = Mycsimodel.PropMaterial.GetWeightAndMass(Name, W, M, 0.0)
            CallResult = Mycsimodel.PropMaterial.SetWeightAndMass(Name, 1, 7849, 0.0)

            CallResult = Mycsimodel.PropMaterial.ChangeName(Name, info.Name)
            Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)
        Catch ex As Exception
        End Try
        Return CallResult
    End Function
    ''' <summary>
    ''' Creates a NoDesign-type material with 2500 kgf/m³. The eType given to GetMaterial is only an
    ''' output slot and does not affect the existence check.
    ''' </summary>
    Public Function Create_NewMaterial_NODESIGN(ByVal info As Info_PropMaterial) As Integer
        Try
            Dim Name As String = info.Name
            Dim eType As eMatType = eMatType.Steel

            CallResult = Mycsimodel.PropMaterial.GetMaterial(Name, eType, info.color, info.Notes, info.GUID)
            If 0 = CallResult Then
                Return CallResult
            End If
            CallResult = Mycsimodel.PropMaterial.AddQuick(Name, eMatType.NoDesign, eMatTypeSteel.ASTM_A992_Fy50, eMatTypeConcrete.FC4000NormalWeight, eMatTypeAluminum.AA6061_T6, CType(2, eMatTypeColdFormed), eMatTypeRebar.ASTM_A615Gr60, eMatTypeTendon.ASTM_A416Gr270, "")
            Dim W As Double = 0.0
            Dim M As Double = 0.0
            Mycsimodel.SetPresentUnits(eUnits.kgf_m_C)
            CallResult = Mycsimodel.PropMaterial.GetWeightAndMass(Name, W, M, 0.0)
            CallResult = Mycsimodel.PropMaterial.SetWeightAndMass(Name, 1, 2500, 0.0)

            CallResult = Mycsimodel.PropMaterial.ChangeName(Name, info.Name)
            Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)
        Catch ex As Exception
        End Try
        Return CallResult
    End Function
#End Region

#Region "CreateProfiles"
    ''' <summary>
    ''' create in CSi All Materials used by Tekla
    ''' </summary>
    Public Sub CreateMaterials(ByVal TeklaReader As CRead_Tekla2019, Label1 As Label)
        Try
            ' The reader's material dictionary drives creation; its keys are ignored.
            Dim Dic_mats = TeklaReader.Get_SordOfTeklaMats
            Label1.Text = "Creating Materials en CSi DB"
            For Each m As MaterialItem In Dic_mats.Values
                ' Concrete and steel have their own routines. The raw enum values 5 and 6 both go
                ' to the rebar routine, and anything else becomes a NoDesign material.
                Select Case m.Type
                    Case MaterialItem.MaterialItemTypeEnum.MATERIAL_CONCRETE
                        Create_NewMaterial_Concrete(New Info_PropMaterial With {.Name = m.MaterialName, .Weight = m.ProfileDensity})
                    Case MaterialItem.MaterialItemTypeEnum.MATERIAL_STEEL
                        Create_NewMaterial_Steel(New Info_PropMaterial With {.Name = m.MaterialName, .Weight = m.ProfileDensity})
                    Case CType(5, MaterialItem.MaterialItemTypeEnum)
                        Create_NewMaterial_Rebar(New Info_PropMaterial With {.Name = m.MaterialName, .Weight = m.ProfileDensity})
                    Case CType(6, MaterialItem.MaterialItemTypeEnum)
                        Create_NewMaterial_Rebar(New Info_PropMaterial With {.Name = m.MaterialName, .Weight = m.ProfileDensity})
                    Case Else
                        Create_NewMaterial_NODESIGN(New Info_PropMaterial With {.Name = m.MaterialName, .Weight = m.ProfileDensity})
                End Select

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' create in CSi All Profiles used by Tekla
    ''' </summary>
    Public Sub CreateProfilesFromBeamsAndPolyBeams(ByVal teklareader As CRead_Tekla2019, Label1 As Label)
        Try
            'get list of profiles used in the model
            Dim listOFinfo_porperty As List(Of Info_PropFrame) = teklareader.GetListINFO_PROFILES_USED
            ' An empty profile list only updates the label; otherwise the list and the shared
            ' model go to Create_profiles.
            If listOFinfo_porperty.Count > 0 Then
                Label1.Text = "Creating Prop Frames en CSi DB"
                Create_profiles(Model, listOFinfo_porperty)
            Else
                Label1.Text = "There Isn't Any Beam and/or PolyBeam"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' create in CSi All Profiles used by Tekla Areas
    ''' </summary>
    Public Sub CreateDataBasePropAreas(ByVal teklaReader As CRead_Tekla2019, Label1 As Label)

        ' Unlike the neighbouring methods there is no Try here, so reader or creation errors reach
        ' the caller.
        Dim listOFinfo_porperty As List(Of Info_PropArea) = teklaReader.GetListINFO_PROFILES_USED_AREAS
        If listOFinfo_porperty.Count > 0 Then
            Label1.Text = "Creating Prop Areas en CSi DB"
            Create_profilesAREA(Model, listOFinfo_porperty)
        Else
            Label1.Text = "There Isn't Any Plate and/or Slab"
        End If
    End Sub
#End Region

#Region "Draw Objects in CSiBridge"
    ''' <summary>
    ''' Draw Frame Objects in CSiBridge ModelSpace
    ''' </summary>
    Public Function Draw_Frames_InCSiModelSpace(ByVal ListOf_infoFrame As List(Of Info_FrameObject), myProgessBar As ProgressBar, ByVal myLabelCounter As Label) As Integer
        ' Adds each frame between its two points and then sets its local-axis angle and insertion
        ' point (cardinal point, mirror, stiffness transform, offsets in Global). It returns the
        ' last API code, or -1 after an exception.
        Try
            Dim allbeamsSTRU As List(Of BIMLINK.InfoSTRU.Info_FrameObject) = ListOf_infoFrame

            ' Coordinates and offsets are read in kgf-mm; later methods that set no units inherit
            ' this setting.
            Mycsimodel.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            Dim total As Integer = allbeamsSTRU.Count
            Dim count As Integer = 0
            myProgessBar.Maximum = total
            myProgessBar.Step = 1
            myProgessBar.Value = 0
            myLabelCounter.Text = String.Format("{0}/{1}", count, total)
            ' Create Beam Elements in CSiBridge
            Dim IsNotInsertionPoint As Boolean = False
            For Each infoSTRU As Info_FrameObject In allbeamsSTRU
                Dim Point1_INFO As Info_Point = infoSTRU.P1_
                Dim Point2_INFO As Info_Point = infoSTRU.P2_
                Dim name As String = infoSTRU.Name
                Dim sprop As String = infoSTRU.PropFrame
                ' The empty user-name argument lets the program assign the name, which comes back
                ' in name and is the name the following calls address.
                mycallresult_int = Mycsimodel.FrameObj.AddByCoord(Point1_INFO.X, Point1_INFO.Y, Point1_INFO.Z, Point2_INFO.X, Point2_INFO.Y, Point2_INFO.Z, name, sprop, "", "Global")

                ' A failed add is skipped silently, so the counter and progress bar count only
                ' frames that were created.
                If mycallresult_int = 0 Then
                    mycallresult_int = Mycsimodel.FrameObj.SetLocalAxes(name, infoSTRU.LocalAxes.Angle, eItemType.Objects)
                    mycallresult_int = Mycsimodel.FrameObj.SetInsertionPoint(name, infoSTRU.InsertionPoint.CardPointDBL, infoSTRU.InsertionPoint.Mirror2, infoSTRU.InsertionPoint.StiffTransform, infoSTRU.InsertionPoint.Off_1, infoSTRU.InsertionPoint.Off_2, "Global", eItemType.Objects)
                    count += 1
                    myProgessBar.Value = count
                    myLabelCounter.Text = String.Format("{0}/{1}", count, total)
                End If
            Next

            ' The return value holds the insertion-point result for the last created frame, or the
            ' failed add for a final failed frame. For an empty list, the field keeps its previous
            ' value.
            RefreshView()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            mycallresult_int = -1
        End Try
        Return mycallresult_int
    End Function
    ''' <summary>
    ''' Draw areas Objects in CSiBridge ModelSpace
    ''' </summary>
    Public Function Draw_Areas_InCSiModelSpace(ByVal info As List(Of Info_AreaFloor), myProgessBar As ProgressBar, ByVal myLabelCounter As Label) As Integer
        ' Returns -1 for an empty list; otherwise it returns the result of the last add attempt,
        ' whether earlier ones succeeded or not.
        Dim myresult As Integer = -1
        Dim total As Integer = info.Count
        Dim count As Integer = 0
        myProgessBar.Maximum = total
        myProgessBar.Step = 1
        myProgessBar.Value = 0
        myLabelCounter.Text = String.Format("{0}/{1}", count, total)
        For Each infoarea As Info_AreaFloor In info
            infoarea.Section = infoarea.Name
            ' The area property name is built from the thickness; for example, 200 gives
            ' "TS_200_mm". It must match an existing area property.
            Dim sprop As String = String.Format("TS_{0}_mm", infoarea.SectionProperty.thickness)
            ' Uses the present units left by earlier calls, because this method sets none itself.
            mycallresult_int = Mycsimodel.AreaObj.AddByCoord(infoarea.Numberofpoints, infoarea.X, infoarea.Y, infoarea.Z, infoarea.Name, sprop)
            myresult = mycallresult_int
            If mycallresult_int = 0 Then
                count += 1
                myProgessBar.Value += 1
                myLabelCounter.Text = String.Format("{0}/{1}", count, total)
            End If
        Next
        RefreshView()
        Return myresult
    End Function

#End Region

#End Region

End Class
End Namespace
