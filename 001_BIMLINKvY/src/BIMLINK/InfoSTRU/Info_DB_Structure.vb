' Turns frame, area and material data from an ETABS or SAP2000 model into SortedDictionary
' collections keyed by object name. Each structure holds parallel arrays, filled from outside,
' plus a NumberNames count. A builder method walks index 0 to NumberNames - 1, copies the array
' entries into one info item, and asks the model API for the remaining fields. It then adds the
' item under its name. The arrays and NumberNames must be set before building. The structures are
' value types, so building on a copy leaves the original's dictionary unchanged.
Namespace BIMLINK.InfoSTRU

    Public Structure Info_DB_FrameObjects

        Public Property NumberNames As Integer

        ''' <summary>
        ''' Stays Nothing until Read_Complete_Info runs, so SORD_sInfo_FrameBase returns Nothing
        ''' before that call.
        ''' </summary>
        Private sordictionary_of_sinfo As SortedDictionary(Of String, Info_FrameObject)
        Public mycallresult_int As Integer
        Public ReadOnly Property SORD_sInfo_FrameBase As SortedDictionary(Of String, Info_FrameObject)
            Get
                Return sordictionary_of_sinfo
            End Get
        End Property

        ''' <summary>
        ''' i is ByRef, so every value the API writes into its fields reaches the caller's item.
        ''' Each call passes output fields by reference, and ret only receives each status code in
        ''' turn.
        ''' </summary>
        Public Sub Set_Other_CSI_Info(ByVal csimodel As ETABSv1.cSapModel, ByRef i As Info_FrameObject)
            Dim ret As Integer = -1
            Dim myname As String = i.Name
            ' This call overwrites i.Story, which Read_Complete_Info has already taken from
            ' StoryName(i). The story reported by the API therefore replaces the array value.
            ret = csimodel.FrameObj.GetLabelFromName(myname, i.Label, i.Story)
            ret = csimodel.FrameObj.GetGUID(myname, i.GUID)
            ret = csimodel.FrameObj.GetDesignOrientation(myname, i.DesignOrientation_ETABS)
            ret = csimodel.FrameObj.GetDesignProcedure(myname, i.DesignProcedure_ETABS)
            ret = csimodel.FrameObj.GetModifiers(myname, i.Modifiers)
            Dim rigid As New Info_FrameRigidity
            rigid.Name = myname
            ' rigid.Name equals myname here. The offsets fill a separate rigidity object, which is
            ' assigned to i.RigidityEndLengthOffset only after the call.
            ret = csimodel.FrameObj.GetEndLengthOffset(rigid.Name, rigid.AutoOffset, rigid.L1, rigid.L2, rigid.Rz)
            i.RigidityEndLengthOffset = rigid
            Dim TINS As New Info_FrameInsertionPoint
            TINS.Name = myname
            ' The insertion data, cardinal point, mirror flag, stiffness transform, both end
            ' offsets and coordinate system, fills TINS before it is stored on the item.
            ret = csimodel.FrameObj.GetInsertionPoint(TINS.Name, TINS.CardPointDBL, TINS.Mirror2, TINS.StiffTransform, TINS.Off_1, TINS.Off_2, TINS.CSys)
            i.InsertionPoint = TINS
            Dim tloax As New Info_FrameLocalAxes
            tloax.Name = myname
            ret = csimodel.FrameObj.GetLocalAxes(tloax.Name, tloax.Angle, tloax.Advanced)
            i.LocalAxes = tloax
        End Sub

        Public Sub Read_Complete_Info(ByVal csimodel As ETABSv1.cSapModel)
            ' A new dictionary replaces any earlier result on each call, so repeated calls rebuild
            ' from the arrays rather than appending. With NumberNames = 0 the result is an empty
            ' dictionary.
            sordictionary_of_sinfo = New SortedDictionary(Of String, Info_FrameObject)
            ' Every array below must have at least NumberNames entries, or indexing throws. For
            ' example, NumberNames = 3 reads indices 0, 1 and 2.
            For i As Integer = 0 To NumberNames - 1
                Dim tempitem As New Info_FrameObject
                tempitem.Name = MyName(i)
                tempitem.PropFrame = PropName(i)
                tempitem.Story = StoryName(i)
                tempitem.P1_name = PointName1(i)
                tempitem.P2_name = PointName2(i)
                tempitem.P1_X = Point1X(i)
                tempitem.P1_Y = Point1Y(i)
                tempitem.P1_Z = Point1Z(i)
                tempitem.P2_X = Point2X(i)
                tempitem.P2_Y = Point2Y(i)
                tempitem.P2_Z = Point2Z(i)
                tempitem.Angle = Angle(i)
                tempitem.Offset1X = Offset1X(i)
                tempitem.Offset2X = Offset2X(i)
                tempitem.Offset1Y = Offset1Y(i)
                tempitem.Offset2Y = Offset2Y(i)
                tempitem.Offset1Z = Offset1Z(i)
                tempitem.Offset2Z = Offset2Z(i)
                tempitem.CardinalPoint = CardinalPoint(i)
                ' Runs after the array copies so the API values complete the item. Because the
                ' item is passed ByRef, the enriched item is what gets added.
                Set_Other_CSI_Info(csimodel, tempitem)
                ' Add throws ArgumentException if two entries in MyName share a name, because keys
                ' must be unique.
                sordictionary_of_sinfo.Add(tempitem.Name, tempitem)
            Next
        End Sub

        Public Property MyName() As String()
        Public Property PropName() As String()

        Public Property StoryName() As String()
        Public Property PointName1() As String()
        Public Property PointName2() As String()
        Public Property Point1X() As Double()
        Public Property Point1Y() As Double()
        Public Property Point1Z() As Double()
        Public Property Point2X() As Double()
        Public Property Point2Y() As Double()
        Public Property Point2Z() As Double()
        Public Property Angle() As Double()
        Public Property Offset1X() As Double()
        Public Property Offset2X() As Double()
        Public Property Offset1Y() As Double()
        Public Property Offset2Y() As Double()
        Public Property Offset1Z() As Double()
        Public Property Offset2Z() As Double()
        Public Property CardinalPoint() As Integer()

    End Structure

    Public Structure Info_DB_AreaObjects

        Public Property FatherName As String
        Public Property NumberNames As Integer

        ''' <summary>
        ''' Returns the same dictionary as the public sordictionary_of_sinfo property, which can
        ''' also be set directly.
        ''' </summary>
        Public ReadOnly Property SORD_sInfo_AREAS As SortedDictionary(Of String, Info_AreaObject)
            Get
                Return sordictionary_of_sinfo
            End Get
        End Property

        Public Property sordictionary_of_sinfo As SortedDictionary(Of String, Info_AreaObject)

        ''' <summary>
        ''' Unlike the frame version, label and story come only from the API here. Area items have
        ''' no story array to copy first.
        ''' </summary>
        Public Sub Set_Other_CSI_Info(ByVal csimodel As ETABSv1.cSapModel, ByRef i As Info_AreaObject)
            Dim ret As Integer = -1
            Dim myname As String = i.Name
            ret = csimodel.AreaObj.GetLabelFromName(myname, i.LABEL, i.STORY)
            ret = csimodel.AreaObj.GetGUID(myname, i.GUID)
            ret = csimodel.AreaObj.GetLocalAxes(myname, i.LOCAL_AXES_ANGLE, i.LOCAL_AXES_ADVANCED)
            'Get Opening
            ret = csimodel.AreaObj.GetOpening(myname, i.ISOPENING)
            'GettingPoints
            ret = csimodel.AreaObj.GetPoints(myname, i.POINTS_NUMBER, i.POINTS_NAMES)
            'Getting PropName
            ret = csimodel.AreaObj.GetProperty(myname, i.PROPNAME)
            'Getting Offset's
            ret = csimodel.AreaObj.GetOffsets3(myname, i.Offs_3_numberpoints, i.Offs_3_Offsets)
            ret = csimodel.AreaObj.GetModifiers(myname, i.Modifiers)
        End Sub

        Public Sub Read_Complete_Info(ByVal csimodel As ETABSv1.cSapModel)
            sordictionary_of_sinfo = New SortedDictionary(Of String, Info_AreaObject)
            ' Only MyName and Area_DesignOrient_ETABS are read per index. Both must hold at least
            ' NumberNames entries.
            For i As Integer = 0 To NumberNames - 1
                Dim tempitem As New Info_AreaObject
                tempitem.Name = MyName(i)
                tempitem.Area_DesignOrient = Area_DesignOrient_ETABS(i)
                Set_Other_CSI_Info(csimodel, tempitem)
                sordictionary_of_sinfo.Add(tempitem.Name, tempitem)
            Next
        End Sub

        Public Property MyName() As String()
        Public Property MyLabel() As String()
        Public Property MyStory() As String()
        Public Property Area_DesignOrient_ETABS() As ETABSv1.eAreaDesignOrientation()
        Public Property Area_DesignOrient_BIM() As eBIM_AreaDesignOrientation

        Public Property NUMBERBOUNDARIES() As Integer
        Public Property POINTDELIMITER() As Integer()
        Public Property POINTNAMES() As String()
        Public Property PROPNAMES() As String()

        Public Property POINTNAMESX1() As Double()
        Public Property POINTNAMESY1() As Double()
        Public Property POINTNAMESZ1() As Double()

    End Structure

    Public Structure InfoDB_PropMaterials

        Public Property FatherName As String
        Public Property NumberNames As Integer
        Public Property MyName() As String()
        Public Property MyEMatType() As eBIM_MatType()


        Public Property GUID() As String()


        ''' <summary>
        ''' Builds a new dictionary from the MyName and GUID arrays. Weight and mass for each
        ''' material come from the ETABS model. Duplicate names make Add throw.
        ''' </summary>
        Public Function Get_SORD_Of_PropMaterials(ByVal csiModel As ETABSv1.cSapModel) As SortedDictionary(Of String, Info_PropMaterial)
            Dim ret As New SortedDictionary(Of String, Info_PropMaterial)
            Dim ret_CSI As Integer
            For i As Integer = 0 To NumberNames - 1
                Dim tempPropMtr As New Info_PropMaterial
                tempPropMtr.Name = MyName(i)
                tempPropMtr.GUID = GUID(i)
                ret_CSI = csiModel.PropMaterial.GetWeightAndMass(tempPropMtr.Name, tempPropMtr.Weight, tempPropMtr.Mass)
                ret.Add(tempPropMtr.Name, tempPropMtr)
            Next

            Return ret
        End Function
        ''' <summary>
        ''' Does the same work as the ETABS overload against a SAP2000 model and returns a newly
        ''' built dictionary.
        ''' </summary>
        Public Function Get_SORD_Of_PropMaterials(ByVal csiModel As SAP2000v1.cSapModel, ByRef SORD As SortedDictionary(Of String, Info_PropMaterial)) As SortedDictionary(Of String, Info_PropMaterial)
            Dim ret As New SortedDictionary(Of String, Info_PropMaterial)
            Dim ret_CSI As Integer
            For i As Integer = 0 To NumberNames - 1
                Dim tempPropMtr As New Info_PropMaterial
                tempPropMtr.Name = MyName(i)
                tempPropMtr.GUID = GUID(i)
                ret_CSI = csiModel.PropMaterial.GetWeightAndMass(tempPropMtr.Name, tempPropMtr.Weight, tempPropMtr.Mass)
                ret.Add(tempPropMtr.Name, tempPropMtr)
            Next

            Return ret
        End Function
        ''' <summary>
        ''' Keeps only materials whose emattype1 equals the given ETABS material type, keyed by
        ''' Name. The output stays in name order, and an empty input gives an empty result.
        ''' </summary>
        Public Function FillterByType(ByVal sord As SortedDictionary(Of String, Info_PropMaterial), ByVal enumFilter As ETABSv1.eMatType) As SortedDictionary(Of String, Info_PropMaterial)
            Dim rt As New SortedDictionary(Of String, Info_PropMaterial)
            Dim sinfo As IEnumerable(Of Info_PropMaterial) = sord.Values.Where(Function(m) m.emattype1 = enumFilter)
            For Each iten In sinfo
                rt.Add(iten.Name, iten)
            Next
            Return rt
        End Function
        ''' <summary>
        ''' This overload uses the same filtering logic as the one above, for a SAP2000 material
        ''' type value.
        ''' </summary>
        Public Function FillterByType(ByVal sord As SortedDictionary(Of String, Info_PropMaterial), ByVal enumFilter As SAP2000v1.eMatType) As SortedDictionary(Of String, Info_PropMaterial)
            Dim rt As New SortedDictionary(Of String, Info_PropMaterial)
            Dim sinfo As IEnumerable(Of Info_PropMaterial) = sord.Values.Where(Function(m) m.emattype1 = enumFilter)
            For Each iten In sinfo
                rt.Add(iten.Name, iten)
            Next
            Return rt
        End Function
    End Structure

End Namespace
