' Carries an L-shaped concrete section from Tekla ("h", "b", "t", "s") into ETABS as a concrete L,
' and into SAP2000 as a plain angle. The CSiBridge and generic CSiAPIv1 overloads return 0 without
' touching the model. Which field holds the web thickness depends on the source.
' TranslateParameters and the ETABS reader fill twc and twt, while the SAP2000 reader fills tw.
' That is why GetDynamicName has two overloads.
Imports BIMLINKvY.Enumeradores
Namespace BIMLINK.PropFrames
Public Class CPropFrame_Concrete_RCL
    Inherits CDynamicNamesPropFrame_Base
    Public Property tf As Double
    Public Property tw As Double
    Public Property twc As Double
    Public Property twt As Double
    Public Property Mirror2 As Boolean
    Public Property Mirror3 As Boolean
    ''' <summary>
    ''' Both web thicknesses come from "s", and the section is mirrored about the 3 axis only.
    ''' </summary>
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
        tf = parameters("t").Value
        twc = parameters("s").Value
        twt = parameters("s").Value
        T3 = parameters("h").Value
        T2 = parameters("b").Value
        Mirror2 = False
        Mirror3 = True
    End Sub

    Public Overloads Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.SetConcreteL(Me.ProfileName, Me.ProfileMat, T3, T2, tf, twc, twt, Mirror2, Mirror3,
                               -1, "", "")
    End Function
    ''' <summary>
    ''' SetAngle takes twt as the web thickness; tw plays no part in writing.
    ''' </summary>
    Public Overloads Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.SetAngle(Me.ProfileName, Me.ProfileMat, T3, T2, tf, twt, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetConcreteL(Me.ProfileName, Me.FileName, Me.ProfileMat, T3, T2, tf, twc, twt, Mirror2, Mirror3, Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.GetAngle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2, tf, tw, Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
        Return 0
    End Function
    ''' <summary>
    ''' Passes width, height, width minus web thickness and height minus flange thickness to the
    ''' base format. For example, b = 400, h = 600, s = 200 and t = 150 pass 400, 600, 200 and 450.
    ''' </summary>
    Public Overloads Function GetDynamicName() As String
        Return String.Format(CDynamicNamesPropFrame_Base.NAME_DYNAMIC_CONCRETE_L, T2, T3, T2 - twc, T3 - tf)
    End Function

    'OVERLOAD TO SAP
    Public Overloads Function GetDynamicName(FromSap As Boolean) As String
        ' FromSap only selects this overload. It subtracts tw, filled by the SAP2000 GetAngle
        ' read, instead of twc.
        Return String.Format(CDynamicNamesPropFrame_Base.NAME_DYNAMIC_CONCRETE_L, T2, T3, T2 - tw, T3 - tf)
    End Function
End Class
End Namespace
