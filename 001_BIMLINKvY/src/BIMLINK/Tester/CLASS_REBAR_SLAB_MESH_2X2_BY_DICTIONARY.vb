' Inserts a slab reinforcement component on a selected cast-in-situ slab in the same sequence as
' CLASS_REBAR_SLAB_MESH_2X2: number, attribute file, a fixed attribute override, input, insert,
' commit. Unlike that class, objects are filtered inside the loop, and the loop runs only for a
' single-object selection. A dictionary of cTeklaComponent18 entries is passed in with the model,
' and APPLY_ATTRIBUTES has an overload that takes one such entry.
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports BIMLINKvY.BIMLINK.CLASS_MESSAGES
Imports System.Windows.Forms
Imports Tekla.Structures
Imports Tekla.Structures.Solid
Imports Tekla.Structures.Geometry3d
Imports MODELESTRUCTURAL = Tekla.Structures.Model
Imports Tekla.Structures.Model
Imports Tekla.Structures.Model.UI


Namespace BIMLINK.Tester
    Public NotInheritable Class CLASS_REBAR_SLAB_MESH_2X2_BY_DICTIONARY

#Region "ATTRIBUTES FOR DEFAULT COMPONENT"
        ' ATRIBUTOS DE LA CLASE DESTINO
        Private Const MAXELEMENTS As Integer = 1
        Private Const FULLNAME_CLASS As String = "Tekla.Structures.Model.ContourPlate"
        Private Const BEAM_TYPE_ENUM As MODELESTRUCTURAL.ContourPlate.ContourPlateTypeEnum = MODELESTRUCTURAL.ContourPlate.ContourPlateTypeEnum.SLAB
        Private Const CASTUNIT_TYPE As MODELESTRUCTURAL.Part.CastUnitTypeEnum = MODELESTRUCTURAL.Part.CastUnitTypeEnum.CAST_UNIT_TYPE_CAST_IN_SITU

        ' ATRIBUTOS DEL CONECTOR
        Private Const COMPONENT_NUMBER As Integer = 30000018
        Private Const FILENAME_ATTRIBUTE_BASE As String = "standard"
#End Region


        ''' <summary>
        ''' Returns -1 in every path.
        ''' </summary>
        Public Shared Function APPLY_REBAR_(ByVal myTeklaModel As Model, book As Dictionary(Of String, cTeklaComponent18)) As Integer


            Dim MyReturnCode As Integer = -1

            '<---------------------------------- SELECT ELEMENTS THAT COMPLY WITH THE AUTORIZED CLASS 'Tekla.Structures.Model.Beam' ---------------------------------->
            Dim MYSELECTOR As Tekla.Structures.Model.UI.ModelObjectSelector = New Tekla.Structures.Model.UI.ModelObjectSelector()
            Dim OBJECTS_ENUMERATOR As ModelObjectEnumerator = MYSELECTOR.GetSelectedObjects()

            '<---------------------------------- SET SELECTION FILTERS ACCORDING TO AUTHORIZED CLASSES ---------------------------------->
            Dim CONSTRAINTS_PASSED As Boolean = Object.Equals(MAXELEMENTS, OBJECTS_ENUMERATOR.GetSize)
            Dim CONSTRAINTS_PASSED2 As Boolean
            Dim CONSTRAINTS_PASSED3 As Boolean
            Dim CONSTRAINTS_PASSED4 As Boolean

            Dim Local_STRUCTURAL_PANEL As MODELESTRUCTURAL.ContourPlate
            Dim COMPONENT As MODELESTRUCTURAL.Component
            Dim COMPONENT_INPUT As ComponentInput


            ' AndAlso short-circuits: with a selection size other than one, MoveNext is never
            ' called and nothing is inserted; three selected slabs give GetSize 3 and zero
            ' inserts.
            While (CONSTRAINTS_PASSED AndAlso OBJECTS_ENUMERATOR.MoveNext())
                ' Objects that are not cast-in-situ slabs are skipped before the cast.
                CONSTRAINTS_PASSED2 = Object.Equals(FULLNAME_CLASS, OBJECTS_ENUMERATOR.Current.GetType().FullName)
                If Not CONSTRAINTS_PASSED2 Then Continue While
                ' The cast is reached only after the type-name check, so it cannot fail on a
                ' non-ContourPlate; plates of another plate type or cast unit type are skipped by
                ' the next test.
                CONSTRAINTS_PASSED3 = Object.Equals(BEAM_TYPE_ENUM, DirectCast(OBJECTS_ENUMERATOR.Current, MODELESTRUCTURAL.ContourPlate).Type)
                CONSTRAINTS_PASSED4 = Object.Equals(CASTUNIT_TYPE, DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, MODELESTRUCTURAL.ContourPlate), MODELESTRUCTURAL.Part).CastUnitType)
                If Not (CONSTRAINTS_PASSED3 AndAlso CONSTRAINTS_PASSED4) Then Continue While
                Local_STRUCTURAL_PANEL = OBJECTS_ENUMERATOR.Current


                COMPONENT = New MODELESTRUCTURAL.Component

                With COMPONENT
                    .Number = COMPONENT_NUMBER
                    ' Loaded before APPLY_ATTRIBUTES so the override is the value kept.
                    .LoadAttributesFromFile(FILENAME_ATTRIBUTE_BASE)

                    APPLY_ATTRIBUTES(COMPONENT)
                End With

                COMPONENT_INPUT = New ComponentInput()
                COMPONENT_INPUT.AddInputObject(Local_STRUCTURAL_PANEL)
                COMPONENT.SetComponentInput(COMPONENT_INPUT)
                COMPONENT.Insert()


                myTeklaModel.CommitChanges()
            End While


            APPLY_REBAR_ = MyReturnCode
        End Function
        ''' <summary>
        ''' Sets the get_menu attribute to a fixed value and returns 1.
        ''' </summary>
        Public Shared Function APPLY_ATTRIBUTES(ByRef component As Tekla.Structures.Model.Component) As Integer
            component.SetAttribute("get_menu", "EC2_REINF_50X90_BASE_2")


            APPLY_ATTRIBUTES = 1
        End Function
        ''' <summary>
        ''' Overload taking one cTeklaComponent18 entry; it sets the same fixed get_menu value as
        ''' the one-argument version and returns 1.
        ''' </summary>
        Public Shared Function APPLY_ATTRIBUTES(ByRef component As Tekla.Structures.Model.Component, sInfo_component As cTeklaComponent18) As Integer
            component.SetAttribute("get_menu", "EC2_REINF_50X90_BASE_2")

            APPLY_ATTRIBUTES = 1
        End Function

    End Class
End Namespace
