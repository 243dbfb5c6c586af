' Abstract base for Tekla component wrappers that copies enum-keyed value tables onto a protected
' Component, using each enum member's name as the attribute name. Subclasses must assign _mycomp
' and must fill dic1 to dic3 before calling the parameterless SetAttributes.
Imports Tekla.Structures.Model
Namespace BIMLINK.TEKLACOMPONENTS
Public MustInherit Class cTeklaComponentBase

    Public Property Number As Integer
    Public Property FileName As String

    Protected _mycomp As Component

    Protected dic1 As SortedDictionary(Of [Enum], String)
    Protected dic2 As SortedDictionary(Of [Enum], String)
    Protected dic3 As SortedDictionary(Of [Enum], String)

    Public MustOverride Sub Set_AttributeValues(ByRef info As Component)

    ''' <summary>
    ''' Writes the strings first, then the integers, then the doubles, each table in sorted key
    ''' order. A key present in two tables is set once per table, so the value from the later table
    ''' is written last.
    ''' </summary>
    Public Sub SetAttributes(diction1 As SortedDictionary(Of [Enum], String), diction2 As SortedDictionary(Of [Enum], Integer), diction3 As SortedDictionary(Of [Enum], Double))
        For Each keyval As [Enum] In diction1.Keys
            _mycomp.SetAttribute(keyval.ToString, diction1(keyval))
        Next
        For Each keyval As [Enum] In diction2.Keys
            _mycomp.SetAttribute(keyval.ToString, diction2(keyval))
        Next
        For Each keyval As [Enum] In diction3.Keys
            _mycomp.SetAttribute(keyval.ToString, diction3(keyval))
        Next

    End Sub

    ''' <summary>
    ''' Runs the same loops over the protected tables, all of which hold strings. A table or _mycomp
    ''' left as Nothing raises an exception, since nothing in this class creates them.
    ''' </summary>
    Public Sub SetAttributes()
        For Each keyval As [Enum] In dic1.Keys
            _mycomp.SetAttribute(keyval.ToString, dic1(keyval))
        Next
        For Each keyval As [Enum] In dic2.Keys
            _mycomp.SetAttribute(keyval.ToString, dic2(keyval))
        Next
        For Each keyval As [Enum] In dic3.Keys
            _mycomp.SetAttribute(keyval.ToString, dic3(keyval))
        Next

    End Sub


End Class
End Namespace
