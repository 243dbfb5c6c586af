Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports BIMLINKvY.BIMLINK.PropFrames.CBimlink_Base

Namespace BIMLINK.PropFrames
    Public Class cPropFrame_I_COVERPLATE_I
        Inherits PropFrames.CDynamicNamesPropFrame_Base
        ''' <summary>
        ''' WW: Width of I Section in m
        ''' </summary>
        ''' <returns></returns>
        Public Property WW As Double
        ''' <summary>
        ''' HH: Height of I section in m
        ''' </summary>
        ''' <returns></returns>
        Public Property HH As Double
        ''' <summary>
        ''' FT: Thickness of Upper flange of I section in m (t2 of ANSYS)
        ''' </summary>
        ''' <returns></returns>
        Public Property FT As Double
        ''' <summary>
        ''' WT: Thickness of Web of I section in m  (t1 of ANSYS)
        ''' </summary>
        ''' <returns></returns>
        Public Property WT As Double
        ''' <summary>
        ''' FT1: Thickness of Bottom flange of I section in m (t2 of ANSYS)
        ''' </summary>
        ''' <returns></returns>
        Public Property FT1 As Double
        ''' <summary>
        ''' WT1: Thickness of Bottom flange of I section in m (t2 of ANSYS)
        ''' </summary>
        ''' <returns></returns>
        Public Property WT1 As Double
        ''' <summary>
        ''' TPT: Thickness of top coverplate in m
        ''' </summary>
        ''' <returns></returns>
        Public Property TPT As Double
        ''' <summary>
        ''' TPW: Width of top coverplate in m
        ''' </summary>
        ''' <returns></returns>
        Public Property TPW As Double
        ''' <summary>
        ''' BPT: Thickness of bottom coverplate in m
        ''' </summary>
        ''' <returns></returns>
        Public Property BPT As Double
        ''' <summary>
        ''' BPW: Width of bottom coverplate in m
        ''' </summary>
        ''' <returns></returns>
        Public Property BPW As Double
        Public Property SECNAME As String
        Public Property FY1 As Double
        Public Property FY2 As Double
        Public Property FY3 As Double
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            WW = parameters("W").Value
            HH = parameters("H").Value
            FT = parameters("FT").Value
            WT = parameters("WT").Value
            TPT = parameters("TPT").Value
            TPW = parameters("TPW").Value
            BPT = parameters("BPT").Value
            BPW = parameters("BPW").Value

        End Sub
        Public Function Set_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Dim RET As Integer = -1
            SECNAME = "I" & ProfileName
            ' WW and FT are passed again as the bottom flange width and thickness.
            RET = csimodel.PropFrame.SetISection(SECNAME, ProfileMat, HH, WW, FT, WT, WW, FT)
            ' RET is overwritten, so only this call's status is returned. Both plates use
            ' ProfileMat.
            RET = csimodel.PropFrame.SetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat)
            Return RET
        End Function
        Public Function Set_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Dim RET As Integer = -1
            SECNAME = "I" & ProfileName
            RET = csimodel.PropFrame.SetISection(SECNAME, ProfileMat, HH, WW, FT, WT, WW, FT)
            RET = csimodel.PropFrame.SetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat)
            Return RET
        End Function

        Public Function Set_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Dim RET As Integer = -1
            SECNAME = "I" & ProfileName
            RET = csimodel.PropFrame.SetISection(SECNAME, ProfileMat, HH, WW, FT, WT, WW, FT)
            RET = csimodel.PropFrame.SetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat)
            Return RET
        End Function

        Public Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Dim RET As Integer = -1
            ' The order is the reverse of Set: GetCoverPlatedI must first fill SECNAME, which
            ' GetISection then needs as its input name.
            RET = csimodel.PropFrame.GetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat, Color, Notes, GUID)
            ' Depth and width are read back into T3 and T2, not into HH and WW.
            RET = csimodel.PropFrame.GetISection(SECNAME, FileName, ProfileMat, T3, T2, FT, WT, FT1, WT1, Color, Notes, GUID)
            Return RET
        End Function

        Public Function Get_PropFrame(ByVal csimodel As SAP2000v1.cSapModel) As Integer
            Dim RET As Integer = -1
            RET = csimodel.PropFrame.GetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat, Color, Notes, GUID)
            RET = csimodel.PropFrame.GetISection(SECNAME, FileName, ProfileMat, T3, T2, FT, WT, FT1, WT1, Color, Notes, GUID)
            Return RET
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiBridge1.cSapModel) As Integer
            Dim RET As Integer = -1
            RET = csimodel.PropFrame.GetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat, Color, Notes, GUID)
            RET = csimodel.PropFrame.GetISection(SECNAME, FileName, ProfileMat, T3, T2, FT, WT, FT1, WT1, Color, Notes, GUID)
            Return RET
        End Function
        Public Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Dim RET As Integer = -1
            RET = csimodel.PropFrame.GetCoverPlatedI(ProfileName, SECNAME, FY1, FY2, FY3, TPT, TPW, ProfileMat, BPT, BPW, ProfileMat, Color, Notes, GUID)
            RET = csimodel.PropFrame.GetISection(SECNAME, FileName, ProfileMat, T3, T2, FT, WT, FT1, WT1, Color, Notes, GUID)
            Return RET
        End Function
        ''' <summary>
        ''' Width and depth come from T2 and T3, which Get_PropFrame fills, while
        ''' TranslateParameters fills WW and HH instead.
        ''' </summary>
        Public Function GetDynamicName() As String
            Return String.Format(NAME_DYNAMIC_STEEL_COVERPLATE_I, T2, T3, FT, WT, TPT, TPW, BPT, BPW)
        End Function
    End Class
End Namespace
