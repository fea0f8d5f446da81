Imports System.Data.Common
Imports System.Data.SQLite
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Export and import through SQLBackup.Main, as DispBackup, DispRestore and Common call it: a
''' SQLite file in DataDir and a MariaDB table (scripts/env.sh), both with encryption on.
''' </summary>
Public Class BackupTests
    ''' <summary>
    ''' The same password is given to the export and to each import that reads its dump back.
    ''' </summary>
    Const Pw As String = "SQLBackup-Test-Pw"
    Const Lite_DB As String = "SQLBACKUP_TEST"
    Const My_DB As String = "sqlbackup_test"
    ''' <summary>
    ''' The SQLite base file and the Temp folder that holds every dump, error log and test file in
    ''' this class sit under this folder.
    ''' </summary>
    Shared ReadOnly DataDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Zentaza")
    ''' <summary>
    ''' Every part of this date and time is non-zero, so a round trip that dropped the time or the
    ''' seconds would change the text Rows_Text gives.
    ''' </summary>
    Shared ReadOnly Born As New DateTime(1950, 3, 4, 5, 6, 7)
    ''' <summary>
    ''' These bytes are hard for a dump written as text: 0, the apostrophe (39), the backslash (92),
    ''' the line feed (10) and 255, which is outside ASCII.
    ''' </summary>
    Shared ReadOnly Photo As Byte() = {0, 1, 39, 92, 10, 255}
    ''' <summary>
    ''' The value mixes an apostrophe, double quotes, a backslash and a percent sign, so each one
    ''' must survive the dump's quoting.
    ''' </summary>
    Const Name1 As String = "O'Brien ""Jr"" \ 50%"
    ''' <summary>
    ''' The note mixes CRLF and LF line breaks with text shaped like SQL, so a dump that split lines
    ''' or lost escaping would not give the same note back.
    ''' </summary>
    Const Note1 As String = "line1" & vbCrLf & "line2" & vbLf & "'; DROP TABLE PATIENT; --"

    Private Shared Function Lite_Conn() As SQLiteConnection
        ' The base is the file named by Lite_DB with ".DB3" added, in DataDir.
        Dim C As New SQLiteConnection("Data Source=" & Path.Combine(DataDir, Lite_DB & ".DB3"))
        C.Open()
        Return C
    End Function

    Private Shared Function Auth() As SQLBackup.SQL_Connectors.DBMS_Auth_Struc
        Dim A As SQLBackup.SQL_Connectors.DBMS_Auth_Struc
        A.Server = "127.0.0.1" : A.Port = "3306" : A.User = "zentaza" : A.Password = "Zentaza-2026"
        Return A
    End Function

    Private Shared Function My_Conn(Db As String) As MySqlConnection
        Dim A = Auth()
        ' When Db is empty, no Database clause is added, so the connection can create the schema
        ' before the schema exists.
        Dim C As New MySqlConnection("Server=" & A.Server & ";Port=" & A.Port & ";User=" & A.User & ";Password=" & A.Password & ";" & If(Db = "", "", "Database=" & Db & ";"))
        C.Open()
        Return C
    End Function

    Private Shared Sub Exec(C As DbConnection, Sql As String, ParamArray Values() As Object)
        Using Cmd = C.CreateCommand
            Cmd.CommandText = Sql
            For i As Integer = 0 To Values.Length - 1
                Dim P = Cmd.CreateParameter
                P.ParameterName = "@P" & i
                P.Value = Values(i)
                Cmd.Parameters.Add(P)
            Next
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Every row as text: each value with its type, blobs in hex.</summary>
    Private Shared Function Rows_Text(C As DbConnection, Sql As String) As String
        ' Each value is written with its runtime type name, so a round trip that turned a DateTime
        ' into a String, or changed an integer's width, fails the comparison even when ToString is
        ' unchanged. DBNull gives "DBNull=|".
        Dim Sb As New StringBuilder
        Using Cmd = C.CreateCommand
            Cmd.CommandText = Sql
            Using R = Cmd.ExecuteReader
                Do While R.Read
                    For i As Integer = 0 To R.FieldCount - 1
                        Dim V = R.GetValue(i)
                        Sb.Append(V.GetType.Name).Append("=")
                        ' ToString on a Byte() only gives the type name, so blobs are written as
                        ' hex: Photo becomes "00-01-27-5C-0A-FF".
                        Sb.Append(If(TypeOf V Is Byte(), BitConverter.ToString(CType(V, Byte())), V.ToString)).Append("|")
                    Next
                    Sb.AppendLine()
                Loop
            End Using
        End Using
        Return Sb.ToString
    End Function

    Private Shared Sub Make_Lite_Table()
        Using C = Lite_Conn()
            ' The table is rebuilt on each call, so every test starts from the same two rows: one
            ' with every column set and one with NULLs after NAME.
            Exec(C, "DROP TABLE IF EXISTS PATIENT")
            Exec(C, "CREATE TABLE PATIENT (ID INTEGER PRIMARY KEY AUTOINCREMENT, NAME TEXT, NOTE TEXT, BORN DATETIME, PHOTO BLOB, DOSE REAL)")
            ' The index has to be restored by the import, as the round-trip test checks by its
            ' name.
            Exec(C, "CREATE INDEX PATIENT_NAME ON PATIENT (NAME)")
            Exec(C, "INSERT INTO PATIENT (NAME, NOTE, BORN, PHOTO, DOSE) VALUES (@P0, @P1, @P2, @P3, @P4)", Name1, Note1, Born, Photo, 2.5)
            Exec(C, "INSERT INTO PATIENT (NAME, NOTE, BORN, PHOTO, DOSE) VALUES (@P0, NULL, NULL, NULL, NULL)", "Ann")
        End Using
    End Sub

    ''' <summary>
    ''' Writes an encrypted dump of PATIENT alone into DataDir\Temp and returns its path.
    ''' </summary>
    Private Shared Function Lite_Export(File_Name As String) As String
        Dim F = Path.Combine(DataDir, "Temp", File_Name)
        Dim Mb As New SQLBackup.Main
        Mb.ExportInfo.TablesToBeExportedList = New List(Of String) From {"PATIENT"}
        Mb.ExportInfo.EnableEncryption = True
        Mb.ExportInfo.EncryptionPassword = Pw
        Mb.Export_Sqlite(F, Lite_DB)
        Return F
    End Function

    Private Shared Function New_Import() As SQLBackup.Main
        Dim Mb As New SQLBackup.Main
        Mb.ImportInfo.EnableEncryption = True
        Mb.ImportInfo.EncryptionPassword = Pw
        ' The corrupt-dump test deletes this log and then reads it.
        Mb.ImportInfo.ErrorLogFile = Path.Combine(DataDir, "Temp", "SQLBackupTestErr.Txt")
        Return Mb
    End Function

    <Fact>
    Public Sub Sqlite_Table_Round_Trips_Encrypted_With_Progress()
        Make_Lite_Table()
        Dim Before As String
        Using C = Lite_Conn()
            Before = Rows_Text(C, "SELECT * FROM PATIENT ORDER BY ID")
        End Using
        Dim Mb As New SQLBackup.Main
        Dim Last_Export As SQLBackup.ExportProgressArgs = Nothing
        ' The handler keeps only the latest report, so the asserts below check the final state of
        ' the export.
        AddHandler Mb.SQLite_ExportProgressChanged, Sub(A As SQLBackup.ExportProgressArgs) Last_Export = A
        Mb.ExportInfo.TablesToBeExportedList = New List(Of String) From {"PATIENT"}
        Mb.ExportInfo.EnableEncryption = True
        Mb.ExportInfo.EncryptionPassword = Pw
        Dim F = Path.Combine(DataDir, "Temp", Lite_DB & "-PATIENT.SQLITEBKP")
        Mb.Export_Sqlite(F, Lite_DB)
        ' Read as plain text, an encrypted dump should show neither SQL keywords nor any of the
        ' row data.
        Dim Text = File.ReadAllText(F)
        Assert.DoesNotContain("INSERT", Text)
        Assert.DoesNotContain("Brien", Text)
        Assert.Equal(2L, Last_Export.CurrentRowIndexInCurrentTable)
        Assert.Equal(2L, Last_Export.TotalRowsInCurrentTable)

        Using C = Lite_Conn()
            ' Dropping the table makes the import create it again from the dump alone.
            Exec(C, "DROP TABLE PATIENT")
        End Using
        Dim Imp = New_Import()
        Dim Last_Import As SQLBackup.ImportProgressArgs = Nothing
        AddHandler Imp.ImportProgressChanged, Sub(A As SQLBackup.ImportProgressArgs) Last_Import = A
        ' The expected return is 2, one for each row; the V3 test below expects 1 for its single
        ' INSERT.
        Assert.Equal(2, Imp.Import_SqliteFile("V4", F, Lite_DB))
        Assert.Equal(100, Last_Import.PercentageCompleted)
        Using C = Lite_Conn()
            Assert.Equal(Before, Rows_Text(C, "SELECT * FROM PATIENT ORDER BY ID"))
            Assert.Equal(1L, CLng(New SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE name = 'PATIENT_NAME'", C).ExecuteScalar))
        End Using
    End Sub

    <Fact>
    Public Sub MariaDB_Table_Round_Trips_Encrypted_With_Progress()
        Using C = My_Conn("")
            Exec(C, "CREATE DATABASE IF NOT EXISTS " & My_DB)
            C.ChangeDatabase(My_DB)
            Exec(C, "DROP TABLE IF EXISTS PATIENT")
            Exec(C, "CREATE TABLE PATIENT (ID INT AUTO_INCREMENT PRIMARY KEY, NAME VARCHAR(100), NOTE TEXT, BORN DATETIME, PHOTO BLOB, DOSE DOUBLE, PRICE DECIMAL(10,2), FLAG TINYINT(1), TAKEN TIME)")
            ' FLAG is 2 rather than 0 or 1, TAKEN is the lowest value a TIME column holds, and
            ' DOSE 0.1 has no exact binary form, so each is an edge for the dump's formatting.
            Exec(C, "INSERT INTO PATIENT (NAME, NOTE, BORN, PHOTO, DOSE, PRICE, FLAG, TAKEN) VALUES (@P0, @P1, @P2, @P3, 0.1, 12.34, 2, '-838:59:59')", Name1, Note1, Born, Photo)
            ' This row has only a NULL NAME and leaves every other column at its default.
            Exec(C, "INSERT INTO PATIENT (NAME) VALUES (NULL)")
        End Using
        Dim Before As String
        Using C = My_Conn(My_DB)
            Before = Rows_Text(C, "SELECT * FROM PATIENT ORDER BY ID")
        End Using
        Dim Mb As New SQLBackup.Main
        Dim Reports As Integer = 0
        ' The MySQL export is checked only for at least one report, not for the counts in the
        ' report.
        AddHandler Mb.MYSQL_ExportProgressChanged, Sub(A As SQLBackup.ExportProgressArgs) Reports += 1
        Mb.ExportInfo.TablesToBeExportedList = New List(Of String) From {"PATIENT"}
        Mb.ExportInfo.EnableEncryption = True
        Mb.ExportInfo.EncryptionPassword = Pw
        Dim F = Path.Combine(DataDir, "Temp", My_DB & "-PATIENT.MYSQLBKP")
        Mb.Export_MySql(F, My_DB, Auth())
        Assert.True(Reports > 0)
        Assert.DoesNotContain("INSERT", File.ReadAllText(F))

        Using C = My_Conn(My_DB)
            Exec(C, "DROP TABLE PATIENT")
        End Using
        Dim Imp = New_Import()
        Dim Last_Import As SQLBackup.ImportProgressArgs = Nothing
        AddHandler Imp.ImportProgressChanged, Sub(A As SQLBackup.ImportProgressArgs) Last_Import = A
        Assert.Equal(2, Imp.Import_MySqlFile("V4", F, My_DB, Auth()))
        Assert.Equal(100, Last_Import.PercentageCompleted)
        Using C = My_Conn(My_DB)
            Assert.Equal(Before, Rows_Text(C, "SELECT * FROM PATIENT ORDER BY ID"))
        End Using
    End Sub

    <Fact>
    Public Sub Corrupt_Dump_Returns_Minus_One_Logs_And_Keeps_The_Table()
        Make_Lite_Table()
        Dim F = Lite_Export(Lite_DB & "-CORRUPT.SQLITEBKP")
        Dim Lines = File.ReadAllLines(F)
        Lines(3) = Lines(3).Substring(0, Lines(3).Length \ 2)
        File.WriteAllLines(F, Lines)
        Dim Imp = New_Import()
        ' Removing the old log means the assertion below sees only this run's text.
        File.Delete(Imp.ImportInfo.ErrorLogFile)
        Assert.Equal(-1, Imp.Import_SqliteFile("V4", F, Lite_DB))
        Assert.Contains("line 4", File.ReadAllText(Imp.ImportInfo.ErrorLogFile))
        Using C = Lite_Conn()
            ' The count is still 2, so the failed import left the existing table and its rows as
            ' they were.
            Assert.Equal(2L, CLng(New SQLiteCommand("SELECT COUNT(*) FROM PATIENT", C).ExecuteScalar))
        End Using
    End Sub

    <Fact>
    Public Sub V3_Dump_Written_With_Rijndael_Reads_As_V3()
        ' A V3 dump: each line Rijndael-encrypted with the key CryptoExpress derives.
        Dim Kdf As New PasswordDeriveBytes(Pw, Encoding.UTF8.GetBytes("<SALT_PLACEHOLDER>"))
        ' The key takes the stream's first 32 bytes and the IV its next 16. Swapping the two calls
        ' would change both values.
        Dim Key = Kdf.GetBytes(32), IV = Kdf.GetBytes(16)
        Dim F = Path.Combine(DataDir, "Temp", Lite_DB & "-V3T.SQLITEBKP")
        Dim Lines As New List(Of String)
        For Each Stmt As String In {"DROP TABLE IF EXISTS V3T;", "CREATE TABLE V3T (A TEXT);", "INSERT INTO V3T (A) VALUES ('v3 row');"}
            ' Each statement is encrypted on its own with the same key and IV and then
            ' Base64-encoded, so it stays on one text line; RijndaelManaged defaults to CBC with
            ' PKCS7 padding.
            Using Rij As New RijndaelManaged With {.Key = Key, .IV = IV}
                Dim Plain = Encoding.UTF8.GetBytes(Stmt)
                Lines.Add(Convert.ToBase64String(Rij.CreateEncryptor.TransformFinalBlock(Plain, 0, Plain.Length)))
            End Using
        Next
        File.WriteAllLines(F, Lines)
        ' "V3" selects the older line format; the return of 1 matches the single INSERT.
        Assert.Equal(1, New_Import().Import_SqliteFile("V3", F, Lite_DB))
        Using C = Lite_Conn()
            Assert.Equal("v3 row", CStr(New SQLiteCommand("SELECT A FROM V3T", C).ExecuteScalar))
        End Using
    End Sub
End Class
