Imports BIMLINKvY.BIMLINK.Links
Imports Tekla.Structures.Model

Public Class TeklaToSap2000Tests
    ''' <summary>Links both programs and opens the transfer window as the main window's "TEKLA TO SAP2000" handler does.</summary>
    Friend Shared Function OpenTeklaToSap2000(ByRef sapModel As SAP2000v1.cSapModel) As Form_CSi_SAP2000
        Dim sap As SAP2000v1.cOAPI = Nothing
        Dim tekla As Model = Nothing, teklaName As String = ""
        CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_SAP2000(True, sap, sapModel)
        CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName)
        Dim window As New Form_CSi_SAP2000(sapModel, tekla, sap)
        ' The tests press this button through EtabsToTeklaTests.Export, so it is made visible
        ' here, as the main window's handler does.
        window.BT_EXPORT_ALL.Visible = True
        ' The window's Tag holds a format string with two placeholders, filled here with the
        ' source and target program names to make the title.
        window.Text = String.Format(CStr(window.Tag), "TEKLA", "SAP2000")
        window.Show()
        ' This runs the message loop for up to PumpUntil's 60-second default until GBX_PRBARS is
        ' enabled, and fails the test if that never happens; callers read the check-box captions
        ' only after this returns.
        Assert.True(PumpUntil(Function() window.GBX_PRBARS.Enabled))
        Return window
    End Function

    ''' <summary>A line for each frame (section, ends, local angle, cardinal point) and each area (section, corner count) of a CSi model.</summary>
    Friend Shared Function DescribeObjects(model As Object) As String
        ' The model is typed Object, so every call below is late-bound; the same code reads
        ' SAP2000 and CSiBridge models, as the grid tester test does.
        Dim text As New Text.StringBuilder()
        Dim n As Integer, names As String() = Nothing
        ' GetNameList fills the count and the names array through its reference arguments; only
        ' the names are used.
        model.FrameObj.GetNameList(n, names)
        For Each name In names
            ' These locals receive the ByRef outputs of the three calls below; auto and advanced
            ' are filled but not printed.
            Dim p1 = "", p2 = "", section = "", auto = "", angle = 0.0, advanced = False
            model.FrameObj.GetPoints(name, p1, p2)
            model.FrameObj.GetSection(name, section, auto)
            model.FrameObj.GetLocalAxes(name, angle, advanced)
            Dim x1, y1, z1, x2, y2, z2 As Double
            ' The coordinates print with default Double formatting, so 3000.0 appears as "3000",
            ' which is the form the expected strings in WholeFrame use.
            model.PointObj.GetCoordCartesian(p1, x1, y1, z1)
            model.PointObj.GetCoordCartesian(p2, x2, y2, z2)
            Dim cardinal = 0, mirror = False, stiff = False, o1 As Double() = Nothing, o2 As Double() = Nothing, cs = ""
            ' Only the cardinal point goes into the text; mirror, stiffness, the offset arrays and
            ' the coordinate system name are there to fill the call's argument list.
            model.FrameObj.GetInsertionPoint(name, cardinal, mirror, stiff, o1, o2, cs)
            ' For example, a beam from (0,0,3000) to (6000,0,3000) with section HEA300 and
            ' cardinal point 8 becomes "frame 1 HEA300 (0,0,3000)-(6000,0,3000) angle 0 cardinal
            ' 8".
            text.AppendLine($"frame {name} {section} ({x1},{y1},{z1})-({x2},{y2},{z2}) angle {angle} cardinal {cardinal}")
        Next
        model.AreaObj.GetNameList(n, names)
        For Each name In names
            Dim count = 0, points As String() = Nothing, section = ""
            ' count is the number of corner points; the point names themselves are not printed.
            model.AreaObj.GetPoints(name, count, points)
            model.AreaObj.GetProperty(name, section)
            ' A four-cornered slab with property TS_200_mm gives "area 1 TS_200_mm 4".
            text.AppendLine($"area {name} {section} {count}")
        Next
        Return text.ToString()
    End Function

    Friend Shared Function Describe(model As Object) As String
        ' The object lines come first, then one line for each coordinate system, then the
        ' material, frame-section and shell-property name lists, in that fixed order.
        Dim text As New Text.StringBuilder(DescribeObjects(model))
        Dim n As Integer, names As String() = Nothing
        model.CoordSys.GetNameList(n, names)
        For Each name In names
            Dim x, y, z, rz, ry, rx As Double, nx, ny, nz As Integer
            ' Each array of three holds one entry for each axis, X, Y and Z in that order;
            ' GetCoordSys_2 fills them through reference arguments, and only ids and ordinates are
            ' printed.
            Dim ids(2)() As String, ordinates(2)() As Double, types(2)() As String, visible(2)() As Boolean, bubbles(2)() As String, colors(2)() As Integer
            model.CoordSys.GetCoordSys_2(name, x, y, z, rz, ry, rx, nx, ny, nz, ids(0), ids(1), ids(2), ordinates(0), ordinates(1), ordinates(2),
                                         types(0), types(1), types(2), visible(0), visible(1), visible(2), bubbles(0), bubbles(1), bubbles(2), colors(0), colors(1), colors(2))
            ' For each axis the grid-line ids are printed and then their ordinates, e.g. "X A B 0
            ' 6000".
            text.AppendLine($"system {name} X {String.Join(" ", ids(0))} {String.Join(" ", ordinates(0))} Y {String.Join(" ", ids(1))} {String.Join(" ", ordinates(1))} Z {String.Join(" ", ids(2))} {String.Join(" ", ordinates(2))}")
        Next
        ' The names array is reused for each list, and each list is joined in the order the model
        ' returns it, which the tests compare exactly.
        model.PropMaterial.GetNameList(n, names)
        text.AppendLine("materials " & String.Join(" ", names))
        model.PropFrame.GetNameList(n, names)
        text.AppendLine("sections " & String.Join(" ", names))
        model.PropArea.GetNameList(n, names)
        text.AppendLine("shells " & String.Join(" ", names))
        Return text.ToString()
    End Function

    ''' <summary>
    ''' These frame lines are followed in the whole-model test by the area, grid system and property
    ''' lines.
    ''' </summary>
    Friend Shared ReadOnly WholeFrame As String() = {
        "frame 1 HEA300 (0,0,3000)-(6000,0,3000) angle 0 cardinal 8",
        "frame 2 RECPL600*300 (0,5000,3000)-(6000,5000,3000) angle 0 cardinal 8",
        "frame 3 400*400 (0,0,0)-(0,0,3000) angle 0 cardinal 5",
        "frame 4 D500 (6000,0,0)-(6000,0,3000) angle 0 cardinal 5",
        "frame 5 HEA300 (0,0,6000)-(3000,0,6000) angle 0 cardinal 8",
        "frame 6 HEA300 (3000,0,6000)-(6000,0,6000) angle 0 cardinal 8"}

    <Fact>
    Public Sub ExportsTheWholeModelToSap2000()
        ' The SAP2000 model starts as a file holding only Units, so everything Describe reports
        ' afterwards comes from the export.
        Models.Write("SAP2000_MODEL", New With {.Units = 7})
        Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        Dim sap As SAP2000v1.cSapModel = Nothing
        Dim window As Form_CSi_SAP2000 = OpenTeklaToSap2000(sap)
        ' The check-box captions carry the part counts found in the Tekla model; the polybeam
        ' count appears on the braces box, and the Grids caption has a space before its
        ' parenthesis.
        Assert.Equal({"Columns(2)", "Beams(2)", "PolyBeams(1)", "Floors(2)", "Grids (1)"},
                     {window.ChBx_Cols.Text, window.ChBx_Beams.Text, window.ChBx_Braces.Text, window.ChBx_Floors.Text, window.ChBx_Grids.Text})
        EtabsToTeklaTests.Export(window.BT_EXPORT_ALL)
        ' The window asks the reader for PANEL and SLAB plates; it answers only SLAB and PLATE,
        ' so the slab is the one area.
        Assert.Equal(WholeFrame.Concat({"area 1 TS_200_mm 4",
                      "system Grid_From_Tekla_1 X A B 0 6000 Y 1 2 0 5000 Z +0 +3000 +6000 0 3000 6000",
                      "materials C30 S355", "sections 400*400 B_400*400 C_400*400 D500 HEA300 RECPL600*300",
                      "shells TS_200_mm TP_200_mm TW_200_mm TS_250_mm TP_250_mm TW_250_mm"}),
                     Describe(sap).TrimEnd().Split({vbCrLf, vbLf}, StringSplitOptions.None))
        ' Concrete and steel in the Tekla catalog become concrete and steel materials.
        Dim kind As SAP2000v1.eMatType, symmetry = 0
        ' GetTypeOAPI returns the material type and a symmetry value through its reference
        ' arguments; only the type is checked.
        sap.PropMaterial.GetTypeOAPI("C30", kind, symmetry)
        Assert.Equal(SAP2000v1.eMatType.Concrete, kind)
        sap.PropMaterial.GetTypeOAPI("S355", kind, symmetry)
        Assert.Equal(SAP2000v1.eMatType.Steel, kind)
    End Sub

    <Fact>
    Public Sub TeklaSelectionOnlyExportsTheSelectedParts()
        ' Copy returns the temporary path, so the edits below change the same file the Tekla link
        ' reads.
        Dim teklaFile As String = Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        ' With the parts whose IDs end in 1 and 6 selected, the result below holds exactly the
        ' column frame and the slab area.
        Models.Edit(teklaFile, "Selected", {"00000000-0000-0000-0000-000000000001", "00000000-0000-0000-0000-000000000006"})
        ' A model with no polybeams still gets its materials and sections.
        Models.Edit(teklaFile, "PolyBeams", New String() {})
        Models.Write("SAP2000_MODEL", New With {.Units = 7})
        Dim sap As SAP2000v1.cSapModel = Nothing
        Dim window As Form_CSi_SAP2000 = OpenTeklaToSap2000(sap)
        ' With ChBx_All_ALL2 checked, the export is expected to carry only the selected parts.
        window.ChBx_All_ALL2.Checked = True
        EtabsToTeklaTests.Export(window.BT_EXPORT_ALL)
        ' The filter keeps only frame and area lines, so the grid and property lines and the empty
        ' last line from the split are left out; frame numbering starts again at 1 in the new
        ' model.
        Assert.Equal({"frame 1 400*400 (0,0,0)-(0,0,3000) angle 0 cardinal 5", "area 1 TS_200_mm 4"},
                     Describe(sap).Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("frame") OrElse l.StartsWith("area")))
        ' This checks the whole text, so the materials line must be present even though no
        ' polybeams were exported.
        Assert.Contains("materials C30 S355", Describe(sap))
    End Sub
End Class
