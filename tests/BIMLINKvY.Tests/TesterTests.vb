Imports BIMLINKvY.BIMLINK
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports BIMLINKvY.BIMLINK.Tester
Imports Newtonsoft.Json.Linq
Imports Tekla.Structures.Model

''' <summary>
''' The tester entry points, run against the stand-ins the way a caller would.
''' </summary>
Public Class TesterTests
    ''' <summary>Opens the Tekla rebar model with the given parts (by their ID) selected.</summary>
    Private Shared Function Pick(ParamArray ids As Integer()) As String
        ' Each call copies the rebar model to a new temporary file and points TEKLA_MODEL at it,
        ' so components committed by an earlier call never show up in a later file.
        Dim path As String = Models.Copy("TEKLA_MODEL", "tekla_rebar.json")
        ' Each ID is zero-padded to twelve digits to form the last group of the GUID, so 4 becomes
        ' "00000000-0000-0000-0000-000000000004".
        Models.Edit(path, "Selected", ids.Select(Function(i) $"00000000-0000-0000-0000-{i:D12}").ToArray())
        Return path
    End Function

    ''' <summary>The components committed to the Tekla model file, as "number attribute-count input-kinds".</summary>
    Private Shared Function Components(path As String) As List(Of JToken)
        ' The file is read again on every call, so it reflects whatever the testers have committed
        ' so far; the tokens come back in file order, and a file with no Components entry makes
        ' ToList fail.
        Return JObject.Parse(IO.File.ReadAllText(path))("Components").ToList()
    End Function

    Private Shared Function Position(component As JToken, input As Integer, point As Integer) As String
        Dim p As JToken = component("Inputs")(input)("Points")(point)
        ' Rounding to six decimals absorbs floating-point residue from coordinate transforms, so
        ' 2699.9999999999995 prints as "2700" and the string comparisons still match.
        Return $"{Math.Round(CDbl(p("X")), 6)} {Math.Round(CDbl(p("Y")), 6)} {Math.Round(CDbl(p("Z")), 6)}"
    End Function

    <Fact>
    Public Sub StepByStepReaderFillsEachCollection()
        ' The SapModel obtained next reads the file named by this setting.
        Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        Dim sap As SAP2000v1.cSapModel = New SAP2000v1.Helper().GetObject("CSI.SAP2000.API.SapObject").SapModel
        Dim tester As New TesterStepByStep(sap)
        tester.Show()
        ' The buttons are pressed in the order listed, so points and properties are read before
        ' frames and shells.
        For Each button In {tester.BT_READ_POINTS, tester.BT_READ_PROP_MATERIALS, tester.BT_READ_PROP_FRAMES, tester.BT_READ_PROP_AREAS, tester.BT_READ_FRAMES, tester.BT_READ_SHELLS}
            button.PerformClick()
        Next
        ' sap2000_frame.json yields 11 points.
        Assert.Equal(11, tester.sord_sinfo_Points.Count)
        ' Keys are compared in order, so A992 must come before C30.
        Assert.Equal({"A992", "C30"}, tester.sord_sinfo_prop_mats.Keys)
        Assert.Equal(SAP2000v1.eMatType.Steel, tester.sord_sinfo_prop_mats("A992").eMatType20)
        Assert.Equal("A992", tester.sord_sinfo_prop_frames("W310").Matprop)
        Assert.Equal(250.0, tester.sord_sinfo_prop_areas("WALL250").thickness)
        Assert.Equal("C30", tester.sord_sinfo_frames("3").PropFrame_Material)
        Assert.Equal(6000.0, tester.sord_sinfo_frames("3").P2_.X)
        ' The shells' profile strings are compared in the collection's own order.
        Assert.Equal({"200", "250", "1000"}, tester.sord_sinfo_shells.Values.Select(Function(s) s.PROPNAME_PROFILE_STRING))
        Assert.Equal("DUMMY", tester.sord_sinfo_shells("3").PROPNAME_MATERIAL)
        tester.Close()
    End Sub

    <Fact>
    Public Sub GridTestersCopyTeklaGridsAndStories()
        ' Each CSi setting gets an empty model holding only Units, so the grids and stories
        ' checked below come from the Tekla frame model alone.
        Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        Models.Write("ETABS_MODEL", New With {.Units = 7})
        Models.Write("SAP2000_MODEL", New With {.Units = 7})
        Models.Write("CSIBRIDGE_MODEL", New With {.Units = 7})
        Dim label As New Label()
        ' The reader takes its parts from a new Model, which reads the file named by TEKLA_MODEL;
        ' the same label is passed to every writer below.
        Dim reader As New Import.CRead_Tekla2019(New Model(), label)
        Dim etabs As ETABSv1.cSapModel = New ETABSv1.Helper().GetObject("CSI.ETABS.API.ETABSObject").SapModel
        Dim sap As SAP2000v1.cSapModel = New SAP2000v1.Helper().GetObject("CSI.SAP2000.API.SapObject").SapModel
        Dim bridge As CSiBridge1.cSapModel = New CSiBridge1.Helper().GetObject("CSI.CSiBridge.API.SapObject").SapModel
        ' Message boxes opened during the imports are closed and their texts kept, so a modal box
        ' cannot block the test.
        Using closer As New MessageBoxCloser()
            TESTER_TEKLA_TO_ETABS.Import_GridSyste_CARTESIAN_From_TEKLA_TO_ETABS(reader, New Export.CWrite_CSiEtabs(etabs, label))
            Dim n = 0, names As String() = Nothing
            etabs.Story.GetNameList(n, names)
            ' The Cartesian import also creates one story for each Tekla level, named by its
            ' elevation after Base.
            Assert.Equal({"Base", "+3000", "+6000"}, names)
            Assert.Contains("grid Grid_From_Tekla_{0} Cartesian X A B 0 6000 Y 1 2 0 5000", TeklaToEtabsTests.Describe(etabs))
            TESTER_TEKLA_TO_ETABS.Import_GridSystem_STORY_From_TEKLA_TO_ETABS(reader, New Export.CWrite_CSiEtabs(etabs, label))
            ' This gives the closer's timer one more chance to fire before its texts are checked.
            Application.DoEvents()
            ' Across both ETABS imports, only the story import shows a message box, and its text
            ' is "ok".
            Assert.Equal({"ok"}, closer.Texts)
            TESTER_TEKLA_TO_ETABS.Import_GridSyste_CARTESIAN_From_TEKLA_TO_sap2000(reader, New Export.CWrite_CSiSAP2000(sap, label))
            ' For SAP2000 the Z lines come from the levels, including +0 at elevation 0.
            Assert.Contains("X A B 0 6000 Y 1 2 0 5000 Z +0 +3000 +6000 0 3000 6000", TeklaToSap2000Tests.Describe(sap))
            ' The CSiBridge overload takes its Z lines from the stories.
            TESTER_TEKLA_TO_ETABS.Import_GridSyste_CARTESIAN_From_TEKLA_TO_sap2000(reader, New Export.CWrite_CSiBridge(bridge, label))
            ' The CSiBridge grid has Z lines only at 3000 and 6000, with no +0 line.
            Assert.Contains("X A B 0 6000 Y 1 2 0 5000 Z +3000 +6000 3000 6000", TeklaToSap2000Tests.Describe(bridge))
        End Using
    End Sub

    <Fact>
    Public Sub CsiModelTestersMakeModelsFramesAndMaterials()
        Dim etabsFile = Models.Write("ETABS_MODEL", New With {.Units = 7})
        Models.Write("SAP2000_MODEL", New With {.Units = 7})
        Dim etabs As ETABSv1.cSapModel = New ETABSv1.Helper().GetObject("CSI.ETABS.API.ETABSObject").SapModel
        Dim sap As SAP2000v1.cSapModel = New SAP2000v1.Helper().GetObject("CSI.SAP2000.API.SapObject").SapModel
        ' Thirty floors give 31 stories, the base included.
        CLASS_TESTERS_ETABS.Test_30_Floors_GridOnly(etabs)
        Dim n = 0, names As String() = Nothing
        etabs.Story.GetNameList(n, names)
        Assert.Equal(31, n)
        etabs.GridSys.GetNameList(n, names)
        Assert.Equal({"G1", "Csys1"}, names)
        CLASS_TESTERS_ETABS.Test_New_Blank(etabs)
        CLASS_TESTERS_ETABS.Test_Draw_New_Frame(etabs)
        ' After the blank model is made, drawing a new frame leaves exactly one frame.
        Assert.Equal(1, etabs.FrameObj.Count())
        ' The save to a fixed Windows folder fails here; the grid is still made.
        CLASS_TESTERS_ETABS.Test_N_Floors_GridOnly(etabs)
        ' This N-floor grid has X lines at -2, 4 and 7.5 and Y lines at 0 and 8.5.
        Assert.Contains("grid JOS_G1 Cartesian X x1 x2 x3 -2 4 7.5 Y y1 y2 0 8.5", TeklaToEtabsTests.Describe(etabs))

        CLASS_TESTERS_ETABS.Test_30_Floors_GridOnly(sap)
        ' The expected frame count works out to 30 × (77 + 70 + 66) = 30 × 213 = 6390.
        Assert.Equal(30 * (11 * 7 + 10 * 7 + 11 * 6), sap.FrameObj.Count())
        CLASS_TESTERS_ETABS.Test_New_Blank(sap)
        ' A new blank model drops every frame drawn by the thirty-floor tester.
        Assert.Equal(0, sap.FrameObj.Count())
        CLASS_TESTERS_ETABS.Test_Draw_New_Frame(sap)
        Assert.Equal(1, sap.FrameObj.Count())
        CLASS_TESTERS_ETABS.Test_New_Material(sap)
        sap.PropMaterial.GetNameList(n, names)
        ' Single requires exactly one material after Test_New_Material runs on the blank model.
        Assert.Single(names)
    End Sub

    <Fact>
    Public Sub SlabComponentsFollowTheSlabFinish()
        ' Part 4 is the slab; the committed component's first input must be its GUID.
        Dim path = Pick(4)
        ' The entry's bar and spacing are what SETvALUES copies onto the four layers.
        Dim book As New Dictionary(Of String, cTeklaComponent18) From {{"C30_200", New cTeklaComponent18 With {.barSI = "12", .barSS = 200.0}}}
        ' The tester returns 0 here, and it commits exactly one component, checked by Single
        ' below.
        Assert.Equal(0, CLASS_TESTERS_TEKLA_REBAR_N.TEKLA_REINFORCEMENT_n_SLAB(New Model(), book))
        Dim mesh As JToken = Components(path).Single()
        Assert.Equal(30000018, CInt(mesh("Number")))
        Assert.Equal("standard", CStr(mesh("AttributesFile")))
        Assert.Equal("00000000-0000-0000-0000-000000000004", CStr(mesh("Inputs")(0)("Object")))
        ' The book entry's "12" bar appears as both the top and main mesh sizes, and its 200.0
        ' spacing appears as "200".
        Assert.Equal({"12", "12", "200"}, {CStr(mesh("Attributes")("TopMeshSize")), CStr(mesh("Attributes")("MeshSize")), CStr(mesh("Attributes")("TopMainSpacing"))})
    End Sub

    <Fact>
    Public Sub BeamStirrupComponentGoesOnTheSelectedBeam()
        Dim path = Pick(1)
        Assert.Equal(0, CLASS_REBAR_BEAM_RECTANGULAR_STIRRUP.APPLY_REBAR_(New Model()))
        Dim stirrup As JToken = Components(path).Single()
        Assert.Equal(30000067, CInt(stirrup("Number")))
        Assert.Equal("8", CStr(stirrup("Attributes")("bar1_size")))
        ' The stirrup component takes three inputs, in this order: the part, a polygon, and
        ' positions.
        Assert.Equal({"Object", "Polygon", "Positions"}, stirrup("Inputs").Select(Function(i) CStr(i("Kind"))))
    End Sub

    <Fact>
    Public Sub ColumnComponentsGoOnTheSelectedColumn()
        ' Each Pick makes a new file and points TEKLA_MODEL at it, so the circular and rectangular
        ' column components land in separate files, which the loop checks one by one.
        Dim circularModel = Pick(3)
        CLASS_REBAR_COLUMN_CIRCULAR.APPLY_REBAR_(New Model())
        Dim rectangularModel = Pick(2)
        CLASS_REBAR_COLUMN_RECTANGULAR.APPLY_REBAR_(New Model())
        ' Each tuple pairs the expected number, attributes file and input part with the file that
        ' should hold that component.
        For Each expected In {({"30000082", "standard83_D_8D20", "00000000-0000-0000-0000-000000000003"}, circularModel),
                              ({"30000083", "EC_REINF_20D25", "00000000-0000-0000-0000-000000000002"}, rectangularModel)}
            Dim column As JToken = Components(expected.Item2).Single()
            Assert.Equal(expected.Item1, {CStr(column("Number")), CStr(column("AttributesFile")), CStr(column("Inputs")(0)("Object"))})
        Next
    End Sub

    <Fact>
    Public Sub SlabMeshComponentsGoOnTheSelectedSlab()
        Dim path = Pick(4)
        CLASS_REBAR_SLAB_MESH_2X2.APPLY_REBAR_(New Model())
        ' Even with an empty dictionary, the by-dictionary variant commits a mesh with the same
        ' menu attribute as the plain one, so the file ends with two components.
        CLASS_REBAR_SLAB_MESH_2X2_BY_DICTIONARY.APPLY_REBAR_(New Model(), New Dictionary(Of String, cTeklaComponent18))
        Assert.All(Components(path), Sub(mesh)
                                         Assert.Equal(30000018, CInt(mesh("Number")))
                                         Assert.Equal("EC2_REINF_50X90_BASE_2", CStr(mesh("Attributes")("get_menu")))
                                     End Sub)
        Assert.Equal(2, Components(path).Count)
    End Sub

    <Fact>
    Public Sub ReinforcementTestersPlaceBarsFromThePartsSolid()
        ' A 600 high, 300 wide beam along X at level 3000: its solid in its own plane is
        ' X 0..6000, Y -300..300, Z -150..150, and local Z is global -Y.
        Dim path = Pick(1)
        Assert.Equal(0, CLASS_TESTER_TEKLA_REINFORCEMENTS.TEKLA_REINFORCEMENT_BEAM_RECTANGULAR_STIRRUP(New Model()))
        Dim parts = Components(path)
        ' Two bar components come first, then the stirrup component.
        Assert.Equal({30000070, 30000070, 30000067}, parts.Select(Function(c) CInt(c("Number"))))
        ' Bottom bars, then top bars after the input points moved to the top face.
        Assert.Equal({"0 -150 2700", "6000 -150 2700"}, {Position(parts(0), 1, 0), Position(parts(0), 1, 1)})
        ' Four bottom bars and two top bars.
        Assert.Equal({4, 2}, parts.Take(2).Select(Function(c) CInt(c("Attributes")("bar1_no"))))
        Assert.Equal("0 -150 3300", Position(parts(1), 1, 0))

        ' A new Pick gives a new file, so Single sees only the component of the next tester.
        path = Pick(2)
        Assert.Equal(0, CLASS_TESTER_TEKLA_REINFORCEMENTS.TEKLA_REINFORCEMENT_COLUMN_RECTANGULAR(New Model()))
        Assert.Equal(30000083, CInt(Components(path).Single()("Number")))

        path = Pick(4)
        Assert.Equal(0, CLASS_TESTER_TEKLA_REINFORCEMENTS.TEKLA_REINFORCEMENT_SLAB(New Model()))
        Assert.Equal(30000018, CInt(Components(path).Single()("Number")))
    End Sub
End Class
