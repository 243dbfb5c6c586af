' Pushes structural data from a model reader into an open SAP2000 model, always through the
' cSapModel stored at construction. It creates materials, frame and area section databases, grid
' coordinate systems, and frame and area objects. The two Draw methods that take a progress bar
' add one object per list item by coordinates, advance the bar and counter label only for
' successful adds, and refresh the view once at the end. Grid creation first defines the
' coordinate system, then rewrites the "Coordinate Systems" and "Grid Lines" database tables as
' delimited text, and finally saves the file and applies the staged edits. Most API return codes
' go into CallResult or the inherited mycallresult_int, so each method reports only the last code
' it stored.
#Region "Imports"

Imports System.Windows.Forms
Imports SAP2000v1
Imports BIMLINKvY.BIMLINK.Import
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports Tekla.Structures.Catalogs

#End Region

Namespace BIMLINK.Export
    Partial Public NotInheritable Class CWrite_CSiSAP2000
        Inherits BMLINK.CBimLink
        ''' <summary>
        ''' Set once by the constructor; Getmodel, Model and every API call in this class use this
        ''' same instance.
        ''' </summary>
        Public ReadOnly Property Mycsimodel As cSapModel
        Public Function Getmodel() As cSapModel

            Return Mycsimodel

        End Function
        ''' <summary>
        ''' Stores the API model and keeps the status label in the inherited LabelInfoWork.
        ''' </summary>
        Public Sub New(ByVal linkedVar As cSapModel, ByVal label1 As Windows.Forms.Label)
            Mycsimodel = linkedVar
            Me.LabelInfoWork = label1
        End Sub

        'Redirect the API Model
        Public ReadOnly Property Model As cSapModel
            Get
                ' Returns the same instance as Getmodel, so the two accessors are interchangeable.
                Return Mycsimodel
            End Get
        End Property

        ''' <summary>
        ''' Passes back the API's return code unchanged; the Draw methods call it once after their
        ''' loops rather than per object.
        ''' </summary>
        Public Function RefreshView() As Integer

            Return Mycsimodel.View.RefreshView()

        End Function
        ''' <summary>
        ''' Draw the Frames in CSi Model WorkSpace
        ''' </summary>
        ''' <param name="ListOf_infoFrame"></param>
        ''' <returns></returns>
        Public Function Draw_Frames_InCSiModelSpace(ByVal ListOf_infoFrame As List(Of Info_FrameObject), ByVal myProgessBar As Windows.Forms.ProgressBar, ByVal myLabelCounter As Windows.Forms.Label) As Integer
            ' Any exception, such as one from a null list or progress bar, is shown in full in a
            ' message box and makes the method return -1.
            Try
                ' Frame end points and insertion offsets below are interpreted in kgf/mm/°C units,
                ' so coordinates are taken as millimetres.
                Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)

                Dim Count As Integer = ListOf_infoFrame.Count
                Dim ii As Integer = 0
                ' The bar's maximum is the item count, so it reaches full only if every add
                ' succeeds; with an empty list the maximum is 0 and the loop body never runs.
                myProgessBar.Maximum = Count
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = String.Format("{0}/{1}", ii, Count)

                Dim errorDisplayed As Boolean = False

                For Each frame In ListOf_infoFrame

                    Dim X1 = frame.P1_.X
                    Dim Y1 = frame.P1_.Y
                    Dim Z1 = frame.P1_.Z

                    Dim X2 = frame.P2_.X
                    Dim Y2 = frame.P2_.Y
                    Dim Z2 = frame.P2_.Z

                    Dim Name As String = frame.Name
                    Dim SectionName As String = frame.PropFrame
                    ' A zero return code means the frame exists under Name; only then are its
                    ' local axis angle and insertion point set, because both calls address the
                    ' frame by that name.
                    mycallresult_int = Mycsimodel.FrameObj.AddByCoord(X1, Y1, Z1, X2, Y2, Z2, Name, SectionName, UserName:="", CSys:="Global")

                    If mycallresult_int = 0 Then
                        'Setting Local Axis
                        mycallresult_int = Mycsimodel.FrameObj.SetLocalAxes(Name, frame.LocalAxes.Angle)

                        ' Overwrites the code from SetLocalAxes, so a failed axis rotation does
                        ' not show in the returned result.
                        mycallresult_int = Mycsimodel.FrameObj.SetInsertionPoint(Name, frame.InsertionPoint.CardPointDBL, frame.InsertionPoint.Mirror2, frame.InsertionPoint.StiffTransform, frame.InsertionPoint.Off_1, frame.InsertionPoint.Off_2)

                        ' Counts successful adds only: with 10 frames of which 2 are rejected by
                        ' AddByCoord, the bar and label stop at 8/10.
                        ii = ii + 1
                        myProgessBar.Value = ii
                        myLabelCounter.Text = String.Format("{0}/{1}", ii, Count)
                    End If

                Next
                RefreshView()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                mycallresult_int = -1
            End Try

            ' Returns the last code stored in the inherited mycallresult_int: the last frame's
            ' SetInsertionPoint code if its add succeeded, otherwise its AddByCoord code; with an
            ' empty list it is whatever the field already held.
            Return (mycallresult_int)
        End Function

        ''' <summary>
        ''' Adds one area object per entry from its vertex arrays and a thickness-based section
        ''' name; it has no exception handler and sets no units, so it works in whatever units the
        ''' model currently has and lets failures reach the caller.
        ''' </summary>
        Public Function Draw_Areas_InCSiModelSpace(info As List(Of Info_AreaFloor), ByVal myProgessBar As Windows.Forms.ProgressBar, ByVal myLabelCounter As Windows.Forms.Label) As Integer
            ' Stays -1 only for an empty list; otherwise it ends as the AddByCoord code of the
            ' last area.
            Dim mycallresult As Integer = -1
            Dim Count As Integer = info.Count
            Dim ii As Integer = 0
            myProgessBar.Maximum = Count
            myProgessBar.Step = 1
            myProgessBar.Value = 0
            myLabelCounter.Text = String.Format("{0}/{1}", ii, Count)
            For Each area In info
                ' Each area's Section is set to its own Name, while the section actually passed to
                ' the API is the thickness-based name built next.
                area.Section = area.Name
                ' For a thickness of 200 the section name becomes "TS_200_mm"; String.Format uses
                ' the current culture, so a fractional thickness may be written with a comma as
                ' decimal separator.
                Dim Sect As String = String.Format("TS_{0}_mm", area.SectionProperty.thickness) 'Informacion en mm
                mycallresult_int = Mycsimodel.AreaObj.AddByCoord(area.Numberofpoints, area.X, area.Y, area.Z, area.Name, Sect, UserName:="", CSys:="Global")
                mycallresult = mycallresult_int
                If mycallresult_int = 0 Then
                    ii = ii + 1
                    ' Incrementing the bar gives the same value as assigning ii, since both start
                    ' at 0 and rise together only on success.
                    myProgessBar.Value += 1
                    myLabelCounter.Text = String.Format("{0}/{1}", ii, Count)
                End If
            Next
            RefreshView()
            Return mycallresult
        End Function
        ''' <summary>
        ''' Draw Floors Area into CSi Model(experimental)
        ''' </summary>
        ''' <param name="info"></param>
        ''' <returns></returns>
        Public Function Draw_Floor_IN_CSI_MODEL_SPACE(info As List(Of Info_AreaFloor)) As Integer
            ' Same adding steps as Draw_Areas without progress reporting; the result is the code
            ' of the last GetGUID call, or -1 for an empty list.
            Dim mycallresult As Integer = -1
            For Each area In info
                area.Section = area.Name
                Dim Sect As String = String.Format("TS_{0}_mm", area.SectionProperty.thickness) 'Informacion en mm
                mycallresult_int = Mycsimodel.AreaObj.AddByCoord(area.Numberofpoints, area.X, area.Y, area.Z, area.Name, Sect, UserName:="", CSys:="Global")
                ' The GUID argument is by reference, so the value the API returns is copied back
                ' into the area's GUID property; this call's code replaces the AddByCoord code.
                mycallresult_int = Mycsimodel.AreaObj.GetGUID(area.Name, area.GUID)
                mycallresult = mycallresult_int
            Next
            Mycsimodel.View.RefreshView()
            Return mycallresult
        End Function

