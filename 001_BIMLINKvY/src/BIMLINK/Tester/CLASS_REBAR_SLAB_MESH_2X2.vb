' Inserts a slab reinforcement component on each selected object, treating it as a ContourPlate.
' Each component gets the class's number and attribute file, then APPLY_ATTRIBUTES overrides one
' attribute before the input is set, the component inserted and the model committed.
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
    Public NotInheritable Class CLASS_REBAR_SLAB_MESH_2X2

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
        ''' The result stays -1, so callers cannot tell from it whether any component was inserted.
        ''' </summary>
        Public Shared Function APPLY_REBAR_(ByVal myTeklaModel As Model) As Integer
            'RETURN

            Dim MyReturnCode As Integer = -1

            '<---------------------------------- SELECT ELEMENTS THAT COMPLY WITH THE AUTORIZED CLASS 'Tekla.Structures.Model.Beam' ---------------------------------->
            Dim MYSELECTOR As Tekla.Structures.Model.UI.ModelObjectSelector = New Tekla.Structures.Model.UI.ModelObjectSelector()
            Dim OBJECTS_ENUMERATOR As ModelObjectEnumerator = MYSELECTOR.GetSelectedObjects()

            '<---------------------------------- SET SELECTION FILTERS ACCORDING TO AUTHORIZED CLASSES ---------------------------------->
            Dim CONSTRAINTS_PASSED As Boolean = Object.Equals(MAXELEMENTS, OBJECTS_ENUMERATOR.GetSize)
            Dim CONSTRAINTS_PASSED2 As Boolean = OBJECTS_ENUMERATOR.Current IsNot Nothing AndAlso Object.Equals(FULLNAME_CLASS, OBJECTS_ENUMERATOR.Current.GetType().FullName)
            Dim CONSTRAINTS_PASSED3 As Boolean = TypeOf OBJECTS_ENUMERATOR.Current Is MODELESTRUCTURAL.ContourPlate AndAlso Object.Equals(BEAM_TYPE_ENUM, DirectCast(OBJECTS_ENUMERATOR.Current, MODELESTRUCTURAL.ContourPlate).Type)
            Dim CONSTRAINTS_PASSED4 As Boolean = TypeOf OBJECTS_ENUMERATOR.Current Is MODELESTRUCTURAL.ContourPlate AndAlso Object.Equals(CASTUNIT_TYPE, DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, MODELESTRUCTURAL.ContourPlate), MODELESTRUCTURAL.Part).CastUnitType)

            Dim Local_STRUCTURAL_PANEL As MODELESTRUCTURAL.ContourPlate
            Dim COMPONENT As MODELESTRUCTURAL.Component
            Dim COMPONENT_INPUT As ComponentInput


            While (OBJECTS_ENUMERATOR.MoveNext())
                ' Assigning to a ContourPlate variable requires every selected object to be one;
                ' any other part type throws, and nothing in this method catches it.
                Local_STRUCTURAL_PANEL = OBJECTS_ENUMERATOR.Current


                COMPONENT = New MODELESTRUCTURAL.Component

                With COMPONENT
                    .Number = COMPONENT_NUMBER
                    ' The attribute file loads first so APPLY_ATTRIBUTES can override one of its
                    ' values afterwards; reversing the order would let the file's value win.
                    .LoadAttributesFromFile(FILENAME_ATTRIBUTE_BASE)

                    APPLY_ATTRIBUTES(COMPONENT)
                End With

                COMPONENT_INPUT = New ComponentInput()
                COMPONENT_INPUT.AddInputObject(Local_STRUCTURAL_PANEL)
                COMPONENT.SetComponentInput(COMPONENT_INPUT)
                ' Insert needs the component input set first; each insert is then committed on its
                ' own.
                COMPONENT.Insert()


                myTeklaModel.CommitChanges()
            End While


            APPLY_REBAR_ = MyReturnCode
        End Function
        Public Shared Function APPLY_ATTRIBUTES(ByRef component As Tekla.Structures.Model.Component) As Integer
            ' Sets the get_menu attribute to a fixed menu name and returns 1 regardless;
            ' APPLY_REBAR_ discards the value.
            component.SetAttribute("get_menu", "EC2_REINF_50X90_BASE_2")

            APPLY_ATTRIBUTES = 1
        End Function

    End Class
End Namespace
