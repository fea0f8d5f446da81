Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            ' Form1 installs a server, Form_Terminal a terminal: an argument TERMINAL (after LTC, which
            ' Common reads as the first argument) picks the terminal.
            If Me.CommandLineArgs.Any(Function(Arg) Arg.ToUpper = "TERMINAL") Then
                Me.MainForm = Global.WindowsApplication1.Form_Terminal
            Else
                Me.MainForm = Global.WindowsApplication1.Form1
            End If
        End Sub
    End Class

End Namespace
