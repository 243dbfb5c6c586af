' Reads parts, grids and catalog entries from a Tekla Structures model and converts them into
' InfoSTRU records keyed by Tekla GUID strings. A reading pass runs through START_READING_ALL_Info
' or its list-based twin. In it, InitAllPropertiesForReading first replaces every collection, and
' the Read_01 routines copy beams, polybeams and contour plates into GUID dictionaries and
' parallel material and profile lists. The FromSORD routines then split beams by type and convert
' them, and catalog lookups run last on the collected names. That order matters, because later
' steps read what earlier ones fill. The contour plate selector methods use the current UI
' selection, and the grid methods query the model.
Imports Tekla.Structures.Model

Imports Tekla.Structures.Catalogs
Imports Mileza.MATHHELPER

Imports BIMLINKvY.BIMLINK
Imports Tekla.Structures.Model.UI
Imports Tekla.Structures.Datatype
Imports Tekla.Structures.Model.Solid
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures
Imports Tekla.Structures.Dialog
Imports BIMLINKvY.BIMLINK.Import
Namespace BIMLINK.Import
Partial Public Class CRead_Tekla2019
    Inherits BMLINK.CBimLink


#Region "DECLARING PUBLIC VARIABLES"
    ''' <summary>
    ''' Set once in the constructor. Every query through GetAllObjsWType and GetAllObjects runs
    ''' against this model, while GetSelectedObjects and the contour plate selection methods use the
    ''' UI selector instead.
    ''' </summary>
    Public ReadOnly Property myTeklaModel As Model
    ''' <summary>
    ''' Keeps the model to read and hands label1 to LabelInfoWork. No reading happens here, so the
    ''' collection properties stay Nothing until InitAllPropertiesForReading runs from one of the
    ''' START methods.
    ''' </summary>
    Sub New(LINKMODEL As Model, label1 As Label)
        myTeklaModel = LINKMODEL
        Me.LabelInfoWork = label1
    End Sub


    ''' <summary>
    ''' Returns a fresh enumerator for one object type. Each call queries the model again, so counts
    ''' taken from two calls can differ if the model changed in between.
    ''' </summary>
    Public Function GetAllObjsWType(objtype As ModelObject.ModelObjectEnum) As ModelObjectEnumerator

        Return myTeklaModel.GetModelObjectSelector.GetAllObjectsWithType(objtype)

    End Function

    ''' <summary>
    ''' Returns every object in the model without filtering by type. Callers that cast Current to a
    ''' specific part type must filter first, as Get_Filtered_Beams does.
    ''' </summary>
    Public Function GetAllObjects() As ModelObjectEnumerator

        Return myTeklaModel.GetModelObjectSelector.GetAllObjects

    End Function

    Public Property ModelObjectsEnum As ModelObjectEnumerator

    ''' <summary>
    ''' Beams keyed by GUID string. Because the dictionary sorts by key, its Values come out in GUID
    ''' text order rather than model order, and the FromSORD routines inherit that order.
    ''' </summary>
    Property SORD_ModelBeams As SortedDictionary(Of String, Beam)
    ''' <summary>
    ''' Same beams as SORD_ModelBeams, but in the order they were read.
    ''' </summary>
    Property LOF_ModelBeams As List(Of Beam)
    ''' <summary>
    ''' One entry per part, with duplicates kept. The polybeam fill also appends here, so this list
    ''' and LOF_ModelBeams_Profiles cover beams and polybeams together when the catalogs are read.
    ''' </summary>
    Property LOF_ModelBeams_MATS As List(Of String)
    Property LOF_ModelBeams_Profiles As List(Of String)

    ''' <summary>
    ''' Material and profile strings by Guid for beams. The contour plate fill in both START methods
    ''' writes into these same two dictionaries, so they hold plates as well.
    ''' </summary>
    Property SORD_ModelBeams_GUIDS_MATS As SortedDictionary(Of Guid, String)
    Property SORD_ModelBeams_GUIDS As SortedDictionary(Of Guid, String)

    ''' <summary>
    ''' Contour plates keyed by GUID string. Their materials and profiles go to the two
    ''' LOF_ModelContourPlates lists, which feed the material catalog and
    ''' GetListINFO_PROFILES_USED_AREAS.
    ''' </summary>
    Property SORD_ModelContourPlates As SortedDictionary(Of String, ContourPlate)
    Property LOF_ModelContourPlates As List(Of ContourPlate)
    Property LOF_ModelContourPlates_MATS As List(Of String)
    Property LOF_ModelContourPlates_Profiles As List(Of String)

    ''' <summary>
    ''' Library catalog items found for the distinct profile names in LOF_ModelBeams_Profiles, in
    ''' the order of those names; filled by Read_03a.
    ''' </summary>
    Property LOF_Catalog_ProfileItem As List(Of ProfileItem)

    ''' <summary>
    ''' The same library items, keyed by ProfileName and kept in key order.
    ''' </summary>
    Property SORD_Catalog_ProfileItems_Library As SortedList(Of String, LibraryProfileItem)

    ''' <summary>
    ''' Materials that MaterialItem.Select found in the catalog, keyed by the material string; names
    ''' not found are left out.
    ''' </summary>
    Property SORD_Catalog_MaterialItem As SortedDictionary(Of String, MaterialItem)
    ''' <summary>
    ''' Distinct profile strings from LOF_ModelBeams_Profiles. Both Read_03a and the parameterless
    ''' GetListINFO_PROFILES_USED overwrite it.
    ''' </summary>
    Property LOF_ModelSpace_UsedProfiles As List(Of String)
    ''' <summary>
    ''' Set only by the parameterless GetListINFO_PROFILES_USED, which replaces it with a new list
    ''' on every call.
    ''' </summary>
    Property Lof_InfoPropFrame As List(Of InfoSTRU.Info_PropFrame)

    ''' <summary>
    ''' Polybeams keyed by GUID string. Only polybeams of type BEAM are later converted, by
    ''' FromSORD_ModelPolyBeams_Read_Beams.
    ''' </summary>
    Property SORD_ModelPolyBeams As SortedDictionary(Of String, PolyBeam)
    Property LOF_ModelPolyBeams As List(Of PolyBeam)

    ''' <summary>
    ''' Guid maps for polybeams, kept apart from the beam maps that the contour plates share.
    ''' </summary>
    Property SORD_PolyModelBeams_GUIDS_MATS As SortedDictionary(Of Guid, String)
    Property SORD_PolyModelBeams_GUIDS As SortedDictionary(Of Guid, String)

