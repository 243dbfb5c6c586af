' Inserts a column reinforcement component on each selected cast-in-situ column whose profile
' string starts with "D". Each selected object is tested for type name, beam type, cast unit type
' and profile prefix, and on a full match gets a component with the class's number and attribute
' file, followed by a commit. Any exception ends the loop and is shown in a message box.
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports Tekla.Structures.Model
Imports Tekla.Structures

Namespace BIMLINK.Tester
    Public NotInheritable Class CLASS_REBAR_COLUMN_CIRCULAR

#Region "ATTRIBUTES FOR DEFAULT COMPONENT"
        ' ATRIBUTOS DE LA CLASE DESTINO
        Private Const MAXELEMENTS As Integer = 1
        Private Const FULLNAME_CLASS As String = "Tekla.Structures.Model.Beam"
        Private Const BEAM_TYPE_ENUM As Beam.BeamTypeEnum = Beam.BeamTypeEnum.COLUMN
        Private Const CASTUNIT_TYPE As Part.CastUnitTypeEnum = Part.CastUnitTypeEnum.CAST_UNIT_TYPE_CAST_IN_SITU

        ' ATRIBUTOS DEL CONECTOR
        Private Const COMPONENT_NUMBER As Integer = 30000082
        Private Const FILENAME_ATTRIBUTE_BASE As String = "standard83_D_8D20"
#End Region


        ''' <summary>
        ''' MyReturnCode is never changed, so the result is -1 whether or not components were
        ''' inserted.
        ''' </summary>
        Public Shared Function APPLY_REBAR_(ByVal myTeklaModel As Model) As Integer
            Dim MyReturnCode As Integer = -1
            '<---------------------------------- SELECT ELEMENTS THAT COMPLY WITH THE AUTORIZED CLASS 'Tekla.Structures.Model.Beam' ---------------------------------->
            Try


                Dim MYSELECTOR As Tekla.Structures.Model.UI.ModelObjectSelector = New Tekla.Structures.Model.UI.ModelObjectSelector()
                Dim OBJECTS_ENUMERATOR As ModelObjectEnumerator = MYSELECTOR.GetSelectedObjects()
                Dim CONSTRAINTS_PASSED As Boolean = Object.Equals(MAXELEMENTS, OBJECTS_ENUMERATOR.GetSize)

                While (OBJECTS_ENUMERATOR.MoveNext())
                    Dim CONSTRAINTS_PASSED2 As Boolean = Object.Equals(FULLNAME_CLASS, OBJECTS_ENUMERATOR.Current.GetType().FullName)
                    ' These DirectCasts run before the combined test, so a selected object that is
                    ' not a Beam throws here and the Catch stops processing the rest of the
                    ' selection.
                    Dim CONSTRAINTS_PASSED3 As Boolean = Object.Equals(BEAM_TYPE_ENUM, DirectCast(OBJECTS_ENUMERATOR.Current, Beam).Type)
                    Dim CONSTRAINTS_PASSED4 As Boolean = Object.Equals(CASTUNIT_TYPE, DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, Beam), Part).CastUnitType)
                    ' Substring(0, 1) throws on an empty profile string, which also ends the loop
                    ' through the Catch; a profile such as "D500" passes.
                    Dim CONSTRAINTS_PASSED5 As Boolean = Object.Equals("D", DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, Beam), Part).Profile.ProfileString.Substring(0, 1))

                    If CONSTRAINTS_PASSED2 AndAlso CONSTRAINTS_PASSED3 AndAlso CONSTRAINTS_PASSED4 AndAlso CONSTRAINTS_PASSED5 Then
                        Dim BEAM_FOR_REBAR_COLUMN As Beam = DirectCast(OBJECTS_ENUMERATOR.Current, Beam)
                        Dim COMPONENT As Tekla.Structures.Model.Component = New Tekla.Structures.Model.Component
                        COMPONENT.Number = COMPONENT_NUMBER ' REINFORCMENT COMPONENT
                        COMPONENT.LoadAttributesFromFile(FILENAME_ATTRIBUTE_BASE)

                        Dim comp_in As ComponentInput = New ComponentInput()
                        comp_in.AddInputObject(BEAM_FOR_REBAR_COLUMN)

                        COMPONENT.SetComponentInput(comp_in)
                        COMPONENT.Insert()
                        ' Committed per column, so components inserted before a later exception
                        ' stay in the model.
                        myTeklaModel.CommitChanges()
                    End If

                End While

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try


            APPLY_REBAR_ = MyReturnCode
        End Function


    End Class
End Namespace
