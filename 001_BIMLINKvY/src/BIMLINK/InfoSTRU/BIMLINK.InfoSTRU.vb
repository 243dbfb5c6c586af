Namespace BIMLINK.InfoSTRU
''' <summary>
''' Holds one deck or slab definition read from or written to ETABS: the deck type and shell type as
''' ETABS enums, material and thickness, rib geometry, and shear stud data.
''' </summary>
Public Structure Info_Deck
    Public Property Name As String
    Public Property DeckType As ETABSv1.eDeckType
    Public Property Matprop As String
    Public Property Thickness As Double
    Public Property Color As Integer
    Public Property Notes As String
    Public Property GUID As String
    Public Property Eshelltype17 As ETABSv1.eShellType
    Public Property SlabDepth As Double
    Public Property RibDepth As Double
    Public Property RibWidthTop As Double
    Public Property RibWidthBot As Double
    Public Property RibSpacing As Double
    Public Property ShearThickness As Double
    Public Property UnitWeight As Double
    Public Property ShearStudDia As Double
    Public Property ShearStudHt As Double
    Public Property ShearStudFu As Double
End Structure


''' <summary>
''' Describes one frame member for moving between ETABS and Tekla. Because this is a structure,
''' every assignment copies it, but array properties such as Points and Modifiers still refer to the
''' same array after a copy.
''' </summary>
Public Structure Info_FrameObject
    Property Name As String
    Property PropFrame As String
    Property PropFrame_Material As String
    Property PropFrame_Profile As String
    Property MaterialName As String
    Property P1_name As String
    Property P1_X As Double
    Property P1_Y As Double
    Property P1_Z As Double
    Property P2_name As String
    Property P2_X As Double
    Property P2_Y As Double
    Property P2_Z As Double
    Property Angle As Double
    Property Offset1X As Double
    Property Offset2X As Double
    Property Offset1Y As Double
    Property Offset2Y As Double
    Property Offset1Z As Double
    Property Offset2Z As Double
    Property CardinalPoint As Integer
    Property Points As Info_Point()
    Property Story As String
    Property Label As String
    Property GUID As String
    Property TeklaGUID As String
    Property aGuidSys As Guid
    ''' <summary>
    ''' Replaces the nested rigidity, insertion point, local axes, end point and section property
    ''' values with fresh default instances. Because Me is a structure, calling this on a temporary
    ''' copy, such as one returned by a property or a list indexer, leaves the stored value
    ''' unchanged.
    ''' </summary>
    Sub AAstartStructures()

        Me.Rigidity = New Info_FrameRigidity
        Me.RigidityEndLengthOffset = New Info_FrameRigidity
        Me.InsertionPoint = New Info_FrameInsertionPoint
        Me.LocalAxes = New Info_FrameLocalAxes
        Me.P1_ = New Info_Point
        Me.P2_ = New Info_Point
        Me.SectionProperty = New Info_PropFrame

    End Sub
    Property DesignOrientation_ETABS As ETABSv1.eFrameDesignOrientation
    Property DesignProcedure_ETABS As Integer
    Property Rigidity As Info_FrameRigidity
    Property RigidityEndLengthOffset As Info_FrameRigidity
    Property InsertionPoint As Info_FrameInsertionPoint
    Property LocalAxes As Info_FrameLocalAxes
    Property Modifiers As Double()
    ''' <summary>
    ''' StartPoint reads and writes this point; it does not read or update the separate P1_X, P1_Y
    ''' and P1_Z values.
    ''' </summary>
    Property P1_ As Info_Point
    Property P2_ As Info_Point
    Property SectionProperty As Info_PropFrame
    Property Sauto As String


    ''' <summary>
    ''' Public field rather than a property, so callers can pass it ByRef to API calls that return
    ''' an integer status.
    ''' </summary>
    Public mycallresult_int As Integer
    'TEKLA
    ReadOnly Property CastUnitType As Tekla.Structures.Model.Part.CastUnitTypeEnum
        Get
            ' Ignores all other data and returns cast-in-place for every frame.
            Return Tekla.Structures.Model.Part.CastUnitTypeEnum.CAST_IN_PLACE
        End Get
    End Property
    Property StartPoint As Tekla.Structures.Geometry3d.Point
        Get
            Return New Tekla.Structures.Geometry3d.Point(Me.P1_.X, Me.P1_.Y, Me.P1_.Z)
        End Get
        Set(value As Tekla.Structures.Geometry3d.Point)
            ' Builds a new point from only X, Y and Z, so other members of the previous P1_ are
            ' not carried over.
            Me.P1_ = New Info_Point With {.X = value.X, .Y = value.Y, .Z = value.Z}
        End Set
    End Property
    Property EndPoint As Tekla.Structures.Geometry3d.Point
        Get
            Return New Tekla.Structures.Geometry3d.Point(Me.P2_.X, Me.P2_.Y, Me.P2_.Z)
        End Get
        Set(value As Tekla.Structures.Geometry3d.Point)
            ' Same as StartPoint, for the second end.
            Me.P2_ = New Info_Point With {.X = value.X, .Y = value.Y, .Z = value.Z}
        End Set
    End Property

End Structure
Public Structure Info_FrameLocalAxes
    Property Name As String
    Property Angle As Double
    Property Advanced As Boolean
End Structure
Public Structure Info_FrameRigidity
    Property Name As String
    Property L1 As Double
    Property L2 As Double
    Property Rz As Double
    Property AutoOffset As Boolean
End Structure
Public Structure Info_FrameInsertionPoint
    Property Name As String
    Property Mirror2 As Boolean
    Property StiffTransform As Boolean
    Property CSys As String
    ''' <summary>
    ''' Arrays are shared by reference when this structure is copied, so writing an element through
    ''' one copy also changes it in the others.
    ''' </summary>
    Property Off_1 As Double()
    Property Off_2 As Double()
    Property CardPointDBL As Integer
End Structure

End Namespace
