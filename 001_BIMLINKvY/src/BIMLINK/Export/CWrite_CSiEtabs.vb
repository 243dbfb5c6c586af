' Builds a structural model inside an ETABSv1 cSapModel from data collected elsewhere: frames,
' floor and wall areas, materials, frame sections, grid systems and stories. One model object is
' given to the constructor, and every method draws or defines objects through it. Progress is
' shown on WinForms labels and progress bars. Geometry is sent in kgf, mm and °C, while the
' material creators switch the units to kgf, m and °C. Grid systems are built by editing the API's
' database tables as delimited text: the system is created, its general and grid-line tables are
' rewritten, and the edits are then applied. API status codes are kept in mycallresult_int or
' CallResult, and exceptions are shown in a message box instead of being rethrown.
Imports System.Collections.Generic
Imports ETABSv1
Imports System.Windows.Forms
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK.Export


Namespace BIMLINK.Export


    ''' <summary>
    ''' One instance stays bound to a single cSapModel for its whole life. The label given to the
    ''' constructor is reused by the material, section, grid and story methods to show which stage
    ''' is running.
    ''' </summary>
    Public NotInheritable Class CWrite_CSiEtabs : Inherits BIMLINKvY.BMLINK.CBimLink
        ''' <summary>
        ''' Clase Encargada de crear Modelo en CSi
        ''' </summary>
        ''' <remarks>
        ''' </remarks>

        '''######################################################################
        '''######################################################################
        '''####### VARIABLE de Pertencia ############
        ''' 
        Public ReadOnly Property m_Mycsimodel() As ETABSv1.cSapModel
        '''######################################################################
        '''######################################################################
        '''------------------------------------------------------------------
        ''' CONSTRUCTOR -----------------------------------
        ''' 
        Sub New(linkedVar As ETABSv1.cSapModel, label1 As Label)
            m_Mycsimodel = linkedVar ' guardar información dentro de variable interna
            '
            LabelInfoWork = label1
            ' Units are set at construction, so coordinates, thicknesses and offsets from later
            ' calls are read as millimetres and kgf until some method changes the units.
            m_Mycsimodel.SetPresentUnits_2(ETABSv1.eForce.kgf, ETABSv1.eLength.mm, ETABSv1.eTemperature.C)
        End Sub
        ''' <summary>
        ''' Read-only alias of m_Mycsimodel, used by the section, grid and story methods.
        ''' </summary>
        Public ReadOnly Property Model As ETABSv1.cSapModel
            Get
                Return m_Mycsimodel
            End Get
        End Property
        ''' -------------------------------------------------------------------------------------------------------------------------
        ''' -------------------------------------------------------------------------------------------------------------------------

        Public Function RefreshView() As Integer
            ' Returns the API status of the redraw. The drawing methods call this once after their
            ' loop, so the view is redrawn once per batch rather than once per object.
            Return m_Mycsimodel.View.RefreshView()
        End Function

        ''' <summary>
        ''' Adds one frame per entry and looks up both end coordinates by point name in sord. It
        ''' then sets the frame's local-axis angle and its insertion point: cardinal point, mirror
        ''' flag, stiffness transform and the two offsets. A frame whose add fails is skipped
        ''' silently and not counted. The result is the status of the last API call, not a summary.
        ''' If the final frame fails to add, its non-zero code is returned even when all the others
        ''' succeeded. Any exception returns -1.
        ''' </summary>
        Public Function Draw_Frames_InCSiModelSpace(ByVal ListOf_infoFrame As List(Of Info_FrameObject),
                                                    ByVal sord As SortedDictionary(Of String, BIMLINK.InfoSTRU.Info_Point),
                                                    ByVal myProgessBar As ProgressBar,
                                                    ByVal myLabelCounter As Label) As Integer
            Try
                Dim count As Integer
                Dim number_of_frames As Integer
                ' Units are reset here because the steel, rebar and no-design material creators
                ' leave the model in metres. The coordinates below must be read as millimetres.
                m_Mycsimodel.SetPresentUnits_2(ETABSv1.eForce.kgf, ETABSv1.eLength.mm, ETABSv1.eTemperature.C)
                number_of_frames = ListOf_infoFrame.Count
                count = 0
                ' Maximum is the full list size, but Value advances only on successful adds. With
                ' failures the bar stops short; for example, 10 frames with 2 failures end at
                ' 8/10.
                myProgessBar.Maximum = number_of_frames
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = String.Format("{0}/{1}", count, number_of_frames)

                Dim hasSomeError As Boolean = False
                For Each myCadaFrame As Info_FrameObject In ListOf_infoFrame
                    ' A point name missing from sord throws KeyNotFoundException. The Catch shows
                    ' it and returns -1; frames after that one are not drawn and the view is not
                    ' refreshed.
                    Dim x1 As Double = sord(myCadaFrame.P1_name).X
                    Dim y1 As Double = sord(myCadaFrame.P1_name).Y
                    Dim z1 As Double = sord(myCadaFrame.P1_name).Z
                    Dim x2 As Double = sord(myCadaFrame.P2_name).X
                    Dim y2 As Double = sord(myCadaFrame.P2_name).Y
                    Dim z2 As Double = sord(myCadaFrame.P2_name).Z
                    Dim myAssignedName = myCadaFrame.Name
                    Dim myPropFrameName = myCadaFrame.PropFrame
                    ' Name is a by-reference argument of AddByCoord. SetLocalAxes and
                    ' SetInsertionPoint therefore address the frame by whatever name the model
                    ' leaves in myAssignedName.
                    Me.mycallresult_int = Me.m_Mycsimodel.FrameObj.AddByCoord(x1, y1, z1, x2, y2, z2, myAssignedName, myPropFrameName)
                    If Me.mycallresult_int = 0 Then
                        ' The local-axis and insertion-point statuses overwrite each other, so
                        ' only the insertion-point status survives for this frame.
                        Me.mycallresult_int = Me.m_Mycsimodel.FrameObj.SetLocalAxes(myAssignedName, myCadaFrame.LocalAxes.Angle)
                        Me.mycallresult_int = Me.m_Mycsimodel.FrameObj.SetInsertionPoint(myAssignedName, myCadaFrame.InsertionPoint.CardPointDBL, myCadaFrame.InsertionPoint.Mirror2, myCadaFrame.InsertionPoint.StiffTransform, myCadaFrame.InsertionPoint.Off_1, myCadaFrame.InsertionPoint.Off_2)
                        count = count + 1
                        myProgessBar.Value = count
                        myLabelCounter.Text = String.Format("{0}/{1}", count, number_of_frames)
                    End If
                Next
                RefreshView()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                Me.mycallresult_int = -1
            End Try
            Return Me.mycallresult_int
        End Function


        ''' <summary>
        ''' Same steps, progress and return rule as the overload above. Here each frame carries its
        ''' own end points in P1_ and P2_, so no point dictionary is consulted.
        ''' </summary>
        Public Function Draw_Frames_InCSiModelSpace(ByVal ListOf_infoFrame As List(Of Info_FrameObject),
                                                    ByVal myProgessBar As ProgressBar,
                                                    ByVal myLabelCounter As Label) As Integer
            Try
                Dim count As Integer
                Dim number_of_frames As Integer
                m_Mycsimodel.SetPresentUnits_2(ETABSv1.eForce.kgf, ETABSv1.eLength.mm, ETABSv1.eTemperature.C)
                number_of_frames = ListOf_infoFrame.Count
                count = 0
                myProgessBar.Maximum = number_of_frames
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = String.Format("{0}/{1}", count, number_of_frames)

                Dim hasSomeError As Boolean = False
                For Each aFrameObject In ListOf_infoFrame
                    Dim x1 As Double = aFrameObject.P1_.X
                    Dim y1 As Double = aFrameObject.P1_.Y
                    Dim z1 As Double = aFrameObject.P1_.Z
                    Dim x2 As Double = aFrameObject.P2_.X
                    Dim y2 As Double = aFrameObject.P2_.Y
                    Dim z2 As Double = aFrameObject.P2_.Z
                    Dim myAssignedName = aFrameObject.Name
                    Dim myPropFrameName = aFrameObject.PropFrame
                    mycallresult_int = m_Mycsimodel.FrameObj.AddByCoord(x1, y1, z1, x2, y2, z2, myAssignedName, myPropFrameName)
                    If mycallresult_int = 0 Then
                        mycallresult_int = m_Mycsimodel.FrameObj.SetLocalAxes(myAssignedName, aFrameObject.LocalAxes.Angle)
                        mycallresult_int = Me.m_Mycsimodel.FrameObj.SetInsertionPoint(myAssignedName, aFrameObject.InsertionPoint.CardPointDBL, aFrameObject.InsertionPoint.Mirror2, aFrameObject.InsertionPoint.StiffTransform, aFrameObject.InsertionPoint.Off_1, aFrameObject.InsertionPoint.Off_2)
                        count = count + 1
                        myProgessBar.Value = count
                        myLabelCounter.Text = String.Format("{0}/{1}", count, number_of_frames)
                    End If
                Next
                RefreshView()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                mycallresult_int = -1
            End Try
            Return mycallresult_int
        End Function
        ''' <summary>
        ''' Adds floor areas from per-area coordinate arrays. Each area's section name is built from
        ''' its thickness, not taken from the Section value set in the With block. This method has
        ''' no Try, so an exception from the API or from the progress controls reaches the caller,
        ''' leaving the areas already added in the model.
        ''' </summary>
        Public Function Draw_Areas_InCSiModelSpace(ByVal info As List(Of Info_AreaFloor),
                                                   ByVal myProgessBar As ProgressBar,
                                                   ByVal myLabelCounter As Label) As Integer
            Dim hasSomeError As Integer = -1
            Dim num_element As Integer = info.Count
            Dim count As Integer = 0
            myProgessBar.Maximum = num_element
            myProgessBar.Step = 1
            myProgessBar.Value = 0
            myLabelCounter.Text = String.Format("{0}/{1}", count, num_element)

            For Each areacad In info
                With areacad
                    .Section = .Name
                End With
                ' For example, a thickness of 200 gives the section name "TS_200_mm".
                ' String.Format uses the current culture, so a fractional thickness takes that
                ' culture's decimal mark.
                Dim myAutoSection = String.Format("TS_{0}_mm", areacad.SectionProperty.thickness)
                ' Numberofpoints must match the length of X, Y and Z, which hold the corners in
                ' drawing order. They are read in the model's current units, which this method
                ' does not reset.
                mycallresult_int = Me.m_Mycsimodel.AreaObj.AddByCoord(areacad.Numberofpoints,
                                                                      areacad.X,
                                                                      areacad.Y,
                                                                      areacad.Z,
                                                                      areacad.Name,
                                                                      myAutoSection)
                If Me.mycallresult_int = 0 Then
                    hasSomeError = Me.mycallresult_int
                    count += 1
                    myProgessBar.Value += 1
                    myLabelCounter.Text = String.Format("{0}/{1}", count, num_element)

                End If
            Next
            RefreshView()
            ' The return value becomes 0 once any area is added, and stays -1 otherwise. Progress
            ' shows only in the counter and the bar.
            Return hasSomeError
        End Function

        ''' <summary>
        ''' Draws wall areas, using each wall's own name as its section property. Returns -1 unless
        ''' at least one wall was added, in which case it returns 0. An exception is shown and
        ''' leaves that value unchanged; walls already added stay in the model and the view is not
        ''' refreshed.
        ''' </summary>
        Public Function Draw_Wall_IN_ETABS_MODELSPACE(ByVal info As List(Of Info_AreaWalls)) As Integer
            Dim hasSomeerror As Integer = -1
            Try
                Dim count As Integer = 0
                Dim num_element As Integer = info.Count

                myProgessBar.Maximum = num_element
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = String.Format("{0}/{1}", count, num_element)
                '''-----------------------------------------------------------------------------------------------------------------
                '''------------------------------------------------------------------------------------------------------------------

                For Each areacad In info
                    ' Section is overwritten with Name, so the area property passed to AddByCoord
                    ' is the one named after the wall.
                    With areacad
                        .Section = .Name
                    End With

                    Me.mycallresult_int = Me.m_Mycsimodel.AreaObj.AddByCoord(areacad.Numberofpoints,
                                                                             areacad.X,
                                                                             areacad.Y,
                                                                             areacad.Z,
                                                                             areacad.Name,
                                                                             areacad.Section)
                    ' Only a zero status counts as added. A failed wall moves neither the counter
                    ' nor the bar and does not change the return value.
                    If (Me.mycallresult_int.Equals(0)) Then
                        count = count + 1
                        myLabelCounter.Text = String.Format("{0}/{1}", count, num_element)
                        myProgessBar.Value = count
                        hasSomeerror = Me.mycallresult_int
                    Else
                    End If
                Next

                '''------------------------------------------------------------------------------------------------------------------
                RefreshView()
                '--------------------------------------------------------------------------------------


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return hasSomeerror
        End Function

        ''' <summary>
        ''' Same flow and return rule as Draw_Wall_IN_ETABS_MODELSPACE. Each wall is drawn with its
        ''' name as its section, only successful adds advance the progress, and -1 is returned when
        ''' none succeed.
        ''' </summary>
        Public Function Draw_AreaWall(ByVal info As List(Of Info_AreaWalls)) As Integer
            Dim hasSomeerror As Integer = -1
            Try
                Dim count As Integer = 0
                Dim num_element As Integer = info.Count

                myProgessBar.Maximum = num_element
                myProgessBar.Step = 1
                myProgessBar.Value = 0
                myLabelCounter.Text = String.Format("{0}/{1}", count, num_element)
                '''-----------------------------------------------------------------------------------------------------------------
                '''------------------------------------------------------------------------------------------------------------------

                For Each areaCad In info
                    With areaCad
                        .Section = .Name
                    End With

                    Me.mycallresult_int = Me.m_Mycsimodel.AreaObj.AddByCoord(areaCad.Numberofpoints,
                                                                                   areaCad.X,
                                                                                   areaCad.Y,
                                                                                   areaCad.Z,
                                                                                   areaCad.Name,
                                                                                   areaCad.Section)
                    If (Me.mycallresult_int.Equals(0)) Then
                        count = count + 1
                        myLabelCounter.Text = String.Format("{0}/{1}", count, num_element)
                        myProgessBar.Value = count
                        hasSomeerror = Me.mycallresult_int
                    End If
                Next

                '''------------------------------------------------------------------------------------------------------------------
                RefreshView()
                '--------------------------------------------------------------------------------------


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return hasSomeerror
        End Function

        ''' <summary>
        ''' Uses GetMaterial as an existence test: a return of 0 means the model already has a
        ''' material named info.Name. The type, color, notes and GUID arguments are by-reference
        ''' outputs, so on success they receive the model's values.
        ''' </summary>
        Private Function MaterialNameExist(ByVal info As Info_PropMaterial) As Integer
            Return Me.m_Mycsimodel.PropMaterial.GetMaterial(info.Name, info.emattype17, info.color, info.Notes, info.GUID)
        End Function

        ''' <summary>
        ''' Creates a concrete material named info.Name unless one already exists. Returns 0 when
        ''' the material exists or was created and renamed, another code when the add or the rename
        ''' failed, and -1 after an exception.
        ''' </summary>
        Private Function Create_NewMaterial_Concrete(ByVal info As Info_PropMaterial) As Integer
            Dim myResult As Integer = -1
            ' Switches the units to kgf, m and °C for the material work. The Finally restores kgf,
            ' mm and °C even when an exception occurs, so this creator leaves the units as drawing
            ' expects.
            Me.m_Mycsimodel.SetPresentUnits(ETABSv1.eUnits.kgf_m_C)
            Try
                Dim newMatName As String = info.Name
                myResult = Me.MaterialNameExist(info)
                ' Creation happens only after a non-zero lookup, so an existing material keeps its
                ' properties untouched.
                If Not (myResult.Equals(0)) Then

                    ' Region, standard and grade are passed empty. newMatName is the by-reference
                    ' name argument, so after the call it holds the name the model actually
                    ' assigned.
                    myResult = Me.m_Mycsimodel.PropMaterial.
                        AddMaterial(newMatName,
                                    ETABSv1.eMatType.Concrete,
                                    "",
                                    "",
                                    "",
                                    "")

                    If myResult.Equals(0) Then
                        ' The rename to info.Name covers the case where AddMaterial assigned a
                        ' different name than the one requested. It runs after every successful
                        ' add, even when the names already match.
                        myResult = Me.m_Mycsimodel.PropMaterial.ChangeName(newMatName, info.Name)
                    End If

                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Me.m_Mycsimodel.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            End Try
            Return myResult
        End Function

        ''' <summary>
        ''' Same lookup-then-add flow as the concrete creator, producing a steel material. The units
        ''' are switched to kgf, m and °C and are not switched back, so the model is left in metres.
        ''' Draw_Frames_InCSiModelSpace and CreatePropFrames reset the units themselves; the area,
        ''' wall and story methods do not.
        ''' </summary>
        Private Function Create_NewMaterial_Steel(ByVal info As Info_PropMaterial) As Integer
            Dim myResult As Integer = -1
            Try
                Me.m_Mycsimodel.SetPresentUnits(ETABSv1.eUnits.kgf_m_C)
                Dim newMatName As String = info.Name
                ' Calls GetMaterial directly instead of MaterialNameExist, with the same arguments
                ' and the same meaning of 0.
                myResult = Me.m_Mycsimodel.PropMaterial.GetMaterial(newMatName, info.emattype17, info.color, info.Notes, info.GUID)
                If myResult.Equals(0) Then
                Else
                    ' The region, standard and grade strings choose the library template that the
                    ' new steel material copies its properties from.
                    myResult = Me.m_Mycsimodel.PropMaterial.AddMaterial(newMatName,
                                                                        ETABSv1.eMatType.Steel,
                                                                        "United States",
                                                                        "ASTM A36",
                                                                        "Grade 36",
                                                                        "")

                    If myResult.Equals(0) Then
                        myResult = Me.m_Mycsimodel.PropMaterial.ChangeName(newMatName, info.Name)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return myResult
        End Function

        ''' <summary>
        ''' Rebar version of the same flow. CreateMaterials routes Masonry entries here, and the
        ''' Tekla overload routes two numeric enum values here. Like the steel creator, it leaves
        ''' the units in kgf, m and °C.
        ''' </summary>
        Private Function Create_NewMaterial_Rebar(ByVal info As Info_PropMaterial) As Integer
            Dim myResult As Integer = -1
            Try
                Me.m_Mycsimodel.SetPresentUnits(ETABSv1.eUnits.kgf_m_C)
                Dim newMatName As String = info.Name
                myResult = Me.m_Mycsimodel.PropMaterial.GetMaterial(newMatName, info.emattype17, info.color, info.Notes, info.GUID)
                If myResult.Equals(0) Then
                Else
                    ' The template is chosen by the region, standard and grade strings, as in the
                    ' steel creator.
                    myResult = Me.m_Mycsimodel.PropMaterial.AddMaterial(newMatName,
                                                                        ETABSv1.eMatType.Rebar,
                                                                        "United States",
                                                                        "ASTM A615",
                                                                        "Grade 60",
                                                                        "")
                    If myResult.Equals(0) Then
                        myResult = Me.m_Mycsimodel.PropMaterial.ChangeName(newMatName, info.Name)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return myResult
        End Function

        ''' <summary>
        ''' No-design version of the same flow, with region "User" and no standard or grade. Both
        ''' CreateMaterials overloads send unrecognised material types here. It also leaves the
        ''' units in kgf, m and °C.
        ''' </summary>
        Private Function Create_NewMaterial_NODESIGN(ByVal info As Info_PropMaterial) As Integer
            Dim myResult As Integer = -1
            Try
                Me.m_Mycsimodel.SetPresentUnits(ETABSv1.eUnits.kgf_m_C)
                Dim newMatName As String = info.Name
                myResult = Me.m_Mycsimodel.PropMaterial.GetMaterial(newMatName, info.emattype17, info.color, info.Notes, info.GUID)
                If myResult.Equals(0) Then
                Else
                    myResult = Me.m_Mycsimodel.PropMaterial.
                        AddMaterial(newMatName,
                                    ETABSv1.eMatType.NoDesign,
                                    "User",
                                    "",
                                    "",
                                    "")
                    If myResult.Equals(0) Then
                        myResult = Me.m_Mycsimodel.PropMaterial.ChangeName(newMatName, info.Name)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            Return myResult
        End Function

        ''' <summary>
        ''' NoDesign goes to the no-design creator, Masonry goes to the rebar creator, and unknown
        ''' types become NoDesign.
        ''' Each result is discarded and the loop goes on regardless.
        ''' </summary>
        Public Sub CreateMaterials(ByVal info As List(Of Info_PropMaterial))
            ' An exception ends the loop, so materials after the failing one are not created. The
            ' Catch only shows the exception.
            Try
                LabelInfoWork.Text = "Creating Materials en CSi DB"
                For Each InfMat As Info_PropMaterial In info
                    Select Case InfMat.emattype17
                        Case eMatType.Concrete
                            Create_NewMaterial_Concrete(InfMat)
                        Case eMatType.Steel
                            Create_NewMaterial_Steel(InfMat)
                        Case eMatType.NoDesign
                            Create_NewMaterial_NODESIGN(InfMat)
                        Case eMatType.Masonry
                            Create_NewMaterial_Rebar(InfMat)
                        Case Else ' Caso No definido
                            Create_NewMaterial_NODESIGN(InfMat)
                    End Select
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Defines rectangular and circular frame sections in kgf, mm and °C; entries of any other
        ''' type are ignored. Returns CallResult, which holds only the status of the last
        ''' SetRectangle or SetCircle call, so an earlier failure is hidden by a later success. An
        ''' empty input returns whatever CallResult held before, and an exception is shown without
        ''' changing the result.
        ''' </summary>
        Public Function CreatePropFrames(ByVal listNames_Profiles As List(Of Info_PropFrame)) As Integer
            Try
                ' Set units.
                Me.Model.SetPresentUnits(eUnits.kgf_mm_C)

                ' Segregate the Info objects based on types.
                Dim rec As IEnumerable(Of Info_PropFrame) = listNames_Profiles.Where(Function(m) m.FramePropType_SAP20 = SAP2000v1.eFramePropType.Rectangular)
                ' The type test compares against the SAP2000v1 enum although the model is ETABSv1,
                ' so FramePropType_SAP20 must hold SAP2000v1 values for an entry to be picked up.
                Dim cir As IEnumerable(Of Info_PropFrame) = listNames_Profiles.Where(Function(m) m.FramePropType_SAP20 = SAP2000v1.eFramePropType.Circle)
                Dim rectangleProfiles As List(Of Info_PropFrame) = rec.ToList()
                Dim circleProfiles As List(Of Info_PropFrame) = cir.ToList()

                ' Create the rectangle properties.
                For Each recProp As Info_PropFrame In rectangleProfiles
                    ' T3 is the depth and T2 the width. For example, T3 = 500 and T2 = 300 make a
                    ' section 500 mm deep and 300 mm wide.
                    Me.CallResult = Me.Model.PropFrame.SetRectangle(recProp.Name, recProp.Matprop, recProp.T3, recProp.T2, recProp.Color)
                Next

                ' Create the circle properties.
                For Each cirProp As Info_PropFrame In circleProfiles
                    ' For circles T3 is the diameter and T2 is not passed.
                    Me.CallResult = Me.Model.PropFrame.SetCircle(cirProp.Name, cirProp.Matprop, cirProp.T3, cirProp.Color)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

            Return Me.CallResult
        End Function

        ''' <summary>
        ''' Takes the materials from the reader's sorted dictionary and creates one model material
        ''' per entry. Each entry supplies only its name and density. Concrete and steel go to their
        ''' own creators, two numeric enum values go to the rebar creator, and all other types go to
        ''' the no-design creator. Results are ignored, and an exception stops the loop.
        ''' </summary>
        Public Sub CreateMaterials(ByVal TeklaReader As Import.CRead_Tekla2019)
            Try
                Dim TeklaSordOfMats As SortedDictionary(Of String, Tekla.Structures.Catalogs.MaterialItem)
                TeklaSordOfMats = TeklaReader.Get_SordOfTeklaMats
                LabelInfoWork.Text = "Creating Materials en CSi DB"
                For Each materialItemTekla As Tekla.Structures.Catalogs.MaterialItem In TeklaSordOfMats.Values
                    Select Case materialItemTekla.Type
                        Case Tekla.Structures.Catalogs.MaterialItem.MaterialItemTypeEnum.MATERIAL_CONCRETE
                            ' A new Info_PropMaterial is built per entry. Existence is checked by
                            ' Name alone, so a catalog material whose name is already in the model
                            ' is left as it is.
                            Create_NewMaterial_Concrete(New Info_PropMaterial With {.Name = materialItemTekla.MaterialName, .Weight = materialItemTekla.ProfileDensity})
                        Case Tekla.Structures.Catalogs.MaterialItem.MaterialItemTypeEnum.MATERIAL_STEEL
                            Create_NewMaterial_Steel(New Info_PropMaterial With {.Name = materialItemTekla.MaterialName, .Weight = materialItemTekla.ProfileDensity})
                        Case CType(5, Tekla.Structures.Catalogs.MaterialItem.MaterialItemTypeEnum)
                            Create_NewMaterial_Rebar(New Info_PropMaterial With {.Name = materialItemTekla.MaterialName, .Weight = materialItemTekla.ProfileDensity})
                        Case CType(6, Tekla.Structures.Catalogs.MaterialItem.MaterialItemTypeEnum)
                            Create_NewMaterial_Rebar(New Info_PropMaterial With {.Name = materialItemTekla.MaterialName, .Weight = materialItemTekla.ProfileDensity})
                        Case Else
                            Create_NewMaterial_NODESIGN(New Info_PropMaterial With {.Name = materialItemTekla.MaterialName, .Weight = materialItemTekla.ProfileDensity})
                    End Select
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub


        ''' <summary>
        ''' Passes the reader's profile list to Create_profiles together with this model; an empty
        ''' list only updates the label. Exceptions, including one from the reader, are shown and
        ''' not rethrown.
        ''' </summary>
        Public Sub CreateProfilesFromBeamsAndPolyBeams(ByVal teklareader As Import.CRead_Tekla2019)
            Try
                Dim ListOfInfoPropFrameFromTekla As List(Of Info_PropFrame) = teklareader.GetListINFO_PROFILES_USED

                If ListOfInfoPropFrameFromTekla.Count > 0 Then
                    LabelInfoWork.Text = "Creating Prop Frames en CSi DB"
                    Create_profiles(m_Mycsimodel, ListOfInfoPropFrameFromTekla)
                Else
                    LabelInfoWork.Text = "There Isn't Any Beam and/or PolyBeam"
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Sub


        ''' <summary>
        ''' Same pattern for area sections but with no Try, so an exception from the reader or from
        ''' Create_profilesAREA reaches the caller.
        ''' </summary>
        Public Sub CreateDataBasePropAreas(ByVal teklaReader As Import.CRead_Tekla2019)
            Dim ListOfInfoPropareaFromTekla As List(Of Info_PropArea) = teklaReader.GetListINFO_PROFILES_USED_AREAS
            If ListOfInfoPropareaFromTekla.Count > 0 Then
                LabelInfoWork.Text = "Creating Prop Areas en CSi DB"
                Create_profilesAREA(Me.m_Mycsimodel, ListOfInfoPropareaFromTekla)
            Else
                LabelInfoWork.Text = "There Isn't Any Plate and/or Slab"
            End If
        End Sub

        ''' <summary>
        ''' Builds one Cartesian grid system through the ten-argument CreateGridETABS overload. X
        ''' lines come from GridLineIDX and OrdinateX, Y lines from GridLineIDY and OrdinateY, the
        ''' origin from Xo and Yo, and the rotation from RZ.
        ''' </summary>
        Public Function CreateSystemGrid(ByVal TeklaReader As Import.CRead_Tekla2019) As Boolean
            Dim hasSomerror As Boolean = False
            Try

                Dim infoGridsys As InfoSTRU.sInfo_GridRectangular = TeklaReader.Get_Info_RectangularGrid
                ' If Name holds a {0} placeholder, it becomes the model's current grid system
                ' count plus one. For example, "G{0}" with two existing systems becomes "G3". A
                ' name without a placeholder is used unchanged.
                infoGridsys.Name = String.Format(infoGridsys.Name, Me.Model.GridSys.Count + 1)
                LabelInfoWork.Text = "Creating Grid System in Etabs"
                CreateGridETABS(Me.Model,
                                infoGridsys.Name,
                                infoGridsys.Xo,
                                infoGridsys.Yo,
                                infoGridsys.RZ,
                                False,
                                infoGridsys.GridLineIDX,
                                infoGridsys.OrdinateX,
                                infoGridsys.GridLineIDY,
                                infoGridsys.OrdinateY)


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                hasSomerror = True
            End Try
            ' Returns True when an exception was shown.
            Return hasSomerror
        End Function

        ''' <summary>
        ''' Takes story names and levels from the Z labels and Z coordinates of the first grid in
        ''' the reader's model, then writes them with SetStories_2. The first label and coordinate
        ''' form the base: the base elevation comes from the first coordinate, and each later label
        ''' becomes one story. At least one grid is required. With none, indexing the array throws
        ''' and the method returns True through the Catch.
        ''' </summary>
        Public Function CreateStory(ByVal teklaReader As Import.CRead_Tekla2019) As Boolean
            Dim hasSomerror As Boolean = False
            Try
                Dim ListOfTeklagrids As List(Of Tekla.Structures.Model.Grid) = teklaReader.GetLOF_Grids(teklaReader.GetAllObjsWType((Tekla.Structures.Model.ModelObject.ModelObjectEnum.GRID)))
                Dim gridsArray As Tekla.Structures.Model.Grid() = ListOfTeklagrids.ToArray
                Dim infoEtabsStory As InfoSTRU.sInfo_Story = New InfoSTRU.sInfo_Story

                Dim sArg_LabelZ As String = gridsArray(0).LabelZ
                Dim sArg_AxisZ As String = gridsArray(0).CoordinateZ


                ' Split with an empty separator array splits on whitespace, so every blank yields
                ' a cut and repeated blanks yield empty pieces. Example: labels "Base L1 L2" and
                ' coordinates "0 3000 6000" give base elevation 0 and stories L1 and L2 at "3000"
                ' and "6000".
                Dim numberstorieslabel As String() = sArg_LabelZ.Split(New Char() {})
                Dim numberstoriesAxisCoord As String() = sArg_AxisZ.Split(New Char() {})
                ' -----------------------
                ' Control de Error
                ' cuando el numero de estado
                ' es mayor al numero de etiquetas
                If numberstoriesAxisCoord.Count > numberstorieslabel.Count Then
                    Dim NewnumberstoriesAxisCoord As New List(Of String)
                    For Each arg In numberstoriesAxisCoord
                        If arg.Length > 0 Then
                            NewnumberstoriesAxisCoord.Add(arg)
                        End If
                    Next
                    If NewnumberstoriesAxisCoord.Count.Equals(numberstorieslabel.Count) Then
                        numberstoriesAxisCoord = NewnumberstoriesAxisCoord.ToArray
                    End If
                End If

                Dim listnumstories As New List(Of String)
                Dim listnumstoriesAxis As New List(Of String)
                ' Starts at 1 to skip the base entry. The coordinate array must be at least as
                ' long as the label array, otherwise indexing throws and the Catch reports it.
                For i = 1 To numberstorieslabel.Count - 1
                    listnumstories.Add(numberstorieslabel(i))
                    listnumstoriesAxis.Add(numberstoriesAxisCoord(i))
                Next

                With infoEtabsStory
                    ' CDbl parses with the current culture, so how a coordinate such as "1.5" is
                    ' read depends on the system's decimal separator.
                    .BaseElevation = CDbl(numberstoriesAxisCoord(0))
                    .NumberStories = numberstorieslabel.Count - 1
                    .StoryNames = listnumstories.ToArray
                    .StoryStringLevels = listnumstoriesAxis.ToArray
                    ' Runs after the names and levels are filled in. SetStories_2 below reads
                    ' StoryHeights, IsMasterStory, SimilarToStory, SpliceAbove, SpliceHeight and
                    ' color from this same object.
                    .calcOther_properties()
                End With


                Dim ret_stories As Integer = -1
                '-----------------------------------------------------------------
                LabelInfoWork.Text = "Creating Story Information"
                '-----------------------------------------------------------------
                'Set story data
                With infoEtabsStory

                    ' Elevations are taken in the current units. These are millimetres unless a
                    ' steel, rebar or no-design material creator ran last and left metres.
                    ret_stories = Me.Model.Story.SetStories_2(.BaseElevation,
                                                                   .NumberStories,
                                                                   .StoryNames,
                                                                   .StoryHeights,
                                                                   .IsMasterStory,
                                                                   .SimilarToStory,
                                                                   .SpliceAbove,
                                                                   .SpliceHeight,
                                                                   .color)

                End With
                '-----------------------------------------------------------------

                If ret_stories = 0 Then

                    LabelInfoWork.Text = "Story Information Successfully Created"

                Else
                    LabelInfoWork.Text = "Story Information NOT CREATED!!!"

                End If


            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                hasSomerror = True
            End Try
            ' Returns True when an exception was shown. Otherwise success or failure appears only
            ' in the label text.
            Return hasSomerror
        End Function

        ''' <summary>
        ''' Status code of the most recent API call made by the grid, table and frame-section
        ''' methods. Each call overwrites it, so after a sequence of calls it reflects only the last
        ''' step.
        ''' </summary>
        Public Property CallResult() As Integer
        ''' <summary>
        ''' Crear La Grilla del Modelo Esctructural
        ''' </summary>

        Public Sub CreateGridETABS(Model As cSapModel, name As String, X As Double, Y As Double, RZ As Double, IsCilindrical As Boolean,
                        GridTypes As String(), Ids As String(), values As Double(), BubbleLocs As String(), Visibles As String())

            'Create the grid
            CreateGridSystemETABS(Model, name, X, Y, RZ, IsCilindrical)

            'Get the GridLines table for editing
            Dim tableVersion As Integer
            Dim TableData As String = String.Empty
            ' Read after CreateGridSystemETABS has rewritten the general table. The
            ' comma-separated text already holds the existing grid lines, and the new rows are
            ' appended to it. Both table edits stay pending until ApplyEditionTables commits them
            ' together.
            Me.CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Definitions - Grid Lines", "", tableVersion, TableData, ",")

            'Creating the grid lines
            TableData = CreateGridLinesETABS(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)

            'Setting the table back
            Me.CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Definitions - Grid Lines", tableVersion, TableData, ",")

            'Applying the table edition process
            ApplyEditionTables(Model)

        End Sub
        ''' <summary>
        ''' Overload for a regular grid. Grid1 lines become X or R lines and Grid2 lines become Y or
        ''' T lines, depending on IsCilindrical. The same get, append, set and apply sequence then
        ''' runs.
        ''' </summary>
        Public Sub CreateGridETABS(Model As cSapModel, name As String, X As Double, Y As Double, RZ As Double, IsCilindrical As Boolean,
            Grid1Ids As String(), Grid1values As Double(), Grid2Ids As String(), Grid2values As Double())
            'Create the grid
            CreateGridSystemETABS(Model, name, X, Y, RZ, IsCilindrical)

            'Get the GridLines table for editing
            Dim tableVersion As Integer
            Dim TableData As String = String.Empty
            Me.CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Definitions - Grid Lines", "", tableVersion, TableData, ",")

            'Creating the grid lines
            TableData = CreateGridLinesETABS(Model, TableData, name, IsCilindrical, Grid1Ids, Grid1values, Grid2Ids, Grid2values)

            'Setting the table back
            Me.CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Definitions - Grid Lines", tableVersion, TableData, ",")

            'Applying the table edition process
            ApplyEditionTables(Model)

        End Sub
        ''' <summary>
        ''' Also adds general lines with free end points, appended after the regular lines in the
        ''' same table text, so both kinds are applied in one step.
        ''' </summary>
        Public Sub CreateGridETABS(Model As cSapModel, name As String, X As Double, Y As Double, RZ As Double, IsCilindrical As Boolean,
            Grid1Ids As String(), Grid1values As Double(), Grid2Ids As String(), Grid2values As Double(),
            GridGIds As String(), X1 As Double(), Y1 As Double(), X2 As Double(), Y2 As Double())
            'Create the grid
            CreateGridSystemETABS(Model, name, X, Y, RZ, IsCilindrical)

            'Get the GridLines table for editing
            Dim tableVersion As Integer
            Dim TableData As String = String.Empty
            Me.CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Definitions - Grid Lines", "", tableVersion, TableData, ",")

            'Creating the grid lines
            TableData = CreateGridLinesETABS(Model, TableData, name, IsCilindrical, Grid1Ids, Grid1values, Grid2Ids, Grid2values)
            ' The general rows are appended to the text that already includes the regular rows, so
            ' the order of these two calls sets the row order.
            TableData = CreateGridLinesETABSGeneral(Model, TableData, name, GridGIds, X1, Y1, X2, Y2)

            'Setting the table back
            Me.CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Definitions - Grid Lines", tableVersion, TableData, ",")

            'Applying the table edition process
            ApplyEditionTables(Model)

        End Sub
        ''' <summary>
        ''' Creates only the system and its type, with no grid lines, then applies the general-table
        ''' edit.
        ''' </summary>
        Public Sub CreateGridETABS(Model As cSapModel, name As String, X As Double, Y As Double, RZ As Double, IsCilindrical As Boolean)
            'Create the grid
            CreateGridSystemETABS(Model, name, X, Y, RZ, IsCilindrical)
            'Applying the table edition process
            ApplyEditionTables(Model)
        End Sub

        ''' <summary>
        ''' SetGridSys places the system at origin X, Y with rotation RZ but takes no system type.
        ''' The type is therefore set afterwards by rewriting the Type cell of this system's row in
        ''' the general table.
        ''' </summary>
        Public Sub CreateGridSystemETABS(Model As cSapModel, name As String, X As Double, Y As Double, RZ As Double, IsCilindrical As Boolean)

            'Set the grid system
            CallResult = Model.GridSys.SetGridSys(name, X, Y, RZ)

            'Set the grid system type
            Dim tableVersion As Integer
            Dim TableString As String = String.Empty
            ' Cancelling first drops any pending table edits, so the table read next reflects the
            ' model rather than an unfinished earlier session.
            CallResult = Model.DatabaseTables.CancelTableEditing
            ' This table is exchanged with "~" as the separator, not a comma, and the same
            ' separator must be given to ChangeNameTableString.
            CallResult = Model.DatabaseTables.GetTableForEditingCSVString("Grid Definitions - General", "", tableVersion, TableString, "~")
            If IsCilindrical Then
                TableString = ChangeNameTableString(TableString, "Name", name, "Type", "Cylindrical", "~")
            Else
                TableString = ChangeNameTableString(TableString, "Name", name, "Type", "Cartesian", "~")
            End If
            CallResult = Model.DatabaseTables.SetTableForEditingCSVString("Grid Definitions - General", tableVersion, TableString, "~")


        End Sub

        ''' <summary>
        ''' Finds the header columns whose titles contain fieldcompare and fieldreturn. It then
        ''' rewrites the fieldreturn cell in the first row whose fieldcompare cell equals search,
        ''' and returns the rebuilt table. Example with separator "~": header "Name~Type", row
        ''' "G2~Cartesian", search "G2" and replacevalue "Cylindrical" turn that row into
        ''' "G2~Cylindrical".
        ''' </summary>
        Public Function ChangeNameTableString(TableString As String, fieldcompare As String, search As String, fieldreturn As String, replacevalue As String, split As String) As String
            Dim cellToChangeIndex As Integer = -1
            Dim cellToReturnIndex As Integer = -1

            ' The row cells are trimmed of CR and LF before comparing, so a match does not depend
            ' on which line-break characters remain attached to a piece after this split.
            Dim pointFields() As String = TableString.Split(Environment.NewLine)
            Dim firstLine() As String = pointFields(0).Split(split)

            For i = 0 To firstLine.Length - 1
                ' Contains, not equality, selects the column, so any header that includes the word
                ' also matches. The loop stops as soon as both indexes are set.
                If firstLine(i).Contains(fieldcompare) Then
                    cellToChangeIndex = i
                End If

                If firstLine(i).Contains(fieldreturn) Then
                    cellToReturnIndex = i
                End If

                If cellToChangeIndex <> -1 And cellToReturnIndex <> -1 Then
                    Exit For
                End If
            Next

            ' The header line is tested like any row. The final piece is not examined.
            For i = 0 To pointFields.Length - 2
                Dim currentLine() As String = pointFields(i).Split(split)
                Dim compString As String = currentLine(cellToChangeIndex)
                If compString.Trim(ControlChars.Lf, ControlChars.Cr) = search Then
                    ' Replace swaps every occurrence of the old cell text in that line, not only
                    ' the cell in the fieldreturn column.
                    pointFields(i) = pointFields(i).Replace(pointFields(i).Split(split)(cellToReturnIndex), replacevalue)
                    TableString = ""
                    ' The pieces are joined with nothing between them, and each LF inside them is
                    ' converted to CR+LF.
                    For j = 0 To pointFields.Length - 1
                        TableString = TableString + pointFields(j).Replace(vbLf, vbCrLf)
                    Next
                    Return TableString
                End If
            Next
        End Function


        ''' <summary>
        ''' Builds the per-line arrays for a regular grid and forwards them to the row writer. The
        ''' arrays are declared with upper bound n1 + n2 - 1, which gives exactly n1 + n2 slots. For
        ''' example, 3 X ids and 2 Y ids give bounds 0..4, with X lines in slots 0-2 and Y lines in
        ''' slots 3-4. Each values array must be at least as long as its ids array.
        ''' </summary>
        Public Function CreateGridLinesETABS(Model As cSapModel, TableData As String, name As String, IsCilindrical As Boolean,
                        Grid1Ids As String(), Grid1values As Double(), Grid2Ids As String(), Grid2values As Double()) As String
            Dim numItems As Integer = Grid1Ids.Length + Grid2Ids.Length - 1
            Dim GridTypes(numItems) As String
            Dim Ids(numItems) As String
            Dim values(numItems) As Double
            Dim BubbleLocs(numItems) As String
            Dim Visibles(numItems) As String
            ' numItems is reused as the write position and keeps counting across both loops.
            numItems = 0
            For i = 0 To Grid1Ids.Length - 1
                If IsCilindrical Then
                    GridTypes(numItems) = "R (Cylindrical)"
                Else
                    GridTypes(numItems) = "X (Cartesian)"
                End If
                Ids(numItems) = Grid1Ids(i)
                values(numItems) = Grid1values(i)
                BubbleLocs(numItems) = "End"
                Visibles(numItems) = "Yes"
                numItems = numItems + 1
            Next
            For i = 0 To Grid2Ids.Length - 1
                If IsCilindrical Then
                    GridTypes(numItems) = "T (Cylindrical)"
                    BubbleLocs(numItems) = "End"
                Else
                    GridTypes(numItems) = "Y (Cartesian)"
                    ' Cartesian Y lines put their bubble at the start; every other line type puts
                    ' it at the end.
                    BubbleLocs(numItems) = "Start"
                End If
                Ids(numItems) = Grid2Ids(i)
                values(numItems) = Grid2values(i)
                Visibles(numItems) = "Yes"
                numItems = numItems + 1
            Next
            Return CreateGridLinesETABS(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)
        End Function

        ''' <summary>
        ''' Fills in the defaults before delegating: every line visible, bubble at "Start" for "Y
        ''' (Cartesian)" and "End" otherwise. GridTypes, Ids and values must have the same length.
        ''' </summary>
        Public Function CreateGridLinesETABS(Model As cSapModel, TableData As String, name As String,
                        GridTypes As String(), Ids As String(), values As Double()) As String
            Dim Visibles(GridTypes.Length - 1) As String
            Dim BubbleLocs(GridTypes.Length - 1) As String
            For i = 0 To Visibles.Length - 1
                Visibles(i) = "Yes"
                If GridTypes(i) = "Y (Cartesian)" Then
                    BubbleLocs(i) = "Start"
                Else
                    BubbleLocs(i) = "End"
                End If
            Next
            Return CreateGridLinesETABS(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)
        End Function

        ''' <summary>
        ''' Makes every line visible and keeps the caller's bubble locations.
        ''' </summary>
        Public Function CreateGridLinesETABS(Model As cSapModel, TableData As String, name As String,
                        GridTypes As String(), Ids As String(), values As Double(), BubbleLocs As String()) As String
            Dim Visibles(GridTypes.Length - 1) As String
            For i = 0 To Visibles.Length - 1
                Visibles(i) = "Yes"
            Next
            Return CreateGridLinesETABS(Model, TableData, name, GridTypes, Ids, values, BubbleLocs, Visibles)


        End Function

        ''' <summary>
        ''' Appends one comma-separated row per line to the existing table text: system name, line
        ''' type, id, the coordinate, empty columns, then bubble location and visibility. A "T
        ''' (Cylindrical)" line puts its value one column further right than other types. Example:
        ''' "G1", "X (Cartesian)", "A", 2500.5, End, Yes gives "G1,X
        ''' (Cartesian),A,2500.5,,,,,,End,Yes".
        ''' </summary>
        Public Function CreateGridLinesETABS(Model As cSapModel, TableString As String, name As String,
                        GridTypes As String(), Ids As String(), values As Double(), BubbleLocs As String(), Visibles As String()) As String

            For i = 0 To GridTypes.Length - 1
                ' Invariant culture keeps a dot as the decimal mark. This matters because the
                ' comma is the column separator; under a culture with a decimal comma, 2500.5
                ' would otherwise split into two cells.
                TableString = TableString + name + "," + GridTypes(i) + "," + Ids(i) + "," + If(GridTypes(i) = "T (Cylindrical)", "," + values(i).ToString(Globalization.CultureInfo.InvariantCulture) + ",,,,,", values(i).ToString(Globalization.CultureInfo.InvariantCulture) + ",,,,,,") + BubbleLocs(i) + "," + Visibles(i) + Microsoft.VisualBasic.vbCrLf
            Next
            Return TableString
        End Function

        ''' <summary>
        ''' Gives every line the type "General (Cartesian)", a bubble at "End" and visibility "Yes"
        ''' before delegating.
        ''' </summary>
        Public Function CreateGridLinesETABSGeneral(Model As cSapModel, TableData As String, name As String,
                        Ids As String(), X1 As Double(), Y1 As Double(), X2 As Double(), Y2 As Double()) As String
            Dim GridTypes(Ids.Length - 1) As String
            Dim BubbleLocs(Ids.Length - 1) As String
            Dim Visibles(Ids.Length - 1) As String
            For i = 0 To Ids.Length - 1
                GridTypes(i) = "General (Cartesian)"
                BubbleLocs(i) = "End"
                Visibles(i) = "Yes"
            Next
            Return CreateGridLinesETABSGeneral(Model, TableData, name, GridTypes, Ids, X1, Y1, X2, Y2, BubbleLocs, Visibles)
        End Function

        ''' <summary>
        ''' Same defaults, but keeps the caller's bubble locations.
        ''' </summary>
        Public Function CreateGridLinesETABSGeneral(Model As cSapModel, TableData As String, name As String,
                        Ids As String(), X1 As Double(), Y1 As Double(), X2 As Double(), Y2 As Double(), BubbleLocs As String()) As String
            Dim GridTypes(Ids.Length - 1) As String
            Dim Visibles(Ids.Length - 1) As String
            For i = 0 To Ids.Length - 1
                GridTypes(i) = "General (Cartesian)"
                Visibles(i) = "Yes"
            Next
            Return CreateGridLinesETABSGeneral(Model, TableData, name, GridTypes, Ids, X1, Y1, X2, Y2, BubbleLocs, Visibles)
        End Function
        ''' <summary>
        ''' Keeps both the caller's bubble and visibility arrays and fills in only the line type.
        ''' </summary>
        Public Function CreateGridLinesETABSGeneral(Model As cSapModel, TableData As String, name As String,
                        Ids As String(), X1 As Double(), Y1 As Double(), X2 As Double(), Y2 As Double(), BubbleLocs As String(), Visibles As String()) As String
            Dim GridTypes(Ids.Length - 1) As String
            For i = 0 To Ids.Length - 1
                GridTypes(i) = "General (Cartesian)"
            Next
            Return CreateGridLinesETABSGeneral(Model, TableData, name, GridTypes, Ids, X1, Y1, X2, Y2, BubbleLocs, Visibles)
        End Function
        ''' <summary>
        ''' Writes each general line from its two end points: name, type, id, two empty columns,
        ''' then X1, Y1, X2, Y2, bubble and visibility. Example: a line D1 from (0, 0) to (5000,
        ''' 3000) becomes "G1,General (Cartesian),D1,,,0,0,5000,3000,End,Yes". All four coordinate
        ''' arrays must be at least as long as Ids.
        ''' </summary>
        Public Function CreateGridLinesETABSGeneral(Model As cSapModel, TableString As String, name As String,
                        GridTypes As String(), Ids As String(), X1 As Double(), Y1 As Double(), X2 As Double(), Y2 As Double(), BubbleLocs As String(), Visibles As String()) As String
            For i = 0 To GridTypes.Length - 1
                TableString = TableString + name + "," + GridTypes(i) + "," + Ids(i) + ",,," + X1(i).ToString(Globalization.CultureInfo.InvariantCulture) + "," + Y1(i).ToString(Globalization.CultureInfo.InvariantCulture) + "," + X2(i).ToString(Globalization.CultureInfo.InvariantCulture) + "," + Y2(i).ToString(Globalization.CultureInfo.InvariantCulture) + "," + BubbleLocs(i) + "," + Visibles(i) + Microsoft.VisualBasic.vbCrLf
            Next
            Return TableString
        End Function
        ''' <summary>
        ''' Saves the model file, then applies every pending table edit. The error, warning and info
        ''' counts and the import log are by-reference outputs that land in locals and are not
        ''' checked, so only CallResult from the apply call remains afterwards.
        ''' </summary>
        Public Sub ApplyEditionTables(Model As cSapModel)
            'Save the results and close editing session
            Dim numFatalErrors, numErrorMsgs, numWarnMsgs, numInfoMsgs As Integer
            Dim importLog As String = String.Empty
            CallResult = Model.File.Save("")
            CallResult = Model.DatabaseTables.ApplyEditedTables(True, numFatalErrors, numErrorMsgs, numWarnMsgs, numInfoMsgs, importLog)
        End Sub


    End Class
End Namespace