#End Region

    ''' <summary>
    ''' Counts parts by kind for progress display without filling any of the reading collections. It
    ''' reports integer stages 1 to 7 to the worker, so the worker must have WorkerReportsProgress
    ''' set, or ReportProgress throws InvalidOperationException. Stages 2 and 3 are sent back to
    ''' back, as are 6 and 7.
    ''' </summary>
    Sub CountElementsInModel(ByVal BWORKER As System.ComponentModel.BackgroundWorker)

        Dim TotalBeamObjects As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.BEAM)
        ' Total of every beam regardless of type, taken before the enumerator is walked; the
        ' per-type counts below come from the copied list.
        N_TOTAL_BEAMS = TotalBeamObjects.GetSize
        BWORKER.ReportProgress(1)

        N_Beams_Beam = 0
        N_Beams_Cols = 0
        N_Polybeams_Panels = 0
        N_Beams_Panels = 0
        ' The enumerator is copied into a list so it can be filtered three times. Each Current is
        ' converted to Beam, which holds because the query asked only for BEAM objects.
        Dim onelist As New List(Of Beam)
        Do While (TotalBeamObjects.MoveNext)
            onelist.Add(TotalBeamObjects.Current)
        Loop

        ' These LINQ queries are deferred and run only when ToList is called below; the As Beam
        ' clause casts each element.
        Dim OutBeams = From m As Beam In onelist Where m.Type = Beam.BeamTypeEnum.BEAM
        Dim outColumn = From m As Beam In onelist Where m.Type = Beam.BeamTypeEnum.COLUMN
        Dim outpanels = From m As Beam In onelist Where m.Type = Beam.BeamTypeEnum.PANEL
        Dim filtered_beam As New List(Of Beam)
        Dim filtered_cols As New List(Of Beam)
        Dim filtered_panels As New List(Of Beam)
        filtered_beam = OutBeams.ToList
        filtered_cols = outColumn.ToList
        filtered_panels = outpanels.ToList
        ' Beam types other than BEAM, COLUMN and PANEL are counted only in N_TOTAL_BEAMS, so these
        ' three counts can sum to less than it.
        N_Beams_Beam = filtered_beam.Count
        N_Beams_Cols = filtered_cols.Count
        N_Beams_Panels = filtered_panels.Count
        BWORKER.ReportProgress(2)
        BWORKER.ReportProgress(3)
        '************************************************************

        Dim TotalPolyBeamObjects As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.POLYBEAM)
        ' This size is provisional. N_Polybeams is overwritten further down with the count of
        ' polybeams whose type is BEAM, so other polybeam types are not reflected in the final
        ' value.
        N_Polybeams = TotalPolyBeamObjects.GetSize


        Dim polyList As New List(Of PolyBeam)
        Do While (TotalPolyBeamObjects.MoveNext)
            polyList.Add(TotalPolyBeamObjects.Current)
        Loop

        ' The first query keeps BEAM polybeams for N_Polybeams, and the second keeps PANEL
        ' polybeams for N_Polybeams_Panels.
        Dim OutPolyBeams = From m As PolyBeam In polyList Where m.Type = PolyBeam.PolyBeamTypeEnum.BEAM
        Dim outPolyColumn = From m As PolyBeam In polyList Where m.Type = PolyBeam.PolyBeamTypeEnum.PANEL
        Dim filtered_beamS As New List(Of PolyBeam)
        Dim filtered_cols_PLO As New List(Of PolyBeam)
        filtered_beamS = OutPolyBeams.ToList
        filtered_cols_PLO = outPolyColumn.ToList
        N_Polybeams = filtered_beamS.Count
        N_Polybeams_Panels = filtered_cols_PLO.Count
        BWORKER.ReportProgress(4)

        '************************************************************
        Dim TotalContourObjects As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.CONTOURPLATE)
        ' Contour plates and grids are only counted here, not split by type.
        N_ContourPlates = TotalContourObjects.GetSize
        BWORKER.ReportProgress(5)
        Dim TotalGridObjects As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.GRID)
        N_Grids = TotalGridObjects.GetSize
        BWORKER.ReportProgress(6)
        BWORKER.ReportProgress(7)
    End Sub

    ''' <summary>
    ''' These counters are written only by CountElementsInModel and hold zero until it runs.
    ''' </summary>
    Public Property N_TOTAL_BEAMS As Integer
    Public Property N_Beams_Beam As Integer
    Public Property N_Beams_Cols As Integer
    Public Property N_Beams_Panels As Integer
    Public Property N_ContourPlates As Integer

    Public Property N_Grids As Integer
    Public Property N_Polybeams As Integer
    Public Property N_Polybeams_Panels As Integer

#Region "FILTERING_MODEL"
    ''' <summary>
    ''' Gives every reading collection a new empty instance. SortedDictionary.Add throws on a key
    ''' already present, so without this reset a second reading pass would throw on the first GUID
    ''' it had already stored. Catalog collections are not reset here; the START methods recreate
    ''' them just before the catalog reads.
    ''' </summary>
    Private Sub InitAllPropertiesForReading()

        '*** INIT First beam types
        SORD_ModelBeams = New SortedDictionary(Of String, Beam)
        LOF_ModelBeams = New List(Of Beam)
        LOF_ModelBeams_MATS = New List(Of String)
        LOF_ModelBeams_Profiles = New List(Of String)
        ''***
        SORD_ModelBeams_GUIDS_MATS = New SortedDictionary(Of Guid, String)
        SORD_ModelBeams_GUIDS = New SortedDictionary(Of Guid, String)
        ''***
        SORD_ModelContourPlates = New SortedDictionary(Of String, ContourPlate)
        LOF_ModelContourPlates = New List(Of ContourPlate)
        LOF_ModelContourPlates_MATS = New List(Of String)
        LOF_ModelContourPlates_Profiles = New List(Of String)

        '*** INIT First for poly beams types
        SORD_ModelPolyBeams = New SortedDictionary(Of String, PolyBeam)
        LOF_ModelPolyBeams = New List(Of PolyBeam)

        ''*** INITS FOR BEAMS INFOS
        SOLIST_OF_A1_cBeams_Beam = New SortedDictionary(Of String, Beam)
        ''''
        SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object = New SortedDictionary(Of String, InfoSTRU.Info_FrameObject)
        ''*** INITS FOR COLS INFOS
        SOLIST_OF_A1_cBeams_Column = New SortedDictionary(Of String, Beam)
        ''''
        SORDLIST_OF_COLS_ByGUID_and_SINFO_Frame_Object = New SortedDictionary(Of String, InfoSTRU.Info_FrameObject)

        ''*** INITS FOR BRACES INFOS
        SOLIST_OF_A1_cBeams_Brace = New SortedDictionary(Of String, Beam)
        ''''
        SORDLIST_OF_BRACE_ByGUID_and_SINFO_Frame_Object = New SortedDictionary(Of String, InfoSTRU.Info_FrameObject)

        ''*** INITS FOR PANELS INFOS
        SOLIST_OF_A1_cBeams_Panel = New SortedDictionary(Of String, Beam)
        ''''
        SORDLIST_OF_WALLS_ByGUID_and_SINFO_Area_Object = New SortedDictionary(Of String, InfoSTRU.Info_AreaWalls)

        ''*** INITS FOR POLY_BEAM INFOS
        SOLIST_OF_A1_cPolyBeams_Beam = New SortedDictionary(Of String, PolyBeam)
        ''''
        SORDLIST_OF_PolyBEAMS_ByGUID_and_SINFO_Frame_Object = New SortedDictionary(Of String, InfoSTRU.Info_FrameObject)
        '' ''
        SORD_PolyModelBeams_GUIDS_MATS = New SortedDictionary(Of Guid, String)
        SORD_PolyModelBeams_GUIDS = New SortedDictionary(Of Guid, String)
    End Sub

    ''' <summary>
    ''' Full reading pass over the whole model. It fills the part collections and converts beams,
    ''' columns, braces, panels and BEAM polybeams into InfoSTRU records. It then reads the material
    ''' and profile catalogs from the names collected on the way.
    ''' </summary>
    Sub START_READING_ALL_Info()


        InitAllPropertiesForReading()


        ' Three independent enumerators; each is walked once by its fill routine and is not reset
        ' afterwards.
        Dim all_beams_type As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.BEAM)
        Dim all_polybeams_type As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.POLYBEAM)

        Dim all_contours_type As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.CONTOURPLATE)

        ' A fill routine is skipped for an empty type, which leaves the fresh empty collections
        ' from InitAllPropertiesForReading in place.
        If all_beams_type.GetSize > 0 Then
            Read_01_CLASSES_BEAMS_AND_FILL_SORTED(all_beams_type, SORD_ModelBeams, LOF_ModelBeams, LOF_ModelBeams_MATS, LOF_ModelBeams_Profiles, SORD_ModelBeams_GUIDS_MATS, SORD_ModelBeams_GUIDS)
        End If

        If all_polybeams_type.GetSize > 0 Then
            ' Polybeam materials and profiles are appended to the beam lists, not to separate
            ' ones, so the later catalog reads include polybeam names.
            Read_01_CLASSES_PBEAMS_AND_FILL_SORTED(all_polybeams_type, SORD_ModelPolyBeams, LOF_ModelPolyBeams, LOF_ModelBeams_MATS, LOF_ModelBeams_Profiles, SORD_PolyModelBeams_GUIDS_MATS, SORD_PolyModelBeams_GUIDS)
        End If


        If all_contours_type.GetSize > 0 Then
            ' Plate GUIDs go into the beam Guid dictionaries. Since Add rejects duplicate keys, a
            ' GUID already present there would stop the plate fill at that point.
            Read_01_CLASSES_CPLATES_AND_FILL_SORTED(all_contours_type, SORD_ModelContourPlates, LOF_ModelContourPlates, LOF_ModelContourPlates_MATS, LOF_ModelContourPlates_Profiles, SORD_ModelBeams_GUIDS_MATS, SORD_ModelBeams_GUIDS)
        End If

        ' Beams must be converted before braces, because FromSORD_ModelBeams_Read_Brace selects
        ' from SOLIST_OF_A1_cBeams_Beam, which FromSORD_ModelBeams_Read_Beams fills. Swapping the
        ' two would leave the brace set empty.
        If SORD_ModelBeams.Count > 0 Then
            FromSORD_ModelBeams_Read_Beams(SOLIST_OF_A1_cBeams_Beam, SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object)
            FromSORD_ModelBeams_Read_Cols(SOLIST_OF_A1_cBeams_Column, SORDLIST_OF_COLS_ByGUID_and_SINFO_Frame_Object)
            FromSORD_ModelBeams_Read_Brace(SOLIST_OF_A1_cBeams_Brace, SORDLIST_OF_BRACE_ByGUID_and_SINFO_Frame_Object)
            FromSORD_ModelBeams_Read_Panels(SOLIST_OF_A1_cBeams_Panel, SORDLIST_OF_WALLS_ByGUID_and_SINFO_Area_Object)
        End If


        If SORD_ModelPolyBeams.Count > 0 Then
            FromSORD_ModelPolyBeams_Read_Beams(SOLIST_OF_A1_cPolyBeams_Beam, SORDLIST_OF_PolyBEAMS_ByGUID_and_SINFO_Frame_Object)
        End If

        ' Catalog reads come last because they read the material and profile lists filled above. A
        ' new dictionary is created on each pass, so the Add calls inside cannot collide with a
        ' previous pass.
        Me.SORD_Catalog_MaterialItem = New SortedDictionary(Of String, MaterialItem)
        Read_02a_Materials_and_Fill_SORD_By_Name_and_MaterialItem(Me.SORD_Catalog_MaterialItem)

        Me.SORD_Catalog_ProfileItems_Library = New SortedList(Of String, LibraryProfileItem)
        Me.LOF_ModelSpace_UsedProfiles = New List(Of String)
        Me.LOF_Catalog_ProfileItem = New List(Of ProfileItem)
        ' The arguments are properties passed ByRef, so Visual Basic writes each parameter back
        ' into its property after the call. LOF_ModelSpace_UsedProfiles therefore ends as the
        ' distinct name list built inside.
        Read_03a_Profiles_and_Fill_02_profils_BY_LibraryItem(Me.SORD_Catalog_ProfileItems_Library, Me.LOF_ModelSpace_UsedProfiles, Me.LOF_Catalog_ProfileItem)

    End Sub

    ''' <summary>
    ''' Same pass as START_READING_ALL_Info, but on caller-supplied lists instead of model queries,
    ''' for example the output of GetLOF_Beam. All three lists must be non-null, since Count is read
    ''' on each; an empty list just skips its fill step.
    ''' </summary>
    Sub START_READING_ALL_Info_faster(ByVal LOF_BEAMS As List(Of Beam), ByVal LOF_POLYBEAMS As List(Of PolyBeam), ByVal LOF_CPLATES As List(Of ContourPlate))


        InitAllPropertiesForReading()


        If (LOF_BEAMS.Count > 0) Then
            ' Calls the List overload. Each part's GUID must be unique in the list; otherwise the
            ' dictionary Add throws, a message box appears, and the rest of the list is skipped.
            Read_01_CLASSES_BEAMS_AND_FILL_SORTED(LOF_BEAMS, SORD_ModelBeams, LOF_ModelBeams, LOF_ModelBeams_MATS, LOF_ModelBeams_Profiles, SORD_ModelBeams_GUIDS_MATS, SORD_ModelBeams_GUIDS)
        End If

        If (LOF_POLYBEAMS.Count > 0) Then
            Read_01_CLASSES_PBEAMS_AND_FILL_SORTED(LOF_POLYBEAMS, SORD_ModelPolyBeams, LOF_ModelPolyBeams, LOF_ModelBeams_MATS, LOF_ModelBeams_Profiles, SORD_PolyModelBeams_GUIDS_MATS, SORD_PolyModelBeams_GUIDS)
        End If

        If (LOF_CPLATES.Count > 0) Then
            Read_01_CLASSES_CPLATES_AND_FILL_SORTED(LOF_CPLATES, SORD_ModelContourPlates, LOF_ModelContourPlates, LOF_ModelContourPlates_MATS, LOF_ModelContourPlates_Profiles, SORD_ModelBeams_GUIDS_MATS, SORD_ModelBeams_GUIDS)
        End If

        ' Same order rule as the full pass: beams before braces, and catalogs after all fills.
        If SORD_ModelBeams.Count > 0 Then
            FromSORD_ModelBeams_Read_Beams(SOLIST_OF_A1_cBeams_Beam, SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object)
            FromSORD_ModelBeams_Read_Cols(SOLIST_OF_A1_cBeams_Column, SORDLIST_OF_COLS_ByGUID_and_SINFO_Frame_Object)
            FromSORD_ModelBeams_Read_Brace(SOLIST_OF_A1_cBeams_Brace, SORDLIST_OF_BRACE_ByGUID_and_SINFO_Frame_Object)
            FromSORD_ModelBeams_Read_Panels(SOLIST_OF_A1_cBeams_Panel, SORDLIST_OF_WALLS_ByGUID_and_SINFO_Area_Object)
        End If


        If SORD_ModelPolyBeams.Count > 0 Then

            FromSORD_ModelPolyBeams_Read_Beams(SOLIST_OF_A1_cPolyBeams_Beam, SORDLIST_OF_PolyBEAMS_ByGUID_and_SINFO_Frame_Object)

        End If



        Me.SORD_Catalog_MaterialItem = New SortedDictionary(Of String, MaterialItem)
        Read_02a_Materials_and_Fill_SORD_By_Name_and_MaterialItem(Me.SORD_Catalog_MaterialItem)
        Me.SORD_Catalog_ProfileItems_Library = New SortedList(Of String, LibraryProfileItem)
        Me.LOF_ModelSpace_UsedProfiles = New List(Of String)
        Me.LOF_Catalog_ProfileItem = New List(Of ProfileItem)
        Read_03a_Profiles_and_Fill_02_profils_BY_LibraryItem(Me.SORD_Catalog_ProfileItems_Library, Me.LOF_ModelSpace_UsedProfiles, Me.LOF_Catalog_ProfileItem)



    End Sub

    ''' <summary>
    ''' Splits a profile string on asterisks. The first part times FACTOR becomes H and the second
    ''' becomes Tw, so "3000*200" with FACTOR 1.0 gives H 3000 and Tw 200. CDbl parses with the
    ''' current culture. With no second part or a non-numeric part, the exception goes to the debug
    ''' output and the partly filled result is returned, with ProfileFromTekla always set.
    ''' </summary>
    Function TRANSLATE_PROFILE_FROM_TEKLA_TO_BIMLINK_SECTION_T3XT2(ByVal profile As String, Optional ByVal FACTOR As Double = 1.0) As InfoSTRU.SInfo_Profile

        Dim OUTPUT As New InfoSTRU.SInfo_Profile()
        Try
            OUTPUT.ProfileFromTekla = profile
            Dim profile_info As String = (profile)
            Dim comps() As String = Text.RegularExpressions.Regex.Split(profile_info, "\*")
            OUTPUT.H = CDbl(comps(0)) * FACTOR
            OUTPUT.Tw = CDbl(comps(1))
        Catch ex As Exception
            Debug.Print(ex.ToString)
        End Try
        Return OUTPUT

    End Function

    ''' <summary>
    ''' Public helper that only collects material and profile strings from an enumerator, one entry
    ''' each per beam. It consumes the enumerator, so a second call on the same one without Reset
    ''' adds nothing. An error shows a message box and keeps whatever was added before it.
    ''' </summary>
    Sub Read_01_CLASSES_BEAMS_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_BEAM As ModelObjectEnumerator,
                                             ByRef LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String),
                                             ByRef LISTOF_A_PROFILES_1 As List(Of String))
        Try

            '*********************************************************************************************************
            Dim beam As Beam
            Do While (OBJ_OF_TYPE_BEAM.MoveNext)
                beam = OBJ_OF_TYPE_BEAM.Current
                LISTOF_A_MATERIALS_IN_BEAMCLASSES.Add(beam.Material.MaterialString)
                LISTOF_A_PROFILES_1.Add(beam.Profile.ProfileString)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' PolyBeam twin of the routine above, with the same consumption and error behaviour.
    ''' </summary>
    Sub Read_01_CLASSES_PolyBEAMS_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_BEAM As ModelObjectEnumerator,
                                                 ByRef LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String),
                                                 ByRef LISTOF_A_PROFILES_1 As List(Of String))

        Try

            '*********************************************************************************************************
            Dim beam As PolyBeam
            Do While (OBJ_OF_TYPE_BEAM.MoveNext)
                beam = OBJ_OF_TYPE_BEAM.Current
                LISTOF_A_MATERIALS_IN_BEAMCLASSES.Add(beam.Material.MaterialString)
                LISTOF_A_PROFILES_1.Add(beam.Profile.ProfileString)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' List-based fill used by START_READING_ALL_Info_faster, adding each beam to six collections
    ''' in a fixed order. The GUID-string dictionary comes first, so a duplicate GUID throws there
    ''' before any other collection sees that beam. The message box then appears and later beams are
    ''' skipped.
    ''' </summary>
    Private Sub Read_01_CLASSES_BEAMS_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_BEAM As List(Of Beam),
                                                 ByRef SOLIST_OF_A_cBeams_Base As SortedDictionary(Of String, Beam),
                                                  ByRef LISTOF_A_CLASS_BEAMS As List(Of Beam),
                                                 ByRef LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String),
                                                 ByRef LISTOF_A_PROFILES_1 As List(Of String),
                                                 ByRef EC_guid_material As SortedDictionary(Of Guid, String),
                                                  ByRef EC_guid_profile_name As SortedDictionary(Of Guid, String))
        Try

            '*********************************************************************************************************
            For Each beam As Beam In OBJ_OF_TYPE_BEAM
                ' DirectCast to ModelObject reaches Identifier.GUID. The string form keys the part
                ' dictionaries, and the Guid form keys the material and profile maps.
                SOLIST_OF_A_cBeams_Base.Add((DirectCast(beam, ModelObject)).Identifier.GUID.ToString, beam)
                LISTOF_A_CLASS_BEAMS.Add(beam)
                LISTOF_A_MATERIALS_IN_BEAMCLASSES.Add(beam.Material.MaterialString)
                LISTOF_A_PROFILES_1.Add(beam.Profile.ProfileString)
                EC_guid_material.Add((DirectCast(beam, ModelObject)).Identifier.GUID, beam.Material.MaterialString)
                EC_guid_profile_name.Add(DirectCast(beam, ModelObject).Identifier.GUID, beam.Profile.ProfileString)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Enumerator-based fill used by START_READING_ALL_Info. Its per-beam steps are the same as the
    ''' List overload's, and it leaves the enumerator at its end.
    ''' </summary>
    Private Sub Read_01_CLASSES_BEAMS_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_BEAM As ModelObjectEnumerator,
                                                 ByRef SOLIST_OF_A_cBeams_Base As SortedDictionary(Of String, Beam),
                                                 ByRef LISTOF_A_CLASS_BEAMS As List(Of Beam),
                                                 ByRef LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String),
                                                 ByRef LISTOF_A_PROFILES_1 As List(Of String),
                                                 ByRef EC_guid_material As SortedDictionary(Of Guid, String),
                                                 ByRef EC_guid_profile_name As SortedDictionary(Of Guid, String))

        Try

            '*********************************************************************************************************
            Dim beam As Beam
            Do While (OBJ_OF_TYPE_BEAM.MoveNext)
                beam = OBJ_OF_TYPE_BEAM.Current
                SOLIST_OF_A_cBeams_Base.Add((DirectCast(beam, ModelObject)).Identifier.GUID.ToString, beam)
                LISTOF_A_CLASS_BEAMS.Add(beam)
                LISTOF_A_MATERIALS_IN_BEAMCLASSES.Add(beam.Material.MaterialString)
                LISTOF_A_PROFILES_1.Add(beam.Profile.ProfileString)
                EC_guid_material.Add((DirectCast(beam, ModelObject)).Identifier.GUID, beam.Material.MaterialString)
                EC_guid_profile_name.Add(DirectCast(beam, ModelObject).Identifier.GUID, beam.Profile.ProfileString)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' PolyBeam version of the list fill. The callers pass the beam material and profile lists
    ''' here, which is why those lists mix both part kinds.
    ''' </summary>
    Private Sub Read_01_CLASSES_PBEAMS_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_BEAM As List(Of PolyBeam),
                                                  ByRef SOLIST_OF_A_cBeams_Base As SortedDictionary(Of String, PolyBeam),
                                                   ByRef LISTOF_A_CLASS_BEAMS As List(Of PolyBeam),
                                                  ByRef LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String),
                                                  ByRef LISTOF_A_PROFILES_1 As List(Of String),
                                                  ByRef EC_guid_material As SortedDictionary(Of Guid, String),
                                                  ByRef EC_guid_profile_name As SortedDictionary(Of Guid, String))
        Try


            '*********************************************************************************************************
            For Each beam As PolyBeam In OBJ_OF_TYPE_BEAM

                SOLIST_OF_A_cBeams_Base.Add((DirectCast(beam, ModelObject)).Identifier.GUID.ToString, beam)
                LISTOF_A_CLASS_BEAMS.Add(beam)
                LISTOF_A_MATERIALS_IN_BEAMCLASSES.Add(beam.Material.MaterialString)
                LISTOF_A_PROFILES_1.Add(beam.Profile.ProfileString)
                EC_guid_material.Add((DirectCast(beam, ModelObject)).Identifier.GUID, beam.Material.MaterialString)
                EC_guid_profile_name.Add(DirectCast(beam, ModelObject).Identifier.GUID, beam.Profile.ProfileString)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' PolyBeam version of the enumerator fill, with the same add order and duplicate-GUID
    ''' behaviour as the Beam overload.
    ''' </summary>
    Private Sub Read_01_CLASSES_PBEAMS_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_BEAM As ModelObjectEnumerator,
                                                 ByRef SOLIST_OF_A_cBeams_Base As SortedDictionary(Of String, PolyBeam),
                                                  ByRef LISTOF_A_CLASS_BEAMS As List(Of PolyBeam),
                                                 ByRef LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String),
                                                 ByRef LISTOF_A_PROFILES_1 As List(Of String),
                                                 ByRef EC_guid_material As SortedDictionary(Of Guid, String),
                                                  ByRef EC_guid_profile_name As SortedDictionary(Of Guid, String))

        Try

            '*********************************************************************************************************
            Dim beam As PolyBeam
            Do While (OBJ_OF_TYPE_BEAM.MoveNext)
                beam = OBJ_OF_TYPE_BEAM.Current
                SOLIST_OF_A_cBeams_Base.Add((DirectCast(beam, ModelObject)).Identifier.GUID.ToString, beam)
                LISTOF_A_CLASS_BEAMS.Add(beam)
                LISTOF_A_MATERIALS_IN_BEAMCLASSES.Add(beam.Material.MaterialString)
                LISTOF_A_PROFILES_1.Add(beam.Profile.ProfileString)
                EC_guid_material.Add((DirectCast(beam, ModelObject)).Identifier.GUID, beam.Material.MaterialString)
                EC_guid_profile_name.Add(DirectCast(beam, ModelObject).Identifier.GUID, beam.Profile.ProfileString)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Contour plate fill from an enumerator. A plate's Profile.ProfileString is the text that the
    ''' area conversions later read as a thickness.
    ''' </summary>
    Private Sub Read_01_CLASSES_CPLATES_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_CONTOUR As ModelObjectEnumerator,
                                                     ByRef SOLIST_OF_B_cCPlate_Base As SortedDictionary(Of String, ContourPlate),
                                                       ByRef LISTOF_B_CLASS_CPLATES As List(Of ContourPlate),
                                                      ByRef LISTOF_B_MATERIALS_IN_CPLATE_CLASSES As List(Of String),
                                                     ByRef LISTOF_B_PROFILES_2 As List(Of String),
                                                   ByRef EC_guid_material As SortedDictionary(Of Guid, String),
                                                   ByRef EC_guid_profile_name As SortedDictionary(Of Guid, String))

        Try

            '*********************************************************************************************************
            Dim cpalte As ContourPlate
            Do While (OBJ_OF_TYPE_CONTOUR.MoveNext)
                cpalte = OBJ_OF_TYPE_CONTOUR.Current
                SOLIST_OF_B_cCPlate_Base.Add((DirectCast(cpalte, ModelObject)).Identifier.GUID.ToString, cpalte)
                LISTOF_B_CLASS_CPLATES.Add(cpalte)
                LISTOF_B_MATERIALS_IN_CPLATE_CLASSES.Add(cpalte.Material.MaterialString)
                LISTOF_B_PROFILES_2.Add(cpalte.Profile.ProfileString)
                EC_guid_material.Add((DirectCast(cpalte, ModelObject)).Identifier.GUID, cpalte.Material.MaterialString)
                EC_guid_profile_name.Add((DirectCast(cpalte, ModelObject)).Identifier.GUID, cpalte.Profile.ProfileString)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' List-based contour plate fill, with the same steps as the enumerator version.
    ''' </summary>
    Private Sub Read_01_CLASSES_CPLATES_AND_FILL_SORTED(ByVal OBJ_OF_TYPE_CONTOUR As List(Of ContourPlate),
                                                     ByRef SOLIST_OF_B_cCPlate_Base As SortedDictionary(Of String, ContourPlate),
                                                     ByRef LISTOF_B_CLASS_CPLATES As List(Of ContourPlate),
                                                     ByRef LISTOF_B_MATERIALS_IN_CPLATE_CLASSES As List(Of String),
                                                     ByRef LISTOF_B_PROFILES_2 As List(Of String),
                                                   ByRef EC_guid_material As SortedDictionary(Of Guid, String),
                                                   ByRef EC_guid_profile_name As SortedDictionary(Of Guid, String))

        Try

            '*********************************************************************************************************
            For Each cpalte As ContourPlate In OBJ_OF_TYPE_CONTOUR
                SOLIST_OF_B_cCPlate_Base.Add((DirectCast(cpalte, ModelObject)).Identifier.GUID.ToString, cpalte)
                LISTOF_B_CLASS_CPLATES.Add(cpalte)
                LISTOF_B_MATERIALS_IN_CPLATE_CLASSES.Add(cpalte.Material.MaterialString)
                LISTOF_B_PROFILES_2.Add(cpalte.Profile.ProfileString)
                EC_guid_material.Add((DirectCast(cpalte, ModelObject)).Identifier.GUID, cpalte.Material.MaterialString)
                EC_guid_profile_name.Add((DirectCast(cpalte, ModelObject)).Identifier.GUID, cpalte.Profile.ProfileString)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up each material name that CSiListUtils.Filter_ByDistinct_LOF_strings returns for the
    ''' beam and plate material lists. MaterialItem.Select loads the catalog entry for MaterialName
    ''' and reports whether it was found. Only found names are added, so an unknown material simply
    ''' does not appear in the result.
    ''' </summary>
    Private Sub Read_02a_Materials_and_Fill_SORD_By_Name_and_MaterialItem(ByRef SOLIST_OF_MATERIALS As SortedDictionary(Of String, MaterialItem))
        Dim Outputdisticsts_materisls As List(Of String) = CSiListUtils.Filter_ByDistinct_LOF_strings(Me.LOF_ModelBeams_MATS,
                                                                                                   Me.LOF_ModelContourPlates_MATS)
        '*** FILLING THE SOLIST_OF_MATERIALS with Availables Material tekla
        For Each mats In Outputdisticsts_materisls
            Dim m As New MaterialItem With {.MaterialName = mats}
            If m.Select Then
                SOLIST_OF_MATERIALS.Add(mats, m)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds one Info_PropFrame per distinct profile and material pair in the given lists. It
    ''' tries the library profile catalog first and the parametric catalog second. Pairs found in
    ''' neither are left out, so the result can be shorter than the number of distinct pairs.
    ''' </summary>
    Public Function GetListINFO_PROFILES_USED(LISTOF_A_PROFILES_1 As List(Of String), LISTOF_A_MATERIALS_IN_BEAMCLASSES As List(Of String)) As List(Of InfoSTRU.Info_PropFrame)

        Dim COMB_ProfileAndMaterialList As List(Of String) = CSiListUtils.Combine_2_list(LISTOF_A_PROFILES_1, LISTOF_A_MATERIALS_IN_BEAMCLASSES)

        COMB_ProfileAndMaterialList = CSiListUtils.Filter_ByDistinct_LOF_strings(COMB_ProfileAndMaterialList)

        Dim OUTPUTLIST_info_frame As New List(Of InfoSTRU.Info_PropFrame)

        For i = 0 To COMB_ProfileAndMaterialList.Count - 1

            Dim profile_and_material As String = COMB_ProfileAndMaterialList(i)
            ' Split with no arguments breaks on white space. Token 0 is taken as the profile and
            ' token 1 as the material, and later tokens are ignored. A combined string with a
            ' single token throws IndexOutOfRangeException, which nothing here catches.
            Dim elements As String() = profile_and_material.Split
            Dim profile_name As String = elements(0)
            Dim material_name As String = elements(1)
            Dim InfoFrame_Prof As New InfoSTRU.Info_PropFrame()
            InfoFrame_Prof.Name = profile_name
            InfoFrame_Prof.Matprop = material_name
            InfoFrame_Prof.ProfileString = InfoFrame_Prof.Name
            InfoFrame_Prof.ProfileString_DYNAMIC = InfoFrame_Prof.Name

            ' The library lookup needs ProfileName set before Select. Select returns False for
            ' names not in the profile library, which sends them to the parametric branch.
            Dim stsectionprofile As New LibraryProfileItem With {.ProfileName = profile_name}
            If stsectionprofile.Select Then
                InfoFrame_Prof.profil_itemparameter = stsectionprofile.aProfileItemParameters
                InfoFrame_Prof.profil_parameterstring = stsectionprofile.ParameterString
                InfoFrame_Prof.profil_ITEM_Type = stsectionprofile.ProfileItemType
                InfoFrame_Prof.profil_ITEM_SUB_TYPE = stsectionprofile.ProfileItemSubType

                OUTPUTLIST_info_frame.Add(InfoFrame_Prof)


            Else
                ' Parametric profiles are looked up by passing the name to Select directly.
                Dim ParaStsectionprofile As New ParametricProfileItem
                If ParaStsectionprofile.Select(profile_name) Then
                    InfoFrame_Prof.profil_itemparameter = ParaStsectionprofile.aProfileItemParameters
                    InfoFrame_Prof.profil_parameterstring = ParaStsectionprofile.ParameterString
                    InfoFrame_Prof.profil_ITEM_Type = ParaStsectionprofile.ProfileItemType
                    InfoFrame_Prof.profil_ITEM_SUB_TYPE = ParaStsectionprofile.ProfileItemSubType

                    OUTPUTLIST_info_frame.Add(InfoFrame_Prof)
                End If

            End If

        Next
        Return OUTPUTLIST_info_frame
    End Function

    ''' <summary>
    ''' Same pairing and catalog lookup as the overload above, but on the beam and polybeam lists
    ''' that the reading pass collected. It also refreshes LOF_ModelSpace_UsedProfiles and
    ''' Lof_InfoPropFrame, and calls profil_fill_list on each found item. It must run after a START
    ''' method has filled the lists it reads.
    ''' </summary>
    Function GetListINFO_PROFILES_USED() As List(Of InfoSTRU.Info_PropFrame)

        Dim COMB_ProfileAndMaterialList As List(Of String) = CSiListUtils.Combine_2_list(Me.LOF_ModelBeams_Profiles, Me.LOF_ModelBeams_MATS)

        COMB_ProfileAndMaterialList = CSiListUtils.Filter_ByDistinct_LOF_strings(COMB_ProfileAndMaterialList)

        ' Distinct keeps the first occurrence of each profile string, in read order.
        Dim filterednames As List(Of String) = (From profilesec As String In Me.LOF_ModelBeams_Profiles Select profilesec Distinct).ToList
        Me.LOF_ModelSpace_UsedProfiles = filterednames

        '''*** GET ALL SECTIONPROPERTY as SAP2000 
        '===============================================================================================

        Me.Lof_InfoPropFrame = New List(Of InfoSTRU.Info_PropFrame)

        For i = 0 To COMB_ProfileAndMaterialList.Count - 1

            Dim profile_and_material As String = COMB_ProfileAndMaterialList(i)

            Dim elements As String() = profile_and_material.Split

            Dim profile_name As String = elements(0)

            Dim material_name As String = elements(1)

            Dim InfoFrame_Prof As New InfoSTRU.Info_PropFrame

            InfoFrame_Prof.Name = profile_name

            InfoFrame_Prof.Matprop = material_name

            InfoFrame_Prof.ProfileString = InfoFrame_Prof.Name

            InfoFrame_Prof.ProfileString_DYNAMIC = InfoFrame_Prof.Name

            Dim stsectionprofile As New LibraryProfileItem With {.ProfileName = profile_name}

            If stsectionprofile.Select Then

                InfoFrame_Prof.profil_itemparameter = stsectionprofile.aProfileItemParameters
                InfoFrame_Prof.profil_parameterstring = stsectionprofile.ParameterString
                ' profil_fill_list runs once the parameter array and parameter string are in
                ' place; in this branch the item type and subtype are assigned after it.
                InfoFrame_Prof.profil_fill_list()
                InfoFrame_Prof.profil_ITEM_Type = stsectionprofile.ProfileItemType
                InfoFrame_Prof.profil_ITEM_SUB_TYPE = stsectionprofile.ProfileItemSubType

                Me.Lof_InfoPropFrame.Add(InfoFrame_Prof)


            Else
                Dim ParaStsectionprofile As New ParametricProfileItem

                If ParaStsectionprofile.Select(profile_name) Then
                    InfoFrame_Prof.profil_itemparameter = ParaStsectionprofile.aProfileItemParameters
                    InfoFrame_Prof.profil_parameterstring = ParaStsectionprofile.ParameterString
                    InfoFrame_Prof.profil_ITEM_Type = ParaStsectionprofile.ProfileItemType
                    InfoFrame_Prof.profil_ITEM_SUB_TYPE = ParaStsectionprofile.ProfileItemSubType
                    InfoFrame_Prof.profil_fill_list()

                    Me.Lof_InfoPropFrame.Add(InfoFrame_Prof)
                End If

            End If

        Next
        Return Me.Lof_InfoPropFrame
    End Function

    ''' <summary>
    ''' Builds one Info_PropArea per distinct contour plate profile and material pair, with no
    ''' catalog lookup, so every pair yields an entry. When the profile contains "PL", the first two
    ''' characters are dropped, so "PL20" gives name "20"; other profiles keep their full text.
    ''' </summary>
    Function GetListINFO_PROFILES_USED_AREAS() As List(Of InfoSTRU.Info_PropArea)

        Dim COMB_areasProfileAndMaterialList As New List(Of String)
        COMB_areasProfileAndMaterialList = CSiListUtils.Combine_2_list(Me.LOF_ModelContourPlates_Profiles, Me.LOF_ModelContourPlates_MATS)

        COMB_areasProfileAndMaterialList = CSiListUtils.Filter_ByDistinct_LOF_strings(COMB_areasProfileAndMaterialList)

        Dim OUTPUTLIST_info_TEKLPROP_Area As New List(Of InfoSTRU.Info_PropArea)

        For i = 0 To COMB_areasProfileAndMaterialList.Count - 1


            Dim profile_and_material As String = COMB_areasProfileAndMaterialList(i)

            ' Same white-space split as the frame version. A combined string with one token throws
            ' here, and this method has no Try to catch it.
            Dim elements As String() = profile_and_material.Split

            Dim profile_name As String = elements(0)

            Dim material_name As String = elements(1)

            Dim O_TEKLPROP_AREA_SECTIONPROP As New InfoSTRU.Info_PropArea

            If profile_name.Contains("PL") Then

                O_TEKLPROP_AREA_SECTIONPROP.name = profile_name.Substring(2)

            Else

                O_TEKLPROP_AREA_SECTIONPROP.name = profile_name

            End If

            O_TEKLPROP_AREA_SECTIONPROP.matprop = material_name

            O_TEKLPROP_AREA_SECTIONPROP.ProfileString = O_TEKLPROP_AREA_SECTIONPROP.name

            O_TEKLPROP_AREA_SECTIONPROP.ProfileString_2 = O_TEKLPROP_AREA_SECTIONPROP.name

            OUTPUTLIST_info_TEKLPROP_Area.Add(O_TEKLPROP_AREA_SECTIONPROP)

        Next
        Return OUTPUTLIST_info_TEKLPROP_Area

    End Function

    ''' <summary>
    ''' Takes the distinct profile strings from LOF_ModelBeams_Profiles and keeps those that
    ''' LibraryProfileItem.Select finds in the profile library. Each found item goes into both the
    ''' list and the SortedList keyed by ProfileName. Parametric profiles are not looked up here, so
    ''' they appear in the used-profile list but in neither catalog collection.
    ''' </summary>
    Private Sub Read_03a_Profiles_and_Fill_02_profils_BY_LibraryItem(ByRef SORD_OF_PROFILES_IN_LIBRARY As SortedList(Of String, LibraryProfileItem),
                                                                  ByRef LOF_Sections_Frames_Used_In_Model As List(Of String),
                                                                  ByRef LOF_PROFILE_ITEM_CATALOG As List(Of ProfileItem))

        Dim filterednames As New List(Of String)
        filterednames = (From profilesec As String In Me.LOF_ModelBeams_Profiles Select profilesec Distinct).ToList
        ' The parameter is reassigned, not filled, so the new list instance the caller created for
        ' it is replaced by the distinct list.
        LOF_Sections_Frames_Used_In_Model = filterednames

        For Each sectionname As String In filterednames


            Dim profileitem As New LibraryProfileItem With {.ProfileName = sectionname}

            If profileitem.Select Then
                LOF_PROFILE_ITEM_CATALOG.Add(profileitem)
                SORD_OF_PROFILES_IN_LIBRARY.Add(profileitem.ProfileName, profileitem)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns the live dictionary, not a copy. It is Nothing before the first START call and is
    ''' replaced by a new instance on each later call.
    ''' </summary>
    Public Function Get_SordOfTeklaMats() As SortedDictionary(Of String, MaterialItem)
        Return Me.SORD_Catalog_MaterialItem
    End Function

