Imports BIMLINKvY.BIMLINK.Links
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model

''' <summary>
''' Tests of the SAP2000-to-Tekla direction of Form_CSi_SAP2000, checked with the helpers of
''' EtabsToTeklaTests.
''' </summary>
Public Class Sap2000ToTeklaTests
    ''' <summary>Links both programs and opens the transfer window as the main window's "SAP2000 TO TEKLA" handler does.</summary>
    Friend Shared Function OpenSap2000ToTekla() As Form_CSi_SAP2000
        Dim sap As SAP2000v1.cOAPI = Nothing, sapModel As SAP2000v1.cSapModel = Nothing
        Dim tekla As Model = Nothing, teklaName As String = ""
        CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_SAP2000(True, sap, sapModel)
        CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName)
        Dim window As New Form_CSi_SAP2000(sapModel, tekla, sap)
        window.BT_EXPORT_MAIN.Visible = True
        window.Text = String.Format(CStr(window.Tag), "SAP2000", "TEKLA")
        window.Show()
        Assert.True(PumpUntil(Function() window.GBX_PRBARS.Enabled))
        Return window
    End Function

    ''' <summary>
    ''' Describes each contour plate as profile, material and contour point count, e.g. "200.00 C30
    ''' 4".
    ''' </summary>
    Private Shared Function Plates() As IEnumerable(Of String)
        Return EtabsToTeklaTests.Objects(Of ContourPlate)(ModelObject.ModelObjectEnum.CONTOURPLATE).Select(Function(p) $"{p.Profile.ProfileString} {p.Material.MaterialString} {p.Contour.ContourPoints.Count}")
    End Function

    <Fact>
    Public Sub ExportsTheWholeModelToTekla()
        Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_SAP2000 = OpenSap2000ToTekla()
        ' The counts match the CSiBridge case, which reads the same frame file.
        Assert.Equal({"Materials(2)", "Columns(2)", "Beams(2)", "Braces(1)", "Floors(1)", "Walls(1)", "Openings(1)", "Grids (1)"},
                     {window.Chbx_MATS.Text, window.ChBx_Cols.Text, window.ChBx_Beams.Text, window.ChBx_Braces.Text,
                      window.ChBx_Floors.Text, window.ChBx_Walls.Text, window.ChBx_Openings.Text, window.ChBx_Grids.Text})
        EtabsToTeklaTests.Export(window.BT_EXPORT_MAIN)

        Assert.Equal({"COLUMN 400*400 C30 (0,0,0)-(0,0,3000)", "COLUMN D500 C30 (6000,0,0)-(6000,0,3000)",
                      "BEAM 600*300 C30 (0,0,3000)-(6000,0,3000)", "BEAM 600*300 C30 (0,5000,3000)-(6000,5000,3000)",
                      "BEAM WI310-5.8-9.7*165-9.7*165 A992 (0,5000,0)-(6000,5000,3000)"},
                     EtabsToTeklaTests.Objects(Of Beam)(ModelObject.ModelObjectEnum.BEAM).Select(AddressOf EtabsToTeklaTests.Describe))
        ' The floor and the wall, then the opening.
        Assert.Equal({"200.00 C30 4", "250.00 C30 4", "1500 DUMMY 4"}, Plates())
        Dim grid As Grid = Assert.Single(EtabsToTeklaTests.Objects(Of Grid)(ModelObject.ModelObjectEnum.GRID))
        ' The SAP2000 grid also brings Z labels, which the ETABS test does not check.
        Assert.Equal({"A B", "1 2", "Z1 Z2"}, {grid.LabelX, grid.LabelY, grid.LabelZ})
        ' Both the concrete and the steel material must now be found in Tekla's catalog.
        For Each name In {"C30", "A992"}
            Assert.True(New MaterialItem With {.MaterialName = name}.Select())
        Next
    End Sub

    <Fact>
    Public Sub SelectedObjectsOnlyExportsTheSelection()
        Dim sapFile As String = Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        ' One frame, "2", and one area, "1", are marked selected.
        Models.Edit(sapFile, "Selected", {New With {.Type = 2, .Name = "2"}, New With {.Type = 5, .Name = "1"}})
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_SAP2000 = OpenSap2000ToTekla()
        window.ChBx_All_ALL2.Checked = True
        EtabsToTeklaTests.Export(window.BT_EXPORT_MAIN)
        ' Only the selected D500 column and the selected floor plate arrive.
        Assert.Equal({"COLUMN D500 C30 (6000,0,0)-(6000,0,3000)"},
                     EtabsToTeklaTests.Objects(Of Beam)(ModelObject.ModelObjectEnum.BEAM).Select(AddressOf EtabsToTeklaTests.Describe))
        Assert.Equal({"200.00 C30 4"}, Plates())
    End Sub

    <Fact>
    Public Sub NothingSelectedInsertsNothing()
        Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Dim window As Form_CSi_SAP2000 = OpenSap2000ToTekla()
        window.ChBx_All_ALL2.Checked = True
        Assert.Equal({"Export has finished"}, EtabsToTeklaTests.Export(window.BT_EXPORT_MAIN))
        Assert.Empty(EtabsToTeklaTests.Objects(Of ModelObject)(ModelObject.ModelObjectEnum.BEAM))
        Assert.Empty(Plates())
    End Sub
End Class
