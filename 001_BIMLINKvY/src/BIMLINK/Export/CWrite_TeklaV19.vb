Imports Tekla.Structures.Model
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports System.Windows.Forms
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK.Import
Imports BIMLINKvY.BIMLINK.PropFrames


Namespace BIMLINK.Export
    ''' <summary>
    ''' Writes grids, materials, profiles, beams, columns, braces and contour plates into a Tekla
    ''' model from data read through the ETABS, SAP2000 and CSiBridge APIs. The lookup maps must be
    ''' filled before the Draw methods run: points, frame and area objects, profiles and materials.
    ''' </summary>
    Public NotInheritable Class CWrite_TeklaV19
        Inherits BimLinkTekla

        ''' <summary>
        ''' Used for CommitChanges after grids and openings. Parts are inserted through their own
        ''' Insert calls.
        ''' </summary>
        Public ReadOnly Property Myteklamodel As Tekla.Structures.Model.Model
        ''' <summary>
        ''' Set once from the constructor argument. Each reading step below overwrites its Text, so
        ''' the label shows only the latest step. The methods that take their own Label argument
        ''' write some of their steps there instead, so two labels can show different stages of one
        ''' run.
        ''' </summary>
        Public ReadOnly Property LabelInfoWork As System.Windows.Forms.Label

        ''' <summary>
        ''' Section name to Info_PropFrame, filled by CreateProfiles4Frames and never reset. Beams
        ''' and braces look sections up here by the frame's PropFrame.
        ''' </summary>
        Private SORD_PROPfFRAMES As New SortedDictionary(Of String, Info_PropFrame)
        ''' <summary>
        ''' Enum name to material type, used to turn a material type name into a Tekla material
        ''' type.
        ''' </summary>
        Private eqnames As New SortedDictionary(Of String, MaterialItem.MaterialItemTypeEnum)


        ''' <summary>
        ''' Stores the model and the status label. Every reading step writes its progress text to
        ''' this label.
        ''' </summary>
        Sub New(link As Tekla.Structures.Model.Model, label1 As System.Windows.Forms.Label)
            ' ReadOnly auto-properties can be assigned only in the constructor, here through their
            ' implicit backing fields. The model and the label therefore stay fixed for the life
            ' of the instance, and every commit and status message goes to these two objects.
            Me._Myteklamodel = link
            Me._LabelInfoWork = label1
        End Sub

#Region "Create Database Info"

#Region "Convert DataBase Model Info into TeklaInfo"

        ''' <summary>
        ''' Any exception is swallowed, leaving the point map filled only up to the failing entry.
        ''' </summary>
        Protected Sub CreateInfoPoints(sdb_ModelPoints As SortedDictionary(Of String, Info_Point))
            ' points

            Me.MySORD_DB_Points = New SortedDictionary(Of String, Tekla.Structures.Geometry3d.Point)
            Try
                ' Keys come out of the SortedDictionary in sorted order, so points are added
                ' alphabetically. Each Tekla point is built from the Double X, Y and Z values, so
                ' changing an Info_Point afterwards does not move the stored point.
                For Each key As String In sdb_ModelPoints.Keys
                    Me.MySORD_DB_Points.Add(key, New Geometry3d.Point(sdb_ModelPoints.Item(key).X,
                                                                      sdb_ModelPoints.Item(key).Y,
                                                                      sdb_ModelPoints.Item(key).Z))
                Next

            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Takes the parallel arrays that the ETABS GetAllPoints call returns. Names and the three
        ''' coordinate arrays are matched by index, so entry idx of each array belongs to the same
        ''' point.
        ''' </summary>
        Protected Sub CreateInfoPoints(sdb_ModelPoints As Info_DB_PointObjects)
            'dat base points
            Dim numberpoints As Integer
            Dim names() As String = sdb_ModelPoints.MyName
            Dim xx() As Double = sdb_ModelPoints.X
            Dim yy() As Double = sdb_ModelPoints.Y
            Dim zz() As Double = sdb_ModelPoints.Z

            ' The loop bound is the reported count, not the array length. With NumberNames 3, only
            ' indices 0, 1 and 2 are read, even if an array is longer.
            numberpoints = sdb_ModelPoints.NumberNames
            ' The map is replaced, not merged, so points from an earlier run are gone once this
            ' line runs. An exception in the loop below leaves a partly filled map.
            Me.MySORD_DB_Points = New SortedDictionary(Of String, Tekla.Structures.Geometry3d.Point)

            ' The coordinate arrays must hold at least numberpoints entries. A repeated point name
            ' throws on Add, and nothing here catches it.
            For idx As Integer = 0 To numberpoints - 1
                Me.MySORD_DB_Points.Add(names(idx),
                                        New Geometry3d.Point(xx(idx),
                                                             yy(idx),
                                                             zz(idx)))
            Next
        End Sub
        ''' <summary>
        ''' This keeps a reference to the caller's dictionary. Later changes made through the caller
        ''' show up here.
        ''' </summary>
        Protected Sub CreateInfoFrameObjs(SORLIST As SortedDictionary(Of String, Info_FrameObject))
            Me.MySORD_FrameObj = SORLIST
        End Sub
        ''' <summary>
        ''' Like the frame map, the area map is the caller's own dictionary. The plate and opening
        ''' builders look each area up here by name, then read its point names, property name,
        ''' thickness array and GUID.
        ''' </summary>
        Protected Sub CreateInfoAreaObjs(SORLIST As SortedDictionary(Of String, Info_AreaObject))
            Me.MySORD_AreaObj = SORLIST
        End Sub
#End Region

#Region "Convert Materials database into Tekla Info"
        ''' <summary>
        ''' Inserts one Tekla catalogue material per list entry. Unlike the other overloads, it
        ''' fills neither MySORD_ItemMaterials nor MySORD_ModelMaterials, so later steps that read
        ''' those maps see only what another overload left there.
        ''' </summary>
        Public Overloads Sub CreateMaterials(idic As List(Of TalvoVo.LibrarySpace.ProperyClassMaterial))
            ' These Add calls throw on a second call on the same instance, because eqnames is
            ' never cleared.
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_CONCRETE.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_CONCRETE)
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_STEEL.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_STEEL)
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_MISC.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_MISC)
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_REBAR.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_REBAR)
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_TIMBER.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_TIMBER)
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_REBAR_MESH.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_REBAR_MESH)
            Me.eqnames.Add(MaterialItem.MaterialItemTypeEnum.MATERIAL_UNKNOWN.ToString,
                           MaterialItem.MaterialItemTypeEnum.MATERIAL_UNKNOWN)

            ' Entries are inserted in list order. Each MaterialItem gets its name and type before
            ' Insert, and the result of Insert is not read, so a rejected material goes unnoticed
            ' here.
            For Each sect As TalvoVo.LibrarySpace.ProperyClassMaterial In idic
                Dim mymat As New MaterialItem
                mymat.MaterialName = sect.Name
                ' MateralItemType must match one of the seven enum names exactly, including case.
                ' Otherwise Item throws.
                mymat.Type = Me.eqnames.Item(sect.MateralItemType)
                mymat.Insert()
            Next
        End Sub
        ''' <summary>
        ''' MyName and MyEMatType must each hold at least NumberNames entries, aligned by index. A
        ''' repeated name throws on Add.
        ''' </summary>
        Protected Overloads Sub CreateMaterials(SDB_PROP_MATS As InfoDB_PropMaterials)
            ' points
            Debug.Assert(SDB_PROP_MATS.NumberNames > 0)
            ' Debug.Assert calls are compiled only into debug builds, and their arguments are not
            ' evaluated in release builds. There, a count of zero skips the loop and both maps end
            ' up empty.
            Debug.Assert(SDB_PROP_MATS.MyName.Count > 0)

            ' The count drives the loop, so MyEMatType and MyName must both hold at least this
            ' many entries.
            Dim countrie As Integer = SDB_PROP_MATS.NumberNames
            Dim names() As String = SDB_PROP_MATS.MyName

            ' Both maps are rebuilt from scratch on every call, so they hold only the materials of
            ' the latest source model.
            Me.MySORD_ItemMaterials = New SortedDictionary(Of String, MaterialItem)
            Me.MySORD_ModelMaterials = New SortedDictionary(Of String, Tekla.Structures.Model.Material)
            For idx As Integer = 0 To countrie - 1
                ' An ETABS-side material type missing from SDof_MatsEQ_OUT throws
                ' KeyNotFoundException before anything is inserted.
                Dim DBMAT_TEKLA As MaterialItem.MaterialItemTypeEnum = Me.SDof_MatsEQ_OUT.Item(SDB_PROP_MATS.MyEMatType(idx))

                ' The catalogue item carries the Tekla material type, and the model Material built
                ' next carries only the name. Both are keyed by the source material name, so a
                ' part can later set its MaterialString to that same name.
                Me.MySORD_ItemMaterials.Add(names(idx), New MaterialItem With {.MaterialName = names(idx), .Type = DBMAT_TEKLA})
                Me.MySORD_ModelMaterials.Add(names(idx), New Tekla.Structures.Model.Material With {.MaterialString = names(idx)})
            Next

            'insert materials in tekla database
            For Each DBMAT_TEKLA In Me.MySORD_ItemMaterials
                ' The Boolean from Insert is not read, so a material that Tekla rejects leaves no
                ' trace in the maps or on the label.
                DBMAT_TEKLA.Value.Insert()
            Next
        End Sub
        ''' <summary>
        ''' Two mappings run in turn. Here the SAP2000 material type is turned into the program's
        ''' own eBIM_MatType. The InfoDB_PropMaterials overload then turns that into a Tekla
        ''' material type through SDof_MatsEQ_OUT. Both mappings must cover every type the model
        ''' uses.
        ''' </summary>
        Public Overloads Sub CreateMaterials(CSiReader As CRead_CSiSAP2000)

            Dim ret As Integer
            Dim TeklaInfoMaterials As New InfoDB_PropMaterials

            Me.LabelInfoWork.Text = "Reading DB Prop Materials in CSi..."

            ' GetNameList fills NumberNames and MyName through ByRef arguments. Its return code is
            ' kept in ret but not tested, so the loop below simply runs over whatever names came
            ' back.
            ret = CSiReader.Model.PropMaterial.GetNameList(TeklaInfoMaterials.NumberNames, TeklaInfoMaterials.MyName)
            Dim EMATS() As eBIM_MatType
            ' ReDim to -1 yields an empty array. Each pass then grows it by one, so after two
            ' materials it has length 2, in the same order as MyName.
            ReDim EMATS(-1)
            For Each material As String In TeklaInfoMaterials.MyName
                Dim CSi_matenum As SAP2000v1.eMatType
                Dim AppID As Integer
                ' The CSi type of each material comes back through the ByRef CSi_matenum, one call
                ' per name in MyName order. That order is what keeps EMATS aligned with MyName.
                ret = CSiReader.Model.PropMaterial.GetTypeOAPI(material, CSi_matenum, AppID)
                ReDim Preserve EMATS(EMATS.Length)
                ' The CSi material type must be a key of the mapping. Otherwise Item throws, and
                ' this method does not catch it.
                EMATS(EMATS.Length - 1) = Me.SDof_MatsEQ_IN_SAP2000.Item(CSi_matenum)
            Next
            ' EMATS holds one entry per name in the same order, which is what the InfoDB overload
            ' expects when it reads MyEMatType by index.
            TeklaInfoMaterials.MyEMatType = EMATS
            ' From here on, the SAP2000 and CSiBridge paths share the code that fills the two
            ' material maps and inserts the catalogue items.
            CreateMaterials(TeklaInfoMaterials)

        End Sub
        ''' <summary>
        ''' Same flow as the SAP2000 overload, except that it uses the CSiBridge material enum and
        ''' the SDof_MatsEQ_IN_CSiBridge mapping.
        ''' </summary>
        Public Overloads Sub CreateMaterials(CSiReader As CRead_CSiBridge)

            Dim ret As Integer
            Dim TeklaInfoMaterials As New InfoDB_PropMaterials

            Me.LabelInfoWork.Text = "Reading DB Prop Materials in CSi..."

            ' NumberNames and MyName come back through ByRef arguments. The return code is not
            ' tested.
            ret = CSiReader.Model.PropMaterial.GetNameList(TeklaInfoMaterials.NumberNames, TeklaInfoMaterials.MyName)
            Dim EMATS() As eBIM_MatType
            ReDim EMATS(-1)
            For Each material As String In TeklaInfoMaterials.MyName
                Dim CSi_matenum As CSiBridge1.eMatType
                Dim AppID As Integer
                ret = CSiReader.Model.PropMaterial.GetTypeOAPI(material, CSi_matenum, AppID)
                ReDim Preserve EMATS(EMATS.Length)
                ' Same rule as for SAP2000. An unmapped CSiBridge material type throws here.
                EMATS(EMATS.Length - 1) = Me.SDof_MatsEQ_IN_CSiBridge.Item(CSi_matenum)
            Next
            ' The aligned type array is attached and handed to the shared overload, which maps
            ' each entry to a Tekla type, fills the material maps and inserts the items.
            TeklaInfoMaterials.MyEMatType = EMATS
            CreateMaterials(TeklaInfoMaterials)

        End Sub

#End Region

#Region "Convert DataBaseFrame Prop into TeklaInfo"

        ''' <summary>
        ''' Turns the parallel section arrays into Tekla profiles. Each section name is tried
        ''' against the Tekla profile catalogue. A hit uses the catalogue name, and a miss uses the
        ''' matching DynamicNames entry. Material and class number are recorded per section for the
        ''' part builders.
        ''' </summary>
        Protected Sub CreateProfiles4Frames(sdb_PropFrames As InfoDB_PropFrames)

            ' Five per-section maps are rebuilt on each call. SORD_PROPfFRAMES keeps its earlier
            ' entries, so calling this twice with the same sections throws at its Add and ends in
            ' the Catch.
            Me.info_Profiles_LibraryProfileItem = New SortedDictionary(Of String, Catalogs.LibraryProfileItem)
            Me.info_Profiles_ProfileItem = New SortedDictionary(Of String, Catalogs.ProfileItem)
            Me.MySORD_DB_ModelProfiles = New SortedDictionary(Of String, Tekla.Structures.Model.Profile)
            Me.info_PROFILE_FRAME_AND_MATERIAL = New SortedDictionary(Of String, String)
            Me.Info_FrameColor = New SortedDictionary(Of String, Integer)
            Try
                ' The Try covers the whole loop. A failure partway leaves the maps partly filled,
                ' and they are used as they are afterwards.
                For idx As Integer = 0 To sdb_PropFrames.NumberNames - 1

                    Dim tempprofleRef As New Catalogs.LibraryProfileItem
                    ' Matprop, MyName and DynamicNames are all read at index idx, so the three
                    ' arrays must be aligned and at least NumberNames long.
                    Dim material As String = sdb_PropFrames.Matprop(idx)
                    If material.Equals("NONE") Then
                        Dim gd As String = String.Empty
                    Else

                    End If
                    ' Every map below is keyed by tempprofleRef.ProfileName. The frame objects
                    ' must carry the same value in PropFrame for the beam, column and brace
                    ' lookups to succeed.
                    tempprofleRef.ProfileName = sdb_PropFrames.MyName(idx)
                    ' Select succeeds when the name exists in the profile catalogue. In that case
                    ' the catalogue name is used. Otherwise the parametric name read from the
                    ' analysis model becomes the profile string, still keyed by the source section
                    ' name.
                    If tempprofleRef.Select() Then

                        ' On a catalogue hit, the same LibraryProfileItem object goes into both
                        ' catalogue maps, and the model profile string is the catalogue name
                        ' itself.
                        Me.info_Profiles_LibraryProfileItem.Add(tempprofleRef.ProfileName,
                                                                tempprofleRef)

                        Me.info_Profiles_ProfileItem.Add(tempprofleRef.ProfileName,
                                                         tempprofleRef)

                        Me.MySORD_DB_ModelProfiles.Add(tempprofleRef.ProfileName,
                                                       New Tekla.Structures.Model.Profile With
                                                       {.ProfileString = tempprofleRef.ProfileName}
                                                       )
                    Else
                        ' DynamicNames(idx) is used as the profile string as it stands. A Nothing
                        ' entry is not replaced here, and the beam builder later swaps a Nothing
                        ' string for a placeholder.
                        Me.MySORD_DB_ModelProfiles.Add(tempprofleRef.ProfileName,
                                                       New Tekla.Structures.Model.Profile With
                                                       {.ProfileString = sdb_PropFrames.DynamicNames(idx)}
                                                       )

                    End If

                    'colors for elements according its section
                    Me.Info_FrameColor.Add(tempprofleRef.ProfileName, 3 + idx)
                    ' The class number is 3 plus the zero-based load position, so the first
                    ' section gets 3 and the fifth gets 7. Each of these Adds throws on a repeated
                    ' section name, which stops the loop in the Catch with the maps filled up to
                    ' that point.
                    Me.info_PROFILE_FRAME_AND_MATERIAL.Add(tempprofleRef.ProfileName, material)

                    ' This overload stores Nothing as the Info_PropFrame. Beam and brace drawing
                    ' read properties from this entry.
                    Me.SORD_PROPfFRAMES.Add(sdb_PropFrames.MyName(idx), Nothing)

                Next
            Catch ex As Exception
                ' The full exception text is shown and the method returns normally, so the caller
                ' cannot tell that the maps are incomplete.
                MessageBox.Show(ex.ToString)
            End Try


        End Sub
        ''' <summary>
        ''' Same outcome as the array overload, but the input is a list of Info_PropFrame objects.
        ''' The dynamic profile string comes from each item, and the item itself is stored in
        ''' SORD_PROPfFRAMES, so the beam and brace builders can read its segment data.
        ''' </summary>
        Protected Sub CreateProfiles4Frames(LOF As Generic.List(Of Info_PropFrame))

            Me.info_Profiles_LibraryProfileItem = New SortedDictionary(Of String, Catalogs.LibraryProfileItem)
            Me.info_Profiles_ProfileItem = New SortedDictionary(Of String, Catalogs.ProfileItem)
            Me.MySORD_DB_ModelProfiles = New SortedDictionary(Of String, Tekla.Structures.Model.Profile)
            Me.info_PROFILE_FRAME_AND_MATERIAL = New SortedDictionary(Of String, String)
            Me.Info_FrameColor = New SortedDictionary(Of String, Integer)

            Try
                ' cfor starts at 1, so in this overload the first section gets class number 4, and
                ' each later new section one more.
                Dim cfor As Integer = 1

                For Each item As Info_PropFrame In LOF

                    Dim tempprofleRef As New Catalogs.LibraryProfileItem
                    ' Matprop is read per item. A Nothing value throws at the Equals call below,
                    ' inside the Try, and ends the loop there.
                    Dim material As String = item.Matprop


                    If material.Equals("NONE") Then
                        Dim gd As String = String.Empty
                    Else

                    End If
                    ' The item's Name is both the catalogue search text and the key for every map,
                    ' so frame objects must carry the same name in PropFrame.
                    tempprofleRef.ProfileName = item.Name
                    If tempprofleRef.Select() Then

                        Me.info_Profiles_LibraryProfileItem.Add(tempprofleRef.ProfileName,
                                                                tempprofleRef)

                        Me.info_Profiles_ProfileItem.Add(tempprofleRef.ProfileName,
                                                         tempprofleRef)

                        Me.MySORD_DB_ModelProfiles.Add(tempprofleRef.ProfileName,
                                                       New Tekla.Structures.Model.Profile With
                                                       {.ProfileString = tempprofleRef.ProfileName}
                                                       )
                    Else
                        ' On a catalogue miss, whatever ProfileString_DYNAMIC holds becomes the
                        ' model profile string. A Nothing there is later replaced by the beam
                        ' builder's placeholder.
                        Me.MySORD_DB_ModelProfiles.Add(tempprofleRef.ProfileName,
                                                       New Tekla.Structures.Model.Profile With
                                                       {.ProfileString = item.ProfileString_DYNAMIC}
                                                       )

                    End If

                    'colors for elements according its section
                    Me.Info_FrameColor.Add(tempprofleRef.ProfileName, 3 + cfor)

                    If Me.info_PROFILE_FRAME_AND_MATERIAL.Keys.Contains(tempprofleRef.ProfileName) Then
                    Else
                        ' The material is recorded once per section name, and the class counter
                        ' moves on only together with it. Three sections therefore get 4, 5 and 6
                        ' in list order.
                        Me.info_PROFILE_FRAME_AND_MATERIAL.Add(tempprofleRef.ProfileName, material)
                        cfor += 1
                    End If



                    ' The map is never cleared, so each section name can be added only once per
                    ' instance. A second call with the same names throws and lands in the Catch.
                    Me.SORD_PROPfFRAMES.Add(item.Name, item)

                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try


        End Sub

