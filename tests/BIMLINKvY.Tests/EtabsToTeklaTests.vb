Imports BIMLINKvY.BIMLINK.Links
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model

''' <summary>
''' Tests of the ETABS-to-Tekla direction of Form_CSi_ETABS. The class also holds the Export,
''' Objects and Describe helpers used by the other transfer tests.
''' </summary>
Public Class EtabsToTeklaTests
    ''' <summary>Links both programs and opens the transfer window as the main window's "ETABS TO TEKLA" handler does.</summary>
    Friend Shared Function OpenEtabsToTekla() As Form_CSi_ETABS
        Dim etabs As ETABSv1.cOAPI = Nothing, etabsModel As ETABSv1.cSapModel = Nothing
        Dim tekla As Model = Nothing, teklaName As String = ""
        CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_ETABS(True, etabs, etabsModel)
        CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName)
        Dim window As New Form_CSi_ETABS(etabsModel, tekla, etabs)
        window.BT_EXPORT_MAIN.Visible = True
        window.Text = String.Format(CStr(window.Tag), "ETABS", "TEKLA")
        window.Show()
        ' This window is waited on through BT_EXPORT_MAIN.Enabled, whereas the other windows are
        ' waited on through GBX_PRBARS.
        Assert.True(PumpUntil(Function() window.BT_EXPORT_MAIN.Enabled))
        Return window
    End Function

    ''' <summary>Clicks the export button, closes its message boxes and returns their texts once it has finished.</summary>
    Friend Shared Function Export(button As Button) As List(Of String)
        ' The closer exists before the click, so every message box raised during the export is
        ' dismissed and its text recorded instead of blocking the test.
        Using closer As New MessageBoxCloser()
            button.PerformClick()
            ' The CSiBridge window says "Export has finish".
            Assert.True(PumpUntil(Function() closer.Texts.Any(Function(t) t.StartsWith("Export has finish"))))
            ' The window is closed before the texts are returned, so callers never hold an open
            ' window after an export.
            button.FindForm().Close()
            Return closer.Texts
        End Using
    End Function

    ''' <summary>
    ''' Walks every object of the given kind in a fresh Model connection, in the selector's order. T
    ''' must match kind, because each object is cast with CType and a mismatch throws.
    ''' </summary>
    Friend Shared Function Objects(Of T As ModelObject)(kind As ModelObject.ModelObjectEnum) As List(Of T)
        Dim found As New List(Of T)
        Dim walk As ModelObjectEnumerator = New Model().GetModelObjectSelector().GetAllObjectsWithType(kind)
        While walk.MoveNext()
            found.Add(CType(walk.Current, T))
        End While
        Return found
    End Function

    ''' <summary>
    ''' Formats a part as type, profile, material and both end points, e.g. a column from (0,0,0) to
    ''' (0,0,3000) gives "COLUMN 400*400 C30 (0,0,0)-(0,0,3000)".
    ''' </summary>
    Friend Shared Function Describe(part As Beam) As String
        Return $"{part.Type} {part.Profile.ProfileString} {part.Material.MaterialString} ({part.StartPoint.X},{part.StartPoint.Y},{part.StartPoint.Z})-({part.EndPoint.X},{part.EndPoint.Y},{part.EndPoint.Z})"
    End Function

    <Fact>
    Public Sub ExportsTheWholeModelToTekla()
        Models.Copy("ETABS_MODEL", "etabs_frame.json")
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_ETABS = OpenEtabsToTekla()
        ' ETABS reports no openings, unlike the SAP2000 and CSiBridge files.
        Assert.Equal({"Materials(2)", "Columns(2)", "Beams(2)", "Braces(1)", "Floors(1)", "Walls(1)", "Openings(0)", "Grids (1)"},
                     {window.Chbx_MATS.Text, window.ChBx_Cols.Text, window.ChBx_Beams.Text, window.ChBx_Braces.Text,
                      window.ChBx_Floors.Text, window.ChBx_Walls.Text, window.ChBx_Openings.Text, window.ChBx_Grids.Text})
        Dim types As CheckBox() = {window.Chbx_MATS, window.ChBx_Cols, window.ChBx_Beams, window.ChBx_Braces, window.ChBx_Floors, window.ChBx_Walls, window.ChBx_Openings, window.ChBx_Grids}
        ' Button2 toggles all eight type checkboxes. The first press clears them and the second
        ' sets them, so all are checked again before the export.
        window.Button2.PerformClick()
        Assert.All(types, Sub(box) Assert.False(box.Checked))
        window.Button2.PerformClick()
        Assert.All(types, Sub(box) Assert.True(box.Checked))

        Export(window.BT_EXPORT_MAIN)

        Dim parts = Objects(Of Beam)(ModelObject.ModelObjectEnum.BEAM)
        Assert.Equal({"COLUMN 400*400 C30 (0,0,0)-(0,0,3000)", "COLUMN D500 C30 (6000,0,0)-(6000,0,3000)",
                      "BEAM 600*300 C30 (0,0,3000)-(6000,0,3000)", "BEAM 600*300 C30 (0,5000,3000)-(6000,5000,3000)",
                      "BEAM WI310-5.8-9.7*165-9.7*165 A992 (0,5000,0)-(6000,5000,3000)"}, parts.Select(AddressOf Describe))
        ' The first column is named from its story and label, as Story1_C1_1.
        Assert.Equal("Story1_C1_1", parts(0).Name)
        Assert.Equal(Position.RotationEnum.TOP, parts(0).Position.Rotation)
        Dim plates = Objects(Of ContourPlate)(ModelObject.ModelObjectEnum.CONTOURPLATE)
        ' Here the wall plate comes before the floor plate, the reverse of the SAP2000 case. Each
        ' plate has four contour points.
        Assert.Equal({"250.00 C30 4", "200.00 C30 4"}, plates.Select(Function(p) $"{p.Profile.ProfileString} {p.Material.MaterialString} {p.Contour.ContourPoints.Count}"))
        Dim grid As Grid = Assert.Single(Objects(Of Grid)(ModelObject.ModelObjectEnum.GRID))
        Assert.Equal({"A B", "1 2"}, {grid.LabelX, grid.LabelY})
        ' CoordinateX is a space-separated string, so it is split and parsed before comparing with
        ' 0 and 6000.
        Assert.Equal({0.0, 6000.0}, grid.CoordinateX.Split(" "c).Select(AddressOf Double.Parse))
        ' The materials the catalog reads from ETABS (its steel ones) land in Tekla's catalog with their type.
        Dim steel As New MaterialItem With {.MaterialName = "A992"}
        ' Select returns True only when the catalog holds a material of that name, and it fills in
        ' the item's Type.
        Assert.True(steel.Select())
        Assert.Equal(MaterialItem.MaterialItemTypeEnum.MATERIAL_STEEL, steel.Type)
    End Sub

    <Fact>
    Public Sub SelectedObjectsOnlyExportsTheSelectedFrames()
        Dim etabsFile As String = Models.Copy("ETABS_MODEL", "etabs_frame.json")
        ' Two frames, "1" and "3", are marked selected, and no areas are.
        Models.Edit(etabsFile, "Selected", {New With {.Type = 2, .Name = "1"}, New With {.Type = 2, .Name = "3"}})
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_ETABS = OpenEtabsToTekla()
        window.ChBx_All_ALL2.Checked = True
        Export(window.BT_EXPORT_MAIN)
        Assert.Equal({"COLUMN 400*400 C30 (0,0,0)-(0,0,3000)", "BEAM 600*300 C30 (0,0,3000)-(6000,0,3000)"},
                     Objects(Of Beam)(ModelObject.ModelObjectEnum.BEAM).Select(AddressOf Describe))
        ' With only frames selected, no contour plates are inserted.
        Assert.Empty(Objects(Of ContourPlate)(ModelObject.ModelObjectEnum.CONTOURPLATE))
    End Sub

    <Fact>
    Public Sub EmptyModelEndsWithTheExportMessageAndNothingInserted()
        ' A model file holding only Units has no objects, so the export has nothing to insert.
        Models.Write("ETABS_MODEL", New With {.Units = 7})
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim texts As List(Of String) = Export(OpenEtabsToTekla().BT_EXPORT_MAIN)
        ' The finish message is the only message box shown.
        Assert.Equal({"Export has finished"}, texts)
        Assert.Empty(Objects(Of ModelObject)(ModelObject.ModelObjectEnum.BEAM))
        Assert.Empty(Objects(Of ModelObject)(ModelObject.ModelObjectEnum.GRID))
    End Sub
End Class
