Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Text

Namespace SQLite
    ''' <summary>
    ''' Writes the tables of Command's connection to a dump file, and reads one back into
    ''' Connection through SQLiteScript. The caller opens and closes the connection.
    ''' </summary>
    Public Class SqliteBackup
        Implements IDisposable

        ''' <summary>
        ''' Raised from the Write_Rows callback in Export_Table. Tot is 0 unless
        ''' GetTotalRowsBeforeExport is set.
        ''' </summary>
        Public Event ExportProgressChanged(sender As Object, e As ExportProgressArgs)
        Public Event ImportProgressChanged(sender As Object, e As ImportProgressArgs)

        Public ExportInfo As New ExportInformations
        Public ImportInfo As New ImportInformations
        ''' <summary>
        ''' Runs every export query. Command.Connection is also the import's fallback when
        ''' Connection is Nothing.
        ''' </summary>
        Public Command As SQLiteCommand
        Public Connection As SQLiteConnection
        ''' <summary>The import runs inside it when set; else the import makes and commits its own.</summary>
        Public Transaction As SQLiteTransaction
        ''' <summary>
        ''' Reset at the start of each export and summed from each table's Write_Rows count.
        ''' </summary>
        Public Rows_Exported As Long = 0
        ''' <summary>
        ''' ExportToFile clears it at the start, so after that call it reflects that export only.
        ''' </summary>
        Public LastError As Exception = Nothing

        ''' <summary>
        ''' Quotes an identifier with double quotes and doubles any inside it. For example, my"t
        ''' becomes "my""t".
        ''' </summary>
        Private Shared Function Q(Name As String) As String
            Return """" & Name.Replace("""", """""") & """"
        End Function

        ''' <summary>
        ''' Writes structure, rows and indexes of the tables ExportInfo names (every table when it
        ''' names none). Returns False and sets LastError when anything fails.
        ''' </summary>
        Public Function ExportToFile(ByVal filePath As String) As Boolean
            Rows_Exported = 0
            LastError = Nothing
            Try
                Using W As New Dump_Writer(filePath, ExportInfo)
                    Log_Line(ExportInfo.ExportDebug_File, "SQLite export of " & Command.Connection.DataSource & " to " & filePath)
                    If ExportInfo.RecordDumpTime Then W.Write_Line("-- Dump started " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
                    For Each T As KeyValuePair(Of String, String) In Tables_To_Export()
                        Export_Table(W, T.Key, T.Value)
                    Next
                    If ExportInfo.RecordDumpTime Then W.Write_Line("-- Dump completed " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
                End Using
                Log_Line(ExportInfo.ExportDebug_File, "SQLite export done: " & Rows_Exported & " rows")
                ' Export failures are reported through the return value and LastError, not thrown.
                Return True
            Catch ex As Exception
                LastError = ex
                Log_Line(ExportInfo.ExportDebug_File, "SQLite export failed: " & ex.Message)
                Return False
            Finally
                ' Removes the @Name parameter Export_Table leaves on Command, whether the export
                ' succeeded or not.
                Command.Parameters.Clear()
            End Try
        End Function

        ''' <summary>
        ''' A dictionary of custom SELECTs takes precedence over a list, and the list over every
        ''' user table. The fallback skips SQLite's internal sqlite_ tables and sorts by name, so
        ''' the table order is stable.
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
                Command.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%' ORDER BY name"
                Using R As SQLiteDataReader = Command.ExecuteReader
                    Do While R.Read
                        Tables(R.GetString(0)) = "SELECT * FROM " & Q(R.GetString(0))
                    Loop
                End Using
            End If
            Return Tables
        End Function

        Private Sub Export_Table(W As Dump_Writer, Table As String, Sql As String)
            Log_Line(ExportInfo.ExportDebug_File, "Table " & Table)
            ' One @Name parameter serves every lookup below. COLLATE NOCASE matches the name as
            ' SQLite does, ignoring case.
            Command.Parameters.Clear()
            Command.Parameters.AddWithValue("@Name", Table)
            If ExportInfo.ExportTableStructure Then
                Command.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @Name COLLATE NOCASE"
                ' ExecuteScalar gives Nothing when no table matches, for instance a dictionary key
                ' that is not a table. The exception then ends the whole export.
                Dim Ddl As Object = Command.ExecuteScalar
                If Ddl Is Nothing Then Throw New Exception("No table " & Table)
                W.Write_Line("DROP TABLE IF EXISTS " & Q(Table) & ";")
                W.Write_Line(Ddl.ToString & ";")
            End If
            If ExportInfo.ExportRows Then
                Dim Total As Long = 0
                If ExportInfo.GetTotalRowsBeforeExport Then
                    ' SQLite accepts the derived table without an alias.
                    Command.CommandText = "SELECT COUNT(*) FROM (" & Sql & ")"
                    Total = Convert.ToInt64(Command.ExecuteScalar)
                End If
                Command.CommandText = Sql
                Using R As SQLiteDataReader = Command.ExecuteReader
                    Rows_Exported += W.Write_Rows(R, Table, AddressOf Q, AddressOf Literal, Total,
                        Sub(Cur, Tot) RaiseEvent ExportProgressChanged(Me, New ExportProgressArgs(Cur, Tot)))
                End Using
            End If
            ' Indexes follow the rows in the dump, so on import each is built once over the loaded
            ' data. sql IS NOT NULL skips automatic indexes, which the CREATE TABLE recreates.
            If ExportInfo.ExportTableStructure Then
                Dim Indexes As New List(Of String)
                Command.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @Name COLLATE NOCASE AND sql IS NOT NULL"
                ' All index statements are read into a list first, and only then written to the
                ' dump.
                Using R As SQLiteDataReader = Command.ExecuteReader
                    Do While R.Read
                        Indexes.Add(R.GetString(0))
                    Loop
                End Using
                For Each Ddl As String In Indexes
                    W.Write_Line(Ddl & ";")
                Next
            End If
            ' Keeps the next AUTOINCREMENT number unless ResetAutoIncrement is set.
            If Not ExportInfo.ResetAutoIncrement Then
                ' AUTOINCREMENT tables keep their next number; the others have no sqlite_sequence row.
                Command.CommandText = "SELECT seq FROM sqlite_sequence WHERE name = @Name COLLATE NOCASE"
                Dim Seq As Object = Nothing
                ' The query fails with SQLiteException when the database has no sqlite_sequence
                ' table at all. Seq then stays Nothing and nothing is written.
                Try
                    Seq = Command.ExecuteScalar
                Catch ex As SQLiteException
                End Try
                If Seq IsNot Nothing AndAlso Not IsDBNull(Seq) Then
                    ' For example, seq 57 for table Jobs writes UPDATE sqlite_sequence SET seq =
                    ' 57 WHERE name = 'Jobs';. If the table has no rows on import, no sequence row
                    ' exists yet and the UPDATE changes nothing.
                    W.Write_Line("UPDATE sqlite_sequence SET seq = " & Convert.ToInt64(Seq) & " WHERE name = '" & Table.Replace("'", "''") & "';")
                End If
            End If
        End Sub

        ''' <summary>
        ''' The stored value of column i (by its storage class, not its declared type) as an
        ''' SQLite literal. Text with line breaks goes as UTF-8 hex so the line stays one line.
        ''' </summary>
        Private Function Literal(R As DbDataReader, i As Integer) As String
            ' The cast needs a SQLiteDataReader; any other reader raises InvalidCastException.
            Dim Rd As SQLiteDataReader = DirectCast(R, SQLiteDataReader)
            ' GetFieldAffinity gives the storage class of this row's value, so one column can
            ' produce different literal forms from row to row.
            Select Case Rd.GetFieldAffinity(i)
                Case TypeAffinity.Null
                    Return "NULL"
                Case TypeAffinity.Int64
                    Return Rd.GetInt64(i).ToString(CultureInfo.InvariantCulture)
                Case TypeAffinity.Double
                    Dim D As String = Rd.GetDouble(i).ToString("R", CultureInfo.InvariantCulture)
                    ' A whole double such as 3 is written 3.0, so it is read back as REAL rather
                    ' than INTEGER. Text containing E, such as 1E+20, is already a real literal.
                    Return If(D.Contains(".") OrElse D.Contains("E"), D, D & ".0")
                Case TypeAffinity.Blob
                    ' A first GetBytes with no buffer returns the length. An upper bound of length
                    ' - 1 gives an empty array for a zero-length blob.
                    Dim B(CInt(Rd.GetBytes(i, 0, Nothing, 0, 0)) - 1) As Byte
                    Rd.GetBytes(i, 0, B, 0, B.Length)
                    Return "X'" & Hex(B) & "'"
            End Select
            ' Text, and any affinity not handled above, is read as a string.
            Dim S As String = Rd.GetString(i)
            ' Keeps CR and LF out of the dump line. For example, a, line feed, b is encoded as the
            ' UTF-8 bytes 61 0A 62, written as hex and cast back to TEXT.
            If S.Contains(vbCr) OrElse S.Contains(vbLf) Then Return "CAST(X'" & Hex(Encoding.UTF8.GetBytes(S)) & "' AS TEXT)"
            ' Single quotes are doubled, so O'Brien becomes 'O''Brien'.
            Return "'" & S.Replace("'", "''") & "'"
        End Function

        ''' <summary>
        ''' Runs each statement of the dump through SQLiteScript on the connection of Owner (the
        ''' backup object Main passes in; this one when Nothing). Returns the rows added, or -1
        ''' (see ImportInfo.IgnoreSqlError, ErrorLogFile); a -1 rolls back the import's own
        ''' transaction.
        ''' </summary>
        Public Function ImportFromFile(ByVal Version As String, ByVal filePath As String, Optional Owner As SqliteBackup = Nothing) As Integer
            ' Host decides whose ImportInfo, Transaction, LastError and event are used.
            Dim Host As SqliteBackup = If(Owner, Me)
            Dim Conn As SQLiteConnection = If(Host.Connection, Host.Command.Connection)
            Dim Trx As SQLiteTransaction = Host.Transaction
            ' Without a caller's transaction, the whole file runs in one transaction that this
            ' method ends.
            If Trx Is Nothing Then Trx = Conn.BeginTransaction
            Dim Rows As Integer
            Using Script As New SQLiteScript(Conn)
                Rows = Import_Lines(Version, filePath, Host.ImportInfo,
                    Function(Sql)
                        Dim Err As Exception = Nothing
                        Script.Query = Sql
                        ' Execute reports a failure through Err rather than by throwing.
                        ' Rethrowing it lets Import_Lines see the statement as failed.
                        Dim N As Integer = Script.Execute(Err)
                        If Err IsNot Nothing Then Throw Err
                        Return N
                    End Function,
                    Sub(Cur, Tot) Host.Report_Import(Cur, Tot),
                    Host.LastError)
            End Using
            If Host.Transaction Is Nothing Then
                ' A -1 result rolls back every statement that was already run from the file.
                If Rows = -1 Then Trx.Rollback() Else Trx.Commit()
                Trx.Dispose()
            End If
            Return Rows
        End Function

        ''' <summary>
        ''' Lets another SqliteBackup raise this instance's ImportProgressChanged from its import.
        ''' </summary>
        Friend Sub Report_Import(Cur As Long, Tot As Long)
            RaiseEvent ImportProgressChanged(Me, New ImportProgressArgs(Cur, Tot))
        End Sub

        ''' <summary>
        ''' Does nothing; the command, connection and transaction stay with the caller.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
