' Wraps the MySqlBackup and SqliteBackup engines behind four calls that export a database to a
' file or import one from a file. Callers set options on the public ExportInfo and ImportInfo
' first. Each call copies those options onto a fresh engine, opens a connection through
' SQL_Connectors, gives the engine a command bound to that connection, runs the job and then
' releases the connection. Engine progress events are forwarded through Main's own events while a
' job runs, and both import paths raise the single ImportProgressChanged event.
Imports SQLBackup.MySql

Public Class Main

    ''' <summary>
    ''' Fires only while Export_MySql runs, because the forwarding handler is attached to the engine
    ''' just for that call.
    ''' </summary>
    Public Event MYSQL_ExportProgressChanged(ByVal ProgressArgs As SQLBackup.MySql.ExportProgressArgs)
    ''' <summary>
    ''' This event is raised when <see cref="SQLBackup.SQLite.SqliteBackup"/> export data progressed. 
    ''' </summary>
    Public Event SQLite_ExportProgressChanged(ByVal ProgressArgs As SQLBackup.SQLite.ExportProgressArgs)
    ''' <summary>
    ''' This event is raised when importing data via <see cref="SQLBackup.SQLite.SqliteBackup"/> progressed. 
    ''' </summary>
    Public Event ImportProgressChanged(ByVal ProgressArgs As ImportProgressArgs)

    ''' <summary>
    ''' Export Informations
    ''' </summary>
    Public ExportInfo As New ExportInformations

    ''' <summary>
    ''' Import Informations
    ''' </summary>
    Public ImportInfo As New ImportInformations

    Public ExportProgressArgs As ExportProgressArgs
    Public ImportProgressArgs As ImportProgressArgs