#Region "PropMaterial"
        ''' <summary>
        ''' Shared by the material, grid and table methods; each API call overwrites it, so after a
        ''' method returns it holds the code of that method's last completed call.
        ''' </summary>
        Public Property CallResult As Integer

        ''' <summary>
        ''' Verify if exist the proper Material in CSi DataBase and create a new Material otherwise 
        ''' </summary>
        ''' <param name="info"></param>
        ''' <returns></returns>
        Public Function Create_NewMaterial_Concrete(info As Info_PropMaterial) As Integer
            ' Returns 0 when the material already exists, otherwise the ChangeName code; an
            ' exception is swallowed and whatever CallResult already held, possibly from an
            ' earlier call, is returned.
            Try
                Dim matname As String = info.Name
                Dim mattype = SAP2000v1.eMatType.Concrete
                'We cant name a New Material and assign Weight and Another Properties simultanuelsy, we need to test if Mat Exist previousy and then Create it or Change the WEight
                CallResult = Mycsimodel.PropMaterial.GetMaterial(info.Name, mattype, info.color, info.Notes, info.GUID)
                If Equals(0, CallResult) Then
                    'Exist
                Else
                    ' AddQuick takes the name by reference and writes back the name the program
                    ' assigned, so matname can differ from info.Name afterwards; ChangeName then
                    ' renames that material to the requested name.
                    CallResult = Mycsimodel.PropMaterial.AddQuick(matname, SAP2000v1.eMatType.Concrete)
                    Dim val1 As Double = 0
                    Dim val2 As Double = 0
                    CallResult = Mycsimodel.PropMaterial.ChangeName(matname, info.Name)
                End If
            Catch ex As Exception
            End Try
            Return CallResult
        End Function
        ''' <summary>
        ''' Verify if exist the proper Material in CSi DataBase and create a new Material otherwise 
        ''' </summary>
        ''' <param name="info"></param>
        ''' <returns></returns>
        Public Function Create_NewMaterial_Steel(info As Info_PropMaterial) As Integer
            ' Same existence test, quick add and rename as the concrete method, using the steel
            ' material type.
            Try
                Dim matname As String = info.Name
                Dim mattype = SAP2000v1.eMatType.Steel
                'We cant name a New Material and assign Weight and Another Properties simultanuelsy, we need to test if Mat Exist previousy and then Create it or Change the WEight
                CallResult = Mycsimodel.PropMaterial.GetMaterial(info.Name, mattype, info.color, info.Notes, info.GUID)
                If Equals(0, CallResult) Then
                    'Exist
                Else
                    CallResult = Mycsimodel.PropMaterial.AddQuick(matname, SAP2000v1.eMatType.Steel)
                    Dim val1 As Double = 0
                    Dim val2 As Double = 0
                    CallResult = Mycsimodel.PropMaterial.ChangeName(matname, info.Name)
                End If
            Catch ex As Exception
            End Try
            Return CallResult
        End Function
        ''' <summary>
        ''' Verify if exist the proper NoDesign in CSi DataBase and create a new Material otherwise 
        ''' </summary>
        ''' <param name="info"></param>
        ''' <returns></returns>
        Public Function Create_NewMaterial_NODESIGN(info As Info_PropMaterial) As Integer
            ' Runs the existence lookup with the steel type, as the steel method does, but adds a
            ' missing material with the NoDesign type.
            Try
                Dim matname As String = info.Name
                Dim mattype = SAP2000v1.eMatType.Steel
                'We cant name a New Material and assign Weight and Another Properties simultanuelsy, we need to test if Mat Exist previousy and then Create it or Change the WEight
                CallResult = Mycsimodel.PropMaterial.GetMaterial(info.Name, mattype, info.color, info.Notes, info.GUID)
                If Equals(0, CallResult) Then
                    'Exist
                Else
                    CallResult = Mycsimodel.PropMaterial.AddQuick(matname, SAP2000v1.eMatType.NoDesign)
                    Dim val1 As Double = 0
                    Dim val2 As Double = 0
                    ' Units are switched to kgf/m/°C for the rename and then reset to kgf/mm/°C,
                    ' the units the frame and grid methods also set; the unit calls' return codes
                    ' land in currentunitcsi and are not checked.
                    Dim currentunitcsi As Integer = Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_m_C)
                    CallResult = Mycsimodel.PropMaterial.ChangeName(matname, info.Name)
                    currentunitcsi = Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
                End If
            Catch ex As Exception
            End Try
            Return CallResult
        End Function

        ''' <summary>
        ''' Builds one Info_PropMaterial per reader material, carrying only name and density, and
        ''' dispatches it by type: concrete and steel to their own methods, every other type to the
        ''' NoDesign method. Iteration follows the sorted dictionary's key order. Return codes of
        ''' the create methods are ignored; an exception is shown and stops the remaining materials.
        ''' </summary>
        Public Sub CreateMaterials(ByVal TeklaReader As CRead_Tekla2019, ByVal Label1 As Windows.Forms.Label)
            Try
                Dim materialslist As SortedDictionary(Of String, MaterialItem) = TeklaReader.Get_SordOfTeklaMats()
                Label1.Text = "Creating Materials en CSi DB"
                For Each mat In materialslist.Values()
                    Select Case mat.Type
                        Case MaterialItem.MaterialItemTypeEnum.MATERIAL_CONCRETE
                            Create_NewMaterial_Concrete(New Info_PropMaterial With {.Name = mat.MaterialName, .Weight = mat.ProfileDensity})
                        Case MaterialItem.MaterialItemTypeEnum.MATERIAL_STEEL
                            Create_NewMaterial_Steel(New Info_PropMaterial With {.Name = mat.MaterialName, .Weight = mat.ProfileDensity})
                        Case Else
                            Create_NewMaterial_NODESIGN(New Info_PropMaterial With {.Name = mat.MaterialName, .Weight = mat.ProfileDensity})
                    End Select
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
#End Region

#Region "FrameSection"
        ''' <summary>
        ''' Hands the section list to Create_profiles only when it is non-empty; otherwise the label
        ''' reports that no beams exist, and exceptions are shown in a message box.
        ''' </summary>
        Public Sub CreateProfilesFromBeamsAndPolyBeams(ByVal teklareader As CRead_Tekla2019, ByVal Label1 As Windows.Forms.Label)
            Try
                Dim infoprofilsused As List(Of Info_PropFrame) = teklareader.GetListINFO_PROFILES_USED()
                If infoprofilsused.Count > 0 Then
                    Label1.Text = "Creating Prop Frames en CSi DB"
                    Create_profiles(Model, infoprofilsused)
                Else
                    Label1.Text = "There Isn't Any Beam and/or PolyBeam"
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Area counterpart of the frame-section method, but without an exception handler, so a
        ''' failure propagates to the caller.
        ''' </summary>
        Public Sub CreateDataBasePropAreas(ByVal teklaReader As CRead_Tekla2019, ByVal Label1 As Windows.Forms.Label)
            Dim infoprofilsused As List(Of Info_PropArea) = teklaReader.GetListINFO_PROFILES_USED_AREAS()
            If infoprofilsused.Count > 0 Then
                Label1.Text = "Creating Prop Areas en CSi DB"
                Create_profilesAREA(Model, infoprofilsused)
            Else
                Label1.Text = "There Isn't Any Plate and/or Slab"
            End If
        End Sub
#End Region

#Region "Grid CoordSys"
        ''' <summary>
        ''' Returns True once every grid from the reader has been created and False on any
        ''' exception; creation stops at the first exception, leaving earlier grids in the model.
        ''' </summary>
        Public Function CreateSystemGrid(ByVal TeklaReader As CRead_Tekla2019, ByVal Label1 As Windows.Forms.Label) As Boolean
            Dim res As Boolean = False
            Try
                ' Units are set to kgf/mm/°C before the grids are written, so origins and
                ' ordinates are taken as millimetres.
                Me.CallResult = Getmodel.SetPresentUnits(eUnits.kgf_mm_C)
                Dim SystemGridlist As List(Of sInfo_GridRectangular) = TeklaReader.Get_LOFInfo_RectangularGrid()

                For Each coordsysgrid In SystemGridlist
                    Dim a = Getmodel.CoordSys
                    Dim C = a.Count()
                    ' The stored name is used as a format string: "GRID{0}" with two coordinate
                    ' systems already present becomes "GRID3", Count being read again for each
                    ' grid; a name without {0} is left unchanged.
                    coordsysgrid.Name = String.Format(coordsysgrid.Name, C + 1)
                    Label1.Text = "Creating CoordSys in Sap2000"
                    'Se Crea la Grilla
                    CreateGridSAP2000(Getmodel, coordsysgrid.Name, coordsysgrid.Xo, coordsysgrid.Yo, coordsysgrid.Zo, 0, 0, 0, False, coordsysgrid.GridLineIDX, coordsysgrid.OrdinateX, coordsysgrid.GridLineIDY, coordsysgrid.OrdinateY, coordsysgrid.GridLineIDZ, coordsysgrid.OrdinateZ)
                Next
                res = True


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return res
        End Function
        ''' <summary>
        ''' Creates the coordinate system, appends one row per GridTypes entry to the "Grid Lines"
        ''' table and applies the edits; the five arrays are indexed in parallel, so each must be at
        ''' least as long as GridTypes.
        ''' </summary>
        Public Sub CreateGridSAP2000(ByVal Model As cSapModel, ByVal name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal RZ As Double, ByVal RY As Double, ByVal RX As Double, ByVal IsCilindrical As Boolean, ByVal GridTypes As String(), ByVal Ids As String(), ByVal values As Double(), ByVal BubbleLocs As String(), ByVal Visibles As String())

            'Create Grid System
            CreateGridSystemSAP2000(Model, name, X, Y, Z, RZ, RY, RX, IsCilindrical)

            Dim TableKey As Integer
            Dim TableVersion As Integer
            Dim TableData As String = String.Empty
            Dim FieldsKeysIncluded As String()
            Dim NumberRecords As Integer
            Dim TableString As String
            Dim FieldsList As String()
            'get table for editing
            Me.CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Lines", "", TableKey, TableData, ",")

            ' When the table comes back empty a header row is written first; its column order must
            ' match the row builder, which writes fields by position.
            If TableData = "" Then
                TableData = "CoordSys,AxisDir,GridID,XRYZCoord,TAngle,LineType,LineColor,Visible,BubbleLoc,AllVisible,BubbleSize" & vbNewLine
            End If

            TableData = CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)


            'set modified Joint Loads Concentrated - Force, table back to the model
            Me.CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Lines", TableKey, TableData, ",")

            'Aply Edited  Tables in our database and load the data model
            ApplyEditionTables(Model)

        End Sub
        ''' <summary>
        ''' Overload used by CreateSystemGrid: takes the three axis directions separately and lets
        ''' CreateGridLinesSAP2000 choose axis letters, bubble positions and visibility before the
        ''' same table round trip.
        ''' </summary>
        Public Sub CreateGridSAP2000(ByVal Model As cSapModel, ByVal name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal RZ As Double, ByVal RY As Double, ByVal RX As Double, ByVal IsCilindrical As Boolean, ByVal Grid1Ids As String(), ByVal Grid1values As Double(), ByVal Grid2Ids As String(), ByVal Grid2values As Double(), ByVal Grid3Ids As String(), ByVal Grid3values As Double())

            'Create Grid System
            CreateGridSystemSAP2000(Model, name, X, Y, Z, RZ, RY, RX, IsCilindrical)


            Dim TableKey As Integer
            Dim TableVersion As Integer
            Dim TableData As String = String.Empty
            Dim FieldsKeysIncluded As String()
            Dim NumberRecords As Integer
            Dim TableString As String
            Dim FieldsList As String()
            'get table for editing
            Me.CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Lines", "", TableKey, TableData, ",")
            If TableData = "" Then
                TableData = "CoordSys,AxisDir,GridID,XRYZCoord,TAngle,LineType,LineColor,Visible,BubbleLoc,AllVisible,BubbleSize" & vbNewLine
            End If

            TableData = CreateGridLinesSAP2000(Model, TableData, name, IsCilindrical, Grid1Ids, Grid1values, Grid2Ids, Grid2values, Grid3Ids, Grid3values)


            'set modified Joint Loads Concentrated - Force, table back to the model
            Me.CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Lines", TableKey, TableData, ",")

            'Aply Edited  Tables in our database and load the data model
            ApplyEditionTables(Model)
        End Sub
        ''' <summary>
        ''' Only defines the coordinate system and applies the staged edit, adding no grid lines.
        ''' </summary>
        Public Sub CreateGridSAP2000(ByVal Model As cSapModel, ByVal name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal RZ As Double, ByVal RY As Double, ByVal RX As Double, ByVal IsCilindrical As Boolean)

            'Create Grid System
            CreateGridSystemSAP2000(Model, name, X, Y, Z, RZ, RY, RX, IsCilindrical)
            'Aply Edited  Tables in our database and load the data model
            ApplyEditionTables(Model)
        End Sub
        ''' <summary>
        ''' Registers the system with SetCoordSys, then sets its Type column in the "Coordinate
        ''' Systems" table to Cylindrical or Cartesian; the table is only staged here, and callers
        ''' apply it through ApplyEditionTables.
        ''' </summary>
        Public Sub CreateGridSystemSAP2000(ByVal Model As cSapModel, ByVal name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal RZ As Double, ByVal RY As Double, ByVal RX As Double, ByVal IsCilindrical As Boolean)

            Me.CallResult = Model.CoordSys.SetCoordSys(name, X, Y, Z, RZ, RY, RX)

            '1 Settin Grid
            'Get/Set Coordinate Systems
            Dim TableKey As Integer
            Dim TableVersion As Integer
            Dim TableData As String = String.Empty
            Dim FieldsKeysIncluded As String()
            Dim NumberRecords As Integer
            Dim TableString As String
            Dim FieldsList As String()


            'cancel table for editing
            Me.CallResult = Model.DatabaseTables.CancelTableEditing

            ' The table is fetched with "~" as separator, and ChangeNameTableString must be given
            ' the same separator to locate the columns.
            Me.CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Coordinate Systems", "", TableKey, TableData, "~")

            If IsCilindrical Then
                TableData = ChangeNameTableString(TableData, "Name", name, "Type", "Cylindrical", "~")
            Else
                TableData = ChangeNameTableString(TableData, "Name", name, "Type", "Cartesian", "~")

            End If
            'set modified Joint Loads Concentrated - Force, table back to the model
            Me.CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Coordinate Systems", TableKey, TableData, "~")

        End Sub
        Public Function CreateGridLinesSAP2000(ByVal Model As cSapModel, ByVal TableData As String, ByVal name As String, ByVal IsCilindrical As Boolean, ByVal Grid1Ids As String(), ByVal Grid1values As Double(), ByVal Grid2Ids As String(), ByVal Grid2values As Double(), ByVal Grid3Ids As String(), ByVal Grid3values As Double()) As String

            ' N is the last index of the combined arrays: 3 X, 2 Y and 4 Z ids give N = 8 and
            ' arrays of 9 entries; each values array must be at least as long as its id array.
            Dim N = ((Grid1Ids.Length + Grid2Ids.Length + Grid3Ids.Length) - 1)
            Dim GridTypes(N) As String

            Dim Ids(N) As String
            Dim values(N) As Double
            Dim BubbleLocs(N) As String
            Dim Visibles(N) As String

            Dim i As Integer = 0
            ' The first direction is R for cylindrical systems and X otherwise; i carries on
            ' across all three loops, so the directions are stored back to back.
            For j = 0 To Grid1Ids.Length - 1
                If IsCilindrical Then
                    GridTypes(i) = "R"
                Else
                    GridTypes(i) = "X"
                End If
                Ids(i) = Grid1Ids(j)
                values(i) = Grid1values(j)
                BubbleLocs(i) = "End"
                Visibles(i) = "Yes"
                i = i + 1
            Next

            ' Second direction: T with end bubbles for cylindrical systems, Y with start bubbles
            ' for Cartesian ones.
            For j = 0 To Grid2Ids.Length - 1
                If IsCilindrical Then
                    GridTypes(i) = "T"
                    BubbleLocs(i) = "End"
                Else
                    GridTypes(i) = "Y"
                    BubbleLocs(i) = "Start"
                End If

                Ids(i) = Grid2Ids(j)
                values(i) = Grid2values(j)
                Visibles(i) = "Yes"
                i = i + 1
            Next

            ' The third direction is Z in both system types.
            For j = 0 To Grid3Ids.Length - 1
                GridTypes(i) = "Z"
                BubbleLocs(i) = "End"
                Ids(i) = Grid3Ids(j)
                values(i) = Grid3values(j)
                Visibles(i) = "Yes"
                i = i + 1
            Next

            Return (CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles))

        End Function
        ''' <summary>
        ''' Fills defaults: every line visible, Y lines bubbled at Start and all others at End,
        ''' matching the Cartesian choices of the overload above.
        ''' </summary>
        Public Function CreateGridLinesSAP2000(ByVal Model As cSapModel, ByVal TableData As String, ByVal name As String, ByVal GridTypes As String(), ByVal Ids As String(), ByVal values As Double()) As String
            Dim Visibles(GridTypes.Length - 1) As String
            Dim BubbleLocs(GridTypes.Length - 1) As String
            For i = 0 To Visibles.Length - 1
                Visibles(i) = "Yes"
                If GridTypes(i) = "Y" Then
                    BubbleLocs(i) = "Start"
                Else
                    BubbleLocs(i) = "End"
                End If
            Next
            Return (CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles))
        End Function
        ''' <summary>
        ''' Fills only visibility, all Yes, and keeps the bubble locations given.
        ''' </summary>
        Public Function CreateGridLinesSAP2000(ByVal Model As cSapModel, ByVal TableData As String, ByVal name As String, ByVal GridTypes As String(), ByVal Ids As String(), ByVal values As Double(), ByVal BubbleLocs As String()) As String
            Dim Visibles(GridTypes.Length - 1) As String
            For i = 0 To Visibles.Length - 1
                Visibles(i) = "Yes"
            Next
            Return (CreateGridLinesSAP2000(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles))
        End Function
        ''' <summary>
        ''' Appends one comma-separated row per grid line to TableString and returns it; nothing is
        ''' sent to the model here, and Model is not used.
        ''' </summary>
        Public Function CreateGridLinesSAP2000(ByVal Model As cSapModel, ByVal TableString As String, ByVal name As String, ByVal GridTypes As String(), ByVal Ids As String(), ByVal values As Double(), ByVal BubbleLocs As String(), ByVal Visibles As String()) As String

            For i = 0 To GridTypes.Length - 1
                ' Rows follow the header's column order: a T line carries its value in TAngle with
                ' XRYZCoord empty, any other line in XRYZCoord. X line A at 0 in grid G as the
                ' first row gives "G,X,A,0,,Primary,Gray8Dark,Yes,End,Yes, 1.25", and later rows
                ' end with two empty fields. Invariant culture keeps a dot as decimal separator.
                TableString = TableString &
                    name & "," &
                    GridTypes(i) & "," &
                    Ids(i) & "," &
                    If(GridTypes(i) = "T", "," & values(i).ToString(Globalization.CultureInfo.InvariantCulture), values(i).ToString(Globalization.CultureInfo.InvariantCulture) & ",") & "," &
                    "Primary" & "," &
                    "Gray8Dark" & "," &
                    Visibles(i) & "," &
                    BubbleLocs(i) & If(i = 0, ",Yes, 1.25", ",,") &
                    vbNewLine

            Next
            Return (TableString)
        End Function
