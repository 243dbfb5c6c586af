' Converts Tekla model data into the shapes used elsewhere in the program, through independent
' shared helpers that share no state. One pair of routines splits a polybeam into straight beams,
' one per consecutive pair of contour points, and copies its profile, position, material, cast
' unit type and part number onto each. Two routines turn a Tekla Position into a rotation angle in
' degrees and into an insertion code from 1 to 9. The point routines scale coordinates between
' Tekla points and BIMLINK Info_Point values, with default factors of 10 and 0.1 that undo each
' other.
Imports Tek = Tekla.Structures.Model
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Public NotInheritable Class AlvoRia
    ''' <summary>
    ''' N contour points give N−1 beams; for example, 4 points give 3 beams named "Name-1" to
    ''' "Name-3". With fewer than two points the loop does not run and an empty array comes back.
    ''' The beams are built only in memory, and nothing here inserts them into the model.
    ''' </summary>
    Public Shared Function TEKLA_Transfor_PolyBeam_to_BeamsArray(ByVal i_pbeam As PolyBeam) As Tek.Beam()
        Dim result As New List(Of Tek.Beam)
        Dim newBeam As Tek.Beam
        Dim contoursCount As Integer = i_pbeam.Contour.ContourPoints.Count
        Dim contourPCounts As New List(Of Tekla.Structures.Geometry3d.Point)
        ' The contour points are copied into a list so that each pair can be read by index inside
        ' the loop.
        For Each pt As Tekla.Structures.Geometry3d.Point In i_pbeam.Contour.ContourPoints
            contourPCounts.Add(pt)
        Next
        For ix As Integer = 0 To contoursCount - 2
            newBeam = New Beam
            newBeam.Profile.ProfileString = i_pbeam.Profile.ProfileString
            Dim startp As Tekla.Structures.Geometry3d.Point = contourPCounts(ix)
            Dim endP As Tekla.Structures.Geometry3d.Point = contourPCounts(ix + 1)
            newBeam.StartPoint = startp
            newBeam.EndPoint = endP
            newBeam.Position = i_pbeam.Position
            ' The suffix is 1-based, so segment ix is named after ix + 1.
            newBeam.Name = $"{i_pbeam.Name}-{ix + 1}"
            newBeam.Material = i_pbeam.Material
            newBeam.CastUnitType = i_pbeam.CastUnitType
            newBeam.PartNumber = i_pbeam.PartNumber
            result.Add(newBeam)
        Next
        Return result.ToArray
    End Function
    ''' <summary>
    ''' Splits a polybeam in exactly the same way as TEKLA_Transfor_PolyBeam_to_BeamsArray, with the
    ''' same naming, the same copied attributes and the same empty result for fewer than two points.
    ''' </summary>
    Public Shared Function TEKLA_Transfor_nBEAMS_TO_PolyBeam(ByVal i_pbeam As PolyBeam) As Tek.Beam()
        Dim result As New List(Of Tek.Beam)
        Dim newBeam As Tek.Beam
        Dim contoursCount As Integer = i_pbeam.Contour.ContourPoints.Count
        Dim contourPCounts As New List(Of Tekla.Structures.Geometry3d.Point)
        For Each pt As Tekla.Structures.Geometry3d.Point In i_pbeam.Contour.ContourPoints
            contourPCounts.Add(pt)
        Next
        For ix As Integer = 0 To contoursCount - 2
            newBeam = New Beam
            newBeam.Profile.ProfileString = i_pbeam.Profile.ProfileString
            Dim startp As Tekla.Structures.Geometry3d.Point = contourPCounts(ix)
            Dim endP As Tekla.Structures.Geometry3d.Point = contourPCounts(ix + 1)
            newBeam.StartPoint = startp
            newBeam.EndPoint = endP
            newBeam.Position = i_pbeam.Position
            newBeam.Name = $"{i_pbeam.Name}-{ix + 1}"
            newBeam.Material = i_pbeam.Material
            newBeam.CastUnitType = i_pbeam.CastUnitType
            newBeam.PartNumber = i_pbeam.PartNumber
            newBeam.StartPoint = startp
            newBeam.EndPoint = endP
            result.Add(newBeam)
        Next
        Return result.ToArray
    End Function
    ''' <summary>
    ''' FRONT, TOP, BACK and BELOW map to 0, 90, 180 and 270 plus RotationOffset, and then 90 is
    ''' taken off. For example, TOP with an offset of 15 gives 15, and FRONT with an offset of 0
    ''' gives −90. Any other rotation value skips the offset and returns −90. The result is not
    ''' wrapped into 0–360.
    ''' </summary>
    Public Shared Function Get_CSI_angle(ByVal ang As Tek.Position) As Double
        Dim result As Double = 0
        Select Case ang.Rotation
            Case Tek.Position.RotationEnum.FRONT
                result = 0 + ang.RotationOffset
            Case Tek.Position.RotationEnum.TOP
                result = 90 + ang.RotationOffset
            Case Tek.Position.RotationEnum.BACK
                result = 180 + ang.RotationOffset
            Case Tek.Position.RotationEnum.BELOW
                result = 270 + ang.RotationOffset
        End Select
        Return result - 90.0
    End Function
    ''' <summary>
    ''' Plane picks the column (LEFT 1, MIDDLE 2, RIGHT 3) and depth adds a row offset (FRONT 0,
    ''' MIDDLE 3, BEHIND 6). For example, RIGHT with MIDDLE gives 6. Any combination not listed
    ''' keeps the value −1.
    ''' </summary>
    Public Shared Function Get_CSI_InsertionPoint(ByVal ang As Tek.Position) As Integer
        Dim result As Integer = -1
        Select Case ang.Plane
            Case Tek.Position.PlaneEnum.LEFT
                Select Case ang.Depth
                    Case Tek.Position.DepthEnum.FRONT
                        result = 1
                    Case Tek.Position.DepthEnum.MIDDLE
                        result = 4
                    Case Tek.Position.DepthEnum.BEHIND
                        result = 7
                End Select
            Case Tek.Position.PlaneEnum.MIDDLE
                Select Case ang.Depth
                    Case Tek.Position.DepthEnum.FRONT
                        result = 2
                    Case Tek.Position.DepthEnum.MIDDLE
                        result = 5
                    Case Tek.Position.DepthEnum.BEHIND
                        result = 8
                End Select
            Case Tek.Position.PlaneEnum.RIGHT
                Select Case ang.Depth
                    Case Tek.Position.DepthEnum.FRONT
                        result = 3
                    Case Tek.Position.DepthEnum.MIDDLE
                        result = 6
                    Case Tek.Position.DepthEnum.BEHIND
                        result = 9
                End Select
        End Select
        Return result
    End Function
