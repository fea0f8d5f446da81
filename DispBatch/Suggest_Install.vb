''' <summary>
''' Form that offers a newer version of the application, downloads its installer and runs it. On
''' load it shows the running and newest versions. Clicking the update button hides the button,
''' shows the progress bar and starts the downloads. Progress events from _Downloader move the bar.
''' A completed download starts the saved installer and closes the form; a failed one reports the
''' error and closes. _Downloader2 only fetches the change list, and none of its events are handled.
''' Closing the form disposes both downloaders.
''' </summary>
Public NotInheritable Class Suggest_Install

    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    Private WithEvents _Downloader As New WebFileDownloader
    Private WithEvents _Downloader2 As New WebFileDownloader

    Sub Download_Success() Handles _Downloader.FileDownloadComplete
        Try
            ' This path must match the destination that Download_Package builds, which holds
            ' because the click handler passes the same MAX_Version.
            System.Diagnostics.Process.Start(SQL_Cls.DataDir & "\" & "Zentaza_Installer_" & Config.Common.MAX_Version & ".exe")
            Close()
            Return
        Catch ex As Exception
            Update_Now.Visible = False
            MsgBox("Error Executing the Zentaza Installer Program. Please install Manually")
        End Try
        ' Reached only when starting the installer fails, so the button ends up visible again
        ' after the message.
        Update_Now.Visible = True
    End Sub

    Sub Download_Fail() Handles _Downloader.FileDownloadFailed
        Update_Now.Visible = False
        MsgBox("Error Downloading the latest Zentaza Package. Please install Manually")
        Close()
    End Sub

    Private Sub Update_Now_Click(sender As Object, e As EventArgs) Handles Update_Now.Click
        Update_Now.Visible = False
        ProgressBar1.Visible = True
        Download_Package(Config.Common.MAX_Version)
    End Sub

    Sub Download_Package(Version As String)
        Try
            Common.DoEvents()
            ' In this mode a different installer is fetched and no change list is downloaded.
            If Common.Run_In_LTC_Mode Then
                _Downloader.DownloadFileWithProgress("https://www.vendor-updates.example/download/Zentaza_eMAR_Installer_" & Version & ".exe", SQL_Cls.DataDir & "\" & "Zentaza_Installer_" & Version & ".exe")
            Else
                _Downloader2.DownloadFile("https://www.vendor-updates.example/download/Changes_" & Version & ".txt", SQL_Cls.DataDir & "\" & "Changes_" & Version & ".txt")
                _Downloader.DownloadFileWithProgress("https://www.vendor-updates.example/download/Zentaza_Installer_" & Version & ".exe", SQL_Cls.DataDir & "\" & "Zentaza_Installer_" & Version & ".exe")
            End If

        Catch ex As Exception
            ' A download that throws while starting is handled like a failed download, which also
            ' closes the form.
            Download_Fail()
        End Try
    End Sub

    Private Sub _Downloader_AmountDownloadedChanged(iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged
        ' The value must lie within the bar's Minimum and Maximum, or the assignment throws.
        ProgressBar1.Value = iNewProgress
        Common.DoEvents()
    End Sub

    Private Sub Suggest_Install_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _Downloader.Dispose()
        _Downloader2.Dispose()
    End Sub

    Private Sub Suggest_Install_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        My_Version.Text = My.Application.Info.Version.ToString
        Max_Version.Text = Config.Common.MAX_Version
        LogoPictureBox.Image = Common.Get_App_Logo("")
    End Sub

    Private Sub TeamViewer_PictureBox_Click(sender As System.Object, e As System.EventArgs) Handles TeamViewer_PictureBox.Click
        'Executes Teamviewer on the workstation.
        Dim newProc As New Process()

        newProc.StartInfo.FileName = SQL_Cls.ProgramDir & "\TeamViewerQS_en-idcnsdrxv9.exe"
        newProc.StartInfo.Arguments = ""
        ' Redirecting output requires UseShellExecute to be False.
        newProc.StartInfo.RedirectStandardOutput = True
        newProc.StartInfo.UseShellExecute = False
        newProc.StartInfo.CreateNoWindow = True
        Try
            If My.Computer.FileSystem.FileExists(newProc.StartInfo.FileName) Then
                newProc.Start()
                ' This frees only the Process object, not the program it started.
                newProc.Dispose()
            Else
                MsgBox("Could not find the Program, please call Zentaza-USA Support")
            End If
        Catch ex As Exception
            MsgBox("Error Starting QuickSupport, please Start from the Zentaza-usa WebSite")
        End Try
    End Sub

End Class
