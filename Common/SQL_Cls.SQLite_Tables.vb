' Drug lookups by NDC code, free-time countdowns in the EULA and BAA agreement tables, seeding of
' a default CFG_MGR row, and SQLite schema upkeep driven by column definitions in the DDL_DEF
' table. Each method creates its own connector object, opens a connection with OpenConnection2 or
' OpenConnection_Local_UnEncrypted, runs its commands, then closes and disposes that object before
' returning. Validate_SQLite_DB_Fields calls Validate_SQLite_DB_Field once per defined column. It
' and Create_SQLite_Table pass their error lists through Remove_Blank_Error_Entries. Failures come
' back as a Valid_Search flag, error strings or Send_Error calls rather than exceptions.
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite

Partial Public Class SQL_Cls
    Implements IDisposable


    ''' <summary>
    ''' Builds an NDC record from the NDC table plus any CUSTOM row. Valid_Search tells the caller
    ''' whether a match was found and read without error.
    ''' </summary>
    Public Function Read_NDC(ByVal NDC_Code As String) As Non_SQL.NDCData_Struc
        Dim T1 As DateTime
        T1 = Now
        Dim SQL As New SQL_Connectors(1)


        ' Every field gets a default first, so an unmatched or failed lookup still returns a fully
        ' populated structure.
        Dim Record As Non_SQL.NDCData_Struc

        Record.NDC_No = NDC_Code
        Record.Retrieved_NDC = ""
        Record.Name = ""
        Record.Desc = ""
        Record.Form = ""
        Record.Batch = ""
        Record.Expiry = ""
        Record.Side_Effects = ""
        Record.Caution_Stmt = ""
        Record.Mfg = ""
        Record.Brand = ""
        Record.Generic = ""
        Record.SPC_Process = "STD"
        Record.Source = "F"
        Record.Imprint = ""
        Record.CSA_Schedule = "N"
        Record.HD_Group = "N"
        Record.Verified_Status = ""
        Record.Manual_Status = ""
        ' Uses the current time, with two fractional-second digits, until a matched row replaces
        ' it through Return_TimeStamp.
        Record.Last_updt = Format(Now, "yyyy-MM-dd HH:mm:ss.ff")
        Record.Valid_Search = True
        Record.OTC = False
        Record.Active = True
        Record.Photo_ID = -1

        Record.Custom1 = ""
        Record.Custom2 = ""
        Record.Custom3 = ""

        ' Codes shorter than five trimmed characters skip the database entirely and return the
        ' defaults, with Valid_Search still True.
        If NDC_Code.Trim.Length >= 5 Then

            If OpenConnection2(SQL.Conn, Drug_DataBase, True, False) Then


                SQL.Cmd = SQL.Conn.CreateCommand
                ' The Do loop serves as a retry. Continue Do rebuilds the query with an adjusted
                ' code, and the Exit Do at the bottom leaves after any pass that does not retry.
                Do
                    ' Cleared on every pass because each retry adds @NDC again and may add
                    ' @NDC_ALT.
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.CommandText = "SELECT DRUG_NAME, DRUG_FORM, DRUG_DESC, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, SOURCE, "
                    SQL.Cmd.CommandText += "IMPRINT, GENERIC_NAME, VERIFIED_STATUS, NDC_NO, MANUAL_STATUS, CSA_SCHEDULE, LAST_UPDT, CAUTION, MATCH11, ACTIVE, PHOTO_ID, HD_GROUP FROM NDC "
                    SQL.Cmd.Parameters.AddWithValue("@NDC", NDC_Code)
                    ' Lengths 9 and 10 match exactly. Shorter codes also try a zero-padded
                    ' 9-character form; ascending order puts "012345678" before "12345678", since
                    ' '0' sorts first. Codes of length 11 also try their first 9 characters;
                    ' descending order puts "12345678901" before its prefix "123456789". Longer
                    ' codes match exactly.
                    If NDC_Code.Trim.Length = 9 Or NDC_Code.Trim.Length = 10 Then
                        SQL.Cmd.CommandText += "WHERE NDC_NO = @NDC"
                    Else
                        If NDC_Code.Trim.Length < 9 Then
                            SQL.Cmd.CommandText += "WHERE NDC_NO = @NDC"
                            SQL.Cmd.CommandText += " OR NDC_NO = @NDC_ALT"
                            SQL.Cmd.Parameters.AddWithValue("@NDC_ALT", NDC_Code.PadLeft(9, "0"c))
                            SQL.Cmd.CommandText += " ORDER BY NDC_NO"
                        Else
                            If NDC_Code.Trim.Length <= 11 Then
                                SQL.Cmd.CommandText += "WHERE NDC_NO = @NDC"
                                SQL.Cmd.CommandText += " OR NDC_NO = @NDC_ALT"
                                SQL.Cmd.Parameters.AddWithValue("@NDC_ALT", NDC_Code.Substring(0, 9))
                                SQL.Cmd.CommandText += " ORDER BY NDC_NO DESC"
                            Else
                                SQL.Cmd.CommandText += "WHERE NDC_NO = @NDC"
                            End If
                        End If
                    End If


                    Try
                        SQL.Rdr = SQL.Cmd.ExecuteReader
                        ' Only the first row is used, so the ORDER BY above decides which
                        ' candidate wins.
                        If SQL.Rdr.Read Then
                            Record.Name = SQL.Rdr(0).ToString.Trim
                            Record.Form = SQL.Rdr(1).ToString.Trim
                            Record.Desc = SQL.Rdr(2).ToString.Trim
                            Record.Batch = SQL.Rdr(3).ToString.Trim
                            Record.Expiry = SQL.Rdr(4).ToString.Trim
                            Record.Side_Effects = SQL.Rdr(5).ToString.Trim
                            Record.Mfg = SQL.Rdr(6).ToString.Trim
                            Record.Brand = SQL.Rdr(7).ToString.Trim
                            Record.SPC_Process = SQL.Rdr(8).ToString.Trim
                            Record.Source = SQL.Rdr(9).ToString.Trim
                            Record.Imprint = SQL.Rdr(10).ToString.Trim
                            Record.Generic = SQL.Rdr(11).ToString.Trim
                            Record.Verified_Status = SQL.Rdr(12).ToString.Trim
                            Record.Retrieved_NDC = SQL.Rdr(13).ToString.Trim
                            Record.Manual_Status = SQL.Rdr(14).ToString.Trim
                            Record.CSA_Schedule = SQL.Rdr(15).ToString.Trim
                            Record.Last_updt = Return_TimeStamp(SQL.Rdr, 16)
                            Record.Caution_Stmt = SQL.Rdr(17).ToString.Trim
                            ' The MATCH11 column sets OTC; only "T", in either case, counts as
                            ' true.
                            Record.OTC = SQL.Rdr(18).ToString.Trim.ToUpper = "T"
                            ' A blank ACTIVE value counts as active, and otherwise only "T" does.
                            If SQL.Rdr(19).ToString.Trim.Length = 0 Then
                                Record.Active = True
                            Else
                                Record.Active = SQL.Rdr(19).ToString.Trim.ToUpper = "T"
                            End If
                            ' A blank or non-numeric PHOTO_ID makes CInt throw, and the Catch
                            ' below turns that into Valid_Search = False.
                            Record.Photo_ID = CInt(SQL.Rdr(20).ToString)
                            Record.HD_Group = SQL.Rdr(21).ToString
                            SQL.Rdr.Close()
                            Record.Valid_Search = True
                        Else
                            ' When no row is found, asterisks become zeros and the query is
                            ' retried, so "12*45678" becomes "12045678". Failing that, a
                            ' 10-character code is retried as its first 9 characters. Each
                            ' adjustment can apply only once, so the loop ends.
                            If NDC_Code.Contains("*") Then
                                NDC_Code = NDC_Code.Replace("*", "0")
                                SQL.Rdr.Close()
                                Continue Do
                            Else
                                If NDC_Code.Trim.Length = 10 Then
                                    NDC_Code = NDC_Code.Substring(0, 9)
                                    SQL.Rdr.Close()
                                    Continue Do
                                End If
                            End If

                            Record.Valid_Search = False
                            SQL.Rdr.Close()
                        End If
                    Catch ex As Exception
                        ' Any failure, whether in the query or in a conversion while reading, is
                        ' reported only through Valid_Search.
                        Record.Valid_Search = False
                    End Try


                    Exit Do
                Loop

                ' The CUSTOM lookup uses Record.NDC_No, the code as passed in, not the retried or
                ' retrieved code. A missing row leaves the three custom fields blank.
                If Record.Valid_Search Then
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.CommandText = "SELECT CUSTOM1, CUSTOM2, CUSTOM3 FROM CUSTOM WHERE NDC_NO = @NDC"
                    SQL.Cmd.Parameters.AddWithValue("@NDC", Record.NDC_No)
                    Try
                        SQL.Rdr = SQL.Cmd.ExecuteReader
                        If SQL.Rdr.Read Then
                            Record.Custom1 = CStr(SQL.Rdr(0))
                            Record.Custom2 = CStr(SQL.Rdr(1))
                            Record.Custom3 = CStr(SQL.Rdr(2))
                        End If
                        SQL.Rdr.Close()
                    Catch ex As Exception
                        ' A failure here, such as CStr on a null column, marks the whole lookup
                        ' invalid even though the NDC row was read.
                        Record.Valid_Search = False
                    End Try
                End If

                SQL.Conn.Close()
            Else
                Record.Valid_Search = False
            End If
        End If
        ' Runs on every path, including the short-code path where no connection was opened.
        ' Log_Debug then receives the start time T1 for timing.
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T1, "")
        Return (Record)
    End Function

    ''' <summary>
    ''' Subtracts Amount from FREE_TIME on unaccepted rows that still have time left, first in EULA
    ''' and then in BAA. Only rows whose VERSION equals the one returned by Get_Agreement_Version
    ''' are changed.
    ''' </summary>
    Public Sub Increase_Usage(ByVal Amount As Integer)


        Dim T1 As DateTime
        T1 = Now
        Dim SQL As New SQL_Connectors(1)
        Dim Version As String

        If OpenConnection2(SQL.Conn, Stats_DataBase, False, False) Then

            SQL.Cmd = SQL.Conn.CreateCommand
            Try
                ' The count check avoids the version lookup and update when no unaccepted row has
                ' time left.
                SQL.Cmd.CommandText = " SELECT COUNT(*) FROM EULA WHERE FREE_TIME > 0 AND ACCEPTED = 'N'"
                If CInt(SQL.Cmd.ExecuteScalar) > 0 Then
                    Version = Get_Agreement_Version("EULA", "V", "", "")
                    ' Only FREE_TIME > 0 is tested before subtracting, so a row with 3 minus an
                    ' Amount of 5 ends at -2 and then drops out of later updates. Amount is
                    ' inserted into the SQL text as a number.
                    SQL.Cmd.CommandText = " UPDATE EULA Set FREE_TIME = FREE_TIME - " & Amount.ToString & " WHERE FREE_TIME > 0 And ACCEPTED = 'N' AND VERSION = @VERSION"
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.Parameters.AddWithValue("@VERSION", Version)
                    SQL.Cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
            End Try


            ' A separate Try block means a failure on EULA still lets the BAA update run.
            Try
                SQL.Cmd.CommandText = " SELECT COUNT(*) FROM BAA WHERE FREE_TIME > 0 AND ACCEPTED = 'N'"
                If CInt(SQL.Cmd.ExecuteScalar) > 0 Then
                    Version = Get_Agreement_Version("BAA", "V", "", "")
                    SQL.Cmd.CommandText = " UPDATE BAA SET FREE_TIME = FREE_TIME - " & Amount.ToString & " WHERE FREE_TIME > 0 And ACCEPTED = 'N' AND VERSION = @VERSION"
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.Parameters.AddWithValue("@VERSION", Version)
                    SQL.Cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
            End Try

            SQL.Conn.Close()


        End If
        SQL.Dispose()

        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T1, "")
    End Sub

    ''' <summary>
    ''' Inserts CONFIG_NO 0 named 'MAIN CONFIG', flagged as default, only when CFG_MGR is empty.
    ''' </summary>
    Public Sub Validate_MySql_CfgMgr_Main_Config()
        Dim T1 As DateTime
        T1 = Now
        Dim SQL As New SQL_Connectors(1)
        ' Count starts at 1, and a failed count also sets 1, so an unreadable table never gets an
        ' insert.
        Dim Count As Integer = 1

        If OpenConnection2(SQL.Conn, Config_DataBase, False, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand


            SQL.Cmd.CommandText = "SELECT COUNT(*) FROM CFG_MGR"
            Try
                Count = CInt(SQL.Cmd.ExecuteScalar)
            Catch ex As Exception
                Count = 1
            End Try

            If Count = 0 Then
                SQL.Cmd.CommandText = "INSERT INTO CFG_MGR (CONFIG_NO, NAME, DFLT_CFG) VALUES (0,'MAIN CONFIG','Y')"
                Try
                    Count = SQL.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                End Try
            End If
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T1, "")

    End Sub
    ''' <summary>
    ''' Does the same job as the method above, but through SQLite_Connectors and with the last
    ''' OpenConnection2 argument set to True.
    ''' </summary>
    Public Sub Validate_Sqlite_CfgMgr_Main_Config()
        Dim T1 As DateTime
        T1 = Now
        Dim SQL As New SQLite_Connectors(1)
        Dim Count As Integer = 1

        If OpenConnection2(SQL.Conn, Config_DataBase, False, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand


            SQL.Cmd.CommandText = "SELECT COUNT(*) FROM CFG_MGR"
            Try
                Count = CInt(SQL.Cmd.ExecuteScalar)
            Catch ex As Exception
                Count = 1
            End Try

            If Count = 0 Then
                SQL.Cmd.CommandText = "INSERT INTO CFG_MGR (CONFIG_NO, NAME, DFLT_CFG) VALUES (0,'MAIN CONFIG','Y')"
                Try
                    Count = SQL.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                End Try
            End If
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T1, "")

    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' disposedValue makes repeated calls harmless. Cmn_NonSQL is disposed only when the call
        ' comes from the public Dispose.
        If Not disposedValue Then
            If disposing Then
                Cmn_NonSQL.Dispose()
            End If
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Removes whitespace-only entries from the list passed in and returns that same list. After
    ''' each removal the scan starts over, because RemoveAt shifts later indices and the For bound
    ''' is fixed when the loop starts.
    ''' </summary>
    Public Function Remove_Blank_Error_Entries(ByVal List As List(Of String)) As List(Of String)
        While True
            For i = 0 To List.Count - 1
                If List(i).Trim.Length = 0 Then
                    List.RemoveAt(i)
                    ' Jumps to the end of the While body, which starts a fresh For scan. A scan
                    ' that finds no blank entry reaches Exit While.
                    GoTo Next_It
                End If
            Next

            Exit While
Next_It:
        End While

        Return (List)
    End Function

    ''' <summary>
    ''' Reads the SQLITE column definitions for one table from DDL_DEF and makes sure each column
    ''' exists in the target database. It returns only non-blank messages, so an empty list means
    ''' every column was present or added.
    ''' </summary>
    Public Function Validate_SQLite_DB_Fields(ByVal DB As String, ByVal TbName As String) As List(Of String)

        Dim SQL As New SQLite_Connectors(1)

        Dim Col_Type As String

        Dim Errors As New List(Of String)

        If OpenConnection_Local_UnEncrypted(SQL.Conn, DDL_DataBase, Nothing) Then
            SQL.Cmd = SQL.Conn.CreateCommand


            SQL.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF "
            SQL.Cmd.CommandText += " WHERE TB_name=@TB_NAME AND DB_NAME = @DB_NAME AND ENGINE = 'SQLITE'"
            SQL.Cmd.Parameters.AddWithValue("@TB_NAME", TbName)
            SQL.Cmd.Parameters.AddWithValue("@DB_NAME", DB)

            Try
                SQL.Reader = SQL.Cmd.ExecuteReader()

            Catch ex As Exception
                Errors.Add("Cannot Access DB_DDL Definition Table")
            End Try
            ' Errors is still empty only when the reader opened. This guard keeps the loop from
            ' touching a reader that was never created.
            If Errors.Count = 0 Then

                While SQL.Reader.Read
                    ' Width 0 keeps the bare type and passes a non-blank default as the unquoted
                    ' numeric default. A non-zero width becomes, for example, "VARCHAR ( 20 )" and
                    ' always passes the default as a string, so a blank default gives DEFAULT "".
                    If SQL.Reader(2) = 0 Then
                        Col_Type = CStr(SQL.Reader(1))
                        ' Each call returns "" on success. Those blank entries are removed at the
                        ' end.
                        Errors.Add(Validate_SQLite_DB_Field(DB, TbName, CStr(SQL.Reader(0)), Col_Type, Nothing, If(SQL.Reader(3).ToString.Trim.Length > 0, SQL.Reader(3).ToString, Nothing)))
                    Else
                        Col_Type = CStr(SQL.Reader(1) + " ( " + SQL.Reader(2).ToString + " )")
                        Errors.Add(Validate_SQLite_DB_Field(DB, TbName, CStr(SQL.Reader(0)), Col_Type, SQL.Reader(3).ToString, Nothing))
                    End If

                End While
                SQL.Reader.Close()
            End If
            SQL.Conn.Close()
        End If
        SQL.Dispose()

        Return (Remove_Blank_Error_Entries(Errors))

    End Function
    ''' <summary>
    ''' Looks in the table's CREATE text in sqlite_master for the field name followed by a space, by
    ''' "]", or by a double quote and a space. Any match counts as present. Otherwise the column is
    ''' added with ALTER TABLE. Returns "" when the column exists or was added, and a message
    ''' otherwise.
    ''' </summary>
    Public Function Validate_SQLite_DB_Field(ByVal DB As String, ByVal Table As String, ByVal Field As String, ByVal Type As String, _
                                             Optional ByVal Default_Val_Str As String = Nothing, _
                                             Optional ByVal Default_Val_Int As String = Nothing) As String

        Dim SQL As New SQLite_Connectors(1)

        Dim found As Integer
        Dim Msg As String = ""
        Dim Proceed As Boolean = True

        If OpenConnection2(SQL.Conn, DB, False, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand


            SQL.Cmd.CommandText = "select count(*) from sqlite_master "
            SQL.Cmd.CommandText += "where tbl_name = @TB_NAME and "
            SQL.Cmd.CommandText += "(sql like @FIELD1 or "
            SQL.Cmd.CommandText += " sql like @FIELD2 or "
            SQL.Cmd.CommandText += " sql like @FIELD3) "
            SQL.Cmd.Parameters.AddWithValue("@TB_NAME", Table)
            SQL.Cmd.Parameters.AddWithValue("@FIELD1", "%" & Field & " %")
            SQL.Cmd.Parameters.AddWithValue("@FIELD2", "%" & Field & "]%")
            SQL.Cmd.Parameters.AddWithValue("@FIELD3", "%" & Field & Chr(34) & " %")

            Try
                found = CInt(SQL.Cmd.ExecuteScalar())
            Catch ex As Exception
                Msg = "Cannot Access SQLITE_MASTER for DB=" & DB
                Proceed = False
            End Try
            ' found stays 0 if the count query threw, so Proceed is what stops an ALTER after a
            ' failed check.
            If found = 0 And Proceed Then
                SQL.Cmd.Parameters.Clear()
                ' Table, Field and Type go straight into the statement text because SQLite does
                ' not accept parameters for identifiers or types.
                SQL.Cmd.CommandText = "ALTER TABLE " & Table & " ADD COLUMN " & Field & " " & Type
                ' A string default takes precedence and is wrapped in double quotes. Either kind
                ' of default also makes the column NOT NULL.
                If Default_Val_Str IsNot Nothing Then
                    SQL.Cmd.CommandText += " NOT NULL DEFAULT " + Chr(34) + Default_Val_Str + Chr(34)
                ElseIf Default_Val_Int IsNot Nothing Then
                    SQL.Cmd.CommandText += " NOT NULL DEFAULT " + Default_Val_Int.ToString
                End If
                Try
                    SQL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                    Msg = "Error Creating Field:" + Field + " in table:" + Table + " in DB:Sqlite " + DB
                End Try

            End If
            SQL.Conn.Close()
        End If


        SQL.Dispose()

        Return (Msg)
    End Function

    ''' <summary>
    ''' Counts only sqlite_master entries of type 'table'. A connection that fails to open or a
    ''' query that fails both give False.
    ''' </summary>
    Public Function SQLite_Table_Exists(ByVal DB As String, ByVal TbName As String) As Boolean
        Dim SQL As New SQLite_Connectors(1)
        Dim Table_Count As Integer = 0

        If OpenConnection2(SQL.Conn, DB, False, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT COUNT(*) FROM sqlite_master WHERE tbl_name=@TB_NAME and type = 'table'"
            SQL.Cmd.Parameters.AddWithValue("@TB_NAME", TbName)
            Try
                Table_Count = CInt(SQL.Cmd.ExecuteScalar())
            Catch ex As Exception
                Table_Count = 0
            End Try
            SQL.Conn.Close()
        End If

        SQL.Dispose()
        Return (Table_Count >= 1)
    End Function

    ''' <summary>
    ''' Returns an empty list on success, otherwise one message for an open failure or for a failed
    ''' DROP.
    ''' </summary>
    Public Function SQLite_Drop_Table(ByVal DB As String, ByVal TbName As String) As List(Of String)

        Dim SQL As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)

        If OpenConnection2(SQL.Conn, DB, False, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "DROP TABLE " & TbName
            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Errors.Add("Error Dropping Table " & TbName & " : " & ex.Message)
            End Try
            SQL.Conn.Close()
        Else
            Errors.Add("Cannot open Database " & DB)
        End If
        SQL.Dispose()

        Return (Errors)
    End Function

    ''' <summary>
    ''' Builds a CREATE TABLE statement from the DDL_DEF rows and runs it on DB and then, if
    ''' Restore_DB is not blank, on Restore_DB. Every column is NOT NULL, and columns with a
    ''' non-blank KEY form a composite primary key.
    ''' </summary>
    Public Function Create_SQLite_Table(ByVal DB As String, ByVal TbName As String, ByVal Restore_DB As String) As List(Of String)

        Dim Cmd_str As String = ""
        Dim SQL As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)
        Dim Primary_Key_List As New List(Of String)

        If OpenConnection_Local_UnEncrypted(SQL.Conn, DDL_DataBase, Nothing) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT, KEY FROM DDL_DEF "
            SQL.Cmd.CommandText += " WHERE TB_name=@TB_NAME AND ENGINE = 'SQLITE' AND DB_NAME =@DB_NAME"
            SQL.Cmd.Parameters.AddWithValue("@TB_NAME", TbName)
            SQL.Cmd.Parameters.AddWithValue("@DB_NAME", DB)

            Try
                Cmd_str = "CREATE TABLE " + TbName + " ( "
                SQL.Reader = SQL.Cmd.ExecuteReader()
                ' A table with no definition rows leaves Cmd_str empty, so nothing is created and
                ' no error is returned.
                If SQL.Reader.HasRows Then
                    While SQL.Reader.Read
                        ' For example, rows (ID, INTEGER, 0, "0", "Y") and (NAME, TEXT, 30, "",
                        ' "") on table T yield "CREATE TABLE T ( ID INTEGER NOT NULL  DEFAULT
                        ' 0,NAME TEXT ( 30 ) NOT NULL DEFAULT '', PRIMARY KEY (ID))".
                        If SQL.Reader(2) = 0 Then
                            Cmd_str += (SQL.Reader(0) + " " + SQL.Reader(1) + " NOT NULL ")
                        Else
                            Cmd_str += (SQL.Reader(0) + " " + SQL.Reader(1) + " ( " + SQL.Reader(2).ToString + " ) NOT NULL")
                        End If
                        If SQL.Reader(4).ToString.Trim.Length > 0 Then
                            Primary_Key_List.Add(SQL.Reader(0).ToString())
                        End If
                        ' Width-0 columns get an unquoted default only when one is given. Sized
                        ' columns always get a single-quoted default, which may be ''.
                        If SQL.Reader(2) = 0 Then
                            If SQL.Reader(3).ToString.Trim.Length > 0 Then
                                Cmd_str += " DEFAULT " + SQL.Reader(3).ToString
                            End If

                        Else
                            Cmd_str += " DEFAULT '" + SQL.Reader(3).ToString + "'"
                        End If
                        Cmd_str += ","
                    End While
                    SQL.Reader.Close()
                    If Primary_Key_List.Count > 0 Then
                        Cmd_str += " PRIMARY KEY ("
                        For i = 0 To Primary_Key_List.Count - 1
                            Cmd_str += Primary_Key_List(i) + ","
                        Next
                        ' Drops the comma after the last key name. The comma after the last column
                        ' stays, so it separates the PRIMARY KEY clause.
                        Cmd_str = Cmd_str.Substring(0, Cmd_str.Length - 1)
                        Cmd_str += ")"
                    End If
                    ' This trims only when no key clause was added, removing the comma after the
                    ' last column.
                    Cmd_str = Cmd_str.TrimEnd(","c)
                    Cmd_str += ")"
                Else
                    Cmd_str = ""
                    SQL.Reader.Close()
                End If
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            SQL.Conn.Close()
        End If

        If Errors.Count = 0 And Cmd_str.Trim.Length > 0 Then

            ' The first pass targets DB. If Restore_DB is set, it is copied into DB and then
            ' cleared, so the second pass targets it and the loop ends.
            While True
                Dim Target As New SQLite_Connectors(1)
                If OpenConnection2(Target.Conn, DB, True, True) Then
                    Target.Cmd = Target.Conn.CreateCommand
                    Target.Cmd.CommandText = Cmd_str
                    Try
                        Target.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, Target.Cmd.CommandText, ex.Message)
                        Errors.Add("Error Creating SQLITE Table " & TbName & ".  Error= " & ex.Message)
                    End Try
                    Target.Conn.Close()
                End If

                Target.Dispose()

                ' Errors from both passes build up in the same list.
                If Restore_DB.Trim.Length > 0 Then
                    DB = Restore_DB
                    Restore_DB = ""
                Else
                    Exit While
                End If
            End While

        End If

        SQL.Dispose()

        Return (Remove_Blank_Error_Entries(Errors))

    End Function

End Class
