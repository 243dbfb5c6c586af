Imports System.Collections.Generic
Imports ETABSv1.eFrameDesignOrientation
Imports ETABSv1.eFramePropType
Imports ETABSv1.eTendonGeometryType
Imports Tekla.Structures.Model
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports ETABSv1
Imports SAP2000v1
Imports CSiBridge1

Namespace BIMLINK.InfoSTRU

''' <summary>
''' Being a structure, it is copied whole on assignment or when passed by value. Its arrays and list
''' are copied as references, so the copies share them. Set_Other_CSI_Info called on a copy fills
''' only that copy.
''' </summary>
Public Structure Info_AreaObject
    ''' <summary>Hecho</summary>
    Public Property Name As String
    ''' <summary>Hecho</summary>
    Public Property Area_DesignOrient As ETABSv1.eAreaDesignOrientation
    ''' <summary>Hecho</summary>
    Public Property LABEL As String
    ''' <summary>Hecho</summary>
    Public Property STORY As String
    ''' <summary>Hecho</summary>
    Public Property GUID As String
    ''' <summary>Tomado de Tekla?</summary>
    Public Property LOCAL_AXES_ANGLE As Double
    ''' <summary>Tomado de Tekla?</summary>
    Public Property LOCAL_AXES_ADVANCED As Boolean
    ''' <summary>Hecho</summary>
    Public Property ISOPENING As Boolean
    ''' <summary>Hecho</summary>
    Public Property POINTS_NUMBER As Integer
    ''' <summary>Hecho</summary>
    Public Property POINTS_NAMES As String()
    ''' <summary>Hecho</summary>
    Public Property POINTS_XX As Double()
    ''' <summary>Hecho</summary>
    Public Property POINTS_YY As Double()
    ''' <summary>Hecho</summary>
    Public Property POINTS_ZZ As Double()
    ''' <summary>Hecho</summary>
    Public Property PROPNAME As String
    ''' <summary>Hecho</summary>
    Public Property PROPNAME_MATERIAL As String
    ''' <summary>Hecho. Ignorar para Bridge</summary>
    Public Property PROPNAME_PROFILE_STRING As String
    ''' <summary>Hecho</summary>
    Public Property Thickness As Integer
    ''' <summary>Hecho</summary>
    Public Property ThicknessType As Integer
    ''' <summary>Hecho</summary>
    Public Property ThicknessPattern As String
    ''' <summary>Hecho</summary>
    Public Property ThicknessPatternSF As Double
    ''' <summary>Hecho</summary>
    Public Property ThicknessArray As Double()
    ''' <summary>Hecho</summary>
    Public Property OFFSETTYPE As Integer
    ''' <summary>Hecho</summary>
    Public Property OFFSETPATTERN As String
    ''' <summary>Hecho</summary>
    Public Property OFFSETPATTERNSF As Double
    ''' <summary>Hecho</summary>
    Public Property OFFSETS As Double()
    ''' <summary>Hecho</summary>
    Public Property Offs_3_numberpoints As Integer
    ''' <summary>Hecho</summary>
    Public Property Offs_3_Offsets As Double()
    ''' <summary>Hecho</summary>
    Public Property Modifiers As Double()
    ''' <summary>Para revisar sólo llamadas</summary>
    Public mycallresult_int As Integer

    Public Property StaticName As String
    Public Property UserName As String
    '''<summary>Lista reducida de puntos del Contorno sin repeticiones y traslapes. Coincide con el modelo de CSI. </summary> 
    Public Property ContourPoints As List(Of Info_Point)
    '''<summary> Perfil con las dimensiones del Shell en Tekla (adicionalmente puede tener identificador para itinerarios)</summary> 
    Public Property Profile As SInfo_Profile

    ''' <summary>
    ''' ContourPoints and Profile stay unset until this runs, because a structure cannot initialise
    ''' them itself. Call it before using the contour list.
    ''' </summary>
    Public Sub AAstartStructures()
        Me.ContourPoints = New List(Of Info_Point)()
        Me.Profile = New SInfo_Profile()
    End Sub
    ''' <summary>Consigue la información que debería obtenerse con la función GetAreaObject de la API pero en vez de eso llama a las demás funciones Get para completar la información.</summary>
    Public Sub Set_Other_CSI_Info(csimodel As ETABSv1.cSapModel)
        '1-Ahora sí sacamos la información del Contorno, solo nombre y numero de puntos:
        Dim JJ = csimodel.AreaObj.GetLabelFromName(Name, LABEL, STORY)
        ' LABEL and STORY, read by the call above, are filled only by this ETABS overload. Every
        ' call here is keyed by Name, so Name must be set first. The return codes go to locals
        ' that are not kept, and mycallresult_int is left untouched.
        Dim JJ_GUID = csimodel.AreaObj.GetGUID(Name, GUID)
        '3-Retorna el ángulo y si se usan ejes locales avanzados:
        Dim JJ_locaxis = csimodel.AreaObj.GetLocalAxes(Name, LOCAL_AXES_ANGLE, LOCAL_AXES_ADVANCED)
        Dim JJ_open = csimodel.AreaObj.GetOpening(Name, ISOPENING)
        'Aquí arroja los Elementos del Contorno
        Dim TJJ_Ns_names = csimodel.AreaObj.GetPoints(Name, POINTS_NUMBER, POINTS_NAMES)
        '7-Nombre de la Sección:
        Dim JJll9 = csimodel.AreaObj.GetProperty(Name, PROPNAME)
        ' ETABS fills Offs_3_numberpoints and Offs_3_Offsets. The SAP2000 and CSiBridge overloads
        ' fill OFFSETTYPE, OFFSETPATTERN, OFFSETPATTERNSF and OFFSETS instead, so which offset
        ' fields hold data depends on the source program.
        Dim cla_1 = csimodel.AreaObj.GetOffsets3(Name, Offs_3_numberpoints, Offs_3_Offsets)
        Dim jsa = csimodel.AreaObj.GetModifiers(Name, Modifiers)
    End Sub

    'Rev 0 de la creación del SAP2000 API:
    Public Sub Set_Other_CSI_Info(csimodel As SAP2000v1.cSapModel)
        '1-Ahora sí sacamos la información del Contorno, solo nombre y numero de puntos:
        mycallresult_int = csimodel.AreaObj.GetGUID(Name, GUID)
        '3-Retorna el ángulo y si se usan ejes locales avanzados:
        mycallresult_int = csimodel.AreaObj.GetLocalAxes(Name, LOCAL_AXES_ANGLE, LOCAL_AXES_ADVANCED)
        mycallresult_int = csimodel.AreaObj.GetOpening(Name, ISOPENING)
        'Aquí arroja los Elementos del Contorno
        mycallresult_int = csimodel.AreaObj.GetPoints(Name, POINTS_NUMBER, POINTS_NAMES)
        '7-Nombre de la Sección:
        mycallresult_int = csimodel.AreaObj.GetProperty(Name, PROPNAME)
        ' Each call overwrites mycallresult_int, so after this method it holds only the code
        ' returned by GetModifiers.
        mycallresult_int = csimodel.AreaObj.GetOffsets(Name, OFFSETTYPE, OFFSETPATTERN, OFFSETPATTERNSF, OFFSETS)
        mycallresult_int = csimodel.AreaObj.GetModifiers(Name, Modifiers)
    End Sub

    Public Sub Set_Other_CSI_Info(csimodel As CSiBridge1.cSapModel)
        '1-Ahora sí sacamos la información del Contorno, solo nombre y numero de puntos:
        mycallresult_int = csimodel.AreaObj.GetGUID(Name, GUID)
        '3-Retorna el ángulo y si se usan ejes locales avanzados:
        mycallresult_int = csimodel.AreaObj.GetLocalAxes(Name, LOCAL_AXES_ANGLE, LOCAL_AXES_ADVANCED)
        mycallresult_int = csimodel.AreaObj.GetOpening(Name, ISOPENING)
        'Aquí arroja los Elementos del Contorno
        mycallresult_int = csimodel.AreaObj.GetPoints(Name, POINTS_NUMBER, POINTS_NAMES)
        '7-Nombre de la Sección:
        mycallresult_int = csimodel.AreaObj.GetProperty(Name, PROPNAME)
        ' As with SAP2000, this fills the OFFSETTYPE group and never the Offs_3 fields.
        mycallresult_int = csimodel.AreaObj.GetOffsets(Name, OFFSETTYPE, OFFSETPATTERN, OFFSETPATTERNSF, OFFSETS)
        mycallresult_int = csimodel.AreaObj.GetModifiers(Name, Modifiers)
    End Sub

End Structure

''' <summary>Perfil en Tekla</summary> 
Public Structure SInfo_Profile
    Public Property ProfileFromTekla As String
    Public Property ProfileString As String
    Public Property ProfileDynamic As String
    Public Property ProfileFormat As String
    Public Property H As Double
    Public Property Tw As Double
End Structure


End Namespace
