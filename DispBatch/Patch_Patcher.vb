Imports Common
Public Class Patch_Patcher
    Dim Start_Count As Integer
    Dim WithEvents Thread1 As Thread_Download_Patches
    Dim WithEvents Downloader As WebFileDownloader
    ''' <summary>
    ''' Set True just before each download starts and cleared by either downloader event;
    ''' Install_Patch polls this flag to wait for the download to finish.
    ''' </summary>
    Public Download_InProgress As Boolean = False
    Delegate Sub CloseMeCallback()
    ''' <summary>
    ''' Delegate to CloseMe, handed to Me.Invoke so that closing the form is marshalled onto the
    ''' thread that owns the form.
    ''' </summary>
    Dim dc As CloseMeCallback = AddressOf CloseMe

    ''' <summary>
    ''' Failure and success are handled alike: the downloader is disposed and the flag is cleared,
    ''' which releases the wait loop in Install_Patch. A failed download is instead caught later by
    ''' the file size check.
    ''' </summary>
    Public Sub Download_Fail(ByVal ex As Exception) Handles Downloader.FileDownloadFailed
        Downloader.Dispose()
        Download_InProgress = False
    End Sub

    Public Sub Download_Good() Handles Downloader.FileDownloadComplete
        Downloader.Dispose()
        Download_InProgress = False
    End Sub

    ''' <summary>
    ''' Saves the download as DataDir\Patches\Component_PatchNo.Extension; for example, Component
    ''' "Disp", Extension "exe" and PatchNo 7 give Disp_7.exe. True only means no step threw, since
    ''' completion is signalled separately through the downloader events.
    ''' </summary>
    Public Function Download_Patch(ByVal Component As String, ByVal Extension As String, ByVal PatchNo As Integer) As Boolean
        Try
            Doevents()
            Downloader = New WebFileDownloader
            Download_InProgress = True
            Dim Component_Info As FileVersionInfo
            ' Removes any earlier file with the same name first; a failed delete is ignored.
            Try
                If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension) = True Then
                    My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension)
                End If
            Catch ex As Exception
            End Try
            Downloader.DownloadFileWithProgress("https://www.patch-server.example/download/Patches/" & My.Application.Info.Version.ToString & "/" & Component & "." & Extension, SQL_Cls.DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension)
            ' Backs up the installed component into Patches, named by its file major version, so
            ' major version 3 gives Disp_3.exe and replaces any earlier backup. A failed copy
            ' returns False, so Install_Patch installs nothing.
            If My.Computer.FileSystem.FileExists(SQL_Cls.ProgramDir & "\" & Component & "." & Extension) = True Then
                Component_Info = FileVersionInfo.GetVersionInfo(SQL_Cls.ProgramDir & "\" & Component & "." & Extension)
                Try
                    My.Computer.FileSystem.CopyFile(SQL_Cls.ProgramDir & "\" & Component & "." & Extension, SQL_Cls.DataDir & "\Patches\" & Component & "_" & Component_Info.FileMajorPart.ToString & "." & Extension, True)
                Catch ex As Exception
                    Return False
                End Try
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Pumps pending messages, and any exception from doing so is swallowed.
    ''' </summary>
    Public Sub Doevents()
        Try
            My.Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Patch lookup outcomes come back only through the Find_Fail and Find_Good handlers below.
    ''' </summary>
    Public Sub Launch_Find_Patch_Thread()
        Thread1 = New Thread_Download_Patches
        Thread1.Find_Patches()
    End Sub

    ''' <summary>
    ''' Any lookup failure simply closes the form.
    ''' </summary>
    Public Sub Launch_Find_Fail(ByVal Msg As String) Handles Thread1.Find_Fail
        Me.Invoke(dc)
    End Sub

    Public Sub Launch_Find_Success() Handles Thread1.Find_Good
        If Not Thread1 Is Nothing Then
            Thread1.Dispose()
        End If
        ' An empty or blank component name means there is no patch, so the form closes without
        ' installing.
        If Patch1.Component.Trim.Length > 0 Then
            Install_Patch()
        Else
            Me.Invoke(dc)
        End If

    End Sub

    ''' <summary>
    ''' Waits in 100 ms steps until an event clears the flag. It overwrites the program file only if
    ''' the downloaded length equals Patch1.Download_Size, so an expected 52000 bytes against 51800
    ''' received leaves the program untouched. Copy errors are ignored, and the form closes in every
    ''' case.
    ''' </summary>
    Public Sub Install_Patch()
        If Download_Patch(Patch1.Component, Patch1.Extension, Patch1.Patch_Version) = True Then
            While Download_InProgress = True
                Threading.Thread.Sleep(100)
            End While
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\Patches\" & Patch1.Component & "_" & Patch1.Patch_Version.ToString & "." & Patch1.Extension) = True Then
                Dim Patch_File_Info As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(SQL_Cls.DataDir & "\Patches\" & Patch1.Component & "_" & Patch1.Patch_Version.ToString & "." & Patch1.Extension)
                If Patch_File_Info.Length = Patch1.Download_Size Then
                    Try
                        My.Computer.FileSystem.CopyFile(SQL_Cls.DataDir & "\Patches\" & Patch1.Component & "_" & Patch1.Patch_Version.ToString & "." & Patch1.Extension, SQL_Cls.ProgramDir & "\" & Patch1.Component & "." & Patch1.Extension, True)
                    Catch ex As Exception
                    End Try
                End If
            End If
            Doevents()
        End If
        Me.Invoke(dc)
    End Sub

    ''' <summary>
    ''' Ensures the Patches folder exists for downloads and the write test, then defers the real
    ''' work to Timer1 until after loading.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Patches") = False Then
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Patches")
            End If
        Catch ex As Exception
        End Try
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Tests write access by writing TEST.TXT into Patches, copying it into ProgramDir and deleting
    ''' that copy; any failed step returns False. Leftover test files are deleted first because
    ''' CopyFile without overwrite fails when the target exists.
    ''' </summary>
    Public Function Can_Copy_To_Program_Folder() As Boolean
        Can_Copy_To_Program_Folder = True
        Dim TxtFile As String = SQL_Cls.DataDir & "\Patches\TEST.TXT"
        If My.Computer.FileSystem.FileExists(TxtFile) = True Then
            Try
                My.Computer.FileSystem.DeleteFile(TxtFile)
            Catch ex As Exception
                Return False
            End Try
        End If
        If My.Computer.FileSystem.FileExists(SQL_Cls.ProgramDir & "\TEST.TXT") = True Then
            Try
                My.Computer.FileSystem.DeleteFile(SQL_Cls.ProgramDir & "\TEST.TXT")
            Catch ex As Exception
                Return False
            End Try
        End If
        Try
            Dim Sw As New IO.StreamWriter(TxtFile, False)
            Sw.WriteLine("Test")
            Sw.Close()
            Sw.Dispose()
        Catch ex As Exception
            Return False
        End Try
        Try
            My.Computer.FileSystem.CopyFile(TxtFile, SQL_Cls.ProgramDir & "\TEST.TXT")
        Catch ex As Exception
            Return False
        End Try
        Try
            My.Computer.FileSystem.DeleteFile(SQL_Cls.ProgramDir & "\TEST.TXT")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes the check and lookup run only once.
        Timer1.Enabled = False
        If Can_Copy_To_Program_Folder() = True Then
            Launch_Find_Patch_Thread()
        Else
            CloseMe()
        End If
    End Sub

    Private Sub CloseMe()
        Me.Close()
    End Sub
End Class
