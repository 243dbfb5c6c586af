' Maps a catalog box profile onto a hollow rectangular frame section and passes it through the CSi
' PropFrame tube calls in either direction. TranslateParameters must run before Set_PropFrame,
' which only forwards the stored values, while Get_PropFrame overwrites those values from the
' model. Both wall thicknesses come from the single key "t", so tf equals tw after translation.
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
    Public Class CPropFrame_ConcreteBox_P
        Inherits PropFrames.CDynamicNamesPropFrame_Base
        Public Property tf As Double
        Public Property tw As Double
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            tf = parameters("t").Value '' thickness of a box in meters
            tw = parameters("t").Value '' thickness of a box in meters
            Me.T3 = parameters("h").Value '' depth in meters
            Me.T2 = parameters("b").Value '' width in meters
        End Sub
        ''' <summary>
        ''' Square variant: key "h" feeds both T3 and T2 and "b" is never read, so a missing "t" or
        ''' "h" throws KeyNotFoundException from the dictionary indexer.
        ''' </summary>
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), isSquare As Boolean)
            tf = parameters("t").Value '' thickness of a box in meters
            tw = parameters("t").Value '' thickness of a box in meters
            Me.T3 = parameters("h").Value '' depth in meters
            Me.T2 = parameters("h").Value '' width in meters
        End Sub
        ''' <summary>
        ''' Returns the API status unchanged; the CSi API sets it to zero on success.
        ''' </summary>
        Public Function Set_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        Public Function Set_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        Public Function Set_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        ''' <summary>
        ''' Properties are passed ByRef, so Visual Basic copies what GetTube writes back into them,
        ''' replacing the values set by TranslateParameters.
        ''' </summary>
        Public Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        ''' <summary>
        ''' For example T3=0.4, T2=0.3, tw=0.02 gives "P0.4*0.3*0.02"; numbers follow the current
        ''' culture, so a comma-decimal locale yields "P0,4*0,3*0,02".
        ''' </summary>
        Public Function GetDynamicName() As String
            Return String.Format("P{0}*{1}*{2}", T3, T2, tw)
        End Function
    End Class

End Namespace
