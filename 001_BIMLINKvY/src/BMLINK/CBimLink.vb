' Builds frame and area section properties in CSI models from profile descriptions, and reads
' frame sections and area objects back out. Create_profiles sets the model units to kgf, mm and
' Celsius, then handles each Info_PropFrame item in turn. It chooses a section class from the
' Tekla profile-item type (and, for type 999, from a YOURPROFILES sub-type), translates the item's
' parameter list and writes the section into a SAP2000, ETABS or CSiBridge model; types with no
' class get a general section. Create_profilesAREA reads each Info_PropArea name as a thickness
' and creates three area properties named from the NAME_CONTOURPLATE_* templates. The protected
' readers work the other way, and they share the mycallresult_int field with the create methods
' that return it.
Imports System.Drawing
Imports System.Windows.Forms
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports BIMLINKvY.BIMLINK.PropFrames
Imports BIMLINKvY.BIMLINK.PropFrames.AcceptedElementTypes

Namespace BMLINK
''' <summary>
''' Base class holding the create and read routines, which take the CSI model object as a parameter
''' instead of storing it. Each routine exists as an overload per API (SAP2000v1, ETABSv1,
''' CSiBridge1, CSiAPIv1), so a change to one branch usually has to be repeated in its siblings to
''' keep the products in step.
''' </summary>
Public MustInherit Class CBimLink

    Public Property LabelInfoWork As Windows.Forms.Label

    ''' <summary>
    ''' Status code shared between methods. Within this class it is only assigned by
    ''' READING_A3_01_A_DIMENSIONES_BY_EFRAMETYPE (plate, rod and non-prismatic cases).
    ''' Create_profiles and the SAP2000 and CSiBridge Create_profilesAREA overloads return whatever
    ''' value it holds at the time.
    ''' </summary>
    Protected Property mycallresult_int As Integer

    Protected Property myProgessBar As ProgressBar

    Protected Property myLabelCounter As Label

    Protected Property myListBoxRegister As ListBox
    '-----------------------
    Public Property NAME_CONTOURPLATE_PLATE As String = "TP_{0}_mm"
    Public Property NAME_CONTOURPLATE_SLAB As String = "TS_{0}_mm"
    Public Property NAME_CONTOURPLATE_WALL As String = "TW_{0}_mm"
    '--------------------------------
    'Parametriazion
    Protected Property mylofcontrols As New SortedDictionary(Of EControls, SControls)

    ''' <summary>
    ''' Stores the control dictionary and the register list box together. The one-argument overload
    ''' below leaves myListBoxRegister as it was.
    ''' </summary>
    Public Sub SetControls(SOLIST As SortedDictionary(Of EControls, SControls), register As ListBox)
        mylofcontrols = SOLIST
        myListBoxRegister = register
    End Sub

    ''' <summary>
    ''' Replaces only the control dictionary; any list box set earlier through the two-argument
    ''' overload is kept.
    ''' </summary>
    Public Sub SetControls(SOLIST As SortedDictionary(Of EControls, SControls))
        mylofcontrols = SOLIST
    End Sub

    ''' <summary>
    ''' Creates one frame section in the SAP2000 model for each Info_PropFrame item, in list order.
    ''' Each branch builds a typed section object, gives it the item's name and material, feeds it
    ''' the parameter dictionary with TranslateParameters, and then writes it with Set_PropFrame.
    ''' The ETABS and CSiBridge overloads below follow the same dispatch.
    ''' </summary>
    Public Function Create_profiles(csimodel As SAP2000v1.cSapModel, listNames_Profiles As List(Of Info_PropFrame)) As Integer
        Try
            ' All dimensions passed in later calls are read by the API in these units, so the
            ' parameter values must already be in millimetres. Because the units are set before
            ' the loop, they stay set on the model after this method returns.
            csimodel.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
            '--------------------

            For Each myitem In listNames_Profiles
                'Porfile
                Dim ProfileName_ = myitem.Name
                Dim Matprop_ = myitem.Matprop
                'TYPE SECTION
                myitem.profil_fill_list()

                ' profil_fill_list is called on the item just above this Select, before
                ' profil_ITEM_Type and profil_parameter_List are read for the dispatch. Keep that
                ' order if the loop is restructured.
                Select Case myitem.profil_ITEM_Type
                    ' PROFILE_C and PROFILE_U (further down) both map to CPropFrame_SteelChannel_C
                    ' with the one-argument TranslateParameters. The two types therefore produce
                    ' the same kind of section.
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_C
                        Dim myprofil As New CPropFrame_SteelChannel_C With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    ' Enum values 16 and 18 are cast from integers because they are not named
                    ' members here. Both build a CPropFrame_ColdFormed_CC and always use the
                    ' TranslateParameters overload with True, with no key check.
                    Case CType(16, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_ColdFormed_CC With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_D
                        Dim myprofil As New CPropFrame_ConcreteCircle_D With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case CType(18, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_ColdFormed_CC With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_PD
                        Dim myprofil As New CPropFrame_ConcretePipe_PD With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_I
                        Dim myprofil As New CPropFrame_Steel_I With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }

                        ' The parameter set decides which TranslateParameters overload runs. When
                        ' the dictionary has a "b" key the one-argument form is used; otherwise
                        ' the form with True is used. The same test appears for PROFILE_P and for
                        ' the I_PROFILES sub-type.
                        If myitem.profil_parameter_List.ContainsKey("b") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_L
                        Dim myprofil As New CPropFrame_SteelAngle_L With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        ' Angles switch overloads on the "t" key rather than "b": with "t" present
                        ' the one-argument form runs, otherwise the form with True.
                        If myitem.profil_parameter_List.ContainsKey("t") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_P
                        Dim myprofil As New CPropFrame_SteelBox_P With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("b") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(csimodel)
                    ' Only this top-level PROFILE_PL branch goes on to give the rectangle beam and
                    ' column settings. The REC_PLATE sub-type under 999 uses the same class but
                    ' stops after Set_PropFrame.
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_PL
                        Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)

                        ' Called after Set_PropFrame, presumably so the section already exists
                        ' under ProfileName when these run. The material names, cover values and
                        ' bar-size strings are fixed literals, so every PL section gets the same
                        ' beam and column settings.
                        myprofil.Set_PropFrameBEAM(csimodel, "A615Gr60", "A615Gr60", 40)
                        myprofil.Set_PropFrameCOL(csimodel, "A615Gr60", "A615Gr60", 25, "16d", "16d")

                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_T

                        Dim myprofil As New CPropFrame_SteelTEE_T With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_U
                        Dim myprofil As New CPropFrame_SteelChannel_C With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    ' Enum value 104 is also cast from an integer and builds a
                    ' CPropFrame_Concrete_RCL from the parameter list without a key check.
                    Case CType(104, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_Concrete_RCL With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    ' Value 999 is a second-level dispatch. The section class comes from
                    ' profil_ITEM_SUB_TYPE compared with YOURPROFILES members, and sub-types with
                    ' no branch fall to a general section.
                    Case CType(999, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim typethis As Integer = myitem.profil_ITEM_SUB_TYPE
                        ' The typethis local above copies the sub-type, but this Select reads the
                        ' property directly.
                        Select Case myitem.profil_ITEM_SUB_TYPE
                            Case YOURPROFILES.PRECAST_I
                                Dim myprofil As New cPropFrame_PRECAST_I With {
                                     .ProfileName = ProfileName_,
                                     .ProfileMat = Matprop_
                                     }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.REC_PLATE
                                Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.RECTT
                                Dim myprofil As New CPropFrame_Concrete_TEE With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.I_COVERPLATE_I
                                Dim myprofil As New cPropFrame_I_COVERPLATE_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            ' Same "b" key test as the top-level PROFILE_I branch, applied to the
                            ' I_PROFILES sub-type.
                            Case YOURPROFILES.I_PROFILES
                                Dim myprofil As New CPropFrame_Steel_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                If myitem.profil_parameter_List.ContainsKey("b") Then
                                    myprofil.TranslateParameters(myitem.profil_parameter_List)
                                Else
                                    myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                                End If
                                myprofil.Set_PropFrame(csimodel)
                            Case Else
                                ' An unmatched sub-type still gets a section under its own name
                                ' and material. It is a general section with every numeric
                                ' property passed as 1, and the trailing optional arguments are
                                ' left out by the final comma.
                                csimodel.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                        End Select

                    ' Type 998 is sent straight to a general section with unit properties, the
                    ' same result as the Case Else below, without trying any typed class.
                    Case CType(998, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        csimodel.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )

                    Case Else
                        csimodel.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )

                End Select
            Next
        Catch ex As Exception
            ' The Try wraps the whole loop, so an exception from one item shows the full exception
            ' text and abandons every item after it. Sections already written for earlier items
            ' stay in the model.
            MessageBox.Show(ex.ToString())
        End Try
        ' Returns the shared status field, which this method does not assign. The caller gets
        ' whatever value an earlier read left there, or 0 if nothing set it.
        Return mycallresult_int
    End Function


    ''' <summary>
    ''' ETABS version of the frame-section dispatch. The branches and the PL beam/column calls match
    ''' the SAP2000 overload, but the sections are written through the ETABSv1 model object.
    ''' </summary>
    Public Function Create_profiles(csimodel As ETABSv1.cSapModel, listNames_Profiles As List(Of Info_PropFrame)) As Integer
        Try
            ' Units are set on the ETABS model before any section is written, so parameter values
            ' are read in kgf and millimetres.
            csimodel.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            '--------------------

            For Each myitem In listNames_Profiles
                'Porfile
                Dim ProfileName_ = myitem.Name
                Dim Matprop_ = myitem.Matprop
                'TYPE SECTION
                myitem.profil_fill_list()

                Select Case myitem.profil_ITEM_Type
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_C
                        Dim myprofil As New CPropFrame_SteelChannel_C With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case CType(16, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_ColdFormed_CC With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_D
                        Dim myprofil As New CPropFrame_ConcreteCircle_D With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case CType(18, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_ColdFormed_CC With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_PD
                        Dim myprofil As New CPropFrame_ConcretePipe_PD With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_I
                        Dim myprofil As New CPropFrame_Steel_I With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("b") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_L
                        Dim myprofil As New CPropFrame_SteelAngle_L With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("t") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_P
                        Dim myprofil As New CPropFrame_SteelBox_P With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("b") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_PL
                        Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)

                        myprofil.Set_PropFrameBEAM(csimodel, "A615Gr60", "A615Gr60", 40)
                        myprofil.Set_PropFrameCOL(csimodel, "A615Gr60", "A615Gr60", 25, "16d", "16d")
                    ' Unlike the other overloads, a blank line does not separate this branch from
                    ' the PL calls above; the PL beam and column settings still belong only to
                    ' PROFILE_PL.
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_T

                        Dim myprofil As New CPropFrame_SteelTEE_T With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_U
                        Dim myprofil As New CPropFrame_SteelChannel_C With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    Case CType(104, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_Concrete_RCL With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(csimodel)
                    ' Second-level dispatch on profil_ITEM_SUB_TYPE for type 999, with the same
                    ' sub-type list as the SAP2000 overload.
                    Case CType(999, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim typethis As Integer = myitem.profil_ITEM_SUB_TYPE
                        Select Case myitem.profil_ITEM_SUB_TYPE
                            Case YOURPROFILES.PRECAST_I
                                Dim myprofil As New cPropFrame_PRECAST_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.REC_PLATE
                                Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {
                                   .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.RECTT
                                Dim myprofil As New CPropFrame_Concrete_TEE With {
                                   .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.I_COVERPLATE_I
                                Dim myprofil As New cPropFrame_I_COVERPLATE_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(csimodel)
                            Case YOURPROFILES.I_PROFILES
                                Dim myprofil As New CPropFrame_Steel_I With {
                                   .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                If myitem.profil_parameter_List.ContainsKey("b") Then
                                    myprofil.TranslateParameters(myitem.profil_parameter_List)
                                Else
                                    ' In this ETABS branch only, the fallback for an I_PROFILES
                                    ' item without a "b" key calls TranslateParameters2 rather
                                    ' than the TranslateParameters overload with True used
                                    ' elsewhere. Edits to one must consider the other.
                                    myprofil.TranslateParameters2(myitem.profil_parameter_List, True)
                                End If
                                myprofil.Set_PropFrame(csimodel)
                            Case Else
                                csimodel.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                        End Select
                    Case CType(998, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        csimodel.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                    Case Else
                        csimodel.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        ' Returns the shared status field, not a count or a code from the ETABS calls.
        Return mycallresult_int
    End Function

    ''' <summary>
    ''' CSiBridge version of the frame-section dispatch, taking the model object under the name
    ''' CSiWriter. The type-to-class mapping is the same as the other two overloads.
    ''' </summary>
    Public Function Create_profiles(CSiWriter As CSiBridge1.cSapModel, listNames_Profiles As List(Of Info_PropFrame)) As Integer
        Try
            CSiWriter.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            '--------------------

            For Each myitem In listNames_Profiles
                'Profile 
                Dim ProfileName_ = myitem.Name
                Dim Matprop_ = myitem.Matprop
                'TYPE SECTION
                myitem.profil_fill_list()

                Select Case myitem.profil_ITEM_Type
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_C
                        Dim myprofil As New CPropFrame_SteelChannel_C With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case CType(16, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_ColdFormed_CC With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_D
                        Dim myprofil As New CPropFrame_ConcreteCircle_D With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case CType(18, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_ColdFormed_CC With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_PD
                        Dim myprofil As New CPropFrame_ConcretePipe_PD With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_I
                        Dim myprofil As New CPropFrame_Steel_I With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("b") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(CSiWriter)
                    ' Here the 998 branch sits between PROFILE_I and PROFILE_L. Case values are
                    ' distinct constants, so this placement does not change which branch runs.
                    Case CType(998, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        CSiWriter.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_L
                        Dim myprofil As New CPropFrame_SteelAngle_L With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("t") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(CSiWriter)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_P
                        Dim myprofil As New CPropFrame_SteelBox_P With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        If myitem.profil_parameter_List.ContainsKey("b") Then
                            myprofil.TranslateParameters(myitem.profil_parameter_List)
                        Else
                            myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                        End If
                        myprofil.Set_PropFrame(CSiWriter)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_PL
                        Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)

                        ' As in the other overloads, the rectangle sections get the fixed beam
                        ' cover and column settings right after the section is created.
                        myprofil.Set_PropFrameBEAM(CSiWriter, "A615Gr60", "A615Gr60", 40)
                        myprofil.Set_PropFrameCOL(CSiWriter, "A615Gr60", "A615Gr60", 25, "16d", "16d")
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_T
                        Dim myprofil As New CPropFrame_SteelTEE_T With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum.PROFILE_U
                        Dim myprofil As New CPropFrame_SteelChannel_C With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)
                    Case CType(104, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim myprofil As New CPropFrame_Concrete_RCL With {
                            .ProfileName = ProfileName_,
                            .ProfileMat = Matprop_
                        }
                        myprofil.TranslateParameters(myitem.profil_parameter_List)
                        myprofil.Set_PropFrame(CSiWriter)
                    ' Sub-type dispatch for type 999, with the same YOURPROFILES branches and
                    ' general-section fallback as the SAP2000 overload.
                    Case CType(999, Tekla.Structures.Catalogs.ProfileItem.ProfileItemTypeEnum)
                        Dim typethis As Integer = myitem.profil_ITEM_SUB_TYPE
                        Select Case myitem.profil_ITEM_SUB_TYPE
                            Case YOURPROFILES.PRECAST_I
                                Dim myprofil As New cPropFrame_PRECAST_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(CSiWriter)
                            Case YOURPROFILES.REC_PLATE
                                Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {
                                   .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(CSiWriter)
                            Case YOURPROFILES.RECTT
                                Dim myprofil As New CPropFrame_Concrete_TEE With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(CSiWriter)
                            Case YOURPROFILES.I_COVERPLATE_I
                                Dim myprofil As New cPropFrame_I_COVERPLATE_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                myprofil.TranslateParameters(myitem.profil_parameter_List)
                                myprofil.Set_PropFrame(CSiWriter)
                            Case YOURPROFILES.I_PROFILES
                                Dim myprofil As New CPropFrame_Steel_I With {
                                    .ProfileName = ProfileName_,
                                    .ProfileMat = Matprop_
                                }
                                If myitem.profil_parameter_List.ContainsKey("b") Then
                                    myprofil.TranslateParameters(myitem.profil_parameter_List)
                                Else
                                    myprofil.TranslateParameters(myitem.profil_parameter_List, True)
                                End If
                                myprofil.Set_PropFrame(CSiWriter)
                            Case Else
                                CSiWriter.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                        End Select
                    Case Else
                        CSiWriter.PropFrame.SetGeneral(ProfileName_, Matprop_, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, )
                End Select
            Next

        Catch ex As Exception
            ' One failing item stops the loop. The full exception text is shown to the user and
            ' the method still returns the status field.
            MessageBox.Show(ex.ToString())
        End Try
        Return mycallresult_int
    End Function

    ''' <summary>
    ''' Creates three shell properties for each area item in CSiBridge, one per NAME_CONTOURPLATE_*
    ''' template. Each item's name must be a plain number, because it is converted with CDbl both to
    ''' fill the template and to give the thickness.
    ''' </summary>
    Public Function Create_profilesAREA(CSiWriter As CSiBridge1.cSapModel, listNames_Profiles As List(Of Info_PropArea)) As Integer
        Try
            CSiWriter.SetPresentUnits(CSiBridge1.eUnits.kgf_mm_C)
            '--------------------

            Dim retPROP As Integer = -1

            For Each myitem In listNames_Profiles
                'Porfile
                Dim ProfileName_ = myitem.name
                Dim Matprop_ = myitem.matprop
                ' CDbl parses using the current culture, and String.Format prints the value back
                ' without the original text. For example, a name of "20" gives TS_20_mm, TP_20_mm
                ' and TW_20_mm. A name of "20.0" also gives TS_20_mm, so two items that differ
                ' only in formatting produce the same property names.
                Dim NAME_CONTOURPLATE_SLABs = String.Format(NAME_CONTOURPLATE_SLAB, CDbl(ProfileName_))
                Dim NAME_CONTOURPLATE_PLATEs = String.Format(NAME_CONTOURPLATE_PLATE, CDbl(ProfileName_))
                Dim NAME_CONTOURPLATE_WALLs = String.Format(NAME_CONTOURPLATE_WALL, CDbl(ProfileName_))

                ' The same parsed value is used for the property name and the thickness, so the
                ' name always states the thickness in millimetres under the units set above.
                Dim TH As Double = CDbl(ProfileName_)
                ' Each SetShell call uses shell type code 1, the item's material, angle 0 and TH
                ' for both thickness arguments. Slab, plate and wall therefore differ only in
                ' name. retPROP is overwritten by each call and is not checked.
                retPROP = CSiWriter.PropArea.SetShell(NAME_CONTOURPLATE_SLABs, 1, Matprop_, 0, TH, TH,)
                retPROP = CSiWriter.PropArea.SetShell(NAME_CONTOURPLATE_PLATEs, 1, Matprop_, 0, TH, TH,)
                retPROP = CSiWriter.PropArea.SetShell(NAME_CONTOURPLATE_WALLs, 1, Matprop_, 0, TH, TH,)

            Next


        Catch ex As Exception
            ' A name that CDbl cannot parse throws here. The message box shows the exception, and
            ' items later in the list are not processed.
            MessageBox.Show(ex.ToString())
        End Try
        ' Returns the shared status field rather than retPROP, so the SetShell return codes never
        ' reach the caller.
        Return mycallresult_int
    End Function

    ''' <summary>
    ''' SAP2000 twin of the CSiBridge area routine: it uses the same templates, the same CDbl
    ''' parsing of the name as thickness, and three SetShell calls with identical arguments.
    ''' </summary>
    Public Function Create_profilesAREA(CSiWriter As SAP2000v1.cSapModel, listNames_Profiles As List(Of Info_PropArea)) As Integer
        Try
            CSiWriter.SetPresentUnits(SAP2000v1.eUnits.kgf_mm_C)
            '--------------------

            Dim retPROP As Integer = -1

            For Each myitem In listNames_Profiles
                'Porfile
                Dim ProfileName_ = myitem.name
                Dim Matprop_ = myitem.matprop

                ' A name such as "12.5" gives TS_12.5_mm (printed with the current culture's
                ' decimal separator), and the thickness becomes 12.5 mm.
                Dim NAME_CONTOURPLATE_SLABs = String.Format(NAME_CONTOURPLATE_SLAB, CDbl(ProfileName_))
                Dim NAME_CONTOURPLATE_PLATEs = String.Format(NAME_CONTOURPLATE_PLATE, CDbl(ProfileName_))
                Dim NAME_CONTOURPLATE_WALLs = String.Format(NAME_CONTOURPLATE_WALL, CDbl(ProfileName_))

                Dim TH As Double = CDbl(ProfileName_)
                retPROP = CSiWriter.PropArea.SetShell(NAME_CONTOURPLATE_SLABs, 1, Matprop_, 0, TH, TH,)
                retPROP = CSiWriter.PropArea.SetShell(NAME_CONTOURPLATE_PLATEs, 1, Matprop_, 0, TH, TH,)
                retPROP = CSiWriter.PropArea.SetShell(NAME_CONTOURPLATE_WALLs, 1, Matprop_, 0, TH, TH,)

            Next

        Catch ex As Exception
            ' The exception text is shown and the remaining items are skipped. Properties created
            ' for earlier items remain in the model.
            MessageBox.Show(ex.ToString())
        End Try
        Return mycallresult_int
    End Function

    ''' <summary>
    ''' ETABS area routine. Unlike the SAP2000 and CSiBridge versions, it creates slab and wall
    ''' properties through SetSlab and SetWall, and it returns the last API return code instead of
    ''' the shared field.
    ''' </summary>
    Public Function Create_profilesAREA(CSiWriter As ETABSv1.cSapModel, listNames_Profiles As List(Of Info_PropArea)) As Integer
        ' Declared outside the Try so it can be returned after a caught exception. With an empty
        ' list, or a failure before the first API call, the method returns -1.
        Dim retPROP As Integer = -1
        Try
            CSiWriter.SetPresentUnits(ETABSv1.eUnits.kgf_mm_C)
            '--------------------


            For Each myitem In listNames_Profiles
                'Porfile
                Dim ProfileName_ = myitem.name
                Dim Matprop_ = myitem.matprop

                ' The test looks for "PL" anywhere in the name, but Substring(2) always drops the
                ' first two characters. For example, "PL20" becomes "20". A name with "PL"
                ' elsewhere loses its first two characters instead and may then fail CDbl.
                If ProfileName_.Contains("PL") Then ProfileName_ = ProfileName_.Substring(2)

                ' The name must now parse as a number; otherwise CDbl throws, the message box
                ' appears and the remaining items are skipped.
                Dim NAME_CONTOURPLATE_SLABs = String.Format(NAME_CONTOURPLATE_SLAB, CDbl(ProfileName_))
                Dim NAME_CONTOURPLATE_PLATEs = String.Format(NAME_CONTOURPLATE_PLATE, CDbl(ProfileName_))
                Dim NAME_CONTOURPLATE_WALLs = String.Format(NAME_CONTOURPLATE_WALL, CDbl(ProfileName_))

                ' The slab and plate names both become ETABS slab properties of type Slab, while
                ' the wall name becomes a Specified wall. All three are thin shells with the
                ' parsed thickness. The calls run in the order slab, wall, plate, so the value
                ' returned reflects the plate call of the last item.
                retPROP = CSiWriter.PropArea.SetSlab(NAME_CONTOURPLATE_SLABs, ETABSv1.eSlabType.Slab, ETABSv1.eShellType.ShellThin, Matprop_, CDbl(ProfileName_))
                retPROP = CSiWriter.PropArea.SetWall(NAME_CONTOURPLATE_WALLs, ETABSv1.eWallPropType.Specified, ETABSv1.eShellType.ShellThin, Matprop_, CDbl(ProfileName_))
                retPROP = CSiWriter.PropArea.SetSlab(NAME_CONTOURPLATE_PLATEs, ETABSv1.eSlabType.Slab, ETABSv1.eShellType.ShellThin, Matprop_, CDbl(ProfileName_))

            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        ' Return code of the last SetSlab call, or -1 as described above.
        Return retPROP
    End Function
    ''' <summary>
    ''' Reads one named frame section from a CSiBridge model according to its frame type and
    ''' returns, through DynamicName, a profile string built by the matching section class. For most
    ''' types the section object loads itself with Get_PropFrame and then builds the string with
    ''' GetDynamicName. Plate and rod sections are read directly through the API and named by
    ''' Get_SteelPlate or Get_SteelRod.
    ''' </summary>
    Protected Sub READING_A3_01_A_DIMENSIONES_BY_EFRAMETYPE(mycsimodel As CSiBridge1.cSapModel, ByRef frametype As CSiBridge1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
        ' This function fills DATABase by Frames, CONCRETE and STEEL dimensions'created in the model'
        Dim retPROP As Integer
        ' Holder for the plate, rod and non-prismatic API outputs. The API fills its properties
        ' through VB's ByRef copy-back when they are passed to GetPlate and GetRod.
        Dim infoName As New Info_PropFrame With {.Name = infoNameinfo}
        Try
            ' Any exception in the reads is caught and silently ignored. In that case, and for
            ' types with empty cases or no case at all, DynamicName keeps whatever the caller
            ' passed in.
            Select Case frametype
                ' Of all the branches, only the I-section builds its name with
                ' GetDynamicName(False); the others use the no-argument form.
                Case CSiBridge1.eFramePropType.I
                    Dim myprofil As New CPropFrame_Steel_I With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName(False)
                Case CSiBridge1.eFramePropType.Channel
                    Dim myprofil As New CPropFrame_SteelChannel_C With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.T
                    Dim myprofil As New CPropFrame_SteelTEE_T With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.Angle
                    Dim myprofil As New CPropFrame_SteelAngle_L With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.Box
                    Dim myprofil As New CPropFrame_SteelBox_P With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.Pipe
                    Dim myprofil As New CPropFrame_SteelPipe_CHS With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.Rectangular
                    Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.Circle
                    Dim myprofil As New CPropFrame_ConcreteCircle_D With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.BuiltupICoverplate
                    ' infoName.Name was set from infoNameinfo above, so these branches name the
                    ' section exactly as the earlier ones do. Their Get_PropFrame results are not
                    ' stored in retPROP.
                    Dim myprofil As New cPropFrame_I_COVERPLATE_I With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.PCCGirderI
                    Dim myprofil As New cPropFrame_PRECAST_I With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.Concrete_L
                    Dim myprofil As New CPropFrame_Concrete_RCL With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.FilledTube
                    Dim myprofil As New CPropFrame_ConcreteFilled_PL With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.ConcreteTee
                    Dim myprofil As New CPropFrame_Concrete_TEE With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.ConcreteBox
                    Dim myprofil As New CPropFrame_ConcreteBox_P With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.ConcretePipe
                    Dim myprofil As New CPropFrame_ConcretePipe_PD With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiBridge1.eFramePropType.SteelPlate
                    ' GetPlate fills material, depth T3, width T2, colour, notes and GUID into
                    ' infoName. Get_SteelPlate then writes the name from T3 and T2, and its 0 or 1
                    ' result goes into the shared status field.
                    retPROP = mycsimodel.PropFrame.GetPlate(infoName.Name, infoName.FileName, infoName.Matprop, infoName.T3, infoName.T2, infoName.Color, infoName.Notes, infoName.GUID)
                    mycallresult_int = Get_SteelPlate(DynamicName, infoName.T3, infoName.T2)
                Case CSiBridge1.eFramePropType.SteelRod
                    ' Rod sections have only a diameter, T3, so the name is built from that one
                    ' value, and Get_SteelRod's result is stored in the shared field.
                    retPROP = mycsimodel.PropFrame.GetRod(infoName.Name, infoName.FileName, infoName.Matprop, infoName.T3, infoName.Color, infoName.Notes, infoName.GUID)
                    mycallresult_int = Get_SteelRod(DynamicName, infoName.T3)
                Case CSiBridge1.eFramePropType.Variable
                    ' Non-prismatic sections are read into a second holder, and no DynamicName is
                    ' produced for them. The only outcome is that the API return code of
                    ' GetNonPrismatic becomes the shared status value.
                    Dim infoName2 As New Info_PropFrame With {.Name = infoName.Name}
                    retPROP = mycsimodel.PropFrame.GetNonPrismatic(infoName2.Name, infoName2.NonPris_NumberItems,
                       infoName2.NonPris_StartSEC, infoName2.NonPris_EndSEC, infoName2.NonPris_MyLength,
                       infoName2.NonPris_MyTypee, infoName2.NonPris_EI33, infoName2.NonPris_EI22, infoName2.Color,
                       infoName2.Notes, infoName2.GUID)

                    mycallresult_int = retPROP
                ' These frame types have empty cases: they match but do nothing, leaving
                ' DynamicName and the shared status unchanged.
                Case CSiBridge1.eFramePropType.DblAngle
                Case CSiBridge1.eFramePropType.General
                Case CSiBridge1.eFramePropType.DbChannel
                Case CSiBridge1.eFramePropType.Auto
                Case CSiBridge1.eFramePropType.SD
                Case CSiBridge1.eFramePropType.PCCGirderU
                Case CSiBridge1.eFramePropType.BuiltupIHybrid
                Case CSiBridge1.eFramePropType.BuiltupUHybrid
                Case CSiBridge1.eFramePropType.ConcreteCross
            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' CSiAPIv1 version of the frame-section reader, with the same type-to-class mapping as the
    ''' CSiBridge overload. No Variable case is listed, so in this overload non-prismatic sections,
    ''' like the other unlisted types, leave DynamicName and the status field unchanged.
    ''' </summary>
    Protected Sub READING_A3_01_A_DIMENSIONES_BY_EFRAMETYPE(mycsimodel As CSiAPIv1.cSapModel, ByRef frametype As CSiAPIv1.eFramePropType, infoNameinfo As String, ByRef DynamicName As String)
        ' This function fills DATABase by Frames, CONCRETE and STEEL dimensions'created in the model' 
        Dim retPROP As Integer
        Dim infoName As New Info_PropFrame With {.Name = infoNameinfo}
        Try
            Select Case frametype
                Case CSiAPIv1.eFramePropType.I
                    Dim myprofil As New CPropFrame_Steel_I With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName(False)
                Case CSiAPIv1.eFramePropType.Channel
                    Dim myprofil As New CPropFrame_SteelChannel_C With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.T
                    Dim myprofil As New CPropFrame_SteelTEE_T With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.Angle
                    Dim myprofil As New CPropFrame_SteelAngle_L With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.Box
                    Dim myprofil As New CPropFrame_SteelBox_P With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.Pipe
                    Dim myprofil As New CPropFrame_SteelPipe_CHS With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.Rectangular
                    Dim myprofil As New CPropFrame_ConcreteRectangle_PL With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.Circle
                    Dim myprofil As New CPropFrame_ConcreteCircle_D With {.ProfileName = infoNameinfo}
                    retPROP = myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.BuiltupICoverplate
                    Dim myprofil As New cPropFrame_I_COVERPLATE_I With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.PCCGirderI
                    Dim myprofil As New cPropFrame_PRECAST_I With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.Concrete_L
                    Dim myprofil As New CPropFrame_Concrete_RCL With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.FilledTube
                    Dim myprofil As New CPropFrame_ConcreteFilled_PL With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.ConcreteTee
                    Dim myprofil As New CPropFrame_Concrete_TEE With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.ConcreteBox
                    Dim myprofil As New CPropFrame_ConcreteBox_P With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.ConcretePipe
                    Dim myprofil As New CPropFrame_ConcretePipe_PD With {.ProfileName = infoName.Name}
                    myprofil.Get_PropFrame(mycsimodel)
                    DynamicName = myprofil.GetDynamicName()
                Case CSiAPIv1.eFramePropType.SteelPlate
                    retPROP = mycsimodel.PropFrame.GetPlate(infoName.Name, infoName.FileName, infoName.Matprop, infoName.T3, infoName.T2, infoName.Color, infoName.Notes, infoName.GUID)
                    ' Plate naming depends on T3 from GetPlate. If the read returned no positive
                    ' depth, Get_SteelPlate returns 1 and leaves DynamicName untouched.
                    mycallresult_int = Get_SteelPlate(DynamicName, infoName.T3, infoName.T2)
                Case CSiAPIv1.eFramePropType.SteelRod
                    retPROP = mycsimodel.PropFrame.GetRod(infoName.Name, infoName.FileName, infoName.Matprop, infoName.T3, infoName.Color, infoName.Notes, infoName.GUID)
                    mycallresult_int = Get_SteelRod(DynamicName, infoName.T3)
                ' Empty cases: these types match but produce no name and no status change.
                Case CSiAPIv1.eFramePropType.DblAngle
                Case CSiAPIv1.eFramePropType.PCCGirderU
                Case CSiAPIv1.eFramePropType.BuiltupIHybrid
                Case CSiAPIv1.eFramePropType.BuiltupUHybrid
                Case CSiAPIv1.eFramePropType.ConcreteCross
            End Select
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Builds a plate profile string from depth T3 and width T2 and returns 0. For example, T3 =
    ''' 300 and T2 = 20 give "PLATE300*20". When T3 is zero or negative it returns 1 and does not
    ''' touch ProfileString_Dyn. T2 is never checked.
    ''' </summary>
    Public Function Get_SteelPlate(ByRef ProfileString_Dyn As String, T3 As Double, T2 As Double) As Integer
        If T3 > 0 Then
            ' Assigning to the function name sets the return value. Execution then falls through
            ' to End Function, which returns that 0.
            Get_SteelPlate = 0
            ProfileString_Dyn = String.Format("PLATE{0}*{1}", T3, T2)
        Else
            Return 1
        End If

    End Function
    ''' <summary>
    ''' Builds a rod profile string from the diameter and returns 0. For example, T3 = 25 gives
    ''' "ROD25". When T3 is zero or negative it returns 1 and leaves the string unchanged.
    ''' </summary>
    Public Function Get_SteelRod(ByRef ProfileString_Dyn As String, T3 As Double) As Integer
        If T3 > 0 Then
            Get_SteelRod = 0
            ProfileString_Dyn = String.Format("ROD{0}", T3)
        Else
            Return 1
        End If

    End Function

    ''' <summary>
    ''' Replaces the caller's dictionary with a new one and fills it with one Info_AreaObject per
    ''' area object name reported by the CSiBridge model. For each area it stores the GUID, the
    ''' assigned property, the thickness overwrite data and the corner point names.
    ''' </summary>
    Protected Sub FILL_DataBase_Info_AreaObjects(csimodel As CSiBridge1.cSapModel, ByRef SORD_IAREA As SortedDictionary(Of String, Info_AreaObject))

        Try

            ' The reference is reset before any API call, so the caller gets an empty dictionary
            ' even if GetNameList fails. The caller's original dictionary object is never changed.
            SORD_IAREA = New SortedDictionary(Of String, Info_AreaObject)()
            Dim returnCODE As Integer
            Dim mycssi_NumberNames As Integer = -1
            Dim mycssi_Names As String() = {}

            'area core of the [GRID]
            returnCODE = csimodel.AreaObj.GetNameList(mycssi_NumberNames, mycssi_Names)

            ' GetNameList fills both the count and the name array through ByRef arguments. The
            ' loop uses only the array, so an empty array gives an empty dictionary.
            For Each item_name In mycssi_Names
                Dim myItemI As New Info_AreaObject With {
                        .Name = item_name
                    }

                ' Each read below fills a field of myItemI through ByRef copy-back. The return
                ' codes land in returnCODE and are overwritten by the next call.
                returnCODE = csimodel.AreaObj.GetGUID(myItemI.Name, myItemI.GUID)

                returnCODE = csimodel.AreaObj.GetProperty(myItemI.Name, myItemI.PROPNAME)

                ' GetThickness returns the thickness type, the pattern name, its scale factor and
                ' the per-point thickness array in one call.
                returnCODE = csimodel.AreaObj.GetThickness(myItemI.Name, myItemI.ThicknessType, myItemI.ThicknessPattern,
                                                           myItemI.ThicknessPatternSF, myItemI.ThicknessArray)


                ' GetPoints gives the point count and the point names in the order the API returns
                ' them.
                returnCODE = csimodel.AreaObj.GetPoints(myItemI.Name, myItemI.POINTS_NUMBER, myItemI.POINTS_NAMES)

                ' Add throws on a key that is already present. That would jump to the Catch,
                ' leaving the dictionary holding only the areas added before it.
                SORD_IAREA.Add(myItemI.Name, myItemI)
            Next item_name

        Catch ex As Exception
            ' The exception text is shown to the user, and the partly filled dictionary stays in
            ' the caller's variable.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' CSiAPIv1 twin of the CSiBridge collector. It makes the same reset, the same reads per area
    ''' name and the same keyed insert into the caller's dictionary.
    ''' </summary>
    Protected Sub FILL_DataBase_Info_AreaObjects(csimodel As CSiAPIv1.cSapModel, ByRef SORD_IAREA As SortedDictionary(Of String, Info_AreaObject))

        Try

            ' A new dictionary is assigned to the caller's variable before the model is queried,
            ' so an early failure still leaves it empty rather than stale.
            SORD_IAREA = New SortedDictionary(Of String, Info_AreaObject)()
            Dim returnCODE As Integer
            Dim mycssi_NumberNames As Integer = -1
            Dim mycssi_Names As String() = {}

            'area core of the [GRID]
            returnCODE = csimodel.AreaObj.GetNameList(mycssi_NumberNames, mycssi_Names)

            For Each item_name In mycssi_Names
                Dim myItemI As New Info_AreaObject With {
                        .Name = item_name
                    }

                returnCODE = csimodel.AreaObj.GetGUID(myItemI.Name, myItemI.GUID)

                returnCODE = csimodel.AreaObj.GetProperty(myItemI.Name, myItemI.PROPNAME)

                returnCODE = csimodel.AreaObj.GetThickness(myItemI.Name, myItemI.ThicknessType, myItemI.ThicknessPattern,
                                                           myItemI.ThicknessPatternSF, myItemI.ThicknessArray)


                returnCODE = csimodel.AreaObj.GetPoints(myItemI.Name, myItemI.POINTS_NUMBER, myItemI.POINTS_NAMES)

                ' Keys are the area names from GetNameList. The SortedDictionary keeps them in
                ' ordinal-comparer order regardless of the model's list order.
                SORD_IAREA.Add(myItemI.Name, myItemI)
            Next item_name

        Catch ex As Exception
            ' Any API or insertion failure is shown to the user, and the areas read up to that
            ' point are kept.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub
End Class
End Namespace
