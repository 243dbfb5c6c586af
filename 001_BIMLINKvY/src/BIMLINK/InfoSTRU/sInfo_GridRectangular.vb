' Holds a rectangular grid (origin, rotation and, per axis, line IDs, ordinates, visibility and
' bubble locations) and converts it between two text forms. The ToTekla functions write stored
' absolute X and Y ordinates as the first ordinate followed by successive spacings, write Z as
' absolute values, and join line IDs into space-separated labels. The ToCSI functions go the other
' way, turning spacing strings into running-sum absolute ordinates. The per-axis arrays are filled
' in parallel, and the NumXLines and NumYLines counts must not exceed the ordinate arrays the
' coordinate functions index.
Imports System.Text

Namespace BIMLINK.InfoSTRU
#Region "GridRectangular"


    Public Structure sInfo_GridRectangular
        Public Property Name As String
        Public Property Xo As Double
        Public Property Yo As Double
        Public Property Zo As Double
        Public Property RZ As Double
        Public Property GridSysType As String

        ''' <summary>
        ''' Bounds the loop in ToTekla_X_coord, so a value larger than OrdinateX's length makes that
        ''' function index past the array.
        ''' </summary>
        Public Property NumXLines As Integer
        Public Property GridLineIDX As String()
        Public Property OrdinateX As Double()
        Public Property OrdinateXX As String()
        Public Property VisibleX As Boolean()
        Public Property BubbleLocX As String()


        Public Property NumYLines As Integer
        Public Property GridLineIDY As String()
        Public Property OrdinateY As Double()
        Public Property OrdinateYY As String()
        Public Property VisibleY As Boolean()
        Public Property BubbleLocY As String()


        Public Property NumZLines As Integer
        Public Property GridLineIDZ As String()
        Public Property OrdinateZ As Double()
        Public Property OrdinateZZ As String()
        Public Property VisibleZ As Boolean()
        Public Property BubbleLocZ As String()

        '*******************************************************************************

        Public Function ToTEKLA_STRING_NAMES(NAMES() As String) As String
            ' Each item gets a leading space and Substring(1) strips the first one, so the result
            ' is single-space separated; an empty array makes Substring(1) throw.
            Dim MyNames As New StringBuilder
            For Each item As String In NAMES
                MyNames.AppendFormat(" {0}", item)
            Next
            Return MyNames.ToString.Substring(1)

        End Function

        Public Function ToTEKLA_STRING_COORD(COORDINATE() As Double) As String
            ' The first value stays absolute and the rest become differences, all with two
            ' decimals: {0, 5, 12} gives "0.00 5.00 7.00".
            Dim final As String = String.Format("{0:0.00}", COORDINATE(0))

            For i As Integer = 0 To COORDINATE.Count - 2 Step 1
                final = String.Format("{0} {1:0.00}", final, COORDINATE(i + 1) - COORDINATE(i))
            Next


            Return final

        End Function

        '-------------------------------------------------

        Public Function ToTekla_X_Labels() As String
            Dim MyNames As New StringBuilder
            For Each item As String In GridLineIDX
                MyNames.AppendFormat(" {0}", item)
            Next

            Return MyNames.ToString.Substring(1)
        End Function


        Public Function ToTekla_X_coord() As String

            Dim lista As New List(Of Double)
            Dim Coordinate_String As String = String.Empty
            ' The first ordinate uses default formatting while spacings use one decimal, so
            ' OrdinateX {0, 6, 12.5} with NumXLines 3 gives "0 6.0 6.5"; String.Format follows the
            ' current culture's decimal separator.
            Coordinate_String = OrdinateX(0).ToString

            For I As Integer = 0 To NumXLines - 2 Step 1

                Dim Delta As Double = OrdinateX(I + 1) - OrdinateX(I)
                lista.Add(Delta)

            Next
            For Each Item As Double In lista
                Coordinate_String = String.Format("{0} {1:0.0}", Coordinate_String, Item)

            Next

            Return Coordinate_String

        End Function

        Public Function ToTekla_Y_Labels() As String
            Dim MyNames As New StringBuilder
            For Each item As String In GridLineIDY
                MyNames.AppendFormat(" {0}", item)
            Next

            Return MyNames.ToString.Substring(1)
        End Function
        Public Function ToTekla_Y_coord() As String

            Dim lista As New List(Of Double)
            Dim Coordinate_String As String = String.Empty
            ' Same pattern as the X version, bounded by NumYLines instead of the array length.
            Coordinate_String = OrdinateY(0).ToString

            For I As Integer = 0 To NumYLines - 2 Step 1

                Dim Delta As Double = OrdinateY(I + 1) - OrdinateY(I)
                lista.Add(Delta)

            Next
            For Each Item As Double In lista
                Coordinate_String = String.Format("{0} {1:0.0}", Coordinate_String, Item)

            Next

            Return Coordinate_String

        End Function

        Public Function ToTekla_Z_Labels() As String
            Dim MyNames As New StringBuilder
            For Each item As String In GridLineIDZ
                MyNames.AppendFormat(" {0}", item)
            Next

            Return MyNames.ToString.Substring(1)

        End Function


        Public Function ToTekla_Z_coord() As String
            ' Z es absoluta
            Dim lista As New List(Of Double)
            ' Starts empty and each value is added after a space, so unlike the X and Y strings
            ' the result begins with a space: {0, 3.5} gives " 0 3.5".
            Dim Coordinate_String As String = String.Empty

            For Each item As Double In OrdinateZ
                lista.Add(item)
            Next
            For Each item As Double In lista
                Coordinate_String = String.Format("{0} {1}", Coordinate_String, item)
            Next
            Return Coordinate_String
        End Function

        '********************************
        Public Function ToCSI_Ordinate2(ByVal list_test As List(Of String)) As Double()

            'list_test = [ "5*4", "5*3", "5*6",etc]
            'devuelve lista ordenada de double e absolutas

            Dim newlist_Ordinate As New List(Of Double)
            Dim newlist_Interje As New List(Of Double)

            ' An entry of the form "count*spacing" expands into count copies of the spacing, and
            ' any other entry is one spacing; a count of zero or less adds nothing.
            For Each Item As String In list_test

                If Item.Contains("*").Equals(True) Then

                    Dim NumberInt As Integer = -1
                    Dim Value As Double = 0.0
                    Dim Arr(-1) As String
                    Arr = Item.Split("*"c)
                    NumberInt = CType(Arr(0), Integer)
                    Value = CType(Arr(1), Double)

                    For i As Integer = 0 To NumberInt - 1 Step 1
                        newlist_Interje.Add(Value)
                    Next

                Else

                    newlist_Interje.Add(CType(Item, Double))

                End If

            Next

            ' The first expanded spacing is the starting ordinate and each later one is added to
            ' the running total: ["0","2*4","3"] expands to 0,4,4,3 and returns 0,4,8,11. Empty
            ' input fails at index 0.
            newlist_Ordinate.Add(newlist_Interje(0))

            Dim AbsOrdinate As Double = CType(newlist_Interje(0), Double)

            For I As Integer = 1 To newlist_Interje.Count - 1 Step 1

                AbsOrdinate = AbsOrdinate + CType(newlist_Interje(I), Double)
                newlist_Ordinate.Add(AbsOrdinate)

            Next

            Return newlist_Ordinate.ToArray

        End Function


        Public Function ToCSI_Ordinate(ByVal list_test() As String) As Double()

            'list_test = [ "5", "2", "8","..."]

            'devuelve lista ordenada de double e absolutas
            Dim newlist_Ordinate As New List(Of Double)


            ' Same running sum without the repeat syntax: ["5","2","8"] returns 5,7,15. Parsing
            ' through CType uses the current culture.
            newlist_Ordinate.Add(CType(list_test(0), Double))

            Dim AbsOrdinate As Double = CType(list_test(0), Double)

            For I As Integer = 1 To list_test.Count - 1 Step 1

                AbsOrdinate = AbsOrdinate + CType(list_test(I), Double)
                newlist_Ordinate.Add(AbsOrdinate)

            Next

            Return newlist_Ordinate.ToArray

        End Function


        Public Function ToCSI_ZZZcOrdinate(ByVal list_test() As String) As Double()
            'list_test = [ "5", "2", "8","..."]

            'devuelve lista ordenada de double e relativas a la base.
            Dim newlist_Ordinate As New List(Of Double)

            ' Parses each entry without accumulating, so ["5","2","8"] returns 5,2,8, values kept
            ' relative to the base as given.
            newlist_Ordinate.Add(CType(list_test(0), Double))

            For I As Integer = 1 To list_test.Count - 1 Step 1

                newlist_Ordinate.Add(CType(list_test(I), Double))

            Next

            Return newlist_Ordinate.ToArray


        End Function


    End Structure


#End Region


End Namespace
