' Converts angles between degrees and radians, for single values and, through Vector2.Prod, for
' whole arrays, whose non-empty assertion then applies. Degrees and Radians inherit these helpers.
' 180 degrees converts to π, and π converts back to 180.
Option Strict On
Option Explicit On

Namespace Trigonometry
    Public MustInherit Class Base


        Public Shared Function DegToRad(ByVal d As Double) As Double
            Return d * Math.PI / 180
        End Function

        Public Shared Function RadToDeg(ByVal d As Double) As Double
            Return d * 180 / Math.PI
        End Function

        'degree to radian to array
        Public Shared Function DegToRad(ByVal d As Double()) As Double()
            Const MathPi As Double = Math.PI / 180
            Return MitaRio.Algebra.Vector2.Prod(d, MathPi)
        End Function

        Public Shared Function RadToDeg(ByVal d As Double()) As Double()
            Const vectorx As Double = 180 / Math.PI
            Return MitaRio.Algebra.Vector2.Prod(d, vectorx)
        End Function
    End Class
End Namespace