#Region "For transformation between Bimlink-Point and Tekla-Point"
    ''' <summary>
    ''' Transforma de BIMLINK a TEKLA
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    Public Shared Function To3dPoint(ByVal info As BIMLINK.InfoSTRU.Info_Point, Optional factor As Double = 10.0) As Tekla.Structures.Geometry3d.Point
        ' Each coordinate is multiplied by factor. The default of 10 reverses the default 0.1 of
        ' ToInfoPoint; for example, 25.4 becomes 254.
        Dim pt As New Tekla.Structures.Geometry3d.Point()
        pt.X = info.X * factor
        pt.Y = info.Y * factor
        pt.Z = info.Z * factor
        Return pt
    End Function
    ''' <summary>
    ''' Transforma de TEKLA a BIMLINK
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    Public Shared Function ToInfoPoint(ByVal info As Tekla.Structures.Geometry3d.Point, Optional factor As Double = 0.1) As BIMLINK.InfoSTRU.Info_Point
        ' With the default factor, a Tekla X of 1500 becomes 150.
        Dim infoPt As New BIMLINK.InfoSTRU.Info_Point
        infoPt.X = info.X * factor
        infoPt.Y = info.Y * factor
        infoPt.Z = info.Z * factor
        Return infoPt
    End Function

    ''' <summary>
    ''' Transforma de TEKLA a BIMLINK especificando factor de conversion dx,dy,dz
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    Public Shared Function ToInfoPoint_dxdydz(ByVal info As Tekla.Structures.Geometry3d.Point, ByVal dx As Double, ByVal dy As Double, ByVal dz As Double, Optional factor As Double = 0.1) As BIMLINK.InfoSTRU.Info_Point
        ' Scaling is applied before the offset, so dx, dy and dz are in the scaled units; for
        ' example, X = 1500 with dx = 5 gives 155.
        Dim infoPt As New BIMLINK.InfoSTRU.Info_Point
        infoPt.X = (info.X * factor) + dx
        infoPt.Y = (info.Y * factor) + dy
        infoPt.Z = (info.Z * factor) + dz
        Return infoPt
    End Function
#End Region
End Class
