Imports System.IO
Imports Common

Public Class Form1

    ''' <summary>
    ''' The fail and complete handlers below each dispose this one downloader, and the form never
    ''' creates another, so it runs a single download.
    ''' </summary>
    Private WithEvents _Downloader As New WebFileDownloader
    ''' <summary>
    ''' Built from the command-line arguments. Its Master_Drug_DB_Progress event drives the progress
    ''' bar while the database is replicated.
    ''' </summary>
    Private WithEvents Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Private Cmn_NonSQL As New Common.Non_SQL

    ''' <summary>
    ''' Runs once, from Timer1_Tick after the form is up. The download result returns through the
    ''' downloader's events, not to this method.
    ''' </summary>
    Sub Do_Tasks()


        Download_Txt.Visible = True

        Common.DoEvents()
        Download_Package()

    End Sub

    ''' <summary>
    ''' Ends the run. If any error was logged, the error list stays up and Timer_Close is never
    ''' started, so the form waits for the user. Otherwise the result label shows and the timer
    ''' closes the form on its first tick, unless a mouse move stops it.
    ''' </summary>
    Sub Set_buttons()

        ProgressBar1.Visible = False

        If Error_Box.Items.Count > 0 Then

            Error_Box.Visible = True
            Error_Box.SelectedIndex = 0
            Label2.Visible = True
            My.Application.DoEvents()
            Return

        End If

        Update_Result.Visible = True
        My.Application.DoEvents()

        Timer_Close.Start()

    End Sub

    Private Sub _Downloader_AmountDownloadedChanged(ByVal iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged

        ' The Long progress is narrowed with CInt. Setting Value throws if the number falls
        ' outside the bar's Minimum..Maximum.
        ProgressBar1.Value = CInt(iNewProgress)
        Common.DoEvents()

    End Sub

    ''' <summary>
    ''' Also called directly from Download_Package when starting the download throws. It adds the
    ''' message to Error_Box, which keeps the form open.
    ''' </summary>
    Private Sub _Downloader_Fail(EX As Exception) Handles _Downloader.FileDownloadFailed

        _Downloader.Dispose()
        Error_Box.Items.Add("Error Downloading the latest Med Photos : " & EX.Message)
        Me.TopMost = False
        Update_Result.Text = "Error Downloading File from Zentaza-USA"
        Update_Result.ForeColor = Color.Red
        Set_buttons()

    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: extract, then replicate, then show the icons. Everything
    ''' runs on the UI thread, with DoEvents keeping the form painted.
    ''' </summary>
    Sub _Download_Success() Handles _Downloader.FileDownloadComplete

        _Downloader.Dispose()
        Download_Icon.Image = Download_Icon.InitialImage
        Download_Icon.Visible = True
        Install_Txt.Visible = True
        ProgressBar1.Value = 0

        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\MASTER_DRUG.zip") Then
            ' The archive is extracted only if it is larger than 7,000,000 bytes. Download_Package
            ' deleted the old DB3, so a smaller file leaves no fresh DB3, yet Install_New_package
            ' still runs.
            If My.Computer.FileSystem.GetFileInfo(SQL_Cls.DataDir & "\MASTER_DRUG.zip").Length > 7000000 Then

                Unzip_It()

            End If
        End If

        System.Threading.Thread.Sleep(300)
        Common.DoEvents()

        If Install_New_package() Then

            ' The install and remove icons always get the same image, success or error.
            Install_Icon.Image = Download_Icon.InitialImage
            Remove_Icon.Image = Download_Icon.InitialImage
            Install_Icon.Visible = True
            Show_Dtl_Btn.Visible = True

        Else

            Install_Icon.Image = Download_Icon.ErrorImage
            Remove_Icon.Image = Download_Icon.ErrorImage
            Install_Icon.Visible = True
        End If

        ok_Button.Visible = True

        Set_buttons()
        Common.DoEvents()


    End Sub


    Sub Master_Drug_Progress_Change(Pct As Long) Handles Common.Master_Drug_DB_Progress

        ' A Pct of -1 marks the removal stage: it shows Remove_Txt and resets the bar. Any other
        ' value goes straight to the bar.
        If Pct = -1 Then
            Remove_Txt.Visible = True
            ProgressBar1.Value = 0

        Else

            ProgressBar1.Visible = True
            ProgressBar1.Value = CInt(Pct)

        End If

        Common.DoEvents()

    End Sub

    ''' <summary>
    ''' Copies the four counts into Update_Detail's labels for the details dialog, or "N/A" on
    ''' failure. It returns Result, which picks the icons.
    ''' </summary>
    Function Install_New_package() As Boolean

        Dim outvalues As Common.SQL_Cls.Master_Drug_DB_Struc = Common.Replicate_Master_Drug_DB()

        If outvalues.Result Then
            Update_Detail.New_NDC.Text = outvalues.New_NDC.ToString
            Update_Detail.Upd_NDC.Text = outvalues.Updates.ToString
            Update_Detail.No_Touch.Text = outvalues.No_Touch.ToString
            Update_Detail.Del_NDC.Text = outvalues.Deleted.ToString
        Else

            Update_Detail.New_NDC.Text = "N/A"
            Update_Detail.Upd_NDC.Text = "N/A"
            Update_Detail.No_Touch.Text = "N/A"
            Update_Detail.Del_NDC.Text = "N/A"

        End If

        Return outvalues.Result

    End Function

    ''' <summary>
    ''' Deletes the old zip and DB3 first. Otherwise a stale archive could pass the size check in
    ''' _Download_Success.
    ''' </summary>
    Sub Download_Package()
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        Common.DoEvents()

        ' If a delete throws, the outer Catch swallows it and the download is never started.
        Try

            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\MASTER_DRUG.zip") Then _
                My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\MASTER_DRUG.zip")

            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\MASTER_DRUG.DB3") Then _
                My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\MASTER_DRUG.DB3")


            Try

                Me.Focus()
                Me.Common.DoEvents()

                ' Success and failure are reported only through the downloader's events.
                _Downloader.DownloadFileWithProgress("https://downloads.vendor.example/download/MASTER_DRUG.zip",
                                                     SQL_Cls.DataDir & "\MASTER_DRUG.zip")


            Catch ex As Exception

                _Downloader_Fail(ex)

            End Try

        Catch ex As Exception


        End Try

    End Sub


    ''' <summary>
    ''' ZipFile.ExtractToDirectory throws when a file it extracts already exists, so the DB3 is
    ''' deleted first.
    ''' </summary>
    Sub Unzip_It()

        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\MASTER_DRUG.DB3") Then _
            My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\MASTER_DRUG.DB3")

        System.IO.Compression.ZipFile.ExtractToDirectory(SQL_Cls.DataDir & "\MASTER_DRUG.zip", SQL_Cls.DataDir)


    End Sub

    ''' <summary>
    ''' Every status control starts hidden and appears as its step runs. Timer_Close is stopped so
    ''' that only Set_buttons starts it.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)
        Timer_Close.Stop()

        Download_Txt.Visible = False
        Download_Icon.Visible = False
        Install_Icon.Visible = False
        Install_Txt.Visible = False
        Remove_Icon.Visible = False
        Remove_Txt.Visible = False
        ok_Button.Visible = False
        Label2.Visible = False
        Error_Box.Visible = False
        ProgressBar1.Visible = False
        Update_Result.Visible = False
        Show_Dtl_Btn.Visible = False

    End Sub

    Private Sub ok_Button_Click(sender As Object, e As EventArgs) Handles ok_Button.Click
        Me.Close()

    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Timer1 is disabled first so the work runs exactly once.
        Timer1.Enabled = False

        Do_Tasks()

    End Sub

    Private Sub Close_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_Close.Tick
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Show_Dtl_Btn.Click
        Update_Detail.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any mouse move over the form cancels auto-close, leaving the form open.
    ''' </summary>
    Private Sub Form1_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove

        Timer_Close.Stop()

    End Sub

End Class
