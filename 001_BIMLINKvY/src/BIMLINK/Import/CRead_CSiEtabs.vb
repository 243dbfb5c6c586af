' Reads an ETABS model through its cSapModel API and turns what it finds into the program's
' InfoSTRU records, element counts and profile name strings. The grid, story and selection helpers
' each wrap one API call. They report success as a Boolean or as the raw integer code, and keep
' the latest code in mycallresult_int or m_CallResult. Count_elements drives the counting pass and
' calls Count_E_Frames_ByType before Count_E_Shells_ByType, because the first creates the
' KeyCODES_LABEL dictionary that both fill. ReadProfile_Dimensions routes a frame section by its
' eFramePropType to one family reader, which queries the API or delegates to a PropFrames helper
' and returns a name through the ByRef DynamicName.
Imports ETABSv1
Imports BIMLINKvY.BIMLINK.PropFrames

Namespace BIMLINK.Import


    ''' <summary>
    ''' One instance is bound to the single cSapModel given to its constructor, and every read in
    ''' the class goes through that model.
    ''' </summary>
    Public NotInheritable Class CRead_CSiEtabs


        Inherits BIMLINKvY.BMLINK.BimLinkCSI

        ''' <summary>
        ''' Written only in the constructor, through the _m_Mycsimodel backing field, because a
        ''' ReadOnly auto-property has no setter.
        ''' </summary>
        Public ReadOnly Property m_Mycsimodel As ETABSv1.cSapModel

        ''' <summary>
        ''' Starts at -1 until a call writes a code here. Several methods store their codes in
        ''' mycallresult_int instead, so this only reflects calls made by the methods that assign
        ''' it.
        ''' </summary>
        Public Property m_CallResult As Integer = -1

        ''' <summary>
        ''' Keeps the model for all later reads and hands the label to LabelInfoWork. Nothing is
        ''' read from the model at construction time.
        ''' </summary>
        Public Sub New(ByVal link As ETABSv1.cSapModel, ByVal label1 As System.Windows.Forms.Label)
            _m_Mycsimodel = link
            LabelInfoWork = label1
        End Sub


        ''' <summary>
        ''' Returns the same object as m_Mycsimodel.
        ''' </summary>
        Public ReadOnly Property Model As ETABSv1.cSapModel
            Get
                Return m_Mycsimodel
            End Get
        End Property
        ''' <summary>
        ''' Pass-through: the API fills n and names through ByRef, and the returned integer is its
        ''' status code, with 0 meaning success.
        ''' </summary>
        Public Function GetNameList_Of_Grids(ByRef n As Integer, ByRef names() As String) As Integer
            Return m_Mycsimodel.GridSys.GetNameList(n, names)
        End Function

        ''' <summary>
        ''' The three ByRef arguments come back filled by the API as parallel arrays, so
        ''' ObjectType(i) belongs to ObjectName(i) for i from 0 to NumberItems - 1.
        ''' </summary>
        Public Function GetSelected(ByRef NumberItems As Integer, ByRef ObjectType As Integer(),
                                    ByRef ObjectName As String()) As Integer
            Return m_Mycsimodel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)

        End Function

        ''' <summary>
        ''' Passes False to SelectObj.All and returns its status code unchanged. No selection list
        ''' is read back here.
        ''' </summary>
        Public Function GetAllSelected() As Integer
            Dim ReplaceSelection As Boolean = False
            Return m_Mycsimodel.SelectObj.All(ReplaceSelection)
        End Function

        ''' <summary>
        ''' Fills sinfo in place from the model's plate section named sinfo.Name. It must run before
        ''' the formatting overload below, which only reads T3 and T2.
        ''' </summary>
        Private Function Get_SteelPlate(ByRef sinfo As InfoSTRU.Info_PropFrame) As Integer
            Return m_Mycsimodel.PropFrame.GetPlate(sinfo.Name, sinfo.FileName, sinfo.Matprop, sinfo.T3, sinfo.T2, sinfo.Color, sinfo.Notes, sinfo.GUID)
        End Function

        ''' <summary>
        ''' Formats the plate name from the dimensions already in sinfo, so T3 = 0.3 and T2 = 0.012
        ''' give "PLATE0.3*0.012". ProfileString_Dyn is not read.
        ''' </summary>
        Private Function Get_SteelPlate(ByRef ProfileString_Dyn As String, ByRef sinfo As InfoSTRU.Info_PropFrame) As String
            Return String.Format("PLATE{0}*{1}", sinfo.T3, sinfo.T2)
        End Function

        ''' <summary>
        ''' Fills the non-prismatic fields of sinfo from the model's section named sinfo.Name and
        ''' returns the API status code.
        ''' </summary>
        Private Function Get_Variable(ByRef sinfo As InfoSTRU.Info_PropFrame) As Integer
            Return m_Mycsimodel.PropFrame.GetNonPrismatic(sinfo.Name, sinfo.NonPris_NumberItems, sinfo.NonPris_StartSEC, sinfo.NonPris_EndSEC, sinfo.NonPris_MyLength, sinfo.NonPris_MyTypee, sinfo.NonPris_EI33, sinfo.NonPris_EI22, sinfo.Color, sinfo.Notes, sinfo.GUID)

        End Function

        Private Function Get_Variable(ByRef ProfileString_Dyn As String, ByVal sinfo As InfoSTRU.Info_PropFrame) As String
            Return String.Format("{0}*{1}", 750, 50)
        End Function

        ''' <summary>
        ''' Requires r.Name to be set beforehand. The API fills every other field through ByRef.
        ''' Returns True only for code 0, and the raw code stays in mycallresult_int for callers
        ''' that need the reason.
        ''' </summary>
        Public Function GetInfoGridBase_GetGridSys_2(ByRef r As InfoSTRU.sInfo_GridRectangular) As Boolean

            Dim Resultado_b As Boolean = False

            ' The argument order follows the GetGridSys_2 signature, so the X and Y arrays line up
            ' index by index with NumXLines and NumYLines.
            Dim ResultCall_int As Integer = m_Mycsimodel.GridSys.GetGridSys_2(r.Name, r.Xo, r.Yo, r.RZ, r.GridSysType, r.NumXLines, r.NumYLines, r.GridLineIDX, r.GridLineIDY, r.OrdinateX, r.OrdinateY, r.VisibleX, r.VisibleY, r.BubbleLocX, r.BubbleLocY)
            mycallresult_int = ResultCall_int
            Select Case ResultCall_int
                Case 0
                    Resultado_b = True
            End Select
            Return Resultado_b
        End Function

        ''' <summary>
        ''' Same success pattern as the grid reader: True only when GetStories_2 returns 0. On any
        ''' other code r may hold partial data, and the caller should ignore it.
        ''' </summary>
        Public Function GetInfoStory_GetStories_2(ByRef r As InfoSTRU.sInfo_Story) As Boolean

            Dim Resultado_b As Boolean = False
            Dim ResultCall_int As Integer = m_Mycsimodel.Story.GetStories_2(r.BaseElevation, r.NumberStories, r.StoryNames, r.StoryElevations, r.StoryHeights, r.IsMasterStory, r.SimilarToStory, r.SpliceAbove, r.SpliceHeight, r.Color)
            mycallresult_int = ResultCall_int
            Select Case ResultCall_int
                Case 0
                    Resultado_b = True

            End Select


            Return Resultado_b



        End Function

        ''' <summary>
        ''' Builds a combined record for one grid system. Stories are read first, then the system
        ''' type, and then only the reader for that type is called. Any type string other than
        ''' "Cylindrical" or "Cartesian" leaves the origin fields at their defaults.
        ''' </summary>
        Public Function GetInfoGrid(ByVal GridName As String) As InfoSTRU.sInfo_GridAdvanced
            Dim r As New InfoSTRU.sInfo_GridAdvanced
            r.Name = GridName
            Try
                Dim INFO_s As New InfoSTRU.sInfo_Story

                ' If the story read fails, infoStories is left unset, but grid reading still goes
                ' on.
                If Me.GetInfoStory_GetStories_2(INFO_s) Then
                    r.infoStories = INFO_s

                End If
                ' The status code is kept but not checked. If the type lookup fails, r.GridSysType
                ' matches neither case below.
                mycallresult_int = m_Mycsimodel.GridSys.GetGridSysType(GridName, r.GridSysType)

                Select Case r.GridSysType
                    Case "Cylindrical"
                        ' The cylindrical reader always returns a record, so the origin is copied
                        ' even when that API call failed.
                        r.IGridRad = GetGridSysCylindrical(GridName)
                        r.Xo = r.IGridRad.Xo
                        r.Yo = r.IGridRad.Yo
                        r.RZ = r.IGridRad.RZ
                    Case "Cartesian"
                        Dim ir As New InfoSTRU.sInfo_GridRectangular
                        ir.Name = GridName
                        ' The Cartesian origin is copied only when GetGridSys_2 succeeded.
                        ' Otherwise IGridRect and the origin keep their defaults.
                        If Me.GetInfoGridBase_GetGridSys_2(ir) Then
                            r.IGridRect = ir
                            r.Xo = r.IGridRect.Xo
                            r.Yo = r.IGridRect.Yo
                            r.RZ = r.IGridRect.RZ
                        End If


                End Select
            Catch ex As Exception
                ' Any exception is shown to the user and swallowed. The method still returns r
                ' with whatever had been filled before the throw.
                MessageBox.Show(ex.Message)
            End Try

            Return r
        End Function


        ''' <summary>
        ''' Returns one record per Cartesian grid system whose details could be read. The result is
        ''' an empty array when the name list call fails or no grid matches.
        ''' </summary>
        Public Function GetInModel_AllRectangularGrids() As InfoSTRU.sInfo_GridRectangular()


            Dim Resultado As New List(Of InfoSTRU.sInfo_GridRectangular)



            Dim Aux_Namez As New InfoSTRU.NameListCounter


            ' The API fills three parallel outputs, so MyNames(i) has the type text MyLabels(i).
            mycallresult_int = m_Mycsimodel.GridSys.GetNameTypeList(Aux_Namez.NumberOfElements, Aux_Namez.MyNames, Aux_Namez.MyLabels)

            Select Case mycallresult_int
                Case 0
                    For i As Integer = 0 To Aux_Namez.NumberOfElements - 1
                        ' Object.Equals tolerates a Nothing label and compares exactly, so a label
                        ' such as "cartesian" in another case is skipped.
                        If Object.Equals("Cartesian", Aux_Namez.MyLabels(i)) Then

                            Dim Analizado As New InfoSTRU.sInfo_GridRectangular
                            Analizado.Name = Aux_Namez.MyNames(i)

                            ' Grids whose detail read fails are left out, so the array can be
                            ' shorter than the number of Cartesian names.
                            If Me.GetInfoGridBase_GetGridSys_2(Analizado) Then
                                Resultado.Add(Analizado)

                            End If
                        End If
                    Next
            End Select

            Return Resultado.ToArray
        End Function

        ''' <summary>
        ''' Collects every grid system labelled "Cylindrical". Unlike the rectangular version, each
        ''' match is added whether or not its detail read succeeded, so an entry may carry only its
        ''' name.
        ''' </summary>
        Public Function GetInModel_AllRadialGrids() As InfoSTRU.Info_GridRadial()

            Dim Resultado As New List(Of InfoSTRU.Info_GridRadial)



            Dim Aux_Namez As New InfoSTRU.NameListCounter


            mycallresult_int = m_Mycsimodel.GridSys.GetNameTypeList(Aux_Namez.NumberOfElements, Aux_Namez.MyNames, Aux_Namez.MyLabels)

            Select Case mycallresult_int
                Case 0
                    For i As Integer = 0 To Aux_Namez.NumberOfElements - 1
                        If Object.Equals("Cylindrical", Aux_Namez.MyLabels(i)) Then

                            Resultado.Add(GetGridSysCylindrical(Aux_Namez.MyNames(i)))




                        End If
                    Next
            End Select


            Return Resultado.ToArray
        End Function

        ''' <summary>
        ''' Only Name is set before the call. The API fills the rest through ByRef, and the status
        ''' code ends up in mycallresult_int rather than in the return value.
        ''' </summary>
        Public Function GetGridSysCylindrical(ByVal Name As String) As InfoSTRU.Info_GridRadial

            Dim r As New InfoSTRU.Info_GridRadial

            r.Name = Name
            mycallresult_int = m_Mycsimodel.GridSys.GetGridSysCylindrical(r.Name,
                                                                          r.Xo, r.Yo, r.RZ, r.StoryRangeIsDefault, r.TopStory, r.BottomStory, r.BubbleSize, r.GridColor, r.NumRLines,
                                                                          r.GridLineIDR,
                                                                          r.OrdinateR,
                                                                          r.VisibleR, r.BubbleLocR,
                                                                          r.NumTLines,
                                                                          r.GridLineIDT,
                                                                          r.OrdinateT,
                                                                          r.VisibleT, r.BubbleLocT)

            Return r
        End Function

        ''' <summary>
        ''' Fills the NBase_ counters in a fixed order and reports progress steps 1 to 7 after each
        ''' stage. The worker must have WorkerReportsProgress enabled, or ReportProgress throws
        ''' InvalidOperationException. Frame classification runs before shell classification because
        ''' Count_E_Frames_ByType creates KeyCODES_LABEL.
        ''' </summary>
        Public Sub Count_elements(ByVal BWORKER As System.ComponentModel.BackgroundWorker)

            ''Grids               
            Me.NBase_Grids = m_Mycsimodel.GridSys.Count()
            ' Progress values here are step numbers from 1 to 7, not percentages, so a handler
            ' that expects 0 to 100 would see the bar barely move.
            BWORKER.ReportProgress(1)
            Me.NBase_Story = Me.GetNumber_Stories()

            BWORKER.ReportProgress(2)
            ''Materials
            Me.NBase_Materials = m_Mycsimodel.PropMaterial.Count()
            BWORKER.ReportProgress(3)
            ''Frames
            Me.NBase_Frames = m_Mycsimodel.FrameObj.Count("All")
            BWORKER.ReportProgress(4)
            Me.NBase_Shells = m_Mycsimodel.AreaObj.Count()
            BWORKER.ReportProgress(5)
            Me.Count_E_Frames_ByType()
            BWORKER.ReportProgress(6)
            Me.Count_E_Shells_ByType()
            BWORKER.ReportProgress(7)
        End Sub


        ''' <summary>
        ''' Returns the count the API wrote into Number_stories. The status code in result is
        ''' ignored, so a failed call returns whatever value was left there, starting from -1.
        ''' </summary>
        Public Function GetNumber_Stories() As Integer

            Dim Number_stories As Integer = -1
            Dim Nari(-1) As String

            Dim result = m_Mycsimodel.Story.GetNameList(Number_stories, Nari)

            Return Number_stories


        End Function


        ''' <summary>
        ''' Finds the frame's two end points, reads their Cartesian coordinates, and lets the base
        ''' class classify the frame from them. m_CallResult is overwritten at each step, so only
        ''' the base-class code is returned and earlier failures are hidden.
        ''' </summary>
        Public Function GetDesignOrientation(ByVal name As String, ByRef FrameDesignOrient As InfoSTRU.eBIM_FrameDesignOrientation) As Integer
            Dim InicioPuntoINfo As New InfoSTRU.Info_Point
            Dim FINALPuntoINfo As New InfoSTRU.Info_Point

            m_CallResult = m_Mycsimodel.FrameObj.GetPoints(name, InicioPuntoINfo.Name, FINALPuntoINfo.Name)
            m_CallResult = Me.m_Mycsimodel.PointObj.GetCoordCartesian(InicioPuntoINfo.Name, InicioPuntoINfo.X, InicioPuntoINfo.Y, InicioPuntoINfo.Z)
            m_CallResult = Me.m_Mycsimodel.PointObj.GetCoordCartesian(FINALPuntoINfo.Name, FINALPuntoINfo.X, FINALPuntoINfo.Y, FINALPuntoINfo.Z)

            m_CallResult = MyBase.GetDesignOrientation(FrameDesignOrient, InicioPuntoINfo, FINALPuntoINfo)


            Return m_CallResult


        End Function
        ''' <summary>
        ''' Classifies every frame as beam, column or brace from its geometry and counts each group.
        ''' For each frame it also adds a "2_" key to KeyCODES_LABEL. It recreates the dictionary,
        ''' so it must run before Count_E_Shells_ByType, which adds to it.
        ''' </summary>
        Private Sub Count_E_Frames_ByType()
            Me.KeyCODES_LABEL = New SortedDictionary(Of String, String)


            ''BEAMS_____________________________________________________________________
            Try
                Dim InfoObjFramesEnEtabs As New InfoSTRU.Info_DB_AreaObjects
                ' Frame labels are read into an Info_DB_AreaObjects record, which only serves as a
                ' holder for the four parallel arrays.
                mycallresult_int = m_Mycsimodel.FrameObj.GetLabelNameList(InfoObjFramesEnEtabs.NumberNames, InfoObjFramesEnEtabs.MyName, InfoObjFramesEnEtabs.MyLabel, InfoObjFramesEnEtabs.MyStory)

                'Clasificamos farmes como VIGA_COLUMNA
                Dim estatusdedesigorist = InfoSTRU.eBIM_FrameDesignOrientation.Beam
                Dim aux_poto As New List(Of String)
                For i As Integer = 0 To InfoObjFramesEnEtabs.NumberNames - 1
                    Dim valornamegglobal = InfoObjFramesEnEtabs.MyName(i)
                    ' Substring(0, 1) throws on an empty label, and that exception is caught below
                    ' and shown to the user.
                    Dim labeldifer As String = InfoObjFramesEnEtabs.MyLabel(i).Substring(0, 1)
                    Dim labelresult As String = String.Empty

                    ' estatusdedesigorist is declared outside the loop and passed ByRef, so each
                    ' frame's orientation is written into the same variable.
                    Me.GetDesignOrientation(valornamegglobal, estatusdedesigorist)

                    ' Any orientation not listed here leaves labelresult empty. The entry then
                    ' becomes "_name" and falls into none of the three buckets below.
                    Select Case estatusdedesigorist
                        Case InfoSTRU.eBIM_FrameDesignOrientation.Beam
                            labelresult = "B"
                        Case InfoSTRU.eBIM_FrameDesignOrientation.Brace
                            labelresult = "D"
                        Case InfoSTRU.eBIM_FrameDesignOrientation.Column
                            labelresult = "C"
                        Case InfoSTRU.eBIM_FrameDesignOrientation.Null, InfoSTRU.eBIM_FrameDesignOrientation.Other
                            labelresult = "L"
                    End Select
                    ' Whichever branch runs, labeldifer ends up equal to labelresult, so the
                    ' geometric class always replaces the first letter of the model label.
                    If labeldifer.Equals(labelresult) Then

                    Else
                        labeldifer = labelresult

                    End If
                    aux_poto.Add(labeldifer)


                    ' Example: frame "F12" whose label is "B5" but which is classified as Column
                    ' gets key "2_F12" and value "2_C_F12". The "2_" prefix keeps frame keys apart
                    ' from the "5_" shell keys. A repeated frame name makes Add throw, and that is
                    ' caught below.
                    Dim kk2 As String = String.Format("2_{0}", valornamegglobal)
                    Dim Valor2 As String = String.Format("2_{0}_{1}", labeldifer, valornamegglobal)
                    Me.KeyCODES_LABEL.Add(kk2, Valor2)

                Next

                Dim PROCESODE_NAMESPACES As New List(Of String)
                ' aux_poto was filled in the same order as MyName, so index i in both refers to
                ' the same frame.
                Dim carraydd = aux_poto.ToArray

                For i As Integer = 0 To InfoObjFramesEnEtabs.NumberNames - 1
                    PROCESODE_NAMESPACES.Add(String.Format("{0}_{1}", carraydd(i), InfoObjFramesEnEtabs.MyName(i)))
                Next


                ' The first two characters pick the bucket: "C_F12" goes to columns. Entries
                ' marked "L_" (Null or Other) and entries with an empty letter are counted in no
                ' bucket.
                Dim Processo_B = PROCESODE_NAMESPACES.Where(Function(m) m.Substring(0, 2) = "B_")
                Dim Processo_C = PROCESODE_NAMESPACES.Where(Function(m) m.Substring(0, 2) = "C_")
                Dim Processo_D = PROCESODE_NAMESPACES.Where(Function(m) m.Substring(0, 2) = "D_")


                Dim listab As New List(Of String)
                Dim listac As New List(Of String)
                Dim listad As New List(Of String)


                listab = Processo_B.ToList
                listac = Processo_C.ToList
                listad = Processo_D.ToList

                'para cad 1 cambiamos nombrespace
                Dim UPDATENAME_NAMESPACE_VIGAS As New List(Of String)
                ' Stripping the two-character prefix gives back the bare frame names, for example
                ' "C_F12" becomes "F12". Only the list counts are used afterwards.
                For Each o As String In listab
                    UPDATENAME_NAMESPACE_VIGAS.Add(o.Substring(2))
                Next
                Dim UPDATENAME_NAMESPACE_COL As New List(Of String)
                For Each o As String In listac
                    UPDATENAME_NAMESPACE_COL.Add(o.Substring(2))
                Next

                Dim UPDATENAME_NAMESPACE_BRACE As New List(Of String)
                For Each o As String In listad
                    UPDATENAME_NAMESPACE_BRACE.Add(o.Substring(2))
                Next


                Me.NBase_Frames_Beams = UPDATENAME_NAMESPACE_VIGAS.Count
                Me.NBase_Frames_Cols = UPDATENAME_NAMESPACE_COL.Count
                Me.NBase_Frames_Braces = UPDATENAME_NAMESPACE_BRACE.Count

            Catch ex As Exception
                ' A failure anywhere in the loop shows the full exception text and leaves the
                ' NBase_Frames_ counters as they were before the call.
                MessageBox.Show(ex.ToString())
            End Try

        End Sub

        ''' <summary>
        ''' Groups area objects by the first letter of their model label ("F" slab, "W" wall, "A"
        ''' opening) and adds a "5_" key for each to KeyCODES_LABEL. It has no Try, so an empty
        ''' label or a duplicate key throws to the caller.
        ''' </summary>
        Private Sub Count_E_Shells_ByType()
            Dim InfoObjFramesEnEtabs As New InfoSTRU.Info_DB_AreaObjects


            mycallresult_int = m_Mycsimodel.AreaObj.GetLabelNameList(InfoObjFramesEnEtabs.NumberNames, InfoObjFramesEnEtabs.MyName, InfoObjFramesEnEtabs.MyLabel, InfoObjFramesEnEtabs.MyStory)

            For i As Integer = 0 To InfoObjFramesEnEtabs.NumberNames - 1
                Dim valornamegglobal = InfoObjFramesEnEtabs.MyName(i)
                Dim labeldifer As String = InfoObjFramesEnEtabs.MyLabel(i).Substring(0, 1)
                ' Example: area "A7" with label "W3" gets key "5_A7" and value "5_W_A7", and its
                ' entry "W_A7" below counts as a wall. Unlike frames, the label letter is kept as
                ' read from the model.
                Dim kk2 As String = String.Format("5_{0}", valornamegglobal)
                Dim Valor2 As String = String.Format("5_{0}_{1}", labeldifer, valornamegglobal)
                Me.KeyCODES_LABEL.Add(kk2, Valor2)

            Next
            Dim PROCESODE_NAMESPACES As New List(Of String)
            For i As Integer = 0 To InfoObjFramesEnEtabs.NumberNames - 1
                PROCESODE_NAMESPACES.Add(String.Format("{0}_{1}", InfoObjFramesEnEtabs.MyLabel(i).Substring(0, 1), InfoObjFramesEnEtabs.MyName(i)))

            Next

            ' Labels starting with any other letter fall into none of the three lists, so the
            ' three counts can add up to less than NBase_Shells.
            Dim Proce_SLABS = PROCESODE_NAMESPACES.Where(Function(m) m.Substring(0, 2) = "F_")
            Dim Proce_WALL = PROCESODE_NAMESPACES.Where(Function(m) m.Substring(0, 2) = "W_")
            Dim Proce_OPENS = PROCESODE_NAMESPACES.Where(Function(m) m.Substring(0, 2) = "A_")

            Dim LISTA_WALL_SLABS As New List(Of String)
            Dim LISTA_WALL_WALLS As New List(Of String)
            Dim LISTA_WALL_OPEN As New List(Of String)

            Dim LISTA_WALL_SLABS2 As List(Of String)
            Dim LISTA_WALL_WALLS2 As List(Of String)
            Dim LISTA_WALL_OPEN2 As List(Of String)

            LISTA_WALL_SLABS = Proce_SLABS.ToList
            LISTA_WALL_SLABS2 = New List(Of String)
            For Each o As String In LISTA_WALL_SLABS
                LISTA_WALL_SLABS2.Add(o.Substring(2))

            Next

            LISTA_WALL_WALLS = Proce_WALL.ToList
            LISTA_WALL_WALLS2 = New List(Of String)

            For Each o As String In LISTA_WALL_WALLS
                LISTA_WALL_WALLS2.Add(o.Substring(2))
            Next

            LISTA_WALL_OPEN = Proce_OPENS.ToList
            LISTA_WALL_OPEN2 = New List(Of String)
            For Each o As String In LISTA_WALL_OPEN
                LISTA_WALL_OPEN2.Add(o.Substring(2))
            Next

            Me.NBase_Shells_Slabs = LISTA_WALL_SLABS2.Count
            Me.NBase_Shells_Walls = LISTA_WALL_WALLS2.Count
            Me.NBase_Shells_Openings = LISTA_WALL_OPEN2.Count

        End Sub


        ''' <summary>
        ''' Reads a section-designer section shape by shape and builds a name from each shape it
        ''' knows. Every successful shape overwrites DynamicName, so with several shapes the last
        ''' one read decides the result. If GetSDSection fails, DynamicName is left untouched.
        ''' </summary>
        Public Sub Read_ProfileDimensions_SD(ByRef [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)
            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            m_CallResult = Me.m_Mycsimodel.PropFrame.GetSDSection(INFOCOL.Name, INFOCOL.Matprop, INFOCOL.SD_NUMBEROFSHAPES, INFOCOL.SD_SHAPANAMES, INFOCOL.SD_MYTYPES, INFOCOL.SD_DESIGNTYPE, INFOCOL.Color, INFOCOL.Notes, INFOCOL.GUID)

            If m_CallResult = 0 Then

                ' SD_NUMBEROFSHAPES and the SD_ arrays come back together from GetSDSection, so
                ' index i selects the same shape in SD_SHAPANAMES and SD_MYTYPES.
                For i As Integer = 0 To INFOCOL.SD_NUMBEROFSHAPES - 1

                    Select Case INFOCOL.SD_MYTYPES(i)

                        ' Shape type 101 is read with GetSolidRect. Only T3 and T2 are kept for
                        ' the name, so T3 = 0.6 and T2 = 0.3 give "0.6*0.3". String.Format uses
                        ' the current culture, so the decimal separator can change.
                        Case 101
                            Dim A As String = String.Empty
                            Dim B_d As Double = 0.0
                            Dim C_d As Double = 0.0
                            Dim DDD As Boolean = False
                            Dim E As String = String.Empty
                            Dim F As Double = 0.0

                            m_CallResult = Me.m_Mycsimodel.PropFrame.SDShape.GetSolidRect(INFOCOL.Name, INFOCOL.SD_SHAPANAMES(i), INFOCOL.Matprop, A, INFOCOL.Color, B_d, C_d, INFOCOL.T3, INFOCOL.T2, F, DDD, E)
                            If m_CallResult = 0 Then
                                INFOCOL.ProfileString = String.Format("{0}*{1}", INFOCOL.T3, INFOCOL.T2)
                                DynamicName = INFOCOL.ProfileString
                            Else

                            End If

                        ' Shape type 102 is read with GetSolidCircle, and only the diameter T3
                        ' enters the name: T3 = 0.5 gives "D0.5".
                        Case 102
                            Dim A As String = String.Empty
                            Dim B_d As Boolean = False
                            Dim C_d As String = String.Empty
                            Dim D_d As Integer = -1
                            Dim E_d As Double = 0.0
                            Dim F As String = ""
                            m_CallResult = Me.m_Mycsimodel.PropFrame.SDShape.GetSolidCircle(INFOCOL.Name, INFOCOL.SD_SHAPANAMES(i), INFOCOL.Matprop, A, INFOCOL.Color, INFOCOL.SD_X, INFOCOL.SD_Y, INFOCOL.T3, B_d, D_d, INFOCOL.SD_ROTATION, E_d, F, C_d)
                            If m_CallResult = 0 Then
                                INFOCOL.ProfileString = String.Format("D{0}", INFOCOL.T3)
                                DynamicName = INFOCOL.ProfileString
                            Else

                            End If
                        Case 61, 62, 63, 64, 65
                            Dim TIPO_CONCRETO_d As String = String.Empty

                            Dim CASE_MYTYPE_int As Integer = -1
                            CASE_MYTYPE_int = INFOCOL.SD_MYTYPES(i)

                            Select Case CASE_MYTYPE_int
                                Case 61
                                    ' The tee name joins height, flange width, flange thickness
                                    ' and web thickness with dashes and ends with two fixed zeros,
                                    ' for example "TC0.6-0.4-0.1-0.2-0-0".
                                    m_CallResult = Me.m_Mycsimodel.PropFrame.SDShape.GetConcreteTee(INFOCOL.Name, INFOCOL.SD_SHAPANAMES(i), INFOCOL.Matprop, TIPO_CONCRETO_d, INFOCOL.Color, INFOCOL.SD_X, INFOCOL.SD_Y, INFOCOL.CTEE_H, INFOCOL.CTEE_BF, INFOCOL.CTEE_TF, INFOCOL.CTEE_TWF, INFOCOL.SD_ROTATION, INFOCOL.CTEE_MIRROR2)
                                    If m_CallResult = 0 Then
                                        INFOCOL.ProfileString = String.Format("TC{0}-{1}-{2}-{3}-{4}-{5}", INFOCOL.CTEE_H, INFOCOL.CTEE_BF, INFOCOL.CTEE_TF, INFOCOL.CTEE_TWF, 0, 0)
                                        DynamicName = INFOCOL.ProfileString
                                    Else

                                    End If
                                Case 62
                                    m_CallResult = Me.m_Mycsimodel.PropFrame.SDShape.GetConcreteL(INFOCOL.Name, INFOCOL.SD_SHAPANAMES(i), INFOCOL.Matprop, TIPO_CONCRETO_d, INFOCOL.Color, INFOCOL.SD_X, INFOCOL.SD_Y, INFOCOL.CTEE_H, INFOCOL.CTEE_BF, INFOCOL.CTEE_TF, INFOCOL.CTEE_TWF, INFOCOL.SD_ROTATION, INFOCOL.CTEE_MIRROR2, INFOCOL.CTEE_MIRROR3)

                                    If m_CallResult = 0 Then
                                        ' The format has four placeholders, so only the first four
                                        ' values appear, for example "L0.6*0.4*0.1*0.2".
                                        INFOCOL.ProfileString = String.Format("L{0}*{1}*{2}*{3}", INFOCOL.CTEE_H, INFOCOL.CTEE_BF, INFOCOL.CTEE_TF, INFOCOL.CTEE_TWF, 10, 0, 0)
                                        DynamicName = INFOCOL.ProfileString
                                    Else

                                    End If
                                Case 63
                                    INFOCOL.ProfileString = "CONCRETE_BOX_100*100"
                                Case 64
                                    INFOCOL.ProfileString = "CONCRETE_PIPE_100*100"
                                Case 65
                                    INFOCOL.ProfileString = "CONCRETE_CROSS_100*100"

                            End Select

                        Case 301, 302, 303, 304

                        Case Else
                            ' An unknown shape type shows one message per shape and does not stop
                            ' the loop, so later shapes can still set DynamicName.
                            MessageBox.Show("SHAPE not implemented: " & INFOCOL.SD_MYTYPES(i).ToString & " : " & INFOCOL.SD_SHAPANAMES(i))
                    End Select
                Next
            Else

            End If


        End Sub


        ''' <summary>
        ''' Entry point for naming a frame section: it picks the reader for the section's family
        ''' from frametype. DynamicName is ByRef and keeps its incoming value whenever the chosen
        ''' reader assigns nothing. DbChannel is listed in the hot-rolled group, so that reader
        ''' handles it rather than the special-case one.
        ''' </summary>
        Public Sub ReadProfile_Dimensions(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)

            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype
                Case eFramePropType.SD
                    Me.Read_ProfileDimensions_SD([frametype], infoNameinfo, DynamicName)

                Case eFramePropType.I, eFramePropType.Channel, eFramePropType.T, eFramePropType.Angle, eFramePropType.DblAngle, eFramePropType.Box, eFramePropType.Pipe, eFramePropType.DbChannel, eFramePropType.SteelPlate, eFramePropType.SteelRod
                    Me.ReadProfile_STEEL_HOTROLLED([frametype], infoNameinfo, DynamicName)

                Case eFramePropType.Cold_C, eFramePropType.Cold_2C, eFramePropType.Cold_Z, eFramePropType.Cold_L, eFramePropType.Cold_2L, eFramePropType.Cold_Hat, eFramePropType.Cold_Box, eFramePropType.Cold_I, eFramePropType.Cold_Pipe, eFramePropType.Cold_T
                    Me.ReadProfile_STEEL_COLD([frametype], infoNameinfo, DynamicName)

                Case eFramePropType.Bridge, eFramePropType.PCCGirderI, eFramePropType.PCCGirderU, eFramePropType.PCCGirderSuperT
                    Me.ReadProfile_CONCRETE_PRECAST([frametype], infoNameinfo, DynamicName)

                Case eFramePropType.Rectangular, eFramePropType.Circle, eFramePropType.Concrete_L, eFramePropType.ConcreteTee, eFramePropType.ConcreteBox, eFramePropType.ConcretePipe, eFramePropType.ConcreteCross
                    Me.ReadProfile_CONCRETE_CASTINPLACE([frametype], infoNameinfo, DynamicName)

                Case eFramePropType.BuiltupICoverplate, eFramePropType.BuiltupIHybrid, eFramePropType.BuiltupUHybrid, eFramePropType.FilledTube, eFramePropType.FilledPipe, eFramePropType.EncasedRectangle, eFramePropType.EncasedCircle
                    Me.ReadProfile_STEEL_CONCRETE_BUILT_UP([frametype], infoNameinfo, DynamicName)
                Case Else
                    Me.ReadProfile_CASE_SPECIALS([frametype], infoNameinfo, DynamicName)

            End Select

        End Sub


        ''' <summary>
        ''' Handles the types no family group claims, plus a few listed for completeness. Auto,
        ''' General, Trapezoidal, DbChannel and SD all leave DynamicName untouched.
        ''' </summary>
        Public Sub ReadProfile_CASE_SPECIALS(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)
            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype


                Case eFramePropType.Auto
                    Exit Sub
                Case eFramePropType.General, eFramePropType.Trapezoidal
                    Exit Sub
                Case eFramePropType.Variable
                    ' The reading overload must run first so that INFOCOL holds the non-prismatic
                    ' data before the naming overload is called.
                    mycallresult_int = Get_Variable(INFOCOL)
                    DynamicName = Get_Variable("", INFOCOL)

                Case eFramePropType.DbChannel
                    Exit Sub
                Case eFramePropType.SD
                    Exit Sub

            End Select

        End Sub

        Public Sub ReadProfile_STEEL_CONCRETE_BUILT_UP(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)
            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype
                Case eFramePropType.FilledTube
                    Dim NSCARBONDRY As New CPropFrame_ConcreteFilled_PL
                    ' Each helper receives the profile name first, then reads from the model, then
                    ' builds its name. Every helper branch in this class follows that same
                    ' three-step order.
                    NSCARBONDRY.ProfileName = INFOCOL.Name
                    NSCARBONDRY.Get_PropFrame(m_Mycsimodel)
                    DynamicName = NSCARBONDRY.GetDynamicName()

                Case eFramePropType.FilledPipe

                Case eFramePropType.EncasedRectangle

                Case eFramePropType.EncasedCircle

                Case eFramePropType.BuiltupICoverplate
                    Dim I_PLATE As New cPropFrame_I_COVERPLATE_I
                    I_PLATE.ProfileName = INFOCOL.Name
                    I_PLATE.Get_PropFrame(m_Mycsimodel)
                    DynamicName = I_PLATE.GetDynamicName()
                Case eFramePropType.BuiltupIHybrid, eFramePropType.BuiltupUHybrid
                    DynamicName = "B_WLD_A600*250*10*25"

            End Select
        End Sub

        ''' <summary>
        ''' Names hot-rolled steel sections. Double angles and double channels are read directly
        ''' through the API and formatted here. The other shapes are handed to PropFrames helpers,
        ''' or to the plate and rod routines.
        ''' </summary>
        Public Sub ReadProfile_STEEL_HOTROLLED(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)

            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype
                Case eFramePropType.DblAngle
                    Dim _Txt As String = INFOCOL.Notes
                    Dim _GU As String = INFOCOL.GUID

                    ' Notes and GUID go through locals that the API writes into, and the locals
                    ' are then copied back into INFOCOL.
                    m_CallResult = m_Mycsimodel.PropFrame.GetDblAngle(INFOCOL.Name, INFOCOL.FileName, INFOCOL.Matprop, INFOCOL.T3, INFOCOL.T2, INFOCOL.TF, INFOCOL.TW, INFOCOL.DistBack2Back, INFOCOL.Color, _Txt, _GU)
                    INFOCOL.GUID = _GU
                    INFOCOL.Notes = _Txt
                    Select Case m_CallResult
                        Case 0

                            ' Name example: T3 = 200, TF = 10, DistBack2Back = 12, TW = 10 and T2
                            ' = 150 give "T200-22-10-150". The back-to-back gap is added to the
                            ' flange thickness. DynamicName is set only when the call returns 0.
                            DynamicName = String.Format("T{0}-{1}-{2}-{3}", INFOCOL.T3, INFOCOL.TF + INFOCOL.DistBack2Back, INFOCOL.TW, INFOCOL.T2)
                    End Select
                Case eFramePropType.DbChannel
                    Dim _Txt As String = INFOCOL.Notes
                    Dim _GU As String = INFOCOL.GUID

                    m_CallResult = m_Mycsimodel.PropFrame.GetDblChannel(INFOCOL.Name, INFOCOL.FileName, INFOCOL.Matprop, INFOCOL.T3, INFOCOL.T2, INFOCOL.TF, INFOCOL.TW, INFOCOL.DistBack2Back, INFOCOL.Color, _Txt, _GU)
                    INFOCOL.GUID = _GU
                    INFOCOL.Notes = _Txt

                    Select Case m_CallResult
                        Case 0

                            ' Name example: T3 = 300, TW = 8, DistBack2Back = 10, TF = 12 and T2 =
                            ' 90 give "WI300-18.00-12-90". Only the combined web value is forced
                            ' to two decimals.
                            DynamicName = String.Format("WI{0}-{1:0.00}-{2}-{3}", INFOCOL.T3, INFOCOL.TW + INFOCOL.DistBack2Back, INFOCOL.TF, INFOCOL.T2)
                    End Select
                Case eFramePropType.I
                    Dim PROCPERFIL As New CPropFrame_Steel_I
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)

                    ' The I-section helper is the only hot-rolled one that takes an argument in
                    ' GetDynamicName. Here it is False.
                    DynamicName = PROCPERFIL.GetDynamicName(False)
                Case eFramePropType.Channel

                    Dim PROCPERFIL As New CPropFrame_SteelChannel_C
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)

                    DynamicName = PROCPERFIL.GetDynamicName()
                Case eFramePropType.T


                    Dim PROCPERFIL As New CPropFrame_SteelTEE_T
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)

                    DynamicName = PROCPERFIL.GetDynamicName()
                Case eFramePropType.Angle
                    Dim PROCPERFIL As New CPropFrame_SteelAngle_L
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)
                    DynamicName = PROCPERFIL.GetDynamicName()
                Case eFramePropType.Box
                    Dim PROCPERFIL As New CPropFrame_SteelBox_P
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)
                    DynamicName = PROCPERFIL.GetDynamicName()
                Case eFramePropType.Pipe
                    Dim PROCPERFIL As New CPropFrame_SteelPipe_CHS
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)
                    DynamicName = PROCPERFIL.GetDynamicName()
                Case eFramePropType.SteelPlate
                    ' The plate reading overload runs first so that T3 and T2 are filled before
                    ' the naming overload formats them.
                    Me.mycallresult_int = Get_SteelPlate(INFOCOL)
                    DynamicName = Get_SteelPlate("", INFOCOL)
                Case eFramePropType.SteelRod
                    ' Get_SteelRod receives DynamicName and INFOCOL.T3 directly. T3 has not been
                    ' read from the model at this point.
                    Me.mycallresult_int = Get_SteelRod(DynamicName, INFOCOL.T3)

                Case eFramePropType.Rectangular
                    Exit Sub

                Case eFramePropType.Circle
                    Exit Sub

                Case eFramePropType.General
                    Exit Sub

            End Select

        End Sub

        ''' <summary>
        ''' Names cold-formed sections. Its double-angle and double-channel branches match the
        ''' hot-rolled ones, and any type without a branch leaves DynamicName unchanged.
        ''' </summary>
        Public Sub ReadProfile_STEEL_COLD(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)

            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype
                Case eFramePropType.DblAngle
                    Dim _Txt As String = INFOCOL.Notes
                    Dim _GU As String = INFOCOL.GUID

                    m_CallResult = m_Mycsimodel.PropFrame.GetDblAngle(INFOCOL.Name, INFOCOL.FileName, INFOCOL.Matprop, INFOCOL.T3, INFOCOL.T2, INFOCOL.TF, INFOCOL.TW, INFOCOL.DistBack2Back, INFOCOL.Color, _Txt, _GU)
                    INFOCOL.GUID = _GU
                    INFOCOL.Notes = _Txt
                    Select Case m_CallResult
                        Case 0

                            DynamicName = String.Format("T{0}-{1}-{2}-{3}", INFOCOL.T3, INFOCOL.TF + INFOCOL.DistBack2Back, INFOCOL.TW, INFOCOL.T2)
                    End Select
                Case eFramePropType.DbChannel
                    Dim _Txt As String = INFOCOL.Notes
                    Dim _GU As String = INFOCOL.GUID

                    m_CallResult = m_Mycsimodel.PropFrame.GetDblChannel(INFOCOL.Name, INFOCOL.FileName, INFOCOL.Matprop, INFOCOL.T3, INFOCOL.T2, INFOCOL.TF, INFOCOL.TW, INFOCOL.DistBack2Back, INFOCOL.Color, _Txt, _GU)
                    INFOCOL.GUID = _GU
                    INFOCOL.Notes = _Txt

                    Select Case m_CallResult
                        Case 0

                            DynamicName = String.Format("WI{0}-{1:0.00}-{2}-{3}", INFOCOL.T3, INFOCOL.TW + INFOCOL.DistBack2Back, INFOCOL.TF, INFOCOL.T2)
                    End Select
                Case eFramePropType.Cold_C

                Case eFramePropType.Cold_Box

            End Select

        End Sub

        ''' <summary>
        ''' Names cast-in-place concrete sections. Each shape is delegated to its PropFrames helper,
        ''' and only the rectangle and circle branches keep the helper's status code in
        ''' m_CallResult.
        ''' </summary>
        Public Sub ReadProfile_CONCRETE_CASTINPLACE(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)
            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype
                Case eFramePropType.Rectangular
                    Dim PROCPERFIL As New CPropFrame_ConcreteRectangle_PL
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)
                    DynamicName = PROCPERFIL.GetDynamicName()
                Case eFramePropType.Circle
                    Dim PROCPERFIL As New CPropFrame_ConcreteCircle_D
                    PROCPERFIL.ProfileName = infoNameinfo
                    Me.m_CallResult = PROCPERFIL.Get_PropFrame(m_Mycsimodel)

                    DynamicName = PROCPERFIL.GetDynamicName
                Case eFramePropType.Concrete_L
                    Dim RCL_BIM As New CPropFrame_Concrete_RCL
                    RCL_BIM.ProfileName = INFOCOL.Name
                    RCL_BIM.Get_PropFrame(m_Mycsimodel)
                    DynamicName = RCL_BIM.GetDynamicName()
                Case eFramePropType.ConcreteTee
                    Dim RCL_BIM As New CPropFrame_Concrete_TEE
                    RCL_BIM.ProfileName = INFOCOL.Name
                    RCL_BIM.Get_PropFrame(m_Mycsimodel)
                    DynamicName = RCL_BIM.GetDynamicName()

                Case eFramePropType.ConcreteBox
                    Dim PROCPERFIL As New CPropFrame_ConcreteBox_P
                    PROCPERFIL.ProfileName = INFOCOL.Name
                    PROCPERFIL.Get_PropFrame(m_Mycsimodel)

                    DynamicName = PROCPERFIL.GetDynamicName()

                Case eFramePropType.ConcretePipe
                    Dim PROCPERFIL As New CPropFrame_ConcretePipe_PD
                    PROCPERFIL.ProfileName = INFOCOL.Name
                    PROCPERFIL.Get_PropFrame(m_Mycsimodel)
                    DynamicName = PROCPERFIL.GetDynamicName()

                Case eFramePropType.ConcreteCross
                    DynamicName = "RCDX300*600-500*150*200"

            End Select

        End Sub

        Public Sub ReadProfile_CONCRETE_PRECAST(ByVal [frametype] As eFramePropType, ByVal infoNameinfo As String, ByRef DynamicName As String)
            Dim INFOCOL As New InfoSTRU.Info_PropFrame
            INFOCOL.Name = infoNameinfo

            Select Case frametype
                Case eFramePropType.Bridge

                Case eFramePropType.PCCGirderU

                Case eFramePropType.PCCGirderSuperT

                Case eFramePropType.PCCGirderI

                    Dim RCL_BIM As New cPropFrame_PRECAST_I
                    RCL_BIM.ProfileName = INFOCOL.Name
                    RCL_BIM.Get_PropFrame(m_Mycsimodel)
                    DynamicName = RCL_BIM.GetDynamicName(True)
            End Select

        End Sub


        ''' <summary>
        ''' Assigns the ten hot-rolled shape names fixed integer values from 0 to 9. The names match
        ''' the eFramePropType members handled in ReadProfile_STEEL_HOTROLLED.
        ''' </summary>
        Public Enum HorRolled As Integer
            DblAngle = 0
            DbChannel = 1
            Angle = 2
            Box = 3
            Channel = 4
            I = 5
            Pipe = 6
            SteelPlate = 7
            SteelRod = 8
            T = 9
        End Enum


    End Class


End Namespace