#Region "MySql"
    ''' <summary>
    ''' This event is raised when <see cref="SQLBackup.MySql.MySqlBackup"/> export data progressed. 
    ''' </summary>
    Public Sub Report_MySQL_Export_Progress(sender As Object, ProgressArgs As ExportProgressArgs)
        ' The sender is dropped, and only the progress data reaches listeners of Main.
        RaiseEvent MYSQL_ExportProgressChanged(ProgressArgs)
    End Sub

    ''' <summary>
    ''' Export MySql Database To File.
    ''' </summary>
    ''' <param name="filePath">Path to file</param>
    ''' <param name="DB">Database name</param>
    Public Sub Export_MySql(ByVal filePath As String, DB As String, SQL_Auth As SQL_Connectors.DBMS_Auth_Struc)
        ' Password Nothing counts as missing credentials, so no file is written. An empty string
        ' is not Nothing and still goes on to connect.
        If SQL_Auth.Password Is Nothing Then
            Return
        End If
        Using DBMS As New MySqlBackup
            AddHandler DBMS.ExportProgressChanged, AddressOf Report_MySQL_Export_Progress
            ' Options are copied one by one, so an option set on ExportInfo reaches the MySQL
            ' engine only if it is copied here.
            DBMS.ExportInfo.AddCreateDatabase = ExportInfo.AddCreateDatabase
            DBMS.ExportInfo.EnableEncryption = ExportInfo.EnableEncryption
            DBMS.ExportInfo.EncryptionPassword = ExportInfo.EncryptionPassword
            DBMS.ExportInfo.ExportEvents = ExportInfo.ExportEvents
            DBMS.ExportInfo.ExportFunctions = ExportInfo.ExportFunctions
            DBMS.ExportInfo.ExportProcedures = ExportInfo.ExportProcedures
            DBMS.ExportInfo.ExportRoutinesWithoutDefiner = ExportInfo.ExportRoutinesWithoutDefiner
            DBMS.ExportInfo.ExportRows = ExportInfo.ExportRows
            DBMS.ExportInfo.ExportTableStructure = ExportInfo.ExportTableStructure
            DBMS.ExportInfo.ExportTriggers = ExportInfo.ExportTriggers
            DBMS.ExportInfo.ExportViews = ExportInfo.ExportViews
            DBMS.ExportInfo.GetTotalRowsBeforeExport = ExportInfo.GetTotalRowsBeforeExport
            DBMS.ExportInfo.RecordDumpTime = ExportInfo.RecordDumpTime
            DBMS.ExportInfo.ResetAutoIncrement = ExportInfo.ResetAutoIncrement
            DBMS.ExportInfo.TablesToBeExportedDic = ExportInfo.TablesToBeExportedDic
            DBMS.ExportInfo.TablesToBeExportedList = ExportInfo.TablesToBeExportedList
            DBMS.ExportInfo.ExportDebug_File = ExportInfo.ExportDebug_File
            DBMS.ExportInfo.IntervalForProgressReport = ExportInfo.IntervalForProgressReport
            ''----------------------------------------------------------------------------------
            Dim SQLCon As New SQL_Connectors
            ' The argument is not read. Calling the constructor with a parameter is what creates
            ' Conn and Cmd; a default structure would leave them Nothing, and Open_MySQL would
            ' fail reading Conn.State.
            Dim SQL As New SQL_Connectors.MySQL_Connectors(1)
            Try
                ' Open_MySQL returns False instead of throwing, so a failed connection just skips
                ' the export with no error for the caller.
                If SQLCon.Open_MySQL(SQL.Conn, DB, SQL_Auth) = True Then
                    ' The command must come from the opened connection so the engine's SQL runs
                    ' against the database picked by DB. It replaces the unbound command made in
                    ' the constructor.
                    SQL.Cmd = SQL.Conn.CreateCommand
                    DBMS.Command = SQL.Cmd
                    DBMS.ExportToFile(filePath)
                    ' Because the connection is already closed here, the later Dispose only
                    ' releases the objects.
                    SQL.Conn.Close()
                End If
            Finally
                ' This runs even when ExportToFile throws, and Dispose then closes the connection
                ' left open. On an exception the Using block still disposes DBMS.
                SQL.Dispose()
            End Try
            ''----------------------------------------------------------------------------------
            RemoveHandler DBMS.ExportProgressChanged, AddressOf Report_MySQL_Export_Progress
        End Using
    End Sub

    ''' <summary>
    ''' This event is raised when importing data via <see cref="SQLBackup.MySql.MySqlBackup"/> progressed. 
    ''' </summary>
    Public Sub Report_MySQL_Import_Progress(sender As Object, ProgressArgs As SQLBackup.MySql.ImportProgressArgs)
        RaiseEvent ImportProgressChanged(ProgressArgs)
    End Sub

    ''' <summary>
    ''' Import MySql Database from File. Return ROWCOUNT if successfuly, otherwise return -1.
    ''' </summary>
    ''' <param name="filePath">path to file</param>
    ''' <param name="DB">database name</param>
    Public Function Import_MySqlFile(ByVal Version As String,
        ByVal filePath As String,
        DB As String,
        SQL_Auth As SQL_Connectors.DBMS_Auth_Struc
        ) As Integer
        ' The result stays -1 when the password is Nothing or the connection fails; otherwise it
        ' is whatever ImportFromFile returns. Exceptions from ImportFromFile are not caught and
        ' reach the caller after Finally runs.
        Import_MySqlFile = -1
        If SQL_Auth.Password Is Nothing Then
            Return Import_MySqlFile
        End If
        Using DBMS As New MySqlBackup
            AddHandler DBMS.ImportProgressChanged, AddressOf Report_MySQL_Import_Progress
            ' DB only sets the connection's default database. TargetDatabase is passed to the
            ' engine as set on ImportInfo.
            DBMS.ImportInfo.DatabaseDefaultCharSet = ImportInfo.DatabaseDefaultCharSet
            DBMS.ImportInfo.EnableEncryption = ImportInfo.EnableEncryption
            DBMS.ImportInfo.EncryptionPassword = ImportInfo.EncryptionPassword
            DBMS.ImportInfo.ErrorLogFile = ImportInfo.ErrorLogFile
            DBMS.ImportInfo.IgnoreSqlError = ImportInfo.IgnoreSqlError
            DBMS.ImportInfo.IntervalForProgressReport = ImportInfo.IntervalForProgressReport
            DBMS.ImportInfo.TargetDatabase = ImportInfo.TargetDatabase
            ''----------------------------------------------------------------------------------
            Dim SQLCon As New SQL_Connectors
            Dim SQL As New SQL_Connectors.MySQL_Connectors(1)
            Try
                If SQLCon.Open_MySQL(SQL.Conn, DB, SQL_Auth) = True Then
                    SQL.Cmd = SQL.Conn.CreateCommand
                    DBMS.Command = SQL.Cmd
                    Import_MySqlFile = DBMS.ImportFromFile(Version, filePath)
                    SQL.Conn.Close()
                End If
            Finally
                SQL.Dispose()
            End Try
            ''----------------------------------------------------------------------------------
            RemoveHandler DBMS.ImportProgressChanged, AddressOf Report_MySQL_Import_Progress
        End Using
    End Function
#End Region

