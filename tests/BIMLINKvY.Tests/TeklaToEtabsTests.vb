Imports BIMLINKvY.BIMLINK.Links
Imports Tekla.Structures.Model

''' <summary>
''' Tests of the Tekla-to-ETABS direction of Form_CSi_ETABS, checked by reading sections, materials,
''' objects, grids and stories back from ETABS.
''' </summary>
Public Class TeklaToEtabsTests
    ''' <summary>Links both programs and opens the transfer window as the main window's "TEKLA TO ETABS" handler does.</summary>
    Friend Shared Function OpenTeklaToEtabs(ByRef etabsModel As ETABSv1.cSapModel) As Form_CSi_ETABS
        Dim etabs As ETABSv1.cOAPI = Nothing
        Dim tekla As Model = Nothing, teklaName As String = ""
        CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_ETABS(True, etabs, etabsModel)
        CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName)
        Dim window As New Form_CSi_ETABS(etabsModel, tekla, etabs)
        ' BT_EXPORT_ALL picks the Tekla-to-ETABS export.
        window.BT_EXPORT_ALL.Visible = True
        window.Text = String.Format(CStr(window.Tag), "TEKLA", "ETABS")
        window.Show()
        Assert.True(PumpUntil(Function() window.GBX_PRBARS.Enabled))
        Return window
    End Function

    ''' <summary>
    ''' Adds to the frame and area lines of TeklaToSap2000Tests.DescribeObjects one "grid" line per
    ''' grid system and one "stories" line of all story names.
    ''' </summary>
    Friend Shared Function Describe(model As ETABSv1.cSapModel) As String
        Dim text As New Text.StringBuilder(TeklaToSap2000Tests.DescribeObjects(model))
        Dim n As Integer, names As String() = Nothing
        model.GridSys.GetNameList(n, names)
        For Each name In names
            Dim x, y, rz As Double, kind = "", nx = 0, ny = 0, idx As String() = Nothing, idy As String() = Nothing, ox As Double() = Nothing, oy As Double() = Nothing
            Dim vx As Boolean() = Nothing, vy As Boolean() = Nothing, bx As String() = Nothing, by As String() = Nothing
            ' Only the kind, the X and Y labels and the X and Y ordinates are used from the many
            ' outputs.
            model.GridSys.GetGridSys_2(name, x, y, rz, kind, nx, ny, idx, idy, ox, oy, vx, vy, bx, by)
            ' One grid gives e.g. "grid Grid_From_Tekla_1 Cartesian X A B 0 6000 Y 1 2 0 5000".
            text.AppendLine($"grid {name} {kind} X {String.Join(" ", idx)} {String.Join(" ", ox)} Y {String.Join(" ", idy)} {String.Join(" ", oy)}")
        Next
        model.Story.GetNameList(n, names)
        text.AppendLine("stories " & String.Join(" ", names))
        Return text.ToString()
    End Function

    ''' <summary>
    ''' Formats a section as type, material, t3, t2, tf and tw. Values a getter does not fill stay
    ''' 0, so a circle prints its diameter and then 0 0 0.
    ''' </summary>
    Private Shared Function Section(model As ETABSv1.cSapModel, name As String) As String
        Dim kind As ETABSv1.eFramePropType, material = ""
        model.PropFrame.GetTypeOAPI(name, kind)
        model.PropFrame.GetMaterial(name, material)
        Dim file = "", t3, t2, tf, tw, t2b, tfb As Double, color = 0, notes = "", guid = ""
        Select Case kind
            Case ETABSv1.eFramePropType.Rectangular : model.PropFrame.GetRectangle(name, file, material, t3, t2, color, notes, guid)
            Case ETABSv1.eFramePropType.Circle : model.PropFrame.GetCircle(name, file, material, t3, color, notes, guid)
            Case ETABSv1.eFramePropType.I : model.PropFrame.GetISection(name, file, material, t3, t2, tf, tw, t2b, tfb, color, notes, guid)
        End Select
        ' For HEA300 this gives "I S355 290 300 14 8.5": depth 290, width 300, flange 14 and web
        ' 8.5.
        Return $"{kind} {material} {t3} {t2} {tf} {tw}"
    End Function

    <Fact>
    Public Sub ExportsTheWholeModelToEtabs()
        Models.Write("ETABS_MODEL", New With {.Units = 7})
        ' With nothing selected in Tekla, the areas still come from the whole model.
        Models.Edit(Models.Copy("TEKLA_MODEL", "tekla_frame.json"), "Selected", New String() {})
        Dim etabs As ETABSv1.cSapModel = Nothing
        Dim window As Form_CSi_ETABS = OpenTeklaToEtabs(etabs)
        Assert.Equal({"Columns(2)", "Beams(2)", "PolyBeams(1)", "Floors(2)", "Grids (1)"},
                     {window.ChBx_Cols.Text, window.ChBx_Beams.Text, window.ChBx_Braces.Text, window.ChBx_Floors.Text, window.ChBx_Grids.Text})
        EtabsToTeklaTests.Export(window.BT_EXPORT_ALL)

        Assert.Equal("Rectangular C30 400 400 0 0", Section(etabs, "400*400"))
        Assert.Equal("Circle C30 500 0 0 0", Section(etabs, "D500"))
        Assert.Equal("I S355 290 300 14 8.5", Section(etabs, "HEA300"))
        ' The user's own parametric profile (sub-type REC_PLATE) becomes a rectangle.
        Assert.Equal("Rectangular C30 600 300 0 0", Section(etabs, "RECPL600*300"))
        Dim count = 0, names As String() = Nothing
        etabs.PropMaterial.GetNameList(count, names)
        ' Only the two materials the parts use are created.
        Assert.Equal({"C30", "S355"}, names)
        ' Beams get cardinal point 8 and columns cardinal point 5. The two HEA300 frames at level
        ' 6000 meet at (3000,0,6000). The stories are Base plus one per level.
        Assert.Equal({"frame 1 HEA300 (0,0,3000)-(6000,0,3000) angle 0 cardinal 8",
                      "frame 2 RECPL600*300 (0,5000,3000)-(6000,5000,3000) angle 0 cardinal 8",
                      "frame 3 400*400 (0,0,0)-(0,0,3000) angle 0 cardinal 5",
                      "frame 4 D500 (6000,0,0)-(6000,0,3000) angle 0 cardinal 5",
                      "frame 5 HEA300 (0,0,6000)-(3000,0,6000) angle 0 cardinal 8",
                      "frame 6 HEA300 (3000,0,6000)-(6000,0,6000) angle 0 cardinal 8",
                      "area 1 TS_200_mm 4", "area 2 TS_250_mm 4",
                      "grid Grid_From_Tekla_1 Cartesian X A B 0 6000 Y 1 2 0 5000",
                      "stories Base +3000 +6000"}, Describe(etabs).TrimEnd().Split({vbCrLf, vbLf}, StringSplitOptions.None))
        Dim thickness = 0.0, slab As ETABSv1.eSlabType, shell As ETABSv1.eShellType, material = "", color = 0, notes = "", guid = ""
        ' A return value of 0 shows that TS_200_mm was made as a slab, with a thickness of 200.
        Assert.Equal(0, etabs.PropArea.GetSlab("TS_200_mm", slab, shell, material, thickness, color, notes, guid))
        Assert.Equal(200.0, thickness)
    End Sub

    <Fact>
    Public Sub TeklaSelectionOnlyExportsTheSelectedParts()
        Dim teklaFile As String = Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        ' Two Tekla parts are marked selected, and one frame and one area are expected back.
        Models.Edit(teklaFile, "Selected", {"00000000-0000-0000-0000-000000000003", "00000000-0000-0000-0000-000000000006"})
        Models.Write("ETABS_MODEL", New With {.Units = 7})
        Dim etabs As ETABSv1.cSapModel = Nothing
        Dim window As Form_CSi_ETABS = OpenTeklaToEtabs(etabs)
        window.ChBx_All_ALL2.Checked = True
        EtabsToTeklaTests.Export(window.BT_EXPORT_ALL)
        Assert.Equal({"frame 1 HEA300 (0,0,3000)-(6000,0,3000) angle 0 cardinal 8", "area 1 TS_200_mm 4"},
                     Describe(etabs).Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("frame") OrElse l.StartsWith("area")))
    End Sub

    <Fact>
    Public Sub ModelWithoutPartsExportsNothing()
        Models.Write("ETABS_MODEL", New With {.Units = 7})
        Models.Write("TEKLA_MODEL", New With {.ModelName = "Empty"})
        Dim etabs As ETABSv1.cSapModel = Nothing
        Dim window As Form_CSi_ETABS = OpenTeklaToEtabs(etabs)
        Assert.Equal({"Export has finished"}, EtabsToTeklaTests.Export(window.BT_EXPORT_ALL))
        Assert.Equal(0, etabs.FrameObj.Count())
        Assert.Equal(0, etabs.PropMaterial.Count())
    End Sub
End Class
