Imports System.IO
Imports System.Threading
Imports System.IO.Compression
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports Common
Imports Common.SQL_Cls
Public Class Form1

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' The downloader reports through three events handled below: AmountDownloadedChanged moves the
    ''' bar, FileDownloadFailed ends in the error list, and FileDownloadComplete drives extraction
    ''' and install. The update sequence therefore continues from these handlers, not from
    ''' Download_Package.
    ''' </summary>
    Private WithEvents _Downloader As WebFileDownloader = New WebFileDownloader()
    Dim Common As New SQL_Cls(My.Application.CommandLineArgs)
    Dim Cmn_NonSQL As New Non_SQL

    ''' <summary>
    ''' Started once, from Timer1_Tick. It only makes the download step visible and hands off to
    ''' Download_Package, whose events carry the rest of the work.
    ''' </summary>
    Public Sub Do_Tasks()

        Download_Txt.Visible = True

        Common.DoEvents()

        Download_Package()

    End Sub

    ''' <summary>
    ''' Sets the final screen for any path that doesn't close the form. A non-empty Error_Box gets
    ''' its first entry selected and is shown with the OK button; otherwise only the success label
    ''' appears. The success path in _Download_Success closes the form and never gets here.
    ''' </summary>
    Public Sub Set_buttons()
        ProgressBar1.Visible = False

        If Error_Box.Items.Count > 0 Then
            Error_Box.Visible = True
            Error_Box.SelectedIndex = 0
            Label2.Visible = True
            ok_Button.Visible = True
            My.Application.DoEvents()
        Else
            SuccessFul_Update.Visible = True
            My.Application.DoEvents()
        End If

    End Sub

    Private Sub _Downloader_AmountDownloadedChanged(ByVal iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged

        ' The value goes straight into the bar, so it has to stay between the bar's Minimum and
        ' Maximum or the assignment throws.
        ProgressBar1.Value = CInt(iNewProgress)

        Common.DoEvents()

    End Sub

    ''' <summary>
    ''' The downloader is disposed first and the reason is added to Error_Box. Set_buttons shows the
    ''' error list only after the modal Update_Error dialog has been closed.
    ''' </summary>
    Private Sub _Downloader_Fail(ByVal EX As Exception) Handles _Downloader.FileDownloadFailed

        _Downloader.Dispose()

        Error_Box.Items.Add("Error Downloading the latest Med Photos : " & EX.Message)

        ' TopMost is cleared so this form does not stay above the Update_Error dialog shown next.
        TopMost = False
        Update_Error.Label1.Text = "Error Downloading File from Zentaza-USA"

        Update_Error.ShowDialog()

        Set_buttons()
    End Sub

    Sub _Download_Success() Handles _Downloader.FileDownloadComplete

        _Downloader.Dispose()

        ' The download icon reuses its own InitialImage as the done mark. Install_Icon later
        ' borrows the same image on success and Download_Icon's ErrorImage on failure.
        Download_Icon.Image = Download_Icon.InitialImage
        Download_Icon.Visible = True
        Install_Txt.Visible = True
        ' The bar is reset so Replicate_Master_DB can reuse it for the copy progress.
        ProgressBar1.Value = 0

        If My.Computer.FileSystem.FileExists(DataDir & "\PILL_PHOTOS.zip") Then
            ' Only a file larger than 100000 bytes is extracted. With a smaller one, any
            ' PILL_PHOTOS.DB3 already there stays in place, and the install below still runs
            ' against it.
            If My.Computer.FileSystem.GetFileInfo(DataDir & "\PILL_PHOTOS.zip").Length > 100000 Then

                Unzip_It()

            End If
        End If

        ' the kernel32 Sleep declared above is not there under Mono: the same pause through Thread.Sleep
        Thread.Sleep(300)

        Common.DoEvents()

        ' The result is only that of the database copy, since the config step returns nothing.
        If Install_New_package() Then
            Install_Icon.Image = Download_Icon.InitialImage
            Install_Icon.Visible = True
            My.Application.DoEvents()

            Thread.Sleep(3000) ' Show Success for 3 seconds

            Me.Close()
            ' Mono's DoEvents in Set_buttons would swallow the quit that closing the main form posts
            Return
        Else
            Install_Icon.Image = Download_Icon.ErrorImage
            Install_Icon.Visible = True
        End If

        Set_buttons()
    End Sub

    ''' <summary>
    ''' Update_Config runs first and unconditionally, so the pill-photo setting is switched on even
    ''' when the copy then fails.
    ''' </summary>
    Function Install_New_package() As Boolean

        Call Update_Config()

        Return Replicate_Master_DB()
    End Function

    Public Sub Download_Package()
        'Download The Files From the Server

        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        Common.DoEvents()

        Try

            Me.Focus()
            Common.DoEvents()

            ' Removing the old zip first means the size check in _Download_Success can only see
            ' the newly downloaded file. A failed delete is ignored and the old file stays.
            If My.Computer.FileSystem.FileExists(DataDir & "\PILL_PHOTOS.zip") Then
                Try
                    My.Computer.FileSystem.DeleteFile(DataDir & "\PILL_PHOTOS.zip")
                Catch ex As Exception

                End Try
            End If

            _Downloader.DownloadFileWithProgress("https://www.pill-photo-source.example/download/MASTER_DRUG_PHOTOS.zip", DataDir & "\PILL_PHOTOS.zip")

        Catch ex As Exception
            ' Failures that the downloader reports through FileDownloadFailed go to
            ' _Downloader_Fail instead. This message covers exceptions thrown out of this method's
            ' own steps.
            Error_Box.Items.Add("Error Downloading the latest Zentaza Package")
            Set_buttons()
        End Try

    End Sub

    ''' <summary>
    ''' The old PILL_PHOTOS.DB3 is deleted first because RenameFile fails when the target name
    ''' already exists. ExtractToDirectory also needs none of the archive's files to exist in
    ''' DataDir yet. The archive has to contain MASTER_DRUG_PHOTOS.DB3, which becomes
    ''' PILL_PHOTOS.DB3.
    ''' </summary>
    Public Sub Unzip_It()

        ' First delete the existing DB3 files
        If My.Computer.FileSystem.FileExists(DataDir & "\PILL_PHOTOS.DB3") Then
            My.Computer.FileSystem.DeleteFile(DataDir & "\PILL_PHOTOS.DB3")
        End If

        ZipFile.ExtractToDirectory(DataDir & "\PILL_PHOTOS.zip", DataDir)

        ' Rename the Unzipped Database to the Current No Version Database Name
        My.Computer.FileSystem.RenameFile(DataDir & "\MASTER_DRUG_PHOTOS.DB3", "PILL_PHOTOS.DB3")

    End Sub

    ''' <summary>
    ''' Every step indicator starts hidden and each is revealed as its step is reached. The work
    ''' itself begins from Timer1_Tick, after the form has loaded.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Icon = Common.Get_App_Icon(False)

        Download_Txt.Visible = False
        Download_Icon.Visible = False
        Install_Icon.Visible = False
        Install_Txt.Visible = False
        Install_Warning.Visible = False
        ok_Button.Visible = False
        Label2.Visible = False
        Error_Box.Visible = False
        ProgressBar1.Visible = False
        SuccessFul_Update.Visible = False

    End Sub

    Private Sub ok_Button_Click(sender As Object, e As EventArgs) Handles ok_Button.Click
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabling first makes the tick a one-shot, so the download is never started twice even
        ' though the steps that follow let other messages run.
        Timer1.Enabled = False

        Do_Tasks()
    End Sub

    ''' <summary>
    ''' Copies every row of PILL_PHOTOS from the local SQLite file into the server database inside
    ''' one transaction, and moves the shared progress bar as it goes. With an application major
    ''' version below 10 nothing is done and True is returned. A missing DB3 file, or a connection
    ''' that does not open, gives False.
    ''' </summary>
    Function Replicate_Master_DB() As Boolean

        Dim SQL As New SQL_Cls.SQL_Connectors(1)
        Dim SQLite As New SQL_Cls.SQLite_Connectors(1)

        Dim TotalCount As Integer, CurrentCount As Integer, OldProgress As Integer
        Dim ReturnStatus As Boolean = True

        TotalCount = 0

        If My.Application.Info.Version.Major >= 10 Then
            If My.Computer.FileSystem.FileExists(DataDir & "\PILL_PHOTOS.DB3") Then
                ' And, unlike AndAlso, evaluates both calls, so both connections are attempted
                ' before the result is tested.
                If Common.OpenConnection_Local_UnEncrypted(SQLite.Conn, Common.Sqlite_Pill_Photo_DataBase, Nothing) And Common.OpenConnection2(SQL.Conn, Common.Pill_Photo_DataBase, True, False) Then

                    SQLite.Cmd = SQLite.Conn.CreateCommand
                    Try

                        SQLite.Cmd.CommandText = " SELECT COUNT(*) FROM PILL_PHOTOS "
                        ' TotalCount is the divisor for the progress below. With zero rows the
                        ' read loop never runs, so it is never divided by.
                        TotalCount = CInt(SQLite.Cmd.ExecuteScalar)

                        SQLite.Cmd.CommandText = " SELECT PHOTO_ID, PHOTO, LAST_UPDT FROM PILL_PHOTOS "
                        SQLite.Rdr = SQLite.Cmd.ExecuteReader

                        CurrentCount = 0
                        OldProgress = 0

                        SQL.Cmd = SQL.Conn.CreateCommand

                        SQL.Trx = SQL.Conn.BeginTransaction  ' Start the SQL transaction

                        SQL.Cmd.Transaction = SQL.Trx

                        Do While SQLite.Rdr.Read

                            CurrentCount += 1

                            ' Update the form Progress Bar Every Percent
                            If (CurrentCount / TotalCount) * 100 > OldProgress Then
                                OldProgress = CInt((CurrentCount / TotalCount) * 100)
                                ProgressBar1.Value = OldProgress

                                Common.DoEvents()
                            End If

                            SQL.Cmd.CommandText = " INSERT INTO PILL_PHOTOS (PHOTO_ID, PHOTO, LAST_UPDT) VALUES (@PHOTO_ID, @PHOTO, @LAST_UPDT)"
                            ' The same command object serves every row, so the previous row's
                            ' parameters must go before the new ones are added.
                            SQL.Cmd.Parameters.Clear()
                            SQL.Cmd.Parameters.AddWithValue("@PHOTO_ID", SQLite.Rdr(0).ToString)
                            SQL.Cmd.Parameters.AddWithValue("@PHOTO", SQLite.Rdr(1))
                            SQL.Cmd.Parameters.AddWithValue("@LAST_UPDT", Format(Cmn_NonSQL.REturn_Date(SQLite.Rdr(2)), "yyyy-MM-dd"))


                            Try
                                ' A failing insert only skips that row. The loop goes on, and the
                                ' remaining rows still reach the Commit below.
                                SQL.Cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                ' Just continue because it is probably a duplicate key.
                            End Try

                        Loop
                        SQLite.Rdr.Close()

                        ' Commit is reached only after the reader is exhausted. Any exception
                        ' before it skips the commit, makes the result False and puts the message
                        ' in Error_Box.
                        SQL.Trx.Commit()
                    Catch ex As Exception
                        ReturnStatus = False
                        Error_Box.Items.Add("Error Installing the latest Med Photos : " & ex.Message)
                    End Try

                    SQL.Conn.Close()
                    SQLite.Conn.Close()

                Else
                    ReturnStatus = False
                End If

            Else
                ReturnStatus = False
            End If

        End If

        ' Both connector objects are disposed on every path, including the version check that
        ' opens nothing.
        SQL.Dispose()
        SQLite.Dispose()

        Return ReturnStatus

    End Function

    ''' <summary>
    ''' Sets the USE PILL PHOTOS item of CMN_CONFIG to 'True'. An UPDATE is tried first, and an
    ''' INSERT of the item follows only when the UPDATE reports no affected row. If the config
    ''' database does not open, nothing is written and no error is shown.
    ''' </summary>
    Public Sub Update_Config()

        Dim SQL As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SQL.Conn, Common.Config_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = " UPDATE CMN_CONFIG SET VALUECHAR = 'True' WHERE ITEM = 'USE PILL PHOTOS'"

            If SQL.Cmd.ExecuteNonQuery = 0 Then
                SQL.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('USE PILL PHOTOS','True',0,'N')"
                SQL.Cmd.ExecuteNonQuery()
            End If

            SQL.Conn.Close()
        End If

        SQL.Dispose()

    End Sub

End Class
