' Prepares a Tekla model component numbered 30000070 and writes its bar and cover attributes.
' sInfoComponent70 wraps a Component. Its constructor sets the number and loads the "standard"
' attribute file. Callers then fill the public properties, and SetAttributes collects string,
' integer and double values from three builder functions and writes each one to the component
' under its enum name. Four helpers each return three corner points of a solid's bounding box that
' lie on one face of that box.
Imports Tekla.Structures.Model
Imports Tekla.Structures
Imports Tekla
Imports Tekla.Structures.Geometry3d

Namespace BIMLINK.TEKLACOMPONENTS
''' <summary>
''' Concrete subclass of the base class; its required Set_AttributeValues hook does nothing, and its
''' properties only hold values.
''' </summary>
Public Class cTeklaComponent70
    Inherits cTeklaComponentBase

    Public Overrides Sub Set_AttributeValues(ByRef info As Component)


    End Sub

    Public Property cc_end As Double
    Public Property cc_start As Double
    Public Property cc_side As Double
    Public Property cc_bottom As Double
    Public Property bar1_startno As Integer
    Public Property bar1_pos As String
    Public Property bar1_class As Integer
    Public Property bar1_name As String
    Public Property bar1_grade As String
    Public Property bar1_size As String
    Public Property bar1_no As Integer
    Public Property FileAtt As String

End Class

