' Empties the material, frame-section and area-section property lists of a CSi model. Each routine
' asks the model for every name in one list and then deletes the names one by one. There are
' overloads for the CSiAPIv1, CSiBridge1, SAP2000v1 and ETABSv1 object models, and within each
' property kind their bodies are the same. The ETABSv1 overloads use the full namespace because it
' is not imported. The API return codes are stored but never checked, and an exception is shown in
' a message box instead of being passed to the caller.
Imports System.Runtime.InteropServices
Imports CSiAPIv1
Imports CSiBridge1
Imports SAP2000v1
Public NotInheritable Class CSiCleaners

#Region "CLEAN DATABASE"
    ''' <summary>
    ''' Material cleaner for the CSiAPIv1 object model.
    ''' </summary>
    Public Shared Sub CleanDBPropMaterials(ByVal csimodel As CSiAPIv1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            ' New String(-1) {} is a zero-length array, so if GetNameList leaves it unchanged the
            ' loop deletes nothing.
            Dim First() As String = New String(-1) {}
            ' GetNameList returns the count in n and the names in First through ByRef arguments; n
            ' is not used afterwards, and the loop walks the array.
            _ret = csimodel.PropMaterial.GetNameList(n, First)
            For Each propName As String In First
                ' _ret is overwritten on each pass, so a delete the model refuses is passed over
                ' silently and the loop goes on to the next name.
                _ret = csimodel.PropMaterial.Delete(propName)
            Next
        Catch exm As Exception
            ' The message holds the full exception text, and any deletions after the failing name
            ' are not attempted.
            MessageBox.Show(exm.ToString)
        End Try
    End Sub
    Public Shared Sub CleanDBPropMaterials(ByVal csimodel As CSiBridge1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropMaterial.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropMaterial.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' SAP2000v1 version of the material cleaner; only the parameter type differs.
    ''' </summary>
    Public Shared Sub CleanDBPropMaterials(ByVal csimodel As SAP2000v1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropMaterial.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropMaterial.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' ETABSv1 version of the material cleaner.
    ''' </summary>
    Public Shared Sub CleanDBPropMaterials(ByVal csimodel As ETABSv1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropMaterial.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropMaterial.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Frame-section cleaner for CSiAPIv1, listing and deleting through PropFrame in the same way
    ''' as the material routines.
    ''' </summary>
    Public Shared Sub CleanDBPropFrames(ByVal csimodel As CSiAPIv1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropFrame.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropFrame.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub
    Public Shared Sub CleanDBPropFrames(ByVal csimodel As CSiBridge1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropFrame.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropFrame.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The ETABSv1 frame overload comes before the SAP2000v1 one here; the order of overloads has
    ''' no effect on behaviour.
    ''' </summary>
    Public Shared Sub CleanDBPropFrames(ByVal csimodel As ETABSv1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropFrame.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropFrame.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub
    Public Shared Sub CleanDBPropFrames(ByVal csimodel As SAP2000v1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropFrame.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropFrame.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Area-section cleaners start here and work through PropArea, with the ETABSv1 version first.
    ''' </summary>
    Public Shared Sub CleanDBPropAreas(ByVal csimodel As ETABSv1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropArea.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropArea.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub

    Public Shared Sub CleanDBPropAreas(ByVal csimodel As SAP2000v1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropArea.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropArea.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub

    Public Shared Sub CleanDBPropAreas(ByVal csimodel As CSiBridge1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropArea.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropArea.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' CSiAPIv1 area cleaner, which completes the set of four object models for area properties.
    ''' </summary>
    Public Shared Sub CleanDBPropAreas(ByVal csimodel As CSiAPIv1.cSapModel)
        Try
            Dim _ret = -1
            Dim n = -1
            Dim First() As String = New String(-1) {}
            _ret = csimodel.PropArea.GetNameList(n, First)
            For Each propName As String In First
                _ret = csimodel.PropArea.Delete(propName)
            Next
        Catch exm As Exception
            MessageBox.Show(exm.ToString)
        End Try
    End Sub

#End Region


End Class
