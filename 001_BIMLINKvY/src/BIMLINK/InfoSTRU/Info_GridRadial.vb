' Holds one radial grid definition: origin, rotation, story range, and parallel per-axis arrays of
' line IDs, ordinates, visibility, bubble locations, line types and colors. The R and T arrays are
' meant to be indexed together. The ToTekla methods turn them into space-separated strings:
' labels, then a first ordinate followed by successive spacings. The ToCSI methods go the other
' way, turning spacing tokens into cumulative ordinates.
Imports System.Text
Namespace BIMLINK.InfoSTRU
Public Structure Info_GridRadial
    Public Property Name As String
    Public Property Xo As Double
    Public Property Yo As Double
    Public Property RZ As Double
    Public Property Zo As Double
    Public Property Rx As Double
    Public Property Ry As Double
    Public Property StoryRangeIsDefault As Boolean
    Public Property TopStory As String
    Public Property BottomStory As String
    Public Property BubbleSize As Double
    Public Property GridColor As Integer
    Public Property NumRLines As Integer
    Public Property NumTLines As Integer
    Public Property GridSysType As String
    Public Property GridLineIDR As String()
    Public Property GridLineIDT As String()
    Public Property OrdinateRR As String()
    Public Property OrdinateTT As String()
    Public Property OrdinateR As Double()
    Public Property OrdinateT As Double()
    Public Property VisibleR As Boolean()
    Public Property BubbleLocR As String()
    Public Property VisibleT As Boolean()
    Public Property BubbleLocT As String()
    Public Property NumZLines As Integer
    Public Property GridLineIDZ As String()
    Public Property OrdinateZ As Double()
    Public Property OrdinateZZ As String()
    Public Property VisibleZ As Boolean()
    Public Property BubbleLocZ As String()
    Public Property LineTypeR As String()
    Public Property LineTypeT As String()
    Public Property LineTypeZ As String()
    Public Property ColorR As Integer()
    Public Property ColorT As Integer()
    Public Property ColorZ As Integer()

''' <summary>
''' Each label gets a trailing space, so {"A","B"} gives "A B ".
''' </summary>
Public Function ToTekla_X_Labels() As String
    Dim Name_A As New StringBuilder
    For Each label_separated As String In Me.GridLineIDR
        Name_A.AppendFormat("{0} ", label_separated)
    Next
    Return Name_A.ToString
End Function
''' <summary>
''' Expects NumRLines to be at most the length of OrdinateR, and at least one ordinate to exist.
''' Ordinates {0,5,12} with NumRLines 3 give "0.00 5.00 7.00".
''' </summary>
Public Function ToTekla_X_coord() As String
    Dim coords As String = String.Format("{0:0.00}", Me.OrdinateR(0))
    For i0 = 0 To Me.NumRLines - 2
        coords = String.Format("{0} {1:0.00}", coords, Me.OrdinateR(i0 + 1) - Me.OrdinateR(i0))
    Next
    Return coords
End Function
''' <summary>
''' Each label is prefixed with a space, so {"1","2"} gives " 1 2", unlike the X labels, which trail
''' their spaces.
''' </summary>
Public Function ToTekla_Y_Labels() As String
    Dim ycoords As String = String.Empty
    For Each label0 As String In GridLineIDT
        ycoords = String.Format("{0} {1}", ycoords, label0)
    Next
    Return ycoords
End Function
''' <summary>
''' Values use default culture formatting without rounding, so differences may show floating-point
''' noise.
''' </summary>
Public Function ToTekla_Y_coord() As String
    Dim coords As String = String.Empty
    coords = OrdinateT(0).ToString
    For i0 = 0 To Me.NumTLines - 2
        coords = String.Format("{0} {1}", coords, Me.OrdinateT(i0 + 1) - Me.OrdinateT(i0))
    Next
    Return coords
End Function
''' <summary>
''' A token "n*d" expands to n copies of spacing d before summing, so {"2*3","4"} gives spacings
''' 3,3,4 and ordinates 3,6,10. An empty list fails at index 0.
''' </summary>
Public Function ToCSI_Ordinate2(ByVal list_test As List(Of String)) As Double()
    Dim new_list_i1 As New List(Of Double)
    Dim new_list_desplaz As New List(Of Double)
    For Each str As String In list_test
        If str.Contains("*").Equals(True) Then
            Dim num_rep As Integer = -1
            Dim dimens As Double = 0
            Dim str_any() As String = New String(-1) {}
            str_any = str.Split(CChar("*"))
            num_rep = CInt(str_any(0))
            dimens = CDbl(str_any(1))
            For isplit As Integer = 0 To num_rep - 1
                new_list_desplaz.Add(dimens)
            Next
        Else
            new_list_desplaz.Add(CDbl(str))
        End If
    Next
    new_list_i1.Add(new_list_desplaz(0))
    Dim sumatoria_a As Double = CDbl(new_list_desplaz(0))
    For i As Integer = 1 To new_list_desplaz.Count - 1
        sumatoria_a = sumatoria_a + CDbl(new_list_desplaz(i))
        new_list_i1.Add(sumatoria_a)
    Next
    Return new_list_i1.ToArray
End Function
''' <summary>
''' Same running sum without repetition tokens: {"0","5","7"} gives 0,5,12.
''' </summary>
Public Function ToCSI_Ordinate(ByVal list_test() As String) As Double()
    Dim new_list As New List(Of Double)
    new_list.Add(CDbl(list_test(0)))
    Dim sumatoria As Double = CDbl(list_test(0))
    For i As Integer = 1 To list_test.Count - 1
        sumatoria = sumatoria + CDbl(list_test(i))
        new_list.Add(sumatoria)
    Next
    Return new_list.ToArray
End Function
End Structure
End Namespace
