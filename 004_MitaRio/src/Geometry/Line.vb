Option Strict On
Option Explicit On

Namespace Geometry

    ''' <summary>
    ''' Points are arrays {x, y}: index 0 is x and index 1 is y. Results are rounded to 3 decimals.
    ''' </summary>
    Public NotInheritable Class Line
        Public Shared Function Slope(ByVal P1() As Double, ByVal P2() As Double) As Double
            'Me da, la pendiente de la recta entre Punto P1 y Punto P2
            Dim R_Slope As Double = 0.0
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Debug.Assert(X1 <> X2)
            ' For a vertical line (X1 = X2) the division is skipped and 0 is returned in release
            ' builds.
            If Not Equals(X1, X2) Then
                R_Slope = (Y1 - Y2) / (X1 - X2)
            End If
            R_Slope = Math.Round(R_Slope, 3)
            Return R_Slope
        End Function

        Public Shared Function Eval_Y(ByVal P1() As Double, ByVal m As Double, ByVal X As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto Y que job con X
            Dim X1 As Double = P1(0)
            ' Point-slope form: P1 = (1, 2), m = 3, X = 4 gives 11.
            Return Math.Round(P1(1) + m * (X - X1), 3)
        End Function
        Public Shared Function Eval_X(ByVal P1() As Double, ByVal m As Double, ByVal Y As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto X que job con Y

            Debug.Assert(m <> 0d)
            Dim Y1 As Double = P1(1), X1 As Double = P1(0)
            ' m must not be 0; a horizontal line has no single X for a given Y.
            Return Math.Round(X1 + ((1 / m) * (Y - Y1)), 3)
        End Function

        Public Shared Function Eval_Y(ByVal P1() As Double, ByVal P2() As Double, ByVal X As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto Y deL Punto P1 que job con X
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Debug.Assert(X1 <> X2)
            ' The slope is used unrounded here, so results can differ from Eval_Y with Slope's
            ' rounded value: P1 = (0, 0), P2 = (3, 1), X = 300 gives 100 here but 99.9 with m =
            ' 0.333.
            Return Math.Round(Y1 + ((Y1 - Y2) / (X1 - X2) * (X - X1)), 3)
        End Function
        Public Shared Function Eval_X(ByVal P1() As Double, ByVal P2() As Double, ByVal Y As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto X deL Punto P1 que job con Y
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Debug.Assert(Y1 <> Y2)
            Return Math.Round(X1 + ((X1 - X2) / (Y1 - Y2) * (Y - Y1)), 3)
        End Function

        Public Shared Function GetMiddlePoint(ByVal P1() As Double, ByVal P2() As Double) As Double()
            'devuelve el punto medio de la recta entre P1 y P2
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Dim X As Double = 0.0, y As Double = 0.0
            X = Math.Round((X1 + X2) * 0.5, 3)
            ' Visual Basic names ignore case, so y1, y2 and y are Y1, Y2 and Y.
            Y = Math.Round((y1 + y2) * 0.5, 3)
            Return New Double() {X, Y}
        End Function

        ''' <summary>
        ''' Same computation as Slope.
        ''' </summary>
        Public Shared Function Eq00_m(ByVal P1() As Double, ByVal P2() As Double) As Double
            'Me da, la pendiente de la recta entre Punto P1 y Punto P2
            Dim R_Slope As Double = 0.0
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Debug.Assert(X1 <> X2)
            If Not Equals(X1, X2) Then
                R_Slope = (Y1 - Y2) / (X1 - X2)
            End If
            R_Slope = Math.Round(R_Slope, 3)
            Return R_Slope
        End Function

        Public Shared Function Eq01_Y(ByVal P1() As Double, ByVal m As Double, ByVal X As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto Y que job con X
            Dim X1 As Double = P1(0)
            Return Math.Round(P1(1) + m * (X - X1), 3)
        End Function
        ''' <summary>
        ''' Same as Eval_X without the debug check on m.
        ''' </summary>
        Public Shared Function Eq01_X(ByVal P1() As Double, ByVal m As Double, ByVal Y As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto X que job con Y
            Dim Y1 As Double = P1(1), X1 As Double = P1(0)
            Return Math.Round(X1 + ((1 / m) * (Y - Y1)), 3)
        End Function

        ''' <summary>
        ''' Same as Eval_Y with two points, without the debug check on X1 and X2.
        ''' </summary>
        Public Shared Function Eq02_Y(ByVal P1() As Double, ByVal P2() As Double, ByVal X As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto Y deL Punto P1 que job con X
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Return Math.Round(Y1 + ((Y1 - Y2) / (X1 - X2) * (X - X1)), 3)
        End Function
        Public Shared Function Eq02_X(ByVal P1() As Double, ByVal P2() As Double, ByVal Y As Double) As Double
            'Evalua en la recta con pendiente M cual es el punto X deL Punto P1 que job con Y
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Return Math.Round(X1 + ((X1 - X2) / (Y1 - Y2) * (Y - Y1)), 3)
        End Function
        ''' <summary>
        ''' Same as GetMiddlePoint.
        ''' </summary>
        Public Shared Function Eq02_Pm(ByVal P1() As Double, ByVal P2() As Double) As Double()
            'devuelve el punto medio de la recta entre P1 y P2
            Dim X1 As Double = P1(0), Y1 As Double = P1(1)
            Dim X2 As Double = P2(0), Y2 As Double = P2(1)
            Dim X As Double = 0.0, y As Double = 0.0
            X = Math.Round((X1 + X2) * 0.5, 3)
            Y = Math.Round((y1 + y2) * 0.5, 3)
            Return New Double() {X, Y}
        End Function


    End Class

End Namespace
