' Connects to a running ETABS, CSiBridge, SAP2000 or Tekla Structures session and reports the
' result as a color: GreenYellow when the link works and Red when it fails. Each CSI method can
' attach to a running instance through that product's API helper by ProgID, showing a message box
' if the attach throws. It then hands the SapModel back through a ByRef parameter and calls
' GetVersion on it as a probe. The Tekla method builds a new Model and checks its connection
' status. The cSapModel types handed back are the same ones the Set_PropFrame and Get_PropFrame
' overloads accept.
Option Explicit On
Imports System.Drawing
Imports ETABSv1
Imports Tekla.Structures.Model
Imports CSiBridge1
Namespace BIMLINK.Links
    Public NotInheritable Class CLASS_MILEZA_LINKS_X

        ''' <summary>
        ''' When AttachToInstance is False, no attach is tried, so myCSIObject must already hold a
        ''' live object on entry or the method returns Red. The color does not depend on myRet, so
        ''' GreenYellow means only that SapModel was read and GetVersion ran without throwing.
        ''' </summary>
        Public Shared Function TryToLinkTo_CSI_ETABS(ByVal AttachToInstance As Boolean, ByRef myCSIObject As ETABSv1.cOAPI, ByRef myCSIModel As ETABSv1.cSapModel) As System.Drawing.Color
            Dim myRet As Integer = Nothing
            Dim myColor As Color = Color.Red

            If AttachToInstance = True Then
                'get the active ETABS object
                Try
                    ' Helper.GetObject throws when no instance is registered under this ProgID; the
                    ' message is shown and myCSIObject keeps its previous value.
                    myCSIObject = New ETABSv1.Helper().GetObject("CSI.ETABS.API.ETABSObject")
                Catch ex As Exception
                    MsgBox("No running instance of the program found or failed to attach.")
                End Try
            Else

            End If

            ' This is reached with Nothing in two cases: attach was off and nothing was passed in,
            ' or the attach threw and myCSIObject had no earlier value.
            If IsNothing(myCSIObject) Then
                MsgBox("Conection failed, remember that you have your model open before using BimLink", vbCritical, "BimLink Exchange")

                Return Color.Red
            End If

            Dim csi_ = String.Empty
            Dim csiNum_ = 0.0

            ' myCSIModel is assigned only past the null check, so on the Red paths it keeps
            ' whatever the caller passed in.
            myCSIModel = myCSIObject.SapModel

            ' GetVersion fills csi_ and csiNum_ by reference and both locals are then dropped, so
            ' the call acts only as a round trip to the running program.
            myRet = myCSIModel.GetVersion(csi_, csiNum_)
            myColor = Color.GreenYellow
            Return myColor
        End Function
        ''' <summary>
        ''' Unlike the other CSI methods, a failed attach here falls back to CreateObjectProgID
        ''' after the message box. If that call also throws, the exception leaves this method
        ''' uncaught.
        ''' </summary>
        Public Shared Function TryToLinkTo_CSI_BRIDGE(ByVal AttachToInstance As Boolean, ByRef myCSIObject As CSiBridge1.cOAPI, ByRef myCSIModel As CSiBridge1.cSapModel) As System.Drawing.Color


            Dim myRet As Integer = Nothing
            Dim myColor As Color = Color.Red
            ' The helper is created before the branch because both the attach and the fallback in
            ' the Catch block use it.
            Dim myHelper As CSiBridge1.cHelper = New CSiBridge1.Helper()
            If AttachToInstance = True Then
                'get the active CSiBridge object
                Try
                    myCSIObject = myHelper.GetObject("CSI.CSiBridge.API.SapObject")
                Catch ex As Exception
                    MsgBox("No running instance of the program found or failed to attach.")
                    myCSIObject = myHelper.CreateObjectProgID("CSI.CSiBridge.API.SapObject")
                End Try
            Else

            End If

            If IsNothing(myCSIObject) Then
                MsgBox("NO SE PUDO ESTABLECER LA CONEXION", MsgBoxStyle.Critical, "MILEZA BIM LINK Sap2000")
                Return Color.Red
            End If

            Dim csi_ = String.Empty
            Dim csiNum_ = 0.0

            myCSIModel = myCSIObject.SapModel

            myRet = myCSIModel.GetVersion(csi_, csiNum_)
            myColor = Color.GreenYellow
            Return myColor


        End Function
        ''' <summary>
        ''' This method uses the CSiAPIv1 types with the CSiBridge ProgID, so it attaches to a
        ''' running CSiBridge instance through that interface.
        ''' </summary>
        Public Shared Function TryToLinkTo_CSI_GENERAL(ByVal AttachToInstance As Boolean, ByRef myCSIObject As CSiAPIv1.cOAPI, ByRef myCSIModel As CSiAPIv1.cSapModel) As System.Drawing.Color
            Dim myRet As Integer = Nothing
            Dim myColor As Color = Color.Red

            If AttachToInstance = True Then
                'get the active CSiBridge object
                Try
                    myCSIObject = New CSiAPIv1.Helper().GetObject("CSI.CSIBRIDGE.API.SapObject")
                Catch ex As Exception
                    MsgBox("No running instance of the program found or failed to attach.")
                End Try
            Else

            End If

            If IsNothing(myCSIObject) Then
                MsgBox("NO SE PUDO ESTABLECER LA CONEXION", MsgBoxStyle.Critical, "MILEZA BIM LINK Sap2000")

                Return Color.Red
            End If

            Dim csi_ = String.Empty
            Dim csiNum_ = 0.0

            myCSIModel = myCSIObject.SapModel

            myRet = myCSIModel.GetVersion(csi_, csiNum_)
            myColor = Color.GreenYellow
            Return myColor


        End Function
        ''' <summary>
        ''' myTeklaModel is always replaced with a new Model, and GetConnectionStatus tells whether
        ''' a Tekla Structures session answers. myTeklaModelName is set only on success, so on
        ''' failure it keeps the caller's value.
        ''' </summary>
        Public Shared Function TryToLinkTo_TEKLA(ByRef myTeklaModel As Model, ByRef myTeklaModelName As String) As System.Drawing.Color
            Dim myColor As Color = Color.Red
            myTeklaModel = New Model()

            If Not myTeklaModel.GetConnectionStatus() Then
                MessageBox.Show("no hay conexion al modelo")
            Else
                myColor = Color.GreenYellow
                myTeklaModelName = myTeklaModel.GetInfo().ModelName
            End If
            Return myColor
        End Function

        ''' <summary>
        ''' This follows the same steps as the ETABS method, using SAP2000v1 types and the SAP2000
        ''' ProgID, with no fallback to creating a new instance.
        ''' </summary>
        Public Shared Function TryToLinkTo_CSI_SAP2000(ByVal AttachToInstance As Boolean, ByRef myCSIObject As SAP2000v1.cOAPI, ByRef myCSIModel As SAP2000v1.cSapModel) As System.Drawing.Color
            Dim myRet As Integer = Nothing
            Dim myColor As Color = Color.Red

            If AttachToInstance = True Then
                'get the active SAP2000 object
                Try
                    myCSIObject = New SAP2000v1.Helper().GetObject("CSI.SAP2000.API.SapObject")
                Catch ex As Exception
                    MsgBox("No running instance of the program found or failed to attach.")
                End Try
            Else

            End If

            If IsNothing(myCSIObject) Then
                MsgBox("NO SE PUDO ESTABLECER LA CONEXION", MsgBoxStyle.Critical, "MILEZA BIM LINK Sap2000")

                Return Color.Red
            End If

            Dim csi_ = String.Empty
            Dim csiNum_ = 0.0

            myCSIModel = myCSIObject.SapModel

            myRet = myCSIModel.GetVersion(csi_, csiNum_)
            myColor = Color.GreenYellow
            Return myColor


        End Function
    End Class
End Namespace
