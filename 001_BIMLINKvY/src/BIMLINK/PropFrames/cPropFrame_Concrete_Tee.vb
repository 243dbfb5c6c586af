' Carries a T-shaped concrete section from Tekla ("h", "b", "t", "s") into ETABS as a concrete tee
' and into SAP2000 as a plain tee, and reads it back from either. The CSiBridge and generic
' CSiAPIv1 overloads return 0 and do nothing. GetDynamicName formats height, width, flange and web
' thickness through the base class pattern.
Imports BIMLINKvY.Enumeradores

Namespace BIMLINK.PropFrames
Public Class CPropFrame_Concrete_TEE
    Inherits CDynamicNamesPropFrame_Base
    Public Property tf As Double
    Public Property tw As Double
    Public Property e1 As Double
    Public Property Mirror3 As Boolean
    Public Property twt As Double
    ''' <summary>
    ''' twt copies tw, so the ETABS tee gets a web of constant thickness.
    ''' </summary>
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
        tf = parameters("t").Value
        tw = parameters("s").Value
        T3 = parameters("h").Value
        T2 = parameters("b").Value
        twt = tw
    End Sub

    ''' <summary>
    ''' The mirror flag is passed as a literal True, so the Mirror3 property plays no part in
    ''' writing. It is filled only by the ETABS read.
    ''' </summary>
    Public Overloads Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.SetConcreteTee(Me.ProfileName, Me.ProfileMat, T3, T2, tf, tw, twt, True,
                               -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.SetTee(Me.ProfileName, Me.ProfileMat,
                              T3, T2, tf, tw,
                               -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetConcreteTee(Me.ProfileName, Me.FileName, Me.ProfileMat, T3, T2, tf, tw, twt, Mirror3, Me.Color, Me.Notes, Me.GUID)
    End Function
    ''' <summary>
    ''' GetTee has no twt or mirror output, so after a SAP2000 read both keep whatever values they
    ''' held before.
    ''' </summary>
    Public Overloads Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.GetTee(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2, tf, tw,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
        Return 0
    End Function
    Public Function GetDynamicName() As String
        Return String.Format(CDynamicNamesPropFrame_Base.NAME_DYNAMIC_CONCRETE_TEE, Me.T3, Me.T2, Me.tf, Me.tw)
    End Function
End Class
End Namespace
