' Holds a floor area's data and turns its corner points into a Tekla Contour. Reading Contour runs
' the private GetContour, which copies Points in order into ContourPoints, each with a default
' Chamfer and scale factor 1. The public GetContour overloads do the same for a caller's own list
' of Geometry3d points or Info_Point array. Points must be set before Contour is read, because
' iterating an array that is Nothing throws.
Imports MitaRio

Namespace BIMLINK.InfoSTRU

    Public Structure Info_AreaFloor
        Public Property Name As String
        Public Property Numberofpoints As Integer
        Public Property listPoints As List(Of Info_Point)
        Public Property Points As Info_Point()
        Public Property SectionProperty As Info_PropArea
        Public Property Section As String
        Public Property Story As String
        Public Property Label As String

        Public Property GUID As String
        Public Property GUID_2 As String
        Public Property PointsNames As String()

        Public ReadOnly Property ProfileString As String
            Get
                ' Uses default number formatting with no fixed decimals, unlike the wall profile
                ' strings.
                Return String.Format("{0}", Me.SectionProperty.thickness)

            End Get
        End Property

        Public ReadOnly Property Contour As Tekla.Structures.Model.Contour
            Get
                Return GetContour()
            End Get
        End Property

        Private Function GetContour() As Tekla.Structures.Model.Contour
            Dim ct As New Tekla.Structures.Model.Contour
            Dim i_points As Info_Point() = Me.Points
            ' Factor 1 keeps the coordinates in the units Points already uses.
            Dim contourPOINTS As Tekla.Structures.Model.ContourPoint() = GetContourPoints(i_points, 1)
            For Each P As Tekla.Structures.Model.ContourPoint In contourPOINTS
                ct.AddContourPoint(P)

            Next

            Return ct


        End Function


        ''' <summary>
        ''' Multiplies every coordinate by factor, so factor 1000 turns (1.2, 0, 3) into (1200, 0,
        ''' 3000). A fresh Chamfer for each point leaves every corner unchamfered.
        ''' </summary>
        Private Function GetContourPoints(ByVal i_points() As Info_Point, Optional ByVal factor As Double = 1) As Tekla.Structures.Model.ContourPoint()

            Dim res As New List(Of Tekla.Structures.Model.ContourPoint)

            For Each p In i_points
                res.Add(New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p.X * factor, p.Y * factor, p.Z * factor), New Tekla.Structures.Model.Chamfer))
            Next

            Return res.ToArray


        End Function

        ''' <summary>
        ''' Wraps existing Geometry3d points without scaling them.
        ''' </summary>
        Private Function GetContourPoints(ByVal i_points As List(Of Tekla.Structures.Geometry3d.Point)) As Tekla.Structures.Model.ContourPoint()

            Dim res As New List(Of Tekla.Structures.Model.ContourPoint)

            For Each p In i_points
                res.Add(New Tekla.Structures.Model.ContourPoint(p, New Tekla.Structures.Model.Chamfer))
            Next

            Return res.ToArray


        End Function


        Public Property P_i() As String()
        Public Property X() As Double()
        Public Property Y() As Double()
        Public Property Z() As Double()


        Public Function GetContour(ByVal Points As List(Of Tekla.Structures.Geometry3d.Point)) As Tekla.Structures.Model.Contour
            Dim ct As New Tekla.Structures.Model.Contour
            Dim i_points As Tekla.Structures.Model.ContourPoint() = GetContourPoints(Points)
            For Each P As Tekla.Structures.Model.ContourPoint In i_points
                ct.AddContourPoint(P)
            Next
            Return ct

        End Function

        ''' <summary>
        ''' The parameter hides the Points property, so only the caller's array is used. The factor
        ''' is left at 1.
        ''' </summary>
        Public Function GetContour(ByVal Points() As Info_Point) As Tekla.Structures.Model.Contour
            Dim ct As New Tekla.Structures.Model.Contour
            Dim i_points As Tekla.Structures.Model.ContourPoint() = GetContourPoints(Points)
            For Each P As Tekla.Structures.Model.ContourPoint In i_points
                ct.AddContourPoint(P)
            Next
            Return ct
        End Function

    End Structure

End Namespace
