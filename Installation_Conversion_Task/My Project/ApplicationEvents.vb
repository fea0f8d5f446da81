Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' Stores the event arguments on the Unhandled form first, so they are already set when
            ' its modal dialog opens.
            Unhandled.Ex = e
            Unhandled.ShowDialog()
        End Sub

    End Class

End Namespace
