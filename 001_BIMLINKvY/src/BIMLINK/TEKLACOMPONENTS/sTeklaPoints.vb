' Derives reference points for a beam from the axis-aligned box of a Tekla Solid, given by its
' MinimumPoint and MaximumPoint. Each method builds a new sTeklaPoints, fills some of its members
' and returns it, leaving the others Nothing. The stirrup method fills P1 to P5, a closed polygon
' and a start and end pair along X. The four face methods fill only P1 to P3: P1 to P2 runs the
' box's full X length along one edge, and P3 moves one other coordinate across, which fixes a
' face. No method reads or changes the instance it is called on.
Imports Tekla.Structures.Model

Namespace BIMLINK.TEKLACOMPONENTS
Public Structure sTeklaPoints
    Public Property P1 As Tekla.Structures.Geometry3d.Point
    Public Property P2 As Tekla.Structures.Geometry3d.Point
    Public Property P3 As Tekla.Structures.Geometry3d.Point
    Public Property P4 As Tekla.Structures.Geometry3d.Point
    Public Property P5 As Tekla.Structures.Geometry3d.Point
    ''' <summary>
    ''' StartPoint and EndPoint are set only by get_5_StartPoints_for_beam_stirrup. The face methods
    ''' leave them Nothing.
    ''' </summary>
    Public Property StartPoint As Tekla.Structures.Geometry3d.Point
    Public Property EndPoint As Tekla.Structures.Geometry3d.Point
    Public Property PoligonStirrupPoints As Polygon
    ''' <summary>
    ''' Every point here shares MinimumPoint.X, so the outline lies in the cross-section at the
    ''' box's low-X end. Corners run max Y/min Z, max Y/max Z, min Y/max Z, min Y/min Z, and back
    ''' to the first, which closes the stirrup.
    ''' </summary>
    Public Function get_5_StartPoints_for_beam_stirrup(
                         solidbeam As Solid
        ) As sTeklaPoints
        Dim NewsTeklaPoints = New sTeklaPoints
        NewsTeklaPoints.P1 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MinimumPoint.Z)
        NewsTeklaPoints.P2 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MaximumPoint.Z)
        NewsTeklaPoints.P3 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MaximumPoint.Z)
        NewsTeklaPoints.P4 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MinimumPoint.Z)
        NewsTeklaPoints.P5 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MinimumPoint.Z)
        ' The polygon gets its own Point objects, built from the same coordinates as P1 to P5, so
        ' changing a point in one set does not move the matching point in the other.
        Dim poligonstirrup = New Polygon()
        Dim pointpol1 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MinimumPoint.Z)
        Dim pointpol2 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MaximumPoint.Z)
        Dim pointpol3 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MaximumPoint.Z)
        Dim pointpol4 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MinimumPoint.Z)
        Dim pointpol5 = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MinimumPoint.Z)

        poligonstirrup.Points.Add(pointpol1)
        poligonstirrup.Points.Add(pointpol2)
        poligonstirrup.Points.Add(pointpol3)
        poligonstirrup.Points.Add(pointpol4)
        poligonstirrup.Points.Add(pointpol5)
        NewsTeklaPoints.PoligonStirrupPoints = poligonstirrup
        ' Only X comes from the solid here, and Y and Z stay 0. For a box whose X runs from 100 to
        ' 6100, this gives (100,0,0) and (6100,0,0), a length of 6000.
        NewsTeklaPoints.StartPoint = New Tekla.Structures.Geometry3d.Point(solidbeam.MinimumPoint.X, 0, 0)
        NewsTeklaPoints.EndPoint = New Tekla.Structures.Geometry3d.Point(solidbeam.MaximumPoint.X, 0, 0)

        Return NewsTeklaPoints
    End Function

    ''' <summary>
    ''' All three points share MinimumPoint.Y, so they span the box face at low Y. For a box from
    ''' (0,0,0) to (6000,300,500), this gives P1 (0,0,500), P2 (6000,0,500) and P3 (0,0,0).
    ''' </summary>
    Public Function getPoints_Bottom(solidbeam As Solid) As sTeklaPoints
        Dim NewsTeklaPoints = New sTeklaPoints
        ' If reading the solid throws, for example because solidbeam is Nothing, the exception is
        ' swallowed and the value comes back with the points not yet set still Nothing. The
        ' stirrup method has no such guard and lets the exception propagate.
        Try
            NewsTeklaPoints.P1 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )

            NewsTeklaPoints.P2 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MaximumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )

            NewsTeklaPoints.P3 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MinimumPoint.Z _
                )
        Catch ex As Exception

        End Try
        Return NewsTeklaPoints
    End Function

    ''' <summary>
    ''' All points share MaximumPoint.Y, which gives the face opposite getPoints_Bottom. P3 drops
    ''' from maximum to minimum Z, as in getPoints_Bottom.
    ''' </summary>
    Public Function getPoints_Top(solidbeam As Solid) As sTeklaPoints
        Dim NewsTeklaPoints = New sTeklaPoints
        Try
            NewsTeklaPoints.P1 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MaximumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )

            NewsTeklaPoints.P2 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MaximumPoint.X,
                   solidbeam.MaximumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )

            NewsTeklaPoints.P3 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MaximumPoint.Y,
                   solidbeam.MinimumPoint.Z _
                )
        Catch ex As Exception

        End Try
        Return NewsTeklaPoints
    End Function


    ''' <summary>
    ''' P1 and P2 are the same as in getPoints_Bottom. Only P3 differs: it moves across Y at maximum
    ''' Z, so the three points span the box face at high Z.
    ''' </summary>
    Public Function getPoints_Right(solidbeam As Solid) As sTeklaPoints
        Dim NewsTeklaPoints = New sTeklaPoints
        Try

            NewsTeklaPoints.P1 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )

            NewsTeklaPoints.P2 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MaximumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )

            NewsTeklaPoints.P3 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MaximumPoint.Y,
                   solidbeam.MaximumPoint.Z _
                )
        Catch ex As Exception

        End Try
        Return NewsTeklaPoints
    End Function


    ''' <summary>
    ''' The three points share MinimumPoint.Z, the face opposite getPoints_Right. For the box from
    ''' (0,0,0) to (6000,300,500), this gives P1 (0,0,0), P2 (6000,0,0) and P3 (0,300,0).
    ''' </summary>
    Public Function getPoints_Left(solidbeam As Solid) As sTeklaPoints
        Dim NewsTeklaPoints = New sTeklaPoints
        Try
            NewsTeklaPoints.P1 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MinimumPoint.Z _
                )

            NewsTeklaPoints.P2 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MaximumPoint.X,
                   solidbeam.MinimumPoint.Y,
                   solidbeam.MinimumPoint.Z _
                )

            NewsTeklaPoints.P3 = New Tekla.Structures.Geometry3d.Point(
                   solidbeam.MinimumPoint.X,
                   solidbeam.MaximumPoint.Y,
                   solidbeam.MinimumPoint.Z _
                )
        Catch ex As Exception

        End Try
        Return NewsTeklaPoints
    End Function
End Structure
End Namespace
