Imports BIMLINKvY.BIMLINK.Links
Imports Tekla.Structures.Model

''' <summary>
''' Tests of the CSiBridge-to-Tekla direction of Form_CSi_BRIDGE. Each test writes or copies model
''' files into the CSiBridge and Tekla slots before the window opens, so the window reads those
''' models as it loads.
''' </summary>
Public Class BridgeToTeklaTests
    ''' <summary>Links both programs and opens the transfer window as the main window's "CSIBRIDGE TO TEKLA" handler does.</summary>
    Friend Shared Function OpenBridgeToTekla() As Form_CSi_BRIDGE
        ' Both links run before the window is built, because the constructor takes the CSiBridge
        ' model, the Tekla model and the CSiBridge API object. The colors the link calls return
        ' are not checked here.
        Dim bridge As CSiBridge1.cOAPI = Nothing, bridgeModel As CSiBridge1.cSapModel = Nothing
        Dim tekla As Model = Nothing, teklaName As String = ""
        CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_BRIDGE(True, bridge, bridgeModel)
        CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName)
        Dim window As New Form_CSi_BRIDGE(bridgeModel, tekla, bridge)
        ' Showing BT_EXPORT_MAIN picks the CSiBridge-to-Tekla export. TeklaToBridgeTests shows
        ' BT_EXPORT_ALL for the other direction on the same window class.
        window.BT_EXPORT_MAIN.Visible = True
        ' The window's Tag holds a format string with two slots, filled with the source and the
        ' target program names.
        window.Text = String.Format(CStr(window.Tag), "CSIBRIDGE", "TEKLA")
        window.Show()
        ' The test waits until GBX_PRBARS is enabled before it reads checkbox captions or presses
        ' buttons.
        Assert.True(PumpUntil(Function() window.GBX_PRBARS.Enabled))
        Return window
    End Function

    <Fact>
    Public Sub ExportsTheWholeModelToTekla()
        ' The CSiBridge slot is filled from the SAP2000 frame file, and Tekla starts empty.
        Models.Copy("CSIBRIDGE_MODEL", "sap2000_frame.json")
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_BRIDGE = OpenBridgeToTekla()
        ' Each checkbox caption carries the count of that kind read from the source model. Unlike
        ' the ETABS case, there is one opening here.
        Assert.Equal({"Materials(2)", "Columns(2)", "Beams(2)", "Braces(1)", "Floors(1)", "Walls(1)", "Openings(1)", "Grids (1)"},
                     {window.Chbx_MATS.Text, window.ChBx_Cols.Text, window.ChBx_Beams.Text, window.ChBx_Braces.Text,
                      window.ChBx_Floors.Text, window.ChBx_Walls.Text, window.ChBx_Openings.Text, window.ChBx_Grids.Text})
        ' The shared Export helper clicks the button, waits for the finish message and closes the
        ' window.
        EtabsToTeklaTests.Export(window.BT_EXPORT_MAIN)
        ' The steel I section's name comes from CRead_CSiBridge's long dynamic name.
        Assert.Equal({"COLUMN 400*400 C30 (0,0,0)-(0,0,3000)", "COLUMN D500 C30 (6000,0,0)-(6000,0,3000)",
                      "BEAM 600*300 C30 (0,0,3000)-(6000,0,3000)", "BEAM 600*300 C30 (0,5000,3000)-(6000,5000,3000)",
                      "BEAM WI310-5.8-9.7*165-9.7*165 A992 (0,5000,0)-(6000,5000,3000)"},
                     EtabsToTeklaTests.Objects(Of Beam)(ModelObject.ModelObjectEnum.BEAM).Select(AddressOf EtabsToTeklaTests.Describe))
        ' The plates arrive as the floor, the wall and then the opening. The opening carries
        ' profile 1500 and material DUMMY.
        Assert.Equal({"200.00 C30", "250.00 C30", "1500 DUMMY"},
                     EtabsToTeklaTests.Objects(Of ContourPlate)(ModelObject.ModelObjectEnum.CONTOURPLATE).Select(Function(p) $"{p.Profile.ProfileString} {p.Material.MaterialString}"))
    End Sub

    <Fact>
    Public Sub SelectedObjectsOnlyExportsTheSelection()
        Dim bridgeFile As String = Models.Copy("CSIBRIDGE_MODEL", "sap2000_frame.json")
        ' Marks two objects of the CSiBridge file as selected. The frame section edited below is
        ' the one used by the selected frame.
        Models.Edit(bridgeFile, "Selected", {New With {.Type = 2, .Name = "5"}, New With {.Type = 5, .Name = "2"}})
        ' The selected frame's section becomes a cold-formed angle, named by its own thickness.
        Models.Edit(bridgeFile, "FrameSections", New Dictionary(Of String, Object) From {{"W310", New With {.Type = 20, .Material = "A992", .Values = New With {.T3 = 100, .Thickness = 6}}}})
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_BRIDGE = OpenBridgeToTekla()
        ' Checking ChBx_All_ALL2 limits the export to the selection, so one beam and one plate are
        ' expected instead of the whole model.
        window.ChBx_All_ALL2.Checked = True
        EtabsToTeklaTests.Export(window.BT_EXPORT_MAIN)
        ' The angle profile string L100*100*6 is built from T3 = 100 for both legs and Thickness =
        ' 6.
        Assert.Equal({"BEAM L100*100*6 A992 (0,5000,0)-(6000,5000,3000)"},
                     EtabsToTeklaTests.Objects(Of Beam)(ModelObject.ModelObjectEnum.BEAM).Select(AddressOf EtabsToTeklaTests.Describe))
        Assert.Equal({"250.00"}, EtabsToTeklaTests.Objects(Of ContourPlate)(ModelObject.ModelObjectEnum.CONTOURPLATE).Select(Function(p) p.Profile.ProfileString))
    End Sub

    <Fact>
    Public Sub TableListReadsTheProgramsTables()
        Models.Copy("CSIBRIDGE_MODEL", "sap2000_frame.json")
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_BRIDGE = OpenBridgeToTekla()
        ' Button4 is hidden on the window; the test shows it to press it.
        window.GBX_PRBARSGEN.Visible = True
        ' Button4 and its group box are both made visible before the click, as a click on a hidden
        ' button is not expected to run it.
        window.Button4.Visible = True
        Using closer As New MessageBoxCloser()
            window.Button4.PerformClick()
            ' The second argument to PumpUntil bounds this wait. A single message box with the
            ' text "tester" is expected.
            Assert.True(PumpUntil(Function() closer.Texts.Count > 0, 10))
            Assert.Equal({"tester"}, closer.Texts)
        End Using
        ' No export ran, so the window is closed here rather than by the Export helper.
        window.Close()
    End Sub
End Class
