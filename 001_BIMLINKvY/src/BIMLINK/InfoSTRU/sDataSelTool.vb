' Builds sortable text keys for selected elements from parallel arrays of type codes, names and
' labels, and returns the element names that match a type or a type plus label letter. Each public
' query first rebuilds its key list and sorted dictionary from NumberOfNames and the arrays, then
' filters the dictionary by key prefix, so names come back in key order. Any exception inside a
' query is caught and the names gathered up to that point are returned.
Namespace BIMLINK.InfoSTRU


    Public Structure sDataSelTool

        Public Property NumberOfNames As Integer
        Public Property ElementsType As Integer()
        Public Property MyNames As String()
        Public Property MyLabels As String()

        Public Property Code_type_name As List(Of String)
        Public Property Code_type_LABEL_name As List(Of String)

        ''' <summary>
        ''' Both dictionaries map a composed key to the plain element name, so sorting by key groups
        ''' elements by type code and then by label letter or name.
        ''' </summary>
        Public Property SORD_BY_TYPE_AND_NAME_VS_NAME As SortedDictionary(Of String, String)
        Public Property SORD_BY_TYPE_AND_NAME_AND_LABEL_VS_NAME As SortedDictionary(Of String, String)

        Private Sub FILL_SORD()
            '  option = 1  TYPE_NAME
            '  option = 2   TYPE_Label_NAME
            Me.Code_type_name = New List(Of String)
            Me.SORD_BY_TYPE_AND_NAME_VS_NAME = New SortedDictionary(Of String, String)
            For iCount = 0 To Me.NumberOfNames - 1
                '        5_P_SECTION_2
                Dim Code_type_prop_name As String = String.Format("{0}_{1}", Me.ElementsType(iCount), Me.MyNames(iCount))
                Me.Code_type_name.Add(Code_type_prop_name)
                Me.SORD_BY_TYPE_AND_NAME_VS_NAME.Add(Code_type_prop_name, Me.MyNames(iCount))
            Next
        End Sub

        Private Sub FILL_SORD_LABELS()
            '  option = 1  TYPE_NAME
            '  option = 2   TYPE_Label_NAME
            Me.Code_type_LABEL_name = New List(Of String)
            Me.SORD_BY_TYPE_AND_NAME_AND_LABEL_VS_NAME = New SortedDictionary(Of String, String)
            'SORT by key so that a linear query resulting in drawing order can be realised
            For iCount = 0 To Me.NumberOfNames - 1
                '        2_P_SECTION_2
                Dim Code_type_prop_name As String = String.Format("{0}_{1}_{2}", Me.ElementsType(iCount), Me.MyLabels(iCount).Substring(0, 1), Me.MyNames(iCount))
                Me.Code_type_LABEL_name.Add(Code_type_prop_name)
                Me.SORD_BY_TYPE_AND_NAME_AND_LABEL_VS_NAME.Add(Code_type_prop_name, Me.MyNames(iCount))
            Next
        End Sub

        Public Function GetNamesOf_SelectedFrames_By_TYPE_NAME() As List(Of String)

            Dim ListOfNames As New List(Of String)  '   key.value
            Try

                FILL_SORD()

                ' Keys starting with "2_" come only from type code 2, because codes such as 12 or
                ' 20 begin with other characters.
                Dim Query_Col = From m In Me.SORD_BY_TYPE_AND_NAME_VS_NAME
                                Where m.Key.Substring(0, 2) = "2_"
                                Select m

                For Each item In Query_Col

                    ListOfNames.Add(item.Value)

                Next

            Catch ex As Exception


            End Try

            Return ListOfNames
        End Function

        Public Function GetNamesOf_SelectedFrames_By_TYPE_NAME_DesignOrient(ByVal DesignOrient As ETABSv1.eFrameDesignOrientation) As List(Of String)

            '   key.value
            Dim ListOfNames As New List(Of String)
            Try

                FILL_SORD_LABELS()
                '    select the initial letter  extraction in SORD_BY_TYPE_AND_NAME_AND_LABEL_VS_NAME

                Dim KeyPrefix As String = String.Empty

                ' Maps the orientation to a label letter under type code 2. Any other orientation
                ' leaves KeyPrefix empty, and since every key is at least four characters long, no
                ' key matches and an empty list is returned.
                Select Case DesignOrient
                    Case ETABSv1.eFrameDesignOrientation.Beam
                        KeyPrefix = "2_B_"
                    Case ETABSv1.eFrameDesignOrientation.Column
                        KeyPrefix = "2_C_"
                    Case ETABSv1.eFrameDesignOrientation.Brace
                        KeyPrefix = "2_D_"
                    Case ETABSv1.eFrameDesignOrientation.Null
                        KeyPrefix = "2_L_"
                End Select

                Dim Query_Col = From m In Me.SORD_BY_TYPE_AND_NAME_AND_LABEL_VS_NAME
                                Where m.Key.Substring(0, 4) = KeyPrefix
                                Select m

                For Each item In Query_Col

                    ListOfNames.Add(item.Value)

                Next

            Catch ex As Exception


            End Try

            Return ListOfNames

        End Function
    End Structure
End Namespace
