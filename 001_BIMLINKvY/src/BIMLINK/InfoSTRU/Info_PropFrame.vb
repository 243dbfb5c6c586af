' Holds the data for one frame section so it can move between a Tekla Structures model and the
' ETABS, SAP2000 and CSiBridge APIs. It carries section type codes for each program, catalog
' profile data, dimensions, buckling-check values, section designer and nonprismatic details,
' corrugated plate data and auto-select lists. As a Structure it is copied on assignment, but its
' arrays, lists and dictionary are reference types, so copies share those collections. Its only
' method, profil_fill_list, turns the loosely typed profil_itemparameter list into the keyed
' profil_parameter_List and must run after profil_itemparameter is set.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Catalogs
Imports TSMUI = Tekla.Structures.Model.UI
Imports TSM = Tekla.Structures.Model
Imports TSG = Tekla.Structures.Geometry3d
Imports TS = Tekla.Structures
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports ETABSv1


Namespace BIMLINK.InfoSTRU
Public Structure Info_PropFrame

    Public Property FramePropType1 As ETABSv1.eFramePropType

    ''' <summary>
    ''' Each program's API defines its own eFramePropType enum, so the section type is kept in a
    ''' separate field per target program.
    ''' </summary>
    Public Property FramePropType_ETABS As ETABSv1.eFramePropType
    Public Property FramePropType_SAP20 As SAP2000v1.eFramePropType
    Public Property FramePropType_CBRID As CSiBridge1.eFramePropType
    Public Property FramePropType_BIMLI As eBIM_FramePropType


    Public Property Name As String

    Public Property Matprop As String
    Public Property Color As Integer

    Public Property Notes As String



    Public Property GUID As String

    Public Property FileName As String

    ' ETABS , SAP , CBridge

    Public Property ProfileString_DYNAMIC As String
    Public Property ProfileString_DYNAMIC_lof As List(Of String)

    Public Property ProfileString As String
    Public Property profil_ITEM_Type As ProfileItem.ProfileItemTypeEnum
    Public Property profil_ITEM_SUB_TYPE As ProfileItem.ProfileItemSubTypeEnum

    Public Property profil_parameterstring As String

    Public Property profil_itemparameter As ArrayList
    ''' <summary>
    ''' Keyed by each parameter's Symbol and kept in key order; it stays Nothing until
    ''' profil_fill_list runs.
    ''' </summary>
    Public Property profil_parameter_List As SortedDictionary(Of String, ProfileItemParameter)


    ''' <summary>
    ''' Builds a new dictionary on every call and discards the previous one, so entries never pile
    ''' up across calls. A Nothing profil_itemparameter makes the loop throw, and an element that is
    ''' not a ProfileItemParameter makes DirectCast throw InvalidCastException. Two parameters with
    ''' the same Symbol make Add throw ArgumentException, which leaves a partly filled dictionary.
    ''' Because this is a Structure, calling it on a copy, such as an element read from a List,
    ''' fills only that copy.
    ''' </summary>
    Public Sub profil_fill_list()

        profil_parameter_List = New SortedDictionary(Of String, ProfileItemParameter)
        For Each item In profil_itemparameter
            Dim itemparameter = DirectCast(item, ProfileItemParameter)
            profil_parameter_List.Add(itemparameter.Symbol, itemparameter)

        Next

    End Sub


    Public Property T3 As Double

    Public Property T2 As Double

    Public Property TF As Double

    Public Property TW As Double


    Public Property T2B As Double


    Public Property TfB As Double


    Public Property TWF As Double

    Public Property TWC As Double

    Public Property TWT As Double


    Public Property CTEE_MIRROR2 As Boolean

    Public Property DistBack2Back As Double


    Public Property Thickness As Double


    Public Property Radius As Double

    Public Property LipDepth As Double

