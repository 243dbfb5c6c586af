' Main menu window that links to a running CSi analysis program (ETABS, SAP2000, CSiBridge or the
' general CSi API) and to Tekla Structures, then opens the matching exchange form. Each button
' handler first calls two Verify_Links_To_* methods, which pass this form's handle fields to the
' CLASS_MILEZA_LINKS_X helper, and then reads those fields. Only when both the CSi model and the
' Tekla model fields are set does the handler build a child form from them, hide this window, show
' the child modally and show this window again. The Load handler lets the window run only when a
' command-line flag is present, and Closing drops the stored handles.
Imports System.ComponentModel

Public Class frm_BIMLINKExchangePARENT
    ''' <summary>
    ''' Passed to every CSi link helper call below; nothing in this class assigns it, so it stays
    ''' True.
    ''' </summary>
    Private AttachToInstance As Boolean = True

    ''' <summary>
    ''' Model and API object pairs, one per CSi program; the handlers pass both members of a pair
    ''' together, first to the link helper and then to the child form constructor.
    ''' </summary>
    Private myEtabsModel As ETABSv1.cSapModel
    Private myETABSObject As ETABSv1.cOAPI = Nothing

    Private mySap2000Model As SAP2000v1.cSapModel
    Private mySap2000Object As SAP2000v1.cOAPI = Nothing

    Private myCBridgeModel As CSiBridge1.cSapModel
    Private myCBridgeObject As CSiBridge1.cOAPI = Nothing

    Private myGeneralModel As CSiAPIv1.cSapModel
    Private myGeneralObject As CSiAPIv1.cOAPI = Nothing


    ''' <summary>
    ''' Tekla model handle and name, shared by every button, since each exchange has Tekla on one
    ''' side.
    ''' </summary>
    Private myTeklaModel As Tekla.Structures.Model.Model
    Private myTeklaModelName As String
    ''' <summary>
    ''' DateTime.Compare returns a positive number only when the current time is later than the
    ''' fixed cutoff; in that case a message is shown and the form closes, otherwise the method
    ''' returns with no effect.
    ''' </summary>
    Private Sub TestLimit()
        Dim hoy As Date = Date.Now
        Dim loadFecchat As Date = Convert.ToDateTime("#06/15/2021 00:00:00 AM#")
        Dim x = DateTime.Compare(hoy, loadFecchat)
        If x > 0 Then
            MessageBox.Show("Ya no tiene permiso para usar este programa!", "BIM LINK Exchange", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else
            Return
        End If
    End Sub
    ''' <summary>
    ''' Each Verify method recolors the clicked button only when the helper returns exactly
    ''' Color.GreenYellow. Color equality also compares the known-color name, so a color with the
    ''' same ARGB value built another way would not match. Any other result leaves the button's
    ''' color unchanged.
    ''' </summary>
    Public Sub Verify_Links_To_CSIBridge_GENRAL(sender As Object)
        Dim myback As Color = Nothing
        myback = BIMLINK.Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_GENERAL(AttachToInstance, myGeneralObject, myGeneralModel)
        If Equals(Color.GreenYellow, myback) Then
            CType(sender, Button).BackColor = myback
        End If
    End Sub
    Public Sub Verify_Links_To_CSIBridge(sender As Object)
        Dim myback As Color = Nothing
        myback = BIMLINK.Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_BRIDGE(AttachToInstance, myCBridgeObject, myCBridgeModel)
        If Equals(Color.GreenYellow, myback) Then
            CType(sender, Button).BackColor = myback
        End If
    End Sub
    Public Sub Verify_Links_To_Sap2000(sender As Object)
        Dim myback As Color = Nothing
        myback = BIMLINK.Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_SAP2000(AttachToInstance, mySap2000Object, mySap2000Model)
        If Equals(Color.GreenYellow, myback) Then
            CType(sender, Button).BackColor = myback
        End If
    End Sub

    Public Sub Verify_Links_To_ETABS(sender As Object)
        Dim myback As Color = Nothing
        myback = BIMLINK.Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_ETABS(AttachToInstance, myETABSObject, myEtabsModel)
        If Equals(Color.GreenYellow, myback) Then
            CType(sender, Button).BackColor = myback
        End If
    End Sub
    ''' <summary>
    ''' Called right after a CSi Verify on the same button, so the button turns green if either link
    ''' returns GreenYellow. Unlike the CSi calls, this one takes no attach flag.
    ''' </summary>
    Public Sub Verify_Links_To_TEKLA(sender As Object)
        Dim myback As Color = Nothing
        myback = BIMLINK.Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_TEKLA(myTeklaModel, myTeklaModelName)
        If Equals(Color.GreenYellow, myback) Then
            CType(sender, Button).BackColor = myback
        End If
    End Sub
    ''' <summary>
    ''' Opens the ETABS form with BT_EXPORT_MAIN visible and a title that lists ETABS first and
    ''' TEKLA second.
    ''' </summary>
    Private Sub BT_IMP_EXP_ETABS_Click(sender As Object, e As EventArgs) Handles BT_IMP_EXP_ETABS.Click


        Verify_Links_To_ETABS(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            ' Or evaluates both checks. If either field is still Nothing after the link attempts,
            ' no child form opens and no message is shown.
            If IsNothing(myEtabsModel) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If
            Dim Chil As New Form_CSi_ETABS(myEtabsModel, myTeklaModel, myETABSObject)
            ' TransparencyKey makes any area of this window painted DeepSkyBlue render as
            ' transparent.
            Me.TransparencyKey = Color.DeepSkyBlue
            Chil.BT_EXPORT_MAIN.Visible = True

            ' Hide, then the modal ShowDialog, then Show: this window reappears only after the
            ' child closes.
            Me.Hide()
            ' The child's Tag is used as a composite format string, so {0} receives the first
            ' program name and {1} the second.
            Chil.Text = String.Format(CStr(Chil.Tag), "ETABS", "TEKLA")

            Chil.ShowDialog()
            Me.Show()

        Catch ex As Exception
            ' The catch also calls Show, so an exception raised after Hide does not leave the menu
            ' hidden.
            MessageBox.Show(ex.ToString)
            Me.Show()
        End Try

    End Sub

    ''' <summary>
    ''' Drops the ETABS, SAP2000 and Tekla references when the form closes; the CSiBridge and
    ''' general fields keep their values.
    ''' </summary>
    Private Sub FramesFromTextForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        myEtabsModel = Nothing

        myETABSObject = Nothing

        mySap2000Model = Nothing

        mySap2000Object = Nothing

        myTeklaModel = Nothing

        myTeklaModelName = Nothing
    End Sub
    Private Sub BT_IMP_EXP_SAP2000_Click(sender As Object, e As EventArgs) Handles BT_IMP_EXP_SAP2000.Click

        Verify_Links_To_Sap2000(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            If IsNothing(mySap2000Model) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If

            Dim Chil As New Form_CSi_SAP2000(mySap2000Model, myTeklaModel, mySap2000Object)
            Me.TransparencyKey = Color.DeepSkyBlue
            Chil.BT_EXPORT_MAIN.Visible = True

            Me.Hide()
            Chil.Text = String.Format(CStr(Chil.Tag), "SAP2000", "TEKLA")

            Chil.ShowDialog()
            Me.Show()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Me.Show()
        End Try
    End Sub

    Private Sub BT_IMP_EXP_CSIBRIDGE_Click(sender As Object, e As EventArgs) Handles BT_IMP_EXP_CSIBRIDGE.Click

        Verify_Links_To_CSIBridge(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            If IsNothing(myCBridgeModel) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If
            Dim Chil As New Form_CSi_BRIDGE(myCBridgeModel, myTeklaModel, myCBridgeObject)
            Me.TransparencyKey = Color.DeepSkyBlue
            Chil.BT_EXPORT_MAIN.Visible = True

            Me.Hide()
            Chil.Text = String.Format(CStr(Chil.Tag), "CSIBRIDGE", "TEKLA")
            Chil.ShowDialog()
            Me.Show()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Me.Show()
        End Try
    End Sub
    ''' <summary>
    ''' Same flow using the general CSi API handles, which go to Form_CSi_BRIDGE with a
    ''' CSIBRIDGE-then-TEKLA title.
    ''' </summary>
    Private Sub BT_IMP_EXP_gen_Click(sender As Object, e As EventArgs)

        Verify_Links_To_CSIBridge_GENRAL(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            If IsNothing(myGeneralModel) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If
            Dim Chil As New Form_CSi_BRIDGE(myGeneralModel, myTeklaModel, myGeneralObject)
            Me.TransparencyKey = Color.DeepSkyBlue
            Chil.BT_EXPORT_MAIN.Visible = True

            Me.Hide()
            Chil.Text = String.Format(CStr(Chil.Tag), "CSIBRIDGE", "TEKLA")
            Chil.ShowDialog()
            Me.Show()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Me.Show()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the same ETABS form as the other ETABS button, but with BT_EXPORT_ALL visible and a
    ''' title that lists TEKLA first.
    ''' </summary>
    Private Sub BT_TEKLA_2_ETABS_Click(sender As Object, e As EventArgs) Handles BT_TEKLA_2_ETABS.Click

        Verify_Links_To_ETABS(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            If IsNothing(myEtabsModel) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If
            Dim Chil As New Form_CSi_ETABS(myEtabsModel, myTeklaModel, myETABSObject)
            Me.TransparencyKey = Color.DeepSkyBlue
            Chil.BT_EXPORT_ALL.Visible = True
            Chil.Text = String.Format(CStr(Chil.Tag), "TEKLA", "ETABS")
            Me.Hide()
            Chil.ShowDialog()
            Me.Show()


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Me.Show()
        End Try
    End Sub

    Private Sub BT_TEKLA_2_SAP2000_Click(sender As Object, e As EventArgs) Handles BT_TEKLA_2_SAP2000.Click

        Verify_Links_To_Sap2000(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            If IsNothing(mySap2000Model) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If
            Dim Chil As New Form_CSi_SAP2000(mySap2000Model, myTeklaModel, mySap2000Object)
            Me.TransparencyKey = Color.DeepSkyBlue
            Me.Hide()
            Chil.BT_EXPORT_ALL.Visible = True
            Chil.Text = String.Format(CStr(Chil.Tag), "TEKLA", "SAP2000")
            Chil.ShowDialog()
            Me.Show()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Me.Show()

        End Try
    End Sub
    Private Sub BT_TEKLA_2_CSIBRIDGE_Click(sender As Object, e As EventArgs) Handles BT_TEKLA_2_CSIBRIDGE.Click

        Verify_Links_To_CSIBridge(sender)
        Verify_Links_To_TEKLA(sender)

        Try

            If IsNothing(myCBridgeModel) Or IsNothing(myTeklaModel) Then
                Exit Sub
            End If
            Dim Chil As New Form_CSi_BRIDGE(myCBridgeModel, myTeklaModel, myCBridgeObject)
            Me.TransparencyKey = Color.DeepSkyBlue

            Chil.Text = String.Format(CStr(Chil.Tag), "TEKLA", "CSIBRIDGE")
            Chil.BT_EXPORT_ALL.Visible = True
            Me.Hide()
            Chil.ShowDialog()
            Me.Show()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Me.Show()

        End Try
    End Sub
    ''' <summary>
    ''' Checks every command-line argument, including index 0, which is the executable path.
    ''' </summary>
    Private Sub frm_BIMLINKExchangePARENT_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim cmdArgs() As String = System.Environment.GetCommandLineArgs()
        Dim CANCESE As Boolean = False
        For i As Integer = 0 To cmdArgs.Length - 1
            ' Substring(12) skips the 12 characters of the prefix when the argument starts with
            ' it, so "directoryJZ-true" yields "true". The comparison is case-sensitive, so "True"
            ' does not enable startup.
            If cmdArgs(i).Contains("directoryJZ-") Then
                Dim jz = cmdArgs(i).Substring(12)
                If jz = "true" Then
                    CANCESE = True

                End If
            End If
        Next


        ' Array Contains matches whole arguments exactly, not substrings. Without the flag, the
        ' window closes during Load, and Return ends the handler.
        If CANCESE Then
            ' The launcher opens the windows that nothing else opens by naming them beside its argument.
            If cmdArgs.Contains(NameOf(FormBIMLINKCSI)) Then FormBIMLINKCSI.Show()
            If cmdArgs.Contains(NameOf(frm_BIMLINK_LINKS)) Then frm_BIMLINK_LINKS.Show()
        Else
            MessageBox.Show("Program not available.")
            Me.Close()
            Return


        End If

    End Sub
End Class