#End Region
#Region "LONG SUBS AFTER FILTERING RESTRICTIONS"
    ''' <summary>
    ''' Converted records keyed by Tekla GUID string, one dictionary per kind. The FromSORD routines
    ''' fill them after the part dictionaries are filled.
    ''' </summary>
    Public Property SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject)
    Public Property SORDLIST_OF_COLS_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject)
    Public Property SORDLIST_OF_WALLS_ByGUID_and_SINFO_Area_Object As SortedDictionary(Of String, InfoSTRU.Info_AreaWalls)
    Public Property SORDLIST_OF_BRACE_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject)
    Public Property SORDLIST_OF_PolyBEAMS_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject)

    ''' <summary>
    ''' Parts of each kind keyed by GUID string. Braces are drawn from SOLIST_OF_A1_cBeams_Beam, so
    ''' a sloped beam sits in both the beam set and the brace set.
    ''' </summary>
    Public Property SOLIST_OF_A1_cBeams_Column As SortedDictionary(Of String, Beam)
    Public Property SOLIST_OF_A1_cBeams_Beam As SortedDictionary(Of String, Beam)
    Public Property SOLIST_OF_A1_cBeams_Brace As SortedDictionary(Of String, Beam)
    Public Property SOLIST_OF_A1_cBeams_Panel As SortedDictionary(Of String, Beam)
    Public Property SOLIST_OF_A1_cPolyBeams_Beam As SortedDictionary(Of String, PolyBeam)

    ''' <summary>
    ''' Converts columns, and braces too, into InfoSTRU frame records with no end-length rigidity
    ''' set. On an exception only the message text is shown, and the records converted so far are
    ''' returned.
    ''' </summary>
    Private Function GetInfoFrameObject_Transformed_COLUMN(listof_Cols As List(Of Beam)) As List(Of InfoSTRU.Info_FrameObject)
        Dim OUTPUTLIST_info_FrameObject As New List(Of InfoSTRU.Info_FrameObject)

        Try
            For Each beam As Beam In listof_Cols
                Dim eframe As New InfoSTRU.Info_FrameObject
                eframe.Name = beam.Name
                eframe.TeklaGUID = (DirectCast(beam, ModelObject)).Identifier.GUID.ToString
                eframe.aGuidSys = (DirectCast(beam, ModelObject)).Identifier.GUID
                eframe.PropFrame = (DirectCast(beam, Part)).Profile.ProfileString
                Dim point1 As New InfoSTRU.Info_Point
                ' Points holds two fresh placeholder Info_Point objects; the actual end
                ' coordinates travel in StartPoint and EndPoint.
                eframe.Points = {point1, New InfoSTRU.Info_Point}
                eframe.StartPoint = beam.StartPoint
                eframe.EndPoint = beam.EndPoint
                ' Columns take their cardinal point from the part Position through AlvoRia, and
                ' the next line takes their rotation angle the same way. Both offset arrays hold
                ' three zeros.
                eframe.InsertionPoint = New InfoSTRU.Info_FrameInsertionPoint With {.Name = eframe.Name, .CardPointDBL = AlvoRia.Get_CSI_InsertionPoint((DirectCast(beam, Part)).Position), .Mirror2 = False, .StiffTransform = False, .Off_1 = New Double(2) {}, .Off_2 = New Double(2) {}}
                eframe.LocalAxes = New InfoSTRU.Info_FrameLocalAxes With {.Name = eframe.Name, .Angle = AlvoRia.Get_CSI_angle((DirectCast(beam, Part)).Position)}
                OUTPUTLIST_info_FrameObject.Add(eframe)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return OUTPUTLIST_info_FrameObject
    End Function

    ''' <summary>
    ''' Converts beams into frame records. Rigid end lengths come from the Dx of each end offset,
    ''' CardPointDBL is fixed at 8, and the insertion offsets are zero. Errors show the full
    ''' exception and return the records built so far.
    ''' </summary>
    Private Function GetInfoFrameObject_Transformed_BEAM(listof_teklaBeams As List(Of Beam)) As List(Of InfoSTRU.Info_FrameObject)
        Dim OUTPUTLIST_info_FrameObject As New List(Of InfoSTRU.Info_FrameObject)
        Try
            For Each beam As Beam In listof_teklaBeams
                Dim eframe As New InfoSTRU.Info_FrameObject

                eframe.Name = beam.Name
                eframe.Name = beam.Name
                eframe.TeklaGUID = (DirectCast(beam, ModelObject)).Identifier.GUID.ToString
                eframe.aGuidSys = (DirectCast(beam, ModelObject)).Identifier.GUID
                eframe.PropFrame = (DirectCast(beam, Part)).Profile.ProfileString
                Dim point1 As New InfoSTRU.Info_Point
                eframe.Points = {point1, New InfoSTRU.Info_Point}
                eframe.StartPoint = beam.StartPoint
                eframe.EndPoint = beam.EndPoint
                ' L1 keeps only a positive start offset, and L2 keeps only a negative end offset,
                ' flipped to positive. For example, start Dx 150 and end Dx -100 give L1 150 and
                ' L2 100, while start Dx -50 or end Dx 40 give 0. Rz is fixed at 0.5 and
                ' AutoOffset is off.
                eframe.RigidityEndLengthOffset = New InfoSTRU.Info_FrameRigidity With {.Name = eframe.Name, .AutoOffset = False, .Rz = 0.5, .L1 = Math.Max(0.0, beam.StartPointOffset.Dx), .L2 = Math.Max(0.0, -beam.EndPointOffset.Dx)}
                eframe.InsertionPoint = New InfoSTRU.Info_FrameInsertionPoint With {.Name = eframe.Name, .Mirror2 = False, .StiffTransform = False, .CardPointDBL = 8, .Off_1 = New Double(2) {}, .Off_2 = New Double(2) {}}
                OUTPUTLIST_info_FrameObject.Add(eframe)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OUTPUTLIST_info_FrameObject
    End Function

    ''' <summary>
    ''' Converts polybeams into frame entries, one per consecutive pair of contour points. A
    ''' polybeam with four points adds three entries, and one with fewer than two adds none. End
    ''' rigidity lengths are zero and the cardinal point value is 8 for every entry.
    ''' </summary>
    Private Function GetInfoFrameObject_Transformed(listof_teklaBeams As List(Of PolyBeam)) As List(Of InfoSTRU.Info_FrameObject)
        Dim OUTPUTLIST_info_FrameObject As New List(Of InfoSTRU.Info_FrameObject)
        Try
            For Each beam As PolyBeam In listof_teklaBeams
                Dim eframe As New InfoSTRU.Info_FrameObject

                eframe.Name = beam.Name
                eframe.TeklaGUID = (DirectCast(beam, ModelObject)).Identifier.GUID.ToString
                eframe.aGuidSys = (DirectCast(beam, ModelObject)).Identifier.GUID
                eframe.PropFrame = (DirectCast(beam, Part)).Profile.ProfileString
                ' ContourPoints is an untyped ArrayList, so each element is cast to
                ' Geometry3d.Point and wrapped in a new Point for the record.
                Dim ConTourpoints As ArrayList = beam.Contour.ContourPoints
                For i = 0 To beam.Contour.ContourPoints.Count - 2

                    Dim point1 As New InfoSTRU.Info_Point
                    eframe.Points = {point1, New InfoSTRU.Info_Point}
                    eframe.StartPoint = New Geometry3d.Point(CType(ConTourpoints(i), Geometry3d.Point))
                    eframe.EndPoint = New Geometry3d.Point(CType(ConTourpoints(i + 1), Geometry3d.Point))
                    eframe.RigidityEndLengthOffset = New InfoSTRU.Info_FrameRigidity With {.Name = eframe.Name, .AutoOffset = False, .Rz = 0.5, .L1 = 0.0, .L2 = 0}
                    eframe.InsertionPoint = New InfoSTRU.Info_FrameInsertionPoint With {.Name = eframe.Name, .Mirror2 = False, .StiffTransform = False, .CardPointDBL = 8, .Off_1 = New Double(2) {}, .Off_2 = New Double(2) {}}
                    OUTPUTLIST_info_FrameObject.Add(eframe)

                Next

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OUTPUTLIST_info_FrameObject
    End Function

    ''' <summary>
    ''' Turns a PANEL beam into a four-corner vertical wall: start, end, end raised by the
    ''' translated profile's H, then start raised by H. For start (0,0,0), end (6000,0,0) and H
    ''' 3000, the corners are (0,0,0), (6000,0,0), (6000,0,3000) and (0,0,3000). The section is
    ''' named from Tw, so Tw 200 gives "TW_200_mm".
    ''' </summary>
    Private Function Get_sINFO_TRANSFORMED_FROM_BEAMCLASS_Panel(teklabeam As Beam) As InfoSTRU.Info_AreaWalls
        Dim OUTPUT_sInfo_area As New InfoSTRU.Info_AreaWalls

        Try
            Dim LOF_X As New List(Of Double)
            Dim LOF_Y As New List(Of Double)
            Dim LOF_Z As New List(Of Double)
            Dim LOF_Points As New List(Of InfoSTRU.Info_Point)
            Dim profileToinfo As New InfoSTRU.SInfo_Profile()
            Dim sinfo_area As New InfoSTRU.Info_AreaWalls()

            profileToinfo = TRANSLATE_PROFILE_FROM_TEKLA_TO_BIMLINK_SECTION_T3XT2(teklabeam.Profile.ProfileString, 1.0)
            profileToinfo = sinfo_area.translate_teklaProfile_toMilezaProfile(teklabeam.Profile.ProfileString, 1.0)


            LOF_X.Add(teklabeam.StartPoint.X)
            LOF_Y.Add(teklabeam.StartPoint.Y)
            LOF_Z.Add(teklabeam.StartPoint.Z)

            ' LOF_X, LOF_Y and LOF_Z grow in step, so Last always returns the coordinate just
            ' added.
            LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})
            '
            LOF_X.Add(teklabeam.EndPoint.X)
            LOF_Y.Add(teklabeam.EndPoint.Y)
            LOF_Z.Add(teklabeam.EndPoint.Z)
            LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})


            LOF_X.Add(teklabeam.EndPoint.X)
            LOF_Y.Add(teklabeam.EndPoint.Y)
            LOF_Z.Add(teklabeam.EndPoint.Z + profileToinfo.H)
            LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})

            LOF_X.Add(teklabeam.StartPoint.X)
            LOF_Y.Add(teklabeam.StartPoint.Y)
            LOF_Z.Add(teklabeam.StartPoint.Z + profileToinfo.H)
            LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})

            ''' FILL COORDINATES
            OUTPUT_sInfo_area.X = LOF_X.ToArray
            OUTPUT_sInfo_area.Y = LOF_Y.ToArray
            OUTPUT_sInfo_area.Z = LOF_Z.ToArray

            ''' FILLING PROPERTY SECTION
            Dim OInfo_pROP_Area As New InfoSTRU.Info_PropArea With {.name = String.Format("TW_{0}_mm", profileToinfo.Tw),
                                                                    .matprop = teklabeam.Material.MaterialString,
                                                                     .thickness = profileToinfo.Tw}

            OUTPUT_sInfo_area.Section = OInfo_pROP_Area.name ' ASIGN NAME OF PROP_Section
            OUTPUT_sInfo_area.SectionProperty = OInfo_pROP_Area  ' IF SAVING IAS XML then save property or Reference to property

        Catch ex As Exception
        End Try


        ' Because the Catch above is empty, any failure returns a wall with only the fields filled
        ' before the error, and nothing is reported.
        Return OUTPUT_sInfo_area
    End Function

    ''' <summary>
    ''' Wraps each PANEL beam as a wall record. The point count is fixed at 4 to match the four
    ''' corners, and the record gets the Tekla GUID that FromSORD_ModelBeams_Read_Panels uses as its
    ''' dictionary key.
    ''' </summary>
    Private Function Get_sINFO_TRANSFORMED_FROM_BEAMCLASS_PANEL2(listOF As List(Of Beam)) As List(Of InfoSTRU.Info_AreaWalls)

        Dim OUTPUTLIST_sInfo_area As New List(Of InfoSTRU.Info_AreaWalls)

        Try

            For Each Beamone As Beam In listOF
                ''' GET_POINTS ALREADY CLOSED. AND ASIGN Section
                Dim Info_area_with_one_elmnt As New InfoSTRU.Info_AreaWalls
                Info_area_with_one_elmnt = Get_sINFO_TRANSFORMED_FROM_BEAMCLASS_Panel(Beamone)
                Info_area_with_one_elmnt.Numberofpoints = 4
                Info_area_with_one_elmnt.TEKLAGUID = (DirectCast(Beamone, ModelObject)).Identifier.GUID.ToString
                OUTPUTLIST_sInfo_area.Add(Info_area_with_one_elmnt)

            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


        Return OUTPUTLIST_sInfo_area
    End Function

    ''In Tekla all objects heritage from ModelObject
    ' This Following function separate only the Teklas objects of type BEAM 
    Private Function Get_Filtered_Beams(ArrOFElements As ModelObjectEnumerator) As List(Of Beam)

        ' The enumerator is reset first, so this works on one that was already walked. The match
        ' is on the exact runtime type name, so objects of a class derived from Beam are skipped.
        Dim outp As New List(Of Beam)
        ArrOFElements.Reset()
        Try

            Do While ArrOFElements.MoveNext
                If Equals(ArrOFElements.Current.GetType.FullName, "Tekla.Structures.Model.Beam") Then

                    Dim beam As Beam = ArrOFElements.Current

                    outp.Add(beam)

                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


        Return outp

    End Function

    ''' <summary>
    ''' Same exact-type filter for PolyBeam; the enumerator is reset before the scan and left at its
    ''' end after it.
    ''' </summary>
    Private Function Get_Filtered_PolyBeams(ArrOFElements As ModelObjectEnumerator) As List(Of PolyBeam)

        Dim outp As New List(Of PolyBeam)
        ArrOFElements.Reset()
        Try

            Do While ArrOFElements.MoveNext
                If Equals(ArrOFElements.Current.GetType.FullName, "Tekla.Structures.Model.PolyBeam") Then

                    Dim beam As PolyBeam = ArrOFElements.Current

                    outp.Add(beam)

                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


        Return outp

    End Function
    ''' <summary>
    ''' Same exact-type filter for ContourPlate, with the same Reset first.
    ''' </summary>
    Private Function Get_Filtered_ContourPlates(ArrOFElements As ModelObjectEnumerator) As List(Of ContourPlate)

        Dim outp As New List(Of ContourPlate)
        ArrOFElements.Reset()
        Try

            Do While ArrOFElements.MoveNext
                If Equals(ArrOFElements.Current.GetType.FullName, "Tekla.Structures.Model.ContourPlate") Then

                    Dim beam As ContourPlate = ArrOFElements.Current

                    outp.Add(beam)

                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


        Return outp

    End Function
