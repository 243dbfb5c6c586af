' Inserts a reinforcement component on a single selected cast-in-situ column, using a fixed
' component number and attribute file. The selection size is checked once, and each object is
' checked for type name, beam type and cast unit type; objects failing any check are skipped with
' Continue While. No Try block surrounds the loop, so exceptions from the casts, the profile read
' or the insert reach the caller.
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports Tekla.Structures.Model
Imports Tekla.Structures
Imports Tekla.Structures.Solid
Imports Tekla.Structures.Geometry3d


Namespace BIMLINK.Tester
    Public NotInheritable Class CLASS_REBAR_COLUMN_RECTANGULAR

#Region "ATTRIBUTES FOR DEFAULT COMPONENT"
        ' ATRIBUTOS DE LA CLASE DESTINO
        Private Const MAXELEMENTS As Integer = 1
        Private Const FULLNAME_CLASS As String = "Tekla.Structures.Model.Beam"
        Private Const BEAM_TYPE_ENUM As Beam.BeamTypeEnum = Beam.BeamTypeEnum.COLUMN 'COLUMNA
        Private Const CASTUNIT_TYPE As Part.CastUnitTypeEnum = Part.CastUnitTypeEnum.CAST_UNIT_TYPE_CAST_IN_SITU

        ' ATRIBUTOS DEL CONECTOR
        Private Const COMPONENT_NUMBER As Integer = 30000083
        Private Const FILENAME_ATTRIBUTE_BASE As String = "EC_REINF_20D25"
#End Region


        Public Shared Function APPLY_REBAR_(ByVal myTeklaModel As Model) As Integer
            'RETURN

            Dim MyReturnCode As Integer = -1
            '<---------------------------------- SELECT ELEMENTS THAT COMPLY WITH THE AUTORIZED CLASS 'Tekla.Structures.Model.Beam' ---------------------------------->
            Dim MYSELECTOR As Tekla.Structures.Model.UI.ModelObjectSelector = New Tekla.Structures.Model.UI.ModelObjectSelector()
            Dim OBJECTS_ENUMERATOR As ModelObjectEnumerator = MYSELECTOR.GetSelectedObjects()
            ' Exactly one object must be selected: with two columns selected GetSize is 2, this is
            ' False, and the loop skips both.
            Dim CONSTRAINTS_PASSED As Boolean = Object.Equals(MAXELEMENTS, OBJECTS_ENUMERATOR.GetSize)

            Dim NEW_CONNECTOR As Tekla.Structures.Model.Component
            Dim Local_STRUCTURAL_PANEL As Beam
            Dim CONNECTOR_INPUT As ComponentInput

            While (OBJECTS_ENUMERATOR.MoveNext())
                Dim CONSTRAINTS_PASSED2 As Boolean = Object.Equals(FULLNAME_CLASS, OBJECTS_ENUMERATOR.Current.GetType().FullName)
                ' DirectCast to Beam runs before the skip test, so a selected non-Beam throws
                ' InvalidCastException here instead of being skipped.
                Dim CONSTRAINTS_PASSED3 As Boolean = Object.Equals(BEAM_TYPE_ENUM, DirectCast(OBJECTS_ENUMERATOR.Current, Beam).Type)
                Dim CONSTRAINTS_PASSED4 As Boolean = Object.Equals(CASTUNIT_TYPE, DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, Beam), Part).CastUnitType)
                ' Substring(0, 1) throws on an empty profile string, before the skip test is
                ' reached.
                Dim CONSTRAINTS_PASSED5 As Boolean = Object.Equals("D", DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, Beam), Part).Profile.ProfileString.Substring(0, 1))
                If Not (CONSTRAINTS_PASSED AndAlso CONSTRAINTS_PASSED2 AndAlso CONSTRAINTS_PASSED3 AndAlso CONSTRAINTS_PASSED4) Then Continue While

                Local_STRUCTURAL_PANEL = OBJECTS_ENUMERATOR.Current
                NEW_CONNECTOR = New Tekla.Structures.Model.Component

                With NEW_CONNECTOR
                    .Number = COMPONENT_NUMBER
                    .LoadAttributesFromFile(FILENAME_ATTRIBUTE_BASE)
                End With

                CONNECTOR_INPUT = New ComponentInput()
                CONNECTOR_INPUT.AddInputObject(Local_STRUCTURAL_PANEL)

                NEW_CONNECTOR.SetComponentInput(CONNECTOR_INPUT)
                NEW_CONNECTOR.Insert()
                ' Each insert is committed at once; the result stays -1 however many components
                ' are inserted.
                myTeklaModel.CommitChanges()

            End While

            APPLY_REBAR_ = MyReturnCode
        End Function


    End Class
End Namespace
