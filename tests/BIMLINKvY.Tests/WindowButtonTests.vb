''' <summary>
''' The clean buttons, select-all and the model readers of the three transfer windows, opened as
''' the main window's handlers open them.
''' </summary>
Public Class WindowButtonTests
    Private Shared Function Counts(model As Object) As Integer()
        ' Late binding lets one helper count materials, frame sections and area properties on
        ' ETABS, SAP2000 and CSiBridge models alike.
        Return {model.PropMaterial.Count(), model.PropFrame.Count(), model.PropArea.Count(0)}
    End Function

    ''' <summary>Presses the three clean buttons; hidden ones are shown first, as the test's own step.</summary>
    Private Shared Sub Clean(ParamArray buttons As Button())
        Using closer As New MessageBoxCloser()
            For Each button In buttons
                ' PerformClick does nothing unless the button can be selected, which needs the
                ' button and its parent to be visible, so both are shown first.
                button.Parent.Visible = True
                button.Visible = True
                button.PerformClick()
            Next
            ' This lets the closer's timer catch any box still open before the check, so any
            ' message box during cleaning fails the test.
            Application.DoEvents()
            Assert.Empty(closer.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub CleanButtonsEmptyEachProgramsPropertiesAndPassOnAnEmptyModel()
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Models.Copy("ETABS_MODEL", "etabs_frame.json")
        Dim etabs As Form_CSi_ETABS = EtabsToTeklaTests.OpenEtabsToTekla()
        Assert.Equal({2, 4, 2}, Counts(etabs.Mycsimodel))
        Clean(etabs.BT_CLEAN_MATS, etabs.BT_CLEAN_FRAMES, etabs.BT_CLEAN_AREAS)
        Assert.Equal({0, 0, 0}, Counts(etabs.Mycsimodel))
        ' Cleaning again on the now-empty model must also pass without any message box.
        Clean(etabs.BT_CLEAN_MATS, etabs.BT_CLEAN_FRAMES, etabs.BT_CLEAN_AREAS)
        etabs.Close()

        Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        Dim sap As Form_CSi_SAP2000 = Sap2000ToTeklaTests.OpenSap2000ToTekla()
        Assert.Equal({2, 4, 2}, Counts(sap.Mycsimodel))
        Clean(sap.BT_CLEAN_MATS, sap.BT_CLEAN_FRAMES, sap.BT_CLEAN_AREAS)
        Assert.Equal({0, 0, 0}, Counts(sap.Mycsimodel))
        sap.Close()

        ' CSiBridge reads the same sap2000_frame.json; its counts are checked only after cleaning.
        Models.Copy("CSIBRIDGE_MODEL", "sap2000_frame.json")
        Dim bridge As Form_CSi_BRIDGE = BridgeToTeklaTests.OpenBridgeToTekla()
        Clean(bridge.BT_CLEAN_MATS, bridge.BT_CLEAN_FRAMES, bridge.BT_CLEAN_AREAS)
        Assert.Equal({0, 0, 0}, Counts(bridge.Mycsimodel))
        bridge.Close()
    End Sub

    <Fact>
    Public Sub SelectAllTogglesEveryTypeOnSap2000AndCsiBridge()
        Models.Copy("TEKLA_MODEL", "tekla_empty.json")
        Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        Models.Copy("CSIBRIDGE_MODEL", "sap2000_frame.json")
        Dim sap As Form_CSi_SAP2000 = Sap2000ToTeklaTests.OpenSap2000ToTekla()
        Dim bridge As Form_CSi_BRIDGE = BridgeToTeklaTests.OpenBridgeToTekla()
        For Each pair In {Tuple.Create(sap.Button2, New CheckBox() {sap.Chbx_MATS, sap.ChBx_Cols, sap.ChBx_Beams, sap.ChBx_Braces, sap.ChBx_Floors, sap.ChBx_Walls, sap.ChBx_Openings, sap.ChBx_Grids}),
                          Tuple.Create(bridge.Button3, New CheckBox() {bridge.Chbx_MATS, bridge.ChBx_Cols, bridge.ChBx_Beams, bridge.ChBx_Braces, bridge.ChBx_Floors, bridge.ChBx_Walls, bridge.ChBx_Openings, bridge.ChBx_Grids})}
            pair.Item1.PerformClick()
            ' The first box is the reference, so the test does not assume which state the boxes
            ' start in; the first click must make them all alike, and the second must flip them
            ' all.
            Dim first As Boolean = pair.Item2(0).Checked
            Assert.All(pair.Item2, Sub(box) Assert.Equal(first, box.Checked))
            pair.Item1.PerformClick()
            Assert.All(pair.Item2, Sub(box) Assert.Equal(Not first, box.Checked))
        Next
        sap.Close()
        bridge.Close()
    End Sub

    <Fact>
    Public Sub ModelReadersRunOnTheLinkedModels()
        Models.Copy("TEKLA_MODEL", "tekla_frame.json")
        Models.Copy("ETABS_MODEL", "etabs_frame.json")
        Models.Copy("SAP2000_MODEL", "sap2000_frame.json")
        Models.Copy("CSIBRIDGE_MODEL", "sap2000_frame.json")
        ' All three windows are opened before the closer exists, so boxes shown while opening are
        ' not collected.
        Dim windows As Form() = {EtabsToTeklaTests.OpenEtabsToTekla(), Sap2000ToTeklaTests.OpenSap2000ToTekla(), BridgeToTeklaTests.OpenBridgeToTekla()}
        Using closer As New MessageBoxCloser()
            For Each window In windows
                ' Find searches child controls recursively, and Single requires exactly one
                ' control named Button1 in each window.
                Dim reader As Button = window.Controls.Find("Button1", True).Cast(Of Button)().Single()
                reader.Parent.Visible = True
                reader.Visible = True
                reader.PerformClick()
                window.Close()
            Next
            Application.DoEvents()
            Assert.Empty(closer.Texts)
        End Using
    End Sub
End Class
