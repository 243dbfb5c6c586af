Imports BIMLINKvY.BIMLINK.Links
Imports Tekla.Structures.Model

''' <summary>
''' Tests of the Tekla-to-CSiBridge direction of Form_CSi_BRIDGE, described through
''' TeklaToSap2000Tests.Describe.
''' </summary>
Public Class TeklaToBridgeTests
    ''' <summary>Links both programs and opens the transfer window as the main window's "TEKLA TO CSIBRIDGE" handler does.</summary>
    Friend Shared Function OpenTeklaToBridge(ByRef bridgeModel As CSiBridge1.cSapModel) As Form_CSi_BRIDGE
        Dim bridge As CSiBridge1.cOAPI = Nothing
        Dim tekla As Model = Nothing, teklaName As String = ""
        CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_BRIDGE(True, bridge, bridgeModel)
        CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName)
        Dim window As New Form_CSi_BRIDGE(bridgeModel, tekla, bridge)
        ' Showing BT_EXPORT_ALL picks the Tekla-to-CSiBridge export on the same window class used
        ' for CSiBridge-to-Tekla.
        window.BT_EXPORT_ALL.Visible = True
        window.Text = String.Format(CStr(window.Tag), "TEKLA", "CSIBRIDGE")
        window.Show()
        Assert.True(PumpUntil(Function() window.GBX_PRBARS.Enabled))
        Return window
    End Function

    <Fact>
    Public Sub ExportsTheWholeModelToCsiBridge()
        ' CSiBridge starts empty, so everything described afterwards came from Tekla.
        Models.Write("CSIBRIDGE_MODEL", New With {.Units = 7})
        Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        Dim bridge As CSiBridge1.cSapModel = Nothing
        Dim window As Form_CSi_BRIDGE = OpenTeklaToBridge(bridge)
        ' The counts are Tekla's, and so the grid step runs.
        Assert.Equal({"Columns(2)", "Beams(2)", "PolyBeams(1)", "Floors(2)", "Grids (1)"},
                     {window.ChBx_Cols.Text, window.ChBx_Beams.Text, window.ChBx_Braces.Text, window.ChBx_Floors.Text, window.ChBx_Grids.Text})
        EtabsToTeklaTests.Export(window.BT_EXPORT_ALL)
        ' The expected lines are the shared frame lines plus two areas, the grid system with its Z
        ' levels, the materials, the sections and three shell names for each slab thickness.
        Assert.Equal(TeklaToSap2000Tests.WholeFrame.Concat({"area 1 TS_200_mm 4", "area 2 TS_250_mm 4",
                      "system Grid_From_Tekla_1 X A B 0 6000 Y 1 2 0 5000 Z +0 +3000 +6000 0 3000 6000",
                      "materials C30 S355", "sections 400*400 B_400*400 C_400*400 D500 HEA300 RECPL600*300",
                      "shells TS_200_mm TP_200_mm TW_200_mm TS_250_mm TP_250_mm TW_250_mm"}),
                     TeklaToSap2000Tests.Describe(bridge).TrimEnd().Split({vbCrLf, vbLf}, StringSplitOptions.None))
        Dim shell = 0, material = "", angle, thickness, bending As Double, color = 0, notes = "", guid = ""
        Assert.Equal(0, bridge.PropArea.GetShell("TS_250_mm", shell, material, angle, thickness, bending, color, notes, guid))
        ' The 250 slab's shell property keeps C30 and its thickness of 250.
        Assert.Equal({"C30", "250"}, {material, thickness.ToString()})
    End Sub

    <Fact>
    Public Sub TeklaSelectionOnlyExportsTheSelectedParts()
        Dim teklaFile As String = Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        ' Two Tekla parts are marked selected by their identifiers.
        Models.Edit(teklaFile, "Selected", {"00000000-0000-0000-0000-000000000005", "00000000-0000-0000-0000-000000000007"})
        Models.Write("CSIBRIDGE_MODEL", New With {.Units = 7})
        Dim bridge As CSiBridge1.cSapModel = Nothing
        Dim window As Form_CSi_BRIDGE = OpenTeklaToBridge(bridge)
        window.ChBx_All_ALL2.Checked = True
        EtabsToTeklaTests.Export(window.BT_EXPORT_ALL)
        ' Two HEA300 frames and one area arrive. The same area numbering starts again at 1.
        Assert.Equal({"frame 1 HEA300 (0,0,6000)-(3000,0,6000) angle 0 cardinal 8", "frame 2 HEA300 (3000,0,6000)-(6000,0,6000) angle 0 cardinal 8", "area 1 TS_250_mm 4"},
                     TeklaToSap2000Tests.Describe(bridge).Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("frame") OrElse l.StartsWith("area")))
    End Sub
End Class
