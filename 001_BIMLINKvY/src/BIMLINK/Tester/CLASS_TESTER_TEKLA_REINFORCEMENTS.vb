' Builds concrete reinforcement in a Tekla Structures model on the objects the user has selected,
' by configuring and inserting numbered Tekla components. Each shared function reads the current
' selection through ModelObjectSelector and checks the object's exact runtime type name and its
' Beam or ContourPlate type; when a check fails, most of them show a Spanish MessageBox. Routines
' that derive points from a beam first make the beam's own coordinate system the current work
' plane, so the solid's bounding box is local. They then build the input points from it, insert
' the component, restore the saved plane and commit. Every function returns 0 once an insertion
' path has run and -1 otherwise; the n_ variants loop over all selected objects instead of
' requiring exactly one.
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS

Namespace BIMLINK.Tester
''' <summary>
''' Holds only shared functions and keeps no state between calls. Each function fetches the
''' selection afresh, works on the Model passed in and reports through its Integer result.
''' </summary>
Public NotInheritable Class CLASS_TESTER_TEKLA_REINFORCEMENTS
    ''' <summary>
    ''' Reinforces exactly one selected beam through an sInfoComponent70 helper. Field values go on
    ''' the helper and SetAttributes is called. getPoints_Bottom then derives three points from the
    ''' beam's local solid, and the helper's MyComponent70 receives the beam plus those points and
    ''' is inserted. Returns 0 after the commit. Returns -1 when the selection is empty, holds
    ''' several objects, is not a Beam, or is a Beam whose Type is not BEAM; each of those cases
    ''' shows one message box.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_BEAM_RECTANGULAR3_STIRRUP(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        ' -1 is kept on every path that ends in a message box; only the complete insertion path
        ' below overwrites it with 0.
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        ' The enumerator covers whatever is currently selected in the Tekla user interface, so the
        ' user must select the beam before this is called; nothing about the target is passed in
        ' as a parameter.
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        ' MoveNext places the enumerator on the first selected object so that e.Current can be
        ' read below. Its Boolean result is ignored because the GetSize test decides the branch.
        ' With an empty selection GetSize is 0, so only the message branch runs and e.Current is
        ' never touched.
        e.MoveNext()
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            ' The match is on the exact runtime type name, so an object of any other class, even
            ' one derived from Beam, goes to the message branch rather than being cast.
            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                ' The Beam class also carries a COLUMN type, which the column routine in this
                ' class tests for. Here only BeamTypeEnum.BEAM proceeds, and every other type gets
                ' the VIGA message.
                If CType(myBeam, Tekla.Structures.Model.Beam).Type = Beam.BeamTypeEnum.BEAM Then
                    '-----------------------------------------------------------------
                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    ' The saved plane above and this beam-based plane form a pair. Making the
                    ' beam's coordinate system current before GetSolid means the solid's
                    ' MinimumPoint and MaximumPoint, and every point derived from them, are in
                    ' beam-local axes. Skipping the switch would feed global coordinates into the
                    ' point calculation.
                    Dim OperationTransformationPlane As New TransformationPlane(myBeam.GetCoordinateSystem())
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)
                    '-----------------------------------------------------------------
                    Dim myBeamTeklaSolid As Solid = myBeam.GetSolid

                    '-----------------------------------------------------------------
                    Dim myC70 As New Tekla.Structures.Model.Component
                    Dim myReinforcementInfo As New sInfoComponent70(myC70)
                    ' All helper fields are assigned before SetAttributes runs; keep any added
                    ' field assignment above that call so the order stays the same.
                    myReinforcementInfo.bar1_no = 6
                    myReinforcementInfo.cc_side = 50
                    myReinforcementInfo.cc_bottom = 75
                    ' bar1_size is text, not a number, matching how every size attribute in this
                    ' class is passed as a string.
                    myReinforcementInfo.bar1_size = "20"


                    myReinforcementInfo.cc_start = 100
                    myReinforcementInfo.cc_end = -500
                    myReinforcementInfo.bar1_class = 3


                    '-----------------------------------------------------------------
                    Dim myC70P As sTeklaPoints
                    ' This fresh sTeklaPoints is replaced by the value getPoints_Bottom returns,
                    ' so its own contents are never read.
                    myC70P = New sTeklaPoints

                    '-----------------------------------------------------------------
                    myReinforcementInfo.SetAttributes()
                    ' The solid was captured after the work-plane switch, so the P1, P2 and P3
                    ' returned here are in the beam's local coordinates.
                    myC70P = myReinforcementInfo.getPoints_Bottom(myBeamTeklaSolid)
                    '-----------------------------------------------------------------
                    Dim myC70Input As New Tekla.Structures.Model.ComponentInput
                    ' ComponentInput keeps inputs in the order they are added: the beam first,
                    ' then the P1 and P2 pair, then P3 on its own. Reordering these calls changes
                    ' which input the component sees in each slot.
                    myC70Input.AddInputObject(myBeam)
                    '---------------------------------------------------------------------
                    myC70Input.AddTwoInputPositions(myC70P.P1, myC70P.P2)
                    myC70Input.AddOneInputPosition(myC70P.P3)
                    '--------------------------------------------------------------------
                    myReinforcementInfo.MyComponent70.SetComponentInput(myC70Input)
                    ' The inserted object is the helper's MyComponent70, which received the input
                    ' just above; in this routine myC70 is only handed to the helper's
                    ' constructor. After Insert the saved plane is restored and the model
                    ' committed, and only then does the result become 0.
                    myReinforcementInfo.MyComponent70.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("Este armado solo se aplica a elementos tipo VIGA")
                End If
            Else
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            ' Reached when GetSize is not 1: more than one object gets the one-at-a-time message,
            ' and zero objects get the please-select message.
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If


        ' 0 means the insert and commit statements ran; the Boolean that Insert returns is not
        ' consulted.
        Return myresult
    End Function
    ''' <summary>
    ''' Reinforces one selected beam by configuring the components directly. Component 30000070 is
    ''' inserted along the MinY side of the local bounding box, then inserted again after its points
    ''' move to MaxY and bar1_no drops to 2. Component 30000067 is then inserted with a
    ''' cross-section polygon and a span along local X. The body matches
    ''' TEKLA_REINFORCEMENT_BEAM_RECTANGULAR_STIRRUP statement for statement, so an edit to one is
    ''' not carried to the other.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_BEAM_RECTANGULAR2_STIRRUP(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        e.MoveNext()
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                ' Only BeamTypeEnum.BEAM proceeds; a selected column gets the VIGA message and a
                ' -1 result.
                If CType(myBeam, Tekla.Structures.Model.Beam).Type = Beam.BeamTypeEnum.BEAM Then
                    '-----------------------------------------------------------------
                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    ' The plane is taken from the ModelObject reference rather than the typed Beam
                    ' variable. Both refer to the same selected beam, so the local coordinate
                    ' system is the same.
                    Dim OperationTransformationPlane As New TransformationPlane(myTeklaModelObject.GetCoordinateSystem())
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)
                    '-----------------------------------------------------------------
                    Dim myBeamTeklaSolid As Solid = CType(myTeklaModelObject, Tekla.Structures.Model.Part).GetSolid
                    '-----------------------------------------------------------------
                    Dim myC70 As New Tekla.Structures.Model.Component
                    ' Number chooses which component is created, and LoadAttributesFromFile fills
                    ' its attributes from the file named standard. The three SetAttribute calls
                    ' that follow override individual values, so they must stay after the load.
                    myC70.Number = 30000070
                    myC70.LoadAttributesFromFile("standard")
                    myC70.SetAttribute("bar1_no", 4)
                    ' VB picks the SetAttribute overload from the literal: 4 goes as Integer and
                    ' 45.0 as Double, so writing 45 would send an Integer instead.
                    myC70.SetAttribute("cc_side", 45.0)
                    myC70.SetAttribute("cc_bottom", 45.0)

                    '-----------------------------------------------------------------
                    Dim pointC70_1 As New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z)
                    ' Worked example with a local box from (0, -150, -300) to (6000, 150, 300):
                    ' pointC70_1 is (0, -150, 300), this point is (6000, -150, 300) and the next
                    ' is (0, -150, -300). The first two run the whole local X length at MinY and
                    ' MaxZ; the third lies directly below the first at MinZ.
                    Dim pointC70_2 As New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MaximumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z)
                    Dim pointC70_3 As New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z)
                    '-----------------------------------------------------------------
                    Dim myC70Input As New Tekla.Structures.Model.ComponentInput
                    myC70Input.AddInputObject(myTeklaModelObject)
                    '---------------------------------------------------------------------
                    myC70Input.AddTwoInputPositions(pointC70_1, pointC70_2)
                    ' The beam goes in first, then the two-point pair, then the single point, in
                    ' the order the points were built.
                    myC70Input.AddOneInputPosition(pointC70_3)
                    '--------------------------------------------------------------------
                    myC70.SetComponentInput(myC70Input)
                    ' First insertion: bar1_no 4 with the three points at MinY.
                    myC70.Insert()
                    '----------------------------------------------------------
                    pointC70_1.Y = myBeamTeklaSolid.MaximumPoint.Y
                    pointC70_2.Y = myBeamTeklaSolid.MaximumPoint.Y
                    pointC70_3.Y = myBeamTeklaSolid.MaximumPoint.Y
                    myC70.SetAttribute("bar1_no", 2)
                    myC70.Insert()

                    Dim myC67 As New Tekla.Structures.Model.Component
                    ' Component 30000067 is created next; its own attribute file is loaded only
                    ' after its input has been attached, further down.
                    myC67.Number = 30000067
                    myC70.LoadAttributesFromFile("standard")
                    Dim myRebarPolygon As New Tekla.Structures.Model.Polygon
                    ' Polygon for the example box: (0, 150, -300), (0, 150, 300), (0, -150, 300),
                    ' (0, -150, -300), then (0, -150, -300) once more. Every entry sits in the
                    ' plane X = MinX and traces three sides of the cross-section, starting at the
                    ' MaxY, MinZ corner.
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MaximumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MaximumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z))
                    Dim myC67Input As New Tekla.Structures.Model.ComponentInput
                    myC67Input.AddInputObject(myTeklaModelObject)
                    myC67Input.AddInputPolygon(myRebarPolygon)
                    ' The two positions (MinX, 0, 0) and (MaxX, 0, 0) lie on the local X axis and
                    ' cover the solid's length: (0, 0, 0) to (6000, 0, 0) in the example.
                    myC67Input.AddTwoInputPositions(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, 0, 0), New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MaximumPoint.X, 0, 0))
                    myC67.SetComponentInput(myC67Input)
                    ' For this component the standard file is loaded after SetComponentInput, and
                    ' bar1_size "8" is set after the load, so the explicit size is the last value
                    ' applied.
                    myC67.LoadAttributesFromFile("standard")
                    myC67.SetAttribute("bar1_size", "8")
                    ' Both components are inserted before the saved plane is restored, so every
                    ' point used above is given while the beam-local plane is current.
                    myC67.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("Este armado solo se aplica a elementos tipo VIGA")
                End If
            Else
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            ' Zero or several selected objects end here with one message box and a -1 result.
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If


        Return myresult
    End Function
    ''' <summary>
    ''' Runs the same sequence as TEKLA_REINFORCEMENT_BEAM_RECTANGULAR2_STIRRUP. Component 30000070
    ''' is inserted twice, on the MinY and then the MaxY side of the beam's local box, and component
    ''' 30000067 is inserted once with a cross-section polygon. Returns 0 after the commit and -1
    ''' when the selection check or the beam-type check fails.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_BEAM_RECTANGULAR_STIRRUP(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        e.MoveNext()
        ' Exactly one selected object is required; GetSize counts the whole selection, not the
        ' items left after MoveNext.
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                If CType(myBeam, Tekla.Structures.Model.Beam).Type = Beam.BeamTypeEnum.BEAM Then
                    '-----------------------------------------------------------------
                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    ' The work-plane switch must come before GetSolid so that MinimumPoint and
                    ' MaximumPoint are local; the saved plane is restored only on this success
                    ' path, after all inserts.
                    Dim OperationTransformationPlane As New TransformationPlane(myTeklaModelObject.GetCoordinateSystem())
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)
                    '-----------------------------------------------------------------
                    Dim myBeamTeklaSolid As Solid = CType(myTeklaModelObject, Tekla.Structures.Model.Part).GetSolid
                    '-----------------------------------------------------------------
                    Dim myC70 As New Tekla.Structures.Model.Component
                    myC70.Number = 30000070
                    myC70.LoadAttributesFromFile("standard")
                    ' bar1_no 4 applies to the first insertion only; it is changed to 2 before the
                    ' second.
                    myC70.SetAttribute("bar1_no", 4)
                    myC70.SetAttribute("cc_side", 45.0)
                    myC70.SetAttribute("cc_bottom", 45.0)
                    '-----------------------------------------------------------------
                    Dim pointC70_1 As New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z)
                    Dim pointC70_2 As New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MaximumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z)
                    ' Example: a box from (0, -200, -250) to (4000, 200, 250) gives (0, -200,
                    ' 250), (4000, -200, 250) and (0, -200, -250) for the three points. After the
                    ' Y update below they become (0, 200, 250), (4000, 200, 250) and (0, 200,
                    ' -250).
                    Dim pointC70_3 As New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z)
                    '-----------------------------------------------------------------
                    Dim myC70Input As New Tekla.Structures.Model.ComponentInput
                    myC70Input.AddInputObject(myTeklaModelObject)
                    '---------------------------------------------------------------------
                    myC70Input.AddTwoInputPositions(pointC70_1, pointC70_2)
                    myC70Input.AddOneInputPosition(pointC70_3)
                    '--------------------------------------------------------------------
                    myC70.SetComponentInput(myC70Input)
                    myC70.Insert()
                    '----------------------------------------------------------
                    pointC70_1.Y = myBeamTeklaSolid.MaximumPoint.Y
                    ' pointC70_1 was moved just above; these two follow, so all three share Y =
                    ' MaxY before the second Insert.
                    pointC70_2.Y = myBeamTeklaSolid.MaximumPoint.Y
                    pointC70_3.Y = myBeamTeklaSolid.MaximumPoint.Y
                    myC70.SetAttribute("bar1_no", 2)
                    myC70.Insert()

                    Dim myC67 As New Tekla.Structures.Model.Component
                    myC67.Number = 30000067
                    myC70.LoadAttributesFromFile("standard")
                    Dim myRebarPolygon As New Tekla.Structures.Model.Polygon
                    ' The five polygon entries keep X = MinX throughout. In the example box they
                    ' are (0, 200, -250), (0, 200, 250), (0, -200, 250), (0, -200, -250) and the
                    ' same corner again.
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MaximumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MaximumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MaximumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z))
                    myRebarPolygon.Points.Add(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, myBeamTeklaSolid.MinimumPoint.Y, myBeamTeklaSolid.MinimumPoint.Z))
                    Dim myC67Input As New Tekla.Structures.Model.ComponentInput
                    myC67Input.AddInputObject(myTeklaModelObject)
                    myC67Input.AddInputPolygon(myRebarPolygon)
                    ' The span inputs run along local X at Y = 0 and Z = 0, from (0, 0, 0) to
                    ' (4000, 0, 0) in the example.
                    myC67Input.AddTwoInputPositions(New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MinimumPoint.X, 0, 0), New Tekla.Structures.Geometry3d.Point(myBeamTeklaSolid.MaximumPoint.X, 0, 0))
                    myC67.SetComponentInput(myC67Input)
                    myC67.LoadAttributesFromFile("standard")
                    ' bar1_size "8" is set after the standard file is loaded, so the explicit
                    ' value is applied last.
                    myC67.SetAttribute("bar1_size", "8")
                    myC67.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("Este armado solo se aplica a elementos tipo VIGA")
                End If
            Else
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If


        Return myresult
    End Function
    ''' <summary>
    ''' Inserts only component 30000067 on one selected beam. The polygon and the start and end
    ''' positions come from sTeklaPoints.get_5_StartPoints_for_beam_stirrup instead of being built
    ''' inline. Returns 0 after the commit, and -1 on any failed selection or type check.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_BEAM_RECTANGULAR_STIRRUP_ONLY(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        e.MoveNext()
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                If CType(myBeam, Tekla.Structures.Model.Beam).Type = Beam.BeamTypeEnum.BEAM Then
                    '-----------------------------------------------------------------
                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    Dim OperationTransformationPlane As New TransformationPlane(myTeklaModelObject.GetCoordinateSystem())
                    ' The local plane stays current while the solid is read and while the
                    ' component is inserted; it is restored right after Insert.
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)
                    '-----------------------------------------------------------------
                    Dim myBeamTeklaSolid As Solid = CType(myTeklaModelObject, Tekla.Structures.Model.Part).GetSolid
                    '-----------------------------------------------------------------

                    Dim myC67 As New Tekla.Structures.Model.Component
                    myC67.Number = 30000067
                    ' Here the attribute file is loaded before the input is attached; the size
                    ' override still comes after both.
                    myC67.LoadAttributesFromFile("standard")


                    Dim myC670_Points As New sTeklaPoints
                    ' The method is called on a fresh instance, and its return value replaces that
                    ' instance. The argument is the solid read in beam-local coordinates, so the
                    ' returned polygon and positions are local too.
                    myC670_Points = myC670_Points.get_5_StartPoints_for_beam_stirrup(myBeamTeklaSolid)

                    Dim myC67Input As New Tekla.Structures.Model.ComponentInput
                    ' The cast back to Beam applies to an object already matched by its exact type
                    ' name, so it succeeds.
                    myC67Input.AddInputObject(CType(myTeklaModelObject, Tekla.Structures.Model.Beam))
                    ' PoligonStirrupPoints supplies the polygon input, and StartPoint and EndPoint
                    ' form the two-position input; both are added after the beam, in that order.
                    myC67Input.AddInputPolygon(myC670_Points.PoligonStirrupPoints)
                    myC67Input.AddTwoInputPositions(myC670_Points.StartPoint, myC670_Points.EndPoint)
                    myC67.SetComponentInput(myC67Input)
                    ' bar1_size is set after both SetComponentInput and the attribute load, as the
                    ' string "8".
                    myC67.SetAttribute("bar1_size", "8")
                    myC67.Insert()
                    '-----------------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("Este armado solo se aplica a elementos tipo VIGA")
                End If
            Else
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If


        Return myresult
    End Function

    ''' <summary>
    ''' Overload that takes an sInfoComponent70 argument. Its body runs the same selection checks,
    ''' point derivation and insertion of component 30000067 with bar1_size "8" as the parameterless
    ''' version.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_BEAM_RECTANGULAR_STIRRUP_ONLY(myTeklaModel As Tekla.Structures.Model.Model, rebar_info As sInfoComponent70) As Integer

        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector

        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        e.MoveNext()
        ' GetSize must be exactly 1; zero and multiple selections are told apart only in the
        ' message branch.
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                If CType(myBeam, Tekla.Structures.Model.Beam).Type = Beam.BeamTypeEnum.BEAM Then
                    '-----------------------------------------------------------------
                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    Dim OperationTransformationPlane As New TransformationPlane(myTeklaModelObject.GetCoordinateSystem())
                    ' The current plane is changed on the model's work-plane handler, so the plane
                    ' saved just above must be put back after Insert for whatever uses the model
                    ' next.
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)
                    '-----------------------------------------------------------------
                    Dim myBeamTeklaSolid As Solid = CType(myTeklaModelObject, Tekla.Structures.Model.Part).GetSolid
                    '-----------------------------------------------------------------

                    Dim myC67 As New Tekla.Structures.Model.Component
                    myC67.Number = 30000067
                    myC67.LoadAttributesFromFile("standard")


                    Dim myC670_Points As New sTeklaPoints
                    ' As in the parameterless version, the solid is read after the plane switch,
                    ' so the returned points are beam-local.
                    myC670_Points = myC670_Points.get_5_StartPoints_for_beam_stirrup(myBeamTeklaSolid)

                    Dim myC67Input As New Tekla.Structures.Model.ComponentInput
                    myC67Input.AddInputObject(CType(myTeklaModelObject, Tekla.Structures.Model.Beam))
                    myC67Input.AddInputPolygon(myC670_Points.PoligonStirrupPoints)
                    myC67Input.AddTwoInputPositions(myC670_Points.StartPoint, myC670_Points.EndPoint)
                    myC67.SetComponentInput(myC67Input)
                    myC67.SetAttribute("bar1_size", "8")
                    ' Insert runs while the beam's plane is still current; the restore and commit
                    ' follow.
                    myC67.Insert()
                    '-----------------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("Este armado solo se aplica a elementos tipo VIGA")
                End If
            Else
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If


        Return myresult
    End Function
    ''' <summary>
    ''' Loops over every selected object and inserts component 30000067 on each Beam whose Type is
    ''' BEAM, using a polygon and span from get_5_StartPoints_for_beam_stirrup. Objects of another
    ''' class or type produce an error message, are skipped, and the loop moves on. The result is 0
    ''' if at least one beam was processed, and -1 otherwise, including for an empty selection.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_n_BEAM_RECTANGULAR_STIRRUP_ONLY(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        ' Unlike the single-object routines, no count is checked; MoveNext drives the loop and
        ' returns False once the selection is exhausted.
        Do While e.MoveNext
            ' A new Component is created and loaded from standard for every selected object,
            ' including objects rejected below, so settings from one beam do not carry into the
            ' next.
            Dim myC67 As New Tekla.Structures.Model.Component
            myC67.Number = 30000067
            myC67.LoadAttributesFromFile("standard")
            ' Equals here is the shared Object.Equals on two strings, which compares their
            ' contents, so this is an exact type-name match.
            If Equals(e.Current.GetType.FullName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(e.Current, Beam)
                ' Equals boxes both enum values and compares them, giving the same outcome as an =
                ' test on BeamTypeEnum.
                If Equals(myBeam.Type, Beam.BeamTypeEnum.BEAM) Then

                    ' The plane is saved and replaced per beam, so each beam's solid and points
                    ' use that beam's own local axes. The previous plane is restored before the
                    ' loop moves on.
                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    Dim OperationTransformationPlane As New TransformationPlane(myBeam.GetCoordinateSystem)
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)


                    Dim myBeamTeklaSolid As Solid = CType(myBeam, Tekla.Structures.Model.Part).GetSolid


                    Dim myC670_Points As New sTeklaPoints
                    ' Points are computed from this beam's local solid, so each beam gets a
                    ' polygon and span sized to its own box.
                    myC670_Points = myC670_Points.get_5_StartPoints_for_beam_stirrup(myBeamTeklaSolid)

                    Dim myC67Input As New Tekla.Structures.Model.ComponentInput
                    myC67Input.AddInputObject(CType(myBeam, Tekla.Structures.Model.Beam))
                    myC67Input.AddInputPolygon(myC670_Points.PoligonStirrupPoints)
                    myC67Input.AddTwoInputPositions(myC670_Points.StartPoint, myC670_Points.EndPoint)
                    myC67.SetComponentInput(myC67Input)
                    myC67.SetAttribute("bar1_size", "8")
                    ' Insert and CommitChanges run once per beam, so each beam is committed as it
                    ' is processed rather than all at the end.
                    myC67.Insert()
                    '-----------------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    ' Reached for a Beam whose Type is not BEAM, such as a column; the loop
                    ' continues with the next object.
                    MessageBox.Show("ERROR 1: La clase no es del tipo Beam")
                End If
            Else
                ' Reached for any object whose class name is not exactly
                ' Tekla.Structures.Model.Beam; the loop continues with the next object.
                MessageBox.Show("ERROR 2: la clase es diferente  model.beam")
            End If
        Loop

        ' A single successful beam is enough for 0, even if other selected objects were rejected.
        Return myresult
    End Function

    ''' <summary>
    ''' Same loop as TEKLA_REINFORCEMENT_n_BEAM_RECTANGULAR_STIRRUP_ONLY, but the class name and
    ''' component number are held in locals, and attributes come from the file EC_STRR_8C15cm rather
    ''' than standard. bar1_size is still set to "8" for each beam after the input is attached.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_n_GENERICO(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        ' The accepted class name and the component number are kept in locals, so the type match
        ' and the Number assignment each read from one place.
        Dim myClassName As String = "Tekla.Structures.Model.Beam"
        Dim myComponentNumber As Integer = 30000067
        Do While e.MoveNext
            Dim myC67 As New Tekla.Structures.Model.Component
            myC67.Number = myComponentNumber
            ' The named attribute file is loaded for every object before any type check; the size
            ' set further down is applied after this load.
            myC67.LoadAttributesFromFile("EC_STRR_8C15cm")
            If Equals(e.Current.GetType.FullName, myClassName) Then
                Dim myBeam As Beam = CType(e.Current, Beam)
                If Equals(myBeam.Type, Beam.BeamTypeEnum.BEAM) Then

                    Dim ModelOldTransformationPlane As TransformationPlane = myTeklaModel.GetWorkPlaneHandler().GetCurrentTransformationPlane()
                    ' Each beam gets its own plane, built from that beam's coordinate system, and
                    ' the previous plane is restored after its insert.
                    Dim OperationTransformationPlane As New TransformationPlane(myBeam.GetCoordinateSystem)
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(OperationTransformationPlane)


                    Dim myBeamTeklaSolid As Solid = CType(myBeam, Tekla.Structures.Model.Part).GetSolid


                    Dim myC670_Points As New sTeklaPoints
                    ' Polygon and span come from this beam's local solid.
                    myC670_Points = myC670_Points.get_5_StartPoints_for_beam_stirrup(myBeamTeklaSolid)

                    Dim myC67Input As New Tekla.Structures.Model.ComponentInput
                    myC67Input.AddInputObject(CType(myBeam, Tekla.Structures.Model.Beam))
                    myC67Input.AddInputPolygon(myC670_Points.PoligonStirrupPoints)
                    myC67Input.AddTwoInputPositions(myC670_Points.StartPoint, myC670_Points.EndPoint)
                    myC67.SetComponentInput(myC67Input)
                    myC67.SetAttribute("bar1_size", "8")
                    ' Inserted and then committed inside the loop, one beam at a time.
                    myC67.Insert()
                    '-----------------------------------------------------------------
                    myTeklaModel.GetWorkPlaneHandler().SetCurrentTransformationPlane(ModelOldTransformationPlane)
                    '-----------------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("ERROR 1: La clase no es del tipo Beam")
                End If
            Else
                MessageBox.Show("ERROR 2: la clase es diferente  model.beam")
            End If
        Loop

        Return myresult
    End Function

    ''' <summary>
    ''' Inserts component 30000063 on one selected beam, with the beam as its only input and
    ''' attributes from the file EC_REBAR_START_4D12_e6c15. No points are computed, so the work
    ''' plane is neither changed nor restored. Returns 0 after the commit and -1 otherwise.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_BEAM_RECTANGULAR(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        e.MoveNext()
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                If CType(myBeam, Tekla.Structures.Model.Beam).Type = Beam.BeamTypeEnum.BEAM Then
                    Dim myCOM63 As New Tekla.Structures.Model.Component
                    myCOM63.Number = 30000063
                    ' Every setting comes from the loaded file, since no SetAttribute calls
                    ' follow. Changing the reinforcement means changing that file or adding calls
                    ' after this load.
                    myCOM63.LoadAttributesFromFile("EC_REBAR_START_4D12_e6c15")
                    Dim myCOM63Input As New Tekla.Structures.Model.ComponentInput
                    ' The ModelObject is passed without a cast; it is the beam already checked
                    ' above.
                    myCOM63Input.AddInputObject(myTeklaModelObject)
                    myCOM63.SetComponentInput(myCOM63Input)
                    myCOM63.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("Este armado solo se aplica a elementos tipo VIGA")
                End If
            Else
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If

        Return myresult
    End Function

    ''' <summary>
    ''' Inserts component 30000083 on one selected column, meaning an object of class Beam whose
    ''' Type is COLUMN. No attribute file is loaded; every setting is written with SetAttribute one
    ''' by one. The column then becomes the only input, and the component is inserted and committed.
    ''' Returns 0 on that path and -1 on any failed check.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_COLUMN_RECTANGULAR(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1
        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        e.MoveNext()
        If e.GetSize() = 1 Then
            Dim myTeklaModelObject As ModelObject = e.Current
            Dim myClassName As String = e.Current.GetType.FullName

            If String.Equals(myClassName, "Tekla.Structures.Model.Beam") Then
                Dim myBeam As Beam = CType(myTeklaModelObject, Beam)

                ' Unlike the beam routines, this test accepts only BeamTypeEnum.COLUMN; a Beam of
                ' BEAM type gets the Columna message.
                If Beam.BeamTypeEnum.COLUMN = CType(myBeam, Tekla.Structures.Model.Beam).Type() Then
                    Dim myCOMX As New Tekla.Structures.Model.Component
                    ' No LoadAttributesFromFile call is made here, so the values written below are
                    ' the only settings this code supplies.
                    myCOMX.Number = 30000083

                    '-----------------------------------------------------------------
                    myCOMX.SetAttribute("saveas_file", "EC2_REINF_50X90_BASE_2")
                    ' The settings below are grouped by name prefix: Bottom and Top, then Link1 to
                    ' Link5, Zon1 to Zon5, SideBar, the crank, distance and bend entries, MainBar,
                    ' and finally the stirrup covers.
                    myCOMX.SetAttribute("get_menu", "EC2_REINF_50X90_BASE_2")
                    ' The literal type selects the overload: 1 goes as Integer, 70.0 as Double and
                    ' quoted values as String, so the component receives each value in that type.
                    myCOMX.SetAttribute("BottomBarStNo", 1)
                    myCOMX.SetAttribute("BottomBarSerie", "")
                    myCOMX.SetAttribute("BottomBarName", "CERCO")
                    myCOMX.SetAttribute("BottomBarClass", 5)
                    myCOMX.SetAttribute("BottomBarSize", "12")
                    myCOMX.SetAttribute("BottomBarGrade", "FeB500")
                    myCOMX.SetAttribute("BotAsymmetry2", 1)
                    myCOMX.SetAttribute("BotBarSpace2", "")
                    myCOMX.SetAttribute("BottomBarNoBars2", 0)
                    myCOMX.SetAttribute("BotAsymmetry1", 1)
                    myCOMX.SetAttribute("BotBarSpace1", "")
                    myCOMX.SetAttribute("BottomBarNoBars1", 0)
                    myCOMX.SetAttribute("BottomRotation", 0)
                    ' The same value -2147483648.0 recurs across many attributes below, always
                    ' written with a decimal point; keep the .0 when copying it so the Double
                    ' overload is used.
                    myCOMX.SetAttribute("BotEdgeDist2", -2147483648.0)
                    myCOMX.SetAttribute("BotEdgeDist", 70.0)
                    myCOMX.SetAttribute("BotLegLength2", 500.0)
                    myCOMX.SetAttribute("BotCover", 25.0)
                    myCOMX.SetAttribute("BotLegLength1", 500.0)
                    myCOMX.SetAttribute("BotSideCover", -2147483648.0)
                    myCOMX.SetAttribute("TopBarStartNo", 1)
                    myCOMX.SetAttribute("TopBarSerie", "")
                    myCOMX.SetAttribute("TopBarName", "CERCO")
                    myCOMX.SetAttribute("TopBarClass", 5)
                    myCOMX.SetAttribute("TopBarSize", "12")
                    myCOMX.SetAttribute("TopBarGrade", "B500")
                    myCOMX.SetAttribute("TopAsymmetry2", 1)
                    myCOMX.SetAttribute("TopBarSpace2", "")
                    myCOMX.SetAttribute("TopBarNoBars2", 0)
                    myCOMX.SetAttribute("TopAsymmetry1", 1)
                    myCOMX.SetAttribute("TopBarSpace1", "")
                    myCOMX.SetAttribute("TopBarNoBars1", 0)
                    myCOMX.SetAttribute("TopRotation", 0)
                    myCOMX.SetAttribute("TopEdgeDist2", -2147483648.0)
                    myCOMX.SetAttribute("TopEdgeDist", 70.0)
                    myCOMX.SetAttribute("TopSideCover", -2147483648.0)
                    myCOMX.SetAttribute("TopLegLength2", 500.0)
                    myCOMX.SetAttribute("TopCover", 25.0)
                    myCOMX.SetAttribute("TopLegLength1", 500.0)
                    myCOMX.SetAttribute("hookOption2", 0)
                    myCOMX.SetAttribute("linksAsStirrups", 2)
                    myCOMX.SetAttribute("stirrupRange", -2147483648.0)
                    myCOMX.SetAttribute("BarTieRange", 200.0)
                    myCOMX.SetAttribute("LinkHook2", 1)
                    myCOMX.SetAttribute("LinkHook1", 0)
                    myCOMX.SetAttribute("LinksGroupOption", 0)
                    myCOMX.SetAttribute("Link1HookTypeOption", 0)
                    myCOMX.SetAttribute("Link2HookTypeOption", 0)
                    myCOMX.SetAttribute("Link3HookTypeOption", 0)
                    myCOMX.SetAttribute("Link4HookTypeOption", 3)
                    myCOMX.SetAttribute("Link5HookTypeOption", 2)
                    ' Link1 through Link5 are set in parallel blocks: one attribute name is
                    ' written for all five links before the next attribute name starts.
                    myCOMX.SetAttribute("Link1NumOption", 0)
                    myCOMX.SetAttribute("Link2NumOption", 1)
                    myCOMX.SetAttribute("Link3NumOption", 1)
                    myCOMX.SetAttribute("Link4NumOption", 1)
                    myCOMX.SetAttribute("Link5NumOption", 0)
                    myCOMX.SetAttribute("Link1BarStartNo", 1)
                    myCOMX.SetAttribute("Link2BarStartNo", 1)
                    myCOMX.SetAttribute("Link3BarStartNo", 1)
                    myCOMX.SetAttribute("Link4BarStartNo", 1)
                    myCOMX.SetAttribute("Link5BarStartNo", 1)
                    myCOMX.SetAttribute("Link1BarSerie", "G")
                    myCOMX.SetAttribute("Link2BarSerie", "G")
                    myCOMX.SetAttribute("Link3BarSerie", "G")
                    myCOMX.SetAttribute("Link4BarSerie", "G")
                    myCOMX.SetAttribute("Link5BarSerie", "G")
                    myCOMX.SetAttribute("Link1BarClass", 7)
                    myCOMX.SetAttribute("Link2BarClass", 6)
                    myCOMX.SetAttribute("Link3BarClass", 5)
                    myCOMX.SetAttribute("Link4BarClass", 4)
                    myCOMX.SetAttribute("Link5BarClass", 3)
                    myCOMX.SetAttribute("Link1BarName", "REBAR_HK")
                    myCOMX.SetAttribute("Link2BarName", "REBAR_HK")
                    myCOMX.SetAttribute("Link3BarName", "REBAR_HK")
                    myCOMX.SetAttribute("Link4BarName", "REBAR_HK")
                    myCOMX.SetAttribute("Link5BarName", "REBAR_HK")
                    myCOMX.SetAttribute("Link1BarSize", "8")
                    myCOMX.SetAttribute("Link2BarSize", "8")
                    myCOMX.SetAttribute("Link3BarSize", "8")
                    myCOMX.SetAttribute("Link4BarSize", "8")
                    myCOMX.SetAttribute("Link5BarSize", "8")
                    myCOMX.SetAttribute("Link1BarGrade", "B500")
                    myCOMX.SetAttribute("Link2BarGrade", "B500")
                    myCOMX.SetAttribute("Link3BarGrade", "B500")
                    myCOMX.SetAttribute("Link4BarGrade", "B500")
                    myCOMX.SetAttribute("Link5BarGrade", "B500")
                    ' Zon1 through Zon5 follow the same pattern, and every zone gets bar size "10"
                    ' and grade "B500".
                    myCOMX.SetAttribute("Zon1BarStartNo", 1)
                    myCOMX.SetAttribute("Zon2BarStartNo", 1)
                    myCOMX.SetAttribute("Zon3BarStartNo", 1)
                    myCOMX.SetAttribute("Zon4BarStartNo", 1)
                    myCOMX.SetAttribute("Zon5BarStartNo", 1)
                    myCOMX.SetAttribute("Zon1BarSerie", "st")
                    myCOMX.SetAttribute("Zon2BarSerie", "st")
                    myCOMX.SetAttribute("Zon3BarSerie", "st")
                    myCOMX.SetAttribute("Zon4BarSerie", "st")
                    myCOMX.SetAttribute("Zon5BarSerie", "st")
                    myCOMX.SetAttribute("Zon1BarClass", 9)
                    myCOMX.SetAttribute("Zon2BarClass", 6)
                    myCOMX.SetAttribute("Zon3BarClass", 13)
                    myCOMX.SetAttribute("Zon4BarClass", 6)
                    myCOMX.SetAttribute("Zon5BarClass", 9)
                    myCOMX.SetAttribute("Zon1BarName", "Estribo")
                    myCOMX.SetAttribute("Zon2BarName", "Estribo")
                    myCOMX.SetAttribute("Zon3BarName", "Estribo")
                    myCOMX.SetAttribute("Zon4BarName", "Estribo")
                    myCOMX.SetAttribute("Zon5BarName", "Estribo")
                    myCOMX.SetAttribute("Zon1BarSize", "10")
                    myCOMX.SetAttribute("Zon2BarSize", "10")
                    myCOMX.SetAttribute("Zon3BarSize", "10")
                    myCOMX.SetAttribute("Zon4BarSize", "10")
                    myCOMX.SetAttribute("Zon5BarSize", "10")
                    myCOMX.SetAttribute("Zon1BarGrade", "B500")
                    myCOMX.SetAttribute("Zon2BarGrade", "B500")
                    myCOMX.SetAttribute("Zon3BarGrade", "B500")
                    myCOMX.SetAttribute("Zon4BarGrade", "B500")
                    myCOMX.SetAttribute("Zon5BarGrade", "B500")
                    myCOMX.SetAttribute("StirrupIgnoreCuts", 0)
                    myCOMX.SetAttribute("StirrupAsOne", 1)
                    myCOMX.SetAttribute("HookOption", 0)
                    myCOMX.SetAttribute("Zon1Cover", -2147483648.0)
                    myCOMX.SetAttribute("Zon2Cover", -2147483648.0)
                    myCOMX.SetAttribute("Zon3Cover", -2147483648.0)
                    myCOMX.SetAttribute("Zon4Cover", -2147483648.0)
                    myCOMX.SetAttribute("Zon5Cover", -2147483648.0)
                    myCOMX.SetAttribute("distanceList", "")
                    ' Zon1NoBars and Zon5NoBars are 10, and the Zon1, Zon3 and Zon5 spacings are
                    ' 150.0; Zon2 and Zon4 receive -2147483648.0 for both count and spacing.
                    myCOMX.SetAttribute("Zon1NoBars", 10)
                    myCOMX.SetAttribute("Zon2NoBars", -2147483648.0)
                    myCOMX.SetAttribute("Zon4NoBars", -2147483648.0)
                    myCOMX.SetAttribute("Zon5NoBars", 10)
                    myCOMX.SetAttribute("SpacingType", 0)
                    myCOMX.SetAttribute("LowerStirDist", 50.0)
                    myCOMX.SetAttribute("Zon1Spacing", 150.0)
                    myCOMX.SetAttribute("Zon2Spacing", -2147483648.0)
                    myCOMX.SetAttribute("Zon3Spacing", 150.0)
                    myCOMX.SetAttribute("Zon4Spacing", -2147483648.0)
                    myCOMX.SetAttribute("Zon5Spacing", 150.0)
                    myCOMX.SetAttribute("UpperStirDist", 50.0)
                    ' Side bars 1 and 2 share size "20", radius 50.0 and grade "B500" and differ
                    ' in serie, name and class values.
                    myCOMX.SetAttribute("SideBar2StNo", 1)
                    myCOMX.SetAttribute("SideBar2Serie", "L2")
                    myCOMX.SetAttribute("SideBar2Name", "REBAR_L")
                    myCOMX.SetAttribute("SideBar2Class", 10)
                    myCOMX.SetAttribute("SideBar2Radius", 50.0)
                    myCOMX.SetAttribute("SideBar2Size", "20")
                    myCOMX.SetAttribute("SideBar2Grade", "B500")
                    myCOMX.SetAttribute("SideBar1StNo", 1)
                    myCOMX.SetAttribute("SideBar1Serie", "L1")
                    myCOMX.SetAttribute("SideBar1Name", "REBAR_L")
                    myCOMX.SetAttribute("SideBar1Class", 8)
                    myCOMX.SetAttribute("SideBar1Radius", 50.0)
                    myCOMX.SetAttribute("SideBar1Size", "20")
                    myCOMX.SetAttribute("SideBar1Grade", "B500")
                    myCOMX.SetAttribute("SideBarSym", 0)
                    myCOMX.SetAttribute("SideBar4Space", "")
                    myCOMX.SetAttribute("nSideBars4", -2147483648.0)
                    myCOMX.SetAttribute("SideBar8Space", "")
                    myCOMX.SetAttribute("nSideBars8", -2147483648.0)
                    myCOMX.SetAttribute("SideBar7Space", "")
                    myCOMX.SetAttribute("nSideBars7", -2147483648.0)
                    myCOMX.SetAttribute("SideBar3Space", "")
                    myCOMX.SetAttribute("nSideBars3", -2147483648.0)
                    myCOMX.SetAttribute("SideBarLefRihSym", 0)
                    myCOMX.SetAttribute("SideBar2Space", "")
                    myCOMX.SetAttribute("nSideBars2", -2147483648.0)
                    myCOMX.SetAttribute("SideBar6Space", -2147483648.0)
                    ' Among the nSideBars counts, only nSideBars6 with 5 and nSideBars1 with 3 get
                    ' positive values; the rest receive -2147483648.0.
                    myCOMX.SetAttribute("nSideBars6", 5)
                    myCOMX.SetAttribute("SideBarTopBottSym", 0)
                    myCOMX.SetAttribute("SideBar5Space", "")
                    myCOMX.SetAttribute("nSideBars5", -2147483648.0)
                    myCOMX.SetAttribute("SideBar1Space", -2147483648.0)
                    myCOMX.SetAttribute("nSideBars1", 3)
                    myCOMX.SetAttribute("CrankingBarSide2", -2147483648.0)
                    myCOMX.SetAttribute("CrankingBarSide1", -2147483648.0)
                    myCOMX.SetAttribute("CrankingBarCorner", -2147483648.0)
                    myCOMX.SetAttribute("CrankingBarOption", 0)
                    myCOMX.SetAttribute("HorizontalDist2", 50.0)
                    myCOMX.SetAttribute("HorizontalDist1", 50.0)
                    myCOMX.SetAttribute("CrankBottomDist", 300.0)
                    myCOMX.SetAttribute("CrankTopDist", -2147483648.0)
                    myCOMX.SetAttribute("CornerBarDirection", 2)
                    myCOMX.SetAttribute("BotSideBar2Dist", 0.0)
                    myCOMX.SetAttribute("BotSideBar1Dist", 0.0)
                    myCOMX.SetAttribute("BotCornBarDist", 0.0)
                    myCOMX.SetAttribute("BotSideBar2Dist2", -2147483648.0)
                    myCOMX.SetAttribute("BotSideBar1Dist2", -2147483648.0)
                    myCOMX.SetAttribute("BotCornBarDist2", -2147483648.0)
                    myCOMX.SetAttribute("TopSideBar2Dist2", -2147483648.0)
                    myCOMX.SetAttribute("TopSideBar1Dist2", -2147483648.0)
                    myCOMX.SetAttribute("TopCornBarDist2", -2147483648.0)
                    ' The Top distances are 500.0, 800.0 and 1250.0 for side bar 2, side bar 1 and
                    ' the corner bar, while the Bot counterparts are 0.0.
                    myCOMX.SetAttribute("TopSideBar2Dist", 500.0)
                    myCOMX.SetAttribute("TopSideBar1Dist", 800.0)
                    myCOMX.SetAttribute("TopCornBarDist", 1250.0)
                    myCOMX.SetAttribute("BotSideBar2Bend", 0.0)
                    myCOMX.SetAttribute("BotSideBar1Bend", 0.0)
                    myCOMX.SetAttribute("BotCornBarBend", 0.0)
                    myCOMX.SetAttribute("BotSideBar2Bend2", -2147483648.0)
                    myCOMX.SetAttribute("BotSideBar1Bend2", -2147483648.0)
                    myCOMX.SetAttribute("BotCornBarBend2", -2147483648.0)
                    myCOMX.SetAttribute("TopSideBar2Bend2", -2147483648.0)
                    myCOMX.SetAttribute("TopSideBar1Bend2", -2147483648.0)
                    myCOMX.SetAttribute("TopCornBarBend2", -2147483648.0)
                    myCOMX.SetAttribute("TopSideBar2Bend", 0.0)
                    myCOMX.SetAttribute("TopSideBar1Bend", 0.0)
                    myCOMX.SetAttribute("TopCornBarBend", 0.0)
                    myCOMX.SetAttribute("BarCreateSymmetrical", 0)
                    ' The main bar uses size "25", radius 60.0 and grade "B500"; the numbered size
                    ' and grade variants are passed as empty strings.
                    myCOMX.SetAttribute("MainBarStNo", 1)
                    myCOMX.SetAttribute("MainBarSerie", "L")
                    myCOMX.SetAttribute("MainBarName", "REBAR_L")
                    myCOMX.SetAttribute("MainBarClass", 3)
                    myCOMX.SetAttribute("LongSideOption", 0)
                    myCOMX.SetAttribute("CornerBarSym", -2147483648.0)
                    myCOMX.SetAttribute("MainBarRadius3", -2147483648.0)
                    myCOMX.SetAttribute("MainBarSize3", "")
                    myCOMX.SetAttribute("MainBarGrade3", "")
                    myCOMX.SetAttribute("MainBarRadius2", -2147483648.0)
                    myCOMX.SetAttribute("MainBarSize2", "")
                    myCOMX.SetAttribute("MainBarGrade2", "")
                    myCOMX.SetAttribute("MainBarRadius1", -2147483648.0)
                    myCOMX.SetAttribute("MainBarSize1", "")
                    myCOMX.SetAttribute("MainBarGrade1", "")
                    myCOMX.SetAttribute("MainBarRadius", 60.0)
                    myCOMX.SetAttribute("MainBarSize", "25")
                    myCOMX.SetAttribute("MainBarGrade", "B500")
                    myCOMX.SetAttribute("stirrupCovers", 0)
                    myCOMX.SetAttribute("stirrupCover3", -2147483648.0)
                    myCOMX.SetAttribute("stirrupCover2", -2147483648.0)
                    myCOMX.SetAttribute("stirrupCover1", -2147483648.0)
                    myCOMX.SetAttribute("StirrupCover", 25.0)


                    '-----------------------------------------------------------------
                    Dim myCOMXInput As New Tekla.Structures.Model.ComponentInput
                    ' The column is the only input object. No points are added, so the work plane
                    ' is not switched for this component.
                    myCOMXInput.AddInputObject(myTeklaModelObject)
                    myCOMX.SetComponentInput(myCOMXInput)
                    myCOMX.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    ' A Beam whose Type is not COLUMN ends here with a -1 result.
                    MessageBox.Show("Este armado solo se aplica a elementos tipo Columna")
                End If
            Else
                ' Any object that is not a Beam ends here, with the same -1 result.
                MessageBox.Show("Este armado solo se aplica a elementos tipo Viga")
            End If

        Else
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If

        Return myresult
    End Function

    ''' <summary>
    ''' Inserts component 30000018 on one selected slab, meaning a ContourPlate whose Type is SLAB.
    ''' The component is loaded from standard, and four mesh settings are overridden before the
    ''' plate is attached and inserted. Returns 0 after the commit and -1 otherwise.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_SLAB(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1

        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects

        ' MoveNext comes before the count test, so e.Current is the first object when exactly one
        ' is selected.
        e.MoveNext()
        Dim myClassName As String = "Tekla.Structures.Model.ContourPlate"
        Dim myContourPlateType As Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum = Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum.SLAB
        Dim myC252 As New Tekla.Structures.Model.Component
        myC252.Number = 30000018
        ' The component is created and loaded before the selection is validated, so this work is
        ' done even when a message box follows.
        myC252.LoadAttributesFromFile("standard")
        If e.GetSize() = 1 Then

            ' The nested If makes the cast to ContourPlate run only after the class name matched;
            ' CType on any other class would throw InvalidCastException.
            If Equals(myClassName, e.Current.GetType.FullName) Then
                ' Only ContourPlateTypeEnum.SLAB continues; every other contour plate type gets
                ' the message in the Else.
                If Equals(myContourPlateType, CType(e.Current, Tekla.Structures.Model.ContourPlate).Type) Then
                    Dim myContourPlate As ContourPlate = CType(e.Current, ContourPlate)
                    ' MainSpacing 150.0 goes as Double, BottomPrimaryBarType 0 as Integer, and the
                    ' mesh size and grade as strings. They are set after the standard file, so
                    ' they are the values in force at Insert.
                    myC252.SetAttribute("MainSpacing", 150.0)
                    myC252.SetAttribute("BottomPrimaryBarType", 0)
                    myC252.SetAttribute("MeshSize", "12")
                    myC252.SetAttribute("MeshGrade", "B500")

                    Dim myC252Input As New Tekla.Structures.Model.ComponentInput
                    ' The plate itself is the only input. No points are needed, so the work plane
                    ' is left as it is.
                    myC252Input.AddInputObject(myContourPlate)
                    myC252.SetComponentInput(myC252Input)
                    myC252.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    '-----------------------------------------------------------------
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    MessageBox.Show("lA LOSA TIENE QUE SER DE CONCRETO")
                End If
            Else
                MessageBox.Show("NO ES DE LA CLASE CONTOUR")
            End If

        Else
            If e.GetSize() > 1 Then
                MessageBox.Show("Solo puede seleccionar 1 elemento a la vez")
            Else
                MessageBox.Show("Se debe seleccionar el elemento a reforzar")
            End If
        End If


        Return myresult
    End Function
    ''' <summary>
    ''' Loops over every selected object and inserts component 30000018 on each ContourPlate of type
    ''' SLAB, using a cTeklaComponent18 built from "8" and 150.0. Objects that fail either check are
    ''' skipped without a message. The result is 0 if at least one slab was processed, -1 otherwise.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_n_SLAB(myTeklaModel As Tekla.Structures.Model.Model) As Integer
        Dim myresult As Integer = -1

        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects


        Dim myClassName As String = "Tekla.Structures.Model.ContourPlate"
        Dim myContourPlateType As Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum = Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum.SLAB
        ' One Component instance is shared by all loop passes; each pass resets Number and reloads
        ' standard before applying values and inserting again.
        Dim myC252 As New Tekla.Structures.Model.Component


        Do While e.MoveNext
            ' part_1 is the exact class-name test on the current object.
            Dim part_1 As Boolean = Equals(myClassName, e.Current.GetType.FullName)
            ' AndAlso short-circuits, so the cast to ContourPlate runs only when part_1 is True;
            ' without that, the cast would be attempted on other classes and throw.
            Dim part_2 As Boolean = part_1 AndAlso Equals(myContourPlateType, CType(e.Current, Tekla.Structures.Model.ContourPlate).Type)
            ' Plain And gives the same result here: both operands are already computed Booleans,
            ' and part_2 can be True only when part_1 is.
            If part_1 And part_2 Then
                Dim myContourPlate As ContourPlate = CType(e.Current, ContourPlate)
                Dim myContourPlate_Finish As String = myContourPlate.Finish
                '--------------------------------------------------------------------------------
                Dim myFinishClassUpdate As New cTeklaComponent18("8", 150.0)
                '--------------------------------------------------------------------------------
                myC252.Number = 30000018
                ' Loading standard first and then calling Set_AttributeValues applies the
                ' cTeklaComponent18 values on top of the file on every pass.
                myC252.LoadAttributesFromFile("standard")
                myFinishClassUpdate.Set_AttributeValues(myC252)
                '--------------------------------------------------------------------------------
                Dim myC252Input As New Tekla.Structures.Model.ComponentInput
                myC252Input.AddInputObject(myContourPlate)
                myC252.SetComponentInput(myC252Input)
                ' Each slab is inserted and then committed inside the loop, one at a time.
                myC252.Insert()
                '----------------------------------------------------------
                myTeklaModel.CommitChanges()
                '-----------------------------------------------------------------
                myresult = 0
                '-----------------------------------------------------------------
            End If

        Loop


        ' 0 if any slab was inserted; an empty selection or one with no SLAB plates leaves -1.
        Return myresult
    End Function

    ''' <summary>
    ''' Loops over the selection like TEKLA_REINFORCEMENT_n_SLAB, but looks up each slab's settings
    ''' in book by the slab's profile string. For each ContourPlate of type SLAB it reloads
    ''' standard, then calls SETvALUES and Set_AttributeValues on the looked-up entry, attaches the
    ''' plate and inserts. Wrong classes and non-SLAB plates each get a message. The result is 0 if
    ''' any slab was inserted, -1 otherwise.
    ''' </summary>
    Public Shared Function TEKLA_REINFORCEMENT_n_SLAB2(myTeklaModel As Tekla.Structures.Model.Model, book As Dictionary(Of String, cTeklaComponent18)) As Integer
        Dim myresult As Integer = -1

        Dim mySelector As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim e As ModelObjectEnumerator = mySelector.GetSelectedObjects


        Dim myClassName As String = "Tekla.Structures.Model.ContourPlate"
        Dim myContourPlateType As Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum = Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum.SLAB
        ' One Component object serves all slabs; Number and the loaded file are reset on every
        ' pass before new values are applied.
        Dim myC252 As New Tekla.Structures.Model.Component

        Do While e.MoveNext
            ' The class-name test comes first, so the cast in the nested If only runs on
            ' ContourPlate objects.
            If Equals(myClassName, e.Current.GetType.FullName) Then
                If Equals(myContourPlateType, CType(e.Current, Tekla.Structures.Model.ContourPlate).Type) Then

                    Dim myContourPlate As ContourPlate = CType(e.Current, ContourPlate)
                    ' The profile string is the dictionary key, so book must hold an entry for
                    ' every profile string found among the selected slabs.
                    Dim myContourPlate_Profile_str As String = myContourPlate.Profile.ProfileString
                    ' Dictionary.Item throws KeyNotFoundException when the key is absent, which
                    ' ends the loop at that slab; slabs processed earlier have already been
                    ' committed. Two slabs with the same profile use the same cTeklaComponent18
                    ' entry.
                    Dim myFinishClassUpdate As cTeklaComponent18 = book.Item(myContourPlate_Profile_str)
                    '--------------------------------------------------------------------------------
                    myC252.Number = 30000018
                    myC252.LoadAttributesFromFile("standard")
                    ' SETvALUES is called on the looked-up entry before its values are applied to
                    ' the component. The calls repeat on the same shared entry each time its
                    ' profile appears in the selection.
                    myFinishClassUpdate.SETvALUES()
                    myFinishClassUpdate.Set_AttributeValues(myC252)
                    '--------------------------------------------------------------------------------
                    Dim myC252Input As New Tekla.Structures.Model.ComponentInput
                    ' The slab is the only input; no points or plane switch are involved.
                    myC252Input.AddInputObject(myContourPlate)
                    myC252.SetComponentInput(myC252Input)
                    myC252.Insert()
                    '----------------------------------------------------------
                    myTeklaModel.CommitChanges()
                    ' Set for each inserted slab; once any slab succeeds, the result stays 0 even
                    ' if later objects are rejected.
                    myresult = 0
                    '-----------------------------------------------------------------
                Else
                    ' Reached for a ContourPlate whose Type is not SLAB; the loop continues with
                    ' the next object.
                    MessageBox.Show("lA LOSA TIENE QUE SER DE CONCRETO")
                End If
            Else
                ' Reached for any object whose class name is not exactly
                ' Tekla.Structures.Model.ContourPlate; the loop continues.
                MessageBox.Show("NO ES DE LA CLASE CONTOUR")
            End If

        Loop


        ' -1 only when no selected object passed both checks and reached the insert.
        Return myresult
    End Function

End Class
End Namespace
