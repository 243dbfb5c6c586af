Namespace My
    ''' <summary>
    ''' The start: the splash screen, then the main window. The two windows that nothing else
    ''' opens start instead when their class name is the first command-line argument.
    ''' </summary>
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Select Case If(Me.CommandLineArgs.Count > 0, Me.CommandLineArgs(0), "")
                Case NameOf(Global.BIMLINKvY.FormBIMLINKCSI)
                    Me.MainForm = Global.BIMLINKvY.FormBIMLINKCSI
                Case NameOf(Global.BIMLINKvY.frm_BIMLINK_LINKS)
                    Me.MainForm = Global.BIMLINKvY.frm_BIMLINK_LINKS
                Case Else
                    Me.MainForm = Global.BIMLINKvY.frm_BIMLINKExchangePARENT
            End Select
        End Sub

        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.BIMLINKvY.FrmPresentation2
        End Sub
    End Class
End Namespace