#End Region
    ''' <summary>
    ''' Returns what is selected in the running Tekla UI, which may include objects of any type, so
    ''' callers filter it with the Get_Filtered routines.
    ''' </summary>
    Public Function GetSelectedObjects() As ModelObjectEnumerator
        Dim objectSelector As New UI.ModelObjectSelector
        Return objectSelector.GetSelectedObjects
    End Function


    ''' <summary>
    ''' Filters an already built Beam list by type and converts it. Only BEAM and COLUMN are
    ''' handled; any other type, such as PANEL, returns an empty list without an error.
    ''' </summary>
    Public Function FromSubFilter_GetInfoFrameObject_faster(resultfiltered As List(Of Beam), beamtype As Beam.BeamTypeEnum) As List(Of InfoSTRU.Info_FrameObject)

        Dim resultbeams_filtered_type As New List(Of Beam)
        Dim OFrameinfo As New List(Of InfoSTRU.Info_FrameObject)
        Try

            Select Case beamtype

                Case Beam.BeamTypeEnum.BEAM

                    Dim c = From m As Beam In resultfiltered Where m.Type = Beam.BeamTypeEnum.BEAM
                    resultbeams_filtered_type = c.ToList
                    OFrameinfo = GetInfoFrameObject_Transformed_BEAM(resultbeams_filtered_type)

                Case Beam.BeamTypeEnum.COLUMN

                    Dim c = From m As Beam In resultfiltered Where m.Type = Beam.BeamTypeEnum.COLUMN
                    resultbeams_filtered_type = c.ToList
                    OFrameinfo = GetInfoFrameObject_Transformed_COLUMN(resultbeams_filtered_type)

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return OFrameinfo

    End Function


    ''' <summary>
    ''' Enumerator version: it resets, keeps exact Beam objects, filters by type and converts. As in
    ''' the list version, only BEAM and COLUMN give records.
    ''' </summary>
    Public Function FromSubFilter_GetInfoFrameObject(ArrOFElements As ModelObjectEnumerator,
                                                     beamtype As Beam.BeamTypeEnum) As List(Of InfoSTRU.Info_FrameObject)
        Dim resultbeams As List(Of Beam)
        Dim resultbeams_filtered_type As New List(Of Beam)
        Dim OFrameinfo As New List(Of InfoSTRU.Info_FrameObject)
        ' The enumerator is reset here and again inside Get_Filtered_Beams, so a caller may pass
        ' one it has already consumed.
        ArrOFElements.Reset()
        Try

            resultbeams = Get_Filtered_Beams(ArrOFElements)
            Dim c = From m As Beam In resultbeams Where m.Type = beamtype

            For Each beam In c
                resultbeams_filtered_type.Add(beam)
            Next
            Select Case beamtype

                Case Beam.BeamTypeEnum.BEAM
                    OFrameinfo = GetInfoFrameObject_Transformed_BEAM(resultbeams_filtered_type)

                Case Beam.BeamTypeEnum.COLUMN
                    OFrameinfo = GetInfoFrameObject_Transformed_COLUMN(resultbeams_filtered_type)

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return OFrameinfo

    End Function


    ''' <summary>
    ''' PolyBeam version: every selector value is converted with the polybeam transform, so unlike
    ''' the Beam overloads no type returns empty for being unhandled.
    ''' </summary>
    Public Function FromSubFilter_GetInfoFrameObject(ByVal ArrOFElements As ModelObjectEnumerator, ByVal selector As PolyBeam.PolyBeamTypeEnum) As List(Of InfoSTRU.Info_FrameObject)

        Dim OFrameinfo As New List(Of InfoSTRU.Info_FrameObject)

        ArrOFElements.Reset()
        Try

            ' The query filters the exact-type polybeams by selector before conversion, so only
            ' matching types reach GetInfoFrameObject_Transformed.
            Dim resultbeams_filtered_type As List(Of PolyBeam) = (From m As PolyBeam In Get_Filtered_PolyBeams(ArrOFElements) Where m.Type = selector).ToList
            OFrameinfo = GetInfoFrameObject_Transformed(resultbeams_filtered_type)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return OFrameinfo

    End Function

    ''' <summary>
    ''' Converts the contour plates in the enumerator into floor records. SLAB plates use the slab
    ''' converter, and PLATE plates use the plate converter, which drops the first two characters of
    ''' a profile containing PL before reading the thickness. Other selector values, such as FLOOR,
    ''' give an empty list.
    ''' </summary>
    Public Function FromSubFilter_GetInfoAreaObjects(ByVal ArrOFElements As ModelObjectEnumerator, ByVal selector As ContourPlate.ContourPlateTypeEnum) As List(Of InfoSTRU.Info_AreaFloor)
        Dim OAreasInfo As New List(Of InfoSTRU.Info_AreaFloor)
        ArrOFElements.Reset()
        Try

            ' Only objects whose runtime type is exactly ContourPlate reach the loop.
            Dim cpalarra As List(Of ContourPlate) = Get_Filtered_ContourPlates(ArrOFElements)

            ' The areas come from the plates passed in, filtered by selector.
            For Each cp As ContourPlate In cpalarra
                If cp.Type = selector Then
                    Select Case selector
                        Case ContourPlate.ContourPlateTypeEnum.SLAB
                            OAreasInfo.Add(Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SLAB(cp))
                        Case ContourPlate.ContourPlateTypeEnum.PLATE
                            OAreasInfo.Add(Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_PLATE(cp))
                    End Select
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


        Return OAreasInfo

    End Function

    ''' <summary>
    ''' The ByRef parameters share names with the class properties and hide them inside this method;
    ''' the START methods pass those properties in, so the results land there. Columns are taken
    ''' from SORD_ModelBeams, converted, and stored under each record's TeklaGUID.
    ''' </summary>
    Private Sub FromSORD_ModelBeams_Read_Cols(ByRef SOLIST_OF_A1_cBeams_Column As SortedDictionary(Of String, Beam),
                                               ByRef SORDLIST_OF_COLS_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject))

        Dim s_daao = From m As Beam In Me.SORD_ModelBeams.Values Where m.Type = Beam.BeamTypeEnum.COLUMN
        For Each teklabeam In s_daao
            SOLIST_OF_A1_cBeams_Column.Add(DirectCast(teklabeam, ModelObject).Identifier.GUID.ToString, teklabeam)
        Next
        ' Values of a SortedDictionary come out in key order, so Listteklabeam follows GUID text
        ' order.
        Dim Listteklabeam As List(Of Beam) = SOLIST_OF_A1_cBeams_Column.Values.ToList

        Dim InfoList_Bars_COL_Trans_form As List(Of InfoSTRU.Info_FrameObject) = GetInfoFrameObject_Transformed_COLUMN(Listteklabeam)

        For Each info_frObj_COl In InfoList_Bars_COL_Trans_form
            SORDLIST_OF_COLS_ByGUID_and_SINFO_Frame_Object.Add(info_frObj_COl.TeklaGUID, info_frObj_COl)
        Next

    End Sub

    ''' <summary>
    ''' BEAM-type parts are copied into the beam set and converted with the beam transform, which
    ''' adds the end rigidity lengths. This set must be filled before FromSORD_ModelBeams_Read_Brace
    ''' runs.
    ''' </summary>
    Private Sub FromSORD_ModelBeams_Read_Beams(ByRef SOLIST_OF_A1_cBeams_Beam As SortedDictionary(Of String, Beam),
                                               ByRef SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject))

        Dim s_daao = From m As Beam In Me.SORD_ModelBeams.Values Where m.Type = Beam.BeamTypeEnum.BEAM
        For Each teklabeam In s_daao
            SOLIST_OF_A1_cBeams_Beam.Add(DirectCast(teklabeam, ModelObject).Identifier.GUID.ToString, teklabeam)

        Next
        Dim Listteklabeam As List(Of Beam) = SOLIST_OF_A1_cBeams_Beam.Values.ToList

        Dim InfoList_Bars_BEAM_Trans_form As List(Of InfoSTRU.Info_FrameObject) = GetInfoFrameObject_Transformed_BEAM(Listteklabeam)

        For Each info_frObj_BEAm In InfoList_Bars_BEAM_Trans_form
            SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object.Add(info_frObj_BEAm.TeklaGUID, info_frObj_BEAm)
        Next

    End Sub

    ''' <summary>
    ''' PANEL-type beams become four-corner wall records, keyed by the GUID that
    ''' Get_sINFO_TRANSFORMED_FROM_BEAMCLASS_PANEL2 stamps on each.
    ''' </summary>
    Private Sub FromSORD_ModelBeams_Read_Panels(ByRef SOLIST_OF_A1_cBeams_Panel As SortedDictionary(Of String, Beam),
                                          ByRef SORDLIST_OF_WALLS_ByGUID_and_SINFO_Area_Object As SortedDictionary(Of String, InfoSTRU.Info_AreaWalls))

        Dim s_daao = From m As Beam In Me.SORD_ModelBeams.Values Where m.Type = Beam.BeamTypeEnum.PANEL
        For Each teklabeam In s_daao
            SOLIST_OF_A1_cBeams_Panel.Add(DirectCast(teklabeam, ModelObject).Identifier.GUID.ToString, teklabeam)

        Next
        Dim OUTPUTLIST_sInfo_area As List(Of InfoSTRU.Info_AreaWalls) = Get_sINFO_TRANSFORMED_FROM_BEAMCLASS_PANEL2(SOLIST_OF_A1_cBeams_Panel.Values.ToList)

        For Each info_Wall In OUTPUTLIST_sInfo_area
            SORDLIST_OF_WALLS_ByGUID_and_SINFO_Area_Object.Add(info_Wall.TEKLAGUID, info_Wall)
        Next

    End Sub
    ''' <summary>
    ''' A brace is any BEAM-type part whose start and end heights differ by any amount, since the
    ''' test is a plain inequality. Z 0 at the start and 3000 at the end qualifies, while a level
    ''' beam at Z 3000 at both ends does not. Braces are converted with the column transform, so
    ''' they get AlvoRia insertion data and no rigidity lengths.
    ''' </summary>
    Private Sub FromSORD_ModelBeams_Read_Brace(ByRef SOLIST_OF_A1_cBeams_Brace As SortedDictionary(Of String, Beam),
                                         ByRef SORDLIST_OF_BRACE_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject))

        Dim s_daao = From m As Beam In Me.SOLIST_OF_A1_cBeams_Beam.Values Where m.StartPoint.Z - m.EndPoint.Z <> 0
        For Each teklabeam In s_daao
            SOLIST_OF_A1_cBeams_Brace.Add(DirectCast(teklabeam, ModelObject).Identifier.GUID.ToString, teklabeam)
        Next
        Dim ListBraces As List(Of Beam) = SOLIST_OF_A1_cBeams_Brace.Values.ToList

        Dim InfoList_BRACE_Trans_form As List(Of InfoSTRU.Info_FrameObject) = GetInfoFrameObject_Transformed_COLUMN(ListBraces)

        For Each info_Brace In InfoList_BRACE_Trans_form
            SORDLIST_OF_BRACE_ByGUID_and_SINFO_Frame_Object.Add(info_Brace.TeklaGUID, info_Brace)
        Next

    End Sub


    ''' <summary>
    ''' BEAM-type polybeams are converted into one frame entry per segment. Every segment carries
    ''' the polybeam's GUID, so the key appends an underscore and the value that IndexOf returns for
    ''' the entry in the converted list.
    ''' </summary>
    Private Sub FromSORD_ModelPolyBeams_Read_Beams(ByRef SOLIST_OF_A1_cBeams_Beam As SortedDictionary(Of String, PolyBeam),
                                                   ByRef SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object As SortedDictionary(Of String, InfoSTRU.Info_FrameObject))

        Dim s_daao = From m As PolyBeam In Me.SORD_ModelPolyBeams.Values Where m.Type = PolyBeam.PolyBeamTypeEnum.BEAM
        For Each teklabeam In s_daao
            SOLIST_OF_A1_cBeams_Beam.Add(DirectCast(teklabeam, ModelObject).Identifier.GUID.ToString, teklabeam)

        Next
        Dim Listteklabeam As List(Of PolyBeam) = SOLIST_OF_A1_cBeams_Beam.Values.ToList

        Dim InfoList_PLATE_Trans_form As List(Of InfoSTRU.Info_FrameObject) = GetInfoFrameObject_Transformed(Listteklabeam)

        For Each info_frObj_BEAm In InfoList_PLATE_Trans_form
            SORDLIST_OF_BEAMS_ByGUID_and_SINFO_Frame_Object.Add(info_frObj_BEAm.TeklaGUID + "_" + InfoList_PLATE_Trans_form.IndexOf(info_frObj_BEAm).ToString, info_frObj_BEAm)
        Next

    End Sub

#Region "CONTOURPLATES AND AREAS"
    ''' <summary>
    ''' Collects the SLAB and PLATE contour plates in the current UI selection; FLOOR plates and all
    ''' other selected objects are skipped. Because the Catch is empty, any failure ends the scan
    ''' quietly and returns the plates gathered so far.
    ''' </summary>
    Private Function Get_Selected_CPLATES_IN_TeklModelSpace() As List(Of ContourPlate)
        Dim Selected_cplates As New List(Of ContourPlate)

        Try

            Dim objectSelector As New UI.ModelObjectSelector
            Dim selection As ModelObjectEnumerator = objectSelector.GetSelectedObjects

            Do While selection.MoveNext
                ' The match is on the exact runtime type name, the same test that the Get_Filtered
                ' routines use.
                Dim selected_x_isWall As Boolean = Equals("Tekla.Structures.Model.ContourPlate", selection.Current.GetType.ToString)

                If selected_x_isWall Then

                    Dim selectedcpalte As ContourPlate = selection.Current

                    Dim OneArea As New InfoSTRU.Info_AreaFloor

                    Select Case selectedcpalte.Type

                        Case ContourPlate.ContourPlateTypeEnum.PLATE

                            OneArea = Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_PLATE(selectedcpalte)

                            Selected_cplates.Add(selectedcpalte)

                        Case ContourPlate.ContourPlateTypeEnum.SLAB

                            OneArea = Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SLAB(selectedcpalte)

                            Selected_cplates.Add(selectedcpalte)

                        Case ContourPlate.ContourPlateTypeEnum.FLOOR

                    End Select
                End If
            Loop

        Catch ex As Exception

        End Try

        Return Selected_cplates

    End Function

    ''' <summary>
    ''' Converts the selected SLAB and PLATE plates into floor records, both kinds on every call,
    ''' then returns only the list that matches selector; any other selector returns an empty list.
    ''' Slabs read their thickness from the whole profile string, while plates first drop two
    ''' characters when the profile contains PL.
    ''' </summary>
    Public Function Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SELECTOR_BYTYPE(ByVal selector As ContourPlate.ContourPlateTypeEnum) As List(Of InfoSTRU.Info_AreaFloor)

        Dim OUTPUTLIST_sInfo_area As New List(Of InfoSTRU.Info_AreaFloor)

        Try
            Dim UOLIST_selected_cplate As List(Of ContourPlate)

            ' The selection is read once here, so both type lists below come from the same
            ' snapshot.
            UOLIST_selected_cplate = Get_Selected_CPLATES_IN_TeklModelSpace()

            Dim slab = From m As ContourPlate In UOLIST_selected_cplate Where m.Type = ContourPlate.ContourPlateTypeEnum.SLAB
            Dim plate = From m As ContourPlate In UOLIST_selected_cplate Where m.Type = ContourPlate.ContourPlateTypeEnum.PLATE
            Dim Lof_areas_offSlabs As New List(Of InfoSTRU.Info_AreaFloor)
            Dim Lof_areas_offPlates As New List(Of InfoSTRU.Info_AreaFloor)


            For Each AREATEkla_x_Slab As ContourPlate In slab


                Dim InfoAreas_offslabs As InfoSTRU.Info_AreaFloor = Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SLAB(AREATEkla_x_Slab)

                Lof_areas_offSlabs.Add(InfoAreas_offslabs)

            Next

            For Each AREATEkla_x_Plate As ContourPlate In plate

                Dim InfoAreas_offPlates As InfoSTRU.Info_AreaFloor = Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_PLATE(AREATEkla_x_Plate)
                Lof_areas_offPlates.Add(InfoAreas_offPlates)

            Next

            Select Case selector

                Case ContourPlate.ContourPlateTypeEnum.SLAB

                    OUTPUTLIST_sInfo_area = Lof_areas_offSlabs

                Case ContourPlate.ContourPlateTypeEnum.PLATE

                    OUTPUTLIST_sInfo_area = Lof_areas_offPlates
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OUTPUTLIST_sInfo_area
    End Function

    ''' <summary>
    ''' Wall variant driven by InfoSTRU.EBIM_ContourPlateTypeEnum. Selected SLAB plates fill the
    ''' slab list and PLATE plates fill the wall list, both through the wall converter, and selector
    ''' picks which list comes back.
    ''' </summary>
    Public Function Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SELECTOR_BYTYPE_WALL(selector As InfoSTRU.EBIM_ContourPlateTypeEnum) As List(Of InfoSTRU.Info_AreaWalls)

        Dim OUTPUTLIST_sInfo_area As New List(Of InfoSTRU.Info_AreaWalls)

        Try

            Dim LIST_OF_ALL_CPLATES As New List(Of ContourPlate)
            ' Get_Selected_CPLATES_IN_TeklModelSpace already keeps only SLAB and PLATE plates, so
            ' the Select Case below sees no other type.
            LIST_OF_ALL_CPLATES = Get_Selected_CPLATES_IN_TeklModelSpace()

            Dim Lof_areas_offSlabs As New List(Of InfoSTRU.Info_AreaWalls)
            Dim Lof_areas_offWalls As New List(Of InfoSTRU.Info_AreaWalls)

            For Each AREATEkla_x_Slab In LIST_OF_ALL_CPLATES

                Dim InfoAreas_offslabs As New InfoSTRU.Info_AreaWalls

                Select Case AREATEkla_x_Slab.Type
                    Case ContourPlate.ContourPlateTypeEnum.SLAB
                        InfoAreas_offslabs = Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_WALL(AREATEkla_x_Slab)
                        Lof_areas_offSlabs.Add(InfoAreas_offslabs)
                    Case ContourPlate.ContourPlateTypeEnum.PLATE
                        InfoAreas_offslabs = Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_WALL(AREATEkla_x_Slab)
                        Lof_areas_offWalls.Add(InfoAreas_offslabs)

                End Select


            Next


            Select Case selector

                Case InfoSTRU.EBIM_ContourPlateTypeEnum.SLAB

                    OUTPUTLIST_sInfo_area = Lof_areas_offSlabs

                Case InfoSTRU.EBIM_ContourPlateTypeEnum.PLATE

                    OUTPUTLIST_sInfo_area = Lof_areas_offWalls


            End Select


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OUTPUTLIST_sInfo_area

    End Function

    ''' <summary>
    ''' Copies the slab contour points in order into X, Y and Z arrays and a point list, so
    ''' Numberofpoints equals the contour point count. The section name comes from formatting
    ''' NAME_CONTOURPLATE_SLAB with the profile string. The thickness is the profile string read as
    ''' a number, so a profile like "200" works but "PL200" throws.
    ''' </summary>
    Public Function Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_SLAB(teklaSlab As ContourPlate) As InfoSTRU.Info_AreaFloor

        Dim OInfo_area As New InfoSTRU.Info_AreaFloor

        Try

            Dim LOF_X As New List(Of Double)
            Dim LOF_Y As New List(Of Double)
            Dim LOF_Z As New List(Of Double)
            Dim LOF_Points As New List(Of InfoSTRU.Info_Point)


            ' ContourPoints holds ContourPoint objects, and For Each converts each to the Point
            ' imported from Geometry3d.
            For Each p As Point In teklaSlab.Contour.ContourPoints
                LOF_X.Add(p.X)
                LOF_Y.Add(p.Y)
                LOF_Z.Add(p.Z)

                LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})

            Next

            ''' FILL COORDINATES
            OInfo_area.X = LOF_X.ToArray
            OInfo_area.Y = LOF_Y.ToArray
            OInfo_area.Z = LOF_Z.ToArray

            ''' FILLING PROPERTY SECTION
            Dim OInfo_pROP_Area As New InfoSTRU.Info_PropArea With {.name = String.Format(Me.NAME_CONTOURPLATE_SLAB, teklaSlab.Profile.ProfileString),
                                                                    .matprop = teklaSlab.Material.MaterialString,
                                                                    .thickness = CDbl(teklaSlab.Profile.ProfileString)}

            OInfo_area.Section = OInfo_pROP_Area.name ' ASIGN NAME OF PROP_Section
            OInfo_area.SectionProperty = OInfo_pROP_Area  ' IF SAVING IAS XML then save property or Reference to property
            OInfo_area.listPoints = LOF_Points
            OInfo_area.Numberofpoints = LOF_Points.Count
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' On failure the returned record keeps the coordinate arrays, which are set before the
        ' thickness conversion, but Section, SectionProperty and listPoints stay unset.
        Return OInfo_area
    End Function


    ''' <summary>
    ''' Same steps as the slab converter, but it returns a wall record and names the section with
    ''' NAME_CONTOURPLATE_WALL; the profile string must again be a plain number.
    ''' </summary>
    Public Function Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_WALL(teklaSlab As ContourPlate) As InfoSTRU.Info_AreaWalls

        Dim OInfo_area As New InfoSTRU.Info_AreaWalls

        Try

            Dim LOF_X As New List(Of Double)
            Dim LOF_Y As New List(Of Double)
            Dim LOF_Z As New List(Of Double)
            Dim LOF_Points As New List(Of InfoSTRU.Info_Point)
            For Each p As Point In teklaSlab.Contour.ContourPoints
                LOF_X.Add(p.X)
                LOF_Y.Add(p.Y)
                LOF_Z.Add(p.Z)

                LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})

            Next

            ''' FILL COORDINATES
            OInfo_area.X = LOF_X.ToArray
            OInfo_area.Y = LOF_Y.ToArray
            OInfo_area.Z = LOF_Z.ToArray

            ''' FILLING PROPERTY SECTION
            Dim OInfo_pROP_Area As New InfoSTRU.Info_PropArea With {.name = String.Format(Me.NAME_CONTOURPLATE_WALL, teklaSlab.Profile.ProfileString),
                                                                    .matprop = teklaSlab.Material.MaterialString,
                                                                    .thickness = CDbl(teklaSlab.Profile.ProfileString)}

            OInfo_area.Section = OInfo_pROP_Area.name ' ASIGN NAME OF PROP_Section
            OInfo_area.SectionProperty = OInfo_pROP_Area  ' IF SAVING IAS XML then save property or Reference to property
            OInfo_area.listPoints = LOF_Points
            OInfo_area.Numberofpoints = LOF_Points.Count
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OInfo_area
    End Function

    ''' <summary>
    ''' Plate converter. It works like the slab one, but the section name uses
    ''' NAME_CONTOURPLATE_PLATE, and the thickness drops the first two characters when the profile
    ''' contains PL, so "PL20" and "20" both give 20.
    ''' </summary>
    Private Function Get_sINFO_TRANSFORMED_FROM_CPLATECLASS_PLATE(teklaSlab As ContourPlate) As InfoSTRU.Info_AreaFloor

        Dim OInfo_area As New InfoSTRU.Info_AreaFloor

        Try

            Dim LOF_X As New List(Of Double)
            Dim LOF_Y As New List(Of Double)
            Dim LOF_Z As New List(Of Double)
            Dim LOF_Points As New List(Of InfoSTRU.Info_Point)
            For Each p As Point In teklaSlab.Contour.ContourPoints
                LOF_X.Add(p.X)
                LOF_Y.Add(p.Y)
                LOF_Z.Add(p.Z)

                LOF_Points.Add(New InfoSTRU.Info_Point With {.X = LOF_X.Last, .Y = LOF_Y.Last, .Z = LOF_Z.Last})

            Next

            ''' FILL COORDINATES
            OInfo_area.X = LOF_X.ToArray
            OInfo_area.Y = LOF_Y.ToArray
            OInfo_area.Z = LOF_Z.ToArray

            ''' FILLING PROPERTY SECTION
            Dim OInfo_pROP_Area As New InfoSTRU.Info_PropArea With {.name = String.Format(Me.NAME_CONTOURPLATE_PLATE, teklaSlab.Profile.ProfileString),
                                                                    .matprop = teklaSlab.Material.MaterialString}

            If teklaSlab.Profile.ProfileString.Contains("PL") Then
                Dim secondstring As String = teklaSlab.Profile.ProfileString.Substring(2)
                OInfo_pROP_Area.thickness = CDbl(secondstring)
            Else
                OInfo_pROP_Area.thickness = CDbl(teklaSlab.Profile.ProfileString)
            End If


            OInfo_area.Section = OInfo_pROP_Area.name ' ASIGN NAME OF PROP_Section
            OInfo_area.SectionProperty = OInfo_pROP_Area  ' IF SAVING IAS XML then save property or Reference to property
            OInfo_area.listPoints = LOF_Points
            OInfo_area.Numberofpoints = LOF_Points.Count

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OInfo_area
    End Function