#Region ""
        Public Sub CreateProfiles4Floors(ilist As Generic.List(Of Info_PropArea))
            ' All three maps are replaced, so only the sections of the latest call survive.
            ' Callers that have several kinds of floor section must merge them into one list
            ' first.
            Me.info_profile_areafLOOR_and_material = New SortedDictionary(Of String, String)

            Me.Info_Profiles_Floors = New SortedDictionary(Of String, Profile)
            Me.Info_Profiles_Plates = New SortedDictionary(Of String, Profile)

            Try
                For Each item As Info_PropArea In ilist
                    ' Floors and plates get the same thickness string. Thickness 200 becomes
                    ' "200.00". The maps are rebuilt on every call, so a second call replaces the
                    ' first.
                    Me.info_profile_areafLOOR_and_material.Add(item.name,
                                                               item.matprop)

                    ' The thickness is formatted with two decimals in the current culture. For
                    ' example, 150 becomes "150.00" and 187.456 becomes "187.46".
                    Me.Info_Profiles_Floors.Add(item.name,
                                                New Profile With {.ProfileString = $"{item.thickness:0.00}"})

                    Me.Info_Profiles_Plates.Add(item.name,
                                                New Profile With {.ProfileString = $"{item.thickness:0.00}"})

                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Wall counterpart: one material and one thickness profile per section, both keyed by the
        ''' section name. The wall plate builder checks this map first and falls back to the floor
        ''' maps for names it does not find.
        ''' </summary>
        Public Sub CreateProfiles4Walls(ilist As Generic.List(Of Info_PropArea))
            Me.info_profile_areaWALL_and_material = New SortedDictionary(Of String, String)
            Me.Info_Profiles_Walls = New SortedDictionary(Of String, Profile)

            Try
                For Each item As Info_PropArea In ilist

                    Me.info_profile_areaWALL_and_material.Add(item.name,
                                                              item.matprop)

                    ' Same two-decimal thickness string as floors, so 250 becomes "250.00". A
                    ' repeated section name throws, and the Catch leaves both maps filled only up
                    ' to it.
                    Me.Info_Profiles_Walls.Add(item.name,
                                               New Profile With {.ProfileString = $"{item.thickness:0.00}"})

                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' ETABS path. It reads all frame sections and their dimensions, reads material and type
        ''' per section, builds a dynamic profile name per section, and hands the arrays to the
        ''' InfoDB_PropFrames overload of CreateProfiles4Frames.
        ''' </summary>
        Public Sub CreateProfilesBeamClass(CSiReader As CRead_CSiEtabs)
            Dim ret As Integer
            Dim TeklaInfoPropFrames As New InfoDB_PropFrames

            Me.LabelInfoWork.Text = "Reading Frame Properties"

            ' Every reader sets this unit value before reading, so the dimensions, coordinates and
            ' thicknesses handed to Tekla all come in the same units.
            CSiReader.Model.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            'ReadAll Frame prop Infor
            Me.LabelInfoWork.Text = "Reading All Frame Props..."
            ' One call fills the name list, a type array and six dimension arrays, all through
            ' ByRef arguments and aligned by index. The return code is not tested.
            ret = CSiReader.Model.PropFrame.GetAllFrameProperties(TeklaInfoPropFrames.NumberNames,
                                                                  TeklaInfoPropFrames.MyName,
                                                                  TeklaInfoPropFrames.FramePropType1,
                                                                  TeklaInfoPropFrames.T3,
                                                                  TeklaInfoPropFrames.T2,
                                                                  TeklaInfoPropFrames.TF,
                                                                  TeklaInfoPropFrames.TW,
                                                                  TeklaInfoPropFrames.T2B,
                                                                  TeklaInfoPropFrames.TfB)


            Dim names_list As List(Of String) = TeklaInfoPropFrames.MyName.ToList
            Dim t333list As List(Of Double) = TeklaInfoPropFrames.T3.ToList
            Dim t222List As List(Of Double) = TeklaInfoPropFrames.T2.ToList
            Dim t22BList As List(Of Double) = TeklaInfoPropFrames.T2B.ToList
            Dim tWList As List(Of Double) = TeklaInfoPropFrames.TW.ToList
            Dim tFList As List(Of Double) = TeklaInfoPropFrames.TF.ToList
            Dim tFBList As List(Of Double) = TeklaInfoPropFrames.TfB.ToList

            ' Material and type are collected again per name so they line up exactly with
            ' names_list. The type read here, not the one from GetAllFrameProperties, drives the
            ' Select Case below.
            Dim FramePropType1List As New List(Of ETABSv1.eFramePropType)
            Dim MaterialList As New List(Of String)

            For Each name_here As String In names_list
                Dim mat_here As String = String.Empty
                ' Angle is only the starting value of the ByRef argument. It stays if GetTypeOAPI
                ' does not assign a type.
                Dim frame_type_here As ETABSv1.eFramePropType = ETABSv1.eFramePropType.Angle
                ' GetMaterial and GetTypeOAPI fill their second arguments by reference. Each
                ' return code overwrites ret and is not tested.
                ret = CSiReader.Model.PropFrame.GetMaterial(name_here, mat_here)
                ret = CSiReader.Model.PropFrame.GetTypeOAPI(name_here, frame_type_here)
                MaterialList.Add(mat_here)
                FramePropType1List.Add(frame_type_here)
            Next

            ' Matprop is needed both by the cold-formed branch below and by CreateProfiles4Frames,
            ' which reads it by index.
            TeklaInfoPropFrames.Matprop = MaterialList.ToArray
            TeklaInfoPropFrames.FramePropType17 = FramePropType1List.ToArray

            Me.LabelInfoWork.Text = "Reading Frame Dynamic Names"

            Dim Dynamic_Names_list As New List(Of String)
            'read dimensions by section type
            CSiReader.Model.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)

            Dim numbernames As Integer = TeklaInfoPropFrames.NumberNames
            ' NumberNames bounds this loop, so each list built above must hold at least that many
            ' entries.
            For idxSect As Integer = 0 To numbernames - 1

                Dim Dynamic_Name As String = String.Empty
                Dim Section_Name As String = names_list(idxSect)
                Dim Section_type As ETABSv1.eFramePropType = FramePropType1List(idxSect)
                ' Depth t3, width t2, flange thickness tf and web thickness tw are the values
                ' handed to the section classes and the pipe name below.
                Dim t3t3 As Double = t333list(idxSect)
                Dim t2t2 As Double = t222List(idxSect)
                Dim tFt2 As Double = tFList(idxSect)
                Dim tWt3 As Double = tWList(idxSect)

                Select Case Section_type

                    Case ETABSv1.eFramePropType.FilledTube

                        Dim profile As New CPropFrame_ConcreteFilled_PL With {
                                    .ProfileName = Section_Name}
                        ' The concrete-filled tube class receives the model, the four dimensions
                        ' and an empty material string. GetDynamicName then gives the profile
                        ' string from what Get_PropFrame gathered.
                        profile.Get_PropFrame(CSiReader.Model, t3t3, t2t2, tFt2, tWt3, "")
                        Dynamic_Name = profile.GetDynamicName

                    Case ETABSv1.eFramePropType.FilledPipe

                        ' The pipe name is built from depth and wall thickness. For example, t3
                        ' 300 and tw 10 give "CHS300*10".
                        Dynamic_Name = $"CHS{t3t3}*{tWt3}"

                    Case ETABSv1.eFramePropType.BuiltupIHybrid, ETABSv1.eFramePropType.BuiltupUHybrid

                        ' Built-up hybrid sections always get this fixed name, whatever their
                        ' dimensions.
                        Dynamic_Name = "B_WLD_A600*250*10*25"

                    Case ETABSv1.eFramePropType.Cold_C

                        Dim profile As New CPropFrame_ColdFormed_CC With {
                                    .ProfileName = Section_Name}
                        ' The cold-formed C class gets the same four dimensions plus this
                        ' section's material, read at the same index.
                        profile.Get_PropFrame(CSiReader.Model, t3t3, t2t2, tFt2, tWt3, TeklaInfoPropFrames.Matprop(idxSect))

                        Dynamic_Name = profile.GetDynamicName

                    Case Else

                        ' All other section types go to the reader, which writes the dynamic name
                        ' back through its third argument. If it leaves the name empty, the check
                        ' below supplies the fallback.
                        CSiReader.ReadProfile_Dimensions(Section_type, Section_Name, Dynamic_Name)

                End Select


                ' An empty dynamic name gets a fixed fallback, so the dynamic name array stays
                ' index-aligned with MyName.
                If Dynamic_Name.Length = 0 Then
                    Dynamic_Name = "PLACA750*10"
                Else

                End If

                ' Exactly one name is added per section, keeping Dynamic_Names_list index-aligned
                ' with MyName and Matprop.
                Dynamic_Names_list.Add(Dynamic_Name)
            Next
            ' Profiles are created only when at least one section was read.
            If Dynamic_Names_list.Count > 0 Then
                TeklaInfoPropFrames.DynamicNames = Dynamic_Names_list.ToArray
                ' Profiles are built only after every section has a dynamic name. This method has
                ' no Try, so an exception in the loop above reaches the caller and no profile is
                ' created.
                CreateProfiles4Frames(TeklaInfoPropFrames)
            Else

            End If

        End Sub


        ''' <summary>
        ''' Faster CSiBridge path. One Info_PropFrame per section is filled with type, material and
        ''' whatever ReadProfile_Dimensions_faster stores. The list goes to the List overload of
        ''' CreateProfiles4Frames, which keeps each item in SORD_PROPfFRAMES.
        ''' </summary>
        Public Sub CreateProfilesBeamClassFaster(CSiReader As Import.CRead_CSiBridge)
            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            Me.LabelInfoWork.Text = "Reading Frame Properties from CSi"
            Dim ret As Integer
            Dim TeklaInfoPropFrames As New InfoSTRU.InfoDB_PropFrames

            'get names list
            ret = CSiReader.Model.PropFrame.GetNameList(TeklaInfoPropFrames.NumberNames,
                                                        TeklaInfoPropFrames.MyName)

            'get sections from backageDefault
            Dim liBrigeFrames As New List(Of InfoSTRU.Info_PropFrame)
            ' NumberNames from GetNameList bounds the loop, so MyName must be at least that long.
            For item As Integer = 0 To TeklaInfoPropFrames.NumberNames - 1

                Dim frame_here As New InfoSTRU.Info_PropFrame
                frame_here.Name = TeklaInfoPropFrames.MyName(item)
                ' The section type goes straight into the item's FramePropType_CBRID field through
                ' the ByRef argument, and the material follows the same way.
                ret = CSiReader.Model.PropFrame.GetTypeOAPI(frame_here.Name,
                                                            frame_here.FramePropType_CBRID)

                'get mat per section
                ret = CSiReader.Model.PropFrame.GetMaterial(frame_here.Name,
                                                            frame_here.Matprop)

                'get profile dimesions
                CSiReader.ReadProfile_Dimensions_faster(frame_here)
                liBrigeFrames.Add(frame_here)

            Next
            Dim onlyNONpris As IEnumerable(Of InfoSTRU.Info_PropFrame) =
                    liBrigeFrames.Where(Function(m) m.FramePropType_CBRID = 4)

            Me.LabelInfoWork.Text = "Creating Info Frame Properties in Tekla DB"
            Dim lisSectionsBridgeNonPris As List(Of InfoSTRU.Info_PropFrame) = onlyNONpris.ToList
            ' The full list is passed on, so every section gets a profile and a SORD_PROPfFRAMES
            ' entry, whether it is segmented or not.
            CreateProfiles4Frames(liBrigeFrames)

            ' Units are set again on exit, leaving the model in kgf_mm_C for the next reading
            ' step.
            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
        End Sub
        ''' <summary>
        ''' Same flow as the CSiBridge faster path, with the SAP2000 enums. The section type lands
        ''' in FramePropType_SAP20.
        ''' </summary>
        Public Sub CreateProfilesBeamClassFaster(CSiReader As Import.CRead_CSiSAP2000)
            CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
            Me.LabelInfoWork.Text = "Reading Frame Properties from CSi"
            Dim ret As Integer
            Dim TeklaInfoPropFrames As New InfoSTRU.InfoDB_PropFrames

            'get names list
            ret = CSiReader.Model.PropFrame.GetNameList(TeklaInfoPropFrames.NumberNames,
                                                        TeklaInfoPropFrames.MyName)

            'get sections from backageDefault
            Dim lisFrames As New List(Of InfoSTRU.Info_PropFrame)
            For item As Integer = 0 To TeklaInfoPropFrames.NumberNames - 1

                Dim frame_here As New InfoSTRU.Info_PropFrame
                frame_here.Name = TeklaInfoPropFrames.MyName(item)
                ret = CSiReader.Model.PropFrame.GetTypeOAPI(frame_here.Name,
                                                            frame_here.FramePropType_SAP20)

                'get mat per section
                ret = CSiReader.Model.PropFrame.GetMaterial(frame_here.Name,
                                                            frame_here.Matprop)

                'get profile dimesions
                CSiReader.ReadProfile_Dimensions_faster(frame_here)
                lisFrames.Add(frame_here)

            Next

            Me.LabelInfoWork.Text = "Creating Info Frame Properties in Tekla DB"
            ' The List overload stores each item, so beams and braces of these sections can be
            ' split by their segment data.
            CreateProfiles4Frames(lisFrames)
            CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
        End Sub

        ''' <summary>
        ''' CSiBridge path using arrays. Types are read into FramePropType23, and Read_OtherInfo is
        ''' called with the model. Each type is then read again and used to build a dynamic name,
        ''' and the InfoDB_PropFrames overload of CreateProfiles4Frames receives the result.
        ''' </summary>
        Public Sub CreateProfilesBeamClass(CSiReader As CRead_CSiBridge)

            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            Me.LabelInfoWork.Text = "Reading Frame Properties from CSi"
            Dim ret As Integer
            Dim TeklaInfoPropFrames As New InfoSTRU.InfoDB_PropFrames

            ret = CSiReader.Model.PropFrame.GetNameList(TeklaInfoPropFrames.NumberNames,
                                                        TeklaInfoPropFrames.MyName)

            Me.LabelInfoWork.Text = "Reading Frame Proper Types"
            Dim ListOf_SectTypes As New List(Of CSiBridge1.eFramePropType)
            For item As Integer = 0 To TeklaInfoPropFrames.NumberNames - 1

                ' The type starts as Angle and is overwritten through the ByRef argument when the
                ' call assigns it.
                Dim tempframetype As CSiBridge1.eFramePropType = CSiBridge1.eFramePropType.Angle
                ret = CSiReader.Model.PropFrame.GetTypeOAPI(TeklaInfoPropFrames.MyName(item), tempframetype)
                ListOf_SectTypes.Add(tempframetype)

            Next
            ' FramePropType23 holds one type per name, aligned with MyName, for the second loop.
            TeklaInfoPropFrames.FramePropType23 = ListOf_SectTypes.ToArray

            TeklaInfoPropFrames.Read_OtherInfo(CSiReader.Model)

            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)

            Me.LabelInfoWork.Text = "Reading Frame Dynamic Names"

            ' At this point ret is the result of the last GetTypeOAPI in the loop, or of
            ' GetNameList when there were no names. A non-zero result from the last section alone
            ' therefore skips the whole profile step.
            If ret = 0 Then
                Dim Dynamic_name_list As New List(Of String)


                For idx As Integer = 0 To TeklaInfoPropFrames.NumberNames - 1

                    Dim Section_name As String = TeklaInfoPropFrames.MyName(idx)
                    Dim SectiontypeCBrid As CSiBridge1.eFramePropType = TeklaInfoPropFrames.FramePropType23(idx)
                    Dim Sectiontype_dead As CSiBridge1.eFramePropType
                    ' The type is read a second time, by reference, to compare it against the
                    ' value stored in the first loop.
                    ret = CSiReader.Model.PropFrame.GetTypeOAPI(Section_name, Sectiontype_dead)

                    ' When the type re-read now differs from the earlier one, the re-read value is
                    ' used for the dimension lookup.
                    If SectiontypeCBrid.Equals(Sectiontype_dead) Then
                    Else
                        ' Enum ToString gives plain digits only for a value that has no named
                        ' member, so this test is true only for such a value in the first read.
                        ' The re-read value is then replaced by value 46 before the dimension
                        ' lookup.
                        If SectiontypeCBrid.ToString.Equals("62") Then
                            Sectiontype_dead = CType(46, CSiBridge1.eFramePropType)
                        Else

                        End If

                        SectiontypeCBrid = Sectiontype_dead

                    End If

                    Dim Dynamic_name As String = String.Empty

                    CSiReader.ReadProfile_Dimensions(SectiontypeCBrid,
                                                     Section_name,
                                                     Dynamic_name)
                    ' Without dimensions, the section name itself becomes the dynamic profile
                    ' string.
                    If Dynamic_name.Length.Equals(0) Then
                        Dynamic_name = Section_name
                    Else

                    End If

                    ' One name per section keeps DynamicNames aligned with MyName.
                    Dynamic_name_list.Add(Dynamic_name)

                Next
                TeklaInfoPropFrames.DynamicNames = Dynamic_name_list.ToArray


                Me.LabelInfoWork.Text = "Creating Info Frame Properties in Tekla DB"
                ' The InfoDB overload reads MyName, Matprop and DynamicNames by index and stores
                ' Nothing as the section entry.
                CreateProfiles4Frames(TeklaInfoPropFrames)

            Else

            End If
            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)

        End Sub
        ''' <summary>
        ''' SAP2000 array path with its own label. A first pass fills one Info_PropFrame per
        ''' section. A second pass reads type and material again and builds a dynamic profile name
        ''' through ReadProfile_Dimensions. The arrays from the second pass are what
        ''' CreateProfiles4Frames receives.
        ''' </summary>
        Public Sub CreateProfilesBeamClass(CSiReader As Import.CRead_CSiSAP2000,
                                           Label1 As System.Windows.Forms.Label)

            Try
                CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)

                Dim TeklaInfoPropFrames As New InfoSTRU.InfoDB_PropFrames
                'get names list
                Dim ret As Integer = CSiReader.Model.PropFrame.GetNameList(TeklaInfoPropFrames.NumberNames,
                                                             TeklaInfoPropFrames.MyName)
                'sections from databaseFrame
                Dim lisFrames As New List(Of InfoSTRU.Info_PropFrame)
                ' First pass: type, material and dimensions per section are written into the item
                ' through ByRef arguments and ReadProfile_Dimensions_faster.
                For item As Integer = 0 To TeklaInfoPropFrames.NumberNames - 1

                    Dim frame_here As New InfoSTRU.Info_PropFrame
                    frame_here.Name = TeklaInfoPropFrames.MyName(item)

                    Dim frametype As String = String.Empty

                    ret = CSiReader.Model.PropFrame.GetTypeOAPI(frame_here.Name,
                                                                frame_here.FramePropType_SAP20)
                    ret = CSiReader.Model.PropFrame.GetMaterial(frame_here.Name,
                                                                frame_here.Matprop)

                    CSiReader.ReadProfile_Dimensions_faster(frame_here)

                    lisFrames.Add(frame_here)
                Next

                Dim ListOf_SectTypes As New List(Of SAP2000v1.eFramePropType)
                Dim ListOf_Matprop As New List(Of String)
                Dim ListOf_DynamicNames As New List(Of String)
                ' The status text goes to LabelInfoWork here but to Label1 further down, so the
                ' two labels show different steps of the same run.
                Me.LabelInfoWork.Text = "Reading DataBase PropFrames"
                For Each framename As String In TeklaInfoPropFrames.MyName

                    Dim SectionType As SAP2000v1.eFramePropType = SAP2000v1.eFramePropType.Angle
                    Dim Matprop As String = String.Empty
                    Dim profile_name As String = String.Empty

                    ' Second pass over the same names. Type and material are read again by
                    ' reference, in MyName order, so ListOf_Matprop lines up with MyName.
                    ret = CSiReader.Model.PropFrame.GetTypeOAPI(framename, SectionType)
                    ret = CSiReader.Model.PropFrame.GetMaterial(framename, Matprop)
                    ListOf_Matprop.Add(Matprop)

                    CSiReader.ReadProfile_Dimensions(SectionType, framename, profile_name)


                    ' Matprop is reassigned on every pass. After the last pass it holds one
                    ' material per name.
                    TeklaInfoPropFrames.Matprop = ListOf_Matprop.ToArray

                    ' An empty profile name gets a fixed fallback, keeping DynamicNames aligned
                    ' with MyName by index.
                    If profile_name.Length > 0 Then
                        ListOf_DynamicNames.Add(profile_name)
                    Else
                        ListOf_DynamicNames.Add("PL75*10")
                    End If

                Next

                TeklaInfoPropFrames.DynamicNames = ListOf_DynamicNames.ToArray
                Label1.Text = "Creating DataBase Info In Tekla"

                ' The array holds one entry per name read, so this skips the profile step only
                ' when GetNameList returned no names.
                If (TeklaInfoPropFrames.DynamicNames.Count > 0) Then
                    CreateProfiles4Frames(TeklaInfoPropFrames)
                Else
                End If
            Catch ex As Exception
                ' Only the message is shown. A failure before CreateProfiles4Frames leaves the
                ' profile maps as they were, and a failure inside it ends in that method's own
                ' Catch.
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        End Sub
        ''' <summary>
        ''' Faster SAP2000 variant with its own label. The first pass fills each item's
        ''' ProfileString_DYNAMIC through ReadProfile_Dimensions. The second pass, the same as in
        ''' CreateProfilesBeamClass, builds the arrays that reach the InfoDB overload of
        ''' CreateProfiles4Frames.
        ''' </summary>
        Public Sub CreateProfilesBeamClassFaster(CSiReader As Import.CRead_CSiSAP2000,
                                                           Label1 As System.Windows.Forms.Label)

            Try
                CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)

                Dim TeklaInfoPropFrames As New InfoSTRU.InfoDB_PropFrames
                'get names list
                Dim ret As Integer = CSiReader.Model.PropFrame.GetNameList(TeklaInfoPropFrames.NumberNames,
                                                             TeklaInfoPropFrames.MyName)
                'sections from databaseFrame
                Dim lisFrames As New List(Of InfoSTRU.Info_PropFrame)
                For item As Integer = 0 To TeklaInfoPropFrames.NumberNames - 1

                    Dim frame_here As New InfoSTRU.Info_PropFrame
                    frame_here.Name = TeklaInfoPropFrames.MyName(item)

                    Dim frametype As String = String.Empty

                    ret = CSiReader.Model.PropFrame.GetTypeOAPI(frame_here.Name,
                                                                frame_here.FramePropType_SAP20)
                    ret = CSiReader.Model.PropFrame.GetMaterial(frame_here.Name,
                                                                frame_here.Matprop)

                    ' The third argument is passed by reference, so the reader writes the dynamic
                    ' profile string straight into the item.
                    CSiReader.ReadProfile_Dimensions(frame_here.FramePropType_SAP20,
                                                     frame_here.Name,
                                               frame_here.ProfileString_DYNAMIC)
                    ' An empty dynamic string gets the same fixed fallback, so every frame carries
                    ' a profile string.
                    If frame_here.ProfileString_DYNAMIC.Length > 0 Then

                        frame_here.ProfileString_DYNAMIC = frame_here.ProfileString_DYNAMIC
                    Else
                        frame_here.ProfileString_DYNAMIC = "PL75*10"
                    End If

                    lisFrames.Add(frame_here)
                Next

                Dim ListOf_SectTypes As New List(Of SAP2000v1.eFramePropType)
                Dim ListOf_Matprop As New List(Of String)
                Dim ListOf_DynamicNames As New List(Of String)
                Me.LabelInfoWork.Text = "Reading DataBase PropFrames"
                ' Second pass in MyName order, so the material and dynamic name lists stay aligned
                ' with MyName by index.
                For Each framename As String In TeklaInfoPropFrames.MyName

                    Dim SectionType As SAP2000v1.eFramePropType = SAP2000v1.eFramePropType.Angle
                    Dim Matprop As String = String.Empty
                    Dim profile_name As String = String.Empty

                    ret = CSiReader.Model.PropFrame.GetTypeOAPI(framename, SectionType)
                    ret = CSiReader.Model.PropFrame.GetMaterial(framename, Matprop)
                    ListOf_Matprop.Add(Matprop)

                    CSiReader.ReadProfile_Dimensions(SectionType, framename, profile_name)


                    TeklaInfoPropFrames.Matprop = ListOf_Matprop.ToArray

                    If profile_name.Length > 0 Then
                        ListOf_DynamicNames.Add(profile_name)
                    Else
                        ListOf_DynamicNames.Add("PL75*10")
                    End If

                Next

                TeklaInfoPropFrames.DynamicNames = ListOf_DynamicNames.ToArray
                Label1.Text = "Creating DataBase Info In Tekla"

                If (TeklaInfoPropFrames.DynamicNames.Count > 0) Then
                    CreateProfiles4Frames(TeklaInfoPropFrames)
                Else
                End If
            Catch ex As Exception
                ' Only the exception message is shown, without the stack trace that the other
                ' handlers print.
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        End Sub