#Region "BUCKLE Profile (for BUCKLE CHECK)"

    Public Property BUCI_SECTIONNAME As String
    Public Property BUCI_FY1 As Double
    Public Property BUCI_FY2 As Double
    Public Property BUCI_FY3 As Double


    Public Property BUCI_tc As Double
    Public Property BUCI_tb As Double

    Public Property BUCI_mattop As String    'NO PERTENECE A LA INFOSTDEL PERFIL, PERO EL PERFIL ES LLAMADO EN EL MATERIAL
    Public Property BUCI_matbott As String    'NO PERTENECE A LA INFOSTDEL PERFIL, PERO EL PERFIL ES LLAMADO EN EL MATERIAL

    Public Property BUCI_tcb As Double
    Public Property BUCI_bcb As Double

#End Region


#Region "------------------------------------ ENLACE DE PERFILES NO COMUNES ------------------------------------"
    '' TANTO PARA SAP2000 COMO PARA CSiBRIDGE Y PROGUSS (ARCHO TEXTO GS2.txt)
    ' LA POSICIÓN DE LA LISTA lof CORRESPONDE AL MISMO NÚMERO DE PERFIL
    ' SECTION DESIGNER 
    ' BUCI_Gde_Ele
    ' Propiedades InfoStrud cuando Tipo es ...IsDynamic = True, PERO 'NonPris_NumberItems > 1 ... se debe analizar de a uno

    Public Property SD_NUMBEROFSHAPES As Integer
    Public Property SD_SHAPANAMES As String()
    Public Property SD_MYTYPES As Integer()
    Public Property SD_DESIGNTYPE As Integer
    Public Property SD_X As Double
    Public Property SD_Y As Double
    Public Property SD_ROTATION As Double


    ' TYPE PROP TYPE 
    ' Nonprismatic Propertie
    Public Property NonPris_NumberItems As Integer
    ''' <summary>
    ''' These arrays are set separately from NonPris_NumberItems, so nothing here keeps their
    ''' lengths equal to it or to each other.
    ''' </summary>
    Public Property NonPris_StartSEC As String()
    Public Property NonPris_EndSEC As String()
    Public Property NonPris_MyLength As Double()
    Public Property NonPris_MyTypee As Integer()

    '' TANTO PARA SAP2000 COMO PARA CSi BRIDGE...
    Public Property NonPris_FrameTypes As List(Of CSiBridge1.eFramePropType)
    Public Property NonPris_DynamicNames As List(Of String)
    ''' <summary>
    ''' Nested sections reuse this same structure; a structure can hold a list of itself because
    ''' List is a reference type, and each element is stored as its own copy.
    ''' </summary>
    Public Property NonPris_LOF As List(Of Info_PropFrame)

    Public Property NonPris_EI33 As Integer()
    Public Property NonPris_EI22 As Integer()

#End Region

#Region "------------------------------------ PERFIS CORRUGADOS ------------------------------------"

    '' PROGUSS
    Public Property PCC_B As Double()
    Public Property PCC_D As Double()
    Public Property PCC_T As Double()
    Public Property PCC_C As Double()
    Public Property PCC_CornerType As Integer
    Public Property PCC_MaxBrBL As Boolean
    Public Property PCC_ClosedFlange As Boolean

#End Region

    Public Property CTEE_H As Double
    Public Property CTEE_BF As Double
    Public Property CTEE_TF As Double
    Public Property CTEE_TWF As Double
    Public Property CTEE_TWT As Double

    Public Property CTEE_MIRROR3 As Boolean


#Region "Auto (FOR ITEMS SAME STEEL)"

    ''' <summary>
    ''' Nothing in this structure keeps Auto_NumberItems equal to the length of Auto_SectNames; each
    ''' is assigned on its own.
    ''' </summary>
    Public Property Auto_NumberItems As Integer
    Public Property Auto_SectNames As String()
    Public Property Auto_StartSection As String
#End Region


    Public Property ROTATION As Double


End Structure


End Namespace
