' Holds reinforcement and material data for concrete columns and beams as plain value-type records
' with no behaviour. Each record also carries frame-property-type and material-type fields, typed
' with the enums of the ETABSv1, SAP2000v1 and CSiBridge1 APIs. Being structures, they are copied
' on assignment, so changing a property on a copy read from a collection or property leaves the
' stored record unchanged.
Option Explicit On

Namespace BIMLINK.InfoSTRU
''' <summary>
''' Información de columna de concreto
''' </summary>
Public Structure Info_RebarColumn
    Public Property Name As String
    '
    Public Property MatPropLong As String
    Public Property MatPropConfine As String
    Public Property Pattern As Integer
    Public Property ConfineType As Integer
    Public Property Cover As Double
    Public Property NumberCBars As Integer
    Public Property NumberR3Bars As Integer
    Public Property NumberR2Bars As Integer
    Public Property RebarSize As String
    Public Property TieSize As String
    Public Property TieSpacingLongit As Double
    Public Property Number2DirTieBars As Integer
    Public Property Number3DirTieBars As Integer
    Public Property ToBeDesigned As Boolean
    '
    Public Property LongitCornerRebarSize As String
    Public Property LongitRebarArea As Double
    Public Property LongitCornerRebarArea As Double
    '
    Public Property eframePropType17 As ETABSv1.eFramePropType
    Public Property eframePropType01 As ETABSv1.eFramePropType
    Public Property eframePropType20 As SAP2000v1.eFramePropType
    Public Property eframePropType23 As CSiBridge1.eFramePropType
    '
    Public Property matTypeFrame17 As ETABSv1.eMatType
    Public Property matTypeFrame01 As ETABSv1.eMatType
    Public Property matTypeFrame20 As SAP2000v1.eMatType
    Public Property matTypeFrame23 As CSiBridge1.eMatType
    '
    Public Property matnameframe As String
End Structure
''' <summary>
''' Información de viga de concreto
''' </summary>
Public Structure Info_RebarBeam
    Public Property Name As String
    '
    Public Property MatPropLong As String
    Public Property MatPropConfine As String
    ''' <summary>
    ''' Bottom and top covers are Integer here, while the column's Cover is Double, so only whole
    ''' values are held.
    ''' </summary>
    Public Property CoverBot As Integer
    Public Property CoverTop As Integer
    ''' <summary>
    ''' The four corner areas are independent values with no totals derived from them.
    ''' </summary>
    Public Property TopLeftArea As Double
    Public Property TopRightArea As Double
    Public Property BotLeftArea As Double
    Public Property BotRightArea As Double
    '
    Public Property eframePropType17 As ETABSv1.eFramePropType
    Public Property eframePropType01 As ETABSv1.eFramePropType
    Public Property eframePropType20 As SAP2000v1.eFramePropType
    Public Property eframePropType23 As CSiBridge1.eFramePropType
    '
    Public Property matTypeFrame17 As ETABSv1.eMatType
    Public Property matTypeFrame01 As ETABSv1.eMatType
    Public Property matTypeFrame20 As SAP2000v1.eMatType
    Public Property matTypeFrame23 As CSiBridge1.eMatType
    '
    Public Property matnameframe As String
    Public Property TypeRebar As Integer

End Structure

End Namespace
