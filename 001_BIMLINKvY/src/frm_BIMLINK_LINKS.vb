' Links this form to running CSI applications and, for CSiBridge, adds a rotated rectangular shell
' area around a selected point. The load handler fills the ETABS fields from
' TalvoVo.TormeNiaStatic. Each Verify_Links_To_* method passes its application's object and model
' fields to an imported TryToLinkTo_* function. Button1_Click uses the CSiBridge model field.
Imports BIMLINKvY.BIMLINK.Links.CLASS_MILEZA_LINKS_X
Public Class frm_BIMLINK_LINKS

    ''' <summary>
    ''' Passed unchanged to every TryToLinkTo_* call; no shown code sets it to False.
    ''' </summary>
    Dim AttachToInstance As Boolean = True

    'etabs
    Dim myEtabsModel As ETABSv1.cSapModel

    Dim myETABSObject As ETABSv1.cOAPI = Nothing

    'sap2000
    Dim mySap2000Model As SAP2000v1.cSapModel

    Dim mySap2000Object As SAP2000v1.cOAPI = Nothing

    'csibridge
    Dim myCBridgeModel As CSiBridge1.cSapModel

    Dim myCBridgeObject As CSiBridge1.cOAPI = Nothing

    Dim myGeneralModel As CSiAPIv1.cSapModel

    Dim myGeneralObject As CSiAPIv1.cOAPI = Nothing

    Private Sub BT_LINK_TO_ETABS_Click(sender As Object, e As EventArgs) Handles BT_LINK_TO_ETABS.Click
        Verify_Links_To_ETABS(sender)
    End Sub

    Private Sub frm_BIMLINK_LINKS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim us = TalvoVo.TormeNiaStatic.GetInstance2()
        myETABSObject = TalvoVo.TormeNiaStatic.GetInstance()
        ' Both ETABS fields are set as soon as the form opens.
        myEtabsModel = myETABSObject.SapModel
    End Sub

    Public Sub Verify_Links_To_CSIBridge(sender As Object)
        ' Only a GreenYellow result recolours the button. sender must be a Button, or CType throws
        ' InvalidCastException.
        Dim LinkColor As Color = TryToLinkTo_CSI_BRIDGE(AttachToInstance, myCBridgeObject, myCBridgeModel)
        If Equals(Color.GreenYellow, LinkColor) Then
            CType(sender, Button).BackColor = LinkColor
        End If
    End Sub

    Public Sub Verify_Links_To_Sap2000(sender As Object)
        Dim LinkColor As Color = TryToLinkTo_CSI_SAP2000(AttachToInstance, mySap2000Object, mySap2000Model)
        If Equals(Color.GreenYellow, LinkColor) Then
            CType(sender, Button).BackColor = LinkColor
        End If
    End Sub

    Public Sub Verify_Links_To_ETABS(sender As Object)
        Dim LinkColor As Color = TryToLinkTo_CSI_ETABS(AttachToInstance, myETABSObject, myEtabsModel)
        If Equals(Color.GreenYellow, LinkColor) Then
            CType(sender, Button).BackColor = LinkColor
        End If
    End Sub

    Private Sub bt_link_sap2000_Click(sender As Object, e As EventArgs) Handles bt_link_sap2000.Click
        Verify_Links_To_CSIBridge(sender)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Halving puts the corners symmetrically about the origin, e.g. TB_L "10" and TB_W "4"
        ' give L = 5 and W = 2.
        Dim L As Double = CDbl(TB_L.Text) * 0.5
        Dim W As Double = CDbl(TB_W.Text) * 0.5
        Dim [ErrOR] As Integer = -1
        Dim ObjCount As Integer = -1
        Dim ObjType_Array() As Integer = {}
        Dim ObjName_Array() As String = {}
        [ErrOR] = myCBridgeModel.SelectObj.GetSelected(ObjCount, ObjType_Array, ObjName_Array)
        ' With nothing selected, nothing is added; otherwise only the first selected object serves
        ' as the centre.
        If ObjName_Array Is Nothing OrElse ObjName_Array.Length = 0 Then Exit Sub
        Dim _x As Double = -10
        Dim _y As Double = -10
        Dim _z As Double = -10
        [ErrOR] = myCBridgeModel.PointObj.GetCoordCartesian(ObjName_Array(0), _x, _y, _z, "Global")
        Dim P_array()() As Double
        P_array = MitaRio.Algebra.Matrix2.GetMatrix_m_by_n(4, 3, 1)
        Dim AngleDeg As Double = CDbl(TB_AN.Text)
        Dim cosA As Double = MitaRio.Trigonometry.Degrees.Cos(AngleDeg)
        Dim sinA As Double = MitaRio.Trigonometry.Degrees.Sin(AngleDeg)
        P_array(0) = {-L, -W, _z}
        P_array(1) = {L, -W, _z}
        P_array(2) = {L, W, _z}
        P_array(3) = {-L, W, _z}
        Dim Rot_array()() As Double
        Rot_array = MitaRio.Algebra.Matrix2.GetMatrix_m_by_n(3, 3, 1)
        Rot_array(0) = {cosA, sinA, 0}
        Rot_array(1) = {-sinA, cosA, 0}
        Rot_array(2) = {0, 0, 1}
        Dim Destination_Array()() As Double
        ' Row vectors times this matrix give x' = x·cos − y·sin and y' = x·sin + y·cos, e.g. at
        ' 90° corner (5, −2) becomes (2, 5); z is unchanged.
        Destination_Array = MitaRio.Algebra.Matrix2.Prod(P_array, Rot_array)
        Dim X_MATRIX() As Double = MitaRio.Algebra.Matrix2.GetArray_Col(Destination_Array, 0)
        Dim Y_MATRIX() As Double = MitaRio.Algebra.Matrix2.GetArray_Col(Destination_Array, 1)
        Dim Z_MATRIX() As Double = MitaRio.Algebra.Matrix2.GetArray_Col(Destination_Array, 2)
        ' Moves the rotated corners onto the selected point; z already holds its elevation, so
        ' adding 0.0 keeps it.
        X_MATRIX = MitaRio.Algebra.Vector2.Plus(_x, X_MATRIX)
        Y_MATRIX = MitaRio.Algebra.Vector2.Plus(_y, Y_MATRIX)
        Z_MATRIX = MitaRio.Algebra.Vector2.Plus(0.0, Z_MATRIX)
        Dim GUID As String = ""

        Dim N_NAME As String = TB_NAME.Text
        ' Membrane and bending thickness both come from TB_TS.
        [ErrOR] = myCBridgeModel.PropArea.SetShell(N_NAME, 1, "4000Psi", 0, CDbl(TB_TS.Text), CDbl(TB_TS.Text), -1, "", "")
        ' The area uses the section just defined, and its assigned name is written into GUID.
        [ErrOR] = myCBridgeModel.AreaObj.AddByCoord(4, X_MATRIX, Y_MATRIX, Z_MATRIX, GUID, N_NAME, "", "Global")
        myCBridgeModel.View.RefreshView(0, True)
    End Sub
End Class
