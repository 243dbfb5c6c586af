' Holds a wall panel given by four corner points and derives Tekla values from it. P1 to P4 are
' the real storage, and Points only gathers or spreads them. StartPoint and EndPoint take the wall
' line from P1 to P2. The profile strings join Wall_H and the section thickness as "H*t".
' translate_teklaProfile_toMilezaProfile splits such a string back into scaled numbers.
Imports MitaRio
Imports BIMLINKvY.BIMLINK.InfoSTRU

Namespace BIMLINK.InfoSTRU

    Public Structure Info_AreaWalls
        Public Property Name As String
        Public Property Numberofpoints As Integer
        Public Property SectionProperty As Info_PropArea
        Public Property Section As String
        Public Property listPoints As List(Of Info_Point)
        ''' <summary>
        ''' The getter builds a new four-element array on each read, so writing into that array does
        ''' not change P1 to P4.
        ''' </summary>
        Public Property Points() As Info_Point()
            Get
                Dim pp As New List(Of Info_Point)
                pp.Add(P1)
                pp.Add(P2)
                pp.Add(P3)
                pp.Add(P4)

                Return pp.ToArray
            End Get
            Set(value As Info_Point())

                ' The setter needs at least four elements; a shorter array throws
                ' IndexOutOfRangeException, and extra elements are ignored.
                P1 = value(0)
                P2 = value(1)
                P3 = value(2)
                P4 = value(3)
            End Set
        End Property
        Public Property Label As String
        Public Property Story As String

        Public Property GUID As String

        Public Property TEKLAGUID As String
        Public Property P1 As Info_Point
        Public Property P2 As Info_Point
        Public Property P3 As Info_Point
        Public Property P4 As Info_Point


        Public Property Matprop As String

        Public Function GetMax_Z() As Double
            Dim sol As Double = 0.0

            ' Takes the larger Z gap measured from P2. For example, P1.Z 0, P2.Z 0 and P3.Z 3 give
            ' 3. P4 is not considered.
            Dim max_z As Double = Math.Max(Math.Abs(P1.Z - P2.Z), Math.Abs(P3.Z - P2.Z))

            sol = max_z

            Return sol
        End Function

        Public ReadOnly Property CastUnitType As Tekla.Structures.Model.Part.CastUnitTypeEnum
            Get
                ' Every wall reports cast-in-place, whatever its data holds.
                Return Tekla.Structures.Model.Part.CastUnitTypeEnum.CAST_IN_PLACE
            End Get
        End Property

        Public ReadOnly Property StartPoint As Tekla.Structures.Geometry3d.Point
            Get
                Return New Tekla.Structures.Geometry3d.Point(P1.X, P1.Y, P1.Z)
            End Get
        End Property

        Public ReadOnly Property EndPoint As Tekla.Structures.Geometry3d.Point
            Get
                Return New Tekla.Structures.Geometry3d.Point(P2.X, P2.Y, P2.Z)
            End Get
        End Property

        Public Property Wall_H As Double
        Public Property Wall_tw As Double

        Public ReadOnly Property Material As Tekla.Structures.Model.Material
            Get
                ' The material string comes from SectionProperty.matprop, not from this
                ' structure's Matprop property.
                Return New Tekla.Structures.Model.Material() With {.MaterialString = SectionProperty.matprop}
            End Get
        End Property

        Public ReadOnly Property ProfileStringForTekla As String
            Get
                ' Abs drops the sign of the height, so a Wall_H of -3 prints as 3.00.
                Return String.Format("{0:0.00}*{1:0.00}", Math.Abs(Me.Wall_H), Me.SectionProperty.thickness)

            End Get
        End Property


        Public ReadOnly Property ProfileStringHELIX_STEP As String
            Get
                ' The height is doubled without Abs, so a Wall_H of 1.5 gives 3.00 and a Wall_H of
                ' -1.5 gives -3.00.
                Return String.Format("{0:0.00}*{1:0.00}", Me.Wall_H * 2, Me.SectionProperty.thickness)

            End Get
        End Property

        Public Function translate_teklaProfile_toMilezaProfile(profile As String, Optional ByVal FACTOR As Double = 1) As SInfo_Profile
            Dim sol As New SInfo_Profile

            sol.ProfileFromTekla = profile

            Dim split As String = profile
            ' Expects "H*T". A string without '*' makes s(1) throw, and CDbl parses using the
            ' current culture.
            Dim s() As String = System.Text.RegularExpressions.Regex.Split(split, "\*")

            ' FACTOR scales only H, not Tw. For example, "300*20" with FACTOR 1 gives H 30 and Tw
            ' 2.
            sol.H = CDbl(s(0)) * 0.1 * FACTOR
            sol.Tw = CDbl(s(1)) * 0.1

            Return sol
        End Function


        Public Property P_i() As String()
        Public Property X() As Double()
        Public Property Y() As Double()
        Public Property Z() As Double()

    End Structure


End Namespace