Public Structure sInfoComponent70
    Private _mycomp As Component

    ''' <summary>
    ''' Number is assigned before LoadAttributesFromFile so the "standard" file is read for that
    ''' component number. The caller's component object is changed in place, since only its
    ''' reference is stored.
    ''' </summary>
    Sub New(component As Component)
        _mycomp = component
        _mycomp.Number = 30000070
        _mycomp.LoadAttributesFromFile("standard")
    End Sub

    Public ReadOnly Property MyComponent70 As Component
        Get
            Return _mycomp
        End Get
    End Property

    ''' <summary>
    ''' Picks three points on the face Y = MinimumPoint.Y: P1 to P2 runs along X at maximum Z, and
    ''' P1 to P3 drops to minimum Z. For min (0,0,0) and max (1000,200,300) this gives (0,0,300),
    ''' (1000,0,300) and (0,0,0). Any exception is swallowed, and pts is returned with whatever
    ''' points had been set.
    ''' </summary>
    Function getPoints_Bottom(solidbeam As Solid) As sTeklaPoints
        Dim pts As New sTeklaPoints

        Try
            Dim p1 As New Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MaximumPoint.Z)
            Dim p2 As New Point(solidbeam.MaximumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MaximumPoint.Z)
            Dim p3 As New Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MinimumPoint.Z)

            pts.P1 = p1
            pts.P2 = p2
            pts.P3 = p3
        Catch ex As Exception

        End Try

        Return pts

    End Function
    ''' <summary>
    ''' Same pattern as getPoints_Bottom, but on the face Y = MaximumPoint.Y.
    ''' </summary>
    Function getPoints_Top(solidbeam As Solid) As sTeklaPoints
        Dim pts As New sTeklaPoints

        Try
            Dim p1 As New Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MaximumPoint.Z)
            Dim p2 As New Point(solidbeam.MaximumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MaximumPoint.Z)
            Dim p3 As New Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MinimumPoint.Z)

            pts.P1 = p1
            pts.P2 = p2
            pts.P3 = p3
        Catch ex As Exception

        End Try

        Return pts

    End Function
    ''' <summary>
    ''' Picks points on the face Z = MaximumPoint.Z: P1 to P2 runs along X, and P1 to P3 runs along
    ''' Y at minimum X.
    ''' </summary>
    Function getPoints_Right(solidbeam As Solid) As sTeklaPoints
        Dim pts As New sTeklaPoints

        Try
            Dim p1 As New Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MaximumPoint.Z)
            Dim p2 As New Point(solidbeam.MaximumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MaximumPoint.Z)
            Dim p3 As New Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MaximumPoint.Z)

            pts.P1 = p1
            pts.P2 = p2
            pts.P3 = p3
        Catch ex As Exception

        End Try

        Return pts

    End Function
    ''' <summary>
    ''' Mirror of getPoints_Right on the face Z = MinimumPoint.Z.
    ''' </summary>
    Function getPoints_Left(solidbeam As Solid) As sTeklaPoints
        Dim pts As New sTeklaPoints

        Try
            Dim p1 As New Point(solidbeam.MinimumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MinimumPoint.Z)
            Dim p2 As New Point(solidbeam.MaximumPoint.X, solidbeam.MinimumPoint.Y, solidbeam.MinimumPoint.Z)
            Dim p3 As New Point(solidbeam.MinimumPoint.X, solidbeam.MaximumPoint.Y, solidbeam.MinimumPoint.Z)

            pts.P1 = p1
            pts.P2 = p2
            pts.P3 = p3
        Catch ex As Exception

        End Try

        Return pts

    End Function

    ''' <summary>
    ''' Requires the constructor to have set _mycomp, because a default-initialised structure holds
    ''' Nothing there. Each SortedDictionary is walked in enum order, and the enum member's name
    ''' becomes the attribute name, so those names must match the component's attribute keys.
    ''' </summary>
    Sub SetAttributes()
        Dim DIC1 As SortedDictionary(Of m30000070, String) = Get_Listof_Attributes_string()
        Dim DIC2 As SortedDictionary(Of m30000070, Integer) = Get_Listof_Attributes_integer()
        Dim DIC3 As SortedDictionary(Of m30000070, Double) = Get_Listof_Attributes_double()

        For Each keyval As m30000070 In DIC1.Keys
            _mycomp.SetAttribute(keyval.ToString, DIC1(keyval))
        Next
        For Each keyval As m30000070 In DIC2.Keys
            _mycomp.SetAttribute(keyval.ToString, DIC2(keyval))
        Next
        For Each keyval As m30000070 In DIC3.Keys
            _mycomp.SetAttribute(keyval.ToString, DIC3(keyval))
        Next
    End Sub
    Function Get_Listof_Attributes_string() As SortedDictionary(Of m30000070, String)
        Dim nuevodic As New SortedDictionary(Of m30000070, String)

        ' Position, name and grade are fixed literals; only bar1_size comes from its property.
        nuevodic.Add(m30000070.bar1_pos, "TN")
        nuevodic.Add(m30000070.bar1_name, "RebLong_BEAMS")
        nuevodic.Add(m30000070.bar1_grade, "B500")
        nuevodic.Add(m30000070.bar1_size, bar1_size)

        Return nuevodic
    End Function
    Function Get_Listof_Attributes_integer() As SortedDictionary(Of m30000070, Integer)
        Dim nuevodic As New SortedDictionary(Of m30000070, Integer)

        ' The start number is always written as 1, while class and count come from the properties.
        ' Each key is added only once, since Add throws on a duplicate key.
        nuevodic.Add(m30000070.bar1_startno, 1)
        nuevodic.Add(m30000070.bar1_class, bar1_class)
        nuevodic.Add(m30000070.bar1_no, bar1_no)

        Return nuevodic
    End Function
    Function Get_Listof_Attributes_double() As SortedDictionary(Of m30000070, Double)
        Dim nuevodic As New SortedDictionary(Of m30000070, Double)

        nuevodic.Add(m30000070.cc_end, cc_end)
        nuevodic.Add(m30000070.cc_start, cc_start)
        nuevodic.Add(m30000070.cc_side, cc_side)
        nuevodic.Add(m30000070.cc_bottom, cc_bottom)

        Return nuevodic
    End Function

    ''' <summary>
    ''' Values read by the builder functions. The Number property here is separate from the wrapped
    ''' component's own Number.
    ''' </summary>
    Public Property cc_end As Double
    Public Property cc_start As Double
    Public Property cc_side As Double
    Public Property cc_bottom As Double
    Public Property bar1_startno As Integer
    Public Property bar1_pos As String
    Public Property bar1_class As Integer
    Public Property bar1_name As String
    Public Property bar1_grade As String
    Public Property bar1_size As String
    Public Property bar1_no As Integer
    Public Property Number As Integer
    Public Property FileAtt As String
End Structure

End Namespace
