' Provides a shared base, derived from CBimLink, for links to the CSi APIs. Overloaded PropFrame
' accessors return the frame-property interface from whichever of the four cSapModel types a
' caller holds. Counters and a string-to-string label map hold per-model state, and
' GetDesignOrientation classifies a frame member from its two end points.
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports CSiAPIv1
Imports SAP2000v1
Imports ETABSv1
Imports CSiBridge1
Namespace BMLINK
    Public MustInherit Class BimLinkCSI
        Inherits CBimLink
        Protected Sub New()

        End Sub

        ''' <summary>
        ''' There is one overload per CSi API namespace, so derived code can call PropFrame(model)
        ''' without branching on the product; the compiler picks the overload from the model's
        ''' static type.
        ''' </summary>
        Protected Function PropFrame(mymodel As CSiAPIv1.cSapModel) As CSiAPIv1.cPropFrame
            Return mymodel.PropFrame
        End Function

        Protected Function PropFrame(mymodel As SAP2000v1.cSapModel) As SAP2000v1.cPropFrame
            Return mymodel.PropFrame
        End Function

        Protected Function PropFrame(mymodel As ETABSv1.cSapModel) As ETABSv1.cPropFrame
            Return mymodel.PropFrame
        End Function
        Protected Function PropFrame(mymodel As CSiBridge1.cSapModel) As CSiBridge1.cPropFrame
            Return mymodel.PropFrame
        End Function

        Public Property NBase_Grids As Integer
        Public Property NBase_Story As Integer
        Public Property NBase_Materials As Integer
        Public Property NBase_Frames As Integer
        Public Property NBase_Shells As Integer
        '
        Public Property NBase_Frames_Cols As Integer
        Public Property NBase_Frames_Beams As Integer
        Public Property NBase_Frames_Braces As Integer
        '
        Public Property NBase_Shells_Slabs As Integer
        Public Property NBase_Shells_Walls As Integer
        Public Property NBase_Shells_Openings As Integer

        Public Property KeyCODES_LABEL As New SortedDictionary(Of String, String)

        ''' <summary>
        ''' Checks the vertical difference first and the plan offset second, each against the same
        ''' tolerance of 1.0 in the points' coordinate units. It always returns 0, so the answer is
        ''' only in FrameDesignOrient. Example: (0,0,0)-(5,0,0.5) has |dZ| 0.5, so it is a Beam;
        ''' (0,0,0)-(0.3,0.4,3) has plan sum 0.7, so it is a Column; (0,0,0)-(4,0,3) is a Brace.
        ''' </summary>
        Public Function GetDesignOrientation(ByRef FrameDesignOrient As eBIM_FrameDesignOrientation, ByVal P1 As Info_Point, ByVal P2 As Info_Point) As Integer
            Const Angular_Tolerance As Double = 1.0
            If P1.Z - P2.Z = 0.0 Then
                FrameDesignOrient = eBIM_FrameDesignOrientation.Beam
                Return 0

            ElseIf Math.Abs(P1.Z - P2.Z) < Angular_Tolerance Then
                FrameDesignOrient = eBIM_FrameDesignOrientation.Beam
                Return 0
            End If


            ' Plan offset is |dX| plus |dY|, not a true distance. Because Z was tested first, a
            ' short member such as (0,0,0)-(0.2,0,0.5) is a Beam even though it is also nearly
            ' vertical.
            If Math.Abs(P1.X - P2.X) + Math.Abs(P1.Y - P2.Y) = 0.0 Then
                FrameDesignOrient = eBIM_FrameDesignOrientation.Column
                Return 0

            ElseIf Math.Abs(P1.X - P2.X) + Math.Abs(P1.Y - P2.Y) < Angular_Tolerance Then
                FrameDesignOrient = eBIM_FrameDesignOrientation.Column
                Return 0
            End If

            FrameDesignOrient = eBIM_FrameDesignOrientation.Brace
            Return 0


        End Function

    End Class
End Namespace