#End Region

    ''' <summary>
    ''' Copies an enumerator into a typed list, consuming it. Each Current is converted to Assembly,
    ''' and an object of another type throws InvalidCastException, which nothing here catches. The
    ''' GetLOF_ list helpers below follow the same pattern for their own types.
    ''' </summary>
    Public Function GetLOF_Assembly(ArrOFElements As ModelObjectEnumerator) As List(Of Assembly)
        Dim listOFElements As New List(Of Assembly)

        Do While ArrOFElements.MoveNext

            listOFElements.Add(ArrOFElements.Current)

        Loop

        Return listOFElements
    End Function

    ''' <summary>
    ''' The enumerator should hold only contour plates, for example one from GetAllObjsWType with
    ''' CONTOURPLATE.
    ''' </summary>
    Public Function GetLOF_ContourPlate(ArrOFElements As ModelObjectEnumerator) As List(Of ContourPlate)
        Dim listOFElements As New List(Of ContourPlate)

        Do While ArrOFElements.MoveNext

            listOFElements.Add(ArrOFElements.Current)

        Loop

        Return listOFElements
    End Function

    ''' <summary>
    ''' Gives the List(Of Beam) form that START_READING_ALL_Info_faster and
    ''' FromSubFilter_GetInfoFrameObject_faster take.
    ''' </summary>
    Public Function GetLOF_Beam(ArrOFElements As ModelObjectEnumerator) As List(Of Beam)
        Dim listOFElements As New List(Of Beam)

        Do While ArrOFElements.MoveNext

            listOFElements.Add(ArrOFElements.Current)

        Loop

        Return listOFElements
    End Function

    ''' <summary>
    ''' Each element must be a BooleanPart; the enumerator ends up consumed.
    ''' </summary>
    Public Function GetLOF_BoolPart(ArrOFElements As ModelObjectEnumerator) As List(Of BooleanPart)
        Dim listOFElements As New List(Of BooleanPart)

        Do While ArrOFElements.MoveNext

            listOFElements.Add(ArrOFElements.Current)

        Loop

        Return listOFElements
    End Function
    ''' <summary>
    ''' Gives the List(Of PolyBeam) form that START_READING_ALL_Info_faster takes.
    ''' </summary>
    Public Function GetLOF_PolyBeam(ArrOFElements As ModelObjectEnumerator) As List(Of PolyBeam)
        Dim listOFElements As New List(Of PolyBeam)

        Do While ArrOFElements.MoveNext

            listOFElements.Add(ArrOFElements.Current)

        Loop

        Return listOFElements
    End Function

    ''' <summary>
    ''' Converts each grid into a rectangular grid record named G1, G2 and so on, in enumeration
    ''' order. It copies the origin and splits the label and coordinate strings on white space.
    ''' String.Split with no arguments keeps empty entries for repeated spaces, so these arrays can
    ''' contain blanks, unlike the filtered arrays in Get_Info_RectangularGrid.
    ''' </summary>
    Public Function GetLOF_InfoGrid(ArrOFElements As ModelObjectEnumerator) As List(Of InfoSTRU.sInfo_GridRectangular)
        Dim OListOfinfoGrid As New List(Of InfoSTRU.sInfo_GridRectangular)
        Try
            Do While ArrOFElements.MoveNext
                Dim gridtekla As Grid = ArrOFElements.Current
                Dim infoGRid As New InfoSTRU.sInfo_GridRectangular

                infoGRid.Name = String.Format("G{0}", OListOfinfoGrid.Count + 1)

                infoGRid.Xo = gridtekla.Origin.X
                infoGRid.Yo = gridtekla.Origin.Y
                infoGRid.Zo = gridtekla.Origin.Z

                infoGRid.GridLineIDX = gridtekla.LabelX.Split
                infoGRid.GridLineIDY = gridtekla.LabelY.Split
                infoGRid.GridLineIDZ = gridtekla.LabelZ.Split


                infoGRid.OrdinateXX = gridtekla.CoordinateX.Split
                infoGRid.OrdinateYY = gridtekla.CoordinateY.Split
                infoGRid.OrdinateZZ = gridtekla.CoordinateZ.Split

                OListOfinfoGrid.Add(infoGRid)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return OListOfinfoGrid
    End Function

    ''' <summary>
    ''' Radial counterpart, with records named RG1, RG2 and so on. Radial and angular coordinate
    ''' strings go through ToCSI_Ordinate2, and the Z coordinates go through ToCSI_Ordinate. Each
    ''' element is cast to RadialGrid, so another type raises an exception; only its message is
    ''' shown, and the records built so far are returned.
    ''' </summary>
    Public Function GetLOF_InfoGridRadial(ArrOFElements As ModelObjectEnumerator) As List(Of InfoSTRU.Info_GridRadial)
        Dim OListOfinfoGrid As New List(Of InfoSTRU.Info_GridRadial)
        Try
            Do While ArrOFElements.MoveNext
                Dim gridtekla As RadialGrid = ArrOFElements.Current
                Dim infoGRid As New InfoSTRU.Info_GridRadial

                infoGRid.Name = String.Format("RG{0}", OListOfinfoGrid.Count + 1)

                infoGRid.Xo = gridtekla.Origin.X
                infoGRid.Yo = gridtekla.Origin.Y
                infoGRid.Zo = gridtekla.Origin.Z

                infoGRid.GridLineIDR = gridtekla.RadialLabels.Split
                infoGRid.GridLineIDT = gridtekla.AngularLabels.Split
                infoGRid.GridLineIDZ = gridtekla.LabelZ.Split


                infoGRid.OrdinateRR = gridtekla.RadialCoordinates.Split
                infoGRid.OrdinateTT = gridtekla.AngularCoordinates.Split
                infoGRid.OrdinateZZ = gridtekla.CoordinateZ.Split

                infoGRid.OrdinateR = infoGRid.ToCSI_Ordinate2(infoGRid.OrdinateRR.ToList)
                infoGRid.OrdinateT = infoGRid.ToCSI_Ordinate2(infoGRid.OrdinateTT.ToList)
                infoGRid.OrdinateZ = infoGRid.ToCSI_Ordinate(infoGRid.OrdinateZZ)


                OListOfinfoGrid.Add(infoGRid)
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return OListOfinfoGrid
    End Function

    ''' <summary>
    ''' Turns the GRID query into a list that the story and grid readers below convert to an array.
    ''' </summary>
    Public Function GetLOF_Grids(ArrOFElements As ModelObjectEnumerator) As List(Of Grid)
        Dim listOFElements As New List(Of Grid)

        Do While ArrOFElements.MoveNext

            listOFElements.Add(ArrOFElements.Current)

        Loop

        Return listOFElements
    End Function


    '''*** GRIDS
    Public Function Count_Grids_Rectangular() As Integer
        ' Counts every object that the GRID type query returns.
        Dim GridObjects As ModelObjectEnumerator = GetAllObjsWType(ModelObject.ModelObjectEnum.GRID)
        Return GridObjects.GetSize

    End Function

    ''' <summary>
    ''' Reads stories from the first grid only. The Z labels and Z coordinates are split on white
    ''' space and must have the same count, or Nothing is returned. Index 0 is the base elevation
    ''' and each later index is one story. For labels "+0 L1 L2" with coordinates "0 3000 6000", the
    ''' base is 0 and stories L1 and L2 get levels "3000" and "6000".
    ''' </summary>
    Public Function Get_InfoStoryGrid_0() As InfoSTRU.sInfo_Story
        Dim LinfOstories As New InfoSTRU.sInfo_Story
        Try
            Dim LOFGRids As Grid() = GetLOF_Grids(GetAllObjsWType(ModelObject.ModelObjectEnum.GRID)).ToArray
            ' No grid gives Nothing, but a later exception gives the empty instance created above,
            ' so callers should handle both.
            If Not LOFGRids.Count > 0 Then Return Nothing

            '''*** GET STORIES
            Dim infostory As New InfoSTRU.sInfo_Story
            Dim heigths As String() = LOFGRids(0).LabelZ.Split
            Dim leveltexts As String() = LOFGRids(0).CoordinateZ.Split

            If Not heigths.Count.Equals(leveltexts.Count) Then Return Nothing
            Dim listnamestories As New List(Of String)
            Dim listLeveltexts As New List(Of String)

            For i = 1 To heigths.Count - 1
                listnamestories.Add(heigths(i))
                listLeveltexts.Add(leveltexts(i))
            Next
            ' The base level must parse as a number in the current culture; otherwise the Catch
            ' shows the error and the empty story is returned.
            infostory.BaseElevation = CDbl(leveltexts(0))
            infostory.NumberStories = heigths.Count - 1
            infostory.StoryNames = listnamestories.ToArray
            infostory.StoryStringLevels = listLeveltexts.ToArray
            ' calcOther_properties runs only after the base, count, names and levels are all set.
            infostory.calcOther_properties()
            LinfOstories = infostory
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return LinfOstories

    End Function

    ''' <summary>
    ''' Builds one rectangular grid record from the first grid in the model, returning Nothing when
    ''' there is none. Blank label entries left by Split are removed, and the line counts come from
    ''' what remains. For labels "A  B C" with two spaces, Split gives four entries and NumXLines
    ''' becomes 3.
    ''' </summary>
    Public Function Get_Info_RectangularGrid() As InfoSTRU.sInfo_GridRectangular
        Dim Ograid As New InfoSTRU.sInfo_GridRectangular

        Try

            Dim LOFGRids As Grid() = GetLOF_Grids(GetAllObjsWType(ModelObject.ModelObjectEnum.GRID)).ToArray
            If Not LOFGRids.Count > 0 Then Return Nothing

            Dim gridInfo As New InfoSTRU.sInfo_GridRectangular With {.GridSysType = "Cartesian",
                                                              .Name = "Grid_From_Tekla_{0}",
                                                              .Xo = LOFGRids(0).Origin.X,
                                                              .Yo = LOFGRids(0).Origin.Y,
                                                              .Zo = LOFGRids(0).Origin.Z}

            Dim labelsX As String = LOFGRids(0).LabelX

            Dim ordinates_X As String = LOFGRids(0).CoordinateX

            gridInfo.GridLineIDX = labelsX.Split
            '' Remove blank idx
            Dim listofants As New List(Of String)
            For Each anidx In gridInfo.GridLineIDX
                If anidx.Length > 0 Then listofants.Add(anidx)
            Next
            gridInfo.NumXLines = listofants.Count
            gridInfo.GridLineIDX = listofants.ToArray

            ' The X and Y ordinates go to ToCSI_Ordinate2 unfiltered, blanks included, while the Z
            ' ordinates below are filtered before ToCSI_ZZZcOrdinate.
            Dim listofordinatesX As List(Of String) = ordinates_X.Split.ToList
            gridInfo.OrdinateX = gridInfo.ToCSI_Ordinate2(listofordinatesX)

            Dim labelsY As String = LOFGRids(0).LabelY

            Dim ordinates_Y As String = LOFGRids(0).CoordinateY

            gridInfo.GridLineIDY = labelsY.Split
            '' Remove blank idx
            Dim listofantsy As New List(Of String)
            For Each anidx In gridInfo.GridLineIDY
                If anidx.Length > 0 Then listofantsy.Add(anidx)
            Next
            gridInfo.NumYLines = listofantsy.Count
            gridInfo.GridLineIDY = listofantsy.ToArray

            Dim listofordinatesY As List(Of String) = ordinates_Y.Split.ToList
            gridInfo.OrdinateY = gridInfo.ToCSI_Ordinate2(listofordinatesY)


            Dim labelsZ As String = LOFGRids(0).LabelZ
            Dim ordinates_z As String = LOFGRids(0).CoordinateZ
            gridInfo.GridLineIDZ = labelsZ.Split

            Dim listofantszz As New List(Of String)
            For Each anidx In gridInfo.GridLineIDZ
                If anidx.Length > 0 Then listofantszz.Add(anidx)
            Next
            gridInfo.NumZLines = listofantszz.Count
            gridInfo.GridLineIDZ = listofantszz.ToArray
            Dim listordinatedZZz = ordinates_z.Split

            Dim listofordinateszz As New List(Of String)
            For Each anidx In listordinatedZZz
                If anidx.Length > 0 Then listofordinateszz.Add(anidx)
            Next
            gridInfo.OrdinateZ = gridInfo.ToCSI_ZZZcOrdinate(listofordinateszz.ToArray)
            Ograid = gridInfo

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Ograid
    End Function

    ''' <summary>
    ''' Same conversion as Get_Info_RectangularGrid, but for every grid in the model, in query
    ''' order. With no grids it returns Nothing rather than an empty list, and an exception returns
    ''' the records finished so far.
    ''' </summary>
    Public Function Get_LOFInfo_RectangularGrid() As List(Of InfoSTRU.sInfo_GridRectangular)
        Dim lof_ORecgrids As New List(Of InfoSTRU.sInfo_GridRectangular)
        Try

            Dim LOFGRids As Grid() = GetLOF_Grids(GetAllObjsWType(ModelObject.ModelObjectEnum.GRID)).ToArray
            If Not LOFGRids.Count > 0 Then Return Nothing

            For Each onegrid As Grid In LOFGRids


                Dim Ograid As New InfoSTRU.sInfo_GridRectangular With {.GridSysType = "Cartesian",
                                                                  .Name = "Grid_From_Tekla_{0}",
                                                                  .Xo = onegrid.Origin.X,
                                                                  .Yo = onegrid.Origin.Y,
                                                                  .Zo = onegrid.Origin.Z}

                Dim labelsX As String = onegrid.LabelX

                Dim ordinates_X As String = onegrid.CoordinateX

                Ograid.GridLineIDX = labelsX.Split
                '' Remove blank idx
                Dim listofants As New List(Of String)
                For Each anidx In Ograid.GridLineIDX
                    If anidx.Length > 0 Then listofants.Add(anidx)
                Next
                Ograid.NumXLines = listofants.Count
                Ograid.GridLineIDX = listofants.ToArray

                Dim listofordinatesX As List(Of String) = ordinates_X.Split.ToList
                Ograid.OrdinateX = Ograid.ToCSI_Ordinate2(listofordinatesX)

                Dim labelsY As String = onegrid.LabelY

                Dim ordinates_Y As String = onegrid.CoordinateY

                Ograid.GridLineIDY = labelsY.Split
                '' Remove blank idx
                Dim listofantsy As New List(Of String)
                For Each anidx In Ograid.GridLineIDY
                    If anidx.Length > 0 Then listofantsy.Add(anidx)
                Next
                Ograid.NumYLines = listofantsy.Count
                Ograid.GridLineIDY = listofantsy.ToArray

                Dim listofordinatesY As List(Of String) = ordinates_Y.Split.ToList
                Ograid.OrdinateY = Ograid.ToCSI_Ordinate2(listofordinatesY)


                Dim labelsZ As String = onegrid.LabelZ
                Dim ordinates_z As String = onegrid.CoordinateZ
                Ograid.GridLineIDZ = labelsZ.Split

                Dim listofantszz As New List(Of String)
                For Each anidx In Ograid.GridLineIDZ
                    If anidx.Length > 0 Then listofantszz.Add(anidx)
                Next
                Ograid.NumZLines = listofantszz.Count
                Ograid.GridLineIDZ = listofantszz.ToArray
                Dim listordinatedZZz = ordinates_z.Split

                Dim listofordinateszz As New List(Of String)
                For Each anidx In listordinatedZZz
                    If anidx.Length > 0 Then listofordinateszz.Add(anidx)
                Next
                Ograid.OrdinateZ = Ograid.ToCSI_ZZZcOrdinate(listofordinateszz.ToArray)


                lof_ORecgrids.Add(Ograid)

            Next


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return lof_ORecgrids
    End Function
End Class
End Namespace
