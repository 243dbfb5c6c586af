' Builds solid rectangular concrete sections from the Tekla "h" and "b" dimensions in ETABS,
' SAP2000 or CSiBridge, in plain, beam and column variants. The beam and column variants each
' create their own section under a "B_" or "C_" prefix and then attach reinforcement to it. One
' profile can therefore yield up to three distinct sections in the model. Reading back covers
' plain rectangle geometry only, under the unprefixed ProfileName, and no rebar data is read.
' GetDynamicName builds the name from height and width through the base class format string.
Imports BIMLINKvY.Enumeradores


Namespace BIMLINK.PropFrames
Public Class CPropFrame_ConcreteRectangle_PL
    Inherits CDynamicNamesPropFrame_Base
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
        T3 = parameters("h").Value
        T2 = parameters("b").Value
    End Sub
    Public Overloads Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.SetRectangle(Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
    End Function

    ''' <summary>
    ''' The rectangle must be created before SetRebarBeam, because the rebar call finds the section
    ''' by the same prefixed name. Only the rebar call's return code is passed back. COVER is used
    ''' for both top and bottom cover, and all four corner rebar areas are zero.
    ''' </summary>
    Public Overloads Function Set_PropFrameBEAM(csimodel As ETABSv1.cSapModel, MAT1 As String, MAT2 As String, COVER As Double) As Integer
        csimodel.PropFrame.SetRectangle("B_" + Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
        Return csimodel.PropFrame.SetRebarBeam("B_" + Me.ProfileName, MAT1, MAT2, COVER, COVER, 0, 0, 0, 0)
    End Function
    ''' <summary>
    ''' Uses the same create-then-reinforce order as the beam variant. The rebar layout is fixed: 2
    ''' bars along each face direction, BAR1 as the longitudinal bar size, and BAR2 as the tie size
    ''' at 150 spacing with 2 ties each way. The final False marks the reinforcement to be checked
    ''' rather than designed.
    ''' </summary>
    Public Overloads Function Set_PropFrameCOL(csimodel As ETABSv1.cSapModel, MAT1 As String, MAT2 As String, COVER As Double, BAR1 As String, BAR2 As String) As Integer
        csimodel.PropFrame.SetRectangle("C_" + Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
        Return csimodel.PropFrame.SetRebarColumn("C_" + Me.ProfileName, MAT1, MAT2, 1, 1, COVER, 1, 2, 2, BAR1, BAR2, 150, 2, 2, False)
    End Function
    Public Overloads Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.SetRectangle(Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
    End Function
    ''' <summary>
    ''' SAP2000 counterpart of the beam variant, with the same prefix, call order and fixed rebar
    ''' arguments.
    ''' </summary>
    Public Overloads Function Set_PropFrameBEAM(csimodel As SAP2000v1.cSapModel, MAT1 As String, MAT2 As String, COVER As Double) As Integer
        csimodel.PropFrame.SetRectangle("B_" + Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
        Return csimodel.PropFrame.SetRebarBeam("B_" + Me.ProfileName, MAT1, MAT2, COVER, COVER, 0, 0, 0, 0)
    End Function
    ''' <summary>
    ''' SAP2000 counterpart of the column variant, with the same fixed layout. Changing any literal
    ''' here should be mirrored in the ETABS and CSiBridge versions to keep the programs consistent.
    ''' </summary>
    Public Overloads Function Set_PropFrameCOL(csimodel As SAP2000v1.cSapModel, MAT1 As String, MAT2 As String, COVER As Double, BAR1 As String, BAR2 As String) As Integer
        csimodel.PropFrame.SetRectangle("C_" + Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
        Return csimodel.PropFrame.SetRebarColumn("C_" + Me.ProfileName, MAT1, MAT2, 1, 1, COVER, 1, 2, 2, BAR1, BAR2, 150, 2, 2, False)
    End Function

    Public Overloads Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.SetRectangle(Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrameBEAM(csimodel As CSiBridge1.cSapModel, MAT1 As String, MAT2 As String, COVER As Double) As Integer
        csimodel.PropFrame.SetRectangle("B_" + Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
        Return csimodel.PropFrame.SetRebarBeam("B_" + Me.ProfileName, MAT1, MAT2, COVER, COVER, 0, 0, 0, 0)
    End Function
    Public Overloads Function Set_PropFrameCOL(csimodel As CSiBridge1.cSapModel, MAT1 As String, MAT2 As String, COVER As Double, BAR1 As String, BAR2 As String) As Integer
        csimodel.PropFrame.SetRectangle("C_" + Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
        Return csimodel.PropFrame.SetRebarColumn("C_" + Me.ProfileName, MAT1, MAT2, 1, 1, COVER, 1, 2, 2, BAR1, BAR2, 150, 2, 2, False)
    End Function

    ''' <summary>
    ''' Fills T3, T2, material, file name, colour, notes and GUID through ByRef arguments for the
    ''' section named ProfileName. The prefixed B_ and C_ sections are never read by these
    ''' overloads.
    ''' </summary>
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetRectangle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2, Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.GetRectangle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.GetRectangle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
        Return csimodel.PropFrame.GetRectangle(Me.ProfileName, Me.FileName, Me.ProfileMat,
                              T3, T2,
                               Me.Color, Me.Notes, Me.GUID)
    End Function
    ''' <summary>
    ''' Only height and width go into the name, so two rectangles of equal size but different
    ''' material get the same name.
    ''' </summary>
    Public Function GetDynamicName() As String
        Return String.Format(CDynamicNamesPropFrame_Base.NAME_DYNAMIC_CONCRETE_RECTANGLE, Me.T3, Me.T2)
    End Function
End Class
End Namespace
