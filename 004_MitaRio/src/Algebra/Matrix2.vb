Option Explicit On
Option Strict On
Namespace Algebra
    ''' <summary>
    ''' Shared helpers on jagged Double matrices (an array of rows), beside Vector2.
    ''' </summary>
    Public NotInheritable Class Matrix2
        ''' <summary>
        ''' Returns m rows of n copies of lambda; m = 2, n = 3, lambda = 1 gives {{1, 1, 1}, {1, 1, 1}}.
        ''' </summary>
        Public Shared Function GetMatrix_m_by_n(ByVal m As Int32, ByVal n As Int32, Optional ByVal lambda As Double = 1.0) As Double()()
            Debug.Assert(Vector2.IsPositive(m) = True)
            Dim var_matrix(m - 1)() As Double
            For index As Int32 = 0 To m - 1
                var_matrix(index) = Vector2.GetArray_n(n, lambda)
            Next
            Return var_matrix
        End Function
        ''' <summary>
        ''' Matrix product: row i of a times column j of b; a's row length must equal b's row count.
        ''' </summary>
        Public Shared Function Prod(ByVal a()() As Double, ByVal b()() As Double) As Double()()
            Dim cejon As Int32 = b.Length
            Debug.Assert(a.All(Function(row) row.Length = cejon))
            Dim r(a.Length - 1)() As Double
            For i As Int32 = 0 To a.Length - 1
                r(i) = New Double(b(0).Length - 1) {}
                For j As Int32 = 0 To b(0).Length - 1
                    For k As Int32 = 0 To cejon - 1
                        r(i)(j) += a(i)(k) * b(k)(j)
                    Next
                Next
            Next
            Return r
        End Function
        ''' <summary>
        ''' Column col of the matrix, one value a row.
        ''' </summary>
        Public Shared Function GetArray_Col(ByVal m()() As Double, ByVal col As Int32) As Double()
            Dim r As New List(Of Double)
            For Each row As Double() In m
                r.Add(row(col))
            Next
            Return r.ToArray
        End Function
    End Class
End Namespace
