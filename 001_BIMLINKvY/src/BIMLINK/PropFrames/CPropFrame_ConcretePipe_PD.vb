' Carries a circular hollow section from catalog parameters into the CSi PropFrame pipe calls and
' back. TranslateParameters fills the stored values from keys "d" and "t", and the Set_PropFrame
' overloads forward them to SetPipe. Get_PropFrame overwrites the same properties from the model
' through ByRef arguments.
Imports BIMLINKvY.BIMLINK.PropFrames.CBimlink_Base
Imports System.Collections.Generic
Imports SAP2000v1
Imports CSiBridge1
Imports CSiAPIv1
Imports TalvoVo
Imports ETABSv1
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs

Namespace BIMLINK.PropFrames
    Public Class CPropFrame_ConcretePipe_PD
        Inherits PropFrames.CDynamicNamesPropFrame_Base
        ''' <summary>
        ''' wall thick in meters
        ''' </summary>
        ''' <returns></returns>
        Public Property tw As Double

        ''' <summary>
        ''' Only "d" and "t" are read, and a missing one throws KeyNotFoundException.
        ''' </summary>
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            Me.T3 = parameters("d").Value '' contour diameter of a pipe in meters
            tw = parameters("t").Value '' thickness of a pipe in meters
        End Sub
        Public Function Set_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, tw)
        End Function

        Public Function Set_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, tw)
        End Function
        Public Function Set_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, tw)
        End Function
        ''' <summary>
        ''' GetPipe fills FileName, ProfileMat, T3, tw, Color, Notes and GUID, so ProfileName must
        ''' already hold the name of the section to look up.
        ''' </summary>
        Public Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, tw, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, tw, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, tw, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, tw, Color, Notes, GUID)
        End Function
        ''' <summary>
        ''' The imported format constant receives T3 as {0} and tw as {1}, and the numbers are
        ''' formatted in the current culture.
        ''' </summary>
        Public Function GetDynamicName() As String
            Return String.Format(NAME_DYNAMIC_CONCRETE_PIPE, T3, tw)
        End Function

    End Class
End Namespace
