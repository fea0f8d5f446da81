Imports Zentaza_Connectors
Imports Common
Imports Common.SQL_Cls
Imports System.Net.WebRequestMethods
Imports System.IO.Compression
Partial Public Class Form1
    Public WithEvents mb As New SQLBackup.Main


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Startup_Tasks()
        Timer1.Start()
        Me.Text = "Zentaza Backup  v" & My.Application.Info.Version.ToString & "." & CurPatch_No.ToString
    End Sub

    ''' <summary>
    ''' Each report overwrites Args, so only the newest report from either engine is kept.
    ''' </summary>
    Public Sub Backup_Sqlite_Progress(Args1 As SQLBackup.ExportProgressArgs) Handles mb.SQLite_ExportProgressChanged
        Args = Args1
    End Sub
    ''' <summary>
    ''' Runs the backup once, after the form is up. No argument, or DEBUG (which also turns the
    ''' debug log on), shows the folder picker; any other first argument is the destination folder.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Dim Backup_Folder As String = ""
        If My.Application.CommandLineArgs.Count < 1 OrElse My.Application.CommandLineArgs(0) = "DEBUG" Then
            If My.Application.CommandLineArgs.Count > 0 Then Log_Debug = True
            FolderBrowserDialog1.ShowNewFolderButton = True
            FolderBrowserDialog1.SelectedPath = DataDir
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then Backup_Folder = FolderBrowserDialog1.SelectedPath
            If Backup_Folder.Trim.Length = 0 Then
                MsgBox("Process cancelled by User", MsgBoxStyle.Exclamation)
                Me.Close()
                Exit Sub
            End If
        Else
            Backup_Folder = My.Application.CommandLineArgs(0)
        End If
        If Cmn_Config.Debug_Active Then Log_Debug = True

        Take_Backup(Backup_Folder)
        Threading.Thread.Sleep(3000)
        Me.Close()
    End Sub
    Public Sub Backup_MySQL_Progress(Args1 As SQLBackup.ExportProgressArgs) Handles mb.MYSQL_ExportProgressChanged
        Args = Args1
    End Sub
    ''' <summary>
    ''' Returns True only if the connection opens and the count query runs. Any engine other than
    ''' "SQLITE" is checked as MySQL.
    ''' </summary>
    Public Function Table_Exists(ByVal Table As SQL_Cls.Tbl_Struc) As Boolean
        Dim Connector As New SQLite_Connectors(1)
        Dim Connector2 As New MySQL_Connectors(1)
        Dim Pass As Boolean = True
        If Table.Engine = "SQLITE" Then
            If Common.OpenConnection2(Connector.Conn, Table.DB_Name, True, True) = True Then
                Connector.Cmd = Connector.Conn.CreateCommand
                Connector.Cmd.CommandText = "SELECT COUNT(*) FROM " & Table.Tb_Name
                'Can throw exceptions if the table does not exist or no rights for table
                Try
                    Dim Count As Integer = Connector.Cmd.ExecuteScalar
                Catch ex As Exception
                    Pass = False
                End Try
                Connector.Conn.Close()
            Else
                Pass = False
            End If
        Else
            If Common.OpenConnection2(Connector2.Conn, Table.DB_Name, True, False) = True Then
                Connector2.Cmd = Connector2.Conn.CreateCommand
                Connector2.Cmd.CommandText = "SELECT COUNT(*) FROM " & Table.Tb_Name
                'Can throw exceptions if the table does not exist or no rights for table
                Try
                    Dim Count As Integer = Connector2.Cmd.ExecuteScalar
                Catch ex As Exception
                    Pass = False
                End Try
                Connector2.Conn.Close()
            Else
                Pass = False
            End If
        End If

        Return Pass
    End Function
    ''' <summary>
    ''' This exports the table Tbl_List(Tbl_No) names, with whichever engine it names. Tbl_No must
    ''' be set first. False when the export throws.
    ''' </summary>
    Public Function Backup_Table() As Boolean
        Dim Tbl As New List(Of String) From {Tbl_List(Tbl_No).Tb_Name}
        mb.ExportInfo.TablesToBeExportedList = Tbl
        mb.ExportInfo.EnableEncryption = True
        mb.ExportInfo.EncryptionPassword = "<BACKUP_ENCRYPTION_PASSWORD>"
        mb.ExportInfo.ExportRows = True
        mb.ExportInfo.ExportTableStructure = True
        mb.ExportInfo.GetTotalRowsBeforeExport = True
        mb.ExportInfo.IntervalForProgressReport = 1000
        ' only a debug backup (DEBUG, or debug on in the configuration) logs each table's export
        mb.ExportInfo.ExportDebug_File = If(Log_Debug, Debug_File, "")

        ' The name is folder\DBName-FirstTable.EngineBKP. For example, DB "main", first table
        ' "users" and engine "SQLITE" give "main-users.SQLITEBKP".
        Dim Output_File As String = Temp_Backup_Folder & "\" & Tbl_List(Tbl_No).DB_Name & "-" & Tbl(0) & "." & Tbl_List(Tbl_No).Engine & "BKP"
        ' A failed delete is ignored and the export still runs to this path.
        If My.Computer.FileSystem.FileExists(Output_File) Then
            Try
                My.Computer.FileSystem.DeleteFile(Output_File)
            Catch ex As Exception

            End Try
        End If
        Try
            If Tbl_List(Tbl_No).Engine = "SQLITE" Then
                mb.Export_Sqlite(Output_File, Tbl_List(Tbl_No).DB_Name)
            Else
                ' The export takes its own auth type, so the fields are copied over one by one.
                Dim Conn_Info As SQLBackup.SQL_Connectors.DBMS_Auth_Struc
                Conn_Info.Password = Common.MySQL_Auth.Password
                Conn_Info.Port = Common.MySQL_Auth.Port
                Conn_Info.Server = Common.MySQL_Auth.Server
                Conn_Info.User = Common.MySQL_Auth.User
                Conn_Info.WS_ID = Common.MySQL_Auth.WS_ID

                mb.Export_MySql(Output_File, Tbl_List(Tbl_No).DB_Name, Conn_Info)
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class
