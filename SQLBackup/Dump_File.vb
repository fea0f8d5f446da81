Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports SQLBackup.System.Security.Cryptography

''' <summary>
''' The dump both engines write and read: SQL text, one statement per line, each line encrypted
''' through CryptoExpress when encryption is on. Lines starting with "--" are comments.
''' </summary>
Friend Class Dump_Writer
    Implements IDisposable
    Private W As StreamWriter
    Private Info As ExportInformations

    Sub New(FilePath As String, Export_Info As ExportInformations)
        Info = Export_Info
        W = New StreamWriter(FilePath, False, New UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' Values never hold a raw line break (the engines write them escaped); line breaks of the
    ''' DDL the servers give are made spaces so the statement stays on one line.
    ''' </summary>
    Sub Write_Line(Sql As String)
        Sql = Sql.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        If Info.EnableEncryption Then Sql = CryptoExpress.AES_Encrypt("V4", Sql, Info.EncryptionPassword)
        W.WriteLine(Sql)
    End Sub

    ''' <summary>
    ''' Writes the rows of R as INSERT lines of at most MaxSqlLength characters (one row may go
    ''' beyond) and reports progress every IntervalForProgressReport milliseconds and at the end.
    ''' Returns the number of rows.
    ''' </summary>
    Function Write_Rows(R As DbDataReader, Table As String, Quote As Func(Of String, String),
                        Literal As Func(Of DbDataReader, Integer, String),
                        Total As Long, Report As Action(Of Long, Long)) As Long
        Dim Cols(R.FieldCount - 1) As String, Vals(R.FieldCount - 1) As String
        For i As Integer = 0 To R.FieldCount - 1
            Cols(i) = Quote(R.GetName(i))
        Next
        Dim Head As String = "INSERT INTO " & Quote(Table) & " (" & String.Join(",", Cols) & ") VALUES "
        Dim Sb As New StringBuilder, Row As Long = 0, Clock As Stopwatch = Stopwatch.StartNew
        Do While R.Read
            For i As Integer = 0 To R.FieldCount - 1
                Vals(i) = Literal(R, i)
            Next
            Dim Tuple As String = "(" & String.Join(",", Vals) & ")"
            If Sb.Length > 0 AndAlso Sb.Length + Tuple.Length + 2 > Info.MaxSqlLength Then
                Write_Line(Sb.Append(";").ToString)
                Sb.Clear()
            End If
            Sb.Append(If(Sb.Length = 0, Head, ",")).Append(Tuple)
            Row += 1
            If Clock.ElapsedMilliseconds >= Info.IntervalForProgressReport Then
                Report(Row, Total)
                Clock.Restart()
            End If
        Loop
        If Sb.Length > 0 Then Write_Line(Sb.Append(";").ToString)
        Report(Row, Row)
        Return Row
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        W.Dispose()
    End Sub
End Class

Friend Module Dump_File

    ''' <summary>
    ''' Reads a dump line by line and hands each statement to Exec (which throws on failure).
    ''' Returns the rows the INSERT lines added, or -1 after the first failure unless
    ''' IgnoreSqlError; each failure goes to ErrorLogFile. Version selects the decryption
    ''' ("V3" Rijndael, "V4" AES) as CryptoExpress does.
    ''' </summary>
    Function Import_Lines(Version As String, FilePath As String, Info As ImportInformations,
                          Exec As Func(Of String, Integer), Report As Action(Of Long, Long),
                          ByRef Last_Error As Exception) As Integer
        Dim Rows As Integer = 0, Line_No As Integer = 0
        Try
            Using Fs As New FileStream(FilePath, FileMode.Open, FileAccess.Read), Rd As New StreamReader(Fs, Encoding.UTF8)
                Dim Total As Long = Fs.Length, Clock As Stopwatch = Stopwatch.StartNew
                Do
                    Dim Line As String = Rd.ReadLine
                    If Line Is Nothing Then Exit Do
                    Line_No += 1
                    If Info.EnableEncryption Then Line = CryptoExpress.AES_Decrypt(Version, Line, Info.EncryptionPassword)
                    Line = Line.Trim
                    If Line.Length > 0 AndAlso Not Line.StartsWith("--") Then
                        Try
                            Dim N As Integer = Exec(Line)
                            If Line.StartsWith("INSERT ", StringComparison.OrdinalIgnoreCase) AndAlso N > 0 Then Rows += N
                        Catch ex As Exception
                            Last_Error = ex
                            Log_Line(Info.ErrorLogFile, FilePath & " line " & Line_No & ": " & ex.Message)
                            If Not Info.IgnoreSqlError Then Return -1
                        End Try
                    End If
                    If Clock.ElapsedMilliseconds >= Info.IntervalForProgressReport Then
                        Report(Fs.Position, Total)
                        Clock.Restart()
                    End If
                Loop
                Report(Total, Total)
            End Using
        Catch ex As Exception
            Last_Error = ex
            Log_Line(Info.ErrorLogFile, FilePath & ": " & ex.Message)
            Return -1
        End Try
        Return Rows
    End Function

    ''' <summary>Appends a dated line to a log file; an empty name writes nothing.</summary>
    Sub Log_Line(Log_File As String, Msg As String)
        If String.IsNullOrEmpty(Log_File) Then Exit Sub
        Try
            File.AppendAllText(Log_File, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Msg & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub

    Function Hex(B As Byte()) As String
        Return BitConverter.ToString(B).Replace("-", "")
    End Function
End Module
