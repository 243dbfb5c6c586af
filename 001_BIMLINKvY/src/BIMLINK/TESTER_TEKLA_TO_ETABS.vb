' Copies grid and story data read from a Tekla model into a CSi model held by the export writers.
' Each function asks the Tekla reader for story or rectangular-grid records and passes them to the
' writer's model API or its grid helpers, so data moves one way, from reader to writer. Separate
' entry points take an ETABS, a SAP2000 and a CSiBridge writer; the last two are overloads of one
' name. Every function catches exceptions and shows them in a message box instead of rethrowing,
' and returns its initial False.
Imports BIMLINKvY.BIMLINK.CLASS_MESSAGES
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports BIMLINKvY.BIMLINK.InfoSTRU
Namespace BIMLINK
    Public NotInheritable Class TESTER_TEKLA_TO_ETABS
        Public Shared Function Import_GridSyste_CARTESIAN_From_TEKLA_TO_ETABS(TeklaReader As Import.CRead_Tekla2019, EtabsWriter As Export.CWrite_CSiEtabs) As Boolean
            Dim myReturn_Value As Boolean = 0
            Try
                With TeklaReader
                    Dim myStory = .Get_InfoStoryGrid_0
                    Dim myGrid = .Get_Info_RectangularGrid

                    With EtabsWriter
                        Dim n As Integer = -1
                        Dim Sts() As String = {}
                        EtabsWriter.Model.Story.GetNameList(n, Sts)

                        ' Stories are written before the grid, so ETABS has the levels when the
                        ' grid system is created; the return code is discarded, and grid creation
                        ' runs whether or not the stories were accepted.
                        EtabsWriter.Model.Story.SetStories_2(myStory.BaseElevation, myStory.NumberStories, myStory.StoryNames, myStory.StoryHeights, myStory.IsMasterStory, myStory.SimilarToStory, myStory.SpliceAbove, myStory.SpliceHeight, myStory.color)
                        .CreateGridETABS(.Model, myGrid.Name, myGrid.Xo, myGrid.Yo, myGrid.RZ, 0, myGrid.GridLineIDX, myGrid.OrdinateX, myGrid.GridLineIDY, myGrid.OrdinateY)
                    End With

                End With
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            Import_GridSyste_CARTESIAN_From_TEKLA_TO_ETABS = myReturn_Value
        End Function
        ''' <summary>
        ''' Builds the ETABS story table from the Z labels and Z coordinates of the first Tekla
        ''' grid: the first token of each is the base level and every later token is one story.
        ''' </summary>
        Public Shared Function Import_GridSystem_STORY_From_TEKLA_TO_ETABS(teklaReader As Import.CRead_Tekla2019, CSiWriter As Export.CWrite_CSiEtabs) As Boolean

            Dim myReturn_Value As Boolean = 0

            Try

                'GET_ALL_GRID_FROM_TEKLA
                Dim GridsOfModel() As Tekla.Structures.Model.Grid = teklaReader.GetLOF_Grids(teklaReader.GetAllObjsWType(Tekla.Structures.Model.ModelObject.ModelObjectEnum.GRID)).ToArray
                Dim myStrings As String()
                Dim myStory As New sInfo_Story

                ' Only the first grid is read; an empty grid array makes this index throw, and the
                ' Catch below reports it.
                Dim myGridX As String = GridsOfModel(0).LabelZ
                Dim myGridSpacingX As String = GridsOfModel(0).CoordinateZ


                ' Split with no arguments breaks on whitespace, and two adjacent separators yield
                ' an empty token, so the coordinate array can come out longer than the label
                ' array.
                myStrings = myGridX.Split

                Dim myStrings2 As String() = myGridSpacingX.Split


                'Elimina un string vacio que devuelve las etiquetas de las grillas. Esto ocurre cuando una etiquta solida inicial no tiene coordenada sino que la hereda de la anterior.
                If myStrings2.Count > myStrings.Count Then
                    Dim myStrings2List As New List(Of String)
                    For Each item As String In myStrings2
                        If item.Length > 0 Then myStrings2List.Add(item)
                    Next

                    Dim Count2listInt As Integer = myStrings2List.Count
                    If Count2listInt.Equals(myStrings.Count) Then
                        myStrings2 = myStrings2List.ToArray
                    End If

                End If


                Dim myListStories As New List(Of String)
                Dim myListCoorDinatesZ As New List(Of String)

                ' Index 0 is the base, so labels "B S1 S2" with coordinates "0 3000 6000" give
                ' stories S1 and S2 at 3000 and 6000 over base 0; fewer coordinates than labels
                ' makes myStrings2(index) throw.
                For index = 1 To myStrings.Count - 1
                    myListStories.Add(myStrings(index))
                    myListCoorDinatesZ.Add(myStrings2(index))
                Next
                myStory.BaseElevation = myStrings2(0)
                myStory.NumberStories = myStrings.Count - 1
                myStory.StoryNames = myListStories.ToArray
                myStory.StoryStringLevels = myListCoorDinatesZ.ToArray

                myStory.calcOther_properties()

                Dim ret As Integer = -1
                ' CSi API calls return 0 on success.
                ret = CSiWriter.Model.Story.SetStories_2(myStory.BaseElevation, myStory.NumberStories, myStory.StoryNames, myStory.StoryHeights, myStory.IsMasterStory, myStory.SimilarToStory, myStory.SpliceAbove, myStory.SpliceHeight, myStory.color)

                If ret = 0 Then
                    MessageBox.Show("ok")
                Else
                    ' On failure the model's current stories are read back into myStory, replacing
                    ' the Tekla values, and written again; the message appears whenever that read
                    ' succeeds, whatever the second set returns.
                    ret = CSiWriter.Model.Story.GetStories_2(myStory.BaseElevation, myStory.NumberStories, myStory.StoryNames, myStory.StoryElevations, myStory.StoryHeights, myStory.IsMasterStory, myStory.SimilarToStory, myStory.SpliceAbove, myStory.SpliceHeight, myStory.color)

                    If ret = 0 Then
                        ret = CSiWriter.Model.Story.SetStories_2(myStory.BaseElevation, myStory.NumberStories, myStory.StoryNames, myStory.StoryHeights, myStory.IsMasterStory, myStory.SimilarToStory, myStory.SpliceAbove, myStory.SpliceHeight, myStory.color)
                        MessageBox.Show("ok")
                    End If
                End If


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Import_GridSystem_STORY_From_TEKLA_TO_ETABS = myReturn_Value
        End Function
        ''' <summary>
        ''' Units are switched to kgf, mm and Celsius before the grid is built, so the Tekla
        ''' ordinates are entered as millimetres.
        ''' </summary>
        Public Shared Function Import_GridSyste_CARTESIAN_From_TEKLA_TO_sap2000(TeklaReader As Import.CRead_Tekla2019, CSI_WRITER As Export.CWrite_CSiSAP2000) As Boolean
            Dim myReturn_Value As Boolean = 0

            Dim nerror As Integer = -1
            Try
                With TeklaReader
                    With CSI_WRITER
                        nerror = .Getmodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
                        Dim DUMMY_GRID As InfoSTRU.sInfo_GridRectangular = New InfoSTRU.sInfo_GridRectangular
                        DUMMY_GRID = TeklaReader.Get_Info_RectangularGrid
                        Dim NumberOfGridsActived As Integer = CSI_WRITER.Getmodel.CoordSys.Count()
                        ' The stored name is used as a format string filled with the existing
                        ' coordinate-system count plus one: "G{0}" with two systems present
                        ' becomes "G3", and a name with no placeholder is unchanged.
                        DUMMY_GRID.Name = String.Format(DUMMY_GRID.Name, NumberOfGridsActived + 1)

                        .CreateGridSAP2000(.Getmodel, DUMMY_GRID.Name, DUMMY_GRID.Xo, DUMMY_GRID.Yo, DUMMY_GRID.Zo, 0.0, 0.0, 0.0, 0, DUMMY_GRID.GridLineIDX, DUMMY_GRID.OrdinateX, DUMMY_GRID.GridLineIDY, DUMMY_GRID.OrdinateY, DUMMY_GRID.GridLineIDZ, DUMMY_GRID.OrdinateZ)

                    End With
                End With

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            Import_GridSyste_CARTESIAN_From_TEKLA_TO_sap2000 = myReturn_Value
        End Function
        ''' <summary>
        ''' CSiBridge overload: it returns False early when the Tekla model has no grids, and
        ''' otherwise uses the story names and elevations from Get_InfoStoryGrid_0 as the Z grid
        ''' lines.
        ''' </summary>
        Public Shared Function Import_GridSyste_CARTESIAN_From_TEKLA_TO_sap2000(TeklaReader As Import.CRead_Tekla2019, CSiWriter As Export.CWrite_CSiBridge) As Boolean

            Dim myReturn_Value As Boolean = 0
            Dim nerror As Integer = -1

            Try
                Dim numberOfGrids = -1
                Dim allGrids As New List(Of InfoSTRU.sInfo_GridRectangular)

                allGrids = TeklaReader.GetLOF_InfoGrid(TeklaReader.GetAllObjsWType(Tekla.Structures.Model.ModelObject.ModelObjectEnum.GRID))
                numberOfGrids = allGrids.Count

                If numberOfGrids > 0 Then
                Else
                    Return 0
                End If

                Dim myStory = TeklaReader.Get_InfoStoryGrid_0
                Dim myGrid = TeklaReader.Get_Info_RectangularGrid
                Dim n As Integer = -1
                Dim Sts() As String = {}
                CSiWriter.CreateGridSAP2000(CSiWriter.Model, myGrid.Name, myGrid.Xo, myGrid.Yo, 0.0, 0.0, 0.0, 0.0, 0, myGrid.GridLineIDX, myGrid.OrdinateX, myGrid.GridLineIDY, myGrid.OrdinateY, myStory.StoryNames, myStory.StoryElevations)

            Catch ex As Exception
                MessageBox.Show(ex.ToString)

            End Try

            Import_GridSyste_CARTESIAN_From_TEKLA_TO_sap2000 = myReturn_Value
        End Function
    End Class
End Namespace
