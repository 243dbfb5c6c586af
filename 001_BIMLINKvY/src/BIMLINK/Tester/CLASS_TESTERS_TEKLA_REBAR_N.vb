' Adds a reinforcement component to each selected slab in a Tekla model. The loop walks the
' current UI selection and keeps only contour plates of slab type. For each one, the slab's Finish
' picks an entry from the given dictionary, and that entry fills the attributes of component
' number 30000018. The component is then inserted with the slab as its only input, and the model
' is committed. Any other selected object brings up a message box.
Imports BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports Tekla.Structures.Model
Imports Cartrigesys = BIMLINKvY.BIMLINK.TEKLACOMPONENTS
Imports _CSI_DB = BIMLINKvY.BIMLINK.TEKLACOMPONENTS.Materials.Materials
Imports CSi = BIMLINKvY.BIMLINK.Export.CWrite_CSiEtabs
Imports CSi18 = BIMLINKvY.BIMLINK.Export.CWrite_CSiEtabs_v18


Namespace BIMLINK.Tester
Public NotInheritable Class CLASS_TESTERS_TEKLA_REBAR_N
    Public Shared Function TEKLA_REINFORCEMENT_n_SLAB(myTeklaModel As Model, book As Dictionary(Of String, cTeklaComponent18)) As Integer
        Dim ret As Integer = -1
        Dim mos As New Tekla.Structures.Model.UI.ModelObjectSelector
        Dim MyEnumerator As Tekla.Structures.Model.ModelObjectEnumerator = mos.GetSelectedObjects
        Dim ClassTherebarShells = "Tekla.Structures.Model.ContourPlate"
        Dim RebarShellType = Tekla.Structures.Model.ContourPlate.ContourPlateTypeEnum.SLAB
        Dim MY_NEW_MODIFIER_COMPONENT_REINFORCMENT = New Tekla.Structures.Model.Component()
        While MyEnumerator.MoveNext()

            ' The match is on the exact full type name, so only objects whose runtime type is
            ' ContourPlate itself pass this test.
            If Object.Equals(ClassTherebarShells, MyEnumerator.Current.GetType().FullName) Then
                If Object.Equals(RebarShellType, DirectCast(MyEnumerator.Current, Tekla.Structures.Model.ContourPlate).Type) Then
                    Dim SEL_SHELL = DirectCast(MyEnumerator.Current, Tekla.Structures.Model.ContourPlate)
                    Dim The_Material_With_The_Thickness = SEL_SHELL.Finish
                    ' The slab's Finish is the dictionary key. A finish with no entry is skipped
                    ' and the loop goes on to the next selected object.
                    Dim Entry_REINFORCEMENT_COMPONENT_Data As cTeklaComponent18 = Nothing
                    If Not book.TryGetValue(The_Material_With_The_Thickness, Entry_REINFORCEMENT_COMPONENT_Data) Then Continue While
                    MY_NEW_MODIFIER_COMPONENT_REINFORCMENT.Number = 30000018
                    ' The "standard" attribute file is loaded first, so the entry's
                    ' Set_AttributeValues call comes after it.
                    MY_NEW_MODIFIER_COMPONENT_REINFORCMENT.LoadAttributesFromFile("standard")
                    Entry_REINFORCEMENT_COMPONENT_Data.SETvALUES()
                    Entry_REINFORCEMENT_COMPONENT_Data.Set_AttributeValues(MY_NEW_MODIFIER_COMPONENT_REINFORCMENT)

                    Dim ComponentInput = New Tekla.Structures.Model.ComponentInput
                    ComponentInput.AddInputObject(DirectCast(SEL_SHELL, Tekla.Structures.Model.ModelObject))
                    MY_NEW_MODIFIER_COMPONENT_REINFORCMENT.SetComponentInput(ComponentInput)
                    MY_NEW_MODIFIER_COMPONENT_REINFORCMENT.Insert()

                    ' Make sure you Save Your Work ....
                    myTeklaModel.CommitChanges()
                    ' ret becomes 0 after the first inserted component and is never reset, so 0
                    ' means at least one slab got reinforcement.
                    ret = 0
                Else
                    ' This is shown for contour plates whose type is not SLAB.
                    MessageBox.Show("lA LOSA TIENE QUE SER DE CONCRETO")
                End If
            Else
                ' This is shown for each selected object that is not a contour plate.
                MessageBox.Show("NO ES DE LA CLASE CONTOUR")
            End If
        End While
        Return ret
    End Function

End Class
End Namespace
