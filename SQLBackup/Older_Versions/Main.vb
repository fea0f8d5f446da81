''' <summary>
''' Runs a SQLite export or import through a new SqliteBackup tool on each call. Each call copies
''' this class's ExportInfo and ImportInfo settings into the tool and attaches a handler that
''' re-raises the tool's progress as this class's event. It then opens the database and runs the
''' operation. Afterwards it disposes the connector and detaches the handler before the tool itself
''' is disposed. Export returns a Backup_Return_Struc, and import returns the tool's integer result,
''' or -1.
''' </summary>
Public Class Main
    ''' <summary>
    ''' Settings are read only when an operation starts, because each call copies these values into
    ''' its new tool; changes made during a run never reach it.
    ''' </summary>
    Public ExportInfo As New ExportInformations
    Public ImportInfo As New ImportInformations

    Public ExportProgressArgs As ExportProgressArgs
    Public ImportProgressArgs As ImportProgressArgs

    Public Event SQLite_ExportProgressChanged(ProgressArgs As ExportProgressArgs)
    ''' <summary>
    ''' Passes the tool's export progress on to subscribers of this class and drops the sender.
    ''' </summary>
    Public Sub Report_SQLite_Export_Progress(sender As Object, ProgressArgs As SQLBackup.ExportProgressArgs)
        RaiseEvent SQLite_ExportProgressChanged(ProgressArgs)
    End Sub


    Public Event ImportProgressChanged(ProgressArgs As ImportProgressArgs)
    Public Sub Report_Sqlite_Import_Progress(sender As Object, ProgressArgs As SQLBackup.ImportProgressArgs)
        RaiseEvent ImportProgressChanged(ProgressArgs)
    End Sub

    ''' <summary>
    ''' Outcome of Export_Sqlite: Rows_Exported stays -1 unless the export succeeds, and Return_Msg
    ''' holds the failure text, which is empty on success.
    ''' </summary>
    Public Structure Backup_Return_Struc
        Dim Rows_Exported As Integer
        Dim Return_Msg As String
        Dim Export_Successful As Boolean
    End Structure

    ''' <summary>
    ''' Every export call reuses this one instance; because it is a structure, Return BRS hands the
    ''' caller a copy.
    ''' </summary>
    Private BRS As Backup_Return_Struc

    Public Function Export_Sqlite(filePath As String, DB As String) As Backup_Return_Struc
        ' Clears values a previous call may have left behind; Export_Successful is assigned on
        ' every path below, so it needs no reset.
        BRS.Rows_Exported = -1
        BRS.Return_Msg = ""
        Using backupTool As New SQLBackup.SQLite.SqliteBackup()
            AddHandler backupTool.ExportProgressChanged, AddressOf Report_SQLite_Export_Progress

            backupTool.ExportInfo.EnableEncryption = ExportInfo.EnableEncryption
            backupTool.ExportInfo.EncryptionPassword = ExportInfo.EncryptionPassword
            backupTool.ExportInfo.ExportRows = ExportInfo.ExportRows
            backupTool.ExportInfo.ExportTableStructure = ExportInfo.ExportTableStructure

            backupTool.ExportInfo.MaxSqlLength = ExportInfo.MaxSqlLength
            backupTool.ExportInfo.ResetAutoIncrement = ExportInfo.ResetAutoIncrement
            backupTool.ExportInfo.TablesToBeExportedList = ExportInfo.TablesToBeExportedList

            backupTool.ExportInfo.GetTotalRowsBeforeExport = ExportInfo.GetTotalRowsBeforeExport

            backupTool.ExportInfo.ExportDebug_File = ExportInfo.ExportDebug_File


            Dim SQLCon As New SQLBackup.SQL_Connectors()
            Dim SQLiteConnector As New SQLBackup.SQL_Connectors.SQLite_Connectors(1)
            If SQLCon.Open_Sqlite(SQLiteConnector.Conn, DB, True, True) Then
                backupTool.Command = SQLiteConnector.Cmd
                ' The tool exports through the opened connector's command, and ExportToFile
                ' reports success as a Boolean while leaving the reason for a failure in
                ' LastError.
                BRS.Export_Successful = backupTool.ExportToFile(filePath)
                If BRS.Export_Successful = True Then
                    BRS.Rows_Exported = backupTool.Rows_Exported
                Else
                    BRS.Return_Msg = backupTool.LastError.Message
                End If
                SQLiteConnector.Conn.Close()
            Else
                BRS.Export_Successful = False
                BRS.Return_Msg = "Error Opening Database"
            End If

            SQLiteConnector.Dispose()

            RemoveHandler backupTool.ExportProgressChanged, AddressOf Report_SQLite_Export_Progress
        End Using
        Return BRS
    End Function

    Public Function Import_SqliteFile(Version As String, filePath As String, DB As String) As Integer
        ' Stays -1 when the database fails to open, because ImportFromFile is called only after a
        ' successful open.
        Dim rescode As Integer = -1
        Using backupTool As New SQLBackup.SQLite.SqliteBackup()
            AddHandler backupTool.ImportProgressChanged, AddressOf Report_Sqlite_Import_Progress
            backupTool.ImportInfo.EnableEncryption = ImportInfo.EnableEncryption
            backupTool.ImportInfo.EncryptionPassword = ImportInfo.EncryptionPassword
            backupTool.ImportInfo.ErrorLogFile = ImportInfo.ErrorLogFile
            backupTool.ImportInfo.IgnoreSqlError = ImportInfo.IgnoreSqlError
            backupTool.ImportInfo.IntervalForProgressReport = ImportInfo.IntervalForProgressReport
            backupTool.ImportInfo.TargetDatabase = ImportInfo.TargetDatabase

            ' Import also carries over two ExportInfo settings, copying them into the tool's
            ' ExportInfo rather than its ImportInfo.
            backupTool.ExportInfo.GetTotalRowsBeforeExport = ExportInfo.GetTotalRowsBeforeExport

            backupTool.ExportInfo.ExportDebug_File = ExportInfo.ExportDebug_File

            Dim SQLCon As New SQLBackup.SQL_Connectors()
            Dim SQLiteConnector As New SQLBackup.SQL_Connectors.SQLite_Connectors(1)
            If SQLCon.Open_Sqlite(SQLiteConnector.Conn, DB, True, True) Then
                backupTool.Command = SQLiteConnector.Cmd
                backupTool.Transaction = SQLiteConnector.Trx
                backupTool.Connection = SQLiteConnector.Conn
                rescode = backupTool.ImportFromFile(Version, filePath, backupTool)
            End If
            ' Any failure while disposing the connector is swallowed, so the handler is still
            ' detached and rescode is still returned.
            Try
                SQLiteConnector.Dispose()
            Catch ex As Exception

            End Try
            RemoveHandler backupTool.ImportProgressChanged, AddressOf Report_Sqlite_Import_Progress
        End Using
        Return rescode
    End Function
End Class
