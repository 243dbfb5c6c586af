' Wraps Math's trigonometric functions for angles already in radians, with no conversion, so
' results match Math directly. Array overloads apply the same call to each element and return a
' new array of equal length. Unlike Degrees, they do not pass through Vector2, so an empty array
' simply yields an empty array.
Namespace Trigonometry
    Public NotInheritable Class Radians
        Inherits Base

        Public Shared Function Cos(ByVal d As Double) As Double
            Return Math.Cos(d)
        End Function

        Public Shared Function Sin(ByVal d As Double) As Double
            Return Math.Sin(d)
        End Function

        Public Shared Function Tan(ByVal d As Double) As Double
            Return Math.Tan(d)
        End Function

        ''' <summary>
        ''' Math.Acos returns an angle from 0 to π. The range assertions are absent in release
        ''' builds, where inputs outside [-1, 1] yield NaN.
        ''' </summary>
        Public Shared Function Acos(ByVal d As Double) As Double
            Debug.Assert(d <= 1)
            Debug.Assert(d >= -1)
            Return Math.Acos(d)
        End Function

        ''' <summary>
        ''' Asin returns an angle from -π/2 to π/2, so Asin(1) is about 1.5708.
        ''' </summary>
        Public Shared Function Asin(ByVal d As Double) As Double
            Debug.Assert(d <= 1)
            Debug.Assert(d >= -1)

            Return Math.Asin(d)
        End Function

        ''' <summary>
        ''' Atan accepts any real input and returns a value strictly between -π/2 and π/2, so a
        ''' ratio alone cannot tell opposite quadrants apart: 1/1 and (-1)/(-1) both give π/4.
        ''' </summary>
        Public Shared Function Atan(ByVal d As Double) As Double
            Return Math.Atan(d)
        End Function
        '...........................Arrays
        Public Shared Function Cos(ByVal d As Double()) As Double()
            Dim r_COs As New List(Of Double)
            Dim R_Cos_ As Double = 0.0
            For Each v_object As Double In d
                R_Cos_ = Math.Cos(v_object)
                r_COs.Add(R_Cos_)
            Next
            Return r_COs.ToArray
        End Function

        Public Shared Function Sin(ByVal d As Double()) As Double()
            Dim r_Sin As New List(Of Double)
            Dim r_Sin_ As Double = 0.0
            For Each v_object As Double In d
                r_Sin_ = Math.Sin(v_object)
                r_Sin.Add(r_Sin_)
            Next
            Return r_Sin.ToArray
        End Function
        Public Shared Function Tan(ByVal d As Double()) As Double()
            Dim r_Tan As New List(Of Double)
            Dim r_Tan_ As Double = 0.0
            For Each v_object As Double In d
                r_Tan_ = Math.Tan(v_object)
                r_Tan.Add(r_Tan_)
            Next
            Return r_Tan.ToArray
        End Function

        ''' <summary>
        ''' Asserts each element's range inside the loop, so in debug builds the first out-of-range
        ''' value stops there; results stay in radians.
        ''' </summary>
        Public Shared Function Acos(ByVal d As Double()) As Double()
            Dim r_Acos As New List(Of Double)
            Dim R_Acos_ As Double = 0.0
            For Each v_Object As Double In d
                Debug.Assert(v_Object <= 1)
                Debug.Assert(v_Object >= -1)
                R_Acos_ = Math.Acos(v_Object)
                r_Acos.Add(R_Acos_)
            Next
            Return r_Acos.ToArray
        End Function


        Public Shared Function Asin(ByVal d As Double()) As Double()
            Dim r_Asin As New List(Of Double)
            Dim R_Asin_ As Double = 0.0
            For Each v_Object As Double In d
                Debug.Assert(v_Object <= 1)
                Debug.Assert(v_Object >= -1)
                R_Asin_ = Math.Asin(v_Object)
                r_Asin.Add(R_Asin_)
            Next
            Return r_Asin.ToArray
        End Function
        Public Shared Function Atan(ByVal d As Double()) As Double()
            Dim r_Atan As New List(Of Double)
            Dim R_Atan_ As Double = 0.0
            For Each v_Object As Double In d
                R_Atan_ = Math.Atan(v_Object)
                r_Atan.Add(R_Atan_)
            Next
            Return r_Atan.ToArray
        End Function

    End Class
End Namespace