#End Region

#Region "CASCARONES"
#Region "PLATES"

        ''' <summary>
        ''' ETABS area properties are sorted into floors, decks and walls by asking the model for
        ''' each kind in turn. Floors and decks end up in the floor maps, and walls in the wall
        ''' maps. A name can be recognised by several calls and then appear in more than one list.
        ''' </summary>
        Public Sub CreateProfilesContourPlateClass(CSiReader As CRead_CSiEtabs,
                                                   Label1 As System.Windows.Forms.Label)

            Try
                Dim ret As Integer
                Dim TeklaInfoPropAreas As New InfoDB_PropAreas
                'obtain properties from BD
                ret = CSiReader.Model.PropArea.GetNameList(TeklaInfoPropAreas.NumberNames,
                                                TeklaInfoPropAreas.MyName)

                ' lisSect1 collects plain, waffle and ribbed slabs, lisSect2 collects decks, and
                ' lisSect3 collects walls.
                Dim lisSect1 As New List(Of Info_PropArea)
                Dim lisSect2 As New List(Of Info_PropArea)
                Dim lisSect3 As New List(Of Info_PropArea)

                Label1.Text = "Reading DataBase PropArea"
                For i As Integer = 0 To TeklaInfoPropAreas.NumberNames - 1

                    Dim SecName As String = TeklaInfoPropAreas.MyName(i)

                    ' Separate objects per kind keep one call's results from overwriting
                    ' another's, except for SectionSlab_slab, which the waffle, ribbed and deck
                    ' branches share.
                    Dim SectionSlab As New Info_PropArea With {
                        .name = SecName
                    }
                    Dim SectionSlab_slab As New Info_PropArea With {
                        .name = SecName
                    }
                    Dim SectionSlab_Waffle As New Info_Slab_Waffle With {
                        .Name = SecName
                    }
                    Dim SectionSlab_Ribbed As New Info_Slab_Ribbed With {
                        .Name = SecName
                    }
                    Dim SectionSlab_Deck As New Info_Deck With {
                        .Name = SecName
                    }

                    Dim SectionWall As New Info_PropArea With {
                        .name = SecName
                    }


                    ' Each name is tried in turn as waffle, ribbed, deck, wall and plain slab. A
                    ' return of 0 means the call recognised that type.
                    Dim WaffleAndSlaba As Boolean = False
                    ret = CSiReader.Model.PropArea.GetSlabWaffle(SectionSlab_Waffle.Name,
                                                                 SectionSlab_Waffle.OverallDepth,
                                                                 SectionSlab_Waffle.SlabThickness,
                                                                 SectionSlab_Waffle.StemWidthTop,
                                                                 SectionSlab_Waffle.StemWidthBot,
                                                                 SectionSlab_Waffle.RibSpacingDir1,
                                                                 SectionSlab_Waffle.RibSpacingDir2)

                    If ret = 0 Then
                        ' GetSlab supplies the material and the other shell values for the waffle
                        ' section. Its thickness is then replaced.
                        ret = CSiReader.Model.PropArea.GetSlab(SecName,
                                                               SectionSlab_slab.slabtype01,
                                                               SectionSlab_slab.eshelltype01,
                                                               SectionSlab_slab.matprop,
                                                               SectionSlab_slab.thickness,
                                                               SectionSlab_slab.color,
                                                               SectionSlab_slab.Notes,
                                                               SectionSlab_slab.GUID)
                        ' For waffle slabs the overall depth replaces the slab thickness GetSlab
                        ' returned, so the plate covers the full rib depth.
                        SectionSlab_slab.thickness = SectionSlab_Waffle.OverallDepth

                        WaffleAndSlaba = True
                        lisSect1.Add(SectionSlab_slab)

                    Else

                    End If

                    ret = CSiReader.Model.PropArea.GetSlabRibbed(SectionSlab_Ribbed.Name,
                                                                 SectionSlab_Ribbed.OverallDepth,
                                                                 SectionSlab_Ribbed.SlabThickness,
                                                                 SectionSlab_Ribbed.StemWidthTop,
                                                                 SectionSlab_Ribbed.StemWidthBot,
                                                                 SectionSlab_Ribbed.RibSpacing,
                                                                 SectionSlab_Ribbed.RibsParallelTo)

                    If ret = 0 Then
                        ret = CSiReader.Model.PropArea.GetSlab(SecName,
                                                               SectionSlab_slab.slabtype01,
                                                               SectionSlab_slab.eshelltype01,
                                                               SectionSlab_slab.matprop,
                                                               SectionSlab_slab.thickness,
                                                               SectionSlab_slab.color,
                                                               SectionSlab_slab.Notes,
                                                               SectionSlab_slab.GUID)
                        ' Same as for waffle slabs, the overall rib depth replaces the slab
                        ' thickness.
                        SectionSlab_slab.thickness = SectionSlab_Ribbed.OverallDepth

                        lisSect1.Add(SectionSlab_slab)
                        WaffleAndSlaba = True
                    Else

                    End If


                    ' GetDeck fills type, material and thickness by reference, and the deck type
                    ' decides which detail call follows.
                    ret = CSiReader.Model.PropArea.GetDeck(SectionSlab_Deck.Name,
                                                           SectionSlab_Deck.DeckType,
                                                           SectionSlab_Deck.Eshelltype17,
                                                           SectionSlab_Deck.Matprop,
                                                           SectionSlab_Deck.Thickness,
                                                           SectionSlab_Deck.Color,
                                                           SectionSlab_Deck.Notes,
                                                           SectionSlab_Deck.GUID)

                    If ret = 0 Then

                        ' The waffle, ribbed and deck branches all fill the same SectionSlab_slab
                        ' object. A later branch overwrites the material and thickness set by an
                        ' earlier one.
                        SectionSlab_slab.matprop = SectionSlab_Deck.Matprop
                        SectionSlab_slab.thickness = SectionSlab_Deck.Thickness

                        Select Case SectionSlab_Deck.DeckType
                            Case ETABSv1.eDeckType.Filled

                                ret = CSiReader.Model.PropArea.GetDeckFilled(SecName,
                                                                             SectionSlab_Deck.SlabDepth,
                                                                             SectionSlab_Deck.RibDepth,
                                                                             SectionSlab_Deck.RibWidthTop,
                                                                             SectionSlab_Deck.RibWidthBot,
                                                                             SectionSlab_Deck.RibSpacing,
                                                                             SectionSlab_Deck.ShearThickness,
                                                                             SectionSlab_Deck.UnitWeight,
                                                                             SectionSlab_Deck.ShearStudDia,
                                                                             SectionSlab_Deck.ShearStudHt,
                                                                             SectionSlab_Deck.ShearStudFu)
                                ' Filled deck thickness is the concrete above the ribs plus the
                                ' rib depth. For example, 100 plus 75 gives 175.
                                SectionSlab_slab.thickness = SectionSlab_Deck.SlabDepth + SectionSlab_Deck.RibDepth

                            Case ETABSv1.eDeckType.SolidSlab

                                ' For a solid-slab deck only the slab depth counts, so a depth of
                                ' 150 gives a plate 150 thick.
                                ret = CSiReader.Model.PropArea.GetDeckSolidSlab(SecName,
                                                                                SectionSlab_Deck.SlabDepth,
                                                                                SectionSlab_Deck.ShearStudDia,
                                                                                SectionSlab_Deck.ShearStudHt,
                                                                                SectionSlab_Deck.ShearStudFu)
                                SectionSlab_slab.thickness = SectionSlab_Deck.SlabDepth

                            Case ETABSv1.eDeckType.Unfilled

                                ret = CSiReader.Model.PropArea.GetDeckUnfilled(SecName,
                                                                               SectionSlab_Deck.RibDepth,
                                                                               SectionSlab_Deck.RibWidthTop,
                                                                               SectionSlab_Deck.RibWidthBot,
                                                                               SectionSlab_Deck.RibSpacing,
                                                                               SectionSlab_Deck.ShearThickness,
                                                                               SectionSlab_Deck.UnitWeight)
                                ' An unfilled deck has no concrete above the ribs, so only the rib
                                ' depth is used.
                                SectionSlab_slab.thickness = SectionSlab_Deck.RibDepth

                            ' Deck types not listed above get material "DUMMY" and a fixed
                            ' thickness of 100.
                            Case Else
                                SectionSlab_slab.matprop = "DUMMY"
                                SectionSlab_slab.thickness = 100.0

                        End Select
                        ' A deck section goes into the deck list. If it was also recognised as
                        ' waffle or ribbed, the same object is already in the floor list.
                        lisSect2.Add(SectionSlab_slab)
                    Else

                    End If
                    ' GetWall fills the wall object by reference. A name that is not a wall leaves
                    ' ret non-zero.
                    ret = CSiReader.Model.PropArea.GetWall(SectionWall.name,
                                                           SectionWall.wallprop01,
                                                           SectionWall.eshelltype01,
                                                           SectionWall.matprop,
                                                           SectionWall.thickness,
                                                           SectionWall.color,
                                                           SectionWall.Notes,
                                                           SectionWall.GUID)
                    ' Only names that GetWall recognises become wall sections. Every other name is
                    ' ignored here.
                    If ret.Equals(0) Then
                        lisSect3.Add(SectionWall)
                    Else
                        'do nothing
                    End If

                    ' Plain slabs are read last into their own object, so the thickness here is
                    ' exactly what GetSlab reports.
                    ret = CSiReader.Model.PropArea.GetSlab(SecName,
                                                               SectionSlab.slabtype01,
                                                               SectionSlab.eshelltype01,
                                                               SectionSlab.matprop,
                                                               SectionSlab.thickness,
                                                               SectionSlab.color,
                                                               SectionSlab.Notes,
                                                               SectionSlab.GUID)
                    If ret.Equals(0) Then
                        ' Waffle and ribbed sections also answer GetSlab. The flag keeps them from
                        ' being added to the floor list a second time.
                        If WaffleAndSlaba.Equals(False) Then

                            lisSect1.Add(SectionSlab)
                        Else

                        End If
                    Else

                    End If

                Next

                ' Floor and deck sections go in one call because CreateProfiles4Floors replaces
                ' its maps every time it runs.
                If lisSect1.Count > 0 Then
                    If lisSect2.Count > 0 Then
                        ' The deck sections join the floor list. A name present in both lists
                        ' makes CreateProfiles4Floors throw on the repeated key and stop in its
                        ' own Catch.
                        lisSect1.AddRange(lisSect2.ToArray)
                    Else
                    End If
                    Label1.Text = "Floors: Creating DataBase Info in Tekla"
                    CreateProfiles4Floors(lisSect1)
                Else

                End If

                If lisSect3.Count > 0 Then
                    Label1.Text = "Walls: Creating DataBase Info in Tekla"
                    CreateProfiles4Walls(lisSect3)
                Else
                End If

            Catch ex As Exception
                ' Any exception from the API calls ends the scan, and the lists built so far are
                ' not passed on.
                MessageBox.Show(ex.ToString)
            End Try

        End Sub
        ''' <summary>
        ''' Every area property read here becomes a floor section. The wall reader goes over the
        ''' same names again, so one property can end up in both the floor and the wall maps.
        ''' </summary>
        Public Sub CreateProfilesContourPlateClass(CSiReader As Import.CRead_CSiSAP2000, Label1 As System.Windows.Forms.Label)

            Dim ret As Integer = -1
            Dim mynameListObj As New NameListCounter
            Dim lisSect1 As New List(Of Info_PropArea)
            Dim lisSect2 As New SortedDictionary(Of String,
                                                    Info_PropArea)
            CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
            ' NumberOfElements and MyNames are filled by reference. Profiles are built only when
            ' the call returns 0, and otherwise the floor maps keep their previous contents.
            ret = CSiReader.Model.PropArea.GetNameList(mynameListObj.NumberOfElements,
                                                       mynameListObj.MyNames)
            If ret.Equals(0) Then

                For Each areaname As String In mynameListObj.MyNames

                    Dim tempSect As New Info_PropArea With {.name = areaname}

                    ret = CSiReader.Model.PropArea.GetShell(tempSect.name,
                                                            tempSect.shelltype,
                                                            tempSect.matprop,
                                                            tempSect.matAng,
                                                            tempSect.thickness,
                                                            tempSect.bending,
                                                            tempSect.color,
                                                            tempSect.Notes,
                                                            tempSect.GUID)
                    ' Every shell is added whatever GetShell returned, so all area properties
                    ' become floor sections. lisSect2.Add throws on a repeated name, and this
                    ' method has no Try.
                    lisSect2.Add(tempSect.name, tempSect)
                    lisSect1.Add(tempSect)

                Next
                'Create database shells floors
                CreateProfiles4Floors(lisSect1)
            Else

            End If

        End Sub
        ''' <summary>
        ''' Walls are read from the same SAP2000 area properties as floors. When a name is in both
        ''' maps, the wall builder takes the wall entry.
        ''' </summary>
        Public Sub CreateProfilesContourPlateClassWalls(CSiReader As Import.CRead_CSiSAP2000, Label1 As System.Windows.Forms.Label)

            Dim ret As Integer = -1
            Dim mynameListObj As New NameListCounter
            Dim lisSect1 As New List(Of Info_PropArea)

            CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
            ret = CSiReader.Model.PropArea.GetNameList(mynameListObj.NumberOfElements,
                                                       mynameListObj.MyNames)
            If ret.Equals(0) Then

                For Each areaname As String In mynameListObj.MyNames

                    Dim tempSect As New Info_PropArea With {.name = areaname}

                    ret = CSiReader.Model.PropArea.GetShell(tempSect.name,
                                                            tempSect.shelltype,
                                                            tempSect.matprop,
                                                            tempSect.matAng,
                                                            tempSect.thickness,
                                                            tempSect.bending,
                                                            tempSect.color,
                                                            tempSect.Notes,
                                                            tempSect.GUID)


                    ' Unlike the floor reader, a shell enters the wall list only when GetShell
                    ' returned 0.
                    If ret.Equals(0) Then
                        ' CreateProfiles4Walls runs whenever GetNameList returned 0, even if no
                        ' shell was accepted, and then replaces the wall maps with empty ones.
                        lisSect1.Add(tempSect)
                    Else
                    End If

                Next

                'Create database shells walls
                CreateProfiles4Walls(lisSect1)
            Else
            End If

        End Sub


        ''' <summary>
        ''' CSiBridge counterpart of the SAP2000 floor reader. The floor maps are rebuilt only when
        ''' at least one name was returned.
        ''' </summary>
        Public Sub CreateProfilesContourPlateClass(CSiReader As Import.CRead_CSiBridge)
            Dim ret As Integer
            Dim mynameListObj As New NameListCounter
            Dim listofLSect As New SortedDictionary(Of String, Info_PropArea)

            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            Me.LabelInfoWork.Text = "Reading Horizontal Shells from CSi"
            ret = CSiReader.Model.PropArea.GetNameList(mynameListObj.NumberOfElements,
                                                       mynameListObj.MyNames)

            ' The check uses the element count, not the return code of GetNameList.
            If mynameListObj.NumberOfElements > 0 Then
                Dim temp As New List(Of Info_PropArea)
                For Each areaname As String In mynameListObj.MyNames

                    Dim tempSect As New Info_PropArea With {.name = areaname}

                    ret = CSiReader.Model.PropArea.GetShell(tempSect.name,
                                                            tempSect.shelltype,
                                                            tempSect.matprop,
                                                            tempSect.matAng,
                                                            tempSect.thickness,
                                                            tempSect.bending,
                                                            tempSect.color,
                                                            tempSect.Notes,
                                                            tempSect.GUID)
                    ' Every shell becomes a floor section even when GetShell fails. A repeated
                    ' name throws on the Add.
                    listofLSect.Add(tempSect.name, tempSect)
                    temp.Add(tempSect)
                Next

                'Create database shells floors
                Me.LabelInfoWork.Text = "Creating Info Profiles in Tekla DB"
                CreateProfiles4Floors(temp)
            Else
            End If
        End Sub
        ''' <summary>
        ''' CSiBridge wall reader. Only shells that GetShell accepts are kept, and
        ''' CreateProfiles4Walls then replaces the wall maps even if that list is empty.
        ''' </summary>
        Public Sub CreateProfilesContourPlateClassWalls(CSiReader As Import.CRead_CSiBridge)

            Dim ret As Integer
            Dim mynameListObj As New NameListCounter

            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            Me.LabelInfoWork.Text = "Reading Vertical Shells from CSi"
            ret = CSiReader.Model.PropArea.GetNameList(mynameListObj.NumberOfElements,
                                                       mynameListObj.MyNames)

            If mynameListObj.NumberOfElements > 0 Then
                Dim temp As New List(Of Info_PropArea)
                For Each areaname As String In mynameListObj.MyNames

                    Dim tempSect As New Info_PropArea With {.name = areaname}

                    ret = CSiReader.Model.PropArea.GetShell(tempSect.name,
                                                            tempSect.shelltype,
                                                            tempSect.matprop,
                                                            tempSect.matAng,
                                                            tempSect.thickness,
                                                            tempSect.bending,
                                                            tempSect.color,
                                                            tempSect.Notes,
                                                            tempSect.GUID)
                    If ret.Equals(0) Then
                        temp.Add(tempSect)
                    Else
                    End If
                Next

                'Create database shells Walls
                Me.LabelInfoWork.Text = "Creating Info Profiles in Tekla DB"
                CreateProfiles4Walls(temp)

            Else
            End If

        End Sub

#End Region
#End Region

#Region "Create Grids"
        ''' <summary>
        ''' ETABS grids. Each grid system name is looked up through the reader and written as a
        ''' Cartesian or radial Tekla grid, and each grid is committed on its own.
        ''' </summary>
        Public Sub CreateGridSystem(CSiReader As Import.CRead_CSiEtabs)

            Dim ret As Integer
            Dim myNamesListinfo As New NameListCounter

            Me.LabelInfoWork.Text = "Reading List of GridSystems from CSi"
            ret = CSiReader.GetNameList_Of_Grids(myNamesListinfo.NumberOfElements,
                                                 myNamesListinfo.MyNames)
            ' An empty name list writes no grid. The return code of the name call is not used.
            If myNamesListinfo.NumberOfElements > 0 Then
                For Each gridname As String In myNamesListinfo.MyNames
                    ' The Boolean result is dropped, so a failed grid shows only on the status
                    ' label or in a message box.
                    Create_GridSystem(gridname, CSiReader)
                Next

            End If
        End Sub
        ''' <summary>
        ''' Writes grids from grid descriptions prepared elsewhere. A Nothing array throws at Count,
        ''' and this method does not catch it.
        ''' </summary>
        Public Sub CreateGridSystem(MyNames() As InfoSTRU.sInfo_GridAdvanced)


            If MyNames.Count > 0 Then
                For Each item In MyNames
                    Create_GridSystem(item)
                Next
            Else

            End If

        End Sub

        ''' <summary>
        ''' Picks the Cartesian or the radial writer from IsCartesian and returns its result. An
        ''' exception raised here shows a message and returns False.
        ''' </summary>
        Protected Function Create_GridSystem(sinfo As InfoSTRU.sInfo_GridAdvanced) As Boolean
            Dim ret As Boolean = False
            Try

                ' Labels and coordinates come ready-made as strings from sInfo. The radial branch
                ' uses the story strings with origin Z 0.
                If sinfo.IsCartesian Then
                    ' The Cartesian branch passes the stored origin Z and the prepared label and
                    ' coordinate strings as they are.
                    ret = WriteNewGridSys(sinfo.Name,
                                          sinfo.Xo,
                                          sinfo.Yo,
                                          sinfo.Zo,
                                          sinfo.xxL,
                                          sinfo.yyL,
                                          sinfo.zzL,
                                          sinfo.xxC,
                                          sinfo.yyC,
                                          sinfo.zzC)

                Else
                    ret = WriteNewGridSysRadial(sinfo.Name,
                                                sinfo.Xo,
                                                sinfo.Yo,
                                                0,
                                                sinfo.IGridRad.ToTekla_X_Labels,
                                                sinfo.IGridRad.ToTekla_Y_Labels,
                                                sinfo.infoStories.ToTekla_Z_Labels,
                                                sinfo.IGridRad.ToTekla_X_coord,
                                                sinfo.IGridRad.ToTekla_Y_coord,
                                                sinfo.infoStories.ToTekla_Z_Ordinate)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return ret
        End Function
        ''' <summary>
        ''' Fetches the description of one ETABS grid and dispatches on its type string.
        ''' </summary>
        Protected Function Create_GridSystem(GridName As String,
                                             CSiReader As Import.CRead_CSiEtabs) As Boolean

            Dim ret As Boolean = False
            Try

                Dim infoGrid As InfoSTRU.sInfo_GridAdvanced = CSiReader.GetInfoGrid(GridName)

                ' The match is an exact, case-sensitive string comparison. A grid that is neither
                ' "Cartesian" nor "Cylindrical" writes nothing and returns False.
                If infoGrid.GridSysType.Equals("Cartesian") Then
                    ' Origin Z is fixed at 0 for ETABS Cartesian grids, and the levels come from
                    ' the story strings instead.
                    ret = WriteNewGridSys(infoGrid.Name,
                                          infoGrid.Xo,
                                          infoGrid.Yo,
                                          0,
                                          infoGrid.IGridRect.ToTekla_X_Labels,
                                          infoGrid.IGridRect.ToTekla_Y_Labels,
                                          infoGrid.infoStories.ToTekla_Z_Labels,
                                          infoGrid.IGridRect.ToTekla_X_coord,
                                          infoGrid.IGridRect.ToTekla_Y_coord,
                                          infoGrid.infoStories.ToTekla_Z_Ordinate)

                End If
                ' The two tests are separate Ifs. One string cannot equal both values, so at most
                ' one writer runs.
                If infoGrid.GridSysType.Equals("Cylindrical") Then
                    ret = WriteNewGridSysRadial(infoGrid.Name,
                                              infoGrid.Xo,
                                              infoGrid.Yo,
                                              0,
                                              infoGrid.IGridRad.ToTekla_X_Labels,
                                              infoGrid.IGridRad.ToTekla_Y_Labels,
                                              infoGrid.infoStories.ToTekla_Z_Labels,
                                              infoGrid.IGridRad.ToTekla_X_coord,
                                              infoGrid.IGridRad.ToTekla_Y_coord,
                                              infoGrid.infoStories.ToTekla_Z_Ordinate)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Return ret

        End Function
        ''' <summary>
        ''' CSiBridge grids dispatch on IsCartesian, as the sInfo overload does, with the
        ''' description read through the reader.
        ''' </summary>
        Protected Function Create_GridSystem(GridName As String,
                                     CSiReader As Import.CRead_CSiBridge) As Boolean

            Dim ret As Boolean = False
            Try

                Dim infoGrid As InfoSTRU.sInfo_GridAdvanced = CSiReader.GetInfoGrid(GridName)

                If infoGrid.IsCartesian Then
                    ret = WriteNewGridSys(infoGrid.Name,
                                          infoGrid.Xo,
                                          infoGrid.Yo,
                                          infoGrid.Zo,
                                          infoGrid.xxL,
                                          infoGrid.yyL,
                                          infoGrid.zzL,
                                          infoGrid.xxC,
                                          infoGrid.yyC,
                                          infoGrid.zzC)

                Else
                    ret = WriteNewGridSysRadial(infoGrid.Name,
                                                infoGrid.Xo,
                                                infoGrid.Yo,
                                                0,
                                                infoGrid.IGridRad.ToTekla_X_Labels,
                                                infoGrid.IGridRad.ToTekla_Y_Labels,
                                                infoGrid.infoStories.ToTekla_Z_Labels,
                                                infoGrid.IGridRad.ToTekla_X_coord,
                                                infoGrid.IGridRad.ToTekla_Y_coord,
                                                infoGrid.infoStories.ToTekla_Z_Ordinate)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return ret

        End Function

        ''' <summary>
        ''' Builds a Tekla Cartesian grid from an origin and six prepared strings, inserts it, and
        ''' commits the model only when the insert succeeded.
        ''' </summary>
        Protected Function WriteNewGridSys(Name As String,
                                           Xo As Double,
                                           Yo As Double,
                                           Zo As Double,
                                           XLabel As String,
                                           YLabel As String,
                                           ZLabel As String,
                                           XCoord As String,
                                           YCoord As String,
                                           ZCoord As String) As Boolean
            Dim ret As Boolean = False
            Try
                Me.LabelInfoWork.Text = "Writing Info Cartesian Grid...."
                ' The label and coordinate strings go to the grid unchanged, so their format is
                ' set entirely by whatever built them.
                Dim temppp As New Tekla.Structures.Model.Grid With
                    {
                    .Name = Name,
                    .Origin = New Tekla.Structures.Geometry3d.Point(Xo, Yo, Zo),
                    .LabelX = XLabel,
                    .LabelY = YLabel,
                    .LabelZ = ZLabel,
                    .CoordinateX = XCoord,
                    .CoordinateY = YCoord,
                    .CoordinateZ = ZCoord
                    }
                ' After a successful Insert, ret takes the CommitChanges result, so True means the
                ' grid was both inserted and committed.
                ret = temppp.Insert()

                If ret.Equals(True) Then
                    Me.LabelInfoWork.Text = "Grid Insertion ok"
                    ' CommitChanges runs once per grid, so each grid is committed before the next
                    ' one is written.
                    ret = Me.Myteklamodel.CommitChanges
                Else
                    Me.LabelInfoWork.Text = "Grid Insertion failed"
                End If


            Catch ex As Exception
                ' If CommitChanges throws, ret still holds True from Insert, and the method
                ' returns True.
                MessageBox.Show(ex.ToString)
            End Try
            Return ret
        End Function
        ''' <summary>
        ''' Radial counterpart. The X strings become the radial labels and coordinates, the Y
        ''' strings the angular ones, and Z keeps its meaning.
        ''' </summary>
        Protected Function WriteNewGridSysRadial(Name As String,
                                           Xo As Double,
                                           Yo As Double,
                                           Zo As Double,
                                           XLabel As String,
                                           YLabel As String,
                                           ZLabel As String,
                                           XCoord As String,
                                           YCoord As String,
                                           ZCoord As String) As Boolean
            Dim ret As Boolean = False
            Try
                Me.LabelInfoWork.Text = "Writing Info Radial Grid...."
                Dim temppp As New Tekla.Structures.Model.RadialGrid With
                    {
                    .Name = Name,
                    .Origin = New Tekla.Structures.Geometry3d.Point(Xo, Yo, Zo),
                    .RadialLabels = XLabel,
                    .AngularLabels = YLabel,
                    .LabelZ = ZLabel,
                    .RadialCoordinates = XCoord,
                    .AngularCoordinates = YCoord,
                    .CoordinateZ = ZCoord
                    }
                ' As for cartesian grids, True means inserted and committed, and False leaves the
                ' failure message on the label.
                ret = temppp.Insert()

                If ret.Equals(True) Then
                    Me.LabelInfoWork.Text = "Grid Insertion ok"
                    ret = Me.Myteklamodel.CommitChanges
                Else
                    Me.LabelInfoWork.Text = "Grid Insertion failed"
                End If


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return ret
        End Function

