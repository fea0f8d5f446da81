Imports System.IO
Imports System.IO.Compression
Imports MySql.Data.MySqlClient
Imports DispBackup
Imports Xunit
Imports Zentaza.TestSupport

''' <summary>
''' DispBackup's jobs on this machine: the suite's tables in MariaDB (made by Common's Create_* and
''' Validate_* code from DISPDDL), DataDir as scripts/env.sh lays it, a backup folder of each test.
''' </summary>
Public Class DispBackupTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, so archives from one test never
    ''' count toward another test's copies.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "DispBackup.Tests." & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' Backup_Copies of 2 is the limit that Old_Copies_Beyond_Backup_Copies_Are_Pruned counts on.
    ''' Debug logging starts off, and only the missing-folder test turns it on.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        Module1.Common.Create_Databases()
        Module1.Common.Validate_All_Databases(Nothing)
        Backup_Module.Startup_Tasks()
        Backup_Module.Cmn_Config.Backup_Copies = 2
        Backup_Module.Log_Debug = False
        ' The workers' ends are posted to this test's thread (see Post_To_This_Thread).
        Post_To_This_Thread()
    End Sub

    ''' <summary>
    ''' Take_Backup can leave archives in Temp_Backup_Folder, as the missing-folder test shows, so
    ''' they are deleted here before the test folder is removed with its contents.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DispBackup.My.MyProject.Forms.Form1 = Nothing
        For Each F As String In Directory.GetFiles(Backup_Module.Temp_Backup_Folder, "BACKUP ZENTAZA*")
            File.Delete(F)
        Next
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Returns the newest HIST_BACKUP message by TSTAMP; if ZENTAZAHIST cannot be opened, the
    ''' assert fails the test.
    ''' </summary>
    Private Shared Function Last_History() As String
        Dim Conn As MySqlConnection = Nothing
        Assert.True(Module1.Common.OpenConnection2(Conn, "ZENTAZAHIST", False, False))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = "SELECT MSG FROM HIST_BACKUP ORDER BY TSTAMP DESC LIMIT 1"
            Last_History = CStr(Cmd.ExecuteScalar)
        End Using
        Conn.Close()
    End Function

    <Fact>
    Public Sub Backup_To_A_Folder_Zips_The_Tables_And_Logs_History()
        Backup_Module.Take_Backup(Dir)

        ' Exactly one "-V4.zip" archive is expected from one run into an empty folder.
        Dim Zips As String() = Directory.GetFiles(Dir, "BACKUP ZENTAZA *-V4.zip")
        Assert.Single(Zips)
        Using Zip As ZipArchive = ZipFile.OpenRead(Zips(0))
            Dim Names As List(Of String) = Zip.Entries.Select(Function(E) E.Name).ToList
            Assert.Contains("DISPSECU-USERS.MYSQLBKP", Names)
            Assert.Contains("ZENTAZAHIST-HIST_BACKUP.MYSQLBKP", Names)
        End Using
        Assert.EndsWith("Backup Successful !", Last_History())
    End Sub

    <Fact>
    Public Sub Backup_Without_Debug_Writes_No_Log()
        ' A log left by an earlier test would make the File.Exists check below fail, so it is
        ' removed first.
        File.Delete(Backup_Module.Debug_File)
        Backup_Module.Take_Backup(Dir)

        Assert.Single(Directory.GetFiles(Dir, "BACKUP ZENTAZA *-V4.zip"))
        Assert.False(File.Exists(Backup_Module.Debug_File))
    End Sub

    <Fact>
    Public Sub Debug_Log_Tells_Of_A_Missing_Backup_Folder()
        Backup_Module.Log_Debug = True
        ' This subfolder of Dir is never created, so the backup has no target folder.
        Backup_Module.Take_Backup(Path.Combine(Dir, "missing"))

        Assert.Contains("Backup Folder not found", File.ReadAllText(Backup_Module.Debug_File))
        ' The log is removed so that later tests start without it.
        File.Delete(Backup_Module.Debug_File)
        Assert.EndsWith("Backup Failed - See details", Last_History())
        ' The zip stays in Temp for a later copy.
        Assert.NotEmpty(Directory.GetFiles(Backup_Module.Temp_Backup_Folder, "BACKUP ZENTAZA *-V4.zip"))
    End Sub

    <Fact>
    Public Sub Old_Copies_Beyond_Backup_Copies_Are_Pruned()
        ' These three archives are dated 2001-01-01 to 2001-01-03, so with the new backup there
        ' are four. The assertions expect two to remain, one of them the 01-03 file, so the two
        ' oldest are pruned.
        For I As Integer = 1 To 3
            File.WriteAllText(Path.Combine(Dir, "BACKUP ZENTAZA 2001-01-0" & I & " 10.00.00_11.0.0.0-V4.zip"), "old")
        Next
        Backup_Module.Take_Backup(Dir)

        Dim Left As String() = Directory.GetFiles(Dir, "BACKUP ZENTAZA *-V4.zip").Select(Function(F) Path.GetFileName(F)).ToArray
        Assert.Equal(2, Left.Length)
        Assert.Contains("BACKUP ZENTAZA 2001-01-03 10.00.00_11.0.0.0-V4.zip", Left)
    End Sub
End Class
