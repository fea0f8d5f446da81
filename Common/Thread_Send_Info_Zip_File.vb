' Runs a background job that empties the Send_Info folder under the data directory and writes
' backup files of the config and custom databases into it, reporting the outcome through events.
' Create_Zip_File must be called first: it stores the engine and MySQL login, then starts the
' worker, whose Do_Work prepares the folder and calls Backup_DB. A failure raises an error event
' and ends the job, so File_Success comes only after every step succeeds. Events are raised on the
' worker's thread, not the caller's.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports System.IO.Compression
Imports SQLBackup

Public Class Thread_Send_Info_Zip_File
    Implements IDisposable

    Friend WithEvents Thread As New System.ComponentModel.BackgroundWorker
    Public Event File_Creation_Error(ByVal Err As String)
    Public Event File_Delete_Error()
    Public Event File_Success()
    Private FileName, LAStFile As String

    Private Already_Exist As Boolean

    Private Full_Config As Non_SQL.Full_Config_Struc
    Private Config As Non_SQL.Config_Struc
    Private SQL_Common As New SQL_Cls(Nothing)
    Private Send_Info_Dir As String = SQL_Cls.DataDir & "\Send_Info"
    Private Engine As String
    Private MySQL_Auth As SQL_Connectors.DBMS_Auth_Struc

    Public Sub SQL_Backup(DB As String, Engine As String)
        Dim B_Export As New SQLBackup.Main
        If Engine = "SQLITE" Then
            ' With DB "main" and Engine "SQLITE" the target is Send_Info\main.SQLITEBKP; any other
            ' engine value goes to the MySQL exporter with MySQL_Auth.
            B_Export.Export_Sqlite(Send_Info_Dir & "\" & DB & "." & Engine & "BKP", DB)
        Else
            B_Export.Export_MySql(Send_Info_Dir & "\" & DB & "." & Engine & "BKP", DB, MySQL_Auth)
        End If
    End Sub

    Public Sub Backup_DB()
        SQL_Backup(SQL_Common.Config_DataBase, Engine)
        SQL_Backup(SQL_Common.Custom_DataBase, Engine)
    End Sub

    Private Sub Do_Work(sender As Object, e As EventArgs) Handles Thread.DoWork
        If My.Computer.FileSystem.DirectoryExists(Send_Info_Dir) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(Send_Info_Dir)
            Catch ex As Exception
                RaiseEvent File_Creation_Error(ex.Message)
                Exit Sub
            End Try
        End If
        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Send_Info_Dir, FileIO.SearchOption.SearchTopLevelOnly)
        ' Deletion stops at the first file that cannot be removed, leaving later files in place
        ' and writing no backup.
        For i As Integer = 0 To Files.Count - 1
            Try
                My.Computer.FileSystem.DeleteFile(Files(i))
            Catch ex As Exception
                RaiseEvent File_Delete_Error()
                Exit Sub
            End Try
        Next
        Try
            Backup_DB()
        Catch ex As Exception
            RaiseEvent File_Creation_Error(ex.Message)
            Exit Sub
        End Try
        RaiseEvent File_Success()
    End Sub

    Public Sub Create_Zip_File(DB_Engine As String)
        Engine = DB_Engine
        Dim Mysql_Login As SQL_Cls.DBMS_Auth_Struc = SQL_Common.Load_MySql_Auth()
        ' The loaded login is a SQL_Cls.DBMS_Auth_Struc while the field is a
        ' SQL_Connectors.DBMS_Auth_Struc, so each member is copied over.
        MySQL_Auth.Password = Mysql_Login.Password
        MySQL_Auth.Port = Mysql_Login.Port
        MySQL_Auth.Server = Mysql_Login.Server
        MySQL_Auth.User = Mysql_Login.User
        MySQL_Auth.WS_ID = Mysql_Login.WS_ID
        ' Calling this again while the worker is still busy throws InvalidOperationException.
        Thread.RunWorkerAsync()
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' To detect redundant calls

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Thread.Dispose()
            End If

        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