#End Region


#Region "Convert DataBase Info from Versions into TeklaInfo"

#Region "PointObjects"

        ''' <summary>
        ''' ETABS points come in one call as parallel arrays in the Global system and go to the
        ''' array overload of CreateInfoPoints.
        ''' </summary>
        Public Sub CreateDBInfPoints(CSiReader As CRead_CSiEtabs)
            CSiReader.Model.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            Dim TeklaInfoPoints As New Info_DB_PointObjects
            'model base points
            Dim ret As Integer = CSiReader.Model.PointObj.GetAllPoints(TeklaInfoPoints.NumberNames,
                                                       TeklaInfoPoints.MyName,
                                                       TeklaInfoPoints.X,
                                                       TeklaInfoPoints.Y,
                                                       TeklaInfoPoints.Z,
                                                       "Global")
            ' Points are rebuilt only on success. On failure MySORD_DB_Points keeps whatever it
            ' held before.
            If ret.Equals(0) Then
                CreateInfoPoints(TeklaInfoPoints)
            Else

            End If
        End Sub
        ''' <summary>
        ''' SAP2000 reads the names first and then makes one coordinate call per point. The results
        ''' go through the dictionary overload of CreateInfoPoints, which swallows its own errors.
        ''' </summary>
        Public Sub CreateDBInfPoints(CSiReader As CRead_CSiSAP2000)
            'SAP/ NO READ LOCALS
            CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
            Dim TeklaInfoPoints As New SortedDictionary(Of String, Info_Point)

            Dim myInfoPoints As New Info_DB_PointObjects
            Dim ret As Integer = CSiReader.Model.PointObj.GetNameList(myInfoPoints.NumberNames,
                                                                 myInfoPoints.MyName)
            Dim pointsList As New List(Of Info_Point)

            ' Points are fetched one call at a time in MyName order.
            For Each pointLabel As String In myInfoPoints.MyName

                Dim pointobj As New Info_Point With {.Name = pointLabel}

                ' The return code is not checked. The point is added whatever GetCoordCartesian
                ' returned.
                ret = CSiReader.Model.PointObj.GetCoordCartesian(pointobj.Name,
                                                                pointobj.X,
                                                                pointobj.Y,
                                                                pointobj.Z,
                                                                "Global")
                pointsList.Add(pointobj)
                ' A repeated name throws out of this method, which has no Try, before
                ' CreateInfoPoints runs.
                TeklaInfoPoints.Add(pointLabel, pointobj)
            Next
            CreateInfoPoints(TeklaInfoPoints)

        End Sub
        ''' <summary>
        ''' Same per-point reading as SAP2000, using the CSiBridge model and unit enum.
        ''' </summary>
        Public Sub CreateDBInfPoints(CSiReader As Import.CRead_CSiBridge)
            CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            Dim ret As Integer
            Dim TeklaInfoPoints As New SortedDictionary(Of String, Info_Point)
            Dim myInfoPoints As New Info_DB_PointObjects
            ret = CSiReader.Model.PointObj.GetNameList(myInfoPoints.NumberNames,
                                                       myInfoPoints.MyName)
            Dim pointsList As New List(Of Info_Point)

            For Each pointLabel As String In myInfoPoints.MyName

                Dim pointobj As New Info_Point With {.Name = pointLabel}

                ret = CSiReader.Model.PointObj.GetCoordCartesian(pointobj.Name,
                                                                pointobj.X,
                                                                pointobj.Y,
                                                                pointobj.Z,
                                                                "Global")
                pointsList.Add(pointobj)
                TeklaInfoPoints.Add(pointLabel, pointobj)
            Next
            CreateInfoPoints(TeklaInfoPoints)
        End Sub


#End Region

#Region "FrameObjects"
        ''' <summary>
        ''' ETABS frames. One GetAllFrames call fills aligned arrays for names, section, story, end
        ''' points, angle, offsets and cardinal point. Read_Complete_Info turns them into the
        ''' per-frame map, and that map becomes MySORD_FrameObj.
        ''' </summary>
        Public Sub CreateDBFrameObj(CSiReader As CRead_CSiEtabs)
            CSiReader.Model.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            Dim TeklaInfoFrameObjs As New Info_DB_FrameObjects
            Dim ret As Integer = CSiReader.Model.FrameObj.GetAllFrames(TeklaInfoFrameObjs.NumberNames,
                                                       TeklaInfoFrameObjs.MyName,
                                                       TeklaInfoFrameObjs.PropName,
                                                       TeklaInfoFrameObjs.StoryName,
                                                       TeklaInfoFrameObjs.PointName1,
                                                       TeklaInfoFrameObjs.PointName2,
                                                       TeklaInfoFrameObjs.Point1X,
                                                       TeklaInfoFrameObjs.Point1Y,
                                                       TeklaInfoFrameObjs.Point1Z,
                                                       TeklaInfoFrameObjs.Point2X,
                                                       TeklaInfoFrameObjs.Point2Y,
                                                       TeklaInfoFrameObjs.Point2Z,
                                                       TeklaInfoFrameObjs.Angle,
                                                       TeklaInfoFrameObjs.Offset1X,
                                                       TeklaInfoFrameObjs.Offset2X,
                                                       TeklaInfoFrameObjs.Offset1Y,
                                                       TeklaInfoFrameObjs.Offset2Y,
                                                       TeklaInfoFrameObjs.Offset1Z,
                                                       TeklaInfoFrameObjs.Offset2Z,
                                                       TeklaInfoFrameObjs.CardinalPoint,
                                                       "Global")

            ' The per-frame map is built from the arrays just read. The return code of
            ' GetAllFrames is not checked.
            TeklaInfoFrameObjs.Read_Complete_Info(CSiReader.Model)

            ' An empty result leaves MySORD_FrameObj as it was.
            If TeklaInfoFrameObjs.SORD_sInfo_FrameBase.Count > 0 Then
                CreateInfoFrameObjs(TeklaInfoFrameObjs.SORD_sInfo_FrameBase)
            Else
                'nothing
            End If
        End Sub
        ''' <summary>
        ''' SAP2000 frames are filled by the reader itself, and this method only passes the reader's
        ''' dictionary on.
        ''' </summary>
        Public Sub CreateDBFrameObj(CSiReader As CRead_CSiSAP2000)
            Try
                Dim ret As Integer = -1

                Dim framesSAP As New SortedDictionary(Of String, Info_FrameObject)
                CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)

                'FILL ALL
                CSiReader.FILL_DataBase_Info_FrameObjects()
                framesSAP = CSiReader.dic_model_Frames

                ' With no frames, MySORD_FrameObj keeps its previous contents.
                If framesSAP.Count > 0 Then
                    ' The reader's own dictionary is passed, so MySORD_FrameObj and the reader
                    ' share one map, and changes made through either are seen by both.
                    CreateInfoFrameObjs(framesSAP)
                Else
                    'nothing
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
        Public Sub CreateDBFrameObj(CSiReader As CRead_CSiBridge)
            Try
                Dim ret As Integer = -1

                Dim framesBridge As New SortedDictionary(Of String, Info_FrameObject)
                CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)

                'FILL ALL
                CSiReader.FILL_DataBase_Info_FrameObjects()
                framesBridge = CSiReader.Dic_model_Frames

                If framesBridge.Count > 0 Then
                    CreateInfoFrameObjs(framesBridge)

                Else
                    'nothing
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub

