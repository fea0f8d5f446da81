''' <summary>
''' The restore program (DispRestore.exe) run from the menu; the dialog stays up until it exits.
''' </summary>
Public Class Restore_Backup

    Private Sub Restore_Backup_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Common.DoEvents()
        Try
            If My.Computer.FileSystem.FileExists(SQL_Cls.ProgramDir & "\DispRestore.exe") Then
                Process.Start(SQL_Cls.ProgramDir & "\DispRestore.exe").WaitForExit()
            Else
                MsgBox("Could Not find the Zentaza Restore Program")
            End If
        Catch ex As Exception
            MsgBox("Zentaza Restore Program could not Start" & vbCrLf & "Error : " & ex.Message)
        End Try
        Close()
    End Sub
End Class
