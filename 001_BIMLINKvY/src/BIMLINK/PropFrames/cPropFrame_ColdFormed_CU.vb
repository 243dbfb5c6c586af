' Maps a cold-formed channel from a Tekla catalog profile onto a frame section in ETABS, SAP2000
' or CSiBridge, and reads it back. The caller must pick the TranslateParameters overload that
' matches the target program. The first overload fills tf and tw, which the ETABS
' SetChannel/GetChannel pair uses. The second fills thickness, Radius and LipDepth, which
' SetColdC/GetColdC use in SAP2000 and CSiBridge. If the wrong overload is called, the fields the
' target needs are never assigned, so on a new instance they go out as zero.
Imports BIMLINKvY.Enumeradores
Namespace BIMLINK.PropFrames
Public Class cPropFrame_ColdFormed_CU
    Inherits CDynamicNamesPropFrame_Base
    Public Property tf As Double
    Public Property tw As Double
    Public Property e1 As Double
    Public Property thickness As Double
    Public Property Radius As Double
    Public Property LipDepth As Double
    ''' <summary>
    ''' Flange and web thickness both come from the single "t" entry. A missing key throws
    ''' KeyNotFoundException from the dictionary indexer.
    ''' </summary>
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
        tf = parameters("t").Value
        tw = parameters("t").Value
        T3 = parameters("h").Value
        T2 = parameters("b").Value
        e1 = parameters("e").Value
    End Sub
    ''' <summary>
    ''' The coldformed flag only selects this overload; its value is never read. Radius is forced to
    ''' 0, so the section is written with no corner radius.
    ''' </summary>
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter), coldformed As Boolean)
        thickness = parameters("t").Value
        Radius = 0
        T3 = parameters("h").Value
        T2 = parameters("b").Value
        LipDepth = parameters("e").Value
    End Sub
    Public Overloads Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.SetChannel(Me.ProfileName, Me.ProfileMat,
                              T3, T2, tf, tw,
                               -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.SetColdC(Me.ProfileName, Me.ProfileMat,
                              T3, T2, thickness, Radius,
                                  LipDepth, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.SetColdC(Me.ProfileName, Me.ProfileMat,
                              T3, T2, thickness, Radius,
                                  LipDepth, -1, "", "")
    End Function
    ''' <summary>
    ''' The Get calls fill T3, T2, the thicknesses, file name, colour, notes and GUID through the
    ''' API's ByRef arguments, and VB copies each property back after the call. The returned code is
    ''' the API's, where 0 means success.
    ''' </summary>
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetChannel(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2, tf, tw,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.GetColdC(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2, thickness, Radius, LipDepth,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.GetColdC(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2, thickness, Radius, LipDepth,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
End Class
End Namespace
