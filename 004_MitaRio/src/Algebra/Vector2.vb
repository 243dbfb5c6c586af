' Provides static element-wise arithmetic and reductions over Double arrays, treated as plain
' numeric vectors. Binary and ternary overloads pair elements by index and take their length from
' the first array, so callers must pass arrays of equal length. Scalar overloads apply one value
' to every element. Every method that returns an array builds a new one and leaves its input as it
' was, except MinToMax, which reorders the caller's array in place. Preconditions are checked only
' with Debug.Assert, so release builds run on with empty or mismatched input.
Option explicit on
Option Strict On
Namespace Algebra
    Public NotInheritable Class Vector2
        ''' <summary>
        ''' Treats zero as positive: only a negative n returns False, so the array builders below
        ''' accept n = 0.
        ''' </summary>
        Public Shared Function IsPositive(ByVal n As Int32) As Boolean
            Dim b_result As Boolean = True
            If n < 0 Then b_result = False
            Return b_result
        End Function
        ''' <summary>
        ''' Builds an array of n copies of lambda, which defaults to 1.0; for n = 3 and lambda = 2.5
        ''' the result is {2.5, 2.5, 2.5}.
        ''' </summary>
        Public Shared Function GetArray_n(ByVal n As Int32, Optional ByVal lambda As Double = 1.0) As Double()
            Debug.Assert(IsPositive(n) = True)
            ' The upper bound is n - 1, which gives n elements; n = 0 gives bound -1, which VB
            ' accepts as an empty array.
            Dim var_array(n - 1) As Double
            For index As Int32 = 0 To n - 1
                var_array(index) = lambda
            Next
            Return var_array
        End Function
        ''' <summary>
        ''' Returns the index sequence as doubles: n = 4 gives {0, 1, 2, 3}, so the last value is n
        ''' - 1, not n.
        ''' </summary>
        Public Shared Function GetArray_0_To_n(ByVal n As Int32) As Double()
            Debug.Assert(IsPositive(n) = True)
            Dim arrayVal() As Double = Nothing
            ReDim arrayVal(n - 1)
            For ndx As Int32 = 0 To n - 1
                arrayVal(ndx) = ndx
            Next
            Return arrayVal
        End Function
        ''' <summary>
        ''' Runs one forward and one backward compare-and-swap pass over the caller's array and
        ''' returns that same array. The forward pass carries the largest value to the end, and the
        ''' backward pass carries the smallest to the front; the values between are only partly
        ''' ordered. For {4, 3, 2, 1}, the forward pass gives {3, 2, 1, 4} and the backward pass
        ''' gives {1, 3, 2, 4}. Arrays of length 0 or 1 skip both loops.
        ''' </summary>
        Public Shared Function MinToMax(ByVal v1() As Double) As Double()
            'Separa la cadena MenorMayor de la cadena MayorMenor 
            Dim Mins As Double = 0d
            Dim Maxs As Double = 0d
            Dim cejon As Int32 = v1.Count

            ' Stopping at cejon - 2 keeps x + 1 inside the array.
            For x As Int32 = 0 To cejon - 2
                Mins = Math.Min(v1(x), v1(x + 1))
                Maxs = Math.Max(v1(x), v1(x + 1))
                v1(x) = Mins
                v1(x + 1) = Maxs
            Next
            For y As Int32 = cejon - 1 To 1 Step -1
                Mins = Math.Min(v1(y), v1(y - 1))
                Maxs = Math.Max(v1(y), v1(y - 1))
                v1(y) = Maxs
                v1(y - 1) = Mins
            Next
            Return v1
        End Function
        ''' <summary>
        ''' Sorts a List copy in ascending order, so the caller's array keeps its original order,
        ''' unlike with MinToMax.
        ''' </summary>
        Public Shared Function Order_MinToMax(ByVal v1() As Double) As Double()
            Dim returnv As New List(Of Double)
            returnv = v1.ToList
            returnv.Sort()
            Return returnv.ToArray
        End Function

        ''' <summary>
        ''' Sorts in ascending order and then reverses the list, giving descending order without a
        ''' custom comparer; the input array is not touched.
        ''' </summary>
        Public Shared Function Order_MaxToMin(ByVal v1() As Double) As Double()
            Dim returnv As New List(Of Double)
            returnv = v1.ToList
            returnv.Sort()
            returnv.Reverse()
            Return returnv.ToArray
        End Function
        ''' <summary>
        ''' Adds Scalar to every element in a new array: Scalar = 1 with {2, 3} gives {3, 4}. This
        ''' overload and the next differ only in argument order.
        ''' </summary>
        Public Shared Function Plus(ByVal Scalar As Double, ByVal v1() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For Each var In v1
                var = Scalar + var
                r.Add(var)
            Next
            Return r.ToArray

        End Function

        Public Shared Function Plus(ByVal v1() As Double, ByVal Scalar As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For Each var In v1
                var = var + Scalar
                r.Add(var)
            Next
            Return r.ToArray
        End Function

        ''' <summary>
        ''' Pairs elements by index, and the loop length comes from v1. When the assertion is
        ''' absent, a shorter v2 throws IndexOutOfRangeException, and a longer v2 has its extra
        ''' elements ignored.
        ''' </summary>
        Public Shared Function Plus(ByVal v1() As Double, ByVal v2() As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = v1(x) + v2(x)
                r.Add(var)
            Next
            Return r.ToArray
        End Function

        ''' <summary>
        ''' Uses the same pairing as the two-array Plus, bounded by v1's length, and expects all
        ''' three arrays to have that length.
        ''' </summary>
        Public Shared Function Plus(ByVal v1() As Double, ByVal v2() As Double, ByVal v3() As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Debug.Assert(v1.Count = v3.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = v1(x) + v2(x) + v3(x)
                r.Add(var)
            Next
            Return r.ToArray
        End Function

        ''' <summary>
        ''' Scales every element; both scalar overloads compute var * Scalar, so argument order does
        ''' not change the result.
        ''' </summary>
        Public Shared Function Prod(ByVal Scalar As Double, ByVal v1() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For Each var In v1
                var = var * Scalar
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        Public Shared Function Prod(ByVal v1() As Double, ByVal Scalar As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For Each var In v1
                var = var * Scalar
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Computes an element-wise product, not a dot product: {1, 2} and {3, 4} give {3, 8}.
        ''' </summary>
        Public Shared Function Prod(ByVal v1() As Double, ByVal v2() As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = v1(x) * v2(x)
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        Public Shared Function Prod(ByVal v1() As Double, ByVal v2() As Double, ByVal v3() As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Debug.Assert(v1.Count = v3.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = v1(x) * v2(x) * v3(x)
                r.Add(var)
            Next
            Return r.ToArray
        End Function

        ''' <summary>
        ''' Multiplies paired elements and then the scalar. This overload and the next give the same
        ''' result, so {1, 2}, {3, 4} and 2 yield {6, 16}.
        ''' </summary>
        Public Shared Function Prod(ByVal v1() As Double, ByVal v2() As Double, ByVal Scalar As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = (v1(x) * v2(x) * Scalar)
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        Public Shared Function Prod(ByVal Scalar As Double, ByVal v1() As Double, ByVal v2() As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = (v1(x) * v2(x) * Scalar)
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Argument order matters for subtraction. With Scalar first, the result is Scalar -
        ''' element, so 10 with {3, 4} gives {7, 6}; the next overload gives element - Scalar.
        ''' </summary>
        Public Shared Function Rest(ByVal Scalar As Double, ByVal v1() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For Each var In v1
                var = Scalar - var
                r.Add(var)
            Next
            Return r.ToArray
        End Function

        Public Shared Function Rest(ByVal v1() As Double, ByVal Scalar As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For Each var In v1
                var = var - Scalar
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Subtracts element by element (v1 - v2), bounded by v1's length like the other paired
        ''' overloads.
        ''' </summary>
        Public Shared Function Rest(ByVal v1() As Double, ByVal v2() As Double) As Double()
            Debug.Assert(v1.Count = v2.Count)
            Dim cejon As Int32 = v1.Count
            Dim r As New List(Of Double)
            Dim var As Double = 0.0
            For x As Int32 = 0 To cejon - 1
                var = v1(x) - v2(x)
                r.Add(var)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Adds all elements starting from 0, so an empty array yields 0 when the assertion is
        ''' absent.
        ''' </summary>
        Public Shared Function Summation(ByVal v1() As Double) As Double
            Debug.Assert(v1.Count > 0)
            Dim cejon As Int32 = v1.Count
            Dim output As Double = 0d
            For n As Int32 = 0 To cejon - 1
                output += v1(n)
            Next
            Return output
        End Function
        ''' <summary>
        ''' Multiplies all elements starting from 1, so an empty array yields 1, and any zero
        ''' element makes the result 0.
        ''' </summary>
        Public Shared Function Product(ByVal v1() As Double) As Double
            Debug.Assert(v1.Count > 0)
            Dim cejon As Int32 = v1.Count
            Dim output As Double = 1d
            For n As Int32 = 0 To cejon - 1
                output *= v1(n)
            Next
            Return output
        End Function
        ''' <summary>
        ''' Concatenates v1 and then v2 into a new array, keeping each array's internal order: {1,
        ''' 2} and {3} give {1, 2, 3}.
        ''' </summary>
        Public Shared Function Join(ByVal v1() As Double, ByVal v2() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Debug.Assert(v2.Count > 0)
            Dim listt As New List(Of Double)
            Dim v1_Listing As List(Of Double) = v1.ToList
            Dim v2_listing As List(Of Double) = v2.ToList
            listt.AddRange(v1_Listing)
            listt.AddRange(v2_listing)
            Return listt.ToArray
        End Function
        '''<param name="v1"> Double Array <sumary> First Double </sumary> </param>
        '''<param name="v2"> Double Array <sumary> Second Double </sumary> </param>
        '''<param name="v3"> Double Array <sumary> Third Double </sumary> </param>
        Public Shared Function Join(ByVal v1() As Double, ByVal v2() As Double, ByVal v3() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Debug.Assert(v2.Count > 0)
            Debug.Assert(v3.Count > 0)
            Dim listt As New List(Of Double)
            Dim v1_Listing As List(Of Double) = v1.ToList
            Dim v2_listing As List(Of Double) = v2.ToList
            Dim v3_Listing As List(Of Double) = v3.ToList
            listt.AddRange(v1_Listing)
            listt.AddRange(v2_listing)
            listt.AddRange(v3_Listing)
            Return listt.ToArray
        End Function
        Public Shared Function Trunc(ByVal v1() As Double) As Double()
            'rounding to the minor
            Debug.Assert(v1.Count > 0)
            ' var is only a second reference to v1; results go into the new list r, so the input
            ' array is left unchanged.
            Dim var() As Double = v1
            Dim Res As Double = 0d
            Dim r As New List(Of Double)
            For Each Res In var
                ' Math.Truncate cuts toward zero: 2.7 gives 2, and -2.7 gives -2.
                Res = Math.Truncate(Res)
                r.Add(Res)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Returns the absolute value of the values of the array.
        ''' The Absolute value is always a positive value.
        ''' </summary>
        ''' <param name="v1">A Double Array.</param>
        ''' <returns>Returns the absolute value of the array.</returns>
        ''' <example>
        ''' Dim A as double(-2 * 2 / 2, 1, 0)
        ''' 'Returns the absolute value of A = {2,1,0}
        ''' Abs(A) 
        ''' </example>
        Public Shared Function Abs(ByVal v1() As Double) As Double()
            'Devuelve el valor Absoluto en array
            Debug.Assert(v1.Count >= 1)
            Dim var() As Double = v1
            Dim Res As Double = 0d
            Dim r As New List(Of Double)
            For Each Res In var
                Res = Math.Abs(Res)
                r.Add(Res)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Raises each element to the same power with Math.Pow: {2, 3} with n = 2 gives {4, 9}, and
        ''' a negative element with a non-integer n gives NaN.
        ''' </summary>
        Public Shared Function Pow(ByVal v1() As Double, ByVal n As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim var() As Double = v1
            Dim Res As Double = 0d
            Dim r As New List(Of Double)
            For Each Res In var
                Res = Math.Pow(Res, n)
                r.Add(Res)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Math.Round with a digit count rounds midpoints to even by default, so with n = 0, 2.5
        ''' becomes 2 and 3.5 becomes 4. n must lie from 0 to 15, or Math.Round throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Shared Function Round(ByVal v1() As Double, ByVal n As Integer) As Double()
            Debug.Assert(v1.Count > 0)
            Dim var() As Double = v1
            Dim Res As Double = 0d
            Dim r As New List(Of Double)
            For Each Res In var
                Res = Math.Round(Res, n)
                r.Add(Res)
            Next
            Return r.ToArray
        End Function
        ''' <summary>
        ''' Delegates to Trunc, so values move toward zero: -1.5 gives -1.
        ''' </summary>
        Public Shared Function RoundMin(ByVal v1() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Return Trunc(v1)
        End Function

        ''' <summary>
        ''' Truncates first, then moves every nonzero result one step away from zero: 2.3 gives 3,
        ''' and -2.3 gives -3. Whole numbers move too, so 2.0 gives 3, while anything that truncates
        ''' to zero, such as 0.4 or -0.4, stays zero.
        ''' </summary>
        Public Shared Function RoundMax(ByVal v1() As Double) As Double()
            Debug.Assert(v1.Count > 0)
            Dim Cejon As Integer = v1.Count
            Dim r As New List(Of Double)
            Dim Result_2 As Double = 0d

            For Each Result_1 As Double In Trunc(v1)
                If Result_1 > 0 Then
                    Result_2 = Result_1 + 1d
                Else
                    If Result_1 < 0 Then
                        Result_2 = Result_1 - 1d
                    Else
                        Result_2 = Result_1
                    End If
                End If
                r.Add(Result_2)
            Next

            Return r.ToArray
        End Function
        ''' <summary>
        ''' Uses LINQ Max over a list copy; an empty array makes Max throw
        ''' InvalidOperationException.
        ''' </summary>
        Public Shared Function MaxValue(ByVal v1() As Double) As Double
            'Me da el valor mayor de la funcion
            Dim out As Double = v1.ToList.Max
            Return out
        End Function

        ''' <summary>
        ''' Mirrors MaxValue with Min: {3, -1, 2} returns -1.
        ''' </summary>
        Public Shared Function MinValue(ByVal v1() As Double) As Double
            'Me da el valor menor de la funcion
            Dim out As Double = v1.ToList.Min
            Return out
        End Function
    End Class
End Namespace
