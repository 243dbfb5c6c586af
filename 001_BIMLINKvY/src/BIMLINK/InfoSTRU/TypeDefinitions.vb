' Plain value structures that carry element name lists and area-section and material property
' records, with typed fields from the ETABSv1, SAP2000v1 and CSiBridge1 APIs. Only NameListCounter
' has behaviour: it reduces its story array to distinct entries.
Namespace BIMLINK.InfoSTRU
''' <summary>
''' Being a Structure, copies of it are separate values, but the arrays they hold are still shared
''' references.
''' </summary>
Public Structure NameListCounter
    Property NumberOfElements As Integer
    Property MyNames() As String()
    Property MyLabels() As String()
    Property MyStory() As String()
    ''' <summary>
    ''' Keeps each story string the first time it appears, in the original order, so
    ''' {"L1","L1","L2"} gives {"L1","L2"}. The local list hides the MyNames property and leaves it
    ''' unchanged. A Nothing MyStory throws when enumerated.
    ''' </summary>
    Public Function GetArray_Filtered() As List(Of String)

        Dim MyNames As New List(Of String)
        For Each NS As String In MyStory
            If MyNames.Contains(NS) Then
            Else
                MyNames.Add(NS)
            End If
        Next

        Return MyNames
    End Function
    Property MyObjectsType() As Integer()
    Property MyObjType_STR() As String()
    Property sPECIAL_CODE As SortedDictionary(Of String, String)

End Structure

Public Structure Info_PropArea

    Property name As String
    Property matprop As String
    Property thickness As Double
    Property color As Integer
    Property Notes As String

    Property GUID As String

    Property wallprop01 As ETABSv1.eWallPropType
    Property slabtype01 As ETABSv1.eSlabType
    Property eshelltype01 As ETABSv1.eShellType
    Property matAng As Double
    Property bending As Double
    Property shelltype As Integer
    Property ProfileString As String
    Property ProfileString_2 As String
End Structure

Public Structure Info_PropMaterial
    Property Name As String
    Property emattype17 As ETABSv1.eMatType
    Property emattype1 As ETABSv1.eMatType
    Property eMatType20 As SAP2000v1.eMatType

    Property eMatType23 As CSiBridge1.eMatType


    Property MatType As eBIM_MatType
    Property Density As Double
    Property Weight As Double
    Property Mass As Double
    Property color As Integer

    Property GUID As String
    Property Notes As String
    ''' <summary>
    ''' As a Const it is shared by every instance rather than stored in each value.
    ''' </summary>
    Const UnitaryW As Double = 2400
    Property MP_ISOTRO_E As Double
    Property MP_ISOTRO_U As Double
    Property MP_ISOTRO_A As Double
    Property MP_ISOTRO_G As Double
End Structure
End Namespace