#End Region
#Region "CSVTables for SAP2000 tables (Future?)"

        ''' <summary>
        ''' Change the Field by Search in a Table Data Given in SAP2000
        ''' </summary>
        ''' <param name="fieldcompare">Field where we search the search term</param>
        ''' <param name="fieldreturn">Field where we place the new Value</param>
        ''' <param name="search">Search Term</param>
        ''' <param name="replacevalue">New Value to be place in the return field</param>
        ''' <param name="split">Character thta we Split the Table Info given</param>
        ''' <remarks>If the Split char is "~"</remarks>
        Public Function ChangeNameTableString(ByVal TableString As String, ByVal fieldcompare As String, ByVal search As String, ByVal fieldreturn As String, ByVal replacevalue As String, ByVal split As String) As String
            ' Locates the compare and target columns in the header record, edits the first record
            ' whose compare field equals search, and returns the rebuilt table; if no record
            ' matches, no Return is reached and the function returns Nothing.
            Dim records = TableString.Split(System.Environment.NewLine)
            Dim editedrecords As String()
            Dim columnIndexToCompare As Integer = -1
            Dim columnIndexForNewValue As Integer = -1

            Dim fields As String() = records(0).Split(split)
            For i = 0 To fields.Length - 1
                ' Matching uses Contains, so any header that contains the field text counts, and
                ' the loop stops as soon as both column indexes are known.
                If fields(i).Contains(fieldcompare) Then
                    columnIndexToCompare = i
                End If
                If fields(i).Contains(fieldreturn) Then
                    columnIndexForNewValue = i
                End If
                If Not columnIndexToCompare = -1 And Not columnIndexForNewValue = -1 Then
                    Exit For
                End If
            Next

            ' The last record is skipped because it follows the final newline. Only the first
            ' record whose compare field equals the search text, line breaks aside, is edited.
            For i = 0 To records.Length - 2
                ' The compare field is trimmed of CR and LF only, so surrounding spaces still
                ' prevent a match.
                Dim a = records(i).Split(split)(columnIndexToCompare)
                If a.Trim(ControlChars.Lf, ControlChars.Cr) = search Then
                    'Primer cambion a
                    records(i) = records(i).Replace(records(i).Split(split)(columnIndexForNewValue), replacevalue)

                    'recreate the table
                    TableString = ""
                    For j = 0 To records.Length - 1
                        ' Records are concatenated with no separator added; any LF left inside a
                        ' record is turned into CR LF.
                        TableString = TableString & (records(j).Replace(vbLf, vbCrLf))
                    Next
                    Return TableString
                End If
            Next
        End Function


#End Region
#Region "ApplyEditionTables To DataBase Model"
        ''' <summary>
        ''' Saves the model file first, then applies every staged table edit with the import log
        ''' requested; the error counts and log are local and discarded, so only the return code in
        ''' CallResult remains.
        ''' </summary>
        Public Sub ApplyEditionTables(ByVal Model As cSapModel)
            Dim errorsAndWarnings As Integer
            Dim numberFatalErrors As Integer
            Dim numberErrors As Integer
            Dim numberWarnings As Integer
            Dim importLog As String = String.Empty
            'All changes need to be saved via file ==> save
            Me.CallResult = Model.File.Save()

            'Apply Edited  Tables in our database and load the data model
            Me.CallResult = Model.DatabaseTables.ApplyEditedTables(True, errorsAndWarnings, numberFatalErrors, numberErrors, numberWarnings, importLog)
        End Sub
#End Region
    End Class
End Namespace
