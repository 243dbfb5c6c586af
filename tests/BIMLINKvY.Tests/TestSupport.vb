Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes each message box that opens on the test's thread and keeps its text.
''' </summary>
Public NotInheritable Class MessageBoxCloser
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents ticker As New Timer With {.Interval = 100}

    Public Sub New()
        ticker.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles ticker.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
            Dim message As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Texts.Add(If(message Is Nothing, box.Text, CStr(message.GetValue(box))))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ticker.Dispose()
    End Sub
End Class

''' <summary>
''' Writes host model files for the stand-ins and names them in the hosts' settings.
''' </summary>
Public Module Models
    Public Function Write(setting As String, model As Object) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "bimlink-" & Guid.NewGuid().ToString("N") & ".json")
        File.WriteAllText(path, JsonConvert.SerializeObject(model))
        Environment.SetEnvironmentVariable(setting, path)
        Return path
    End Function

    ''' <summary>Copies a model file of the tests' Models folder to a new temporary file and names it in the setting.</summary>
    Public Function Copy(setting As String, modelFile As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "bimlink-" & Guid.NewGuid().ToString("N") & ".json")
        File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Models", modelFile), path)
        Environment.SetEnvironmentVariable(setting, path)
        Return path
    End Function

    ''' <summary>Sets one top-level entry of a model file.</summary>
    Public Sub Edit(path As String, key As String, value As Object)
        Dim model As Linq.JObject = Linq.JObject.Parse(File.ReadAllText(path))
        model(key) = Linq.JToken.FromObject(value)
        File.WriteAllText(path, model.ToString())
    End Sub

    Public Sub Clear(ParamArray settings As String())
        For Each setting In settings
            Environment.SetEnvironmentVariable(setting, Nothing)
        Next
    End Sub

    ''' <summary>Runs the message loop until the condition holds or the time runs out.</summary>
    Public Function PumpUntil(condition As Func(Of Boolean), Optional seconds As Integer = 60) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        While Not condition() AndAlso Date.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function
End Module
