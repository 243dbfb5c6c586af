' Places a stirrup rebar component on each selected cast-in-situ beam, using the beam's solid to
' compute the stirrup polygon and two input positions. For each selected object it loads an
' attribute file into a new component, overrides the bar size, switches the work plane to the
' beam's coordinate system, builds the input from the solid points, inserts the component and
' restores the previous plane. The class constants give the component number, the attribute file
' and the expected part type.
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports BIMLINKvY.BIMLINK.InfoSTRU
Imports Tekla.Structures.Model
Imports Tekla.Structures

Namespace BIMLINK.Tester
    Public NotInheritable Class CLASS_REBAR_BEAM_RECTANGULAR_STIRRUP

#Region "ATTRIBUTES FOR DEFAULT COMPONENT"
        ' ATRIBUTOS DE LA CLASE DESTINO
        Private Const MAXELEMENTS As Integer = 1
        Private Const FULLNAME_CLASS As String = "Tekla.Structures.Model.Beam"
        Private Const BEAM_TYPE_ENUM As Beam.BeamTypeEnum = Beam.BeamTypeEnum.BEAM
        Private Const CASTUNIT_TYPE As Part.CastUnitTypeEnum = Part.CastUnitTypeEnum.CAST_UNIT_TYPE_CAST_IN_SITU

        ' ATRIBUTOS DEL CONECTOR
        Private Const COMPONENT_NUMBER As Integer = 30000067
        ''' <summary>
        ''' Attribute file loaded into each new component before the bar size override.
        ''' </summary>
        Private Const FILENAME_ATTRIBUTE_BASE As String = "standard"
#End Region

        ''' <summary>
        ''' Returns 0 once at least one component has been inserted, and -1 when the selection is
        ''' empty.
        ''' </summary>
        Public Shared Function APPLY_REBAR_(ByVal myTeklaModel As Model) As Integer
            Dim MyReturnCode As Integer = -1

            '<---------------------------------- SELECT ELEMENTS THAT COMPLY WITH THE AUTORIZED CLASS 'Tekla.Structures.Model.Beam' ---------------------------------->
            Dim MYSELECTOR As Tekla.Structures.Model.UI.ModelObjectSelector = New Tekla.Structures.Model.UI.ModelObjectSelector()
            Dim OBJECTS_ENUMERATOR As ModelObjectEnumerator = MYSELECTOR.GetSelectedObjects()

            '<---------------------------------- SET SELECTION FILTERS ACCORDING TO AUTHORIZED CLASSES ---------------------------------->
            Dim CONSTRAINTS_PASSED As Boolean = Object.Equals(MAXELEMENTS, OBJECTS_ENUMERATOR.GetSize)
            Dim CONSTRAINTS_PASSED2 As Boolean = OBJECTS_ENUMERATOR.Current IsNot Nothing AndAlso Object.Equals(FULLNAME_CLASS, OBJECTS_ENUMERATOR.Current.GetType().FullName)
            Dim CONSTRAINTS_PASSED3 As Boolean = OBJECTS_ENUMERATOR.Current IsNot Nothing AndAlso Object.Equals(BEAM_TYPE_ENUM, DirectCast(OBJECTS_ENUMERATOR.Current, Beam).Type)
            Dim CONSTRAINTS_PASSED4 As Boolean = OBJECTS_ENUMERATOR.Current IsNot Nothing AndAlso Object.Equals(CASTUNIT_TYPE, DirectCast(DirectCast(OBJECTS_ENUMERATOR.Current, Beam), Part).CastUnitType)


            Dim Local_STRUCTURAL_panel As Beam
            Dim COMPONENT As Tekla.Structures.Model.Component
            Dim COMPONENT_INPUT As ComponentInput

            While (OBJECTS_ENUMERATOR.MoveNext())
                ' The implicit conversion requires every selected object to be a Beam; anything
                ' else throws, and no handler in this method catches it.
                Local_STRUCTURAL_panel = OBJECTS_ENUMERATOR.Current
                COMPONENT = New Tekla.Structures.Model.Component

                With COMPONENT
                    .Number = COMPONENT_NUMBER
                    .LoadAttributesFromFile(FILENAME_ATTRIBUTE_BASE)
                    ' Set after the attribute file is loaded, so this value replaces the file's
                    ' bar1_size.
                    .SetAttribute("bar1_size", "8")
                End With

                ' The current plane is saved for restoring later; the beam's plane must be active
                ' before GetSolid so the solid and the stirrup points are in the beam's local
                ' coordinates.
                Dim OLD_WorkPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                Dim MyTransformPlane As New TransformationPlane(DirectCast(Local_STRUCTURAL_panel, Beam).GetCoordinateSystem)
                myTeklaModel.GetWorkPlaneHandler.SetCurrentTransformationPlane(MyTransformPlane)

                Dim myTeklaSolid As Solid = DirectCast(Local_STRUCTURAL_panel, Part).GetSolid()
                Dim stirrupPoints As New BIMLINKvY.BIMLINK.TEKLACOMPONENTS.sTeklaPoints
                stirrupPoints = stirrupPoints.get_5_StartPoints_for_beam_stirrup(myTeklaSolid)

                COMPONENT_INPUT = New ComponentInput()
                COMPONENT_INPUT.AddInputObject(Local_STRUCTURAL_panel)
                COMPONENT_INPUT.AddInputPolygon(stirrupPoints.PoligonStirrupPoints)
                COMPONENT_INPUT.AddTwoInputPositions(stirrupPoints.StartPoint, stirrupPoints.EndPoint)

                COMPONENT.SetComponentInput(COMPONENT_INPUT)
                COMPONENT.Insert()

                ' Restored before committing, so later calls and the next iteration start from the
                ' saved plane rather than from this beam's.
                myTeklaModel.GetWorkPlaneHandler.SetCurrentTransformationPlane(OLD_WorkPlane)
                myTeklaModel.CommitChanges()
                MyReturnCode = 0
                myTeklaModel.CommitChanges()


            End While


            APPLY_REBAR_ = MyReturnCode
        End Function


        'SAMPLE ToRef
        Public Shared Function APPLY_ATTRIBUTES() As Integer
            ' Returns the constant 2 and touches no model state.
            APPLY_ATTRIBUTES = 2
        End Function


    End Class
End Namespace
