''' <summary>
''' Helper routines for lists of strings. Distinct keeps the first occurrence of each value, in
''' order, and compares case-sensitively. The two-list overload returns their union, with items from
''' the first list ahead of new ones from the second. Combine_2_list joins items pairwise with a
''' space; its length checks run only in debug builds, so in other builds a shorter second list
''' throws and a longer one is cut short.
''' </summary>
Public NotInheritable Class CSiListUtils
    Public Shared Function Filter_ByDistinct_LOF_strings(ByVal LOF As List(Of String)) As List(Of String)
        Return LOF.Distinct.ToList
    End Function
    Public Shared Function Filter_ByDistinct_LOF_strings(ByVal LOF_1 As List(Of String), ByVal LOF_2 As List(Of String)) As List(Of String)
        Dim LOF_out As New List(Of String)
        LOF_1 = LOF_1.Distinct.ToList
        LOF_2 = LOF_2.Distinct.ToList
        LOF_out.AddRange(LOF_1.ToArray)
        LOF_out.AddRange(LOF_2.ToArray)
        Return LOF_out.Distinct.ToList
    End Function
    Public Shared Function Combine_2_list(list_1 As List(Of String), list_2 As List(Of String)) As List(Of String)
        Debug.Assert(list_1.Count > 0)
        Debug.Assert(list_2.Count > 0)
        Debug.Assert(list_1.Count = list_2.Count)
        Dim list_out As New List(Of String)
        For i = 0 To list_1.Count - 1
            list_out.Add($"{list_1(i)} {list_2(i)}")
        Next
        Return list_out
    End Function
End Class
