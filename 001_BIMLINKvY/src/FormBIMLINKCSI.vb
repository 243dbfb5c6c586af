' Lets a user link to running CSi applications (ETABS, SAP2000, CSiBridge or the general CSi API)
' and copy a SAP2000 model into ETABS. Each Verify_Links_To_* method passes one pair of
' object/model fields to the Links helper and marks the clicked button when the link works. The
' SAP2000 button's click handler then reads the SAP2000 model through CSiReader and writes into
' the ETABS model through CSiWriter. It goes in this order: materials, then frame sections, then
' points and frames.
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK
Public Class FormBIMLINKCSI
    ''' <summary>
    ''' Passed unchanged to every TryToLinkTo_* call.
    ''' </summary>
    Dim AttachToInstance As Boolean = True
    Dim myEtabsModel As ETABSv1.cSapModel
    Dim myETABSObject As ETABSv1.cOAPI = Nothing
    '---------------
    Dim mySap2000Model As SAP2000v1.cSapModel
    Dim mySap2000Object As SAP2000v1.cOAPI = Nothing
    '---------------
    Dim myCBridgeModel As CSiBridge1.cSapModel
    Dim myCBridgeObject As CSiBridge1.cOAPI = Nothing
    '---------------
    Dim myGeneralModel As CSiAPIv1.cSapModel
    Dim myGeneralObject As CSiAPIv1.cOAPI = Nothing
    '---------------
    Sub Verify_Links_To_CSIBridge_GENRAL(ByVal sender As System.Object)
        ' The button changes only when the helper returns GreenYellow; any other colour leaves the
        ' button's current colour as it is.
        Dim aKLRESULT As Color
        aKLRESULT = Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_GENERAL(AttachToInstance, myGeneralObject, myGeneralModel)
        If Color.Equals(Color.GreenYellow, aKLRESULT) Then
            DirectCast(sender, Button).BackColor = aKLRESULT
        End If
    End Sub
    Sub Verify_Links_To_CSIBridge(ByVal sender As System.Object)
        Dim aKLRESULT As Color
        aKLRESULT = Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_BRIDGE(AttachToInstance, myCBridgeObject, myCBridgeModel)
        If Color.Equals(Color.GreenYellow, aKLRESULT) Then
            DirectCast(sender, Button).BackColor = aKLRESULT
        End If
    End Sub
    Sub Verify_Links_To_Sap2000(ByVal sender As System.Object)
        Dim aKLRESULT As Color
        aKLRESULT = Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_SAP2000(AttachToInstance, mySap2000Object, mySap2000Model)
        If Color.Equals(Color.GreenYellow, aKLRESULT) Then
            DirectCast(sender, Button).BackColor = aKLRESULT
        End If
    End Sub
    Sub Verify_Links_To_ETABS(ByVal sender As System.Object)
        Dim aKLRESULT As Color
        aKLRESULT = Links.CLASS_MILEZA_LINKS_X.TryToLinkTo_CSI_ETABS(AttachToInstance, myETABSObject, myEtabsModel)
        If Color.Equals(Color.GreenYellow, aKLRESULT) Then
            DirectCast(sender, Button).BackColor = aKLRESULT
        End If
    End Sub
    ''' <summary>
    ''' CSiReader and CSiWriter are rebuilt on each transfer click, so they always refer to the
    ''' models linked most recently.
    ''' </summary>
    Public Property CSiReader() As Import.CRead_CSiSAP2000
        Get
            Return _CSiReader
        End Get
        Set(value As Import.CRead_CSiSAP2000)
            _CSiReader = value
        End Set
    End Property
    Public Property CSiWriter() As Export.CWrite_CSiEtabs
        Get
            Return _CSiWriter
        End Get
        Set(value As Export.CWrite_CSiEtabs)
            _CSiWriter = value
        End Set
    End Property
    Private Sub BT_IMP_EXP_ETABS_Click(sender As Object, e As EventArgs) Handles BT_IMP_EXP_SAP2000.Click

        ' Both links use the same sender, so the one button turns GreenYellow if either link
        ' returns GreenYellow.
        Verify_Links_To_ETABS(sender)
        Verify_Links_To_Sap2000(sender)

        Try

            ' If either model field is still Nothing after linking, the handler returns with no
            ' message and no transfer. Because this is Or rather than OrElse, both checks are
            ' always evaluated.
            If IsNothing(myEtabsModel) Or IsNothing(mySap2000Model) Then
                Exit Sub
            End If
            Dim Po As New TalvoVo.OAPIStatic(mySap2000Object)
            CSiReader = New Import.CRead_CSiSAP2000(mySap2000Model, Label1)
            CSiWriter = New Export.CWrite_CSiEtabs(myEtabsModel, Label1)
            '------
            Dim mis_infos_frompropmaterials = New List(Of Info_PropMaterial)
            ' The new list is replaced by whatever GetLOFPropMats returns.
            mis_infos_frompropmaterials = CSiReader.GetLOFPropMats()
            ' Materials are created before frame sections because CSi frame sections refer to
            ' materials by name.
            CSiWriter.CreateMaterials(mis_infos_frompropmaterials)
            '//-------
            Dim prop_frame As New List(Of Info_PropFrame)()
            prop_frame = CSiReader.GetLOF_PropFrames()
            CSiWriter.CreatePropFrames(prop_frame)
            '// Read Points_Objects
            Dim mis_framesobjects As New List(Of Info_FrameObject)
            ' Point objects are read and the frame database is filled first, because drawing needs
            ' both dic_model_Frames and dic_model_Points populated.
            CSiReader.ReadInformation_PointsObjects()
            CSiReader.FILL_DataBase_Info_FrameObjects()
            CSiWriter.Draw_Frames_InCSiModelSpace(CSiReader.dic_model_Frames.Values.ToList, CSiReader.dic_model_Points, ProgressBar1, Label1)


        Catch ex As Exception
            ' Any exception shows its full text and shows the form again. Whatever was already
            ' written into ETABS before the failure stays there.
            MessageBox.Show(ex.ToString)
            Me.Show()
        End Try
    End Sub
    Private Sub ReadAndWrite_DB_Materials(ByVal csimin As SAP2000v1.cSapModel, ByVal csiout As ETABSv1.cSapModel)
        Dim mis_materiales As New List(Of Info_PropMaterial)
        Dim ret As Integer = -1
        Dim matnames As String() = {}
        Dim ndatas As Integer = 0
        ' GetNameList fills ndatas with the count and matnames with the material names read from
        ' the SAP2000 model.
        ret = csimin.PropMaterial.GetNameList(ndatas, matnames, CType(0, SAP2000v1.eMatType))
        For Each matname In matnames
            Dim nuevo_material As New Info_PropMaterial
            nuevo_material.Name = matname
            Dim resultado As Integer = 0
            ret = csimin.PropMaterial.GetTypeOAPI(nuevo_material.Name, nuevo_material.eMatType20, resultado)

            ' Each SAP2000 material type is mapped to the ETABS type of the same name. Types not
            ' listed here leave emattype17 at its default value.
            Select Case nuevo_material.eMatType20
                Case SAP2000v1.eMatType.Concrete
                    nuevo_material.emattype17 = ETABSv1.eMatType.Concrete
                Case SAP2000v1.eMatType.Steel
                    nuevo_material.emattype17 = ETABSv1.eMatType.Steel
                Case SAP2000v1.eMatType.Masonry
                    nuevo_material.emattype17 = ETABSv1.eMatType.Masonry
                Case SAP2000v1.eMatType.NoDesign
                    nuevo_material.emattype17 = ETABSv1.eMatType.NoDesign
            End Select

        Next


    End Sub
    ''' <summary>
    ''' These are the backing fields for the CSiReader and CSiWriter properties.
    ''' </summary>
    Private _CSiReader As Import.CRead_CSiSAP2000
    Private _CSiWriter As Export.CWrite_CSiEtabs
    ''' <summary>
    ''' This handler uses myETABSObject as it stands, with no link attempt first, so the field is
    ''' Nothing unless an earlier link set it.
    ''' </summary>
    Private Sub BT_IMP_EXP_ETABS_Click_1(sender As Object, e As EventArgs) Handles BT_IMP_EXP_ETABS.Click
        Dim Po As New TalvoVo.OAPIStatic(myETABSObject)
    End Sub
    Private Sub BT_IMP_EXP_CSIBRIDGE_Click(sender As Object, e As EventArgs) Handles BT_IMP_EXP_CSIBRIDGE.Click
        ' As with the ETABS button, this uses myCBridgeObject as it stands, and
        ' Verify_Links_To_CSIBridge is not called first.
        Dim Po As New TalvoVo.OAPIStatic(myCBridgeObject)
    End Sub
End Class
