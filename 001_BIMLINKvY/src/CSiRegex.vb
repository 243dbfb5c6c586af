' Splits Tekla profile strings on a literal asterisk. For "300*10", H is 300 × 0.1 × FACTOR, which
' is 30 with the default, and Tw is 1, which FACTOR does not scale.
Imports System.Text.RegularExpressions
Public NotInheritable Class CSiRegex
    Public Shared Function translate_teklaProfile_toMilezaProfile(ByVal profile As String, Optional FACTOR As Double = 1) As BIMLINK.InfoSTRU.SInfo_Profile
        Dim profileInfo As New BIMLINK.InfoSTRU.SInfo_Profile
        profileInfo.ProfileFromTekla = profile
        Dim text As String = profile
        Dim pattern As String = "\*"
        Dim Simbols As String() = Regex.Split(text, pattern)
        ' A string with no asterisk throws IndexOutOfRangeException, and a non-numeric part makes
        ' CDbl throw.
        profileInfo.H = CDbl(Simbols(0)) * 0.1 * FACTOR
        profileInfo.Tw = CDbl(Simbols(1)) * 0.1
        Return profileInfo
    End Function
    Public Shared Function SplitByRegex(sentence As String, Optional pattern As String = "\*") As List(Of String)
        Dim result As New List(Of String)
        Dim text As String = sentence
        Dim Simbols As String() = Regex.Split(text, pattern)
        If Simbols.Count > 0 Then
            result = Simbols.ToList
        End If
        Return result
    End Function
End Class
