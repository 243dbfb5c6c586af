''' <summary>
''' The windows that the main window opens, behind the launcher check, when the launcher names them
''' beside its own argument, and the material-map dialog made for other code.
''' </summary>
Public Class StartedWindowTests
    ''' <summary>
    ''' FormBIMLINKCSI copies a SAP2000 model into an empty ETABS model when BT_IMP_EXP_SAP2000 is
    ''' pressed.
    ''' </summary>
    <Fact>
    Public Sub Sap2000ToEtabsCopiesMaterialsSectionsAndFrames()
        ' A material of no design type stays of that type.
        Models.Edit(Models.Copy("SAP2000_MODEL", "sap2000_frame.json"), "Materials", New With {.C30 = New With {.Type = 2}, .A992 = New With {.Type = 1}, .NONE = New With {.Type = 3}})
        ' ETABS starts empty, so every name found afterwards came from the copy.
        Models.Write("ETABS_MODEL", New With {.Units = 7})
        Dim window As New FormBIMLINKCSI()
        window.Show()
        Using closer As New MessageBoxCloser()
            window.BT_IMP_EXP_SAP2000.PerformClick()
            Application.DoEvents()
            ' A clean copy shows no message box.
            Assert.Empty(closer.Texts)
        End Using
        Assert.Equal(Drawing.Color.GreenYellow, window.BT_IMP_EXP_SAP2000.BackColor)
        ' The ETABS model is taken from the window's writer before the window closes.
        Dim etabs As ETABSv1.cSapModel = window.CSiWriter.Model
        window.Close()
        Dim n = 0, names As String() = Nothing
        etabs.PropMaterial.GetNameList(n, names)
        ' Materials keep their source order, C30, A992 and NONE.
        Assert.Equal({"C30", "A992", "NONE"}, names)
        Dim kind As ETABSv1.eMatType, materialColor = 0, materialNotes = "", materialGuid = ""
        etabs.PropMaterial.GetMaterial("NONE", kind, materialColor, materialNotes, materialGuid)
        Assert.Equal(ETABSv1.eMatType.NoDesign, kind)
        etabs.PropFrame.GetNameList(n, names)
        Assert.Contains("COL400", names)
        Assert.Contains("CIRC500", names)
        Dim file = "", material = "", t3, t2 As Double, color = 0, notes = "", guid = ""
        ' A return value of 0 means the rectangle was read. t3 is the depth of 600 and t2 the
        ' width of 300.
        Assert.Equal(0, etabs.PropFrame.GetRectangle("BEAM300x600", file, material, t3, t2, color, notes, guid))
        Assert.Equal({600.0, 300.0}, {t3, t2})
        Assert.Equal(0, etabs.PropFrame.GetCircle("CIRC500", file, material, t3, color, notes, guid))
        Assert.Equal(500.0, t3)
        ' Only rectangles and circles are copied, so the brace on the steel I section is left out.
        Assert.Equal(4, etabs.FrameObj.Count())
        Dim section = "", auto = ""
        etabs.FrameObj.GetNameList(n, names)
        ' The first frame copied uses the 400 by 400 column section.
        etabs.FrameObj.GetSection(names(0), section, auto)
        Assert.Equal("COL400", section)
    End Sub

    <Fact>
    Public Sub PileCapIsDrawnAroundTheSelectedPoint()
        Models.Copy("ETABS_MODEL", "etabs_frame.json")
        ' The single selected point P1 at (10, 20, -2) becomes the cap's centre and level.
        Models.Write("CSIBRIDGE_MODEL", New With {
            .Points = New Dictionary(Of String, Object) From {{"P1", New With {.X = 10.0, .Y = 20.0, .Z = -2.0}}},
            .Selected = {New With {.Type = 1, .Name = "P1"}}})
        Dim window As New frm_BIMLINK_LINKS()
        window.Show()
        ' LINK ETABS is hidden on the window; the test shows it to press it.
        window.BT_LINK_TO_ETABS.Visible = True
        ' ETABS is linked first, and the click turns the button GreenYellow on success.
        window.BT_LINK_TO_ETABS.PerformClick()
        Assert.Equal(Drawing.Color.GreenYellow, window.BT_LINK_TO_ETABS.BackColor)
        window.bt_link_sap2000.PerformClick()
        Assert.Equal(Drawing.Color.GreenYellow, window.bt_link_sap2000.BackColor)
        window.TB_AN.Text = "90"
        ' Button1 draws the cap after both links succeed and the angle is set to 90.
        window.Button1.PerformClick()
        window.Close()

        ' The running CSiBridge instance is fetched again through the API helper to inspect what
        ' the window drew.
        Dim bridge As CSiBridge1.cSapModel = New CSiBridge1.Helper().GetObject("CSI.CSiBridge.API.SapObject").SapModel
        Dim shell = 0, material = "", angle, thickness, bending As Double, color = 0, notes = "", guid = ""
        Assert.Equal(0, bridge.PropArea.GetShell("PCAP_A", shell, material, angle, thickness, bending, color, notes, guid))
        ' The cap's shell property PCAP_A has a thickness of 1.25.
        Assert.Equal(1.25, thickness)
        Dim n = 0, names As String() = Nothing, points As String() = Nothing, section = ""
        bridge.AreaObj.GetNameList(n, names)
        bridge.AreaObj.GetProperty(names.Single(), section)
        Assert.Equal("PCAP_A", section)
        bridge.AreaObj.GetPoints(names.Single(), n, points)
        ' A 12.50 by 5.00 cap turned 90 degrees: its length now runs along Y.
        Dim corners = points.Select(Function(p)
                                        Dim x, y, z As Double
                                        bridge.PointObj.GetCoordCartesian(p, x, y, z)
                                        ' Coordinates are rounded to six places because turning by
                                        ' 90 degrees leaves tiny floating-point remainders.
                                        Return $"{Math.Round(x, 6)} {Math.Round(y, 6)} {z}"
                                    End Function)
        ' Half the 12.50 length, 6.25, now runs along Y from 20, giving 13.75 to 26.25. Half the
        ' 5.00 width, 2.50, runs along X from 10, giving 7.5 to 12.5.
        Assert.Equal({"12.5 13.75 -2", "12.5 26.25 -2", "7.5 26.25 -2", "7.5 13.75 -2"}, corners)
    End Sub

    <Fact>
    Public Sub MaterialMapPairsOnePickFromEachList()
        ' The dialog takes two name lists, and the first list fills ListBox1.
        Dim dialog As New frm_MAP_MATERIALS(New List(Of String) From {"C30", "S355"}, New List(Of String) From {"4000Psi", "A992Fy50"})
        dialog.Show()
        Assert.Equal({"C30", "S355"}, dialog.ListBox1.Items.Cast(Of String)())
        dialog.ListBox1.SelectedIndex = 1
        dialog.Button1.PerformClick()
        ' Button1 pairs nothing while only ListBox1 has a pick.
        Assert.Empty(dialog.ListBox3.Items)
        dialog.ListBox2.SelectedIndex = 1
        dialog.Button1.PerformClick()
        ' With one pick in each list, the pair is added to ListBox3 as the two names joined by an
        ' underscore.
        Assert.Equal({"S355_A992Fy50"}, dialog.ListBox3.Items.Cast(Of String)())
        dialog.Close()
    End Sub
End Class
