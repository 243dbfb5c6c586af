' Stores story (floor) data and converts it both ways. One way it writes space-separated label and
' elevation lines, each led by a base entry. The other way, calcOther_properties parses
' StoryStringLevels into elevations and heights, then builds every remaining per-story array with
' one entry per height. Set BaseElevation before calling it, because the first height is measured
' from it. As a structure, calling it on a copy leaves the original unchanged.
Namespace BIMLINK.InfoSTRU
''' <summary>
''' Informacion de pisos
''' </summary>
Public Structure sInfo_Story

    ''' <summary>
    ''' Elevacion de la base
    ''' </summary>
    Public Property BaseElevation As Double
    Public Property NumberStories As Integer
    Public Property StoryNames() As String()
    Public Property StoryElevations() As Double()
    Public Property StoryStringLevels() As String()

    Public Property StoryHeights() As Double()
    Public Property IsMasterStory() As Boolean()
    Public Property SimilarToStory() As String()
    Public Property SpliceAbove() As Boolean()
    Public Property SpliceHeight() As Double()
    Public Property color() As Integer()


    ''' <summary>
    ''' Identificador unico arbitrario
    ''' </summary>
    Public Property GUID As String

    Public Property Tekla_Z_Coordinates As String
    Public Property Tekla_Z_Labels As String

    ''' <summary>
    ''' Obtener la linea en formato Tekla
    ''' </summary>
    Public Function ToTekla_Z_Labels() As String
        ' Starting with "Base" keeps the labels aligned with ToTekla_Z_Ordinate, whose first value
        ' is BaseElevation; names {"P1","P2"} give "Base P1 P2".
        Dim linea As String = "Base"
        For Each etiqueta As String In StoryNames
            linea = String.Format("{0} {1}", linea, etiqueta)
        Next
        Return linea
    End Function

    Public Function ToTekla_Z_Ordinate() As String
        ' Values use two decimals: base 0 and elevations {3, 6.5} give "0.00 3.00 6.50".
        Dim linea As String = String.Format("{0:0.00}", Me.BaseElevation)
        For Each ordenada As Double In StoryElevations
            linea = String.Format("{0} {1:0.00}", linea, ordenada)
        Next
        Return linea
    End Function

    Public Sub calcOther_properties()

        ' Elevations and heights are both parsed from the same strings, so the two arrays always
        ' have equal length.
        Me.StoryElevations = ToCSI_StoryElevations(Me.StoryStringLevels)

        Me.StoryHeights = ToCSI_StoryHeights(Me.StoryStringLevels)
        Me.IsMasterStory = ToCSI_IsMasterArray(Me.StoryHeights)
        Me.SimilarToStory = ToCSI_SimilarToStory(Me.StoryHeights)
        Me.SpliceAbove = ToCSI_SpliceAbove(Me.StoryHeights)
        Me.SpliceHeight = ToCSI_SpliceHeight(Me.StoryHeights)
        Me.color = ToCSI_colors(Me.StoryHeights)


    End Sub
    ''' <summary>
    ''' CDbl parses with the current culture and throws InvalidCastException on non-numeric text.
    ''' </summary>
    Public Function ToCSI_StoryElevations(ByVal elevations As String()) As Double()
        Dim doubleElevations As New List(Of Double)
        For Each ele As String In elevations
            doubleElevations.Add(CDbl(ele))
        Next
        Return doubleElevations.ToArray
    End Function

    Public Function ToCSI_StoryHeights(ByVal elevations As String()) As Double()
        Dim doubleHeigths As New List(Of Double)
        ' The first height is measured from BaseElevation and the rest from the previous level:
        ' base 0 with levels {"3","6.5"} gives {3, 3.5}. An empty array throws here.
        doubleHeigths.Add(CDbl(elevations(0)) - Me.BaseElevation)
        For i As Integer = 1 To elevations.Count - 1
            doubleHeigths.Add(CDbl(elevations(i)) - CDbl(elevations(i - 1)))
        Next
        Return doubleHeigths.ToArray
    End Function
    ''' <summary>
    ''' Every story gets False; the array length only mirrors the height count.
    ''' </summary>
    Public Function ToCSI_IsMasterArray(ByVal heights As Double()) As Boolean()
        Dim bols As New List(Of Boolean)
        For Each height As Double In heights
            bols.Add(False)
        Next
        Return bols.ToArray
    End Function
    Public Function ToCSI_SimilarToStory(ByVal heights As Double()) As String()
        Dim nombres As New List(Of String)
        For Each height As Double In heights
            nombres.Add(Nothing)
        Next
        Return nombres.ToArray
    End Function
    Public Function ToCSI_SpliceAbove(ByVal heights As Double()) As Boolean()
        Dim bols As New List(Of Boolean)
        For Each height As Double In heights
            bols.Add(False)
        Next
        Return bols.ToArray
    End Function
    Public Function ToCSI_SpliceHeight(ByVal heights As Double()) As Double()
        Dim doubleHeigths As New List(Of Double)
        For Each height As Double In heights
            doubleHeigths.Add(0)
        Next
        Return doubleHeigths.ToArray
    End Function
    Public Function ToCSI_colors(ByVal heights As Double()) As Integer()
        Dim colores As New List(Of Integer)
        For j As Integer = 0 To heights.Count - 1
            ' Seeding with the index makes each color repeatable per position across runs, in the
            ' range 1 to 249.
            colores.Add(New Random(j).Next(1, 250))
        Next
        Return colores.ToArray
    End Function
End Structure
End Namespace
