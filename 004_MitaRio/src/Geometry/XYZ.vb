' Gives the axes X, Y and Z the integer values 0, 1 and 2.
Namespace Geometry
    Public Enum XYZ As Integer
        X = 0
        Y = 1
        Z = 2
    End Enum
End Namespace
