' Evaluates trigonometric functions on angles given in degrees. The direct functions convert the
' input to radians before calling Math, and the inverse functions call Math first and convert the
' radian result to degrees. Array overloads do the same element by element through Base's array
' conversions, so each returns a new array, and an empty array there meets Vector2.Prod's
' non-empty assertion.
Namespace Trigonometry
    Public NotInheritable Class Degrees
        Inherits Base

        ''' <summary>
        ''' 60 becomes 60 * π / 180 ≈ 1.0472, so Cos(60) returns about 0.5, not exactly, because π
        ''' is rounded.
        ''' </summary>
        Public Shared Function Cos(ByVal d As Double) As Double
            Return Math.Cos(DegToRad(d))
        End Function

        Public Shared Function Sin(ByVal d As Double) As Double
            Return Math.Sin(DegToRad(d))
        End Function

        ''' <summary>
        ''' Tan(90) converts to a value just off π/2, so it returns a very large finite number
        ''' instead of infinity.
        ''' </summary>
        Public Shared Function Tan(ByVal d As Double) As Double
            Return Math.Tan(DegToRad(d))
        End Function

        ''' <summary>
        ''' The domain is checked only in debug builds. Outside [-1, 1], Math.Acos returns NaN, and
        ''' the conversion keeps NaN. Acos(0.5) returns about 60.
        ''' </summary>
        Public Shared Function Acos(ByVal d As Double) As Double
            Debug.Assert(d <= 1)
            Debug.Assert(d >= -1)
            Return RadToDeg(Math.Acos(d))
        End Function

        Public Shared Function Asin(ByVal d As Double) As Double
            Debug.Assert(d <= 1)
            Debug.Assert(d >= -1)
            Return RadToDeg(Math.Asin(d))
        End Function

        Public Shared Function Atan(ByVal d As Double) As Double
            Return RadToDeg(Math.Atan(d))
        End Function

        '...................Array
        Public Shared Function Cos(ByVal d As Double()) As Double()
            Dim R_Cos As New List(Of Double)
            Dim R_Cos_ As Double = 0.0
            For Each v_object As Double In DegToRad(d)
                R_Cos_ = Math.Cos(v_object)
                R_Cos.Add(R_Cos_)
            Next
            Return R_Cos.ToArray
        End Function

        Public Shared Function Sin(ByVal d As Double()) As Double()
            Dim r_Sin As New List(Of Double)
            Dim r_Sin_ As Double = 0.0
            For Each v_object As Double In DegToRad(d)
                r_Sin_ = Math.Sin(v_object)
                r_Sin.Add(r_Sin_)
            Next
            Return r_Sin.ToArray
        End Function
        Public Shared Function Tan(ByVal d As Double()) As Double()
            Dim r_Tan As New List(Of Double)
            Dim r_Tan_ As Double = 0.0
            For Each v_object As Double In DegToRad(d)
                r_Tan_ = Math.Tan(v_object)
                r_Tan.Add(r_Tan_)
            Next
            Return r_Tan.ToArray
        End Function

        ''' <summary>
        ''' Takes the inverses in radians element by element, then converts the whole list to
        ''' degrees at once: {1, 0} gives {0, 90}.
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
            Return RadToDeg(r_Acos.ToArray)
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
            Return RadToDeg(r_Asin.ToArray)
        End Function
        Public Shared Function Atan(ByVal d As Double()) As Double()
            Dim r_Atan As New List(Of Double)
            Dim R_Atan_ As Double = 0.0
            For Each v_Object As Double In d
                R_Atan_ = Math.Atan(v_Object)
                r_Atan.Add(R_Atan_)
            Next
            Return RadToDeg(r_Atan.ToArray)
        End Function

    End Class
End Namespace
