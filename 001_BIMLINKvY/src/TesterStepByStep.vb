' Reads a SAP2000 model through its OAPI, one button per stage, into sorted dictionaries keyed by
' object name. Each click handler lists names with a GetNameList call, fills a new Info record by
' passing its members as output arguments, and adds the record to its dictionary. Later stages
' resolve names through earlier dictionaries, so points and frame section properties must be read
' before frames, and points and area properties before shells. Several stages switch the present
' units, and the model keeps that setting. Values read by stages that set no units therefore
' depend on the order of the clicks.
Imports SAP2000v1
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports BIMLINKvY.BIMLINK
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.Mathematicas
Imports MECCADserverTeklaV
Public Class TesterStepByStep
#Region "My Modules"
    Public ReadOnly Property TeklaWriter As BIMLINK.Export.CWrite_TeklaV19
    Public ReadOnly Property CSiReader As BIMLINK.Import.CRead_CSiSAP2000
    Public ReadOnly Property CSiWriter As BIMLINK.Export.CWrite_CSiSAP2000
    Public ReadOnly Property TeklaReader As BIMLINK.Import.CRead_Tekla2019

#End Region

    ''' <summary>
    ''' The Handles clauses bind each click handler to these fields, so a handler runs only after a
    ''' Button is assigned to its field, and assigning another instance rebinds the handler to it.
    ''' </summary>
    Public WithEvents BT_READ_POINTS As Button
    Public WithEvents BT_READ_PROP_MATERIALS As Button
    Public WithEvents BT_READ_PROP_FRAMES As Button
    Public WithEvents BT_READ_PROP_AREAS As Button
    Public WithEvents BT_READ_FRAMES As Button
    Public WithEvents BT_READ_SHELLS As Button
    Public WithEvents BT_READ_aREAD_GridClass As Button
    Public WithEvents BT_READ_aBeamClass As Button
    Public WithEvents BT_READ_PROP_FRAMES_PROFILES As Button
    Public WithEvents BT_READ2_aBeamClass As Button


    ''' <summary>
    ''' Every handler queries this model object, so it must refer to an open SAP2000 model before
    ''' any button is clicked.
    ''' </summary>
    Public ReadOnly Property Mycsimodel As SAP2000v1.cSapModel
    ''' <summary>
    ''' Point records keyed by point name; frames and shells look up their end and contour points
    ''' here, so this must be filled first.
    ''' </summary>
    Public Property sord_sinfo_Points As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_Point) = New SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_Point)
    Private Sub BT_READ_POINTS_Click(sender As Object, e As EventArgs) Handles BT_READ_POINTS.Click
        ' The count starts at -1, so if GetNameList leaves it untouched the loop runs from 0 to -2
        ' and reads nothing. Each call overwrites the return code in ret.
        Dim N_points_Int As Integer = -1
        Dim N_points As String() = {}
        Dim ret As Integer = Me.Mycsimodel.PointObj.GetNameList(N_points_Int, N_points)
        For index_point As Integer = 0 To N_points_Int - 1
            Dim struct_point As Info_Point = New Info_Point() With {.Name = N_points(index_point)}
            ' Coordinates come in whatever present units the model has, since this handler sets
            ' none; after reading frame or area properties they are in millimetres.
            ret = Me.Mycsimodel.PointObj.GetCoordCartesian(struct_point.Name,
                                                                     struct_point.X,
                                                                     struct_point.Y,
                                                                     struct_point.Z,
                                                                     "Global")
            ' Add throws ArgumentException on a name already present, so each read expects its
            ' dictionary to start empty; a second click on the same button fails at the first
            ' point.
            Me.sord_sinfo_Points.Add(struct_point.Name, struct_point)
        Next
    End Sub

    ''' <summary>
    ''' Material records keyed by material name.
    ''' </summary>
    Public Property sord_sinfo_prop_mats As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_PropMaterial) = New SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_PropMaterial)
    Private Sub BT_READ_PROP_MATERIALS_Click(sender As Object, e As EventArgs) Handles BT_READ_PROP_MATERIALS.Click
        Dim N_prop_materials_Int As Integer = -1
        Dim N_prop_materials As String() = {}
        Dim ret As Integer = Me.Mycsimodel.PropMaterial.GetNameList(N_prop_materials_Int, N_prop_materials)
        For index_prop_material As Integer = 0 To N_prop_materials_Int - 1
            Dim struct_prop_material As Info_PropMaterial = New Info_PropMaterial() With {.Name = N_prop_materials(index_prop_material)}
            ' Units are set inside the loop for every material. Weight and mass are read on a kgf
            ' and metre basis, then isotropic constants on a kgf and centimetre basis, so each
            ' material gets the same mix and the model is left in kgf_cm_C afterwards.
            ret = Me.Mycsimodel.SetPresentUnits(eUnits.kgf_m_C)
            ret = Me.Mycsimodel.PropMaterial.GetMaterial(struct_prop_material.Name,
                                                       struct_prop_material.eMatType20,
                                                       struct_prop_material.color,
                                                       struct_prop_material.Notes,
                                                       struct_prop_material.GUID)

            ret = Me.Mycsimodel.PropMaterial.GetWeightAndMass(struct_prop_material.Name,
                                                            struct_prop_material.Weight,
                                                            struct_prop_material.Mass)
            ret = Me.Mycsimodel.SetPresentUnits(eUnits.kgf_cm_C)

            ' These constants use the centimetre basis set just above, so moduli arrive in kgf per
            ' square centimetre.
            ret = Me.Mycsimodel.PropMaterial.GetMPIsotropic(struct_prop_material.Name,
                                                          struct_prop_material.MP_ISOTRO_E,
                                                          struct_prop_material.MP_ISOTRO_U,
                                                          struct_prop_material.MP_ISOTRO_A,
                                                          struct_prop_material.MP_ISOTRO_G)
            Me.sord_sinfo_prop_mats.Add(struct_prop_material.Name, struct_prop_material)
        Next

    End Sub

    ''' <summary>
    ''' Frame section records keyed by section name; the frame read takes each section's material
    ''' from here.
    ''' </summary>
    Public Property sord_sinfo_prop_frames As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_PropFrame) = New SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_PropFrame)
    Private Sub BT_READ_PROP_FRAMES_Click(sender As Object, e As EventArgs) Handles BT_READ_PROP_FRAMES.Click
        Dim N_prop_frames_Int As Integer = -1
        Dim N_prop_frames As String() = {}
        Dim ret As Integer = -1
        ' Millimetres are set before listing and stay active for later reads that set no units of
        ' their own.
        ret = Me.Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)
        ret = Me.Mycsimodel.PropFrame.GetNameList(N_prop_frames_Int, N_prop_frames)
        For index_prop_frame As Integer = 0 To N_prop_frames_Int - 1
            Dim struct_prop_frame As Info_PropFrame = New Info_PropFrame() With {.Name = N_prop_frames(index_prop_frame)}
            ret = Me.Mycsimodel.PropFrame.GetMaterial(struct_prop_frame.Name,
                                                    struct_prop_frame.Matprop)
            ' The section type enumeration returned here is stored in FramePropType_SAP20.
            ret = Me.Mycsimodel.PropFrame.GetTypeOAPI(struct_prop_frame.Name,
                                                         struct_prop_frame.FramePropType_SAP20)
            Me.sord_sinfo_prop_frames.Add(struct_prop_frame.Name, struct_prop_frame)

        Next
    End Sub


    ''' <summary>
    ''' Area property records keyed by property name, used by the shell read for material and
    ''' thickness.
    ''' </summary>
    Public Property sord_sinfo_prop_areas As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_PropArea) = New SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_PropArea)
    Private Sub BT_READ_PROP_AREAS_Click(sender As Object, e As EventArgs) Handles BT_READ_PROP_AREAS.Click
        Dim N_ShellProps_Int As Integer = -1
        Dim N_ShellProps As String() = {}
        Dim ret As Integer = -1
        ' On this millimetre basis thickness is stored in mm, and the shell read turns it into its
        ' profile string.
        ret = Me.Mycsimodel.SetPresentUnits(eUnits.kgf_mm_C)
        ret = Me.Mycsimodel.PropArea.GetNameList(N_ShellProps_Int, N_ShellProps)
        For index_shell_prop As Integer = 0 To N_ShellProps_Int - 1
            Dim struct_prop_area As Info_PropArea = New Info_PropArea() With {.name = N_ShellProps(index_shell_prop)}
            ' GetShell fills shell type, material, material angle, membrane and bending thickness,
            ' colour, notes and GUID by reference.
            ret = Me.Mycsimodel.PropArea.GetShell(struct_prop_area.name,
                                                          struct_prop_area.shelltype,
                                                          struct_prop_area.matprop,
                                                          struct_prop_area.matAng,
                                                          struct_prop_area.thickness,
                                                          struct_prop_area.bending,
                                                          struct_prop_area.color,
                                                          struct_prop_area.Notes,
                                                          struct_prop_area.GUID)

            Me.sord_sinfo_prop_areas.Add(struct_prop_area.name, struct_prop_area)
        Next
    End Sub

    ''' <summary>
    ''' Frame object records keyed by frame name, each linked to its two end point records and its
    ''' section's material.
    ''' </summary>
    Public Property sord_sinfo_frames As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_FrameObject) = New SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_FrameObject)
    Private Sub BT_READ_FRAMES_Click(sender As Object, e As EventArgs) Handles BT_READ_FRAMES.Click
        Dim N_FramesInt As Integer = -1
        Dim N_FramesString As String() = {}
        Dim ret As Integer = -1
        ret = Me.Mycsimodel.FrameObj.GetNameList(N_FramesInt, N_FramesString)
        For index_Frame As Integer = 0 To N_FramesInt - 1
            Dim struct_Frame_SAP As Info_FrameObject = New Info_FrameObject() With {.Name = N_FramesString(index_Frame)}
            ' Called before the nested Rigidity, LocalAxes and InsertionPoint members are passed
            ' as output arguments.
            struct_Frame_SAP.AAstartStructures()

            ret = Me.Mycsimodel.FrameObj.GetPoints(struct_Frame_SAP.Name,
                                                          struct_Frame_SAP.P1_name,
                                                          struct_Frame_SAP.P2_name)
            ret = Me.Mycsimodel.FrameObj.GetSection(struct_Frame_SAP.Name,
                                                           struct_Frame_SAP.PropFrame,
                                                           struct_Frame_SAP.Sauto)
            ' Item throws KeyNotFoundException if the section was not read, so frame section
            ' properties must be read before frames.
            struct_Frame_SAP.PropFrame_Material = Me.sord_sinfo_prop_frames.Item(struct_Frame_SAP.PropFrame).Matprop
            ' L1 and L2 are lengths in the present units, which this handler does not set.
            ret = Me.Mycsimodel.FrameObj.GetEndLengthOffset(struct_Frame_SAP.Name,
                                                             struct_Frame_SAP.Rigidity.AutoOffset,
                                                             struct_Frame_SAP.Rigidity.L1,
                                                             struct_Frame_SAP.Rigidity.L2,
                                                             struct_Frame_SAP.Rigidity.Rz)
            ret = Me.Mycsimodel.FrameObj.GetLocalAxes(struct_Frame_SAP.Name,
                                                      struct_Frame_SAP.LocalAxes.Angle,
                                                      struct_Frame_SAP.LocalAxes.Advanced)
            ret = Me.Mycsimodel.FrameObj.GetDesignProcedure(struct_Frame_SAP.Name,
                                                             struct_Frame_SAP.DesignProcedure_ETABS)
            ' Cardinal point, mirror flag, stiffness transform flag, offsets at both ends and
            ' their coordinate system.
            ret = Me.Mycsimodel.FrameObj.GetInsertionPoint(struct_Frame_SAP.Name,
                                                         struct_Frame_SAP.InsertionPoint.CardPointDBL,
                                                         struct_Frame_SAP.InsertionPoint.Mirror2,
                                                         struct_Frame_SAP.InsertionPoint.StiffTransform,
                                                         struct_Frame_SAP.InsertionPoint.Off_1,
                                                         struct_Frame_SAP.InsertionPoint.Off_2,
                                                         struct_Frame_SAP.InsertionPoint.CSys)
            ' End points are looked up by the names GetPoints returned; a name missing from the
            ' points dictionary throws KeyNotFoundException.
            struct_Frame_SAP.P1_ = Me.sord_sinfo_Points.Item(struct_Frame_SAP.P1_name)
            struct_Frame_SAP.P2_ = Me.sord_sinfo_Points.Item(struct_Frame_SAP.P2_name)
            Me.sord_sinfo_frames.Add(struct_Frame_SAP.Name, struct_Frame_SAP)
        Next
    End Sub

    ''' <summary>
    ''' Shell records keyed by area name, each holding its contour points and property data.
    ''' </summary>
    Public Property sord_sinfo_shells As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_AreaObject) = New SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_AreaObject)
    Private Sub BT_READ_SHELLS_Click(sender As Object, e As EventArgs) Handles BT_READ_SHELLS.Click
        Dim N_ShellsInt As Integer = -1
        Dim N_ShellsString As String() = {}
        Dim ret As Integer = -1
        ret = Me.Mycsimodel.AreaObj.GetNameList(N_ShellsInt, N_ShellsString)
        For index_Shell As Integer = 0 To N_ShellsInt - 1
            Dim struct_Shell_SAP As Info_AreaObject = New Info_AreaObject() With {.Name = N_ShellsString(index_Shell)}
            struct_Shell_SAP.AAstartStructures()
            ' POINTS_NUMBER receives the corner count and POINTS_NAMES the corner names, in the
            ' order SAP2000 returns them.
            ret = Me.Mycsimodel.AreaObj.GetPoints(struct_Shell_SAP.Name,
                                                         struct_Shell_SAP.POINTS_NUMBER,
                                                         struct_Shell_SAP.POINTS_NAMES)
            ret = Me.Mycsimodel.AreaObj.GetProperty(struct_Shell_SAP.Name,
                                                    struct_Shell_SAP.PROPNAME)
            ret = Me.Mycsimodel.AreaObj.GetLocalAxes(struct_Shell_SAP.Name,
                                                     struct_Shell_SAP.LOCAL_AXES_ANGLE,
                                                     struct_Shell_SAP.LOCAL_AXES_ADVANCED)
            ' SAP2000 reports "None" for an area with no property. Such shells get material
            ' "DUMMY" and profile string "1000" instead of a lookup, which would throw
            ' KeyNotFoundException.
            If struct_Shell_SAP.PROPNAME.Equals("None") Then
                struct_Shell_SAP.PROPNAME_MATERIAL = "DUMMY"
                struct_Shell_SAP.PROPNAME_PROFILE_STRING = "1000"
            Else
                struct_Shell_SAP.PROPNAME_MATERIAL = Me.sord_sinfo_prop_areas.Item(struct_Shell_SAP.PROPNAME).matprop
                ' Interpolation formats the thickness with the current culture: a 200 mm shell
                ' yields "200", but 12.5 may become "12,5" under a comma-decimal culture.
                struct_Shell_SAP.PROPNAME_PROFILE_STRING = $"{Me.sord_sinfo_prop_areas.Item(struct_Shell_SAP.PROPNAME).thickness}"
            End If
            ' ContourPoints keeps the order of POINTS_NAMES, so the outline follows SAP2000's
            ' point order; every corner must already be in the points dictionary.
            For Each pointt As String In struct_Shell_SAP.POINTS_NAMES
                struct_Shell_SAP.ContourPoints.Add(Me.sord_sinfo_Points.Item(pointt))
            Next
            Me.sord_sinfo_shells.Add(struct_Shell_SAP.Name, struct_Shell_SAP)
        Next
    End Sub

    Private Sub BT_READ_aREAD_GridClass_Click(sender As Object, e As EventArgs) Handles BT_READ_aREAD_GridClass.Click


    End Sub

    Private Sub BT_READ_aBeamClass_Click(sender As Object, e As EventArgs) Handles BT_READ_aBeamClass.Click


    End Sub

    Private Sub BT_READ_PROP_FRAMES_PROFILES_Click(sender As Object, e As EventArgs) Handles BT_READ_PROP_FRAMES_PROFILES.Click

    End Sub


End Class
