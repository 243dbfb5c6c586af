Imports BIMLINKvY.BIMLINK.Links

''' <summary>
''' Checks that each link call returns GreenYellow and fills its out arguments when a model is open,
''' and returns Red when none is.
''' </summary>
Public Class LinkTests
    ''' <summary>
    ''' A model holding one material, C30, is enough for the link checks to count one material.
    ''' </summary>
    Private Shared ReadOnly Blank As Object = New With {.Materials = New Dictionary(Of String, Object) From {{"C30", New With {.Type = 2}}}}

    <Fact>
    Public Sub EachProgramLinksWhenItsModelIsOpen()
        Models.Write("ETABS_MODEL", Blank)
        Models.Write("SAP2000_MODEL", Blank)
        Models.Write("CSIBRIDGE_MODEL", Blank)
        Models.Write("TEKLA_MODEL", New With {.ModelName = "Demo"})
        Dim etabs As ETABSv1.cOAPI = Nothing, etabsModel As ETABSv1.cSapModel = Nothing
        Dim sap As SAP2000v1.cOAPI = Nothing, sapModel As SAP2000v1.cSapModel = Nothing
        Dim bridge As CSiBridge1.cOAPI = Nothing, bridgeModel As CSiBridge1.cSapModel = Nothing
        Dim general As CSiAPIv1.cOAPI = Nothing, generalModel As CSiAPIv1.cSapModel = Nothing
        Dim tekla As Tekla.Structures.Model.Model = Nothing, teklaName As String = ""

        ' GreenYellow marks a successful link, and the returned model exposes the one material
        ' written above.
        Assert.Equal(Color.GreenYellow, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_ETABS(True, etabs, etabsModel))
        Assert.Equal(1, etabsModel.PropMaterial.Count())
        Assert.Equal(Color.GreenYellow, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_SAP2000(True, sap, sapModel))
        Assert.Equal(1, sapModel.PropMaterial.Count())
        Assert.Equal(Color.GreenYellow, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_BRIDGE(True, bridge, bridgeModel))
        Assert.Equal(1, bridgeModel.PropMaterial.Count())
        Assert.Equal(Color.GreenYellow, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_GENERAL(True, general, generalModel))
        Dim names As String() = Nothing
        ' The general API is checked through GetNameList instead of Count, and it returns the same
        ' single name.
        generalModel.PropMaterial.GetNameList(0, names)
        Assert.Equal({"C30"}, names)
        Assert.Equal(Color.GreenYellow, CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName))
        ' The Tekla link reports the open model's name through its ByRef argument.
        Assert.Equal("Demo", teklaName)
    End Sub

    <Fact>
    Public Sub NoProgramOpenGivesRedAndNoModel()
        ' Clearing all four slots means no program has a model open.
        Models.Clear("ETABS_MODEL", "SAP2000_MODEL", "CSIBRIDGE_MODEL", "TEKLA_MODEL")
        Dim etabs As ETABSv1.cOAPI = Nothing, etabsModel As ETABSv1.cSapModel = Nothing
        Dim sap As SAP2000v1.cOAPI = Nothing, sapModel As SAP2000v1.cSapModel = Nothing
        Dim general As CSiAPIv1.cOAPI = Nothing, generalModel As CSiAPIv1.cSapModel = Nothing
        Dim bridge As CSiBridge1.cOAPI = Nothing, bridgeModel As CSiBridge1.cSapModel = Nothing
        ' teklaName starts as "none" so the test can show that a failed Tekla link leaves it
        ' unchanged.
        Dim tekla As Tekla.Structures.Model.Model = Nothing, teklaName As String = "none"
        Using closer As New MessageBoxCloser()
            Assert.Equal(Color.Red, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_ETABS(True, etabs, etabsModel))
            Assert.Equal(Color.Red, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_SAP2000(True, sap, sapModel))
            Assert.Equal(Color.Red, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_GENERAL(True, general, generalModel))
            Assert.Equal(Color.Red, CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(tekla, teklaName))
            ' CSiBridge starts a new, empty program when none is running.
            Assert.Equal(Color.GreenYellow, CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_BRIDGE(True, bridge, bridgeModel))
            ' The new CSiBridge program started here holds no materials.
            Assert.Equal(0, bridgeModel.PropMaterial.Count())
            ' At least one failed link shows this message box text.
            Assert.Contains("No running instance of the program found or failed to attach.", closer.Texts)
        End Using
        ' Failed CSi links leave their model arguments as Nothing.
        Assert.Null(etabsModel)
        Assert.Null(sapModel)
        Assert.Null(generalModel)
        ' The Tekla model object is still set after a failed link, but it reports no connection.
        Assert.False(tekla.GetConnectionStatus())
        Assert.Equal("none", teklaName)
    End Sub
End Class

Public Class StartTests
    <Fact>
    Public Sub SplashScreenShowsWithItsArt()
        ' The splash form is shown without a message loop, so DoEvents runs once before its
        ' visibility is checked.
        Dim splash As New FrmPresentation2()
        splash.Show()
        Application.DoEvents()
        Assert.True(splash.Visible)
        splash.Close()
    End Sub

    <Fact>
    Public Sub MainWindowClosesWithoutTheLaunchersArgument()
        ' Started without the launcher's argument, the main window shows "Program not available."
        ' and then closes or hides itself. The wait accepts either outcome.
        Dim main As New frm_BIMLINKExchangePARENT()
        Using closer As New MessageBoxCloser()
            main.Show()
            Assert.True(PumpUntil(Function() main.IsDisposed OrElse Not main.Visible, 10))
            Assert.Equal({"Program not available."}, closer.Texts)
        End Using
    End Sub
End Class
