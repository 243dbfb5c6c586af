Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports Tekla.Structures.Model
Imports Cartrigesys = BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports _CSI_DB = BIMLINKvY.BIMLINK.TEKLACOMPONENTS.Materials.Materials
Imports CSi = BIMLINKvY.BIMLINK.Export.CWrite_CSiEtabs
Imports CSi18 = BIMLINKvY.BIMLINK.Export.CWrite_CSiEtabs_v18

Imports CSIeTABS = ETABSv1
Imports CSISAP2000 = SAP2000v1
Imports CSiBridge = csibridge1
Imports CSiCsi = CSiAPIv1
Namespace BIMLINK.Tester
''' <summary>
''' Overloads take either the ETABS or the SAP2000 model, and each overload calls only the matching
''' API.
''' </summary>
Public NotInheritable Class CLASS_TESTERS_ETABS
    ''' <summary>
    ''' Always returns -1. API status codes go to result, and each call overwrites it, so check the
    ''' model itself to see what succeeded.
    ''' </summary>
    Public Shared Function Test_30_Floors_GridOnly(csimodel As CSIeTABS.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim sysunits = CSIeTABS.eUnits.kgf_mm_C
        Dim result As Integer = csimodel.InitializeNewModel(sysunits)
        If result = 0 Then
            result = csimodel.File.NewGridOnly(30, 3600, 4500, 10, 6, 6000, 7000)
            '(nstory As Integer, 
            'height   As Double, 
            'typhgt   As Double, 
            'nx       As Integer, 
            'ny       As Integer, 
            'spanx    As Double, 
            'spany    As Double)
            result = csimodel.GridSys.SetGridSys("Csys1", 1000, 1000, 0)
            'Csys As String, 
            'CenX As Double, 
            'CenY As Double, 
            'CenZ As Double)
        End If
        Return ret
    End Function
    Public Shared Function Test_N_Floors_GridOnly(csimodel As CSIeTABS.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        Dim sysunits = CSIeTABS.eUnits.kgf_m_C
        result = csimodel.InitializeNewModel(sysunits)
        ' The exporter takes a Label for status text, and this one is never added to a form.
        Dim label = New System.Windows.Forms.Label
        If result = 0 Then
            Dim EXPORTER = New BIMLINKvY.BIMLINK.Export.CWrite_CSiEtabs(csimodel, label)
            result = csimodel.SetPresentUnits(CSIeTABS.eUnits.kgf_m_C)
            result = csimodel.File.NewGridOnly(30, 3.6, 4.5, 10, 6, 6#, 7#)
            '(nstory As Integer, 
            'height   As Double, 
            'typhgt   As Double, 
            'nx       As Integer, 
            'ny       As Integer, 
            'spanx    As Double, 
            'spany    As Double)
            result = csimodel.File.Save("D:\PRO2021\example.edb")
            ' This runs after Save, so example.edb holds no JOS_G1 grid unless the model is saved
            ' again. Names pair with coordinates: x1..x3 at -2, 4, 7.5 and y1, y2 at 0, 8.5.
            EXPORTER.CreateGridETABS(csimodel, "JOS_G1", 0#, 0#, 0#, False, {"x1", "x2", "x3"}, {-2, 4, 7.5}, {"y1", "y2"}, {0, 8.5})
        End If
        Return ret
    End Function
    Public Shared Function Test_30_Floors_GridOnly(csimodel As CSISAP2000.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        Dim sysunits = CSISAP2000.eUnits.kgf_mm_C
        result = csimodel.InitializeNewModel(sysunits)
        If result = 0 Then
            ' New3DFrame counts bays: 10 bays of 6000 give 60000 mm in X, and 6 bays of 7000 give
            ' 42000 mm in Y. 30 storeys of 3600 give 108000 mm of height.
            result = csimodel.File.New3DFrame(CSISAP2000.e3DFrameType.OpenFrame, 30, 3600, 10, 6000, 6, 7000, True, "Default", "Default", "Default", 4, 4)
            ' Offsets CSys1 by 1000 mm in X and Y with no rotation.
            result = csimodel.CoordSys.SetCoordSys("CSys1", 1000, 1000, 0, 0, 0, 0)
        End If
        Return ret
    End Function
    Public Shared Function Test_New_Blank(csimodel As CSIeTABS.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        Dim sysunits = CSIeTABS.eUnits.kgf_mm_C
        result = csimodel.InitializeNewModel(sysunits)
        If result = 0 Then
            result = csimodel.File.NewBlank()
            result = csimodel.GridSys.SetGridSys("Csys1", 1000, 1000, 0)
            'Csys As String, 
            'CenX As Double, 
            'CenY As Double, 
            'CenZ As Double)
        End If
        Return ret
    End Function
    Public Shared Function Test_New_Blank(csimodel As CSISAP2000.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        Dim sysunits = CSISAP2000.eUnits.kgf_mm_C
        result = csimodel.InitializeNewModel(sysunits)
        If result = 0 Then
            result = csimodel.File.NewBlank()
            result = csimodel.CoordSys.SetCoordSys("CSys1", 1000, 1000, 0, 0, 0, 0)
        End If
        Return ret
    End Function
    Public Shared Function Test_Draw_New_Frame(csimodel As CSIeTABS.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        ' Needs a model that is already open, because nothing is initialized here. The member runs
        ' from (1,2,3) to (5,6,7) in present units, a length of 4·√3 ≈ 6.93.
        result = csimodel.FrameObj.AddByCoord(1, 2, 3, 5, 6, 7, "", "", "", "Global")
        'Name As String, PropName As String, UserSName As String, CSys As String)
        Return ret
    End Function
    Public Shared Function Test_Draw_New_Frame(csimodel As CSISAP2000.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        result = csimodel.FrameObj.AddByCoord(1, 2, 3, 5, 6, 7, "", "", "", "Global")
        'Name As String, PropName As String, UserSName As String, CSys As String)
        Return ret
    End Function
    Public Shared Function Test_New_Material(csimodel As CSISAP2000.cSapModel) As Integer
        Dim ret As Integer = -1
        Dim result As Integer = -1
        Dim MYNAME = ""
        ' Type Concrete makes FC3000NormalWeight the subtype that defines the material, and the
        ' other subtypes only fill their parameters.
        result = csimodel.PropMaterial.AddQuick(MYNAME, _
                                             CSISAP2000.eMatType.Concrete, _
                                             CSISAP2000.eMatTypeSteel.ASTM_A992_Fy50, _
                                             CSISAP2000.eMatTypeConcrete.FC3000NormalWeight, _
                                             CSISAP2000.eMatTypeAluminum.AA6061_T6, _
                                             CSISAP2000.eMatTypeColdFormed.ASTM_A653SQGr50, _
                                             CSISAP2000.eMatTypeRebar.ASTM_A615Gr60, _
                                             CSISAP2000.eMatTypeTendon.ASTM_A416Gr270, "")
        'Name As String, 
        'Type As eMatType, 
        'SubType As eMatTypeSteel, 
        'SubTypeConc As eMatTypeConcrete, 
        'SubTypeAl As eMatTypeAluminum, 
        'SubTypeCold As eMatTypeColdFormed, 
        'SubTypeRebar As eMatTypeRebar, 
        'SubTypeTendon As eMatTypeTendon, 
        'Color As String)
        Return ret
    End Function

End Class
End Namespace
