' Installs an MSI package from the user's temp folder by running msiexec on a background worker,
' with a verbose log, and reports the result through two events. Start_Install stores the filename
' in a shared field and then starts the worker, whose DoWork handler reads that field.
Imports System
Imports System.IO

Public Class Thread_Start


    Friend WithEvents Thread As New System.ComponentModel.BackgroundWorker
    Private Sub Do_Work(ByVal sender As Object, ByVal e As System.EventArgs) Handles Thread.DoWork
        Dim MSI_Install_Proc As New System.Diagnostics.Process


        ' Path.GetTempPath returns a path ending in a separator, so plain concatenation yields a
        ' full file path.
        MSI_Install_Proc.StartInfo.Arguments = " /i """ & Path.GetTempPath.ToString & Me.MSI_Filename & """ /l*v ""Zentaza_Installer.log"""
        MSI_Install_Proc.StartInfo.FileName = "msiexec.exe"
        MSI_Install_Proc.StartInfo.RedirectStandardOutput = True
        MSI_Install_Proc.StartInfo.RedirectStandardError = True
        MSI_Install_Proc.StartInfo.CreateNoWindow = True
        MSI_Install_Proc.StartInfo.UseShellExecute = False
        Try
            If Not File.Exists(Path.GetTempPath.ToString & Me.MSI_Filename) Then
                RaiseEvent Package_Not_Found()
                Return
            End If
            MSI_Install_Proc.Start()
            ' Reading both redirected streams asynchronously keeps their buffers drained, so
            ' WaitForExit cannot stall on a full pipe.
            MSI_Install_Proc.BeginOutputReadLine()
            MSI_Install_Proc.BeginErrorReadLine()
            MSI_Install_Proc.WaitForExit()
            ' Raised when the installation ends (or the user cancels it), and on the worker thread.
            If MSI_Install_Proc.ExitCode = 0 OrElse MSI_Install_Proc.ExitCode = 3010 OrElse MSI_Install_Proc.ExitCode = 1641 OrElse MSI_Install_Proc.ExitCode = 1602 Then
                RaiseEvent Package_Ok()
            Else
                RaiseEvent Package_Not_Found()
            End If
        Catch ex As Exception
            ' Any exception, such as msiexec failing to start, is reported the same way as a
            ' missing package.
            RaiseEvent Package_Not_Found()
        Finally
            MSI_Install_Proc.Dispose()
        End Try
    End Sub
    Public MSI_Filename As String = ""
    Sub Start_Install(ByVal Install_FileName As String)
        Me.MSI_Filename = Install_FileName
        ' Calling this while the worker is still busy makes RunWorkerAsync throw, after
        ' MSI_Filename has already been replaced.
        Me.Thread.RunWorkerAsync()

    End Sub
    Event Package_Not_Found()
    Event Package_Ok()

End Class
