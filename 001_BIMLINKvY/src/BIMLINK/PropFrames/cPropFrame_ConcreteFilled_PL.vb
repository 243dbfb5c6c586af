' Maps a concrete-filled rectangular section. TranslateParameters takes height and width from the
' Tekla "h" and "b" entries, and the Set overloads create a plain rectangle of that size. None of
' the Get overloads queries the model. They either assign fixed values or copy values the caller
' passes in, and they always return 0.
Imports BIMLINKvY.Enumeradores


Namespace BIMLINK.PropFrames
Public Class CPropFrame_ConcreteFilled_PL
    Inherits CDynamicNamesPropFrame_Base
    Public Property tf As Double
    Public Property tw As Double
    ''' <summary>
    ''' tf and tw are not set here. They only receive values from the Get overloads, so
    ''' GetDynamicName needs one of those to run first.
    ''' </summary>
    Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
        T3 = parameters("h").Value
        T2 = parameters("b").Value
    End Sub
    Public Overloads Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        Return csimodel.PropFrame.SetRectangle(Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        Return csimodel.PropFrame.SetRectangle(Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
    End Function
    Public Overloads Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        Return csimodel.PropFrame.SetRectangle(Me.ProfileName, Me.ProfileMat, T3, T2, -1, "", "")
    End Function

    ''' <summary>
    ''' Copies caller-supplied dimensions and material into the object without touching the model,
    ''' so the dynamic name can be built from values read elsewhere.
    ''' </summary>
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel, tt3 As Double, tt2 As Double, ttf As Double, ttw As Double, pmat As String) As Integer
        T3 = tt3
        T2 = tt2

        tf = ttf
        tw = ttw
        ProfileMat = pmat
        Return 0
    End Function
    ''' <summary>
    ''' Assigns a fixed 350 x 350 section with 20 plate thickness and material A36, whatever model
    ''' is passed in. The SAP2000, CSiBridge and CSiAPIv1 overloads below do the same.
    ''' </summary>
    Public Overloads Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
        T3 = 350
        T2 = 350
        tf = 20
        tw = 20
        ProfileMat = "A36"
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
        T3 = 350
        T2 = 350
        tf = 20
        tw = 20
        ProfileMat = "A36"
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
        T3 = 350
        T2 = 350
        tf = 20
        tw = 20
        ProfileMat = "A36"
        Return 0
    End Function
    Public Overloads Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
        T3 = 350
        T2 = 350
        tf = 20
        tw = 20
        ProfileMat = "A36"
        Return 0
    End Function
    Public Function GetDynamicName() As String
        Return String.Format(CDynamicNamesPropFrame_Base.NAME_DYNAMIC_FILLED_CONCRETE_RECTANGLE, Me.T3, Me.T2, Me.tw, Me.tf)
    End Function
    ''' <summary>
    ''' Adds 12 to each side and uses 12 as the plate size. For example, T3 = 300 and T2 = 250 give
    ''' "P312*262*12".
    ''' </summary>
    Function GetDynamicName_2() As String
        Return String.Format("P{0}*{1}*{2}", Me.T3 + 12, Me.T2 + 12, 12)
    End Function
End Class
End Namespace
