' Helpers for SQL_Cls that write the HL7 log, load the HL7 settings, build SQL statement text and
' prune backup files. Load_HL7_Config starts from built-in defaults, overrides them from an ini
' file in DataDir, then creates the configured folders and logs any failure through Log_HL7_Debug.
' Build_Create_Table_Stmt reads column definitions from a DDL_DEF table in a local SQLite database
' and turns them into CREATE TABLE text. Build_Insert_Stmt pairs DDL_List entries with reader
' columns by position to build one INSERT. Clean_Backup_Copies groups backup files by name and
' deletes the oldest in each group.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem

Partial Public Class SQL_Cls
    Implements IDisposable


    ''' <summary>
    ''' Opens HL7.LOG under DataDir in append mode on every call and writes one line. Levels 1 to 4
    ''' get a prefix and any other level gets none. The level is not compared with a configured log
    ''' level here, so every call writes. Any exception, such as a missing folder or a locked file,
    ''' is swallowed, so logging never throws to the caller.
    ''' </summary>
    Public Sub Log_HL7_Debug(Message As String, Level As Integer)

        Try

            Dim sw As StreamWriter
            sw = New StreamWriter(DataDir & "\HL7.LOG", True)

            Select Case Level
                Case 1 : sw.Write("Error - ")
                Case 2 : sw.Write("Warning - ")
                Case 3 : sw.Write("Info - ")
                Case 4 : sw.Write("Debug - ")

            End Select

            ' The timestamp uses the 24-hour yyyy-MM-dd HH:mm:ss format and comes after the level
            ' prefix, so a line reads as prefix, time, then message.
            sw.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") + " - " + Message)


            sw.Close()
            sw.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns a settings structure that always carries values. Each setting keeps its default
    ''' unless the ini file overrides it. Valid_Config becomes False only when one of the three
    ''' folders cannot be created. The ini file is read from DataDir, not from the Data_Dir value it
    ''' may set.
    ''' </summary>
    Public Function Load_HL7_Config() As Non_SQL.HL7_Config_Struc

        Dim Config As Non_SQL.HL7_Config_Struc
        Dim Temp_Fac As Non_SQL.HL7_Facility_Struc

        Config.ALL_MEDS = True
        Config.Use_DB_Desc = False
        Config.Drug_Name = "ZM2"
        Config.Log_Level = 2 ' standard
        Config.Data_Dir = "C:\Zentaza"
        Config.HL7_Files_Dir = "C:\Zentaza\fileout"
        Config.HL7_Processed_Files = "C:\Zentaza\QS1_Processed"
        Config.Valid_Config = True
        Config.Fill_List = False
        Config.Frequency_Code_Skip = ""
        Config.Log_Size = 1000

        ' The list is created before the file is read, so it is empty rather than Nothing when the
        ' file has no FACILITY lines or is absent.
        Config.Facilities = New List(Of Non_SQL.HL7_Facility_Struc)

        ' reads value from HL7_Config.ini file

        If My.Computer.FileSystem.FileExists(DataDir & "\HL7_Config.ini") Then
            Dim sr As StreamReader
            sr = New StreamReader(DataDir & "\HL7_Config.ini")

            While Not sr.EndOfStream
                ' Each line is key#value, so LOG_LEVEL#3 gives Temp(0) = LOG_LEVEL and Temp(1) =
                ' 3. Lines without a # are ignored. Keys are trimmed and compared in upper case,
                ' and a repeated key takes the value from its last line.
                Dim Temp As String() = Split(sr.ReadLine, "#")

                If Temp.Length >= 2 Then
                    Select Case Temp(0).ToUpper.Trim
                        ' Flags are True only for exactly 1 after trimming, so values such as yes
                        ' or true read as False.
                        Case "ALL_MEDS" : Config.ALL_MEDS = (Temp(1).Trim = "1")
                        Case "USE_DB_DESC" : Config.Use_DB_Desc = (Temp(1).Trim = "1")
                        Case "DRUG_NAME" : Config.Drug_Name = Temp(1).Trim
                        Case "DATADIR" : Config.Data_Dir = Temp(1).Trim
                        Case "HL7_FILES" : Config.HL7_Files_Dir = Temp(1).Trim
                        Case "HL7_PROCESSED_FILES" : Config.HL7_Processed_Files = Temp(1).Trim
                        Case "FILL_LIST" : Config.Fill_List = (Temp(1).Trim = "1")
                        Case "FREQUENCY_CODE_SKIP" : Config.Frequency_Code_Skip = Temp(1).Trim
                        ' A FACILITY line needs a third #-separated part for the server, as in
                        ' FACILITY#id#server. Unlike the other keys, these values are not trimmed.
                        ' Each such line adds one facility marked active.
                        Case "FACILITY"
                            Temp_Fac.Facility_Id = Temp(1)
                            Temp_Fac.Server = Temp(2)
                            Temp_Fac.Active = True
                            Config.Facilities.Add(Temp_Fac)
                        Case "LOG_LEVEL"
                            Try
                                ' Values outside 0 to 4 fall back to 2, so 7 becomes 2. Text that
                                ' CType cannot convert, such as abc, throws and also gives 2.
                                Config.Log_Level = CType(Temp(1).Trim, Integer)
                                If Config.Log_Level < 0 Or Config.Log_Level > 4 Then Config.Log_Level = 2
                            Catch ex As Exception
                                Config.Log_Level = 2
                            End Try
                        Case "LOG_SIZE"
                            Try
                                ' The size is kept only between 100 and 100000. For example, 50 or
                                ' 200000 becomes 1000, and so does unreadable text.
                                Config.Log_Size = CType(Temp(1).Trim, Integer)
                                If Config.Log_Size < 100 Or Config.Log_Size > 100000 Then Config.Log_Size = 1000
                            Catch ex As Exception
                                Config.Log_Size = 1000
                            End Try
                    End Select
                End If

            End While

            sr.Close()
            sr.Dispose()

        End If
        ' Each folder is checked on its own, so one failure does not stop the others from being
        ' created or logged. Every failure clears Valid_Config.
        If Not My.Computer.FileSystem.DirectoryExists(Config.Data_Dir) Then
            Try
                My.Computer.FileSystem.CreateDirectory(Config.Data_Dir)
            Catch ex As Exception
                Log_HL7_Debug("Error Creating Directory for HL7 Processing : " & Config.Data_Dir, 1)
                Config.Valid_Config = False
            End Try
        End If

        If Not My.Computer.FileSystem.DirectoryExists(Config.HL7_Files_Dir) Then
            Try
                My.Computer.FileSystem.CreateDirectory(Config.HL7_Files_Dir)
            Catch ex As Exception
                Log_HL7_Debug("Error Creating Directory for HL7 Processing : " & Config.HL7_Files_Dir, 1)
                Config.Valid_Config = False
            End Try
        End If

        If Not My.Computer.FileSystem.DirectoryExists(Config.HL7_Processed_Files) Then
            Try
                My.Computer.FileSystem.CreateDirectory(Config.HL7_Processed_Files)
            Catch ex As Exception
                Log_HL7_Debug("Error Creating Directory for HL7 Processing : " & Config.HL7_Processed_Files, 1)
                Config.Valid_Config = False
            End Try
        End If


        Return Config

    End Function

    ''' <summary>
    ''' Builds CREATE TABLE text from the DDL_DEF rows that match DB, Table and Engine, in the order
    ''' the reader returns them. A failed query returns an empty string. If the connection does not
    ''' open, the return value is never assigned, so the caller gets Nothing. A worked row (COL1,
    ''' VARCHAR, 20, NULL, no key) becomes COL1 VARCHAR ( 20 ) plus DEFAULT NULL, followed by a
    ''' comma.
    ''' </summary>
    Public Function Build_Create_Table_Stmt(DB As String, Table As String, Engine As String) As String

        ' Temporarily I'll maintain support of SQLite while the MariaDB is replacing it.

        Dim DDL As New SQLite_Connectors(1)
        Dim Fld_List As List(Of String) = New List(Of String)

        If OpenConnection_Local_UnEncrypted(DDL.Conn, DDL_DataBase, Nothing) Then

            DDL.Cmd = DDL.Conn.CreateCommand

            ' The loop reads these columns by position: 0 name, 1 type, 2 width, 3 default and 4
            ' key. Reordering this select list would change the meaning of every Reader index
            ' below.
            DDL.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT, KEY FROM DDL_DEF "
            DDL.Cmd.CommandText &= " WHERE TB_name=@Table AND ENGINE = @Engine AND DB_NAME =@DB"
            DDL.Cmd.Parameters.AddWithValue("@Table", Table)
            DDL.Cmd.Parameters.AddWithValue("@Engine", Engine)
            DDL.Cmd.Parameters.AddWithValue("@DB", DB)

            Try
                DDL.Reader = DDL.Cmd.ExecuteReader
            Catch ex As Exception
                Build_Create_Table_Stmt = ""
                DDL.Conn.Close()
                DDL.Dispose()
                Exit Function
            End Try

            ' The table name is joined into the text directly. Only the lookup values above are
            ' passed as parameters.
            Build_Create_Table_Stmt = "CREATE TABLE " & Table & " ( " & vbCrLf

            Do While DDL.Reader.Read
                ' A width of 0 writes the type without a size. A default of NULL leaves the column
                ' nullable, and any other default, including blank, adds NOT NULL. With a nonzero
                ' width, TEXT gets NOT NULL and no size, and other types get their size in
                ' parentheses.
                If DDL.Reader(2) = 0 Then ' field can be treated as text
                    If DDL.Reader(3).ToString.Trim.ToUpper = "NULL" Then
                        Build_Create_Table_Stmt = Build_Create_Table_Stmt & (DDL.Reader(0)).ToString & " " & (DDL.Reader(1)).ToString & " "
                    Else
                        Build_Create_Table_Stmt = Build_Create_Table_Stmt & (DDL.Reader(0)).ToString & " " & (DDL.Reader(1)).ToString & " NOT NULL "
                    End If
                Else
                    If DDL.Reader(1) = "TEXT" Then
                        Build_Create_Table_Stmt = Build_Create_Table_Stmt & (DDL.Reader(0)).ToString & " " & (DDL.Reader(1)).ToString & " NOT NULL "
                    Else

                        If DDL.Reader(3).ToString.Trim.ToUpper = "NULL" Then
                            Build_Create_Table_Stmt = Build_Create_Table_Stmt & (DDL.Reader(0)).ToString & " " & (DDL.Reader(1)).ToString & " ( " & (DDL.Reader(2)).ToString & " ) "
                        Else
                            Build_Create_Table_Stmt = Build_Create_Table_Stmt & (DDL.Reader(0)).ToString & " " & (DDL.Reader(1)).ToString & " ( " & (DDL.Reader(2)).ToString & " ) NOT NULL"

                        End If
                    End If
                End If

                ' Any non-blank KEY value puts the column in the primary key, and key columns keep
                ' the order of their rows.
                If (DDL.Reader(4)).ToString.Trim.Length > 0 Then
                    Fld_List.Add((DDL.Reader(0)).ToString)
                End If

                ' For DATETIME, a default containing CURRENT, such as CURRENT_TIMESTAMP, is
                ' written unquoted. Other non-blank defaults are quoted, and a blank default adds
                ' no clause.
                If DDL.Reader(1) = "DATETIME" Then
                    If (DDL.Reader(3)).ToString.Trim.Length > 0 Then
                        If (DDL.Reader(3)).ToString.ToUpper.Contains("CURRENT") Then
                            Build_Create_Table_Stmt = Build_Create_Table_Stmt & " DEFAULT " & (DDL.Reader(3)).ToString
                        Else
                            Build_Create_Table_Stmt = Build_Create_Table_Stmt & " DEFAULT '" & (DDL.Reader(3)).ToString & "'"
                        End If
                    End If
                Else
                    ' TEXT columns never get a DEFAULT clause.
                    If DDL.Reader(1) = "TEXT" Then
                    Else

                        ' With a width of 0, the default is written unquoted, so 0 gives DEFAULT
                        ' 0. A blank default adds nothing.
                        If DDL.Reader(2) = 0 Then
                            If (DDL.Reader(3)).ToString.Trim.Length > 0 Then
                                Build_Create_Table_Stmt = Build_Create_Table_Stmt & " DEFAULT " & (DDL.Reader(3)).ToString
                            End If
                        ElseIf (DDL.Reader(3)).ToString.Trim.ToUpper = "NULL" Then
                            Build_Create_Table_Stmt = Build_Create_Table_Stmt & " DEFAULT NULL"
                        Else
                            ' A column with a width and a non-NULL default gets a quoted DEFAULT. An
                            ' empty default becomes DEFAULT ''.
                            Build_Create_Table_Stmt = Build_Create_Table_Stmt & " DEFAULT '" & (DDL.Reader(3)).ToString & "'"
                        End If
                    End If

                End If

                ' Every column ends with a comma and a line break, so the last one has to be
                ' stripped when there is no key clause.
                Build_Create_Table_Stmt &= "," & vbCrLf
            Loop

            DDL.Reader.Close()

            If Fld_List.Count > 0 Then
                ' With key columns ID and SEQ this appends PRIMARY KEY (ID,SEQ). The Substring
                ' removes the comma after the last name.
                Build_Create_Table_Stmt &= " PRIMARY KEY ("
                For i As Integer = 0 To Fld_List.Count - 1
                    Build_Create_Table_Stmt = Build_Create_Table_Stmt & Fld_List(i) & ","
                Next
                Build_Create_Table_Stmt = Build_Create_Table_Stmt.Substring(0, Build_Create_Table_Stmt.Length - 1)
                Build_Create_Table_Stmt &= ")"

            End If
            ' Trim first removes the trailing line break, which lets TrimEnd reach the final
            ' column comma. TrimEnd alone would stop at the line break. When there are no rows,
            ' the result is CREATE TABLE name ().
            Build_Create_Table_Stmt = Build_Create_Table_Stmt.Trim.TrimEnd(CType(",", Char))

            Build_Create_Table_Stmt &= ")"

            DDL.Conn.Close()
        End If

        ' Runs whether or not the connection opened, so the connector is released on both paths.
        DDL.Dispose()

    End Function

    ''' <summary>
    ''' The nth DDL_List entry whose Table_Name equals Tb_Name is paired with reader column n, so
    ''' both must list the columns in the same order. Values are formatted according to whether the
    ''' column type contains CHAR, INT, DATETIME, REAL/FLOAT/DOUBLE or TEXT. Problems found along
    ''' the way are added to Log_Err as messages.
    ''' </summary>
    Public Function Build_Insert_Stmt(Tb_Name As String, Rdr As System.Data.SQLite.SQLiteDataReader, DDL_List As List(Of DDL_Def_Struc)) As String

        Dim Log_Err As New List(Of String)

        Build_Insert_Stmt = "INSERT INTO " & Tb_Name & " ("
        For i As Integer = 0 To DDL_List.Count - 1
            If DDL_List(i).Table_Name = Tb_Name Then
                Build_Insert_Stmt = Build_Insert_Stmt & DDL_List(i).Col_Name & ","
            End If
        Next

        ' If no entries match, the method still builds a statement, and it reads INSERT INTO name
        ' () VALUES ().
        Build_Insert_Stmt = Build_Insert_Stmt.TrimEnd(CType(",", Char))

        Build_Insert_Stmt &= ") VALUES ("

        ' rdr_fld advances only for matching entries, so entries for other tables in DDL_List do
        ' not shift the reader position.
        Dim rdr_fld As Integer = 0

        For i As Integer = 0 To DDL_List.Count - 1
            If DDL_List(i).Table_Name = Tb_Name Then
                ' take in consideration the situation where the fields in the DDL Table are not all present in the reader
                If Rdr.FieldCount >= rdr_fld + 1 Then
                    ' Type matching uses Contains, so VARCHAR and CHAR fall here, TINYINT and
                    ' BIGINT in the INT branch, DOUBLE with REAL and FLOAT, and MEDIUMTEXT or
                    ' LONGTEXT in the TEXT branch. A column type matching none of the branches
                    ' adds no value for that column.
                    If DDL_List(i).Col_Type.Trim.ToUpper.Contains("CHAR") Then
                        ' When the value is null, the result is NULL if the default is NULL, and
                        ' otherwise the default in quotes, unescaped. A longer value is cut to
                        ' Col_Length before quotes are doubled, so with a length of 3, ABCDE is
                        ' stored as ABC.
                        If (Rdr(rdr_fld)).GetType Is GetType(System.DBNull) AndAlso UCase(Trim(DDL_List(i).Col_Default)) = "NULL" Then
                            Build_Insert_Stmt &= "NULL,"
                        ElseIf (Rdr(rdr_fld)).GetType Is GetType(System.DBNull) Then
                            Build_Insert_Stmt = Build_Insert_Stmt & "'" & DDL_List(i).Col_Default & "',"
                        ElseIf (Rdr(rdr_fld)).ToString.Length > DDL_List(i).Col_Length Then
                            Log_Err.Add("Field too long and will be truncated for " & Tb_Name & "." & DDL_List(i).Col_Name & ", length = " & (Rdr(rdr_fld)).ToString.Length.ToString & ", Max_Length = " & DDL_List(i).Col_Length.ToString)
                            Build_Insert_Stmt &= "'" & (Rdr(rdr_fld)).ToString.Substring(0, DDL_List(i).Col_Length).Replace("'", "''") & "',"
                        Else
                            Build_Insert_Stmt = Build_Insert_Stmt & "'" & ((Rdr(rdr_fld)).ToString.Replace("'", "''") & "',")
                        End If
                    ElseIf DDL_List(i).Col_Type.Trim.ToUpper.Contains("INT") Then

                        ' A null value becomes NULL or the converted default. CType rounds
                        ' fractional values, so 2.6 becomes 3. A value that cannot be converted,
                        ' such as text or a number beyond the Integer range, is logged and written
                        ' as 0.
                        Dim IE As Integer = 0
                        Dim IE_Null As Boolean = False

                        If (Rdr(rdr_fld)).GetType Is GetType(System.DBNull) Then
                            ' This runs outside the Try. A null value in a column whose default
                            ' is neither NULL nor convertible to Integer throws out of the function.
                            If UCase(Trim(DDL_List(i).Col_Default)) = "NULL" Then
                                IE_Null = True
                            Else
                                IE = CType(DDL_List(i).Col_Default, Integer)
                            End If
                        Else
                            Try
                                IE = CType((Rdr(rdr_fld)), Integer)
                            Catch ex As Exception
                                Log_Err.Add("Value cannot be converted to Integer for " & Tb_Name & "." & DDL_List(i).Col_Name & ", Value = " & (Rdr(rdr_fld)).ToString)
                                IE = 0
                            End Try
                        End If
                        Build_Insert_Stmt = Build_Insert_Stmt & If(IE_Null, "NULL", IE.ToString) & ","
                    ElseIf DDL_List(i).Col_Type.Trim.ToUpper.Contains("DATETIME") Then

                        ' A null value whose default does not contain CURRENT is written as the
                        ' default text, as is. Every other value goes through
                        ' Cmn_NonSQL.REturn_Date and Format.
                        Dim IE As String = ""
                        If (Rdr(rdr_fld)).GetType Is GetType(System.DBNull) And Not DDL_List(i).Col_Default.ToUpper.Contains("CURRENT") Then
                            IE = DDL_List(i).Col_Default
                        Else
                            Try
                                ' DT_Max is the fallback passed to REturn_Date. It is 30 Dec 2099,
                                ' or 2 Jan 2013 when the column name contains START. The check
                                ' below logs a result that equals DT_Max.
                                Dim DT_Max As DateTime = #12/31/2099#.AddDays(-1)

                                If DDL_List(i).Col_Name.Contains("START") Then
                                    DT_Max = #1/1/2013#.AddDays(1)
                                End If

                                ' An empty value takes its date from the default, or from Now when
                                ' the default contains CURRENT. A default that is neither a date
                                ' nor CURRENT makes CDate throw, which leads to the catch below.
                                If (Rdr(rdr_fld)).ToString.Length = 0 Then
                                    If IsDate(DDL_List(i).Col_Default) Then
                                        IE = Format(Cmn_NonSQL.REturn_Date(Rdr(rdr_fld).ToString, CDate(DDL_List(i).Col_Default)), "yyyy-MM-dd HH:mm:ss")
                                    ElseIf DDL_List(i).Col_Default.ToUpper.Contains("CURRENT") Then
                                        IE = Format(Cmn_NonSQL.REturn_Date(Rdr(rdr_fld).ToString, Now), "yyyy-MM-dd HH:mm:ss")
                                    Else
                                        IE = Format(Cmn_NonSQL.REturn_Date(Rdr(rdr_fld).ToString, CDate(DDL_List(i).Col_Default)), "yyyy-MM-dd HH:mm:ss")
                                    End If
                                ElseIf DDL_List(i).Col_Length = 0 And (Rdr(rdr_fld)).ToString.Contains(".") Then
                                    IE = Format(Cmn_NonSQL.REturn_Date(Rdr(rdr_fld).ToString, DT_Max), "yyyy-MM-dd HH:mm:ss.ff")
                                ElseIf DDL_List(i).Col_Length = 0 Then
                                    IE = Format(Cmn_NonSQL.REturn_Date(Rdr(rdr_fld).ToString, DT_Max), "yyyy-MM-dd HH:mm:ss")
                                ElseIf DDL_List(i).Col_Length = 2 Then
                                    IE = Format(Cmn_NonSQL.REturn_Date(Rdr(rdr_fld).ToString, DT_Max), "yyyy-MM-dd HH:mm:ss.ff")
                                End If

                                ' A value that comes back equal to DT_Max is logged as not
                                ' convertible, unless the source text is NOT SET.
                                If (Cmn_NonSQL.REturn_Date(IE, #12/31/2099#) = DT_Max) And (Rdr(rdr_fld)).ToString.ToUpper <> "NOT SET" Then
                                    Log_Err.Add("Value cannot be converted to DATETIME for " & Tb_Name & "." & DDL_List(i).Col_Name & ", Value = " & (Rdr(rdr_fld)).ToString)
                                End If

                            Catch ex As Exception
                                Log_Err.Add("Value cannot be converted to DATETIME for " & Tb_Name & "." & DDL_List(i).Col_Name & ", Value = " & (Rdr(rdr_fld)).ToString)
                                ' After any exception, the column gets 2099-12-31 00:00:00.
                                IE = Format(#12/31/2099#, "yyyy-MM-dd HH:mm:ss")
                            End Try
                        End If
                        Build_Insert_Stmt = Build_Insert_Stmt & "'" & IE & "',"
                    ElseIf DDL_List(i).Col_Type.Trim.ToUpper.Contains("REAL") Or DDL_List(i).Col_Type.Trim.ToUpper.Contains("FLOAT") Or DDL_List(i).Col_Type.Trim.ToUpper.Contains("DOUBLE") Then

                        ' There is no null test here. CType of a DBNull throws, so a null becomes
                        ' 0, whatever the column default, and is logged.
                        Dim IE As Double = 0
                        Try
                            IE = CType((Rdr(rdr_fld)), Double)
                        Catch ex As Exception
                            Log_Err.Add("Value cannot be converted to Real/Float for " & Tb_Name & "." & DDL_List(i).Col_Name & ", Value = " & (Rdr(rdr_fld)).ToString)
                            IE = 0
                        End Try
                        ' Double.ToString follows the current culture. Replacing the comma keeps
                        ' the SQL decimal point under a decimal-comma culture, so 3,5 becomes 3.5.
                        Build_Insert_Stmt = Build_Insert_Stmt & IE.ToString.Replace(",", ".") & ","

                    ElseIf DDL_List(i).Col_Type.Trim.ToUpper.Contains("TEXT") Then
                        ' A null value gets the default in quotes, unescaped. Truncation applies
                        ' only when Col_Type is exactly TEXT or MEDIUMTEXT, compared
                        ' case-sensitively and untrimmed. Lengths are counted in characters, so a
                        ' 70000-character TEXT value is cut to 65534 characters before quotes are
                        ' doubled.
                        If (Rdr(rdr_fld)).GetType Is GetType(System.DBNull) Then
                            Build_Insert_Stmt = Build_Insert_Stmt & "'" & DDL_List(i).Col_Default & "',"
                        ElseIf (Rdr(rdr_fld)).ToString.Length > 65535 And DDL_List(i).Col_Type = "TEXT" Then
                            Log_Err.Add("Field too long and will be truncated for " & Tb_Name & "." & DDL_List(i).Col_Name & ", length = " & (Rdr(rdr_fld)).ToString.Length.ToString & ", Max_Length = 64 Kb")
                            Build_Insert_Stmt &= "'" & (Rdr(rdr_fld)).ToString.Substring(0, 65534).Replace("'", "''") & "',"
                        ElseIf (Rdr(rdr_fld)).ToString.Length > 16777215 And DDL_List(i).Col_Type = "MEDIUMTEXT" Then
                            Log_Err.Add("Field too long and will be truncated for " & Tb_Name & "." & DDL_List(i).Col_Name & ", length = " & (Rdr(rdr_fld)).ToString.Length.ToString & ", Max_Length = 16 MB")
                            Build_Insert_Stmt &= "'" & (Rdr(rdr_fld)).ToString.Substring(0, 16777214).Replace("'", "''") & "',"

                        Else
                            Build_Insert_Stmt = Build_Insert_Stmt & "'" & ((Rdr(rdr_fld)).ToString.Replace("'", "''") & "',")
                        End If
                    End If
                Else
                    ' No value is added for the missing column, but the column list above still
                    ' names it, and rdr_fld still advances.
                    Log_Err.Add("Missing Field in Reader : " & Tb_Name & "." & DDL_List(i).Col_Name)
                End If
                rdr_fld += 1
            End If
        Next

        Build_Insert_Stmt = Build_Insert_Stmt.TrimEnd(CType(",", Char))
        Build_Insert_Stmt &= ")"

    End Function

    ''' <summary>
    ''' Sorts the top-level files of Backup_Folder into drug, photo, archive and main groups by
    ''' name, ignoring case, then keeps the Backup_Copies names that sort last in each group and
    ''' deletes the rest. Files whose names lack BACKUP ZENTAZA are left alone. A missing folder is
    ''' recorded with Log_Backup_History, and the method returns.
    ''' </summary>
    Public Sub Clean_Backup_Copies(Backup_Folder As String, Backup_Copies As Integer, Backup_Tstamp As String)

        If Not My.Computer.FileSystem.DirectoryExists(Backup_Folder) Then
            Log_Backup_History("Cannot Access Backup Folder : " & Backup_Folder, Backup_Tstamp)
            Exit Sub
        End If

        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        Dim Backup_MySql As New List(Of String)
        Dim Backup_drug As New List(Of String)
        Dim Backup_photo As New List(Of String)
        Dim Backup_archive As New List(Of String)

        Files = My.Computer.FileSystem.GetFiles(Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly)

        For i As Integer = 0 To Files.Count - 1
            Dim FInfo As IO.FileInfo
            FInfo = My.Computer.FileSystem.GetFileInfo(Files(i))
            ' The specific prefixes are tested before the plain BACKUP ZENTAZA, which every other
            ' backup name also contains. Reordering these tests would put drug, photo and archive
            ' files in the main list.
            If FInfo.Name.ToUpper.Contains("BACKUP ZENTAZA_DRUG") Then
                Backup_drug.Add(FInfo.FullName)
            ElseIf FInfo.Name.ToUpper.Contains("BACKUP ZENTAZA_PHOTO") Then
                Backup_photo.Add(FInfo.FullName)
            ElseIf FInfo.Name.ToUpper.Contains("BACKUP ZENTAZA_ARCHIVE") Then
                Backup_archive.Add(FInfo.FullName)
            ElseIf FInfo.Name.ToUpper.Contains("BACKUP ZENTAZA") Then
                Backup_MySql.Add(FInfo.FullName)
            End If
        Next

        ' Sorting uses the default string comparer on full paths. All files share one folder, so
        ' the file name decides the order, and the newest copies are kept only if the names sort
        ' in time order.
        Backup_MySql.Sort()
        Backup_drug.Sort()
        Backup_photo.Sort()
        Backup_archive.Sort()

        ' With 7 files and Backup_Copies = 5, i runs from 1 to 2 and deletes the first two sorted
        ' names. A value of 0 deletes every file in the group.
        If Backup_MySql.Count > Backup_Copies Then
            For i As Integer = 1 To Backup_MySql.Count - Backup_Copies
                Try
                    ' A file that cannot be deleted, for example because it is in use, stays in
                    ' place, and the loop moves on without retrying.
                    My.Computer.FileSystem.DeleteFile(Backup_MySql(i - 1))
                Catch ex As Exception

                End Try
            Next
        End If

        If Backup_drug.Count > Backup_Copies Then
            For i As Integer = 1 To Backup_drug.Count - Backup_Copies
                Try
                    My.Computer.FileSystem.DeleteFile(Backup_drug(i - 1))
                Catch ex As Exception

                End Try
            Next
        End If

        If Backup_photo.Count > Backup_Copies Then
            For i As Integer = 1 To Backup_photo.Count - Backup_Copies
                Try
                    My.Computer.FileSystem.DeleteFile(Backup_photo(i - 1))
                Catch ex As Exception

                End Try
            Next
        End If
        If Backup_archive.Count > Backup_Copies Then
            For i As Integer = 1 To Backup_archive.Count - Backup_Copies
                Try
                    My.Computer.FileSystem.DeleteFile(Backup_archive(i - 1))
                Catch ex As Exception

                End Try
            Next
        End If

        Backup_MySql.Clear()
        Backup_drug.Clear()
        Backup_photo.Clear()
        Backup_archive.Clear()

    End Sub

End Class
