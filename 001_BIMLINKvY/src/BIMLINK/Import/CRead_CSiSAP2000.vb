' Reads a structural model through the SAP2000 API and turns it into the program's info records:
' grid systems, materials, frame sections with dimension-based profile names, point and frame
' data, and per-type element counts. The constructor fixes the model's present units to kgf, mm
' and °C, so every coordinate and dimension read later comes back in those units. Point
' coordinates are cached in dic_model_Points, and area classification reads corner heights from
' that cache. KeyCODES_LABEL is created by the frame count and extended by the shell count, so
' Count_elements must keep its step order. Section reading dispatches on the API frame property
' type to one family reader per group, in two parallel forms: one returns the name through a ByRef
' string, the _FASTER/_faster form writes it into the Info_PropFrame it is given.
Imports BIMLINKvY.BIMLINK.InfoSTRU

Namespace BIMLINK.Import
    ''' <summary>
    ''' Holds one cSapModel handle for all reads. Members used here but not declared in this class,
    ''' such as LabelInfoWork, KeyCODES_LABEL, the NBase_ counters, mycallresult_int and
    ''' Get_SteelRod, come from the base class or the imported namespace. The frame orientation rule
    ''' itself is MyBase.GetDesignOrientation.
    ''' </summary>
    Public NotInheritable Class CRead_CSiSAP2000
        Inherits BIMLINKvY.BMLINK.BimLinkCSI

        ''' <summary>
        ''' The API model handle that every read in this class goes through; it is set once in the
        ''' constructor and never replaced.
        ''' </summary>
        Public ReadOnly Property Mycsimodel As SAP2000v1.cSapModel
        ''' <summary>
        ''' Return code of the most recent API call routed through it. Each call overwrites it, so
        ''' after a method finishes it reflects only that method's last call, and an earlier failure
        ''' in the same method is no longer visible.
        ''' </summary>
        Public Property CallResult As Integer
        ''' <summary>
        ''' Stores the model handle and the status label, then switches the model's present units to
        ''' kgf, mm and °C. Coordinates, grid ordinates, weights and section dimensions read
        ''' afterwards are in those units, and the 1-unit flatness test in the area orientation
        ''' depends on millimetres.
        ''' </summary>
        Public Sub New(linkedVar As SAP2000v1.cSapModel, ByVal label1 As Windows.Forms.Label)
            MyBase.New()
            Me.Mycsimodel = linkedVar
            LabelInfoWork = label1
            Mycsimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)

        End Sub
        ''' <summary>
        ''' Returns the same handle as Mycsimodel; the material and section list readers use this
        ''' name.
        ''' </summary>
        Public ReadOnly Property Model As SAP2000v1.cSapModel
            Get
                Return Mycsimodel
            End Get
        End Property
        ''' <summary>
        ''' Fills n with the number of coordinate systems and names with their names, and returns
        ''' the API status, where 0 is the success value the rest of this class tests for.
        ''' </summary>
        Public Function GetNameList_Of_Grids(ByRef n As Integer, ByRef names() As String) As Integer
            Return Mycsimodel.CoordSys.GetNameList(n, names)
        End Function
        ''' <summary>
        ''' Passes straight through to the API: NumberItems, ObjectType and ObjectName are filled in
        ''' parallel, one entry per selected object.
        ''' </summary>
        Public Function GetSelected(ByRef NumberItems As Integer, ByRef ObjectType() As Integer, ByRef ObjectName() As String) As Integer
            Return Mycsimodel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        End Function
        Public Function GetAllSelected() As Integer
            Return Mycsimodel.SelectObj.All(False)
        End Function
        Public Function SelectAll() As Integer
            Return Mycsimodel.SelectObj.All(False)
        End Function
        ''' <summary>
        ''' Builds one grid record per coordinate system, in the order the API lists the names, by
        ''' handing each name to GetInfoGrid. The status of the name-list call is not checked, so
        ''' the loop walks whatever MyNames holds after it.
        ''' </summary>
        Public Function GetInfoAdvancedGrid() As List(Of sInfo_GridAdvanced)

            Dim GridList As New List(Of sInfo_GridAdvanced)
            Dim n As New NameListCounter
            ' Updates the status label before the read so the user sees which phase is running.
            LabelInfoWork.Text = "Reading List of GridSystems from CSi"
            GetNameList_Of_Grids(n.NumberOfElements, n.MyNames)
            For Each grilla As String In n.MyNames
                GridList.Add(GetInfoGrid(grilla))
            Next
            Return GridList

        End Function
        ''' <summary>
        ''' Classifies a frame by its geometry: it looks up the two end point names, reads their
        ''' Cartesian coordinates into Info_Point records and passes both points to the base class.
        ''' The returned status is the base class result, so a failure in one of the three lookups
        ''' is overwritten and only shows up through empty or zero point data.
        ''' </summary>
        Public Function GetDesignOrientation(ByVal name As String, ByRef FrameDesignOrient As eBIM_FrameDesignOrientation) As Integer
            Dim PJINI As New Info_Point, PJFIN As New Info_Point
            ' Fills the start and end point names; the two coordinate reads below depend on these
            ' names.
            CallResult = Mycsimodel.FrameObj.GetPoints(name, PJINI.Name, PJFIN.Name)
            CallResult = Mycsimodel.PointObj.GetCoordCartesian(PJINI.Name, PJINI.X, PJINI.Y, PJINI.Z)
            CallResult = Mycsimodel.PointObj.GetCoordCartesian(PJFIN.Name, PJFIN.X, PJFIN.Y, PJFIN.Z)
            CallResult = MyBase.GetDesignOrientation(FrameDesignOrient, PJINI, PJFIN)
            Return CallResult
        End Function
        ''' <summary>
        ''' Classifies an area object as Null (opening), Floor, Wall or Other from the heights of
        ''' its corners. Corner heights come from dic_model_Points, not from the API, so
        ''' ReadInformation_PointsObjects must have run first; a corner missing from the cache
        ''' throws KeyNotFoundException, and an area that returns no points makes pj.Max throw. When
        ''' it returns, the status is always 0.
        ''' </summary>
        Public Function GetDesignOrientation(ByVal name As String, ByRef AreaDesignOrient As eBIM_AreaDesignOrientation) As Integer

            Dim NumberPoints As Integer = -1
            Dim PJs() As String = {}
            Dim isopen As Boolean = False
            ' NumberPoints receives the corner count and PJs the corner point names in the area's
            ' order.
            CallResult = Mycsimodel.AreaObj.GetPoints(name, NumberPoints, PJs)
            Dim prop As String = String.Empty
            CallResult = Mycsimodel.AreaObj.GetProperty(name, prop)
            ' isopen comes back True when the area object is an opening rather than a shell.
            CallResult = Mycsimodel.AreaObj.GetOpening(name, isopen)

            ' Openings are decided here without touching the point cache, so they never fail on
            ' missing points.
            If isopen.Equals(True) Then
                AreaDesignOrient = eBIM_AreaDesignOrientation.Null
            Else
                Dim pj As New List(Of Double)
                For Each item In PJs
                    pj.Add(dic_model_Points(item).Z)
                Next
                ' The spread between the highest and lowest corner decides the class. Example:
                ' corners at Z 3000, 3000, 3000.4 and 3000 give DeltaZ 0.4, while corners at 0, 0,
                ' 3000 and 3000 give 3000.
                Dim MaxZ As Double = pj.Max
                Dim MinZ As Double = pj.Min
                Dim DeltaZ As Double = Math.Abs(MaxZ - MinZ)
                ' The threshold is in present units, millimetres after the constructor, so an area
                ' whose corners differ by less than 1 mm in height counts as Floor; the 0.4
                ' example above is a Floor.
                If DeltaZ < 1 Then
                    AreaDesignOrient = eBIM_AreaDesignOrientation.Floor
                Else
                    ' A non-flat area is a Wall only with exactly four corners; the 0/0/3000/3000
                    ' quad above is a Wall, while a non-flat triangle or five-sided area becomes
                    ' Other.
                    If NumberPoints = 4 Then
                        AreaDesignOrient = eBIM_AreaDesignOrientation.Wall
                    Else
                        AreaDesignOrient = eBIM_AreaDesignOrientation.Other

                    End If
                End If
            End If
            ' The status is forced to 0 whatever the three API calls returned.
            CallResult = 0
            Return CallResult
        End Function
        ''' <summary>
        ''' Lists every material in the model with its SAP2000 type, weight and mass, and sets the
        ''' corresponding ETABS and CSiBridge type values on the same record.
        ''' </summary>
        Public Function GetLOFPropMats() As List(Of Info_PropMaterial)
            Dim temp_list As New List(Of Info_PropMaterial)
            Dim t(-1) As String
            Dim n As Integer = 0

            ' t starts as a zero-length array, so if the call leaves it unchanged the loop runs
            ' zero times and an empty list is returned; the status itself is not tested.
            CallResult = Model.PropMaterial.GetNameList(n, t)
            For Each mat As String In t
                Dim mymat As New Info_PropMaterial
                mymat.Name = mat


                Dim matype As Integer = 0

                ' Fills eMatType20 with the material's SAP2000 type; the second out value lands in
                ' matype and is not kept on the record.
                CallResult = Model.PropMaterial.GetTypeOAPI(mymat.Name, mymat.eMatType20, matype)

                ' Weight and mass are read in the present units set in the constructor, so they
                ' are expressed in kgf and mm.
                CallResult = Model.PropMaterial.GetWeightAndMass(mymat.Name, mymat.Weight, mymat.Mass)

                ' Only Concrete, Steel, Masonry and NoDesign map one-to-one to the ETABS and
                ' CSiBridge enums; any other SAP2000 material type is recorded as NoDesign in
                ' both.
                Select Case mymat.eMatType20
                    Case SAP2000v1.eMatType.Concrete : mymat.emattype17 = ETABSv1.eMatType.Concrete : mymat.eMatType23 = CSiBridge1.eMatType.Concrete
                    Case SAP2000v1.eMatType.Steel : mymat.emattype17 = ETABSv1.eMatType.Steel : mymat.eMatType23 = CSiBridge1.eMatType.Steel
                    Case SAP2000v1.eMatType.Masonry : mymat.emattype17 = ETABSv1.eMatType.Masonry : mymat.eMatType23 = CSiBridge1.eMatType.Masonry
                    Case SAP2000v1.eMatType.NoDesign : mymat.emattype17 = ETABSv1.eMatType.NoDesign : mymat.eMatType23 = CSiBridge1.eMatType.NoDesign
                    Case Else : mymat.emattype17 = ETABSv1.eMatType.NoDesign : mymat.eMatType23 = CSiBridge1.eMatType.NoDesign
                End Select
                temp_list.Add(mymat)
            Next


            Return temp_list
        End Function
        ''' <summary>
        ''' Reads a cold-formed C section into sinfo and returns the API status. The string overload
        ''' below does not read the model and only formats the fields this one fills, so callers
        ''' must run this one first.
        ''' </summary>
        Private Function Get_Cold_C(ByRef sinfo As Info_PropFrame) As Integer
            Return Mycsimodel.PropFrame.GetColdC(sinfo.Name, sinfo.FileName, sinfo.Matprop, sinfo.T3, sinfo.T2, sinfo.Thickness, sinfo.Radius, sinfo.LipDepth, sinfo.Color, sinfo.Notes, sinfo.GUID)
        End Function
        ''' <summary>
        ''' The ProfileString_Dyn argument only picks this overload and is not used. Example: T3
        ''' 150, Thickness 2, LipDepth 20 and T2 60 give "CC150-2-20-60".
        ''' </summary>
        Private Function Get_Cold_C(ByRef ProfileString_Dyn As String, sinfo As Info_PropFrame) As String
            Return String.Format("CC{0}-{1}-{2}-{3}", sinfo.T3, sinfo.Thickness, sinfo.LipDepth, sinfo.T2)
        End Function
        ''' <summary>
        ''' Reads the non-prismatic segment table into sinfo: item count, start and end section per
        ''' segment, lengths, variation types and the EI33 and EI22 variation values, plus colour,
        ''' notes and GUID; returns the API status.
        ''' </summary>
        Private Function Get_Variable(ByRef sinfo As Info_PropFrame) As Integer

            CallResult = Mycsimodel.PropFrame.GetNonPrismatic(sinfo.Name, sinfo.NonPris_NumberItems, sinfo.NonPris_StartSEC, sinfo.NonPris_EndSEC, sinfo.NonPris_MyLength, sinfo.NonPris_MyTypee, sinfo.NonPris_EI33, sinfo.NonPris_EI22, sinfo.Color, sinfo.Notes, sinfo.GUID)
            Return CallResult

        End Function
        Private Function Get_Variable(ByRef ProfileString_Dyn As String, sinfo As Info_PropFrame) As String

            Return String.Format("{0}*{1}", 750, 50)
        End Function
        ''' <summary>
        ''' Returns a new record filled by GetCoordSys_2 with origin, rotations and, for each of X,
        ''' Y and Z, the line count, IDs, ordinates, line types, visibility, bubble locations and
        ''' colours. Only Name is set before the call, so fields the call does not fill, such as
        ''' GridSysType, keep their defaults, which is why GetInfoGrid assigns GridSysType again
        ''' after calling this.
        ''' </summary>
        Public Function GetInfoGrid_GridSysCartesian(ByVal Name As String) As sInfo_GridAdvanced

            Dim Info As New sInfo_GridAdvanced With {.Name = Name}
            CallResult = Mycsimodel.CoordSys.GetCoordSys_2(Info.Name, Info.Xo, Info.Yo, Info.Zo, Info.RZ, Info.ry, Info.rx, Info.NumXLines, Info.NumYLines, Info.NumZLines, Info.GridLineIDX, Info.GridLineIDY, Info.GridLineIDZ, Info.OrdinateX, Info.OrdinateY, Info.OrdinateZ, Info.LineTypeX, Info.LineTypeY, Info.LineTypeZ, Info.VisibleX, Info.VisibleY, Info.VisibleZ, Info.BubbleLocX, Info.BubbleLocY, Info.BubbleLocZ, Info.ColorX, Info.ColorY, Info.ColorZ)

            Return Info

        End Function
        ''' <summary>
        ''' Same pattern for a cylindrical system: radial (R), angular (T) and Z grid lines are read
        ''' in one call into a new Info_GridRadial that starts with only its Name set.
        ''' </summary>
        Public Function GetGridSysCylindrical(ByVal Name As String) As Info_GridRadial
            Dim Info As New Info_GridRadial With {.Name = Name}
            CallResult = Mycsimodel.CoordSys.GetCoordSysCylindrical(Info.Name, Info.Xo, Info.Yo, Info.Zo, Info.RZ, Info.Ry, Info.Rx, Info.NumRLines, Info.NumTLines, Info.NumZLines, Info.GridLineIDR, Info.GridLineIDT, Info.GridLineIDZ, Info.OrdinateR, Info.OrdinateT, Info.OrdinateZ, Info.LineTypeR, Info.LineTypeT, Info.LineTypeZ, Info.VisibleR, Info.VisibleT, Info.VisibleZ, Info.BubbleLocR, Info.BubbleLocT, Info.BubbleLocZ, Info.ColorR, Info.ColorT, Info.ColorZ)
            Return Info
        End Function
        ''' <summary>
        ''' Reads the type string of one coordinate system and fills the matching sub-record. Types
        ''' other than "Cylindrical" and "Cartesian" come back with only Name and GridSysType set.
        ''' Any exception is shown in a message box and the partly filled record is still returned,
        ''' so GetInfoAdvancedGrid gets one entry per name even when a read fails.
        ''' </summary>
        Public Function GetInfoGrid(ByVal GridName As String) As sInfo_GridAdvanced
            Dim studinfo As New sInfo_GridAdvanced
            studinfo.Name = GridName
            Try
                CallResult = Mycsimodel.CoordSys.GetCoordSysType(GridName, studinfo.GridSysType)
                ' The comparison is exact and case-sensitive against the string the API returns.
                If studinfo.GridSysType.Equals("Cylindrical") Then
                    ' Only origin X, Y and rotation RZ are copied up to the top-level record; Zo
                    ' keeps its default for cylindrical systems.
                    studinfo.IGridRad = GetGridSysCylindrical(GridName)
                    studinfo.Xo = studinfo.IGridRad.Xo
                    studinfo.Yo = studinfo.IGridRad.Yo
                    studinfo.RZ = studinfo.IGridRad.RZ
                End If
                If studinfo.GridSysType.Equals("Cartesian") Then
                    ' studinfo is replaced by a fresh record here, which drops the GridSysType
                    ' read above; the assignment after the conversion puts it back.
                    studinfo = GetInfoGrid_GridSysCartesian(GridName)
                    studinfo.IGridRect = studinfo.ToInfoGridRectangularSAP
                    studinfo.GridSysType = "Cartesian"

                    ' The top-level origin is taken from the converted rectangular record,
                    ' including Zo, unlike the cylindrical branch.
                    studinfo.Xo = studinfo.IGridRect.Xo
                    studinfo.Yo = studinfo.IGridRect.Yo
                    studinfo.Zo = studinfo.IGridRect.Zo
                End If
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("error: " & ex.ToString)
            End Try

            Return studinfo
        End Function


        ''' <summary>
        ''' Point cache keyed by point name and filled by ReadInformation_PointsObjects; the area
        ''' overload of GetDesignOrientation reads corner heights from it.
        ''' </summary>
        Public Property dic_model_Points As SortedDictionary(Of String, Info_Point)
        ''' <summary>
        ''' Frame records keyed by frame name, rebuilt from scratch on each call to
        ''' FILL_DataBase_Info_FrameObjects.
        ''' </summary>
        Public Property dic_model_Frames As SortedDictionary(Of String, Info_FrameObject)
        ''' <summary>
        ''' Rebuilds the point cache with every point's Cartesian coordinates. The dictionary is
        ''' replaced before the Try, so a failed read leaves an empty or partial cache rather than
        ''' the previous one. Exceptions are swallowed without a message; a repeated point name
        ''' makes Add throw and ends the loop the same silent way.
        ''' </summary>
        Public Sub ReadInformation_PointsObjects()
            dic_model_Points = New SortedDictionary(Of String, Info_Point)
            Try
                Dim MyPoints As New Info_DB_PointObjects
                CallResult = Mycsimodel.PointObj.GetNameList(MyPoints.NumberNames, MyPoints.MyName)
                Dim ListOfPointObjects As New List(Of Info_Point)
                For Each item In MyPoints.MyName
                    Dim pj As New Info_Point With {.Name = item}
                    ' Coordinates come back in the present units, so the cached Z values are in
                    ' millimetres after the constructor's unit setting.
                    CallResult = Mycsimodel.PointObj.GetCoordCartesian(pj.Name, pj.X, pj.Y, pj.Z)
                    ListOfPointObjects.Add(pj)
                    dic_model_Points.Add(item, pj)
                Next
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Rebuilds dic_model_Frames with one record per frame: GUID, a one-letter label from its
        ''' design orientation, section and auto-select names, end point names, end length offsets,
        ''' local axis angle and insertion point. Story is always "NA". On an exception a message
        ''' box shows it and the frames read so far stay in the dictionary.
        ''' </summary>
        Public Sub FILL_DataBase_Info_FrameObjects()
            Try
                dic_model_Frames = New SortedDictionary(Of String, Info_FrameObject)
                Dim MyFrames As New Info_DB_FrameObjects
                CallResult = Mycsimodel.FrameObj.GetNameList(MyFrames.NumberNames, MyFrames.MyName)
                ' Label and DesignOrient are declared outside the loop, so each iteration starts
                ' with the previous frame's values until GetDesignOrientation and the Select
                ' overwrite them.
                Dim Label As String = "B"
                Dim Story As String = "NA"
                Dim DesignOrient As eBIM_FrameDesignOrientation = eBIM_FrameDesignOrientation.Beam
                For I = 0 To MyFrames.NumberNames - 1
                    Dim frameinfo As New Info_FrameObject With {.Name = MyFrames.MyName(I)}

                    Dim finf As New Info_FrameObject With {.Name = MyFrames.MyName(I), .RigidityEndLengthOffset = New Info_FrameRigidity With {.Name = MyFrames.MyName(I)}}
                    With finf

                        CallResult = Mycsimodel.FrameObj.GetGUID(.Name, .GUID)


                        ' The returned status is ignored; only the ByRef orientation is used.
                        GetDesignOrientation(.Name, DesignOrient)

                        ' Label letters: B for beams, D for braces, C for columns and L for Null
                        ' or Other. Count_E_Frames_ByType uses the same mapping, so a change must
                        ' be made in both places to keep labels and counts consistent.
                        Select Case DesignOrient
                            Case eBIM_FrameDesignOrientation.Beam : Label = "B"
                            Case eBIM_FrameDesignOrientation.Brace : Label = "D"
                            Case eBIM_FrameDesignOrientation.Column : Label = "C"
                            Case eBIM_FrameDesignOrientation.Null, eBIM_FrameDesignOrientation.Other : Label = "L"
                        End Select

                        ' Fills the frame's section name and its auto-select list name, which may
                        ' be empty when no auto list is assigned.
                        CallResult = Mycsimodel.FrameObj.GetSection(.Name, .PropFrame, .Sauto)
                        CallResult = Mycsimodel.FrameObj.GetPoints(.Name, .P1_name, .P2_name)

                        .Label = Label
                        .Story = "NA"
                        .Points = {.P1_, .P2_}


                        '-------------------------------------------
                        Dim info_rd As New Info_FrameRigidity With {.Name = finf.Name}

                        ' Fills whether offsets are automatic, the end offset lengths at each end
                        ' and the rigid zone value, into a sub-record named after the frame that
                        ' replaces the one created with finf.
                        CallResult = Mycsimodel.FrameObj.GetEndLengthOffset(info_rd.Name, info_rd.AutoOffset, info_rd.L1, info_rd.L2, info_rd.Rz)
                        .RigidityEndLengthOffset = info_rd
                        '-------------------------------------------
                        Dim info_ori As New Info_FrameLocalAxes With {.Name = finf.Name}
                        ' Fills the local axis rotation angle and whether advanced local axes are
                        ' in use.
                        CallResult = Mycsimodel.FrameObj.GetLocalAxes(info_ori.Name, info_ori.Angle, info_ori.Advanced)
                        .LocalAxes = info_ori
                        '-------------------------------------------
                        Dim info_ip As New Info_FrameInsertionPoint With {.Name = finf.Name}

                        ' Fills the cardinal point, mirror flag, stiffness transform flag, the end
                        ' offset arrays and the coordinate system those offsets are given in.
                        CallResult = Mycsimodel.FrameObj.GetInsertionPoint(info_ip.Name, info_ip.CardPointDBL, info_ip.Mirror2, info_ip.StiffTransform, info_ip.Off_1, info_ip.Off_2, info_ip.CSys)
                        info_ip.CardPointDBL = info_ip.CardPointDBL
                        .InsertionPoint = info_ip
                        '-------------------------------------------

                        dic_model_Frames.Add(.Name, finf)
                    End With

                Next

            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Fills the NBase_ totals in seven steps and reports progress values 1 to 7, one after
        ''' each step. The worker needs WorkerReportsProgress set, because ReportProgress throws
        ''' InvalidOperationException otherwise. The two by-type steps must stay in this order: the
        ''' frame step creates KeyCODES_LABEL and the shell step adds to it.
        ''' </summary>
        Public Sub Count_elements(ByVal BWORKER As System.ComponentModel.BackgroundWorker)
            NBase_Grids = Count_A_GridSystem()
            BWORKER.ReportProgress(1)
            NBase_Story = Count_B_Story()
            BWORKER.ReportProgress(2)
            NBase_Materials = Count_C_Materials()
            BWORKER.ReportProgress(3)
            NBase_Frames = Count_E_Frames()
            BWORKER.ReportProgress(4)
            NBase_Shells = Count_F_Areas()
            BWORKER.ReportProgress(5)
            ' These two steps classify every element through API reads, so they cost far more than
            ' the plain counts above.
            Count_E_Frames_ByType()
            BWORKER.ReportProgress(6)
            Count_E_Shells_ByType()
            BWORKER.ReportProgress(7)

        End Sub

        Private Function Count_A_GridSystem() As Integer
            Return Mycsimodel.CoordSys.Count()
        End Function
        Private Function Count_B_Story() As Integer
            Dim namelist As New NameListCounter
            mycallresult_int = 1
            If mycallresult_int.Equals(0) Then Return namelist.NumberOfElements Else Return -1
        End Function
        Private Function Count_C_Materials() As Integer
            Return Mycsimodel.PropMaterial.Count()
        End Function
        Private Function Count_E_Frames() As Integer
            Return Mycsimodel.FrameObj.Count
        End Function
        Private Function Count_F_Areas() As Integer
            Return Mycsimodel.AreaObj.Count()
        End Function

        ''' <summary>
        ''' Labels every frame B, D, C or L from its design orientation, records each in
        ''' KeyCODES_LABEL and counts beams, columns and braces into the NBase_Frames_ counters; L
        ''' frames go into none of the three counts. KeyCODES_LABEL is replaced here, so running
        ''' this again discards any area entries added by Count_E_Shells_ByType.
        ''' </summary>
        Private Sub Count_E_Frames_ByType()
            KeyCODES_LABEL = New SortedDictionary(Of String, String)
            '------------------------------------------------------------------
            Dim info As New Info_DB_AreaObjects
            ' Fills the frame names; NumberNames bounds both loops below.
            mycallresult_int = Mycsimodel.FrameObj.GetNameList(info.NumberNames, info.MyName)
            Dim temp_framelabel As New List(Of String)
            Dim temp_framestory As New List(Of String)
            '------------------------------------------------------------------
            For I = 0 To info.NumberNames - 1
                Dim FrameName = info.MyName(I)
                Dim Label As String = "B"
                Dim Story As String = "NA"
                Dim DesignOrient As eBIM_FrameDesignOrientation = eBIM_FrameDesignOrientation.Beam
                GetDesignOrientation(FrameName, DesignOrient)
                Select Case DesignOrient
                    Case eBIM_FrameDesignOrientation.Beam : Label = "B"
                    Case eBIM_FrameDesignOrientation.Brace : Label = "D"
                    Case eBIM_FrameDesignOrientation.Column : Label = "C"
                    Case eBIM_FrameDesignOrientation.Null, eBIM_FrameDesignOrientation.Other : Label = "L"
                End Select
                temp_framelabel.Add(Label)
                temp_framestory.Add(Story)
                ' Example: frame "12" classified as a column gives key "2_12" and value "2_C_12".
                ' The "2_" prefix keeps frame keys apart from the "5_" area keys, and a repeated
                ' key makes Add throw.
                Dim key As String = String.Format("2_{0}", FrameName)
                Dim value As String = String.Format("2_{0}_{1}", Label, FrameName)
                KeyCODES_LABEL.Add(key, value)
            Next
            Dim temp_frame_label As New List(Of String)
            info.MyLabel = temp_framelabel.ToArray
            info.MyStory = temp_framestory.ToArray

            For I = 0 To info.NumberNames - 1
                ' Builds "<label>_<name>" strings such as "C_12" so the queries below can split
                ' frames by their two-character prefix.
                temp_frame_label.Add(String.Format("{0}_{1}", info.MyLabel(I), info.MyName(I)))
            Next
            ' Each prefix test needs at least two characters, which every entry has because the
            ' one-letter label and the underscore come first. The queries are lazy and run only
            ' when the lists below enumerate them.
            Dim Full_BEAM_LABEL = From m In temp_frame_label Where m.Substring(0, 2) = "B_"
            Dim Full_C_LABEL = From m In temp_frame_label Where m.Substring(0, 2) = "C_"
            Dim Full_D_LABEL = From m In temp_frame_label Where m.Substring(0, 2) = "D_"
            Dim LST_BEAMS As New List(Of String)
            Dim LST_COLS As New List(Of String)
            Dim LST_BRACES As New List(Of String)
            LST_BEAMS = Full_BEAM_LABEL.ToList
            Dim LST_BEAMS_SCCR As New List(Of String)
            For Each element As String In LST_BEAMS
                ' Substring(2) strips the prefix, so "B_7" becomes "7"; the beam, column and brace
                ' totals are the sizes of these stripped lists.
                LST_BEAMS_SCCR.Add(element.Substring(2))
            Next
            Dim LST_BEAMS_NanOnly = From m In Full_BEAM_LABEL Select m.Substring(2)
            For Each element In Full_C_LABEL
                LST_COLS.Add(element)
            Next
            Dim LST_COLS_SCCR As New List(Of String)
            For Each element As String In LST_COLS
                LST_COLS_SCCR.Add(element.Substring(2))
            Next
            For Each element In Full_D_LABEL
                LST_BRACES.Add(element)
            Next
            Dim LST_BRACES_SCCR As New List(Of String)
            For Each element As String In LST_BRACES
                LST_BRACES_SCCR.Add(element.Substring(2))
            Next
            '----------------------------------------------------------------------------
            NBase_Frames_Beams = LST_BEAMS_SCCR.Count
            NBase_Frames_Cols = LST_COLS_SCCR.Count
            NBase_Frames_Braces = LST_BRACES_SCCR.Count

        End Sub
        ''' <summary>
        ''' Labels every area F, W or A from its design orientation, adds "5_" entries to
        ''' KeyCODES_LABEL and counts slabs, walls and openings. The point cache is rebuilt first
        ''' because area orientation reads corner heights from it. KeyCODES_LABEL must already
        ''' exist, so Count_E_Frames_ByType has to run before this.
        ''' </summary>
        Private Sub Count_E_Shells_ByType()
            Dim MyAreas As New Info_DB_AreaObjects
            mycallresult_int = Mycsimodel.AreaObj.GetNameList(MyAreas.NumberNames, MyAreas.MyName)
            ReadInformation_PointsObjects()
            Dim temp_label As New List(Of String)
            Dim temp_label_filtered As New List(Of String)
            For I = 0 To MyAreas.NumberNames - 1
                Dim frame_Name = MyAreas.MyName(I)
                Dim Label As String = "F"
                Dim Orient As eBIM_AreaDesignOrientation = eBIM_AreaDesignOrientation.Null
                GetDesignOrientation(frame_Name, Orient)
                ' Other has no case and keeps the initial "F", so a non-flat area that is not
                ' four-sided is counted as a slab; Null, which is returned for openings, gets "A".
                Select Case Orient
                    Case eBIM_AreaDesignOrientation.Floor : Label = "F"
                    Case eBIM_AreaDesignOrientation.Wall : Label = "W"
                    Case eBIM_AreaDesignOrientation.Null : Label = "A"
                End Select
                temp_label.Add(Label)
                ' Example: area "7" classified as a wall gives key "5_7" and value "5_W_7"; a
                ' repeated key makes Add throw.
                Dim key As String = String.Format("5_{0}", frame_Name)
                Dim value As String = String.Format("5_{0}_{1}", Label, frame_Name)
                KeyCODES_LABEL.Add(key, value)
            Next
            MyAreas.MyLabel = temp_label.ToArray
            Dim invalidY As Boolean = False
            For I = 0 To MyAreas.NumberNames - 1
                ' Substring(0, 1) keeps the single-letter label, giving strings such as "W_7" for
                ' the prefix queries below.
                temp_label_filtered.Add(String.Format("{0}_{1}", MyAreas.MyLabel(I).Substring(0, 1), MyAreas.MyName(I)))
            Next
            Dim full__SLAB_LABEL = From m In temp_label_filtered Where m.Substring(0, 2) = "F_"
            Dim full__WALL_LABEL = From m In temp_label_filtered Where m.Substring(0, 2) = "W_"
            Dim full__OTHER_LABEL = From m In temp_label_filtered Where m.Substring(0, 2) = "A_"

            Dim LST__SLABS As New List(Of String)
            Dim LST__WALLS As New List(Of String)
            Dim LST__OTHERS As New List(Of String)
            For Each element In full__SLAB_LABEL
                LST__SLABS.Add(element)
            Next
            Dim LST__SLABS_SCCR As New List(Of String)
            For Each element As String In LST__SLABS
                LST__SLABS_SCCR.Add(element.Substring(2))
            Next

            For Each element In full__WALL_LABEL
                LST__WALLS.Add(element)
            Next
            Dim LST__WALLS_SCCR As New List(Of String)
            For Each element As String In LST__WALLS
                LST__WALLS_SCCR.Add(element.Substring(2))
            Next

            For Each element In full__OTHER_LABEL
                LST__OTHERS.Add(element)
            Next
            Dim LST__OTHERS_SCCR As New List(Of String)
            For Each element As String In LST__OTHERS
                LST__OTHERS_SCCR.Add(element.Substring(2))
            Next
            ' Slabs, walls and openings come from the F, W and A prefixes respectively; every area
            ' falls into exactly one of the three.
            NBase_Shells_Slabs = LST__SLABS_SCCR.Count
            NBase_Shells_Walls = LST__WALLS_SCCR.Count
            NBase_Shells_Openings = LST__OTHERS_SCCR.Count

        End Sub
        ''' <summary>
        ''' Reads a plate section through GetRectangle, filling depth T3, width T2, material,
        ''' colour, notes and GUID; returns the API status.
        ''' </summary>
        Private Function Get_SteelPlate(ByRef InfoX As Info_PropFrame) As Integer
            Return Mycsimodel.PropFrame.GetRectangle(InfoX.Name, InfoX.FileName, InfoX.Matprop, InfoX.T3, InfoX.T2, InfoX.Color, InfoX.Notes, InfoX.GUID)
        End Function
        ''' <summary>
        ''' The string argument only selects this overload. Example: T3 300 and T2 20 give
        ''' "PLATE300*20".
        ''' </summary>
        Private Function Get_SteelPlate(ByRef ProfileString_Dyn As String, ByRef sinfo As Info_PropFrame) As String
            Return String.Format("PLATE{0}*{1}", sinfo.T3, sinfo.T2)
        End Function
        ''' <summary>
        ''' Reads a section-designer section and walks its shapes, building a name from each solid
        ''' rectangle, solid circle, tee or angle it can read. Each successful shape overwrites
        ''' DynamicName, so with several shapes the last readable one decides. If GetSDSection
        ''' fails, DynamicName keeps the value the caller passed in. A shape type without a case
        ''' shows a message box and the loop moves on to the next shape.
        ''' </summary>
        Public Sub Read_ProfileDimensions_SD(ByRef frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim FlagCallSDShape As Integer
            Dim SINFO_CTEE As New Info_PropFrame With {.Name = infoNameinfo}

            FlagCallSDShape = Mycsimodel.PropFrame.GetSDSection(SINFO_CTEE.Name, SINFO_CTEE.Matprop, SINFO_CTEE.SD_NUMBEROFSHAPES, SINFO_CTEE.SD_SHAPANAMES, SINFO_CTEE.SD_MYTYPES, SINFO_CTEE.SD_DESIGNTYPE, SINFO_CTEE.Color, SINFO_CTEE.Notes, SINFO_CTEE.GUID)
            Select Case FlagCallSDShape
                Case 0
                    For AS_ES = 0 To SINFO_CTEE.SD_NUMBEROFSHAPES - 1
                        Select Case SINFO_CTEE.SD_MYTYPES(AS_ES)
                            Case 101 'SolidRectangle = "Solid Rectangle"
                                Dim none1 As String = String.Empty
                                Dim none2 As Double = 0
                                Dim none3 As Double = 0
                                Dim none4 As Boolean = False
                                Dim none5 As String = String.Empty
                                Dim none6 As Double = 0
                                ' The throwaway locals take outputs not needed for the name, such
                                ' as the centre coordinates; T3 and T2 receive the rectangle
                                ' height and width.
                                FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetSolidRect(SINFO_CTEE.Name, SINFO_CTEE.SD_SHAPANAMES(AS_ES), SINFO_CTEE.Matprop, none1, SINFO_CTEE.Color, none2, none3, SINFO_CTEE.T3, SINFO_CTEE.T2, none6, none4, none5)
                                If FlagCallSDShape = 0 Then
                                    ' Example: height 500 and width 300 give "500*300".
                                    SINFO_CTEE.ProfileString = String.Format("{0}*{1}", SINFO_CTEE.T3, SINFO_CTEE.T2)
                                    DynamicName = SINFO_CTEE.ProfileString
                                End If
                            Case 102 'SolidCircle = "Solid Circle"
                                Dim nn As String = String.Empty
                                Dim N1 As Boolean = False
                                Dim N2 As String = String.Empty
                                Dim N3 As Integer = -1
                                Dim N4 As Double = 0
                                Dim N5 As String = ""
                                ' T3 receives the circle diameter; the other throwaway locals take
                                ' the reinforcement and cover outputs.
                                FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetSolidCircle(SINFO_CTEE.Name, SINFO_CTEE.SD_SHAPANAMES(AS_ES), SINFO_CTEE.Matprop, nn, SINFO_CTEE.Color, SINFO_CTEE.SD_X, SINFO_CTEE.SD_Y, SINFO_CTEE.T3, N1, N3, SINFO_CTEE.SD_ROTATION, N4, N5, N2)
                                If FlagCallSDShape = 0 Then
                                    ' Example: diameter 400 gives "D400".
                                    SINFO_CTEE.ProfileString = String.Format("D{0}", SINFO_CTEE.T3)
                                    DynamicName = SINFO_CTEE.ProfileString
                                End If
                            Case 61, 62, 63, 64, 65 'TEE = "Tee", ANGLE =SDShapeAngle= "Angle", SDShapeBox="Box", SDShapePipe="Pipe", SDShapeCross="Cross"
                                Dim temp_alldim As String = String.Empty
                                Dim mysdshape As Integer = -1
                                mysdshape = SINFO_CTEE.SD_MYTYPES(AS_ES)
                                Select Case mysdshape
                                    Case 61 'TEE
                                        ' The tee's height, flange width, flange thickness and web
                                        ' thickness land in the CTEE_ fields, and the same fields
                                        ' are reused for the angle below.
                                        FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetTee(SINFO_CTEE.Name, SINFO_CTEE.SD_SHAPANAMES(AS_ES), SINFO_CTEE.Matprop, temp_alldim, SINFO_CTEE.Color, SINFO_CTEE.SD_X, SINFO_CTEE.SD_Y, SINFO_CTEE.CTEE_H, SINFO_CTEE.CTEE_BF, SINFO_CTEE.CTEE_TF, SINFO_CTEE.CTEE_TWF, SINFO_CTEE.SD_ROTATION)
                                        If FlagCallSDShape = 0 Then
                                            ' The last two fields are fixed at 0. Example: 300,
                                            ' 200, 15 and 10 give "TC300-200-15-10-0-0".
                                            SINFO_CTEE.ProfileString = String.Format("TC{0}-{1}-{2}-{3}-{4}-{5}", SINFO_CTEE.CTEE_H, SINFO_CTEE.CTEE_BF, SINFO_CTEE.CTEE_TF, SINFO_CTEE.CTEE_TWF, 0, 0)
                                            DynamicName = SINFO_CTEE.ProfileString
                                        End If
                                    Case 62 'ANGLE
                                        FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetAngle(SINFO_CTEE.Name, SINFO_CTEE.SD_SHAPANAMES(AS_ES), SINFO_CTEE.Matprop, temp_alldim, SINFO_CTEE.Color, SINFO_CTEE.SD_X, SINFO_CTEE.SD_Y, SINFO_CTEE.CTEE_H, SINFO_CTEE.CTEE_BF, SINFO_CTEE.CTEE_TF, SINFO_CTEE.CTEE_TWF, SINFO_CTEE.SD_ROTATION)
                                        If FlagCallSDShape = 0 Then
                                            ' Only the first four values have placeholders.
                                            ' Example: 100, 100, 10 and 10 give "L100*100*10*10".
                                            SINFO_CTEE.ProfileString = String.Format("L{0}*{1}*{2}*{3}", SINFO_CTEE.CTEE_H, SINFO_CTEE.CTEE_BF, SINFO_CTEE.CTEE_TF, SINFO_CTEE.CTEE_TWF, 10, 0, 0)
                                            DynamicName = SINFO_CTEE.ProfileString
                                        End If
                                    Case 63
                                        SINFO_CTEE.ProfileString = "CONCRETE_BOX_100*100"
                                    Case 64
                                        SINFO_CTEE.ProfileString = "CONCRETE_PIPE_100*100"
                                    Case 65
                                        SINFO_CTEE.ProfileString = "CONCRETE_CROSS_100*100"
                                End Select

                            Case 301 'STEEL JOIST

                            Case 302 're-bar mat (rectangular)
                            Case 303 're-bar mat (circular)
                            Case 304 're-bar mat (general)
                            Case Else
                                ' The message names the numeric shape type and the shape name so
                                ' the unhandled shape can be found in the model.
                                System.Windows.Forms.MessageBox.Show("SHAPE not implemented: " & SINFO_CTEE.SD_MYTYPES(AS_ES).ToString & " : " & SINFO_CTEE.SD_SHAPANAMES(AS_ES))

                                Continue For
                        End Select
                    Next
                Case Else
            End Select

        End Sub
        ''' <summary>
        ''' Routes a section to the reader for its property-type group and returns the name through
        ''' DynamicName; a type outside every listed group gets the fixed "PL200*50".
        ''' </summary>
        Public Sub ReadProfile_Dimensions(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                'II SAP2000----------------------------------
                Case SAP2000v1.eFramePropType.SD : Read_ProfileDimensions_SD(frametype, infoNameinfo, DynamicName)
                'II STEEL PROFILES------------------------------------------
                Case SAP2000v1.eFramePropType.I, SAP2000v1.eFramePropType.Angle, SAP2000v1.eFramePropType.DblAngle, SAP2000v1.eFramePropType.DbChannel, SAP2000v1.eFramePropType.T, SAP2000v1.eFramePropType.Box, SAP2000v1.eFramePropType.Pipe, SAP2000v1.eFramePropType.SteelPlate, SAP2000v1.eFramePropType.SteelRod, SAP2000v1.eFramePropType.Channel
                    ReadProfile_STEEL_HOTROLLED(frametype, infoNameinfo, DynamicName)
                Case SAP2000v1.eFramePropType.Cold_C, SAP2000v1.eFramePropType.Cold_2C, SAP2000v1.eFramePropType.Cold_Z, SAP2000v1.eFramePropType.Cold_L, SAP2000v1.eFramePropType.Cold_2L, SAP2000v1.eFramePropType.Cold_Hat, SAP2000v1.eFramePropType.Cold_Box, SAP2000v1.eFramePropType.Cold_I, SAP2000v1.eFramePropType.Cold_Pipe, SAP2000v1.eFramePropType.Cold_T
                    ReadProfile_STEEL_COLD(frametype, infoNameinfo, DynamicName)
                'II CONCRETE PROFILES------------------------------------------
                Case SAP2000v1.eFramePropType.Bridge, SAP2000v1.eFramePropType.PCCGirderI, SAP2000v1.eFramePropType.PCCGirderU, SAP2000v1.eFramePropType.PCCGirderSuperT
                    ReadProfile_CONCRETE_PRECAST(frametype, infoNameinfo, DynamicName)
                Case SAP2000v1.eFramePropType.Rectangular, SAP2000v1.eFramePropType.Circle, SAP2000v1.eFramePropType.Concrete_L, SAP2000v1.eFramePropType.ConcreteTee, SAP2000v1.eFramePropType.ConcreteBox, SAP2000v1.eFramePropType.ConcretePipe, SAP2000v1.eFramePropType.ConcreteCross
                    ReadProfile_CONCRETE_CASTINPLACE(frametype, infoNameinfo, DynamicName)
                'II STEEL AND CONCRETE BUILT UP SECTIONS------------------------------------------
                Case SAP2000v1.eFramePropType.BuiltupIHybrid, SAP2000v1.eFramePropType.BuiltupICoverplate, SAP2000v1.eFramePropType.BuiltupUHybrid, SAP2000v1.eFramePropType.FilledTube, SAP2000v1.eFramePropType.FilledPipe, SAP2000v1.eFramePropType.EncasedRectangle, SAP2000v1.eFramePropType.EncasedCircle
                    ReadProfile_STEEL_CONCRETE_BUILT_UP(frametype, infoNameinfo, DynamicName)
                Case SAP2000v1.eFramePropType.Auto, SAP2000v1.eFramePropType.Variable, SAP2000v1.eFramePropType.General, SAP2000v1.eFramePropType.Trapezoidal
                    ReadProfile_CASE_SPECIALS(frametype, infoNameinfo, DynamicName)
                Case Else
                    DynamicName = "PL200*50"
            End Select
        End Sub
        ''' <summary>
        ''' For an auto-select list, the name comes from the list's start section, which is looked
        ''' up by type and read as a hot-rolled section; a start section that is not a hot-rolled
        ''' type gets that reader's fallback "PL20*3". If either API call fails, DynamicName keeps
        ''' the value passed in.
        ''' </summary>
        Public Sub ReadProfile_CASE_SPECIALS(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim Flag_CallResult As Integer
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                Case SAP2000v1.eFramePropType.Auto
                    Flag_CallResult = Mycsimodel.PropFrame.GetAutoSelectSteel(SINFO.Name, SINFO.Auto_NumberItems, SINFO.Auto_SectNames, SINFO.Auto_StartSection, SINFO.Notes, SINFO.GUID)
                    If Flag_CallResult.Equals(0) Then
                        Dim StartType As SAP2000v1.eFramePropType
                        Flag_CallResult = Mycsimodel.PropFrame.GetTypeOAPI(SINFO.Auto_StartSection, StartType)
                        If Flag_CallResult.Equals(0) Then ReadProfile_STEEL_HOTROLLED(StartType, SINFO.Auto_StartSection, DynamicName)
                    End If

                Case SAP2000v1.eFramePropType.General : DynamicName = "10*10"
                Case SAP2000v1.eFramePropType.Trapezoidal : DynamicName = "10*10"
                Case SAP2000v1.eFramePropType.Variable : mycallresult_int = Get_Variable(SINFO) : DynamicName = Get_Variable("", SINFO)
                Case Else : DynamicName = "10*10"
            End Select
        End Sub

        ''' <summary>
        ''' Reads a hot-rolled steel section by type. Double angle, double channel, plate and rod
        ''' are read directly through PropFrame calls and formatted here; the other shapes are
        ''' handed to per-shape classes that read themselves from the model and build their own
        ''' names. For the two double shapes, DynamicName is set only when the read returns 0.
        ''' </summary>
        Public Sub ReadProfile_STEEL_HOTROLLED(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim Flag_CallResult As Integer
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                Case SAP2000v1.eFramePropType.DblAngle
                    Flag_CallResult = Mycsimodel.PropFrame.GetDblAngle(SINFO.Name, SINFO.FileName, SINFO.Matprop, SINFO.T3, SINFO.T2, SINFO.TF, SINFO.TW, SINFO.DistBack2Back, SINFO.Color, SINFO.Notes, SINFO.GUID)
                    ' The second field adds flange thickness and back-to-back gap. Example: T3
                    ' 150, TF 10, gap 12, TW 8 and T2 100 give "T150-22-8-100".
                    If Flag_CallResult.Equals(0) Then DynamicName = String.Format("T{0}-{1}-{2}-{3}", SINFO.T3, SINFO.TF + SINFO.DistBack2Back, SINFO.TW, SINFO.T2)
                Case SAP2000v1.eFramePropType.DbChannel
                    Flag_CallResult = Mycsimodel.PropFrame.GetDblChannel(SINFO.Name, SINFO.FileName, SINFO.Matprop, SINFO.T3, SINFO.T2, SINFO.TF, SINFO.TW, SINFO.DistBack2Back, SINFO.Color, SINFO.Notes, SINFO.GUID)
                    ' The second field is web thickness plus gap with two decimals, formatted with
                    ' the current culture, so the separator may be a comma. Example: T3 200, TW 6,
                    ' gap 10, TF 9 and T2 75 give "WI200-16.00-9-75".
                    If Flag_CallResult.Equals(0) Then DynamicName = String.Format("WI{0}-{1:0.00}-{2}-{3}", SINFO.T3, SINFO.TW + SINFO.DistBack2Back, SINFO.TF, SINFO.T2)
                Case SAP2000v1.eFramePropType.I
                    Dim sinfo_I As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_Steel_I With {.ProfileName = infoNameinfo}
                    ' The shape class reads its own dimensions through the model handle; its
                    ' status is stored, but the name is taken from the object either way.
                    Flag_CallResult = sinfo_I.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_I.GetDynamicName(False)
                Case SAP2000v1.eFramePropType.Channel
                    Dim sinfo_DBC_T As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelChannel_C With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_DBC_T.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_DBC_T.GetDynamicName()
                Case SAP2000v1.eFramePropType.T
                    Dim sinfo_T As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelTEE_T With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_T.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_T.GetDynamicName
                Case SAP2000v1.eFramePropType.Angle
                    Dim sinfo_L As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelAngle_L With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_L.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_L.GetDynamicName
                Case SAP2000v1.eFramePropType.Box 'BOX-TUBE TUB
                    Dim sinfo_P As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelBox_P With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_P.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_P.GetDynamicName
                Case SAP2000v1.eFramePropType.Pipe
                    Dim sinfo_CHS As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelPipe_CHS With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_CHS.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_CHS.GetDynamicName
                ' The plate is read first and then formatted from the filled fields; swapping the
                ' two calls would format unread values.
                Case SAP2000v1.eFramePropType.SteelPlate : mycallresult_int = Get_SteelPlate(SINFO) : DynamicName = Get_SteelPlate("", SINFO)
                Case SAP2000v1.eFramePropType.SteelRod
                    ' GetRod fills T3 and its status is not kept; DynamicName and T3 are then
                    ' passed to the inherited Get_SteelRod.
                    Mycsimodel.PropFrame.GetRod(SINFO.Name, SINFO.FileName, SINFO.Matprop, SINFO.T3, SINFO.Color, SINFO.Notes, SINFO.GUID)
                    mycallresult_int = Get_SteelRod(DynamicName, SINFO.T3)
                Case Else : DynamicName = "PL20*3"
            End Select
        End Sub
        ''' <summary>
        ''' Only cold C and cold L sections are read; every other cold-formed type gets "PL20*3".
        ''' </summary>
        Public Sub ReadProfile_STEEL_COLD(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim Flag_CallResult As Integer = -1
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                Case SAP2000v1.eFramePropType.Cold_C : mycallresult_int = Get_Cold_C(SINFO) : DynamicName = Get_Cold_C("", SINFO)
                Case SAP2000v1.eFramePropType.Cold_L
                    Flag_CallResult = Mycsimodel.PropFrame.GetColdL(SINFO.Name, SINFO.FileName, SINFO.Matprop, SINFO.T3, SINFO.Thickness, SINFO.Radius, SINFO.LipDepth, SINFO.Color, SINFO.Notes, SINFO.GUID)
                    ' Both legs use T3, so the angle is written as equal-legged. Example: T3 50
                    ' and Thickness 3 give "L50*50*3".
                    If Flag_CallResult.Equals(0) Then DynamicName = String.Format("L{0}*{0}*{1}", SINFO.T3, SINFO.Thickness)
                Case Else
                    DynamicName = "PL20*3"
            End Select
        End Sub
        Public Sub ReadProfile_CONCRETE_PRECAST(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim Flag_CallResult As Integer = -1
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                Case SAP2000v1.eFramePropType.PCCGirderI
                    Dim sinfo_PRECAST_I As New BIMLINKvY.BIMLINK.PropFrames.cPropFrame_PRECAST_I With {.ProfileName = SINFO.Name}
                    sinfo_PRECAST_I.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_PRECAST_I.GetDynamicName(True)
                    Exit Sub
                Case Else
            End Select
            DynamicName = "1000*500"

        End Sub

        Public Sub ReadProfile_STEEL_CONCRETE_BUILT_UP(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim Flag_CallResult As Integer = -1
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                Case SAP2000v1.eFramePropType.BuiltupICoverplate
                    Dim sinfo_BUCI_I As New BIMLINKvY.BIMLINK.PropFrames.cPropFrame_I_COVERPLATE_I With {.ProfileName = SINFO.Name}
                    sinfo_BUCI_I.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_BUCI_I.GetDynamicName()
                Case SAP2000v1.eFramePropType.BuiltupIHybrid
                    Dim callbimversion As Integer = -1
                    callbimversion = Mycsimodel.PropFrame.GetHybridISection(SINFO.Name, SINFO.BUCI_mattop, SINFO.Matprop, SINFO.BUCI_matbott, SINFO.T3, SINFO.T2, SINFO.TF, SINFO.TW, SINFO.T2B, SINFO.TfB, SINFO.Color, SINFO.Notes, SINFO.GUID)
                    ' The name lists depth and web thickness, then the top flange thickness*width
                    ' and the bottom flange thickness*width. Example: T3 600, TW 10, TF 20, T2
                    ' 250, TfB 25 and T2B 300 give "WI600-10-20*250-25*300".
                    DynamicName = String.Format("WI{0}-{1}-{2}*{3}-{4}*{5}", SINFO.T3, SINFO.TW, SINFO.TF, SINFO.T2, SINFO.TfB, SINFO.T2B)
                Case Else : DynamicName = "100*500"
            End Select
        End Sub
        ''' <summary>
        ''' Each concrete shape from rectangle to pipe is read and named by its own class; cross
        ''' sections and any other type get fixed names.
        ''' </summary>
        Public Sub ReadProfile_CONCRETE_CASTINPLACE(frametype As SAP2000v1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
            Dim Flag_CallResult As Integer = -1
            Dim SINFO As New Info_PropFrame With {.Name = infoNameinfo}
            Select Case frametype
                Case SAP2000v1.eFramePropType.Rectangular
                    Dim sinfo_R As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcreteRectangle_PL With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_R.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_R.GetDynamicName()
                Case SAP2000v1.eFramePropType.Circle
                    Dim sinfo_O As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcreteCircle_D With {.ProfileName = infoNameinfo}
                    Flag_CallResult = sinfo_O.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_O.GetDynamicName()
                Case SAP2000v1.eFramePropType.Concrete_L
                    Dim sinfo_L As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_Concrete_RCL With {.ProfileName = SINFO.Name}
                    sinfo_L.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_L.GetDynamicName()
                Case SAP2000v1.eFramePropType.ConcreteTee
                    Dim sinfo_TEE As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_Concrete_TEE With {.ProfileName = SINFO.Name}
                    sinfo_TEE.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_TEE.GetDynamicName()
                Case SAP2000v1.eFramePropType.ConcreteBox 'BOX-TUBE TUB
                    Dim sinfo_P As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcreteBox_P With {.ProfileName = SINFO.Name}
                    sinfo_P.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_P.GetDynamicName()
                Case SAP2000v1.eFramePropType.ConcretePipe
                    Dim sinfo_PD As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcretePipe_PD With {.ProfileName = SINFO.Name}
                    sinfo_PD.Get_PropFrame(Mycsimodel)
                    DynamicName = sinfo_PD.GetDynamicName()
                Case SAP2000v1.eFramePropType.ConcreteCross : DynamicName = "RCDX300*600-500*150*200"
                Case Else : DynamicName = "600*250"
            End Select
        End Sub

        ''' <summary>
        ''' Same routing as ReadProfile_Dimensions, but driven by InfoX.FramePropType_SAP20, which
        ''' must be set before the call, and the name is stored in InfoX.ProfileString_DYNAMIC.
        ''' Several readers also leave dimensions and colour on InfoX, so the caller's record
        ''' carries them.
        ''' </summary>
        Public Sub ReadProfile_Dimensions_faster(ByRef InfoX As Info_PropFrame)
            Select Case InfoX.FramePropType_SAP20
                'II SAP2000----------------------------------
                Case SAP2000v1.eFramePropType.SD : Read_ProfileDimensions_SD_FASTER(InfoX)
                    'II STEEL PROFILES------------------------------------------
                Case SAP2000v1.eFramePropType.I, SAP2000v1.eFramePropType.Angle, SAP2000v1.eFramePropType.DblAngle, SAP2000v1.eFramePropType.DbChannel, SAP2000v1.eFramePropType.T, SAP2000v1.eFramePropType.Box, SAP2000v1.eFramePropType.Pipe, SAP2000v1.eFramePropType.SteelPlate, SAP2000v1.eFramePropType.SteelRod, SAP2000v1.eFramePropType.Channel
                    ReadProfile_STEEL_HOTROLLED_FASTER(InfoX)
                Case SAP2000v1.eFramePropType.Cold_C, SAP2000v1.eFramePropType.Cold_2C, SAP2000v1.eFramePropType.Cold_Z, SAP2000v1.eFramePropType.Cold_L, SAP2000v1.eFramePropType.Cold_2L, SAP2000v1.eFramePropType.Cold_Hat, SAP2000v1.eFramePropType.Cold_Box, SAP2000v1.eFramePropType.Cold_I, SAP2000v1.eFramePropType.Cold_Pipe, SAP2000v1.eFramePropType.Cold_T
                    ReadProfile_STEEL_COLD_FASTER(InfoX)
                    'II CONCRETE PROFILES------------------------------------------
                Case SAP2000v1.eFramePropType.Bridge, SAP2000v1.eFramePropType.PCCGirderI, SAP2000v1.eFramePropType.PCCGirderU, SAP2000v1.eFramePropType.PCCGirderSuperT
                    ReadProfile_CONCRETE_PRECAST_FASTER(InfoX)
                Case SAP2000v1.eFramePropType.Rectangular, SAP2000v1.eFramePropType.Circle, SAP2000v1.eFramePropType.Concrete_L, SAP2000v1.eFramePropType.ConcreteTee, SAP2000v1.eFramePropType.ConcreteBox, SAP2000v1.eFramePropType.ConcretePipe, SAP2000v1.eFramePropType.ConcreteCross
                    ReadProfile_CONCRETE_CASTINPLACE_faster(InfoX)
                    'II STEEL AND CONCRETE BUILT UP SECTIONS------------------------------------------
                Case SAP2000v1.eFramePropType.BuiltupIHybrid, SAP2000v1.eFramePropType.BuiltupICoverplate, SAP2000v1.eFramePropType.BuiltupUHybrid, SAP2000v1.eFramePropType.FilledTube, SAP2000v1.eFramePropType.FilledPipe, SAP2000v1.eFramePropType.EncasedRectangle, SAP2000v1.eFramePropType.EncasedCircle
                    ReadProfile_STEEL_CONCRETE_BUILT_UP_faster(InfoX)
                Case SAP2000v1.eFramePropType.Auto, SAP2000v1.eFramePropType.Variable, SAP2000v1.eFramePropType.General, SAP2000v1.eFramePropType.Trapezoidal
                    ReadProfile_CASE_SPECIALS_faster(InfoX)
                Case Else
                    InfoX.ProfileString_DYNAMIC = "PL200*50"
            End Select

        End Sub
        ''' <summary>
        ''' Same shape walk as Read_ProfileDimensions_SD, but reading into InfoX. The name starts
        ''' empty, so when GetSDSection fails or no shape yields a name, ProfileString_DYNAMIC ends
        ''' up empty. InfoX's T3, T2 and CTEE_ fields hold the values of the last shape read.
        ''' </summary>
        Public Sub Read_ProfileDimensions_SD_FASTER(ByRef InfoX As Info_PropFrame)
            Dim FlagCallSDShape As Integer
            Dim ProfileString_Dyn As String = String.Empty
            FlagCallSDShape = Mycsimodel.PropFrame.GetSDSection(InfoX.Name, InfoX.Matprop, InfoX.SD_NUMBEROFSHAPES, InfoX.SD_SHAPANAMES, InfoX.SD_MYTYPES, InfoX.SD_DESIGNTYPE, InfoX.Color, InfoX.Notes, InfoX.GUID)
            Select Case FlagCallSDShape
                Case 0
                    For AS_ES = 0 To InfoX.SD_NUMBEROFSHAPES - 1
                        Select Case InfoX.SD_MYTYPES(AS_ES)
                            Case 101 'SolidRectangle = "Solid Rectangle"
                                Dim none1 As String = String.Empty
                                Dim none2 As Double = 0
                                Dim none3 As Double = 0
                                Dim none4 As Boolean = False
                                Dim none5 As String = String.Empty
                                Dim none6 As Double = 0
                                FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetSolidRect(InfoX.Name, InfoX.SD_SHAPANAMES(AS_ES), InfoX.Matprop, none1, InfoX.Color, none2, none3, InfoX.T3, InfoX.T2, none6, none4, none5)
                                If FlagCallSDShape = 0 Then
                                    InfoX.ProfileString = String.Format("{0}*{1}", InfoX.T3, InfoX.T2)
                                    ProfileString_Dyn = InfoX.ProfileString
                                End If
                            Case 102 'SolidCircle = "Solid Circle"
                                Dim nn As String = String.Empty
                                Dim N1 As Boolean = False
                                Dim N2 As String = String.Empty
                                Dim N3 As Integer = -1
                                Dim N4 As Double = 0
                                Dim N5 As String = ""
                                FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetSolidCircle(InfoX.Name, InfoX.SD_SHAPANAMES(AS_ES), InfoX.Matprop, nn, InfoX.Color, InfoX.SD_X, InfoX.SD_Y, InfoX.T3, N1, N3, InfoX.SD_ROTATION, N4, N5, N2)
                                If FlagCallSDShape = 0 Then
                                    InfoX.ProfileString = String.Format("D{0}", InfoX.T3)
                                    ProfileString_Dyn = InfoX.ProfileString
                                End If
                            Case 61, 62, 63, 64, 65 'TEE = "Tee", ANGLE =SDShapeAngle= "Angle", SDShapeBox="Box", SDShapePipe="Pipe", SDShapeCross="Cross"
                                Dim temp_alldim As String = String.Empty
                                Dim mysdshape As Integer = -1
                                mysdshape = InfoX.SD_MYTYPES(AS_ES)
                                Select Case mysdshape
                                    Case 61 'TEE
                                        FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetTee(InfoX.Name, InfoX.SD_SHAPANAMES(AS_ES), InfoX.Matprop, temp_alldim, InfoX.Color, InfoX.SD_X, InfoX.SD_Y, InfoX.CTEE_H, InfoX.CTEE_BF, InfoX.CTEE_TF, InfoX.CTEE_TWF, InfoX.SD_ROTATION)
                                        If FlagCallSDShape = 0 Then
                                            InfoX.ProfileString = String.Format("TC{0}-{1}-{2}-{3}-{4}-{5}", InfoX.CTEE_H, InfoX.CTEE_BF, InfoX.CTEE_TF, InfoX.CTEE_TWF, 0, 0)
                                            ProfileString_Dyn = InfoX.ProfileString
                                        End If
                                    Case 62 'ANGLE
                                        FlagCallSDShape = Mycsimodel.PropFrame.SDShape.GetAngle(InfoX.Name, InfoX.SD_SHAPANAMES(AS_ES), InfoX.Matprop, temp_alldim, InfoX.Color, InfoX.SD_X, InfoX.SD_Y, InfoX.CTEE_H, InfoX.CTEE_BF, InfoX.CTEE_TF, InfoX.CTEE_TWF, InfoX.SD_ROTATION)
                                        If FlagCallSDShape = 0 Then
                                            InfoX.ProfileString = String.Format("L{0}*{1}*{2}*{3}", InfoX.CTEE_H, InfoX.CTEE_BF, InfoX.CTEE_TF, InfoX.CTEE_TWF, 10, 0, 0)
                                            ProfileString_Dyn = InfoX.ProfileString
                                        End If
                                    Case 63
                                        InfoX.ProfileString = "CONCRETE_BOX_100*100"
                                    Case 64
                                        InfoX.ProfileString = "CONCRETE_PIPE_100*100"
                                    Case 65
                                        InfoX.ProfileString = "CONCRETE_CROSS_100*100"
                                End Select

                            Case 301 'STEEL JOIST

                            Case 302 're-bar mat (rectangular)
                            Case 303 're-bar mat (circular)
                            Case 304 're-bar mat (general)
                            Case Else
                                System.Windows.Forms.MessageBox.Show("SHAPE not implemented: " & InfoX.SD_MYTYPES(AS_ES).ToString & " : " & InfoX.SD_SHAPANAMES(AS_ES))

                                Continue For
                        End Select
                    Next
                Case Else
            End Select
            ' Assigned once after the loop, so the last readable shape's name is the one stored.
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub
        ''' <summary>
        ''' The auto-select case reads its start section into a separate Info_PropFrame, so InfoX
        ''' keeps the list data and takes only the start section's name. The status of the type
        ''' lookup is ignored, and a start type that is not hot-rolled gets the hot-rolled fallback
        ''' name.
        ''' </summary>
        Public Sub ReadProfile_CASE_SPECIALS_faster(ByRef InfoX As Info_PropFrame)
            Dim Flag_CallResult As Integer
            Dim ProfileString_Dyn As String = String.Empty
            Select Case InfoX.FramePropType_SAP20
                Case SAP2000v1.eFramePropType.Auto
                    Flag_CallResult = Mycsimodel.PropFrame.GetAutoSelectSteel(InfoX.Name, InfoX.Auto_NumberItems, InfoX.Auto_SectNames, InfoX.Auto_StartSection, InfoX.Notes, InfoX.GUID)
                    If Flag_CallResult.Equals(0) Then
                        Dim StartInfo As New Info_PropFrame With {.Name = InfoX.Auto_StartSection}
                        Mycsimodel.PropFrame.GetTypeOAPI(StartInfo.Name, StartInfo.FramePropType_SAP20)
                        ReadProfile_STEEL_HOTROLLED_FASTER(StartInfo)
                        ProfileString_Dyn = StartInfo.ProfileString_DYNAMIC
                    End If
                Case SAP2000v1.eFramePropType.General : ProfileString_Dyn = "10*10"
                Case SAP2000v1.eFramePropType.Trapezoidal : ProfileString_Dyn = "10*10"
                Case SAP2000v1.eFramePropType.Variable : mycallresult_int = Get_Variable(InfoX) : ProfileString_Dyn = Get_Variable("", InfoX)
                Case Else : ProfileString_Dyn = "10*10"
            End Select
            ' Every branch assigns ProfileString_Dyn except a failed auto-select read, which
            ' stores an empty name.
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub
        ''' <summary>
        ''' Works like ReadProfile_STEEL_HOTROLLED but writes into InfoX. Colour is copied from the
        ''' shape class for I, channel, angle and pipe, and filled directly by the API calls for the
        ''' double shapes, plate and rod; tee and box leave InfoX.Color unchanged. A double shape
        ''' whose read fails ends with an empty name.
        ''' </summary>
        Public Sub ReadProfile_STEEL_HOTROLLED_FASTER(ByRef InfoX As Info_PropFrame)
            Dim Flag_CallResult As Integer
            Dim ProfileString_Dyn As String = String.Empty
            Select Case InfoX.FramePropType_SAP20
                Case SAP2000v1.eFramePropType.DblAngle
                    Flag_CallResult = Mycsimodel.PropFrame.GetDblAngle(InfoX.Name, InfoX.FileName, InfoX.Matprop, InfoX.T3, InfoX.T2, InfoX.TF, InfoX.TW, InfoX.DistBack2Back, InfoX.Color, InfoX.Notes, InfoX.GUID)
                    If Flag_CallResult.Equals(0) Then ProfileString_Dyn = String.Format("T{0}-{1}-{2}-{3}", InfoX.T3, InfoX.TF + InfoX.DistBack2Back, InfoX.TW, InfoX.T2)
                Case SAP2000v1.eFramePropType.DbChannel
                    Flag_CallResult = Mycsimodel.PropFrame.GetDblChannel(InfoX.Name, InfoX.FileName, InfoX.Matprop, InfoX.T3, InfoX.T2, InfoX.TF, InfoX.TW, InfoX.DistBack2Back, InfoX.Color, InfoX.Notes, InfoX.GUID)
                    If Flag_CallResult.Equals(0) Then ProfileString_Dyn = String.Format("WI{0}-{1:0.00}-{2}-{3}", InfoX.T3, InfoX.TW + InfoX.DistBack2Back, InfoX.TF, InfoX.T2)
                Case SAP2000v1.eFramePropType.I
                    Dim sinfo_I As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_Steel_I With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_I.Get_PropFrame(Mycsimodel)
                    InfoX.Color = sinfo_I.Color
                    ProfileString_Dyn = sinfo_I.GetDynamicName(False)
                Case SAP2000v1.eFramePropType.Channel
                    Dim sinfo_DBC_T As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelChannel_C With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_DBC_T.Get_PropFrame(Mycsimodel)
                    InfoX.Color = sinfo_DBC_T.Color
                    ProfileString_Dyn = sinfo_DBC_T.GetDynamicName()
                Case SAP2000v1.eFramePropType.T
                    Dim sinfo_T As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelTEE_T With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_T.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_T.GetDynamicName
                Case SAP2000v1.eFramePropType.Angle
                    Dim sinfo_L As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelAngle_L With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_L.Get_PropFrame(Mycsimodel)
                    InfoX.Color = sinfo_L.Color
                    ProfileString_Dyn = sinfo_L.GetDynamicName
                Case SAP2000v1.eFramePropType.Box 'BOX-TUBE TUB
                    Dim sinfo_P As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelBox_P With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_P.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_P.GetDynamicName
                Case SAP2000v1.eFramePropType.Pipe
                    Dim sinfo_CHS As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_SteelPipe_CHS With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_CHS.Get_PropFrame(Mycsimodel)
                    InfoX.Color = sinfo_CHS.Color
                    ProfileString_Dyn = sinfo_CHS.GetDynamicName
                Case SAP2000v1.eFramePropType.SteelPlate : mycallresult_int = Get_SteelPlate(InfoX) : ProfileString_Dyn = Get_SteelPlate("", InfoX)
                Case SAP2000v1.eFramePropType.SteelRod
                    Mycsimodel.PropFrame.GetRod(InfoX.Name, InfoX.FileName, InfoX.Matprop, InfoX.T3, InfoX.Color, InfoX.Notes, InfoX.GUID)
                    mycallresult_int = Get_SteelRod(ProfileString_Dyn, InfoX.T3)
                Case Else : ProfileString_Dyn = "PL20*3"
            End Select
            ' Stored once at the end, so each branch only has to set the local name.
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub
        ''' <summary>
        ''' Only cold C and cold L are read into InfoX; any other cold-formed type gets "PL50*5",
        ''' which differs from the "PL20*3" the ByRef version uses.
        ''' </summary>
        Public Sub ReadProfile_STEEL_COLD_FASTER(ByRef InfoX As Info_PropFrame)
            Dim Flag_CallResult As Integer = -1
            Dim ProfileString_Dyn As String = String.Empty
            Select Case InfoX.FramePropType_SAP20
                Case SAP2000v1.eFramePropType.Cold_C : mycallresult_int = Get_Cold_C(InfoX) : ProfileString_Dyn = Get_Cold_C("", InfoX)
                Case SAP2000v1.eFramePropType.Cold_L
                    Flag_CallResult = Mycsimodel.PropFrame.GetColdL(InfoX.Name, InfoX.FileName, InfoX.Matprop, InfoX.T3, InfoX.Thickness, InfoX.Radius, InfoX.LipDepth, InfoX.Color, InfoX.Notes, InfoX.GUID)
                    ' Both legs use T3, e.g. T3 50 and Thickness 3 give "L50*50*3"; a failed read
                    ' leaves the name empty.
                    If Flag_CallResult.Equals(0) Then ProfileString_Dyn = String.Format("L{0}*{0}*{1}", InfoX.T3, InfoX.Thickness)
                Case Else
                    ProfileString_Dyn = "PL50*5"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub
        ''' <summary>
        ''' Both branches assign ProfileString_Dyn, so the "1000*500" fallback sits in Case Else
        ''' instead of after an early exit as in the ByRef version.
        ''' </summary>
        Public Sub ReadProfile_CONCRETE_PRECAST_FASTER(ByRef InfoX As Info_PropFrame)
            Dim Flag_CallResult As Integer = -1
            Dim ProfileString_Dyn As String
            Select Case InfoX.FramePropType_SAP20
                Case SAP2000v1.eFramePropType.PCCGirderI
                    Dim sinfo_PRECAST_I As New BIMLINKvY.BIMLINK.PropFrames.cPropFrame_PRECAST_I With {.ProfileName = InfoX.Name}
                    sinfo_PRECAST_I.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_PRECAST_I.GetDynamicName(True)

                Case Else
                    ProfileString_Dyn = "1000*500"
            End Select

            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub
        Public Sub ReadProfile_STEEL_CONCRETE_BUILT_UP_faster(ByRef InfoX As Info_PropFrame)
            Dim Flag_CallResult As Integer
            Dim ProfileString_Dyn As String
            Select Case InfoX.FramePropType_SAP20
                Case SAP2000v1.eFramePropType.BuiltupICoverplate
                    Dim sinfo_BUCI_I As New BIMLINKvY.BIMLINK.PropFrames.cPropFrame_I_COVERPLATE_I With {.ProfileName = InfoX.Name}
                    sinfo_BUCI_I.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_BUCI_I.GetDynamicName()
                Case SAP2000v1.eFramePropType.BuiltupIHybrid
                    Flag_CallResult = Mycsimodel.PropFrame.GetHybridISection(InfoX.Name, InfoX.BUCI_mattop, InfoX.Matprop, InfoX.BUCI_matbott, InfoX.T3, InfoX.T2, InfoX.TF, InfoX.TW, InfoX.T2B, InfoX.TfB, InfoX.Color, InfoX.Notes, InfoX.GUID)
                    ProfileString_Dyn = String.Format("WI{0}-{1}-{2}*{3}-{4}*{5}", InfoX.T3, InfoX.TW, InfoX.TF, InfoX.T2, InfoX.TfB, InfoX.T2B)
                Case Else
                    ProfileString_Dyn = "100*500"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub
        ''' <summary>
        ''' Rectangle and circle also copy their dimensions and colour back into InfoX; the other
        ''' shapes pass back only the name.
        ''' </summary>
        Public Sub ReadProfile_CONCRETE_CASTINPLACE_faster(ByRef InfoX As Info_PropFrame)
            Dim Flag_CallResult As Integer = -1
            Dim ProfileString_Dyn As String

            Select Case InfoX.FramePropType_SAP20

                Case SAP2000v1.eFramePropType.Rectangular
                    Dim sinfo_R As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcreteRectangle_PL With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_R.Get_PropFrame(Mycsimodel)
                    InfoX.T3 = sinfo_R.T3
                    InfoX.T2 = sinfo_R.T2
                    InfoX.Color = sinfo_R.Color
                    ProfileString_Dyn = sinfo_R.GetDynamicName()
                Case SAP2000v1.eFramePropType.Circle
                    Dim sinfo_O As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcreteCircle_D With {.ProfileName = InfoX.Name}
                    Flag_CallResult = sinfo_O.Get_PropFrame(Mycsimodel)
                    InfoX.T3 = sinfo_O.T3
                    InfoX.Color = sinfo_O.Color
                    ProfileString_Dyn = sinfo_O.GetDynamicName()

                Case SAP2000v1.eFramePropType.Concrete_L
                    Dim sinfo_L As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_Concrete_RCL With {.ProfileName = InfoX.Name}
                    sinfo_L.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_L.GetDynamicName()

                Case SAP2000v1.eFramePropType.ConcreteTee
                    Dim sinfo_TEE As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_Concrete_TEE With {.ProfileName = InfoX.Name}
                    sinfo_TEE.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_TEE.GetDynamicName()

                Case SAP2000v1.eFramePropType.ConcreteBox 'BOX-TUBE TUB
                    Dim sinfo_P As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcreteBox_P With {.ProfileName = InfoX.Name}
                    sinfo_P.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_P.GetDynamicName()

                Case SAP2000v1.eFramePropType.ConcretePipe
                    Dim sinfo_PD As New BIMLINKvY.BIMLINK.PropFrames.CPropFrame_ConcretePipe_PD With {.ProfileName = InfoX.Name}
                    sinfo_PD.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = sinfo_PD.GetDynamicName()

                Case SAP2000v1.eFramePropType.ConcreteCross : ProfileString_Dyn = "RCDX300*600-500*150*200"
                Case Else : ProfileString_Dyn = "600*250"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn
        End Sub

        ''' <summary>
        ''' Reads every frame section in the model into an Info_PropFrame with its type, material
        ''' and profile name. Units are set again so dimensions come back in kgf, mm and °C even if
        ''' they were changed after construction. An exception ends the loop with a message box, and
        ''' the sections read so far are still returned.
        ''' </summary>
        Public Function GetLOF_PropFrames() As List(Of Info_PropFrame)
            Dim ListPropFrames_Temp As New List(Of Info_PropFrame)
            Try
                Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
                Dim Nombres_Secciones As New InfoDB_PropFrames
                Dim Flag_CallResult As Integer
                Flag_CallResult = Model.PropFrame.GetNameList(Nombres_Secciones.NumberNames, Nombres_Secciones.MyName)

                LabelInfoWork.Text = "Reading Info Prop Frames From CSI"

                For cont = 0 To Nombres_Secciones.NumberNames - 1 'SE RECORRE EL TOTAL DE SECCIONES 
                    Dim DatNew As New Info_PropFrame With {.Name = Nombres_Secciones.MyName(cont)}

                    ' The type must be read before ReadProfile_Dimensions_faster, which chooses
                    ' its reader from FramePropType_SAP20; the status of this call and of the
                    ' material read is not checked.
                    Model.PropFrame.GetTypeOAPI(DatNew.Name, DatNew.FramePropType_SAP20)

                    Model.PropFrame.GetMaterial(DatNew.Name, DatNew.Matprop)

                    ' Fills the profile name and, for some types, dimensions and colour on the
                    ' same DatNew record before it is added to the list.
                    ReadProfile_Dimensions_faster(DatNew)
                    ListPropFrames_Temp.Add(DatNew)

                Next
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
            Return ListPropFrames_Temp
        End Function
    End Class

End Namespace
