''' <summary>
''' Wraps the check box Chbx_i so outside code can read and set its checked flag, its three-state
''' value and its caption text. Each property reads or writes the control directly and keeps no
''' copy, so setting Checked also changes CheckState.
''' </summary>
Public Class UC_BimLink

    Public Property Checked As Boolean
        Get
            Return Chbx_i.Checked
        End Get
        Set(ByVal value As Boolean)
            Chbx_i.Checked = value
        End Set
    End Property

    Public Property CheckState As CheckState
        Get
            Return Chbx_i.CheckState
        End Get
        Set(ByVal value As CheckState)
            Chbx_i.CheckState = value
        End Set
    End Property

    Public Property ItemName As String
        Get
            Return Chbx_i.Text
        End Get
        Set(ByVal value As String)
            Chbx_i.Text = value
        End Set
    End Property


End Class
