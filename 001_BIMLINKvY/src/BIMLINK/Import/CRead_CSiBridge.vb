' Reads a CSiBridge model through its cSapModel API object and turns it into the program's own
' info objects: element counts split by orientation, grid systems, point coordinates, frame object
' data, and short text profile names for frame sections. Count_elements runs the counting steps in
' a fixed order and reports progress 1 to 7 to a BackgroundWorker. The area step loads
' Dic_model_Points, which the area overload of GetDesignOrientation needs before it can look up
' corner heights. Profile names flow from ReadProfile_Dimensions_faster, which dispatches on the
' section type code to family readers; each writes ProfileString_DYNAMIC on the Info_PropFrame it
' receives, with fixed fallback strings for codes it does not decode. Auto-select and
' non-prismatic sections go back through the same readers for their member sections, and most
' readers keep going with whatever fields were filled when an API call returns nonzero.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BMLINK
Imports BIMLINKvY.BIMLINK.PropFrames
Namespace BIMLINK.Import
    ''' <summary>
    ''' The counters (NBase_*), KeyCODES_LABEL, LabelInfoWork and mycallresult_int are used here as
    ''' state shared across calls, so the order in which the public readers run decides what they
    ''' hold.
    ''' </summary>
    Public NotInheritable Class CRead_CSiBridge
            Inherits BimLinkCSI
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[VARIABLES
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[control existence
        Public ReadOnly Property Mycsimodel As CSiBridge1.cSapModel
        ''' <summary>
        ''' Holds the status of the last API call that wrote to it; many methods overwrite it, so it
        ''' must be read straight after the call of interest. The Select blocks in this class treat
        ''' 0 as success and every other value as failure.
        ''' </summary>
        Public Property CallResult As Integer
        ''' <summary>
        ''' Keyed by point name and created empty with the object, so lookups before
        ''' ReadInformation_PointsObjects runs fail rather than hit Nothing. The area overload of
        ''' GetDesignOrientation reads corner Z values from here.
        ''' </summary>
        Public Property Dic_model_Points As New SortedDictionary(Of String, Info_Point)
        ''' <summary>
        ''' Stays Nothing until FILL_DataBase_Info_FrameObjects runs, and each run replaces it with
        ''' a new dictionary instead of adding to the old one.
        ''' </summary>
        Public Property Dic_model_Frames As SortedDictionary(Of String, Info_FrameObject)

        '[+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '[CONSTRUCTOR
        Public Sub New(link As CSiBridge1.cSapModel, Label1 As Label)
            ' Mycsimodel is a ReadOnly auto property, so it can be assigned only in the
            ' constructor; every reader in the class then works against this one model object.
            Mycsimodel = link
            ' The label is written from the reading methods (for example the grid reader) to show
            ' the user which step is running.
            Me.LabelInfoWork = Label1
        End Sub
        ''' <summary>
        ''' Returns the same object as Mycsimodel; both names are used in the code and refer to one
        ''' model.
        ''' </summary>
        Public ReadOnly Property Model As CSiBridge1.cSapModel
            Get
                Return Mycsimodel
            End Get
        End Property
        Public Function GetNameList_Of_Grids(ByRef n As Integer, ByRef names As String()) As Integer
            ' Forwards the count and the name array ByRef to CoordSys.GetNameList, so both are
            ' filled in place and the API status is returned unchanged.
            Return Mycsimodel.CoordSys.GetNameList(n, names)
        End Function

        ''' <summary>
        ''' Runs the counts in a fixed order and reports progress 1 to 7 after each step, so a
        ''' progress handler can map the number to the finished step. Count_E_Shells_ByType reloads
        ''' Dic_model_Points before using it, so the area split does not depend on any earlier read.
        ''' Both ByType steps add keys to KeyCODES_LABEL with Add, which throws on a key that is
        ''' already present.
        ''' </summary>
        Public Sub Count_elements(BWORKER As BackgroundWorker)
            Me.NBase_Grids = Count_A_GridSystem()
            BWORKER.ReportProgress(1)
            Me.NBase_Story = Count_B_Story()
            BWORKER.ReportProgress(2)
            Me.NBase_Materials = Count_C_Materials()
            BWORKER.ReportProgress(3)
            Me.NBase_Frames = Count_E_Frames()
            BWORKER.ReportProgress(4)
            Me.NBase_Shells = Count_F_Areas()
            BWORKER.ReportProgress(5)
            Count_E_Frames_ByType()
            BWORKER.ReportProgress(6)
            Count_E_Shells_ByType()
            BWORKER.ReportProgress(7)
        End Sub

        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[ object selection sap:
        '[must be replaced at one stage with the selection set method
        '[but to go faster, leave this way:
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Public Function GetSelected(ByRef NumberItems As Integer, ByRef ObjectType As Integer(), ByRef ObjectName As String()) As Integer
            ' Forwards to SelectObj.GetSelected; the counts, type codes and names come back
            ' through the ByRef arguments, and the return is the API status.
            Return Mycsimodel.SelectObj.GetSelected(NumberItems, ObjectType, ObjectName)
        End Function
        Public Function GetAllSelected() As Integer
            ' Returns the status of SelectObj.All straight from the API; nothing is cached in this
            ' object.
            Return Mycsimodel.SelectObj.All()
        End Function

        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[ GETTING GRID INFORMATION:
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Public Function GetInfoAdvancedGrid() As List(Of sInfo_GridAdvanced)
            ' Builds one grid entry per coordinate system name, in the order the API returns the
            ' names.
            Dim tmr As New List(Of sInfo_GridAdvanced)
            Dim names As New NameListCounter()
            ' Updates the UI label in place; the text shows only if the UI thread gets to repaint
            ' it.
            Me.LabelInfoWork.Text = "Reading List of GridSystems from CSi"
            Dim gridListResult As Integer
            With names
                ' The With block passes the NameListCounter fields ByRef, so the API fills the
                ' counter's count and name array directly; gridListResult keeps the status.
                gridListResult = Me.GetNameList_Of_Grids(.NumberOfElements, .MyNames)
            End With
            ' Each name goes through GetInfoGrid, which picks the Cartesian or cylindrical reader
            ' from the system type and shows errors instead of throwing.
            For Each gridName In names.MyNames
                Dim g As sInfo_GridAdvanced = GetInfoGrid(gridName)
                tmr.Add(g)
            Next
            Return tmr
        End Function

        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[DESIGN ORIENTATION
        Public Function GetDesignOrientation(name As String, ByRef FrameDesignOrient As eBIM_FrameDesignOrientation) As Integer
            ' Finds the frame's two end points by name, reads their Cartesian coordinates, and
            ' lets the base overload decide beam, column, brace or other from the two points.
            Dim X1 As Info_Point = New Info_Point
            Dim X2 As Info_Point = New Info_Point
            ' GetPoints fills X1.Name and X2.Name ByRef, and the two coordinate reads below depend
            ' on those names, so this call must come first.
            CallResult = Mycsimodel.FrameObj.GetPoints(name, X1.Name, X2.Name)
            CallResult = Mycsimodel.PointObj.GetCoordCartesian(X1.Name, X1.X, X1.Y, X1.Z)
            CallResult = Mycsimodel.PointObj.GetCoordCartesian(X2.Name, X2.X, X2.Y, X2.Z)

            ' The result is passed out through FrameDesignOrient, and CallResult, overwritten
            ' here, becomes the method's return value.
            CallResult = MyBase.GetDesignOrientation(FrameDesignOrient, X1, X2)
            Return CallResult
        End Function
        Public Function GetDesignOrientation(name As String, ByRef AreaDesignOrient As eBIM_AreaDesignOrientation) As Integer
            ' Classifies an area from its corner points: openings are Null, nearly flat areas are
            ' Floor, tall four-point areas are Wall, and anything else is Other.
            Dim pcount = -1
            Dim pnames As String() = New String() {}
            Dim isOpening As Boolean = False
            CallResult = Me.Model.AreaObj.GetPoints(name, pcount, pnames)
            CallResult = Me.Model.AreaObj.GetOpening(name, isOpening)
            ' An opening returns at once with Null and 0, so its corner points are never looked
            ' up.
            If (isOpening.Equals(True)) Then
                AreaDesignOrient = eBIM_AreaDesignOrientation.Null
                Return 0
            End If
            ' Every corner name is looked up in Dic_model_Points; a name that is not there throws
            ' KeyNotFoundException, so the points must be loaded first, as Count_E_Shells_ByType
            ' does.
            Dim tmr As New List(Of Double)
            For Each n As String In pnames
                tmr.Add(Me.Dic_model_Points(n).Z)
            Next
            ' Max and Min on an empty list throw InvalidOperationException, so an area whose point
            ' list comes back empty cannot be classified here.
            Dim zmax = tmr.Max()
            Dim zmin = tmr.Min()
            Dim dz = Math.Abs(zmax - zmin)
            ' The flatness limit is 1 in model units. Worked example: corner Z values 0, 0, 0.5
            ' and 0.5 give dz 0.5, so the area counts as Floor.
            If dz < 1 Then
                AreaDesignOrient = eBIM_AreaDesignOrientation.Floor
            Else

                ' Only exactly four corners qualify as a wall. Z values 0, 0, 3 and 3 on four
                ' points give dz 3 and Wall; the same height range on five points gives Other.
                If pcount = 4 Then
                    AreaDesignOrient = eBIM_AreaDesignOrientation.Wall
                Else
                    AreaDesignOrient = eBIM_AreaDesignOrientation.Other

                End If
            End If
            ' Always returns 0; API statuses from GetPoints and GetOpening are kept only in
            ' CallResult.
            Return 0
        End Function
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[GET PROFILE DIMENSIONS DYNAMIC NAME
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Public Sub ReadProfile_Dimensions(ByRef frametype As CSiBridge1.eFramePropType,
                                          infoNameinfo As String,
                                          ByRef DynamicName As String)
            ' Each type code listed with an empty Case does nothing, so DynamicName keeps whatever
            ' value the caller passed in; every other code goes to
            ' READING_A3_01_A_DIMENSIONES_BY_EFRAMETYPE.
            Select Case frametype

                Case 10 ' General,  ProfileType_General,
                Case 38 ' Auto Select List  cFPT_AUTO_SELECT_LIST,
                Case 12 ' Steel I/Wide Flange,  ProfileType_SteelI,
                Case 13 ' Steel I/Wide Flange (SD), ProfileType_SteelI,
                Case 15 ' Cable, ProfileType_Cable,
                Case 16 ' Precast I/Wide Flange,  ProfileType_Precast_I,
                Case 17 ' Cold Formed I,  ProfileType_ColdFormed,
                Case 18 ' Steel Channel, ProfileType_SteelChannel,
                Case 19 ' Cold Formed Channel,  ProfileType_ColdFormed,
                Case 20 ' Cold Formed L,  ProfileType_ColdFormed,
                Case 21 ' Cold Formed Top Hat,  ProfileType_ColdFormed,
                Case 22 ' Cold Formed Z, ProfileType_ColdFormed,
                Case 25 ' Precast Concrete Rectangle, ProfileType_Precast_Rectangle,
                Case 26 ' Steel/Concrete Hybrid I, ProfileType_ConcreteSteelCompositeBeam,
                Case 27 ' Steel/Concrete Post-Tension I,  ProfileType_ConcreteSteelCompositeBeam,
                Case 41 ' Precast Tee, ProfileType_Precast_Tee,
                Case 42 ' Cold Formed Double Channel,  ProfileType_ColdFormed,
                Case 43 ' Cold Formed Double Angle, ProfileType_ColdFormed,
                Case 44 ' Cold Formed Back to Back Channels,  ProfileType_ColdFormed,
                Case 45 ' Cold Formed Back to Back Lipped Channels,  ProfileType_ColdFormed,
                Case 46 ' Cold Formed Hat Z, ProfileType_ColdFormed,
                Case 30 ' Auto Select I/Wide Flange, ProfileType_AutoSelect_SteelI,
                Case 31 ' Auto Select Channel, ProfileType_AutoSelect_SteelChannel,
                Case 32 ' Auto Select Angle (unequal), ProfileType_AutoSelect_SteelAngleUnequalLegs,
                Case 33 ' Auto Select Angle (equal), ProfileType_AutoSelect_SteelAngleEqualLegs,
                Case 34 ' Auto Select Tee, ProfileType_AutoSelect_SteelTee,

                ' Reached for every code not listed above, including the hot-rolled and concrete
                ' codes.
                Case Else '[SteelI]
                    READING_A3_01_A_DIMENSIONES_BY_EFRAMETYPE(Me.Mycsimodel, frametype, infoNameinfo, DynamicName)
            End Select

        End Sub
        Public Sub ReadProfile_Dimensions_faster(ByRef InfoX As Info_PropFrame)
            ' Routes on the CSiBridge frame section type code; VB takes the first Case that
            ' matches, so a code listed in two groups would go only to the earlier one. Every
            ' branch ends with ProfileString_DYNAMIC set on InfoX.
            Select Case InfoX.FramePropType_CBRID

                Case 13 ' Steel I/Wide Flange (SD), ProfileType_SteelI,
                    ' Code 13 is the section-designer type, which is read shape by shape.
                    Me.Read_ProfileDimensions_SD_FASTER(InfoX)

                Case 1, 2, 3, 4, 5, 6, 7, 11, 39, 40
                    ' The hot-rolled reader decodes only 1 to 7, 11, 39 and 40; any other code
                    ' sent there gets its own fallback.
                    Me.ReadProfile_STEEL_HOTROLLED_FASTER(InfoX)

                Case 17, 18, 19, 20, 21, 22, 42, 43, 44, 45
                    ' The cold-formed reader decodes only 17 and 20; codes 18, 19, 21, 22 and 42
                    ' to 45 end up with its "PL50*5" fallback.
                    Me.ReadProfile_STEEL_COLD_FASTER(InfoX)

                Case 16, 24, 25, 41
                    ' Only code 24 is decoded by the precast reader; 16, 25 and 41 receive its
                    ' "1000*500" fallback.
                    Me.ReadProfile_CONCRETE_PRECAST_FASTER(InfoX)

                Case 8, 9, 28, 35, 36, 37, 38
                    ' 38 is listed in this group, so it gets the fixed cast-in-place string built
                    ' in that reader.
                    Me.ReadProfile_CONCRETE_CASTINPLACE_faster(InfoX)

                Case 23, 26, 27, 29, 30, 31, 32
                    ' Only 23 and 26 are decoded by the built-up reader; the other codes here
                    ' receive "100*500".
                    Me.ReadProfile_STEEL_CONCRETE_BUILT_UP_faster(InfoX)

                Case 10, 12, 14, 46
                    ' Code 14 (non-prismatic) and code 12 (auto-select) reenter this dispatcher
                    ' for their member sections.
                    Me.ReadProfile_CASE_SPECIALS_faster(InfoX)

                Case Else '[SteelI]
                    ' Codes outside every group get the placeholder "PL200*50" without any API
                    ' call.
                    InfoX.ProfileString_DYNAMIC = "PL200*50"

            End Select

        End Sub
        Public Sub Read_ProfileDimensions_SD_FASTER(ByRef InfoX As Info_PropFrame)

            '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '[ DECLARE
            '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            Dim callresultlocal As Integer
            ' Starts empty so that a failed GetSDSection, or a section with no decodable shape,
            ' leaves ProfileString_DYNAMIC as an empty string.
            Dim DynamicName As String = String.Empty

            '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '[STEELWIDEFLANGESECTIONDESIGNER  multiple shapes...:
            '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX

            '[get general data of the shape:
            callresultlocal = Mycsimodel.PropFrame.GetSDSection(InfoX.Name, InfoX.Matprop, InfoX.SD_NUMBEROFSHAPES,
                                                           InfoX.SD_SHAPANAMES, InfoX.SD_MYTYPES, InfoX.SD_DESIGNTYPE,
                                                           InfoX.Color, InfoX.Notes, InfoX.GUID)

            ' Shapes are read only when GetSDSection returned 0; any other status skips the loop
            ' and stores the empty name.
            Select Case callresultlocal

                Case 0
                    '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                    '[READ A SHAPE:
                    '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                    For psI As Integer = 0 To InfoX.SD_NUMBEROFSHAPES - 1
                        '[SELECT SHAPE TYPE:
                        Select Case InfoX.SD_MYTYPES(psI)
                            ' Each pass overwrites ProfileString and DynamicName, so for a section
                            ' with several shapes the stored name comes from the last shape that
                            ' was read successfully.
                            Case 101 'Solid Rectangle
                                Dim CalcXBox As String = String.Empty
                                Dim CalcYBox As Double = 0
                                Dim CalcZBox As Double = 0
                                Dim CalcBAR_rebar As Boolean = False
                                Dim CalcSIZE_rebar As String = String.Empty
                                Dim CalcRotation As Double = 0
                                ' The rectangle's height and width land in InfoX.T3 and InfoX.T2
                                ' ByRef and are reused at once in the name below; the local Calc*
                                ' values are only receivers for the call.
                                callresultlocal = Mycsimodel.PropFrame.SDShape.GetSolidRect(InfoX.Name,
                                                                                       InfoX.SD_SHAPANAMES(psI),
                                                                                       InfoX.Matprop,
                                                                                       CalcXBox,
                                                                                       InfoX.Color, CalcYBox, CalcZBox, InfoX.T3, InfoX.T2,
                                                                                       CalcRotation, CalcBAR_rebar,
                                                                                       CalcSIZE_rebar)
                                Select Case callresultlocal

                                    Case 0
                                        ' Worked example: T3 = 600 and T2 = 300 give "600*300".
                                        InfoX.ProfileString = "" & InfoX.T3 & "*" & InfoX.T2
                                        DynamicName = InfoX.ProfileString

                                    Case Else

                                End Select
                            ' The diameter is read into InfoX.T3, so after this shape T3 holds the
                            ' circle diameter instead of a depth.
                            Case 102 'Solid Circle
                                Dim barssMatOverwrite As String = String.Empty
                                Dim barssSet As Boolean = False
                                Dim barssSize As String = String.Empty
                                Dim barssNumber1 As Integer = -1
                                Dim barssSpacing As Double = 0.0#
                                Dim segment9 As String = ""
                                callresultlocal = Mycsimodel.PropFrame.SDShape.GetSolidCircle(InfoX.Name, InfoX.SD_SHAPANAMES(psI),
                                             InfoX.Matprop, barssMatOverwrite,
                                             InfoX.Color,
                                             InfoX.SD_X, InfoX.SD_Y, InfoX.T3, barssSet, barssNumber1,
                                             InfoX.SD_ROTATION, barssSpacing, segment9, barssSize)

                                Select Case callresultlocal

                                    Case 0
                                        ' Worked example: T3 = 500 gives "D500".
                                        InfoX.ProfileString = "D" & InfoX.T3
                                        DynamicName = InfoX.ProfileString

                                    Case Else

                                End Select
                            ' Tee and angle share the CTEE_* fields, so whichever shape comes last
                            ' decides their values.
                            Case 61, 62, 63, 64, 65 'Tee, Angle, concrete shapes
                                Dim CalcBarMaterial As String = String.Empty
                                Dim shapeType As Integer = -1
                                shapeType = InfoX.SD_MYTYPES(psI)
                                Select Case shapeType

                                    Case 61                          'Tee
                                        callresultlocal = Mycsimodel.PropFrame.SDShape.GetTee(InfoX.Name,
                                                                                         InfoX.SD_SHAPANAMES(psI),
                                                                                         InfoX.Matprop,
                                                                                         CalcBarMaterial,
                                                                                         InfoX.Color,
                                                                                         InfoX.SD_X, InfoX.SD_Y,
                                                                                         InfoX.CTEE_H,
                                                                                         InfoX.CTEE_BF,
                                                                                         InfoX.CTEE_TF,
                                                                                         InfoX.CTEE_TWF,
                                                                                         InfoX.SD_ROTATION)

                                        Select Case callresultlocal

                                            Case 0
                                                ' The last two parts are always 0. Worked example: H
                                                ' 400, BF 200, TF 20, TWF 12 give
                                                ' "TC400-200-20-12-0-0".
                                                InfoX.ProfileString = "TC" & InfoX.CTEE_H & "-" & InfoX.CTEE_BF & "-" & InfoX.CTEE_TF & "-" & InfoX.CTEE_TWF & "-" & 0 & "-" & 0
                                                DynamicName = InfoX.ProfileString

                                            Case Else

                                        End Select

                                    Case 62    'Angled
                                        callresultlocal = Mycsimodel.PropFrame.SDShape.GetAngle(InfoX.Name,
                                                                                           InfoX.SD_SHAPANAMES(psI),
                                                                                           InfoX.Matprop,
                                                                                           CalcBarMaterial,
                                                                                           InfoX.Color, InfoX.SD_X,
                                                                                           InfoX.SD_Y,
                                                                                           InfoX.CTEE_H, InfoX.CTEE_BF,
                                                                                           InfoX.CTEE_TF,
                                                                                           InfoX.CTEE_TWF,
                                                                                           InfoX.SD_ROTATION)

                                        Select Case callresultlocal

                                            Case 0
                                                ' Uses '*' between the parts where the tee uses '-'.
                                                ' Worked example: "L100*100*10*10".
                                                InfoX.ProfileString = "L" & InfoX.CTEE_H & "*" & InfoX.CTEE_BF & "*" & InfoX.CTEE_TF & "*" & InfoX.CTEE_TWF
                                                DynamicName = InfoX.ProfileString

                                            Case Else

                                        End Select

                                    ' Types 63 to 65 set only ProfileString with fixed sizes, not
                                    ' DynamicName, so by themselves they leave the dynamic name
                                    ' empty.
                                    Case 63
                                        InfoX.ProfileString = "CONCRETE_BOX_100*100"

                                    Case 64
                                        InfoX.ProfileString = "CONCRETE_PIPE_100*100"

                                    Case 65
                                        InfoX.ProfileString = "CONCRETE_CROSS_100*100"

                                End Select
                            Case 301
                                '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                                '[[GET CATALOG NAME:
                                '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX

                            Case 302
                                '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                                '[[GET CATALOG NAME:
                                '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                            Case 303

                            Case 304
                            ' Shows a modal box for each unsupported shape, so a section with
                            ' several such shapes opens several boxes one after another.
                            Case Else
                                MessageBox.Show("SHAPE not implemented: " + InfoX.SD_MYTYPES(psI).ToString + " : " + InfoX.SD_SHAPANAMES(psI))
                        End Select

                    Next

                ' On a nonzero GetSDSection status nothing is read and DynamicName stays empty.
                Case Else

            End Select

            '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            '[RTURN Of the variable:
            '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
            InfoX.ProfileString_DYNAMIC = DynamicName

        End Sub

        Public Sub ReadProfile_CASE_SPECIALS_faster(ByRef InfoX As Info_PropFrame)
            ' Handles the section types whose name comes from other sections (auto-select and
            ' non-prismatic) or from fixed placeholders.
            Dim callresultlocal As Integer
            Dim ProfileString_Dyn As String = String.Empty


            Select Case InfoX.FramePropType_CBRID

                Case 12
                    '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                    '[1*: We just need StartProfile: GET AUTO SELECTLIST:
                    '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                    callresultlocal = Mycsimodel.PropFrame.GetAutoSelectSteel(InfoX.Name, InfoX.Auto_NumberItems, InfoX.Auto_SectNames,
                                                                           InfoX.Auto_StartSection, InfoX.Notes, InfoX.GUID)
                    '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                    '[2*: DEFINE STEEL I DIMENSIONS:
                    '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                    Select Case callresultlocal

                        Case 0
                            ' A fresh Info_PropFrame is used so that reading the start section
                            ' does not overwrite InfoX's own fields.
                            Dim StartInfo As New Info_PropFrame With {.Name = InfoX.Auto_StartSection}
                            ' The start section's own type code has to be read first, because the
                            ' hot-rolled reader chooses its branch from that code.
                            Mycsimodel.PropFrame.GetTypeOAPI(StartInfo.Name, StartInfo.FramePropType_CBRID)
                            ' The start section always goes to the hot-rolled reader; if its type
                            ' is not one that reader decodes, the result is "PL20*3".
                            Me.ReadProfile_STEEL_HOTROLLED_FASTER(StartInfo)
                            ProfileString_Dyn = StartInfo.ProfileString_DYNAMIC

                        Case Else

                    End Select


                Case 10
                    ' Types 10 and 46 get the fixed placeholder "10*10" with no API call.
                    ProfileString_Dyn = "10*10"

                Case 46
                    ProfileString_Dyn = "10*10"

                Case 14 '[Non-Prismatic Frame Section:
                    ' Get_Variable fills the non-prismatic lists on InfoX and reads a name for
                    ' each segment's start section.
                    Me.mycallresult_int = Get_Variable(InfoX)
                    ' The first segment's name stands for the whole section; an empty segment list
                    ' makes index 0 throw ArgumentOutOfRangeException.
                    ProfileString_Dyn = InfoX.NonPris_DynamicNames(0)

                    InfoX.ProfileString_DYNAMIC_lof = New List(Of String)
                    ' The assignment replaces the list created on the line before, so
                    ' ProfileString_DYNAMIC_lof and NonPris_DynamicNames end up as one shared
                    ' list.
                    InfoX.ProfileString_DYNAMIC_lof = InfoX.NonPris_DynamicNames
                Case Else
                    ProfileString_Dyn = "10*10"
            End Select

            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn

        End Sub

        Public Sub ReadProfile_STEEL_HOTROLLED_FASTER(ByRef infoName As Info_PropFrame)
            ' Type codes 5 and 11 are read directly through the API; 1 to 4, 6 and 7 through the
            ' PropFrames classes; 39 and 40 through the helpers further down.
            Dim callresultlocal As Integer
            Dim ProfileString_Dyn As String = String.Empty

            Select Case infoName.FramePropType_CBRID

                Case 5 '   [DOUBLE_ANGLES
                    callresultlocal = Mycsimodel.PropFrame.GetDblAngle(infoName.Name,
                    infoName.FileName, infoName.Matprop, infoName.T3, infoName.T2, infoName.TF, infoName.TW,
                    infoName.DistBack2Back, infoName.Color, infoName.Notes, infoName.GUID)
                    Select Case callresultlocal

                        Case 0
                            ' '+' binds tighter than '&', so TF + DistBack2Back is added as
                            ' numbers before the string is built. Worked example: T3 100, TF 10,
                            ' gap 8, TW 10, T2 100 give "T100-18-10-100".
                            ProfileString_Dyn = "" & "T" & infoName.T3 & "-" & infoName.TF + infoName.DistBack2Back & "-" &
                                                infoName.TW & "-" & infoName.T2

                        Case Else

                    End Select
                Case 11 '   [DOUBLE_CHANELS
                    callresultlocal = Mycsimodel.PropFrame.GetDblChannel(infoName.Name,
                     infoName.FileName, infoName.Matprop, infoName.T3, infoName.T2, infoName.TF, infoName.TW,
                    infoName.DistBack2Back, infoName.Color, infoName.Notes, infoName.GUID)

                    Select Case callresultlocal

                        Case 0
                            ' TW + DistBack2Back is formatted with two decimals in the current
                            ' culture, so the separator may be ',' instead of '.'. Worked example:
                            ' T3 200, TW 6, gap 10, TF 9, T2 75 give "WI200-16.00-9-75".
                            ProfileString_Dyn = "" & "WI" & infoName.T3 & "-" & String.Format("{0:0.00}",
infoName.TW + infoName.DistBack2Back) & "-" & infoName.TF & "-" & infoName.T2

                        Case Else

                    End Select
                Case 1
                    Dim prop As PropFrames.CPropFrame_Steel_I = New CPropFrame_Steel_I With {
                        .ProfileName = infoName.Name
                    }
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ' The PropFrames class reads the section from the model itself; the status
                    ' lands in callresultlocal and is not checked before the name is taken.
                    ProfileString_Dyn = prop.GetDynamicName(False)

                Case 2 ' STEEL CHANNEL
                    Dim prop As PropFrames.CPropFrame_SteelChannel_C = New CPropFrame_SteelChannel_C With {
                        .ProfileName = infoName.Name
                    }
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 3 ' STEEL TEE
                    Dim prop As PropFrames.CPropFrame_SteelTEE_T = New CPropFrame_SteelTEE_T With {
                        .ProfileName = infoName.Name
                    }
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 4
                    Dim prop As New CPropFrame_SteelAngle_L With {
                        .ProfileName = infoName.Name
                    }
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 6
                    Dim prop = New CPropFrame_SteelBox_P With {
                        .ProfileName = infoName.Name
                    }
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 7 ' pipe:
                    Dim prop = New CPropFrame_SteelPipe_CHS With {
                        .ProfileName = infoName.Name
                    }
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()
                Case 39 ' PLATE:
                    'mismas propiedades geometricas que la llamada de abajo:
                    Me.mycallresult_int = Get_SteelPlate(infoName)
                    ' Chosen by its two arguments, this overload ignores the empty string passed
                    ' first. Worked example: T3 300, T2 20 give "PLATE300*20".
                    ProfileString_Dyn = Get_SteelPlate("", infoName)

                Case 40 'Rods
                    ' GetRod fills T3 ByRef, and Get_SteelRod on the next line takes that T3, so
                    ' the two calls must stay in this order.
                    Mycsimodel.PropFrame.GetRod(infoName.Name, infoName.FileName, infoName.Matprop, infoName.T3, infoName.Color, infoName.Notes, infoName.GUID)
                    Me.mycallresult_int = Get_SteelRod(ProfileString_Dyn, infoName.T3)

                Case Else '[SteelI]
                    ' Used for any code not decoded above, including codes routed here from the
                    ' auto-select start section.
                    ProfileString_Dyn = "PL20*3"
            End Select
            infoName.ProfileString_DYNAMIC = ProfileString_Dyn

        End Sub

        Public Sub ReadProfile_STEEL_COLD_FASTER(ByRef InfoX As Info_PropFrame)
            ' Decodes cold-formed C and L sections; every other code sent here gets the
            ' placeholder "PL50*5".
            Dim callresultlocal As Integer = -1
            Dim ProfileString_Dyn As String = String.Empty

            Select Case InfoX.FramePropType_CBRID

                Case 17 'COLD C
                    ' Same two-step pattern as the plate: the Integer overload reads the section,
                    ' then the String overload formats the fields that were read.
                    Me.mycallresult_int = Get_Cold_C(InfoX)
                    ProfileString_Dyn = Get_Cold_C("", InfoX)

                Case 20 'Cold L
                    callresultlocal = Mycsimodel.PropFrame.GetColdL(InfoX.Name, InfoX.FileName,
                    InfoX.Matprop, InfoX.T3, InfoX.Thickness, InfoX.Radius,
                    InfoX.LipDepth, InfoX.Color, InfoX.Notes, InfoX.GUID)

                    Select Case callresultlocal

                        Case 0
                            ' T3 is written twice because this name uses the same leg for both
                            ' sides. Worked example: T3 75 and thickness 3 give "L75*75*3".
                            ProfileString_Dyn = "" & "L" & InfoX.T3 & "*" & InfoX.T3 & "*" & InfoX.Thickness

                        Case Else

                    End Select

                Case Else '[SteelI]
                    ProfileString_Dyn = "PL50*5"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn

        End Sub

        Public Sub ReadProfile_CONCRETE_PRECAST_FASTER(ByRef InfoX As Info_PropFrame)
            Dim callresultlocal As Integer = -1
            Dim ProfileString_Dyn As String
            Select Case InfoX.FramePropType_CBRID

                Case 24 'Precast I

                    Dim precastX As New cPropFrame_PRECAST_I With {.ProfileName = InfoX.Name}
                    precastX.Get_PropFrame(Mycsimodel)
                    ProfileString_Dyn = precastX.GetDynamicName()
                Case Else '[SteelI]
                    ' Any other precast code, including 16, 25 and 41 from the dispatcher, gets
                    ' the fixed "1000*500".
                    ProfileString_Dyn = "1000*500"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn

        End Sub

        Public Sub ReadProfile_STEEL_CONCRETE_BUILT_UP_faster(ByRef InfoX As Info_PropFrame)
            Dim callresultlocal As Integer
            Dim ProfileString_Dyn As String
            Select Case InfoX.FramePropType_CBRID

                Case 23 ' COVERPLATE I
                    Dim prop = New cPropFrame_I_COVERPLATE_I With {.ProfileName = InfoX.Name}
                    prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()
                Case 26 ' hibrid I
                    ' Top and bottom flange widths and thicknesses come back separately, so the
                    ' name carries both flanges.
                    callresultlocal = Mycsimodel.PropFrame.GetHybridISection(InfoX.Name,
                    InfoX.BUCI_mattop, InfoX.Matprop, InfoX.BUCI_matbott, InfoX.T3, InfoX.T2, InfoX.TF, InfoX.TW,
                    InfoX.T2B, InfoX.TfB, InfoX.Color, InfoX.Notes, InfoX.GUID)
                    ' Built whether or not GetHybridISection succeeded. Worked example: T3 1200,
                    ' TW 12, TF 25, T2 400, TfB 30, T2B 500 give "WI1200-12-25*400-30*500".
                    ProfileString_Dyn = "" & "WI" & InfoX.T3 & "-" & InfoX.TW & "-" &
                                        InfoX.TF & "*" & InfoX.T2 & "-" & InfoX.TfB & "*" & InfoX.T2B


                Case Else '[SteelI]
                    ' Codes 27 and 29 to 32 from the dispatcher fall through to "100*500".
                    ProfileString_Dyn = "100*500"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn

        End Sub

        Public Sub ReadProfile_CONCRETE_CASTINPLACE_faster(ByRef InfoX As Info_PropFrame)
            ' Each decoded concrete code creates its PropFrames reader, loads the section from the
            ' model, and takes the name from GetDynamicName.
            Dim callresultlocal As Integer = -1
            Dim ProfileString_Dyn As String
            Select Case InfoX.FramePropType_CBRID

                Case 8
                    Dim prop = New CPropFrame_ConcreteRectangle_PL With {.ProfileName = InfoX.Name}
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 9
                    Dim prop = New CPropFrame_ConcreteCircle_D With {.ProfileName = InfoX.Name}
                    callresultlocal = prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 28
                    Dim prop = New CPropFrame_Concrete_RCL With {.ProfileName = InfoX.Name}
                    prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 35
                    Dim prop = New CPropFrame_Concrete_TEE With {.ProfileName = InfoX.Name}
                    prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 36
                    Dim prop = New CPropFrame_ConcreteBox_P With {.ProfileName = InfoX.Name}
                    prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 37
                    Dim prop = New CPropFrame_ConcretePipe_PD With {.ProfileName = InfoX.Name}
                    prop.Get_PropFrame(Me.Mycsimodel)
                    ProfileString_Dyn = prop.GetDynamicName()

                Case 38
                    ' Code 38 gets this fixed string whatever the section's real dimensions are.
                    ProfileString_Dyn = "" & "RCDX300" & "*" & 600 & "-" & 500 & "*" & 150 & "*" & 200

                Case Else '[SteelI]
                    ' Cast-in-place codes without their own branch get "600*250".
                    ProfileString_Dyn = "600*250"
            End Select
            InfoX.ProfileString_DYNAMIC = ProfileString_Dyn

        End Sub

        '[AUXILIAR FUNCIONS
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX


        Private Function Get_SteelPlate(ByRef InfoX As Info_PropFrame) As Integer


            ' Returns the GetRectangle status; height and width land in InfoX.T3 and InfoX.T2 for
            ' the String overload to format.
            Return Mycsimodel.PropFrame.GetRectangle(InfoX.Name, InfoX.FileName, InfoX.Matprop, InfoX.T3, InfoX.T2,
                                                     InfoX.Color, InfoX.Notes, InfoX.GUID)

        End Function

        Private Function Get_SteelPlate(ByRef ProfileString_Dyn As String, ByRef sinfo As Info_PropFrame) As String
            ' Only T3 and T2 are used; the first parameter exists only to tell this overload apart
            ' from the Integer one.
            Return "" & "PLATE" & sinfo.T3 _
                     & "*" & sinfo.T2
        End Function


        Private Function Get_Cold_C(ByRef sinfo As Info_PropFrame) As Integer
            ' Reads the cold C depth, width, thickness, radius and lip into sinfo ByRef and
            ' returns the API status.
            Return Mycsimodel.PropFrame.GetColdC(sinfo.Name, sinfo.FileName,
                                                 sinfo.Matprop, sinfo.T3, sinfo.T2, sinfo.Thickness,
                                                 sinfo.Radius,
                                                 sinfo.LipDepth, sinfo.Color, sinfo.Notes, sinfo.GUID)
        End Function

        Private Function Get_Cold_C(ByRef ProfileString_Dyn As String, sinfo As Info_PropFrame) As String
            ' Worked example: T3 150, thickness 2, lip 15, T2 50 give "CC150-2-15-50"; the radius
            ' is not part of the name.
            Return "" & "CC" & sinfo.T3 _
                     & "-" & sinfo.Thickness _
                     & "-" & sinfo.LipDepth _
                     & "-" & sinfo.T2
        End Function


        Private Function Get_Variable(ByRef sinfo As Info_PropFrame) As Integer

            ' Fills the segment count, the start and end section names, the lengths and the
            ' variation types on sinfo; the status stays in CallResult and is returned at the end.
            CallResult = Mycsimodel.PropFrame.GetNonPrismatic(sinfo.Name, sinfo.NonPris_NumberItems,
                                                              sinfo.NonPris_StartSEC, sinfo.NonPris_EndSEC,
                                                              sinfo.NonPris_MyLength,
                                                              sinfo.NonPris_MyTypee, sinfo.NonPris_EI33,
                                                              sinfo.NonPris_EI22, sinfo.Color, sinfo.Notes,
                                                              sinfo.GUID)
            '[ create the property:
            Dim list1 As New List(Of Info_PropFrame)
            Dim ListProfileStringDy As New List(Of String)
            Dim Listftypes As New List(Of CSiBridge1.eFramePropType)
            ' Only the start section of each segment is read; the end section names are kept on
            ' sinfo but not turned into profile names.
            For Each s As String In sinfo.NonPris_StartSEC
                Dim ZI As New Info_PropFrame
                ' Each segment gets its own Info_PropFrame so that reading one member section
                ' cannot overwrite another or sinfo itself.
                ZI.Name = s


                ' The type code must be set before the dispatcher runs, because the dispatcher
                ' branches on it.
                Mycsimodel.PropFrame.GetTypeOAPI(ZI.Name, ZI.FramePropType_CBRID)
                Mycsimodel.PropFrame.GetMaterial(ZI.Name, ZI.Matprop)

                ' Reenters the main dispatcher, so a segment can be any section type the
                ' dispatcher knows, with that type's fallback if it is not decoded.
                ReadProfile_Dimensions_faster(ZI)
                ListProfileStringDy.Add(ZI.ProfileString_DYNAMIC)
                Listftypes.Add(ZI.FramePropType_CBRID)
                list1.Add(ZI)


            Next

            ' The three lists are parallel and follow the order of NonPris_StartSEC: index 0 is
            ' the first segment's start section.
            sinfo.NonPris_LOF = list1
            sinfo.NonPris_DynamicNames = ListProfileStringDy
            sinfo.NonPris_FrameTypes = Listftypes
            ' Returns CallResult, which after the loop still holds the GetNonPrismatic status
            ' unless a nested non-prismatic segment wrote to it.
            Return Me.CallResult

        End Function

        Private Function Get_Variable(ByRef ProfileString_Dyn As String, sinfo As Info_PropFrame) As String

            ' Always returns the fixed text "750*50", whatever section is passed.
            Return "" & 750 _
                     & "*" & 50
        End Function


        Private Function Get_VariableFaster(ByRef sinfo As Info_PropFrame) As String
            Dim i2 As New Info_PropFrame
            i2.Name = sinfo.NonPris_StartSEC(0)
            ' Also returns "750*50" whatever the section; the lookup of the first start section
            ' above throws on an empty segment list.
            Return "" & 750 _
                     & "*" & 50
        End Function

        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[ INFORMATION FROM NODES!
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        Private Sub ReadInformation_PointsObjects()
            ' A new dictionary replaces the old one, so points removed from the model do not
            ' linger between reads.
            Me.Dic_model_Points = New SortedDictionary(Of String, Info_Point)

            ' Any exception ends the loop quietly, and the dictionary keeps only the points added
            ' before the failure.
            Try

                Dim InfoX As Info_DB_PointObjects = New Info_DB_PointObjects()
                Me.CallResult = Me.Mycsimodel.PointObj.GetNameList(InfoX.NumberNames, InfoX.MyName)
                Dim data = New List(Of Info_Point)()

                For Each p As String In InfoX.MyName
                    Dim i As Info_Point = New Info_Point With {
                        .Name = p
                    }
                    ' X, Y and Z are filled ByRef in the global Cartesian system; a nonzero status
                    ' is not checked, and the point is added with whatever values came back.
                    Me.CallResult = Mycsimodel.PointObj.GetCoordCartesian(i.Name, i.X, i.Y, i.Z)
                    data.Add(i)

                    ' Dictionary.Add throws on a repeated name, which the Catch below swallows and
                    ' which stops the loop.
                    Me.Dic_model_Points.Add(p, i)
                Next
            Catch ex As Exception
            End Try
        End Sub
        '[MODEL READING:
        Public Sub FILL_DataBase_Info_FrameObjects()
            Try
                ' Created inside the Try so that a failure in any later step still leaves a valid,
                ' possibly partial, dictionary.
                Me.Dic_model_Frames = New SortedDictionary(Of String, Info_FrameObject)
                Dim DATABASE1 As Info_DB_FrameObjects = New Info_DB_FrameObjects()

                Me.CallResult = Me.Mycsimodel.FrameObj.GetNameList(DATABASE1.NumberNames, DATABASE1.MyName)

                ' Default label "B"; each frame's label is set again from its orientation below.
                Dim i1_string As String = "B"
                ' Every frame gets the story "NA"; no story is read from the model.
                Dim i_Story As String = "NA"

                ' Declared outside the loop and passed ByRef, so each frame's orientation call
                ' writes into the same variable.
                Dim idesign As eBIM_FrameDesignOrientation = eBIM_FrameDesignOrientation.Beam

                For i As Integer = 0 To DATABASE1.NumberNames - 1
                    '    [these threee are dummy, but important:

                    Dim framecol As New Info_FrameObject With {
            .Name = DATABASE1.MyName(i)
        }
                    Dim frameInfoX As New Info_FrameObject With {
            .Name = DATABASE1.MyName(i),
            .RigidityEndLengthOffset = New Info_FrameRigidity With {
                .Name = DATABASE1.MyName(i)
            }
        }
                    Me.CallResult = Mycsimodel.FrameObj.GetGUID(frameInfoX.Name, frameInfoX.GUID)
                    ' The orientation maps to a one-letter label: Beam B, Brace D, Column C, Other
                    ' and Null L. Worked example: a Column frame gets "C".
                    GetDesignOrientation(frameInfoX.Name, idesign)
                    Select Case idesign
                        Case eBIM_FrameDesignOrientation.Beam
                            i1_string = "B"
                        Case eBIM_FrameDesignOrientation.Brace
                            i1_string = "D"
                        Case eBIM_FrameDesignOrientation.Column
                            i1_string = "C"
                        Case eBIM_FrameDesignOrientation.Other
                            i1_string = "L"
                        Case eBIM_FrameDesignOrientation.Null
                            i1_string = "L"
                    End Select

                    ' Reads the section property name and the auto-select section name into the
                    ' frame object.
                    Me.CallResult = Mycsimodel.FrameObj.GetSection(frameInfoX.Name, frameInfoX.PropFrame, frameInfoX.Sauto)
                    ' The end point names come back ByRef in P1_name and P2_name; the Points array
                    ' is built from the frame object right after.
                    Me.CallResult =
                        Me.Mycsimodel.FrameObj.GetPoints(frameInfoX.Name, frameInfoX.P1_name, frameInfoX.P2_name)
                    frameInfoX.Label = i1_string
                    frameInfoX.Story = i_Story
                    frameInfoX.Points =
                        {frameInfoX.P1_, frameInfoX.P2_}
                    Dim frameRigidityX As New Info_FrameRigidity With {
                        .Name = frameInfoX.Name
                    }
                    ' The offset object built here replaces the one created with frameInfoX, so
                    ' only these values are kept.
                    Me.CallResult =
                        Me.Mycsimodel.FrameObj.GetEndLengthOffset(frameRigidityX.Name, frameRigidityX.AutoOffset,
                                                                  frameRigidityX.L1, frameRigidityX.L2, frameRigidityX.Rz)

                    frameInfoX.RigidityEndLengthOffset = frameRigidityX
                    Dim frameAnglesX As New Info_FrameLocalAxes With {
                        .Name = frameInfoX.Name
                    }
                    ' The local axis angle and the advanced flag are read into a new
                    ' Info_FrameLocalAxes attached to the frame.
                    Me.CallResult =
                        Me.Mycsimodel.FrameObj.GetLocalAxes(frameAnglesX.Name, frameAnglesX.Angle, frameAnglesX.Advanced)
                    frameInfoX.LocalAxes = frameAnglesX
                    Dim iNSERTIONpOINT As New Info_FrameInsertionPoint With {
                        .Name = frameInfoX.Name
                    }
                    ' Reads the cardinal point, mirror flag, stiffness transform, both end offsets
                    ' and their coordinate system into one insertion point object.
                    Me.CallResult =
                        Me.Mycsimodel.FrameObj.GetInsertionPoint(iNSERTIONpOINT.Name, iNSERTIONpOINT.CardPointDBL,
                                                                 iNSERTIONpOINT.Mirror2, iNSERTIONpOINT.StiffTransform,
                                                                 iNSERTIONpOINT.Off_1, iNSERTIONpOINT.Off_2,
                                                                 iNSERTIONpOINT.CSys)
                    frameInfoX.InsertionPoint = iNSERTIONpOINT


                    ' Keyed by frame name; an exception anywhere in the loop leaves the frames
                    ' added so far and drops the rest without a message.
                    Me.Dic_model_Frames.Add(frameInfoX.Name, frameInfoX)
                Next
            Catch ex As Exception

            End Try

        End Sub

        Public Sub Read_AreaObjects(ByVal csimodel As CSiBridge1.cSapModel,
                                     ByRef SORD_IAREA As SortedDictionary(Of String, Info_AreaObject))

            ' Works on the csimodel passed in, not on Mycsimodel, and fills the caller's
            ' dictionary through the ByRef argument.
            FILL_DataBase_Info_AreaObjects(csimodel, SORD_IAREA)

        End Sub
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[COUNT ELEMENTS:

        Private Function Count_A_GridSystem() As Integer
            ' Counts coordinate systems through the API; the value becomes NBase_Grids in
            ' Count_elements.
            Return Me.Mycsimodel.CoordSys.Count()
        End Function

        Private Function Count_B_Story() As Integer
            Dim q1 As New NameListCounter()
            mycallresult_int = 1
            If mycallresult_int.Equals(0) Then
                Return q1.NumberOfElements
            Else
                Return -1
            End If
        End Function

        Private Function Count_C_Materials() As Integer
            ' Returns the material count straight from the API, stored as NBase_Materials.
            Return Mycsimodel.PropMaterial.Count()
        End Function

        Private Function Count_E_Frames() As Integer
            Return Mycsimodel.FrameObj.Count()
        End Function

        Private Function Count_F_Areas() As Integer
            Return Mycsimodel.AreaObj.Count()
        End Function

        Private Sub Count_E_Frames_ByType()
            Dim infoX As Info_DB_AreaObjects = New Info_DB_AreaObjects()
            ' Reads every frame name; the names and count drive both loops below.
            Me.mycallresult_int = Mycsimodel.FrameObj.GetNameList(infoX.NumberNames, infoX.MyName)

            Dim MyLabel As List(Of String) = New List(Of String)()
            Dim mystory As List(Of String) = New List(Of String)()
            For i As Integer = 0 To infoX.NumberNames - 1
                Dim myname = infoX.MyName(i)
                Dim myl = "B"
                Dim mys = "NA"
                ' Reset to Beam for each frame before GetDesignOrientation writes the frame's own
                ' value.
                Dim idesign As eBIM_FrameDesignOrientation = eBIM_FrameDesignOrientation.Beam
                ' The same orientation-to-letter mapping as FILL_DataBase_Info_FrameObjects, so
                ' both produce matching labels.
                GetDesignOrientation(myname, idesign)
                Select Case idesign

                    Case eBIM_FrameDesignOrientation.Beam
                        myl = "B"

                    Case eBIM_FrameDesignOrientation.Brace
                        myl = "D"

                    Case eBIM_FrameDesignOrientation.Column
                        myl = "C"

                    Case eBIM_FrameDesignOrientation.Other
                        myl = "L"

                    Case eBIM_FrameDesignOrientation.Null
                        myl = "L"
                End Select

                MyLabel.Add(myl)
                mystory.Add(mys)
                Dim v1 = String.Format("2_{0}", myname)
                Dim v2 = String.Format("2_{0}_{1}", myl, myname)
                ' Worked example: frame "12" oriented as Column adds key "2_12" with value
                ' "2_C_12"; a second run on the same object throws on the repeated key.
                Me.KeyCODES_LABEL.Add(v1, v2)

            Next


            Dim MyNamesL As New List(Of String)
            infoX.MyLabel = MyLabel.ToArray
            infoX.MyStory = mystory.ToArray
            For i As Integer = 0 To infoX.NumberNames - 1
                ' Each entry is "<label>_<name>", so the first two characters always hold the
                ' label and the underscore. Worked example: "C_12".
                MyNamesL.Add(String.Format("{0}_{1}", infoX.MyLabel(i), infoX.MyName(i)))
            Next
            ' The three queries pick the B, C and D prefixes; frames labelled L are not counted in
            ' any of the three totals.
            Dim prop11 = From ss
                         In MyNamesL
                         Where ss.Substring(0, 2) = "B_"
            Dim prop12 = From ss
                         In MyNamesL
                         Where ss.Substring(0, 2) = "C_"
            Dim prop13 = From ss
                         In MyNamesL
                         Where ss.Substring(0, 2) = "D_"
            Dim s2 As New List(Of String)
            Dim s3 As New List(Of String)
            Dim s4 As New List(Of String)
            For Each i1 In prop11
                s2.Add(i1)
            Next
            Dim s6 As New List(Of String)
            For Each i5 In s2
                s6.Add(i5.Substring(2))

            Next

            For Each i3 In prop12
                s3.Add(i3)
            Next

            Dim s7 As New List(Of String)
            For Each ss8 In s3
                s7.Add(ss8.Substring(2))

            Next


            For Each i4 In prop13
                s4.Add(i4)
            Next

            Dim s9 As New List(Of String)
            For Each ss11 In s4
                s9.Add(ss11.Substring(2))
            Next
            ' Worked example: labels B, B, C, L give 2 beams, 1 column and 0 braces.
            Me.NBase_Frames_Beams = s6.Count
            Me.NBase_Frames_Cols = s7.Count
            Me.NBase_Frames_Braces = s9.Count

        End Sub

        Private Sub Count_E_Shells_ByType()
            Dim infoX As Info_DB_AreaObjects = New Info_DB_AreaObjects()


            ' Reads every area name; the count bounds both loops below.
            Me.mycallresult_int = Mycsimodel.AreaObj.GetNameList(infoX.NumberNames, infoX.MyName)

            Dim MyNamesL As List(Of String) = New List(Of String)()

            ' Loads the points first because the area overload of GetDesignOrientation looks up
            ' corner heights in Dic_model_Points.
            Me.ReadInformation_PointsObjects()
            For i As Integer = 0 To infoX.NumberNames - 1
                Dim myname = infoX.MyName(i)
                ' Defaults to "F", and the Select has no Other branch, so areas classified as
                ' Other are counted as slabs.
                Dim myl = "F"
                ' Starts as Null; the orientation call overwrites it for each area.
                Dim idesign As eBIM_AreaDesignOrientation = eBIM_AreaDesignOrientation.Null
                GetDesignOrientation(myname, idesign)
                Select Case idesign

                    Case eBIM_AreaDesignOrientation.Floor
                        myl = "F"

                    Case eBIM_AreaDesignOrientation.Wall
                        myl = "W"

                    Case eBIM_AreaDesignOrientation.Null
                        ' Null comes from openings, so "A" entries are counted as openings.
                        myl = "A"


                End Select


                Dim v1 = String.Format("5_{0}", myname)
                Dim v2 = String.Format("5_{0}_{1}", myl, myname)
                ' Worked example: wall area "7" adds key "5_7" with value "5_W_7".
                Me.KeyCODES_LABEL.Add(v1, v2)

            Next


            For i As Integer = 0 To infoX.NumberNames - 1
                ' Reads the value back and drops the "5_" prefix, so "5_W_7" becomes "W_7" for the
                ' prefix tests.
                MyNamesL.Add(Me.KeyCODES_LABEL(String.Format("5_{0}", infoX.MyName(i))).Substring(2))
            Next

            ' Selects entries by their two-character prefix: "F_" for slabs, "W_" for walls, "A_"
            ' for openings.
            Dim prop11 = From ss
                         In MyNamesL
                         Where ss.Substring(0, 2) = "F_"

            Dim prop12 = From ss
                         In MyNamesL
                         Where ss.Substring(0, 2) = "W_"

            Dim prop13 = From ss
                         In MyNamesL
                         Where ss.Substring(0, 2) = "A_"


            Dim s2 As New List(Of String)
            Dim s3 As New List(Of String)
            Dim s4 As New List(Of String)
            For Each i1 In prop11
                s2.Add(i1)
            Next
            Dim s6 As New List(Of String)
            For Each i5 In s2
                s6.Add(i5.Substring(2))

            Next

            For Each i3 In prop12
                s3.Add(i3)
            Next

            Dim s7 As New List(Of String)
            For Each ss8 In s3
                s7.Add(ss8.Substring(2))

            Next


            For Each i4 In prop13
                s4.Add(i4)
            Next

            Dim s9 As New List(Of String)
            For Each ss11 In s4
                s9.Add(ss11.Substring(2))

            Next
            ' Worked example: areas labelled F, W, W, A give 1 slab, 2 walls and 1 opening.
            Me.NBase_Shells_Slabs = s6.Count
            Me.NBase_Shells_Walls = s7.Count
            Me.NBase_Shells_Openings = s9.Count

        End Sub

        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
        '[ GETTING GRIDS INFORMATION:
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX

        Public Function GetInfoGrid_GridSysCartesian(ByVal Name As String) As sInfo_GridAdvanced
            ' The name is set first because it is the key passed to GetCoordSys_2.
            Dim cinfo As New sInfo_GridAdvanced
            cinfo.Name = Name
            ' Fills the origin, rotations, line counts, IDs, ordinates, line types, visibility,
            ' bubble locations and colours ByRef. The object is returned even if the status is not
            ' 0, so unread fields keep their defaults.
            Me.CallResult = Me.Mycsimodel.CoordSys.GetCoordSys_2(cinfo.Name, cinfo.Xo, cinfo.Yo, cinfo.Zo, cinfo.RZ,
                                                                 cinfo.ry, cinfo.rx, cinfo.NumXLines, cinfo.NumYLines,
                                                                 cinfo.NumZLines, cinfo.GridLineIDX, cinfo.GridLineIDY,
                                                                 cinfo.GridLineIDZ, cinfo.OrdinateX, cinfo.OrdinateY,
                                                                 cinfo.OrdinateZ, cinfo.LineTypeX, cinfo.LineTypeY,
                                                                 cinfo.LineTypeZ, cinfo.VisibleX, cinfo.VisibleY,
                                                                 cinfo.VisibleZ, cinfo.BubbleLocX, cinfo.BubbleLocY,
                                                                 cinfo.BubbleLocZ, cinfo.ColorX, cinfo.ColorY,
                                                                 cinfo.ColorZ)
            Return cinfo
        End Function
        '[XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX

        Public Function GetGridSysCylindrical(ByVal Name As String) As Info_GridRadial
            ' Same pattern as the Cartesian reader, with radial (R) and angular (T) lines in place
            ' of X and Y.
            Dim cinfo As New Info_GridRadial
            cinfo.Name = Name
            Me.CallResult = Me.Mycsimodel.CoordSys.GetCoordSysCylindrical(cinfo.Name, cinfo.Xo, cinfo.Yo, cinfo.Zo,
                                                                          cinfo.RZ,
                                                                          cinfo.Ry, cinfo.Rx, cinfo.NumRLines,
                                                                          cinfo.NumTLines, cinfo.NumZLines,
                                                                          cinfo.GridLineIDR,
                                                                          cinfo.GridLineIDT, cinfo.GridLineIDZ,
                                                                          cinfo.OrdinateR, cinfo.OrdinateT,
                                                                          cinfo.OrdinateZ,
                                                                          cinfo.LineTypeR, cinfo.LineTypeT,
                                                                          cinfo.LineTypeZ, cinfo.VisibleR,
                                                                          cinfo.VisibleT, cinfo.VisibleZ,
                                                                          cinfo.BubbleLocR,
                                                                          cinfo.BubbleLocT, cinfo.BubbleLocZ,
                                                                          cinfo.ColorR, cinfo.ColorT, cinfo.ColorZ)
            Return cinfo
        End Function
        '[xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx
        '[xx GET Info Grid XX
        '[xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx
        Public Function GetInfoGrid(ByVal GridName As String) As sInfo_GridAdvanced
            ' The name is set before the type query so that the returned object is named even if
            ' reading fails.
            Dim cowX As New sInfo_GridAdvanced
            cowX.Name = GridName

            Try
                '[chek the type:
                Me.CallResult = Mycsimodel.CoordSys.GetCoordSysType(GridName, cowX.GridSysType)
                ' Branches on the type just read: Cartesian systems go to the Cartesian reader,
                ' every other type to the cylindrical one.
                If (cowX.IsCartesian) Then
                    ' cowX is replaced by the object the Cartesian reader builds; the origin is
                    ' then copied back from the rectangular conversion.
                    cowX = GetInfoGrid_GridSysCartesian(GridName) 'picks the last ones
                    cowX.IGridRect = cowX.ToInfoGridRectangularSAP
                    cowX.Xo = cowX.IGridRect.Xo
                    cowX.Yo = cowX.IGridRect.Yo
                    cowX.Zo = cowX.IGridRect.Zo
                Else
                    ' The cylindrical data stays in IGridRad, and only the origin X, Y and
                    ' rotation RZ are copied to the top level.
                    cowX.IGridRad = GetGridSysCylindrical(GridName)
                    cowX.Xo = cowX.IGridRad.Xo
                    cowX.Yo = cowX.IGridRad.Yo
                    cowX.RZ = cowX.IGridRad.RZ

                End If
            Catch ex As Exception
                ' Any error shows a message box and is not rethrown, so callers always get an
                ' object, possibly only partly filled.
                MessageBox.Show(ex.Message)
            End Try
            Return cowX
        End Function

        ''' <summary>
        ''' The members have fixed values 0, 1 and 2, so they can be stored or compared as plain
        ''' integers.
        ''' </summary>
        Public Enum propcpounts As Integer
            PropMat = 0
            PropFrame = 1
            PropArea = 2
        End Enum
    End Class
End Namespace
