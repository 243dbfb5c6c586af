' Shows two supplied string lists in the first two list boxes when the form loads, and pairs one
' selected item from each into the third box.
#Region "Libray"
Imports System.Windows.Forms
#End Region

Public Class frm_MAP_MATERIALS

#Region "Inputs from"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim SAP_Materia As String = String.Empty

        Dim myConv_uno As String = String.Empty
        Dim myConv_dos As String = String.Empty

        ' Both boxes need a selection, or the click adds nothing.
        If ListBox1.SelectedItem Is Nothing OrElse ListBox2.SelectedItem Is Nothing Then
            Exit Sub
        End If

        myConv_uno = ListBox1.SelectedItem.ToString
        myConv_dos = ListBox2.SelectedItem.ToString

        ' For example, picking A1 and B2 adds A1_B2, and the same pair can be added more than
        ' once.
        ListBox3.Items.Add(String.Format("{0}_{1}", myConv_uno, myConv_dos))

    End Sub
    Private myList01 As List(Of String) = New List(Of String)
    Private myList02 As List(Of String) = New List(Of String)
    Public Sub New(ListVal_01 As List(Of String), ListVal02 As List(Of String))
        InitializeComponent()
        ' The list references are stored here and are only read when the Load event fires.
        myList01 = ListVal_01
        myList02 = ListVal02
    End Sub
    Private Sub frm_MAP_MATERIALS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.Items.AddRange(myList01.ToArray())
        ListBox2.Items.AddRange(myList02.ToArray())
    End Sub
#End Region

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub
End Class
