''' <summary>
''' The Custom Set Maker (Custom_Set_Maker.exe) run from the menu; the dialog stays up until it exits, so the caller rereads the sets afterwards.
''' </summary>
Public Class CS_Maker

    Private Sub CS_Maker_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Common.DoEvents()
        Try
            If My.Computer.FileSystem.FileExists(SQL_Cls.ProgramDir & "\Custom_Set_Maker.exe") Then
                Process.Start(SQL_Cls.ProgramDir & "\Custom_Set_Maker.exe").WaitForExit()
            Else
                MsgBox("Could Not find the Custom Set Maker Program")
            End If
        Catch ex As Exception
            MsgBox("Custom Set Maker Program could not Start" & vbCrLf & "Error : " & ex.Message)
        End Try
        Close()
    End Sub
End Class