#End Region

#Region "AreaObjects"

        ''' <summary>
        ''' ETABS areas arrive in one GetAllAreas call as flattened boundary data.
        ''' Read_Complete_Info turns that data into SORD_sInfo_AREAS, which becomes MySORD_AreaObj.
        ''' </summary>
        Public Sub CreateDBAreaObj(CSiReader As CRead_CSiEtabs)

            Dim ret As Integer = -1
            CSiReader.Model.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            Dim TeklaInfoAreaObjects As New Info_DB_AreaObjects
            Dim ret2 = CSiReader.Model.AreaObj.GetAllAreas(TeklaInfoAreaObjects.NumberNames,
                                                      TeklaInfoAreaObjects.MyName,
                                                      TeklaInfoAreaObjects.Area_DesignOrient_ETABS,
                                                      TeklaInfoAreaObjects.NUMBERBOUNDARIES,
                                                      TeklaInfoAreaObjects.POINTDELIMITER,
                                                      TeklaInfoAreaObjects.POINTNAMES,
                                                      TeklaInfoAreaObjects.POINTNAMESX1,
                                                      TeklaInfoAreaObjects.POINTNAMESY1,
                                                      TeklaInfoAreaObjects.POINTNAMESZ1)

            ret = ret2
            ' Read_Complete_Info runs whatever GetAllAreas returned, because ret2 is copied to ret
            ' but never tested.
            TeklaInfoAreaObjects.Read_Complete_Info(CSiReader.Model)

            ' The check uses the name count, not the GetAllAreas return code.
            If (TeklaInfoAreaObjects.NumberNames > 0) Then
                CreateInfoAreaObjs(TeklaInfoAreaObjects.SORD_sInfo_AREAS)
            Else

            End If


        End Sub
        ''' <summary>
        ''' SAP2000 areas are built one by one. Point names, property, modifiers, thickness
        ''' overwrite, offsets, material overwrite and GUID are read by reference into an
        ''' Info_AreaObject keyed by name.
        ''' </summary>
        Public Sub CreateDBAreaObj(CSiReader As CRead_CSiSAP2000)

            Try
                Dim ret As Integer = -1

                CSiReader.Model.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)

                Dim sortedlist As New SortedDictionary(Of String, Info_AreaObject)

                'get all names
                Dim myInfoAreaObjectsSAP As New InfoSTRU.Info_DB_AreaObjects
                ret = CSiReader.Model.AreaObj.GetNameList(myInfoAreaObjectsSAP.NumberNames,
                                                          myInfoAreaObjectsSAP.MyName)

                For i As Integer = 0 To myInfoAreaObjectsSAP.NumberNames - 1

                    ' POINTS_NAMES keeps the order the model returns, and the plate builders use
                    ' that order for the contour. PROPNAME later selects the floor or wall
                    ' section, ThicknessArray can override the thickness, and GUID travels in
                    ' Finish.
                    Dim areaobj As New InfoSTRU.Info_AreaObject
                    areaobj.Name = myInfoAreaObjectsSAP.MyName(i)

                    ' The return codes are not checked, and each call overwrites ret.
                    ret = CSiReader.Model.AreaObj.GetPoints(areaobj.Name,
                                                            areaobj.POINTS_NUMBER,
                                                            areaobj.POINTS_NAMES)
                    'set shell name
                    ret = CSiReader.Model.AreaObj.GetProperty(areaobj.Name,
                                                              areaobj.PROPNAME)
                    'shell modifiers

                    ret = CSiReader.Model.AreaObj.GetModifiers(areaobj.Name,
                                                               areaobj.Modifiers)
                    'shell THICKNESS Not supported in ETABS
                    ret = CSiReader.Model.AreaObj.GetThickness(areaobj.Name,
                                                               areaobj.ThicknessType,
                                                               areaobj.ThicknessPattern,
                                                               areaobj.ThicknessPatternSF,
                                                               areaobj.ThicknessArray)

                    'OFFSETS
                    ret = CSiReader.Model.AreaObj.GetOffsets(areaobj.Name,
                                                             areaobj.OFFSETTYPE,
                                                             areaobj.OFFSETPATTERN,
                                                             areaobj.OFFSETPATTERNSF,
                                                             areaobj.OFFSETS)
                    'GetMaterialOverwrite
                    ret = CSiReader.Model.AreaObj.GetMaterialOverwrite(areaobj.Name,
                                                                       areaobj.PROPNAME_MATERIAL)

                    'ID GUID
                    ret = CSiReader.Model.AreaObj.GetGUID(areaobj.Name,
                                                          areaobj.GUID)
                    ' A repeated area name throws. The Catch then shows it, and CreateInfoAreaObjs
                    ' is never called.
                    sortedlist.Add(areaobj.Name, areaobj)

                Next
                ' Only a non-empty result replaces MySORD_AreaObj. Otherwise the earlier area map
                ' stays.
                If (sortedlist.Count > 0) Then
                    CreateInfoAreaObjs(sortedlist)
                Else

                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' CSiBridge counterpart of the SAP2000 area reader, with the same calls in the same order.
        ''' </summary>
        Public Sub CreateDBAreaObj(CSiReader As CRead_CSiBridge)

            Try
                Dim ret As Integer = -1

                CSiReader.Model.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)

                Dim sortedlist As New SortedDictionary(Of String, Info_AreaObject)

                'get all names
                Dim myInfoAreaObjectsSAP As New InfoSTRU.Info_DB_AreaObjects
                ret = CSiReader.Model.AreaObj.GetNameList(myInfoAreaObjectsSAP.NumberNames,
                                                          myInfoAreaObjectsSAP.MyName)

                For i As Integer = 0 To myInfoAreaObjectsSAP.NumberNames - 1

                    Dim areaobj As New InfoSTRU.Info_AreaObject
                    areaobj.Name = myInfoAreaObjectsSAP.MyName(i)

                    ret = CSiReader.Model.AreaObj.GetPoints(areaobj.Name,
                                                            areaobj.POINTS_NUMBER,
                                                            areaobj.POINTS_NAMES)
                    'set shell name
                    ret = CSiReader.Model.AreaObj.GetProperty(areaobj.Name,
                                                              areaobj.PROPNAME)
                    'shell modifiers

                    ret = CSiReader.Model.AreaObj.GetModifiers(areaobj.Name,
                                                               areaobj.Modifiers)
                    'shell THICKNESS Not supported in ETABS
                    ret = CSiReader.Model.AreaObj.GetThickness(areaobj.Name,
                                                               areaobj.ThicknessType,
                                                               areaobj.ThicknessPattern,
                                                               areaobj.ThicknessPatternSF,
                                                               areaobj.ThicknessArray)

                    'OFFSETS
                    ret = CSiReader.Model.AreaObj.GetOffsets(areaobj.Name,
                                                             areaobj.OFFSETTYPE,
                                                             areaobj.OFFSETPATTERN,
                                                             areaobj.OFFSETPATTERNSF,
                                                             areaobj.OFFSETS)
                    'GetMaterialOverwrite
                    ret = CSiReader.Model.AreaObj.GetMaterialOverwrite(areaobj.Name,
                                                                       areaobj.PROPNAME_MATERIAL)

                    'ID GUID
                    ret = CSiReader.Model.AreaObj.GetGUID(areaobj.Name,
                                                          areaobj.GUID)
                    ' As for SAP2000, a repeated name throws and nothing is passed on.
                    sortedlist.Add(areaobj.Name, areaobj)

                Next
                If (sortedlist.Count > 0) Then
                    CreateInfoAreaObjs(sortedlist)
                Else

                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub


