' Holds shared state for a Tekla Structures link. Fixed tables translate material types between
' the CSi products and the Tekla catalog. String-keyed dictionaries cache model materials, points,
' profiles, frame and area objects and their profile-material pairings, for derived classes to
' fill and read. Only Info_FrameColor is created with the object; the other dictionary properties
' stay Nothing until something assigns them.
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK.Tools
Imports CSiAPIv1
Imports SAP2000v1
Imports ETABSv1
Imports CSiBridge1
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model

Public MustInherit Class BimLinkTekla
    ''' <summary>
    ''' Maps the internal material type outward by converting integer codes to the Tekla enum. The
    ''' mapping is many-to-one: Concrete and Masonry share one code, and Steel, ColdFormed, Aluminum
    ''' and Tendon share another. A type missing from the table makes the indexer throw
    ''' KeyNotFoundException.
    ''' </summary>
    Protected ReadOnly SDof_MatsEQ_OUT As New SortedDictionary(Of eBIM_MatType, MaterialItem.MaterialItemTypeEnum) From {{eBIM_MatType.Concrete, 2}, {eBIM_MatType.Steel, 1}, {eBIM_MatType.ColdFormed, 1}, {eBIM_MatType.Aluminum, 1}, {eBIM_MatType.Masonry, 2}, {eBIM_MatType.NoDesign, 4}, {eBIM_MatType.Rebar, 5}, {eBIM_MatType.Tendon, 1}}


    ''' <summary>
    ''' The ETABS, SAP2000 and CSiBridge inbound tables have the same shape: ColdFormed and Aluminum
    ''' collapse to Steel, and Rebar and Tendon collapse to NoDesign. A round trip therefore loses
    ''' detail; for example, Aluminum comes in as Steel and goes out with the Steel code.
    ''' </summary>
    Protected ReadOnly SDof_MatsEQ_IN_ETABS As New SortedDictionary(Of ETABSv1.eMatType, eBIM_MatType) From {{ETABSv1.eMatType.Concrete, eBIM_MatType.Concrete}, {ETABSv1.eMatType.Steel, eBIM_MatType.Steel}, {ETABSv1.eMatType.ColdFormed, eBIM_MatType.Steel}, {ETABSv1.eMatType.Aluminum, eBIM_MatType.Steel}, {ETABSv1.eMatType.Masonry, eBIM_MatType.Masonry}, {ETABSv1.eMatType.NoDesign, eBIM_MatType.NoDesign}, {ETABSv1.eMatType.Rebar, eBIM_MatType.NoDesign}, {ETABSv1.eMatType.Tendon, eBIM_MatType.NoDesign}}
    Protected ReadOnly SDof_MatsEQ_IN_SAP2000 As New SortedDictionary(Of SAP2000v1.eMatType, eBIM_MatType) From {{SAP2000v1.eMatType.Concrete, eBIM_MatType.Concrete}, {SAP2000v1.eMatType.Steel, eBIM_MatType.Steel}, {SAP2000v1.eMatType.ColdFormed, eBIM_MatType.Steel}, {SAP2000v1.eMatType.Aluminum, eBIM_MatType.Steel}, {SAP2000v1.eMatType.Masonry, eBIM_MatType.Masonry}, {SAP2000v1.eMatType.NoDesign, eBIM_MatType.NoDesign}, {SAP2000v1.eMatType.Rebar, eBIM_MatType.NoDesign}, {SAP2000v1.eMatType.Tendon, eBIM_MatType.NoDesign}}
    Protected ReadOnly SDof_MatsEQ_IN_CSiBridge As New SortedDictionary(Of CSiBridge1.eMatType, eBIM_MatType) From {{CSiBridge1.eMatType.Concrete, eBIM_MatType.Concrete}, {CSiBridge1.eMatType.Steel, eBIM_MatType.Steel}, {CSiBridge1.eMatType.ColdFormed, eBIM_MatType.Steel}, {CSiBridge1.eMatType.Aluminum, eBIM_MatType.Steel}, {CSiBridge1.eMatType.Masonry, eBIM_MatType.Masonry}, {CSiBridge1.eMatType.NoDesign, eBIM_MatType.NoDesign}, {CSiBridge1.eMatType.Rebar, eBIM_MatType.NoDesign}, {CSiBridge1.eMatType.Tendon, eBIM_MatType.NoDesign}}


    Public Property MySORD_ModelMaterials As SortedDictionary(Of String, Tekla.Structures.Model.Material)
    Public Property MySORD_ItemMaterials As SortedDictionary(Of String, MaterialItem)
    Public Property MySORD_DB_Points As SortedDictionary(Of String, Tekla.Structures.Geometry3d.Point)
    Public Property MySORD_DB_ModelProfiles As SortedDictionary(Of String, Tekla.Structures.Model.Profile)
    Public Property info_PROFILE_FRAME_AND_MATERIAL As SortedDictionary(Of String, String)
    Public Property info_profile_areafLOOR_and_material As SortedDictionary(Of String, String)
    Public Property info_profile_areaWALL_and_material As SortedDictionary(Of String, String)

    Public Property info_Profiles_ProfileItem As SortedDictionary(Of String, ProfileItem)
    Public Property info_Profiles_LibraryProfileItem As SortedDictionary(Of String, LibraryProfileItem)

    Public Property Info_Profiles_Floors As SortedDictionary(Of String, Tekla.Structures.Model.Profile)
    Public Property Info_Profiles_Walls As SortedDictionary(Of String, Tekla.Structures.Model.Profile)
    Public Property Info_Profiles_Plates As SortedDictionary(Of String, Tekla.Structures.Model.Profile)

    ''' <summary>
    ''' Unlike its neighbours, this dictionary is created with the object, so callers can add
    ''' entries without assigning it first.
    ''' </summary>
    Public Property Info_FrameColor As New SortedDictionary(Of String, Integer)

    Public Property MySORD_FrameObj As SortedDictionary(Of String, Info_FrameObject)
    Public Property MySORD_AreaObj As SortedDictionary(Of String, Info_AreaObject)

End Class
