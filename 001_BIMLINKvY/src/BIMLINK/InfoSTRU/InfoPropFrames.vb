' Holds frame and area section properties as parallel arrays, one slot per property name, and
' turns them into lists of Info_PropFrame records. Callers fill the arrays and set NumberNames,
' then call ToList, which reads the same index from every array to build one record per property.
' On the frame structure, Read_OtherInfo can refill Matprop from a CSiBridge model by querying
' each name in MyName, so the material array stays aligned with the name array. Both structures
' share this layout, so index i describes one section across the arrays.
Namespace BIMLINK.InfoSTRU


    Public Structure InfoDB_PropFrames
        Public Property FatherName As String
        Public Property NumberNames As Integer
        Public Property LOF_INFO_PROPFRAMES As List(Of Info_PropFrame)

        ''' <summary>
        ''' Walks indices 0 to NumberNames - 1 and copies element i of each array into a new record;
        ''' with NumberNames = 3, records come from indices 0, 1 and 2. Each array read here must be
        ''' set and hold at least NumberNames entries, or the indexing throws; with NumberNames = 0
        ''' the loop does not run and an empty list is returned.
        ''' </summary>
        Public Function [ToList]() As List(Of Info_PropFrame)
            Dim Myl As New List(Of Info_PropFrame)
            For i = 0 To NumberNames - 1
                With Me
                    Dim info As New Info_PropFrame
                    info.Name = .MyName(i)
                    info.Matprop = .Matprop(i)
                    info.Color = .Color(i)
                    info.Notes = .Notes(i)
                    info.GUID = .GUID(i)
                    info.FileName = .FileName(i)
                    info.T3 = .T3(i)
                    info.T2 = .T2(i)
                    info.TF = .TF(i)
                    info.TW = .TW(i)
                    info.T2B = .T2B(i)
                    info.TfB = .TfB(i)
                    ' The BIMLINK type and the ETABS type are copied from separate arrays, so both
                    ' need an entry for every index.
                    info.FramePropType_BIMLI = .FramePropType(i)
                    info.FramePropType_ETABS = .FramePropType17(i)
                    Myl.Add(info)
                End With
            Next
            Return Myl
        End Function

        Public Property FramePropType As eBIM_FramePropType()
        Public Property FramePropType17 As ETABSv1.eFramePropType()
        Public Property FramePropType1 As ETABSv1.eFramePropType()
        Public Property FramePropType20 As SAP2000v1.eFramePropType()
        Public Property FramePropType23 As CSiBridge1.eFramePropType()
        Sub StarLists()
        End Sub
        Public Property PropType As CSiAPIv1.eFramePropType()
        Public Property MyName As String()
        Public Property DynamicNames As String()
        Public Property Matprop As String()
        ''' <summary>
        ''' Asks the model for the material of each section in MyName, in order, and replaces
        ''' Matprop with the results so Matprop(i) matches MyName(i); MyName must be set before the
        ''' call because the For Each reads it directly.
        ''' </summary>
        Public Sub Read_OtherInfo(ByVal csimodel As CSiBridge1.cSapModel)

            Dim ret As Integer

            Dim AUX_LIST_MAT As New List(Of String)

            For Each nombreElemento As String In Me.MyName
                Dim materialName As String = String.Empty
                ret = csimodel.PropFrame.GetMaterial(nombreElemento, materialName)
                ' A return code of 0 from GetMaterial means the lookup succeeded; any other code
                ' stores "NONE_MAT", so there is still one entry per name and the indices stay
                ' aligned.
                If ret = 0 Then '// no hubo error de extraccion
                    AUX_LIST_MAT.Add(materialName)
                Else
                    AUX_LIST_MAT.Add("NONE_MAT")
                End If
            Next

            Me.Matprop = AUX_LIST_MAT.ToArray

        End Sub
        Public Property Color As Integer()
        Public Property Notes As String()
        Public Property GUID As String()
        Public Property FileName As String()

        Public Property T3 As Double()
        Public Property T2 As Double()
        '   Steel wide flange ( I Sections)
        Public Property TF As Double()
        Public Property TW As Double()
        Public Property T2B As Double()
        Public Property TfB As Double()

        Public Property AREA As Double()


    End Structure

    ''' <summary>
    ''' Uses the same parallel-array layout as the frame structure, with explicit backing fields for
    ''' the name and count, and its ToList also yields Info_PropFrame records.
    ''' </summary>
    Public Structure InfoDB_PropAreas

        Private _FatherName As String                 '   Area property  name 
        Private _NumberNames As Integer           '   Number of Area Properties names the model has

        Public Property FatherName() As String
            Get
                Return _FatherName
            End Get
            Set(ByVal value As String)
                _FatherName = value
            End Set
        End Property


        Public Property NumberNames() As Integer
            Get
                Return _NumberNames
            End Get
            Set(ByVal value As Integer)
                _NumberNames = value
            End Set
        End Property
        ''' <summary>
        ''' Same index walk as the frame version: NumberNames sets how many records are built, and
        ''' matprop, color, fileName and the type arrays must each hold that many entries.
        ''' </summary>
        Public Function [ToList]() As List(Of Info_PropFrame)

            Dim Myl As New List(Of Info_PropFrame)
            For i = 0 To Me.NumberNames - 1

                With Me

                    Dim info As New Info_PropFrame
                    info.Name = .MyName(i)
                    info.Matprop = .matprop(i)
                    info.Color = .color(i)
                    info.Notes = .Notes(i)
                    info.GUID = .GUID(i)

                    info.Name = .MyName(i)
                    info.FileName = .fileName(i)
                    info.T3 = .T3(i)
                    info.T2 = .T2(i)
                    info.TF = .TF(i)
                    info.TW = .TW(i)
                    info.T2B = .T2B(i)
                    info.TfB = .TfB(i)
                    info.FramePropType_BIMLI = .FramePropType(i)
                    info.FramePropType_ETABS = .FramePropType17(i)

                    Myl.Add(info)

                End With


            Next

            Return Myl

        End Function

        Public Property FramePropType As eBIM_FramePropType()
        Public Property FramePropType17 As ETABSv1.eFramePropType()
        Public Property MyName As String()
        Public Property matprop As String()
        Public Property color As Integer()
        Public Property Notes As String()
        Public Property GUID As String()
        Public Property fileName As String()
        Public Property T3 As Double()
        Public Property T2 As Double()
        '   Steel wide flange ( I Sections)
        Public Property TF As Double()
        Public Property TW As Double()
        Public Property T2B As Double()
        Public Property TfB As Double()
        Public Property AREA As Double()

    End Structure

End Namespace
