Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports SQLBackup.System.Security.Cryptography

Namespace MySql
    ''' <summary>
    ''' Writes the database of Command's connection to a dump file and reads one back through
    ''' Command. The caller opens and closes the connection.
    ''' </summary>
    Public Class MySqlBackup
        Implements IDisposable

        ''' <summary>
        ''' Raised from the callback passed to Write_Rows in Export_Table. Tot is 0 unless
        ''' ExportInfo.GetTotalRowsBeforeExport is set, because only then is the COUNT query run.
        ''' </summary>
        Public Event ExportProgressChanged(sender As Object, e As ExportProgressArgs)
        Public Event ImportProgressChanged(sender As Object, e As ImportProgressArgs)

        ''' <summary>
        ''' Both option objects are read during each call, so any change must be made before
        ''' ExportToFile or ImportFromFile starts.
        ''' </summary>
        Public ExportInfo As New ExportInformations
        Public ImportInfo As New ImportInformations
        ''' <summary>
        ''' Every method here overwrites Command.CommandText and runs its own query, so calls on one
        ''' instance must not overlap. Its connection's Database names the schema that is exported.
        ''' </summary>
        Public Command As MySqlCommand
        ''' <summary>
        ''' Reset to 0 at the start of each export, then increased by each table's Write_Rows count.
        ''' </summary>
        Public Rows_Exported As Long = 0
        ''' <summary>
        ''' ExportToFile sets this only when it fails and never clears it, so it is meaningful only
        ''' right after a failed call.
        ''' </summary>
        Public LastError As Exception = Nothing

        ''' <summary>
        ''' Quotes an identifier with backticks and doubles any backtick inside it. For example, a`b
        ''' becomes `a``b`.
        ''' </summary>
        Private Shared Function Q(Name As String) As String
            Return "`" & Name.Replace("`", "``") & "`"
        End Function

        ''' <summary>
        ''' Writes structure and rows of the tables ExportInfo names (every table when it names
        ''' none), then the views, triggers, routines and events it asks for. Errors are thrown.
        ''' </summary>
        Public Sub ExportToFile(ByVal filePath As String)
            Rows_Exported = 0
            ' Read once and reused for the log, SHOW CREATE DATABASE and USE.
            Dim Db As String = Command.Connection.Database
            Try
                Using W As New Dump_Writer(filePath, ExportInfo)
                    Log_Line(ExportInfo.ExportDebug_File, "MySQL export of " & Db & " to " & filePath)
                    If ExportInfo.RecordDumpTime Then W.Write_Line("-- Dump started " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
                    If ExportInfo.AddCreateDatabase Then
                        ' Column 1 of SHOW CREATE DATABASE holds the statement. The anchored regex
                        ' turns it into CREATE DATABASE IF NOT EXISTS, so an import into a server
                        ' that already has the database does not fail there.
                        W.Write_Line(Regex.Replace(Show_Create("DATABASE", Db, 1), "^CREATE DATABASE ", "CREATE DATABASE IF NOT EXISTS ") & ";")
                        W.Write_Line("USE " & Q(Db) & ";")
                    End If
                    ' Holds the names actually exported, so that only triggers of those tables are
                    ' dumped later.
                    Dim Tables As New List(Of String)
                    ' Each key is a table name and each value is the SELECT whose rows are dumped
                    ' for it.
                    For Each T As KeyValuePair(Of String, String) In Tables_To_Export()
                        Tables.Add(T.Key)
                        Export_Table(W, T.Key, T.Value)
                    Next
                    ' Views are written after every table, so the tables they select from already
                    ' exist when the dump is replayed. Names come from column 0, and the CREATE
                    ' VIEW text from column 1.
                    If ExportInfo.ExportViews Then Export_Objects(W, "VIEW", "SHOW FULL TABLES WHERE Table_type = 'VIEW'", 0, 1)
                    If ExportInfo.ExportTriggers Then
                        For Each T As String In Tables
                            ' Clearing before and after each trigger lookup keeps @Table from
                            ' reaching the SHOW CREATE and later queries that share Command.
                            Command.Parameters.Clear()
                            Command.Parameters.AddWithValue("@Table", T)
                            ' SHOW TRIGGERS gives the trigger name in column 0, and SHOW CREATE
                            ' TRIGGER gives the statement in column 2.
                            Export_Objects(W, "TRIGGER", "SHOW TRIGGERS WHERE `Table` = @Table", 0, 2)
                            Command.Parameters.Clear()
                        Next
                    End If
                    ' DATABASE() limits the status list to the current schema. The name is in
                    ' column 1 and the CREATE text in column 2 of SHOW CREATE.
                    If ExportInfo.ExportProcedures Then Export_Objects(W, "PROCEDURE", "SHOW PROCEDURE STATUS WHERE Db = DATABASE()", 1, 2)
                    If ExportInfo.ExportFunctions Then Export_Objects(W, "FUNCTION", "SHOW FUNCTION STATUS WHERE Db = DATABASE()", 1, 2)
                    ' The event name is in column 1, and SHOW CREATE EVENT puts the statement in
                    ' column 3.
                    If ExportInfo.ExportEvents Then Export_Objects(W, "EVENT", "SHOW EVENTS", 1, 3)
                    If ExportInfo.RecordDumpTime Then W.Write_Line("-- Dump completed " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
                End Using
                Log_Line(ExportInfo.ExportDebug_File, "MySQL export of " & Db & " done: " & Rows_Exported & " rows")
            Catch ex As Exception
                LastError = ex
                Log_Line(ExportInfo.ExportDebug_File, "MySQL export of " & Db & " failed: " & ex.Message)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' A dictionary of custom SELECTs takes precedence over a plain list, and the list over all
        ''' base tables. Assigning through the indexer means a name repeated in the list yields one
        ''' entry.
        ''' </summary>
        Private Function Tables_To_Export() As Dictionary(Of String, String)
            Dim Tables As New Dictionary(Of String, String)
            If ExportInfo.TablesToBeExportedDic IsNot Nothing AndAlso ExportInfo.TablesToBeExportedDic.Count > 0 Then
                For Each T As KeyValuePair(Of String, String) In ExportInfo.TablesToBeExportedDic
                    Tables(T.Key) = T.Value
                Next
            ElseIf ExportInfo.TablesToBeExportedList IsNot Nothing AndAlso ExportInfo.TablesToBeExportedList.Count > 0 Then
                For Each T As String In ExportInfo.TablesToBeExportedList
                    Tables(T) = "SELECT * FROM " & Q(T)
                Next
            Else
                Command.CommandText = "SHOW FULL TABLES WHERE Table_type = 'BASE TABLE'"
                Using R As MySqlDataReader = Command.ExecuteReader
                    Do While R.Read
                        Tables(R.GetString(0)) = "SELECT * FROM " & Q(R.GetString(0))
                    Loop
                End Using
            End If
            Return Tables
        End Function

        ''' <summary>
        ''' Reads only the first row. Column picks the field that holds the statement, which differs
        ''' by Kind.
        ''' </summary>
        Private Function Show_Create(Kind As String, Name As String, Column As Integer) As String
            Command.CommandText = "SHOW CREATE " & Kind & " " & Q(Name)
            Using R As MySqlDataReader = Command.ExecuteReader
                R.Read()
                Return R.GetString(Column)
            End Using
        End Function

        ''' <summary>
        ''' Writes DROP TABLE IF EXISTS before the CREATE, so replaying the dump replaces an
        ''' existing table instead of failing.
        ''' </summary>
        Private Sub Export_Table(W As Dump_Writer, Table As String, Sql As String)
            Log_Line(ExportInfo.ExportDebug_File, "Table " & Table)
            If ExportInfo.ExportTableStructure Then
                Dim Ddl As String = Show_Create("TABLE", Table, 1)
                ' Removes the table option, for example " AUTO_INCREMENT=42", so the restored
                ' table starts its counter afresh.
                If ExportInfo.ResetAutoIncrement Then Ddl = Regex.Replace(Ddl, " AUTO_INCREMENT=\d+", "")
                W.Write_Line("DROP TABLE IF EXISTS " & Q(Table) & ";")
                W.Write_Line(Ddl & ";")
            End If
            ' With ExportRows off, only the structure is written.
            If Not ExportInfo.ExportRows Then Exit Sub
            Dim Total As Long = 0
            If ExportInfo.GetTotalRowsBeforeExport Then
                ' Wraps the table's SELECT, which may be a custom one from the dictionary, as a
                ' derived table. The alias is required by MySQL.
                Command.CommandText = "SELECT COUNT(*) FROM (" & Sql & ") AS T"
                Total = Convert.ToInt64(Command.ExecuteScalar)
            End If
            Command.CommandText = Sql
            Using R As MySqlDataReader = Command.ExecuteReader
                ' Write_Rows gets the quoting and literal functions of this dialect and returns
                ' the number of rows it wrote.
                Rows_Exported += W.Write_Rows(R, Table, AddressOf Q, AddressOf Literal, Total,
                    Sub(Cur, Tot) RaiseEvent ExportProgressChanged(Me, New ExportProgressArgs(Cur, Tot)))
            End Using
        End Sub

        ''' <summary>
        ''' Views, triggers, routines or events: names from List_Sql (column Name_Col), each
        ''' dropped and created again from its SHOW CREATE (column Create_Col).
        ''' </summary>
        Private Sub Export_Objects(W As Dump_Writer, Kind As String, List_Sql As String, Name_Col As Integer, Create_Col As Integer)
            ' Names are collected and the reader closed before any SHOW CREATE runs, since a
            ' MySqlConnection allows only one open data reader.
            Dim Names As New List(Of String)
            Command.CommandText = List_Sql
            Using R As MySqlDataReader = Command.ExecuteReader
                Do While R.Read
                    Names.Add(R.GetString(Name_Col))
                Loop
            End Using
            For Each Name As String In Names
                Dim Ddl As String = Show_Create(Kind, Name, Create_Col)
                ' Applies to every Kind passed here, including views and triggers. For example, it
                ' removes " DEFINER=`root`@`%`".
                If ExportInfo.ExportRoutinesWithoutDefiner Then Ddl = Regex.Replace(Ddl, " DEFINER=`[^`]*`@`[^`]*`", "")
                W.Write_Line("DROP " & Kind & " IF EXISTS " & Q(Name) & ";")
                W.Write_Line(Ddl & ";")
            Next
        End Sub

        ''' <summary>The value of column i as a MySQL literal.</summary>
        Private Function Literal(R As DbDataReader, i As Integer) As String
            ' A SQL NULL is detected before the value is read. Each branch below returns the form
            ' the value needs in an INSERT.
            If R.IsDBNull(i) Then Return "NULL"
            Dim V As Object = R.GetValue(i)
            If TypeOf V Is Byte() Then
                Dim B As Byte() = DirectCast(V, Byte())
                ' An empty array is written as ''. Other arrays go through
                ' CryptoExpress.ConvertByteArrayToHexString, unquoted.
                Return If(B.Length = 0, "''", CryptoExpress.ConvertByteArrayToHexString(B))
            ElseIf TypeOf V Is DateTime Then
                ' Microseconds and the invariant culture keep the text fixed whatever the
                ' machine's locale.
                Return "'" & DirectCast(V, DateTime).ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture) & "'"
            ElseIf TypeOf V Is TimeSpan Then
                Dim T As TimeSpan = DirectCast(V, TimeSpan), A As TimeSpan = T.Duration
                ' TIME values can pass 24 hours and can be negative, so hours come from
                ' TotalHours. For example, minus 1 day 2:03:04 gives '-26:03:04.000000'.
                Return "'" & If(T < TimeSpan.Zero, "-", "") & Math.Floor(A.TotalHours).ToString(CultureInfo.InvariantCulture) & A.ToString("\:mm\:ss\.ffffff") & "'"
            ElseIf TypeOf V Is Boolean Then
                ' TINYINT(1) reads as Boolean; its stored number is kept.
                Try
                    ' Reads the stored byte, so a 5 in a TINYINT(1) stays 5 rather than becoming
                    ' 1. If that read fails, the Boolean gives 1 or 0.
                    Return DirectCast(R, MySqlDataReader).GetSByte(i).ToString(CultureInfo.InvariantCulture)
                Catch ex As Exception
                    Return If(CBool(V), "1", "0")
                End Try
            ElseIf TypeOf V Is Double OrElse TypeOf V Is Single Then
                ' Round-trip format, so the value read back is the same double.
                Return DirectCast(V, IFormattable).ToString("R", CultureInfo.InvariantCulture)
            ElseIf TypeOf V Is IFormattable AndAlso Not TypeOf V Is Guid Then
                Return DirectCast(V, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            End If
            ' Backslashes are escaped first, so the escapes added after them are not doubled. For
            ' example, it's becomes 'it\'s', and a line feed becomes \n.
            Return "'" & V.ToString.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(ChrW(0), "\0").Replace(ChrW(26), "\Z") & "'"
        End Function

        ''' <summary>
        ''' Runs each statement of the dump through Command, into TargetDatabase when one is
        ''' named. Returns the rows added, or -1 (see ImportInfo.IgnoreSqlError, ErrorLogFile).
        ''' </summary>
        Public Function ImportFromFile(ByVal Version As String, ByVal filePath As String) As Integer
            ' When the target database cannot be created or selected, -1 is returned before the
            ' file is read.
            If Not String.IsNullOrEmpty(ImportInfo.TargetDatabase) Then
                Try
                    Command.CommandText = "CREATE DATABASE IF NOT EXISTS " & Q(ImportInfo.TargetDatabase) &
                        If(String.IsNullOrEmpty(ImportInfo.DatabaseDefaultCharSet), "", " CHARACTER SET " & ImportInfo.DatabaseDefaultCharSet)
                    Command.ExecuteNonQuery()
                    ' Switches the connection, so the dump's statements run in the target
                    ' database.
                    Command.Connection.ChangeDatabase(ImportInfo.TargetDatabase)
                Catch ex As Exception
                    LastError = ex
                    Log_Line(ImportInfo.ErrorLogFile, ImportInfo.TargetDatabase & ": " & ex.Message)
                    Return -1
                End Try
            End If
            ' Each statement that Import_Lines passes is run with ExecuteNonQuery, and its
            ' affected-row count is returned to Import_Lines.
            Return Import_Lines(Version, filePath, ImportInfo,
                Function(Sql)
                    Command.CommandText = Sql
                    Return Command.ExecuteNonQuery()
                End Function,
                Sub(Cur, Tot) RaiseEvent ImportProgressChanged(Me, New ImportProgressArgs(Cur, Tot)),
                LastError)
        End Function

        ''' <summary>
        ''' Does nothing; Command and its connection stay with the caller.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