#End Region

#End Region

#Region "Draw Objects"
#Region "Draw 3D Model in TeklaSpace - Frames"
        ''' <summary>
        ''' Builds all beam parts first, then inserts them one by one. Each inserted part gets its
        ''' user properties, and the progress bar and counter are updated.
        ''' </summary>
        Public Sub Draw_Beams_In_TeklaModelSpace(listnames As List(Of String),
                                                 myProgessBar As ProgressBar,
                                                 myLabelcounter As Label)
            Try
                Dim listbeams As New List(Of Tekla.Structures.Model.Beam)
                ' The beams are built before any insert. A failed lookup throws out of the
                ' builder, and then nothing is inserted.
                listbeams = Get_ListOf_Beams_From_LofInfoFrames(listnames)

                Dim cont As Integer = listbeams.Count
                Dim contr As Integer = 0

                ' An empty list sets Maximum to 0, and the loop does nothing apart from the
                ' redraw.
                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                ' The counter shows inserted parts over total parts and starts at 0/N, for example
                ' 0/12.
                myLabelcounter.Text = $"{contr}/{cont}"

                Dim ret As Boolean = False
                For Each mybeam As Tekla.Structures.Model.Beam In listbeams

                    ' Insert returns False for a part that Tekla rejects. Only True moves the
                    ' counter and the progress bar on.
                    If mybeam.Insert Then
                        contr = contr + 1
                        ' The order matters here. Identifier.GUID exists only after a successful
                        ' Insert. Finish has carried the source GUID up to this point, so it is
                        ' copied into a user property before Finish is overwritten with a tag.
                        ' Modify then stores the new Finish.
                        mybeam.SetUserProperty("ID_GUID_ETABS", mybeam.Finish)
                        mybeam.SetUserProperty("ID_GUID_TEKLA", mybeam.Identifier.GUID.ToString)
                        mybeam.SetUserProperty("ID_CSI_3D", "CSI ")
                        mybeam.SetUserProperty("ID_SOFT", "BIM-LINK")
                        mybeam.SetUserProperty("ID_DVLPR", "JOHN DOE")
                        mybeam.Finish = "MILEZA-BIMLINK-CSI "
                        ' Modify writes the changed Finish back to the model after the user
                        ' properties are set.
                        mybeam.Modify()
                        myProgessBar.Value = contr
                        myLabelcounter.Text = $"{contr}/{cont}"
                    Else
                        ' A rejected beam is skipped without a message, so the counter can end
                        ' below the total.
                        Dim obname As String = String.Empty
                        obname = mybeam.Name
                    End If
                Next
                ' ModelView is set only by the column and brace draw methods. This redraw uses
                ' whatever view one of them stored last, or Nothing if neither has run.
                RedrawView()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End Sub
        ''' <summary>
        ''' Builds, without inserting, one beam per frame name, or one part per segment for
        ''' segmented sections, from the point, frame, profile, material and section maps. It has no
        ''' Try, so the first failed lookup ends it.
        ''' </summary>
        Private Function Get_ListOf_Beams_From_LofInfoFrames(listnames As List(Of String)) As List(Of Tekla.Structures.Model.Beam)
            Dim ListBeams As New List(Of Tekla.Structures.Model.Beam)
            Dim mysglobbeam As Tekla.Structures.Model.Beam

            Dim LisofprofilesName As List(Of String)
            ' SortedDictionary keys come out sorted, so positions in this list are alphabetical,
            ' and the segment path uses them as class numbers.
            LisofprofilesName = Me.info_PROFILE_FRAME_AND_MATERIAL.Keys.ToList
            If LisofprofilesName.Count = 0 Then
                Dim endgr As Boolean = True
                ' Debugger.Break stops in an attached debugger when no section materials are
                ' loaded. The loop still runs afterwards.
                Debugger.Break()
            Else

            End If
            For Each objname As String In listnames


                ' Each name must be a key of MySORD_FrameObj. The frame's PropFrame must be a key
                ' of SORD_PROPfFRAMES, of MySORD_DB_ModelProfiles and of the material map.
                Dim infoFrame As InfoSTRU.Info_FrameObject = Me.MySORD_FrameObj.Item(objname)
                ' The InfoDB_PropFrames overload of CreateProfiles4Frames stores Nothing for every
                ' section, an empty Info_PropFrame with no segments, so such beams are drawn as a
                ' single part.
                Dim infoPropFrame As Info_PropFrame = Me.SORD_PROPfFRAMES.Item(infoFrame.PropFrame)

                'define basic element
                mysglobbeam = New Tekla.Structures.Model.Beam(Tekla.Structures.Model.Beam.BeamTypeEnum.BEAM)

                ' The part name joins story, label and frame name with underscores. Story S3,
                ' label B12 and name 45 give "S3_B12_45".
                mysglobbeam.Name = $"{infoFrame.Story}_{infoFrame.Label}_{infoFrame.Name}"
                ' Finish is only a carrier for the source GUID until the part is inserted. After
                ' Insert it moves into the ID_GUID_ETABS user property.
                mysglobbeam.Finish = infoFrame.GUID

                'define global general positioning
                mysglobbeam.Position = New Tekla.Structures.Model.Position
                ' Depth and plane come from the frame's cardinal point through the two helpers at
                ' the end of the class. For example, cardinal point 1 gives FRONT and RIGHT.
                mysglobbeam.Position.Depth = GetPosDepth(infoFrame.InsertionPoint.CardPointDBL)
                mysglobbeam.Position.Plane = GetPosplane(infoFrame.InsertionPoint.CardPointDBL)

                ' The start and end come from the shared point map, so both point names must have
                ' been loaded by CreateDBInfPoints.
                mysglobbeam.StartPoint = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                ' The start offset moves the start along the member by L1, and the end offset is
                ' negated so that both rigid lengths shorten the part. With L1 = 200 and L2 = 300
                ' on a member 6000 long, the physical part is 5500 long.
                mysglobbeam.StartPointOffset.Dx = infoFrame.RigidityEndLengthOffset.L1
                mysglobbeam.EndPoint = Me.MySORD_DB_Points.Item(infoFrame.P2_name)
                mysglobbeam.EndPointOffset.Dx = -infoFrame.RigidityEndLengthOffset.L2


                ' The frame's local axis angle becomes the rotation offset, so rotated sections
                ' keep their orientation.
                mysglobbeam.Position.RotationOffset = infoFrame.LocalAxes.Angle

                'define profile
                mysglobbeam.Profile = Me.MySORD_DB_ModelProfiles.Item(infoFrame.PropFrame)

                ' A catalogue miss whose dynamic name was Nothing gets the placeholder profile,
                ' centred in depth.
                If IsNothing(mysglobbeam.Profile.ProfileString) Then
                    mysglobbeam.Profile.ProfileString = "750*75"
                    mysglobbeam.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                Else

                End If

                ' Item throws when the section has no material entry. Material "NONE" swaps in a
                ' placeholder profile centred in depth and leaves material, cast unit and class
                ' unset.
                Dim material As String = Me.info_PROFILE_FRAME_AND_MATERIAL.Item(infoFrame.PropFrame)
                ' Material belongs to the section, so every frame of a "NONE" section gets the
                ' placeholder profile, even when its section was found in the catalogue.
                If material.Equals("NONE") Then
                    mysglobbeam.Profile.ProfileString = "750*75"
                    mysglobbeam.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                Else
                    ' The material string is the source material name, which the material maps
                    ' register as a Tekla material of the same name.
                    mysglobbeam.Material.MaterialString = material
                    mysglobbeam.CastUnitType = infoFrame.CastUnitType
                    ' This class comes from Info_FrameColor, which depends on the load order of
                    ' the sections. The column, brace and segment paths use the alphabetical index
                    ' instead, so the same section can get different class numbers in different
                    ' paths.
                    mysglobbeam.Class = Me.Info_FrameColor(infoFrame.PropFrame)

                End If
                Dim tempBeam As Tekla.Structures.Model.Beam
                Dim ListOfFrameParts As New List(Of Tekla.Structures.Model.Beam)

                ' A non-prismatic section becomes one part per segment, each with its own profile
                ' string. The returned list then holds more parts than frame names, and the
                ' progress bar counts parts.
                If infoPropFrame.NonPris_NumberItems > 0 Then


                    Dim nonPrisPosListX As New List(Of Double)
                    Dim lentheHere As Double = 0.0
                    For a = 1 To infoPropFrame.NonPris_NumberItems
                        lentheHere = 0
                        For L As Integer = 0 To (a - 1)
                            lentheHere += infoPropFrame.NonPris_MyLength(L)
                        Next
                        nonPrisPosListX.Add(lentheHere * 1000)
                    Next

                    Dim PO1 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                    Dim PO2 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P2_name)
                    Dim PoP1 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                    Dim PoP2 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P2_name)

                    For pos As Integer = 0 To infoPropFrame.NonPris_NumberItems - 1
                        ' Segment parts are created with type value 0, while the single part above
                        ' names BEAM explicitly.
                        tempBeam = New Tekla.Structures.Model.Beam(0)

                        tempBeam.Name = $"{infoFrame.Story}_{infoFrame.Label}_{infoFrame.Name}"
                        tempBeam.Finish = infoFrame.GUID
                        tempBeam.Position.Depth = GetPosDepth(infoFrame.InsertionPoint.CardPointDBL)
                        tempBeam.Position.Plane = GetPosplane(infoFrame.InsertionPoint.CardPointDBL)
                        ' These first points are placeholders. The real ends of the piece are set
                        ' after its share is computed.
                        tempBeam.StartPoint = PO1
                        tempBeam.EndPoint = PO2
                        'points needed for assembly beams
                        tempBeam.Position.RotationOffset = infoFrame.LocalAxes.Angle

                        ' Each segment gets a new Profile built from its own entry in
                        ' NonPris_DynamicNames, so that array needs one entry per segment.
                        tempBeam.Profile = New Tekla.Structures.Model.Profile With {.ProfileString = infoPropFrame.NonPris_DynamicNames(pos)}

                        If material.Equals("NONE") Then
                            tempBeam.Profile.ProfileString = "750*75"
                            tempBeam.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                        Else
                            tempBeam.Material.MaterialString = material
                            tempBeam.CastUnitType = infoFrame.CastUnitType
                            ' The class is the section's position among the sorted keys plus 3.
                            ' With keys B1 and C1, B1 gets class 3 and C1 gets class 4. The value
                            ' is an integer converted to the Class string.
                            tempBeam.Class = LisofprofilesName.IndexOf(infoFrame.PropFrame) + 3

                        End If


                        'define positions
                        Dim x1 As Double = (PoP2.X - PoP1.X)
                        Dim y1 As Double = (PoP2.Y - PoP1.Y)
                        Dim z1 As Double = (PoP2.Z - PoP1.Z)

                        Dim ht As Double = (x1 * x1 + y1 * y1 + z1 * z1) ^ 0.5

                        'find maximun length fot each piece in point
                        Dim PartLoc As Double = infoPropFrame.NonPris_MyLength(pos)
                        ' Each piece takes its share of the summed segment lengths and applies it
                        ' to the full P1 to P2 vector. With lengths 2, 3 and 5 on a frame from
                        ' (0,0,0) to (10000,0,0), the pieces end at x = 2000, 5000 and 10000.
                        ' Because the shares add up to one, the last piece always ends on P2,
                        ' whatever unit the lengths use.
                        Dim TotalLoc As Double = infoPropFrame.NonPris_MyLength.Sum
                        ' The segment lengths must sum to a positive value. With a sum of 0, each
                        ' share becomes NaN or infinite and the piece ends are no longer on the
                        ' frame.
                        Dim ATotalLoc As Double = PartLoc / TotalLoc

                        PO2 = New Tekla.Structures.Geometry3d.Point(PO1.X + ATotalLoc * x1,
                                                                    PO1.Y + y1 * ATotalLoc,
                                                                    PO1.Z + z1 * ATotalLoc)

                        ' Each piece gets its own Point copies, so reassigning PO1 and PO2 for the
                        ' next piece does not touch the pieces already built.
                        tempBeam.StartPoint = New Tekla.Structures.Geometry3d.Point(PO1)
                        tempBeam.EndPoint = New Tekla.Structures.Geometry3d.Point(PO2)


                        ListBeams.Add(tempBeam)
                        ' PO1 moves to the end of the piece just built, so the next piece starts
                        ' where this one ended. PoP1 and PoP2 stay fixed at the frame ends, so
                        ' every piece uses the same direction vector.
                        PO1 = PO2
                    Next

                Else
                    ' Prismatic frames add the single beam built above. The rigid end offsets
                    ' apply only on this path, not to segment pieces.
                    ListBeams.Add(mysglobbeam)

                End If

            Next

            ' The list follows the order of listnames, with segment pieces in order from P1 to P2.
            Return ListBeams
        End Function
        ''' <summary>
        ''' Set from the first visible view when columns or braces are drawn. Every later RedrawView
        ''' call uses it.
        ''' </summary>
        Public Property ModelView As Tekla.Structures.Model.UI.View


        ''' <summary>
        ''' Stores the first visible view, builds the column parts, inserts and tags each one, and
        ''' redraws the view. Unlike the beam path, a failed insert shows the material and profile.
        ''' </summary>
        Public Sub Draw_Columns_In_TeklaModelSpace(listnames As List(Of String),
                                                   myProgessBar As ProgressBar,
                                                   myLabelcounter As Label)

            ' The first visible view becomes the view redrawn at the end of column, beam and plate
            ' runs.
            Dim viewEnumerator As Tekla.Structures.Model.UI.ModelViewEnumerator =
           Tekla.Structures.Model.UI.ViewHandler.GetVisibleViews()
            ' Only the first visible view is taken, and it becomes the view that later redraws
            ' refresh.
            viewEnumerator.MoveNext()
            Me.ModelView = viewEnumerator.Current

            Try
                Dim listbeams As New List(Of Tekla.Structures.Model.Beam)
                ' The builder catches its own exceptions, so this list can be partial.
                listbeams = Get_ListOf_Column_From_LofInfoFrames(listnames)

                Dim cont As Integer = listbeams.Count
                Dim contr As Integer = 0

                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelcounter.Text = $"{contr}/{cont}"

                Dim ret As Boolean = False
                For Each mybeam As Tekla.Structures.Model.Beam In listbeams
                    ' The Insert result is kept in ret, and it decides whether the part is tagged
                    ' or reported.
                    ret = mybeam.Insert
                    ' On a failed insert the material and profile are shown, and counting goes on
                    ' with the next column.
                    If ret.Equals(True) Then
                        contr = contr + 1
                        ' Same order as for beams. Copy the source GUID from Finish and read the
                        ' new Identifier only after Insert, then overwrite Finish and call Modify.
                        mybeam.SetUserProperty("ID_GUID_ETABS", mybeam.Finish)
                        mybeam.SetUserProperty("ID_GUID_TEKLA", mybeam.Identifier.GUID.ToString)
                        mybeam.SetUserProperty("ID_CSI_3D", "CSI ")
                        mybeam.SetUserProperty("ID_SOFT", " BIM-LINK-Exchange")
                        mybeam.SetUserProperty("ID_DVLPR", "JOHN DOE")
                        mybeam.Finish = "BIM-LINK-CSI"
                        mybeam.Modify()
                        myProgessBar.Value = contr
                        myLabelcounter.Text = $"{contr}/{cont}"
                    Else
                        Dim obname As String = String.Empty
                        Dim profile As String = String.Empty
                        obname = mybeam.Material.ToString
                        profile = mybeam.Profile.ProfileString
                        ' One message box appears per rejected column, each waiting for the user,
                        ' so many failures mean many dialogs.
                        MessageBox.Show($"{obname}" & "   " & $"{profile}")
                    End If
                Next
                RedrawView()

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Builds one column part per frame name and never splits by segments. It catches its own
        ''' exceptions, so a failed lookup returns only the columns built so far.
        ''' </summary>
        Private Function Get_ListOf_Column_From_LofInfoFrames(listnames As List(Of String)) As List(Of Tekla.Structures.Model.Beam)

            ' These checks run only in debug builds. In a release build, an empty map shows up as
            ' a KeyNotFoundException in the loop instead.
            Debug.Assert(Me.info_PROFILE_FRAME_AND_MATERIAL.Keys.Count > 0)
            Debug.Assert(Me.MySORD_FrameObj.Keys.Count > 0)
            Debug.Assert(Me.MySORD_DB_Points.Keys.Count > 0)
            Debug.Assert(Me.MySORD_DB_ModelProfiles.Keys.Count > 0)

            Dim ListBeams As New List(Of Tekla.Structures.Model.Beam)

            Try
                Dim LisofprofilesName As New List(Of String)
                LisofprofilesName = Me.info_PROFILE_FRAME_AND_MATERIAL.Keys.ToList
                If LisofprofilesName.Count = 0 Then
                    Dim endgr As Boolean = True
                    Debugger.Break()
                Else

                End If

                For Each ObjName As String In listnames
                    ' Columns are created with the COLUMN type. Beams use BEAM, and segment and
                    ' brace parts use type value 0.
                    Dim rectub As New Tekla.Structures.Model.Beam(Tekla.Structures.Model.Beam.BeamTypeEnum.COLUMN)


                    Dim infoFrame As InfoSTRU.Info_FrameObject = Me.MySORD_FrameObj.Item(ObjName)
                    rectub.Name = $"{infoFrame.Story}_{infoFrame.Label}_{infoFrame.Name}"
                    rectub.Finish = infoFrame.GUID
                    'define global general positioning
                    rectub.Position.Depth = GetPosDepth(infoFrame.InsertionPoint.CardPointDBL)
                    ' The first two insertion offsets feed the depth and plane offsets. Rotation
                    ' is fixed to TOP before the local axis angle is added.
                    rectub.Position.DepthOffset = infoFrame.InsertionPoint.Off_1(0)

                    rectub.Position.Plane = GetPosplane(infoFrame.InsertionPoint.CardPointDBL)
                    rectub.Position.PlaneOffset = infoFrame.InsertionPoint.Off_1(1)

                    rectub.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
                    rectub.Position.RotationOffset = infoFrame.LocalAxes.Angle

                    ' Columns take the stored frame end points as they are, with no rigid end
                    ' offsets.
                    rectub.StartPoint = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                    rectub.EndPoint = Me.MySORD_DB_Points.Item(infoFrame.P2_name)


                    Dim profile As String = infoFrame.PropFrame
                    ' A section missing from the profile map still gets a placeholder profile
                    ' string. The material lookup below, however, throws for a missing section.
                    If Me.MySORD_DB_ModelProfiles.ContainsKey(profile) Then
                        rectub.Profile = Me.MySORD_DB_ModelProfiles.Item(infoFrame.PropFrame)

                    Else
                        ' The placeholder string goes on the column's own default profile, because
                        ' no map entry exists for this section.
                        rectub.Profile.ProfileString = "750*75"
                    End If


                    ' Item throws for a section not in the material map. The Catch below then
                    ' returns only the columns built before it.
                    Dim material As String = Me.info_PROFILE_FRAME_AND_MATERIAL.Item(infoFrame.PropFrame)
                    If material.Equals("NONE") Then
                        rectub.Profile.ProfileString = "750*75"
                        rectub.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                    Else
                        rectub.Material.MaterialString = material
                        ' The class is the section's alphabetical position in the sorted material
                        ' map plus 3. For example, the third key gets class 5.
                        rectub.Class = LisofprofilesName.IndexOf(infoFrame.PropFrame) + 3

                    End If

                    ListBeams.Add(rectub)

                Next

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try


            Return ListBeams
        End Function
        ''' <summary>
        ''' Used by the beam and column draw methods. It redraws Me.ModelView, as set by the last
        ''' column or brace run.
        ''' </summary>
        Private Sub RedrawView()
            Tekla.Structures.Model.UI.ViewHandler.RedrawView(Me.ModelView)
        End Sub

        ''' <summary>
        ''' Same flow as columns: store the first visible view, build the parts, then insert, tag
        ''' and redraw. A rejected brace is skipped silently.
        ''' </summary>
        Public Sub Draw_Braces_In_TeklaModelSpace(listnames As List(Of String),
                                                  myProgessBar As ProgressBar,
                                                  myLabelcounter As Label)

            Dim viewEnumerator As Tekla.Structures.Model.UI.ModelViewEnumerator = Tekla.Structures.Model.UI.ViewHandler.GetVisibleViews()
            viewEnumerator.MoveNext()
            Me.ModelView = viewEnumerator.Current


            Try
                Dim listbeams As New List(Of Tekla.Structures.Model.Beam)
                ' This builder has no Try, so a failed lookup throws here, and the Catch below
                ' reports it before any brace is inserted.
                listbeams = Get_ListOf_Braces_From_LofInfoFrames(listnames)

                Dim cont As Integer = listbeams.Count
                Dim contr As Integer = 0

                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelcounter.Text = $"{contr}/{cont}"

                For Each mybeam As Tekla.Structures.Model.Beam In listbeams

                    ' Only inserted braces are counted and tagged.
                    If mybeam.Insert Then
                        contr = contr + 1
                        ' Same order as for beams. The source GUID leaves Finish before Finish is
                        ' overwritten, and the Identifier is read only after Insert succeeded.
                        mybeam.SetUserProperty("ID_GUID_ETABS", mybeam.Finish)
                        mybeam.SetUserProperty("ID_GUID_TEKLA", mybeam.Identifier.GUID.ToString)
                        mybeam.SetUserProperty("ID_CSI_3D", "CSI-PARTNER")
                        mybeam.SetUserProperty("ID_SOFT", "BIM-LINK")
                        mybeam.SetUserProperty("ID_DVLPR", "JOHN DOE")
                        mybeam.Finish = "MILEZA-BIM-LINK-CSI-PARTNER"
                        mybeam.Modify()

                        myProgessBar.Value = contr
                        myLabelcounter.Text = $"{contr}/{cont}"
                    Else

                    End If
                Next
                Tekla.Structures.Model.UI.ViewHandler.RedrawView(Me.ModelView)


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Builds brace parts. Segmented sections are split like beams, and all others become one
        ''' part. The material and the section entry are looked up before the split decision, so
        ''' each brace needs entries in both maps.
        ''' </summary>
        Private Function Get_ListOf_Braces_From_LofInfoFrames(listnames As List(Of String)) As List(Of Tekla.Structures.Model.Beam)



            ' These asserts are compiled only into debug builds, so in release an empty map shows
            ' up as a KeyNotFoundException in the loop.
            Debug.Assert(Me.info_PROFILE_FRAME_AND_MATERIAL.Keys.Count > 0)
            Debug.Assert(Me.MySORD_FrameObj.Keys.Count > 0)
            Debug.Assert(Me.MySORD_DB_Points.Keys.Count > 0)
            Debug.Assert(Me.MySORD_DB_ModelProfiles.Keys.Count > 0)


            Dim LisofprofilesName As New List(Of String)
            LisofprofilesName = Me.info_PROFILE_FRAME_AND_MATERIAL.Keys.ToList
            If LisofprofilesName.Count = 0 Then
                Dim endgr As Boolean = True
                Debugger.Break()
            Else

            End If

            Dim ListBeams As New List(Of Tekla.Structures.Model.Beam)
            Dim tempBeam As Tekla.Structures.Model.Beam

            For Each ObjName As String In listnames

                Dim infoFrame As InfoSTRU.Info_FrameObject = Me.MySORD_FrameObj.Item(ObjName)
                ' The material is read once per frame and reused for every piece of that brace.
                Dim material As String = Me.info_PROFILE_FRAME_AND_MATERIAL.Item(infoFrame.PropFrame)
                ' As in the beam path, the entry is Nothing when the sections were loaded through
                ' the InfoDB_PropFrames overload. Such braces are drawn as a single part. This
                ' function has no Try of its own.
                Dim infoPropFrame As Info_PropFrame = Me.SORD_PROPfFRAMES.Item(infoFrame.PropFrame)



                Dim ListOfFrameParts As New List(Of Tekla.Structures.Model.Beam)

                ' Segmented braces follow the same split as beams.
                If infoPropFrame.NonPris_NumberItems > 0 Then

                    Dim nonPrisPosListX As New List(Of Double)
                    Dim lentheHere As Double = 0.0
                    For a = 1 To infoPropFrame.NonPris_NumberItems
                        lentheHere = 0
                        For L As Integer = 0 To (a - 1)
                            lentheHere += infoPropFrame.NonPris_MyLength(L)
                        Next
                        nonPrisPosListX.Add(lentheHere * 1000)
                    Next

                    Dim PO1 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                    Dim PO2 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P2_name)
                    Dim PoP1 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                    Dim PoP2 As Tekla.Structures.Geometry3d.Point = Me.MySORD_DB_Points.Item(infoFrame.P2_name)

                    For pos As Integer = 0 To infoPropFrame.NonPris_NumberItems - 1
                        ' Segment pieces use type value 0, as in the beam path.
                        tempBeam = New Tekla.Structures.Model.Beam(0)

                        tempBeam.Name = $"{infoFrame.Story}_{infoFrame.Label}_{infoFrame.Name}"
                        tempBeam.Finish = infoFrame.GUID
                        tempBeam.Position.Depth = GetPosDepth(infoFrame.InsertionPoint.CardPointDBL)
                        tempBeam.Position.Plane = GetPosplane(infoFrame.InsertionPoint.CardPointDBL)
                        tempBeam.StartPoint = PO1
                        tempBeam.EndPoint = PO2
                        tempBeam.Position.RotationOffset = infoFrame.LocalAxes.Angle
                        ' Unlike the beam path, every brace segment gets the section's single
                        ' profile from MySORD_DB_ModelProfiles, keyed by the section name rather
                        ' than by segment.
                        tempBeam.Profile = Me.MySORD_DB_ModelProfiles.Item(infoPropFrame.Name)

                        If material.Equals("NONE") Then
                            ' Every piece of a brace with material "NONE" gets the placeholder
                            ' profile and is centred in depth.
                            tempBeam.Profile.ProfileString = "750*75"
                            tempBeam.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                        Else
                            tempBeam.Material.MaterialString = material
                            tempBeam.CastUnitType = infoFrame.CastUnitType
                            ' The class is the alphabetical position plus 3, matching the column
                            ' and beam segment paths.
                            tempBeam.Class = LisofprofilesName.IndexOf(infoFrame.PropFrame) + 3

                        End If

                        'define positions
                        Dim x1 As Double = (PoP2.X - PoP1.X)
                        Dim y1 As Double = (PoP2.Y - PoP1.Y)
                        Dim z1 As Double = (PoP2.Z - PoP1.Z)

                        Dim ht As Double = (x1 * x1 + y1 * y1 + z1 * z1) ^ 0.5

                        'find maximun length fot each piece in point
                        Dim PartLoc As Double = infoPropFrame.NonPris_MyLength(pos)
                        ' Each piece takes its share of the summed segment lengths, so the last
                        ' piece ends on the frame end whatever unit the lengths use.
                        Dim TotalLoc As Double = infoPropFrame.NonPris_MyLength.Sum
                        Dim ATotalLoc As Double = PartLoc / TotalLoc

                        ' With shares 0.25 and 0.75 on a brace from (0,0,0) to (0,4000,4000), the
                        ' first piece ends at (0,1000,1000) and the second at (0,4000,4000).
                        PO2 = New Tekla.Structures.Geometry3d.Point(PO1.X + ATotalLoc * x1,
                                                                    PO1.Y + y1 * ATotalLoc,
                                                                    PO1.Z + z1 * ATotalLoc)

                        tempBeam.StartPoint = New Tekla.Structures.Geometry3d.Point(PO1)
                        tempBeam.EndPoint = New Tekla.Structures.Geometry3d.Point(PO2)

                        ListBeams.Add(tempBeam)
                        ' PO1 moves to the end of the piece just built, so the next piece starts
                        ' there. PoP1 and PoP2 keep the full frame vector unchanged for every
                        ' piece.
                        PO1 = PO2
                    Next

                Else
                    ' Prismatic braces are a single part between the two frame points.
                    tempBeam = New Tekla.Structures.Model.Beam(0)

                    'define basic element
                    tempBeam.Name = $"{infoFrame.Story}_{infoFrame.Label}_{infoFrame.Name}"
                    tempBeam.Finish = infoFrame.GUID

                    'define global general positioning
                    tempBeam.Position.Depth = GetPosDepth(infoFrame.InsertionPoint.CardPointDBL)
                    tempBeam.Position.Plane = GetPosplane(infoFrame.InsertionPoint.CardPointDBL)

                    ' Prismatic braces run between the two stored points with no rigid end
                    ' offsets.
                    tempBeam.StartPoint = Me.MySORD_DB_Points.Item(infoFrame.P1_name)
                    tempBeam.EndPoint = Me.MySORD_DB_Points.Item(infoFrame.P2_name)


                    tempBeam.Position.RotationOffset = infoFrame.LocalAxes.Angle

                    'define profile
                    tempBeam.Profile = Me.MySORD_DB_ModelProfiles.Item(infoFrame.PropFrame)

                    If material.Equals("NONE") Then
                        tempBeam.Profile.ProfileString = "750*75"
                        tempBeam.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                    Else
                        tempBeam.Material.MaterialString = material
                        tempBeam.CastUnitType = infoFrame.CastUnitType
                        ' The class is the alphabetical position of the section plus 3. For
                        ' example, the first key gets class 3.
                        tempBeam.Class = LisofprofilesName.IndexOf(infoFrame.PropFrame) + 3

                    End If

                    ' The list follows the order of listnames, with segment pieces in order from
                    ' P1 to P2.
                    ListBeams.Add(tempBeam)

                End If
            Next
            Return ListBeams
        End Function


        ''' <summary>
        ''' Floor slab drawing. Builds the contour plates, inserts each one, copies the source GUID
        ''' and the tags into user properties, and redraws the view.
        ''' </summary>
        Public Sub Draw_FloorsPlates_In_TeklaModelSpace_SLABS(listof_info As List(Of String),
                                                              myProgessBar As ProgressBar,
                                                              myLabelCounter As Label)

            Try
                Dim mylisplates As New List(Of Tekla.Structures.Model.ContourPlate)
                ' The builder catches its own errors, so this list can stop short of the requested
                ' names.
                mylisplates = Get_ListOf_PLATES_From_InfoAreaFloor(listof_info)

                Dim cont As Integer = mylisplates.Count
                Dim contr As Integer = 0

                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = $"{contr}/{cont}"

                Dim ret As Boolean = False
                For Each mycontPlate As Tekla.Structures.Model.ContourPlate In mylisplates

                    ' Insert decides whether the plate is tagged and counted.
                    ret = mycontPlate.Insert
                    If ret.Equals(True) Then
                        contr = contr + 1
                        ' Finish still holds the source area GUID at this point, and the
                        ' Identifier exists only because Insert returned True.
                        mycontPlate.SetUserProperty("ID_GUID_ETABS", mycontPlate.Finish)
                        mycontPlate.SetUserProperty("ID_GUID_TEKLA", mycontPlate.Identifier.GUID.ToString)
                        mycontPlate.SetUserProperty("ID_CSI", "ETABS")
                        mycontPlate.SetUserProperty("ID_CSI_3D", "CSI")
                        mycontPlate.SetUserProperty("ID_SOFT", "BIM-LINK-Exchange")
                        mycontPlate.SetUserProperty("ID_DVLPR", "JOHN DOE")
                        mycontPlate.Finish = "BIM-LINK-CSI"
                        mycontPlate.Modify()
                        myProgessBar.Value = contr
                        myLabelCounter.Text = $"{contr}/{cont}"

                    Else
                        ' The failure message carries no plate name or profile, and one dialog
                        ' appears per rejected plate.
                        MessageBox.Show($"Profile: ")
                    End If

                Next
                ' Redraws the view stored by the last column or brace run. This method does not
                ' fetch a view of its own.
                Tekla.Structures.Model.UI.ViewHandler.RedrawView(Me.ModelView)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub
        ''' <summary>
        ''' Builds one floor contour plate per area name from its points, its section material and
        ''' its thickness. It catches its own exceptions, so a failure returns the plates built so
        ''' far.
        ''' </summary>
        Private Function Get_ListOf_PLATES_From_InfoAreaFloor(lofNames As List(Of String)) As List(Of ContourPlate)

            Dim listProfilesContourplates As New List(Of String)
            ' These are the sorted floor section names, and a section's index in this list gives
            ' the plate class.
            listProfilesContourplates = Me.info_profile_areafLOOR_and_material.Keys.ToList

            If listProfilesContourplates.LongCount = 0 Then
                ' Stops in an attached debugger when no floor sections are loaded. The loop still
                ' runs afterwards.
                Debugger.Break()
            Else
            End If

            Dim mylisContourPlates As New List(Of Tekla.Structures.Model.ContourPlate)
            Try
                For Each item As String In lofNames
                    Dim myPoints As New List(Of Geometry3d.Point)
                    ' A new helper is made for each area, and only its GetContour is used, to turn
                    ' the point list into the plate contour.
                    Dim infoAreaFloor As New InfoSTRU.Info_AreaFloor
                    Dim infoAreaObject As New InfoSTRU.Info_AreaObject
                    infoAreaObject = Me.MySORD_AreaObj.Item(item)

                    For Each Namepoint As String In infoAreaObject.POINTS_NAMES
                        ' Points are added in POINTS_NAMES order, which becomes the contour order.
                        ' A name not found in MySORD_DB_Points throws into the Catch.
                        myPoints.Add(Me.MySORD_DB_Points.Item(Namepoint))
                    Next


                    Dim mycontourplate As New ContourPlate
                    mycontourplate.Name = infoAreaObject.Name
                    mycontourplate.Contour = infoAreaFloor.GetContour(myPoints)
                    ' Finish carries the source area GUID until the plate is inserted, where it is
                    ' copied into a user property.
                    mycontourplate.Finish = infoAreaObject.GUID
                    ' Floor plates are placed BEHIND the contour points. Walls and openings use
                    ' MIDDLE.
                    mycontourplate.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND

                    Dim SECTION_NAME As String = infoAreaObject.PROPNAME
                    ' This lookup throws for a section that is not in the floor map, before any
                    ' profile is chosen.
                    Dim material As String = Me.info_profile_areafLOOR_and_material.Item(SECTION_NAME)

                    ' A non-empty thickness array overrides the section thickness with its largest
                    ' value. The values 180, 200, 200 and 180 give "200". An empty array, or one
                    ' whose maximum is not above zero, keeps the section profile.
                    If infoAreaObject.ThicknessArray Is Nothing Then

                        mycontourplate.Profile = Me.Info_Profiles_Floors.Item(SECTION_NAME)
                    Else
                        If infoAreaObject.ThicknessArray.Count > 0 Then
                            Dim values() As Double = infoAreaObject.ThicknessArray
                            If values.ToList.Max > 0 Then
                                ' The thickness goes onto the plate's own profile through
                                ' Double.ToString in the current culture. 200 gives "200", and
                                ' 187.5 gives "187.5" or "187,5", depending on that culture.
                                mycontourplate.Profile.ProfileString = values.ToList.Max.ToString
                            Else
                                mycontourplate.Profile = Me.Info_Profiles_Floors.Item(SECTION_NAME)
                            End If
                        Else
                            mycontourplate.Profile = Me.Info_Profiles_Floors.Item(SECTION_NAME)
                        End If
                    End If

                    ' Item throws for a section missing from the floor map. The Catch then returns
                    ' only the plates built so far.
                    mycontourplate.Material.MaterialString = Me.info_profile_areafLOOR_and_material.Item(SECTION_NAME)
                    ' Floors are cast in place, while openings use PRECAST.
                    mycontourplate.CastUnitType = Part.CastUnitTypeEnum.CAST_IN_PLACE

                    ' The class is the section's index among the sorted floor keys plus 2. With
                    ' keys FLOOR1 and SLAB2, the classes are 2 and 3.
                    mycontourplate.Class = listProfilesContourplates.IndexOf(SECTION_NAME) + 2
                    mylisContourPlates.Add(mycontourplate)

                Next

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            Return mylisContourPlates
        End Function

        Public Sub Draw_FloorsPlates_In_TeklaModelSpace_WALLS(listof_info As List(Of String),
                                                               myProgessBar As ProgressBar,
                                                               myLabelCounter As Label)

            Try
                Dim mycontourplates As New List(Of Tekla.Structures.Model.ContourPlate)

                ' The builder catches its own errors, so this list may hold fewer plates than
                ' names.
                mycontourplates = Get_ListOf_PLATES_From_InfoAreaFloor_WALLS(listof_info)

                Dim cont As Integer = mycontourplates.Count
                Dim contr As Integer = 0

                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = $"{contr}/{cont}"

                Dim ret As Boolean = False
                For Each mycontPlate As Tekla.Structures.Model.ContourPlate In mycontourplates

                    ret = mycontPlate.Insert


                    If (ret.Equals(True)) Then
                        contr = contr + 1
                        ' Finish still holds the source GUID here. It is replaced only after being
                        ' copied, and Modify stores the replacement.
                        mycontPlate.SetUserProperty("ID_GUID_ETABS", mycontPlate.Finish)
                        mycontPlate.SetUserProperty("ID_GUID_TEKLA", mycontPlate.Identifier.GUID.ToString)
                        mycontPlate.SetUserProperty("ID_CSI_3D", "CSI")
                        mycontPlate.SetUserProperty("ID_SOFT", "BIM-LINK")
                        mycontPlate.SetUserProperty("ID_DVLPR", "JOHN DOE")
                        mycontPlate.Finish = "BIM-LINK"
                        mycontPlate.Modify()
                        myProgessBar.Value = contr
                        myLabelCounter.Text = $"{contr}/{cont}"

                    Else
                        ' The failure message names no plate, and one dialog appears per rejected
                        ' wall.
                        MessageBox.Show("fAIL")
                    End If

                Next
                ' Redraws the view stored by the last column or brace run.
                Tekla.Structures.Model.UI.ViewHandler.RedrawView(Me.ModelView)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End Sub
        ''' <summary>
        ''' Builds one wall plate per area name. The property is looked up in the wall maps first
        ''' and otherwise in the floor maps, so a floor section used on a vertical area still draws.
        ''' </summary>
        Private Function Get_ListOf_PLATES_From_InfoAreaFloor_WALLS(listof_infos As List(Of String)) As List(Of Tekla.Structures.Model.ContourPlate)


            Dim ListOfContourplates As New List(Of String)
            ' These are the sorted wall section names, whose index gives the plate class.
            ListOfContourplates = Me.info_profile_areaWALL_and_material.Keys.ToList
            If ListOfContourplates.Count = 0 Then
                Dim endgr As Boolean = True
                Debugger.Break()
            Else

            End If
            Dim mylisContourPlates As New List(Of Tekla.Structures.Model.ContourPlate)
            Dim materail As String

            Try
                For Each item As String In listof_infos
                    ' An area name not in MySORD_AreaObj throws into the Catch, and the plates
                    ' built so far are returned.
                    Dim infoAreaObject As InfoSTRU.Info_AreaObject = Me.MySORD_AreaObj.Item(item)
                    Dim mycontourplate As New ContourPlate

                    mycontourplate.Name = infoAreaObject.Name
                    mycontourplate.Finish = infoAreaObject.GUID

                    Dim infoAreaFloor As New InfoSTRU.Info_AreaFloor
                    Dim myPoints As New List(Of Geometry3d.Point)

                    ' Points are taken in POINTS_NAMES order, which becomes the contour order.
                    For Each Namepoint As String In infoAreaObject.POINTS_NAMES
                        myPoints.Add(Me.MySORD_DB_Points.Item(Namepoint))
                    Next

                    mycontourplate.Contour = infoAreaFloor.GetContour(myPoints)
                    ' Wall plates are centred on their contour.
                    mycontourplate.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

                    Dim SECTION_NAME As String = infoAreaObject.PROPNAME

                    ' Sections that are not wall sections fall back to the floor maps. Item throws
                    ' if the section is in neither, and the Catch returns only the plates built
                    ' before it.
                    If Me.info_profile_areaWALL_and_material.ContainsKey(SECTION_NAME) Then

                        materail = Me.info_profile_areaWALL_and_material.Item(SECTION_NAME)
                        'INFO THICKNESS
                        If infoAreaObject.ThicknessArray Is Nothing Then

                            mycontourplate.Profile = Me.Info_Profiles_Walls.Item(SECTION_NAME)

                        Else
                            If infoAreaObject.ThicknessArray.Count > 0 Then
                                Dim values() As Double = infoAreaObject.ThicknessArray
                                ' The largest positive thickness overrides the section profile,
                                ' for example "250" from 200 and 250. Otherwise the wall section
                                ' profile is used.
                                If values.ToList.Max > 0 Then
                                    mycontourplate.Profile.ProfileString = values.ToList.Max.ToString
                                Else
                                    mycontourplate.Profile = Me.Info_Profiles_Walls.Item(SECTION_NAME)

                                End If
                            Else
                                mycontourplate.Profile = Me.Info_Profiles_Walls.Item(SECTION_NAME)

                            End If
                        End If
                        mycontourplate.Material.MaterialString = materail

                    Else
                        ' Floor fallback: the floor material and floor thickness profile are used,
                        ' with the same override by the largest positive thickness.
                        materail = Me.info_profile_areafLOOR_and_material.Item(SECTION_NAME)

                        If infoAreaObject.ThicknessArray Is Nothing Then

                            mycontourplate.Profile = Me.Info_Profiles_Floors.Item(SECTION_NAME)
                        Else
                            If infoAreaObject.ThicknessArray.Count > 0 Then
                                Dim values() As Double = infoAreaObject.ThicknessArray
                                If values.ToList.Max > 0 Then
                                    mycontourplate.Profile.ProfileString = values.ToList.Max.ToString
                                Else
                                    mycontourplate.Profile = Me.Info_Profiles_Floors.Item(SECTION_NAME)
                                End If
                            Else
                                mycontourplate.Profile = Me.Info_Profiles_Floors.Item(SECTION_NAME)
                            End If
                        End If
                        mycontourplate.Material.MaterialString = materail

                    End If

                    ' Walls are cast in place, like floors.
                    mycontourplate.CastUnitType = Part.CastUnitTypeEnum.CAST_IN_PLACE
                    ' The class is the index among the sorted wall keys plus 2. For a section
                    ' found only in the floor map, IndexOf returns -1 and the class becomes 1.
                    mycontourplate.Class = ListOfContourplates.IndexOf(SECTION_NAME) + 2
                    mylisContourPlates.Add(mycontourplate)

                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            Return mylisContourPlates
        End Function

        Public Sub Draw_FloorsPlates_In_TeklaModelSpace_NULL_OR_OPEN(listof_info As List(Of String),
                                                                     myProgessBar As ProgressBar,
                                                                     myLabelCounter As Label)

            Try

                Dim mylisplates As New List(Of Tekla.Structures.Model.ContourPlate)
                ' The builder catches its own errors, so this list may be shorter than the name
                ' list.
                mylisplates = Get_ListOf_PLATES_From_InfoAreaFloor_NULL_OR_OPEN(listof_info)

                Dim cont As Integer = mylisplates.Count
                Dim contr As Integer = 0

                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = $"{contr}/{cont}"

                Dim ret As Boolean = False
                For Each mycontPlate As Tekla.Structures.Model.ContourPlate In mylisplates

                    ret = mycontPlate.Insert

                    If (ret.Equals(True)) Then
                        contr = contr + 1
                        mycontPlate.SetUserProperty("ID_GUID_ETABS", mycontPlate.Finish)
                        mycontPlate.SetUserProperty("ID_GUID_TEKLA", mycontPlate.Identifier.GUID.ToString)
                        mycontPlate.SetUserProperty("ID_CSI_3D", "CSI")
                        mycontPlate.SetUserProperty("ID_SOFT", "BIM-LINK")
                        mycontPlate.SetUserProperty("ID_DVLPR", "JOHN DOE")
                        mycontPlate.Finish = "BIM-LINK"
                        mycontPlate.Modify()

                        myProgessBar.Value = contr
                        myLabelCounter.Text = $"{contr}/{cont}"

                    Else
                        ' One dialog appears per rejected plate, without naming it.
                        MessageBox.Show("fAIL")
                    End If
                Next
                Tekla.Structures.Model.UI.ViewHandler.RedrawView(Me.ModelView)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try


        End Sub
        ''' <summary>
        ''' Builds a plate for each null or open area from its points alone, without reading the
        ''' area's own property.
        ''' </summary>
        Private Function Get_ListOf_PLATES_From_InfoAreaFloor_NULL_OR_OPEN(listof_infos As List(Of String)) As List(Of Tekla.Structures.Model.ContourPlate)

            Dim mylisContourPlates As New List(Of Tekla.Structures.Model.ContourPlate)
            Try
                For Each item As String In listof_infos
                    Dim infoAreaObject As InfoSTRU.Info_AreaObject = Me.MySORD_AreaObj.Item(item)
                    Dim mycontourplate As New ContourPlate

                    mycontourplate.Name = infoAreaObject.Name
                    ' Finish carries the source GUID until insertion, when it is copied into a
                    ' user property.
                    mycontourplate.Finish = infoAreaObject.GUID

                    Dim infoAreaFloor As New InfoSTRU.Info_AreaFloor
                    Dim myPoints As New List(Of Geometry3d.Point)

                    For Each Namepoint As String In infoAreaObject.POINTS_NAMES
                        myPoints.Add(Me.MySORD_DB_Points.Item(Namepoint))
                    Next

                    ' Points are taken in POINTS_NAMES order, so the contour follows the model's
                    ' point order.
                    mycontourplate.Contour = infoAreaFloor.GetContour(myPoints)

                    mycontourplate.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE
                    ' Null and open areas get a fixed thickness, material and class, whatever
                    ' property they carry.
                    mycontourplate.Profile = New Profile With {.ProfileString = "1500"}

                    ' Material DUMMY is set on every null or open plate.
                    mycontourplate.Material.MaterialString = "DUMMY"


                    ' The class is the string "12" for every null or open plate, and no cast unit
                    ' type is set here.
                    mycontourplate.Class = "12"

                    mylisContourPlates.Add(mycontourplate)

                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            Return mylisContourPlates
        End Function

        Public Sub Draw_Openings_In_TeklaModelSpace(listof_info As List(Of String),
                                                    myProgessBar As ProgressBar,
                                                    myLabelCounter As Label)
            Try
                Dim mylisplates As New List(Of Tekla.Structures.Model.ContourPlate)
                ' The builder has no Try, so a lookup failure throws into the Catch below before
                ' any opening is inserted.
                mylisplates = Get_ListOf_OPENINGS_From_InfoAreaFloor(listof_info)

                ' The maximum comes from the name count. That matches the plate count only because
                ' each name yields exactly one plate.
                Dim cont As Integer = listof_info.Count
                Dim contr As Integer = 0

                myProgessBar.Maximum = cont
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = $"{contr}/{cont}"


                For Each mycontPlate As Tekla.Structures.Model.ContourPlate In mylisplates

                    ' Only inserted openings are tagged, counted and committed. A rejected one is
                    ' skipped silently.
                    If mycontPlate.Insert Then
                        contr = contr + 1
                        mycontPlate.SetUserProperty("ID_GUID_ETABS", mycontPlate.Finish)
                        mycontPlate.SetUserProperty("ID_GUID_TEKLA", mycontPlate.Identifier.GUID.ToString)
                        mycontPlate.SetUserProperty("ID_CSI", "ETABSV17")
                        mycontPlate.SetUserProperty("ID_CSI_3D", "CSI-PARTNER")
                        mycontPlate.SetUserProperty("ID_SOFT", "MILEZA-BIM-LINK")
                        mycontPlate.SetUserProperty("ID_DVLPR", "JOHN DOE")

                        mycontPlate.Finish = "MILEZA-BIM-LINK"

                        mycontPlate.Modify()

                        myProgessBar.Value = contr
                        myLabelCounter.Text = $"{contr}/{cont}"
                        ' Changes are committed after every opening, not once at the end.
                        Me.Myteklamodel.CommitChanges()
                    Else

                    End If
                Next

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End Sub
        ''' <summary>
        ''' Builds a plate for each opening area from its points, with a fixed thickness, material
        ''' and class and a PRECAST cast unit.
        ''' </summary>
        Private Function Get_ListOf_OPENINGS_From_InfoAreaFloor(listof_infos As List(Of String)) As List(Of Tekla.Structures.Model.ContourPlate)

            Debug.Assert(Me.MySORD_AreaObj.Count > 0)
            Debug.Assert(Me.MySORD_DB_Points.Count > 0)
            Dim openingPlates As New List(Of Tekla.Structures.Model.ContourPlate)


            For Each objname As String In listof_infos

                ' The area name must be a key of MySORD_AreaObj, and each of its point names a key
                ' of MySORD_DB_Points.
                Dim infoAreaObject As InfoSTRU.Info_AreaObject = Me.MySORD_AreaObj.Item(objname)
                Dim myInfoAreaFloor As New InfoSTRU.Info_AreaFloor

                Dim mypoints As New List(Of Geometry3d.Point)
                For Each Namepoint As String In infoAreaObject.POINTS_NAMES
                    mypoints.Add(Me.MySORD_DB_Points.Item(Namepoint))
                Next


                Dim mycontourplate As New Tekla.Structures.Model.ContourPlate
                mycontourplate.Contour = myInfoAreaFloor.GetContour(mypoints)

                'Obj NAME
                mycontourplate.Name = $"{"ii.Label"}:{"ii.Story"}:{infoAreaObject.Name}"
                'Obj GUID
                mycontourplate.Finish = infoAreaObject.GUID
                'Obj Position
                mycontourplate.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE
                'Obj Thinckess
                mycontourplate.Profile.ProfileString = "1500"
                'Obj Material
                mycontourplate.Material.MaterialString = "DUMMY"
                'Obj VolumeClasss
                mycontourplate.CastUnitType = Part.CastUnitTypeEnum.PRECAST
                'Obj ProfileClass
                mycontourplate.Class = "12"
                openingPlates.Add(mycontourplate)
            Next

            Return openingPlates

        End Function

#End Region


#Region "Get Positions available"
        ''' <summary>
        ''' Cardinal points 1 to 9 are read as a 3 by 3 grid whose rows give the depth: 1 to 3
        ''' FRONT, 4 to 6 MIDDLE, 7 to 9 BEHIND. Any other value gives MIDDLE. For example, 8 gives
        ''' BEHIND.
        ''' </summary>
        Private Function GetPosDepth(valor As Integer) As Tekla.Structures.Model.Position.DepthEnum
            Dim elementpos As Tekla.Structures.Model.Position.DepthEnum

            ' Values outside 1 to 9, including 0 and negative values, land in Case Else. For
            ' example, 10 gives MIDDLE.
            Select Case valor
                Case 7, 8, 9
                    elementpos = Tekla.Structures.Model.Position.DepthEnum.BEHIND
                Case 4, 5, 6
                    elementpos = Tekla.Structures.Model.Position.DepthEnum.MIDDLE
                Case 1, 2, 3
                    elementpos = Tekla.Structures.Model.Position.DepthEnum.FRONT
                Case Else
                    elementpos = Tekla.Structures.Model.Position.DepthEnum.MIDDLE
            End Select

            Return elementpos
        End Function
        ''' <summary>
        ''' The columns of the same grid give the plane: 1, 4 and 7 RIGHT; 2, 5 and 8 MIDDLE; 3, 6
        ''' and 9 LEFT. Any other value gives MIDDLE. For example, 8 gives MIDDLE, so point 8 is
        ''' BEHIND and MIDDLE.
        ''' </summary>
        Private Function GetPosplane(valor As Integer) As Tekla.Structures.Model.Position.PlaneEnum
            Dim elementpos As Tekla.Structures.Model.Position.PlaneEnum
            ' Same range of 1 to 9. For example, 3 gives LEFT, and 12 falls to Case Else and gives
            ' MIDDLE.
            Select Case valor
                Case 1, 4, 7
                    elementpos = Tekla.Structures.Model.Position.PlaneEnum.RIGHT
                Case 2, 5, 8
                    elementpos = Tekla.Structures.Model.Position.PlaneEnum.MIDDLE
                Case 3, 6, 9
                    elementpos = Tekla.Structures.Model.Position.PlaneEnum.LEFT
                Case Else
                    elementpos = Tekla.Structures.Model.Position.PlaneEnum.MIDDLE
            End Select
            Return elementpos
        End Function

#End Region

#End Region

    End Class

End Namespace
