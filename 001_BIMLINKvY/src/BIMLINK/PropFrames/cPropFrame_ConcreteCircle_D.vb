' Describes a solid circular concrete section whose single dimension, T3, is the diameter taken
' from the Tekla "d" entry. It writes or reads that section as a circle in ETABS, SAP2000 or
' CSiBridge. It can also read from the generic CSiAPIv1 model, which has no matching Set overload
' here.
Imports BIMLINKvY.Enumeradores


Namespace BIMLINK.PropFrames
Public Class CPropFrame_ConcreteCircle_D
    Inherits CDynamicNamesPropFrame_Base
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
        T3 = parameters("d").Value
    End Sub
    ''' <summary>
    ''' The -1 colour lets the program choose its default colour, and the empty notes and GUID
    ''' strings are passed through unchanged.
    ''' </summary>
    Public Overloads Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.SetCircle(Me.ProfileName, Me.ProfileMat, T3, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.SetCircle(Me.ProfileName, Me.ProfileMat, T3, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.SetCircle(Me.ProfileName, Me.ProfileMat, T3, -1, "", "")
    End Function
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetCircle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.GetCircle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.GetCircle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetCircle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, Me.Color, Me.Notes, Me.GUID)
    End Function
    ''' <summary>
    ''' Builds the name from the diameter alone: T3 = 600 gives "D600". A fractional diameter such
    ''' as 450.5 is formatted with the current culture's decimal separator.
    ''' </summary>
    Public Function GetDynamicName() As String
        Return String.Format("D{0}", Me.T3)
    End Function

End Class
End Namespace
