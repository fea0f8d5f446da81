Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        ''' <summary>
        ''' A tray program has no main form: the host starts in the tray and runs until Exit ends it.
        ''' </summary>
        Protected Overrides Sub OnRun()
            Global.Zentaza.Main_Module.Start_Tray()
            Global.System.Windows.Forms.Application.Run()
        End Sub
    End Class

End Namespace
