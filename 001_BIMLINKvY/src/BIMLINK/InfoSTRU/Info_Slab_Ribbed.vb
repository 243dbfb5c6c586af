' Plain data for a ribbed slab section: its name, depths, top and bottom stem widths, rib spacing,
' and an integer for rib direction.
Namespace BIMLINK.InfoSTRU

    Public Structure Info_Slab_Ribbed
        Public Property Name As String
        Public Property OverallDepth As Double
        Public Property SlabThickness As Double
        Public Property StemWidthTop As Double
        Public Property StemWidthBot As Double
        Public Property RibSpacing As Double
        Public Property RibsParallelTo As Integer

    End Structure

End Namespace