#Region "Sqlite"
    ''' <summary>
    ''' This event is raised when <see cref="SQLBackup.SQLite.SqliteBackup"/> export data progressed. 
    ''' </summary>
    Public Sub Report_SQLite_Export_Progress(sender As Object, ProgressArgs As SQLBackup.SQLite.ExportProgressArgs)
        RaiseEvent SQLite_ExportProgressChanged(ProgressArgs)
    End Sub

    ''' <summary>
    ''' This event is raised when importing data via <see cref="SQLBackup.SQLite.SqliteBackup"/> progressed. 
    ''' </summary>
    Public Sub Report_Sqlite_Import_Progress(sender As Object, ProgressArgs As SQLBackup.SQLite.ImportProgressArgs)
        ' MySQL and SQLite imports both raise ImportProgressChanged, so listeners receive both
        ' through one event.
        RaiseEvent ImportProgressChanged(ProgressArgs)
    End Sub

    ''' <summary>
    ''' Export SQLite Database To File.
    ''' </summary>
    ''' <param name="filePath">Path to file.</param>
    Public Sub Export_Sqlite(ByVal filePath As String, DB As String)
        ' There is no credential check: DB names a local file that Open_Sqlite locates and opens.
        Using DBMS As New SQLBackup.SQLite.SqliteBackup
            AddHandler DBMS.ExportProgressChanged, AddressOf Report_SQLite_Export_Progress
            DBMS.ExportInfo.EnableEncryption = ExportInfo.EnableEncryption
            DBMS.ExportInfo.EncryptionPassword = ExportInfo.EncryptionPassword
            DBMS.ExportInfo.ExportRows = ExportInfo.ExportRows
            DBMS.ExportInfo.ExportTableStructure = ExportInfo.ExportTableStructure
            ' The SQLite engine also gets MaxSqlLength, but none of the routine, trigger, view or
            ' event options.
            DBMS.ExportInfo.MaxSqlLength = ExportInfo.MaxSqlLength
            DBMS.ExportInfo.ResetAutoIncrement = ExportInfo.ResetAutoIncrement
            DBMS.ExportInfo.TablesToBeExportedList = ExportInfo.TablesToBeExportedList
            DBMS.ExportInfo.GetTotalRowsBeforeExport = ExportInfo.GetTotalRowsBeforeExport
            DBMS.ExportInfo.ExportDebug_File = ExportInfo.ExportDebug_File
            DBMS.ExportInfo.IntervalForProgressReport = ExportInfo.IntervalForProgressReport
            ''----------------------------------------------------------------------------------
            Dim SQLCon As New SQL_Connectors
            Dim SQL As New SQL_Connectors.SQLite_Connectors(1)
            Try
                ' If the open fails, the export is skipped without an exception, though
                ' Open_Sqlite may show a message box first.
                If SQLCon.Open_Sqlite(SQL.Conn, DB, True, True) = True Then
                    SQL.Cmd = SQL.Conn.CreateCommand
                    DBMS.Command = SQL.Cmd
                    DBMS.ExportToFile(filePath)
                    SQL.Conn.Close()
                End If
            Finally
                SQL.Dispose()
            End Try
            ''----------------------------------------------------------------------------------
            RemoveHandler DBMS.ExportProgressChanged, AddressOf Report_SQLite_Export_Progress
        End Using
    End Sub

    ''' <summary>
    ''' Import SQLite Database from File. Return ROWCOUNT if successfuly, otherwise return -1.
    ''' </summary>
    ''' <param name="filePath">Path to file.</param>
    Public Function Import_SqliteFile(ByVal Version As String,
                                      ByVal filePath As String,
                                      DB As String) As Integer
        ' Stays -1 if the file will not open or if ImportFromFile throws, since that exception is
        ' discarded before the assignment.
        Import_SqliteFile = -1

        Using DBMS As New SQLBackup.SQLite.SqliteBackup
            AddHandler DBMS.ImportProgressChanged, AddressOf Report_Sqlite_Import_Progress
            DBMS.ImportInfo.EnableEncryption = ImportInfo.EnableEncryption
            DBMS.ImportInfo.EncryptionPassword = ImportInfo.EncryptionPassword
            DBMS.ImportInfo.ErrorLogFile = ImportInfo.ErrorLogFile
            DBMS.ImportInfo.IgnoreSqlError = ImportInfo.IgnoreSqlError
            DBMS.ImportInfo.IntervalForProgressReport = ImportInfo.IntervalForProgressReport
            DBMS.ImportInfo.TargetDatabase = ImportInfo.TargetDatabase
            DBMS.ExportInfo.GetTotalRowsBeforeExport = ExportInfo.GetTotalRowsBeforeExport
            ''----------------------------------------------------------------------------------
            Dim SQLCon As New SQL_Connectors
            Dim SQL As New SQL_Connectors.SQLite_Connectors(1)
            If SQLCon.Open_Sqlite(SQL.Conn, DB, True, True) = True Then
                SQL.Cmd = SQL.Conn.CreateCommand
                Try
                    DBMS.Command = SQL.Cmd
                    DBMS.Transaction = SQL.Trx
                    DBMS.Connection = SQL.Conn
                    Import_SqliteFile = DBMS.ImportFromFile(Version, filePath, DBMS)
                Catch ex As Exception
                End Try
                ' Closing is guarded separately, so an error here neither changes the result nor
                ' stops Dispose from running.
                Try
                    SQL.Conn.Close()
                Catch ex As Exception
                End Try
            End If
            SQL.Dispose()
            ''----------------------------------------------------------------------------------
            RemoveHandler DBMS.ImportProgressChanged, AddressOf Report_Sqlite_Import_Progress
        End Using
    End Function
#End Region


End Class
