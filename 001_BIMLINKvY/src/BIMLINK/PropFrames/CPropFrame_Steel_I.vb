Imports BIMLINKvY.BIMLINK.PropFrames.CBimlink_Base
Imports System.Collections.Generic
Imports SAP2000v1
Imports CSiBridge1
Imports CSiAPIv1
Imports TalvoVo
Imports ETABSv1
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Math = System.Math

Namespace BIMLINK.PropFrames
    Public Class CPropFrame_Steel_I
        Inherits PropFrames.CDynamicNamesPropFrame_Base
        ''' <summary>
        ''' thickness of the web
        ''' </summary>
        ''' <returns></returns>
        Public Property Tw As Double
        ''' <summary>
        ''' width of the bottom flange
        ''' </summary>
        ''' <returns></returns>
        Public Property T2b As Double
        ''' <summary>
        ''' thickness of the top flange
        ''' </summary>
        ''' <returns></returns>
        Public Property Tf As Double
        ''' <summary>
        ''' thickness of the bottom flange
        ''' </summary>
        ''' <returns></returns>
        Public Property Tfb As Double
        ''' <summary>
        ''' Symmetric profile: both flanges share "t" for thickness and "b" for width, so Tf equals
        ''' Tfb and T2 equals T2b.
        ''' </summary>
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            Tf = parameters("t").Value
            Tfb = parameters("t").Value
            Tw = parameters("s").Value
            Me.T3 = parameters("h").Value
            Me.T2 = parameters("b").Value
            Me.T2b = parameters("b").Value
        End Sub
        ''' <summary>
        ''' Unequal flanges are keyed "t1"/"b1" for the top and "t2"/"b2" for the bottom; a missing
        ''' key throws KeyNotFoundException after the earlier assignments have already run.
        ''' </summary>
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), unSym As Boolean)
            Tf = parameters("t1").Value
            Tfb = parameters("t2").Value
            Tw = parameters("s").Value
            Me.T3 = parameters("h").Value
            Me.T2 = parameters("b1").Value
            Me.T2b = parameters("b2").Value
        End Sub
        ''' <summary>
        ''' Same layout as the unsymmetric overload, for catalogs that name the flanges "to"/"bo"
        ''' and "tu"/"bu"; the web thickness still comes from "s".
        ''' </summary>
        Public Sub TranslateParameters2(parameters As SortedDictionary(Of String, ProfileItemParameter), unSym As Boolean)
            Tf = parameters("to").Value
            Tfb = parameters("tu").Value
            Tw = parameters("s").Value
            Me.T3 = parameters("h").Value
            Me.T2 = parameters("bo").Value
            Me.T2b = parameters("bu").Value
        End Sub
        ''' <summary>
        ''' Arguments follow the SetISection order T3, T2, Tf, Tw, T2b, Tfb, so the top flange
        ''' values come before the web and the bottom flange values come last.
        ''' </summary>
        Public Function Set_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetISection(ProfileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb)
        End Function
        Public Function Set_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetISection(ProfileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb)
        End Function
        Public Function Set_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetISection(ProfileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetISection(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetISection(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetISection(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetISection(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, T2b, Tfb, Color, Notes, GUID)
        End Function
        ''' <summary>
        ''' With EqualFlanges, T3=0.3, Tw=0.007, Tf=0.01 and T2=0.15 give "WI0.3-0.007-0.01*0.15",
        ''' which leaves out Tfb and T2b; otherwise the imported constant receives all six values,
        ''' with the bottom flange as {4} and {5}.
        ''' </summary>
        Public Function GetDynamicName(EqualFlanges As Boolean) As String
            If EqualFlanges.Equals(True) Then
                Return String.Format("WI{0}-{1}-{2}*{3}", T3, Tw, Tf, T2)
            Else
                Return String.Format(NAME_DYNAMIC_STEEL_I_2, T3, Tw, Tf, T2, Tfb, T2b)
            End If
        End Function
    End Class

End Namespace
