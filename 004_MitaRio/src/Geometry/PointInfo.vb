' Holds a mutable 2D point as a value type and measures it against another point: straight-line,
' vertical and horizontal distances, the midpoint, and an offset copy. Each method reads only the
' X and Y of both points and returns a new value, leaving the instance unchanged. ToArray gives
' {X, Y} in that order.
Option Strict On
Option Explicit On
Namespace Geometry

    Public Structure PointInfo

        Public X As Double, Y As Double


        Public Sub New(ByVal xcoor As Double, ByVal ycoor As Double)
            Me.X = xcoor
            Me.Y = ycoor
        End Sub
        Public Function ToArray() As Double()
            Return New Double() {X, Y}
        End Function

        Public Function GetDistanceTo(ByVal Preference As PointInfo) As Double
            Dim VCD As Double = Math.Pow(Math.Pow((Preference.X - X), 2) + Math.Pow((Preference.Y - Y), 2), 0.5)
            Return VCD
        End Function
        Public Function GetVerticalDistanceTo(ByVal Preference As PointInfo) As Double
            Dim VD As Double = Math.Abs(Preference.Y - Y)
            Return VD
        End Function

        Public Function GetHorizontalDistanceTo(ByVal Preference As PointInfo) As Double
            Dim HD As Double = Math.Abs(Preference.X - X)
            Return HD
        End Function

        ''' <summary>
        ''' Treats the straight-line distance to PReference as one leg of a right triangle whose
        ''' hypotenuse is Diagonal, and returns the other leg: Diagonal 5 with points 3 apart gives
        ''' 4. When the distance equals or exceeds Diagonal, the result is 0.
        ''' </summary>
        Public Function GetLinearDistance(ByVal Diagonal As Double, ByVal PReference As PointInfo) As Double
            Dim LoadResult As Double = 0.0 'output
            Dim VeticalCatOver As Double = GetDistanceTo(PReference)
            If VeticalCatOver < Diagonal Then
                LoadResult = Math.Pow(Math.Pow(Diagonal, 2) - Math.Pow(VeticalCatOver, 2), 0.5)
            End If
            Return LoadResult
        End Function
        Public Function GetMiddlePointTo(ByVal Preference As PointInfo) As PointInfo
            'point middle
            Dim Pt As New PointInfo
            Pt.X = (X + Preference.X) * 0.5
            Pt.Y = (Y + Preference.Y) * 0.5
            Return Pt
        End Function
        Public Function GetPointToDxDy(Optional ByVal Dx As Double = 0.0, Optional ByVal Dy As Double = 0.0) As PointInfo
            'point with Delta X and Delta Y
            Dim Pt As New PointInfo
            Pt.X = X + Dx
            Pt.Y = Y + Dy
            Return Pt
        End Function


    End Structure

End Namespace
