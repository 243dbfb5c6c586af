' Holds the section fields that every profile shares: name, material, file name, notes, GUID and
' color, plus the T3 and T2 dimensions that the CSI section calls fill.
Namespace BIMLINK.PropFrames

    Public MustInherit Class CDynamicNamesPropFrame_Base
        Inherits CDynamicNames

        Public Property ProfileName As String
        Public Property ProfileMat As String
        Public Property FileName As String
        Public Property Notes As String
        Public Property GUID As String
        Public Property Color As Integer

        Public Property T3 As Double
        Public Property T2 As Double
    End Class
End Namespace
