Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' An exception nothing caught is reported through the Unhandled form (file, mail).
        ''' </summary>
        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Unhandled.Ex = e
            Unhandled.ShowDialog()
        End Sub
    End Class

End Namespace
