' Keeps MySQL table structure in line with column definitions held in the DDL_DEF table of a local
' SQLite database, using only rows whose ENGINE is MYSQL. Primary keys are read from both sides,
' grouped per table and compared, and each mismatch goes to MySQL_Set_Primary_Key, which drops the
' old key and adds the new one. Create_MySQL_Table and Validate_MySQL_DB_Fields read the same DDL
' rows to build CREATE TABLE text or to check each column, and MySQL_Rename_Column renames a
' column once. Database names without an underscore get "_" plus MySQL_Auth.Store_ID before MySQL
' is reached, while DDL_DEF lookups use the name as given. The functions return error strings with
' blank entries removed, so an empty list means nothing was reported; Remove_PRNO_Entries
' separately applies fixed data updates.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' Builds one key list from the DDL and one from MySQL, then calls MySQL_Set_Primary_Key for
    ''' each DDL table whose live key is missing or differs. Tables keyed in MySQL but absent from
    ''' the DDL are passed with an empty field list, so only their key is dropped.
    ''' </summary>
    Public Function Validate_MySql_Primary_Key(ByVal DB As String) As List(Of String)
        Dim SqLite As New SQLite_Connectors(1)
        Dim MySQL As New SQL_Connectors(1)
        Dim Errors As New List(Of String)
        Dim DDL_Keys As New List(Of Non_SQL.Primary_Key_Struc)
        Dim SQL_Keys As New List(Of Non_SQL.Primary_Key_Struc)
        Dim Key As New Non_SQL.Primary_Key_Struc
        Dim Last_Tb As String = ""
        Dim Temp_Fields As New List(Of String)
        ' If the DDL database cannot be opened, DDL_Keys stays empty, and any table MySQL reports
        ' as keyed then counts as extra and has its key dropped below.
        If OpenConnection_Local_UnEncrypted(SqLite.Conn, DDL_DataBase, Nothing) = True Then
            SqLite.Cmd = SqLite.Conn.CreateCommand
            SqLite.Cmd.CommandText = "SELECT COL_NAME, TB_NAME FROM DDL_DEF "
            SqLite.Cmd.CommandText &= " WHERE DB_NAME=@DB AND ENGINE = 'MYSQL'"
            ' Ordering by table then column keeps each table's rows together, which the grouping
            ' loop needs, and puts key fields in alphabetical order so both sides compare position
            ' by position.
            SqLite.Cmd.CommandText &= " AND KEY = 'PRI' ORDER BY TB_NAME, COL_NAME"
            SqLite.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SqLite.Reader = SqLite.Cmd.ExecuteReader
                Do While SqLite.Reader.Read
                    ' A change of table name closes the group gathered so far. Example: rows
                    ' (ID,A), (SEQ,A), (ID,B) store A with ID and SEQ when B's row arrives; B is
                    ' closed after the loop.
                    If (SqLite.Reader(1).ToString <> Last_Tb) AndAlso Temp_Fields.Count > 0 Then
                        ' Key.Fields gets a new list before each Add rather than holding
                        ' Temp_Fields, which is cleared straight after.
                        Key.Fields = New List(Of String)
                        Key.Fields.AddRange(Temp_Fields)
                        Temp_Fields.Clear()
                        DDL_Keys.Add(Key)
                    End If
                    Last_Tb = SqLite.Reader(1).ToString
                    Key.Tb_Name = SqLite.Reader(1).ToString
                    ' DDL entries keep the name as passed in; MySQL_Set_Primary_Key adds the store
                    ' suffix when it opens the database.
                    Key.DB_Name = DB
                    Temp_Fields.Add(SqLite.Reader(0).ToString)
                Loop
                SqLite.Reader.Close()
                ' The last table has no following row to close its group, so it is flushed here.
                If Temp_Fields.Count > 0 Then
                    Key.Fields = New List(Of String)
                    Key.Fields.AddRange(Temp_Fields)
                    Temp_Fields.Clear()
                    DDL_Keys.Add(Key)
                End If
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            SqLite.Conn.Close()
        End If
        ' The store ID is appended unless the name already has an underscore, so "ABC" with store
        ' "7" becomes "ABC_7". DDL_DEF rows are keyed by the base name, so this follows their read.
        If MySQL_Auth.Store_ID.Trim.Length > 0 And DB.Contains("_") = False Then DB = DB & "_" & MySQL_Auth.Store_ID
        Last_Tb = ""
        Temp_Fields.Clear()
        ' The connection is opened with no database name; the query picks the schema through @DB
        ' instead.
        If OpenConnection2(MySQL.Conn, "", False, False) Then
            MySQL.Cmd = MySQL.Conn.CreateCommand
            ' Live key parts are also sorted by name, not by key position, so a live key (B,A) and
            ' a DDL key (A,B) compare as equal.
            MySQL.Cmd.CommandText = "  select COLUMN_NAME, TABLE_NAME from information_schema.columns "
            MySQL.Cmd.CommandText &= " where table_SCHEMA = @DB"
            MySQL.Cmd.CommandText &= " and column_key = 'PRI' "
            MySQL.Cmd.CommandText &= " ORDER BY TABLE_NAME, COLUMN_NAME "
            MySQL.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                MySQL.Rdr = MySQL.Cmd.ExecuteReader
                Do While MySQL.Rdr.Read
                    If (MySQL.Rdr(1).ToString <> Last_Tb) AndAlso Temp_Fields.Count > 0 Then
                        Key.Fields = New List(Of String)
                        Key.Fields.AddRange(Temp_Fields)
                        Temp_Fields.Clear()
                        SQL_Keys.Add(Key)
                    End If
                    Last_Tb = MySQL.Rdr(1).ToString
                    Key.Tb_Name = MySQL.Rdr(1).ToString
                    ' Here DB_Name already holds the suffixed name with its underscore, so
                    ' MySQL_Set_Primary_Key will not append the store ID again for these entries.
                    Key.DB_Name = DB
                    Temp_Fields.Add(MySQL.Rdr(0).ToString)
                Loop
                MySQL.Rdr.Close()
                If Temp_Fields.Count > 0 Then
                    Key.Fields = New List(Of String)
                    Key.Fields.AddRange(Temp_Fields)
                    Temp_Fields.Clear()
                    SQL_Keys.Add(Key)
                End If
            Catch ex As Exception
                Errors.Add("Error Reading Primary Key information : " & ex.Message)
            End Try
            MySQL.Conn.Close()
        End If
        MySQL.Dispose()
        SqLite.Dispose()
        'Compare DDL Fields With PrimaryKeys
        Dim Match_Found As Boolean = True
        Dim Found_1 As Boolean = False
        ' For each DDL table, Found_1 records whether MySQL has a key on a table of the same
        ' trimmed, upper-cased name, and Match_Found stays True only if field counts and every
        ' field at the same position agree. Example: DDL (ID,SEQ) against live (ID) differs in
        ' count, so the key is rebuilt from the DDL.
        For X As Integer = 0 To DDL_Keys.Count - 1
            Match_Found = True
            Found_1 = False
            For Y As Integer = 0 To SQL_Keys.Count - 1
                If SQL_Keys(Y).Tb_Name.Trim.ToUpper = DDL_Keys(X).Tb_Name.Trim.ToUpper Then
                    Found_1 = True
                    If DDL_Keys(X).Fields.Count <> SQL_Keys(Y).Fields.Count Then
                        Match_Found = False
                    Else
                        For F As Integer = 0 To DDL_Keys(X).Fields.Count - 1
                            If DDL_Keys(X).Fields(F).Trim.ToUpper <> SQL_Keys(Y).Fields(F).Trim.ToUpper Then Match_Found = False
                        Next
                    End If
                End If
            Next
            If Found_1 = False Or Match_Found = False Then
                Errors.AddRange(MySQL_Set_Primary_Key(DDL_Keys(X))) 'Does not Exist Need to create Primary Key
            End If
        Next
        ' Extra keyed tables are looked for only when MySQL reports more keyed tables than the DDL
        ' lists.
        If SQL_Keys.Count > DDL_Keys.Count Then 'Extra Tables Not in DDL- Possibly Need to remove Primary Key
            For X As Integer = 0 To SQL_Keys.Count - 1
                Found_1 = False
                For Y As Integer = 0 To DDL_Keys.Count - 1
                    If SQL_Keys(X).Tb_Name.Trim.ToUpper = DDL_Keys(Y).Tb_Name.Trim.ToUpper Then Found_1 = True
                Next
                If Found_1 = False Then
                    ' Key still carries values from its last use, so DB_Name, Tb_Name and a new
                    ' empty Fields list are all set before the call.
                    Key.DB_Name = SQL_Keys(X).DB_Name
                    Key.Fields = New List(Of String)
                    Key.Tb_Name = SQL_Keys(X).Tb_Name
                    Errors.AddRange(MySQL_Set_Primary_Key(Key))
                End If
            Next
        End If
        Errors = Remove_Blank_Error_Entries(Errors)
        Return Errors
    End Function
    ''' <summary>
    ''' Replaces the primary key on one table with the columns in Key_Info.Fields, in that order; an
    ''' empty Fields list only removes the existing key. Each failing statement is reported through
    ''' Send_Error and added to the errors, and the later steps still run.
    ''' </summary>
    Public Function MySQL_Set_Primary_Key(ByVal Key_Info As Non_SQL.Primary_Key_Struc) As List(Of String)
        Dim MySQL As New SQL_Connectors(1)
        Dim Primary_Key As String = ""
        Dim Errors As New List(Of String)
        ' DDL callers pass the base name and get the store suffix here; names already containing
        ' an underscore pass unchanged.
        If MySQL_Auth.Store_ID.Trim.Length > 0 And Key_Info.DB_Name.Contains("_") = False Then Key_Info.DB_Name &= "_" & MySQL_Auth.Store_ID
        If OpenConnection2(MySQL.Conn, Key_Info.DB_Name, False, False) Then
            MySQL.Cmd = MySQL.Conn.CreateCommand
            MySQL.Cmd.CommandText = "Select COUNT(*) From information_schema.table_constraints "
            MySQL.Cmd.CommandText &= " Where CONSTRAINT_TYPE = 'PRIMARY KEY'"
            MySQL.Cmd.CommandText &= " And constraint_SCHEMA = @DB"
            MySQL.Cmd.CommandText &= " And TABLE_NAME = @TB"
            MySQL.Cmd.Parameters.AddWithValue("@DB", Key_Info.DB_Name)
            MySQL.Cmd.Parameters.AddWithValue("@TB", Key_Info.Tb_Name)
            ' Zero primary key constraints skips the whole drop stage. This count is not inside a
            ' Try, so a failure here reaches the caller.
            Dim Key_Cnt As Integer = CInt(MySQL.Cmd.ExecuteScalar)
            Dim Drops As New List(Of String)
            Dim Restores As String = ""
            If Key_Cnt > 0 Then
                ' AUTO_INCREMENT columns are redefined first because MySQL refuses to drop a key
                ' that still holds an auto-increment column. MODIFY with the full column type
                ' (UNSIGNED included) and NOT NULL drops only AUTO_INCREMENT, which the new key
                ' puts back when the column leads it (MySQL wants it first in a key).
                MySQL.Cmd.CommandText = "select column_type, column_name from information_schema.columns"
                MySQL.Cmd.CommandText &= " where table_schema = @DB"
                MySQL.Cmd.CommandText &= " and table_name = @TB"
                MySQL.Cmd.CommandText &= " And column_key = 'PRI'"
                MySQL.Cmd.CommandText &= " and extra like 'auto%'"
                Try
                    MySQL.Rdr = MySQL.Cmd.ExecuteReader
                    Do While MySQL.Rdr.Read
                        Drops.Add("ALTER TABLE " & Key_Info.Tb_Name & " MODIFY " & MySQL.Rdr(1).ToString & " " & MySQL.Rdr(0).ToString & " NOT NULL")
                        ' Restores is built only when the column is the first name of the new key,
                        ' compared ignoring case; with an empty field list Take(1) yields nothing
                        ' and no AUTO_INCREMENT is put back.
                        If Key_Info.Fields.Take(1).Contains(MySQL.Rdr(1).ToString, StringComparer.OrdinalIgnoreCase) Then Restores &= ", MODIFY " & MySQL.Rdr(1).ToString & " " & MySQL.Rdr(0).ToString & " NOT NULL AUTO_INCREMENT"
                    Loop
                    MySQL.Rdr.Close()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MySQL.Cmd.CommandText, ex.Message)
                    Errors.Add("Error Removing Auto_Increment On Database " & Key_Info.DB_Name & " Table : " & Key_Info.Tb_Name)
                End Try
                ' Each MODIFY runs before the drop; a failed one is logged and the drop is still
                ' attempted.
                For X As Integer = 0 To Drops.Count - 1
                    MySQL.Cmd.CommandText = Drops(X)
                    Try
                        MySQL.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MySQL.Cmd.CommandText, ex.Message)
                        Errors.Add("Error Dropping Primary Key On Database " & Key_Info.DB_Name & " Table : " & Key_Info.Tb_Name)
                    End Try
                Next
                MySQL.Cmd.CommandText = "ALTER TABLE " & Key_Info.Tb_Name & " DROP PRIMARY KEY"
                Try
                    MySQL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MySQL.Cmd.CommandText, ex.Message)
                    Errors.Add("Error Dropping Primary Key On Database " & Key_Info.DB_Name & " Table : " & Key_Info.Tb_Name)
                End Try
            End If
            ' Example: fields ID and SEQ build "(ID,SEQ," and TrimEnd leaves "(ID,SEQ)".
            If Key_Info.Fields.Count > 0 Then
                Primary_Key = "("
                For X As Integer = 0 To Key_Info.Fields.Count - 1
                    Primary_Key &= Key_Info.Fields(X) & ","
                Next
                Primary_Key = Primary_Key.TrimEnd(","c)
                Primary_Key &= ")"

                Try
                    ' Restores joins the same ALTER TABLE, e.g. "ALTER TABLE T ADD PRIMARY KEY
                    ' (ID,SEQ), MODIFY ID int(11) NOT NULL AUTO_INCREMENT". If this fails after a
                    ' successful drop, the table is left with no primary key and the stripped
                    ' columns stay without AUTO_INCREMENT.
                    MySQL.Cmd.CommandText = "ALTER TABLE " & Key_Info.Tb_Name & " ADD PRIMARY KEY " & Primary_Key & Restores
                    MySQL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MySQL.Cmd.CommandText, ex.Message)
                    Errors.Add("Error Creating Primary Key on Database " & Key_Info.DB_Name & " Table : " & Key_Info.Tb_Name)
                End Try
            End If
            MySQL.Conn.Close()
        End If
        MySQL.Dispose()
        Errors = Remove_Blank_Error_Entries(Errors)
        Return Errors
    End Function
    ''' <summary>
    ''' Runs a fixed set of statements against the manual interface database; none take parameters
    ''' or return results.
    ''' </summary>
    Public Sub Remove_PRNO_Entries()
        'This routine replaces all PRNO Entries in the DB as it has become obsolete, 
        ' and time should not be stored with a date entry in the table.   12/26/2019
        Dim MySQL As New SQL_Connectors(1)
        If OpenConnection2(MySQL.Conn, Manual_Interface_DataBase, True, False) = True Then
            MySQL.Cmd = MySQL.Conn.CreateCommand
            ' This ALTER is outside any Try, so its failure reaches the caller and the updates
            ' below do not run.
            MySQL.Cmd.CommandText = " ALTER TABLE PRINTOUTS MODIFY COLUMN CALL_TSTMP DATETIME(2) NOT NULL DEFAULT '2000-01-01'"
            MySQL.Cmd.ExecuteNonQuery()
            ' Replaces the letter O at the end of PRNO with the digit zero.
            MySQL.Cmd.CommandText = "UPDATE MEDS SET INTAKE_TIME = 'PRN0' WHERE INTAKE_TIME = 'PRNO'"
            ' Failures in this and the following updates are ignored, so each one runs whatever
            ' happened to the one before.
            Try
                MySQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            MySQL.Cmd.CommandText = "UPDATE PATIENT SET CONFIG_NAME = '-- Standard --' WHERE CONFIG_NAME = ''"
            Try
                MySQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            ' Outside LTC mode, patient import dates later than the far-future cutoff are reset to
            ' the earlier fixed date, both written as "yyyy-MM-dd HH:mm:ss" text.
            If Not Run_In_LTC_Mode Then
                MySQL.Cmd.CommandText = "UPDATE PATIENT SET LAST_IMPORT_DATE = '" & Format(New Date(2013, 1, 1), "yyyy-MM-dd HH:mm:ss") & "' WHERE LAST_IMPORT_DATE > '" & Format(New Date(2098, 1, 1), "yyyy-MM-dd HH:mm:ss") & "'"
                Try
                    MySQL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            End If
            MySQL.Conn.Close()
        End If
        MySQL.Dispose()
    End Sub
    ''' <summary>
    ''' Renames Old_Field to New_Field only when the table has columns in this database and none is
    ''' named New_Field yet, so a repeated call does nothing. An error is returned when the database
    ''' cannot be opened or the ALTER fails; a missing table gives none.
    ''' </summary>
    Public Function MySQL_Rename_Column(ByVal DB As String, ByVal Table As String, ByVal Old_Field As String, ByVal New_Field As String, ByVal Data_Type As String) As List(Of String)
        Dim MySQL As New SQL_Connectors(1)
        Dim Local_Column_Count As Integer
        Dim MySQL_Column_Count As Integer
        Dim Errors As New List(Of String)
        If MySQL_Auth.Store_ID.Trim.Length > 0 And DB.Contains("_") = False Then DB = DB & "_" & MySQL_Auth.Store_ID
        If OpenConnection2(MySQL.Conn, DB, False, False) = True Then
            MySQL.Cmd = MySQL.Conn.CreateCommand
            ' Both counts are limited to the target database, so another store's table of this
            ' name does not count.
            MySQL.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TB AND TABLE_SCHEMA = @DB"
            MySQL.Cmd.Parameters.AddWithValue("@TB", Table)
            MySQL.Cmd.Parameters.AddWithValue("@DB", DB)
            MySQL_Column_Count = CInt(MySQL.Cmd.ExecuteScalar)
            ' Zero columns means the table is not in this database, and the method returns with no
            ' error.
            If MySQL_Column_Count >= 1 Then
                MySQL.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TB AND TABLE_SCHEMA = @DB AND COLUMN_NAME = @FIELD"
                ' @TB and @DB, added above, are reused by this second query.
                MySQL.Cmd.Parameters.AddWithValue("@FIELD", New_Field)
                Local_Column_Count = CInt(MySQL.Cmd.ExecuteScalar)
                If Local_Column_Count = 0 Then
                    ' CHANGE replaces the whole column definition with Data_Type, so any attribute
                    ' not written there is lost in the rename.
                    MySQL.Cmd.CommandText = "ALTER TABLE " & Table & " CHANGE " & Old_Field & " " & New_Field & " " & Data_Type
                    Try
                        MySQL.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Errors.Add("Error Renaming Column " & DB & "." & Table & "." & Old_Field & " :  " & ex.Message)
                    End Try
                End If
            End If
            MySQL.Conn.Close()
        Else
            Errors.Add("Cannot open Database : " & DB)
        End If
        MySQL.Dispose()
        Errors = Remove_Blank_Error_Entries(Errors)
        Return Errors
    End Function
    ''' <summary>
    ''' Checks each DDL column of one table by passing its name, built type and default to
    ''' Validate_MySQL_DB_Field and collecting the text it returns.
    ''' </summary>
    Public Function Validate_MySQL_DB_Fields(ByVal DB As String, ByVal TbName As String, ByVal MySQL As SQL_Connectors) As List(Of String)
        Dim SqLite As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)
        Dim MySQL_Type As String
        If OpenConnection_Local_UnEncrypted(SqLite.Conn, DDL_DataBase, Nothing) = True Then
            SqLite.Cmd = SqLite.Conn.CreateCommand
            SqLite.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF "
            SqLite.Cmd.CommandText &= " WHERE TB_name=@TB AND DB_NAME = @DB AND ENGINE = 'MYSQL'"
            SqLite.Cmd.Parameters.AddWithValue("@TB", TbName)
            SqLite.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SqLite.Reader = SqLite.Cmd.ExecuteReader
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            ' A failed ExecuteReader leaves an error in the list, which skips the loop, so no
            ' columns are checked.
            If Errors.Count = 0 Then
                Do While SqLite.Reader.Read
                    ' DATETIME types take a width only above zero, e.g. width 2 gives "DATETIME (
                    ' 2 )" and width 0 gives "DATETIME"; the default goes in the fifth argument.
                    If SqLite.Reader(1).ToString.Trim.ToUpper.StartsWith("DATETIME") Then
                        MySQL_Type = CStr(SqLite.Reader(1))
                        If SqLite.Reader(2) > 0 Then MySQL_Type &= " ( " & SqLite.Reader(2).ToString & " )"
                        Errors.Add(Validate_MySQL_DB_Field(DB, TbName, CStr(SqLite.Reader(0)), MySQL_Type, CStr(SqLite.Reader(3)), Nothing))
                    ElseIf SqLite.Reader(2) = 0 Then
                        MySQL_Type = CStr(SqLite.Reader(1))
                        Errors.Add(Validate_MySQL_DB_Field(DB, TbName, (CStr(SqLite.Reader(0))), MySQL_Type, Nothing, SqLite.Reader(3).ToString))
                    Else
                        MySQL_Type = CStr(SqLite.Reader(1) + " ( " + SqLite.Reader(2).ToString + " )")
                        Errors.Add(Validate_MySQL_DB_Field(DB, TbName, (CStr(SqLite.Reader(0))), MySQL_Type, CStr(SqLite.Reader(3)), Nothing))
                    End If
                Loop
                SqLite.Reader.Close()
            End If
            SqLite.Conn.Close()
        End If
        SqLite.Dispose()
        Errors = Remove_Blank_Error_Entries(Errors)
        Return Errors
    End Function
    ''' <summary>
    ''' Builds and runs one CREATE TABLE from the table's DDL rows, with columns and key parts in
    ''' reader order. Example: rows ID INT width 11 default 0 key PRI and NAME VARCHAR width 50 with
    ''' blank default give "CREATE TABLE T ( ID INT ( 11 ) NOT NULL DEFAULT '0',NAME VARCHAR ( 50 )
    ''' NOT NULL DEFAULT '', PRIMARY KEY (ID)) CHARACTER SET utf8mb4".
    ''' </summary>
    Public Function Create_MySQL_Table(ByVal DB As String, ByVal TbName As String) As List(Of String)
        Dim SqLite As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)
        Dim Primary_Keys As New List(Of String)
        If OpenConnection_Local_UnEncrypted(SqLite.Conn, DDL_DataBase, Nothing) = True Then
            SqLite.Cmd = SqLite.Conn.CreateCommand
            SqLite.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT, KEY FROM DDL_DEF "
            SqLite.Cmd.CommandText &= " WHERE TB_name=@TB AND ENGINE = 'MYSQL' AND DB_NAME =@DB"
            SqLite.Cmd.Parameters.AddWithValue("@TB", TbName)
            SqLite.Cmd.Parameters.AddWithValue("@DB", DB)

            Try
                SqLite.Reader = SqLite.Cmd.ExecuteReader
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            If Errors.Count = 0 Then
                Dim MySQL As New SQL_Connectors(1)
                ' The store suffix is applied only now, after the DDL query has already used the
                ' base name.
                If MySQL_Auth.Store_ID.Trim.Length > 0 And DB.Contains("_") = False Then DB = DB & "_" & MySQL_Auth.Store_ID
                If OpenConnection2(MySQL.Conn, DB, False, False) Then
                    MySQL.Cmd = MySQL.Conn.CreateCommand
                    MySQL.Cmd.CommandText = "CREATE TABLE " & TbName & " ( "
                    Do While SqLite.Reader.Read = True
                        ' Width 0 writes the type bare; a default of NULL in any case leaves the
                        ' column nullable, and anything else adds NOT NULL.
                        If SqLite.Reader(2) = 0 Then
                            If SqLite.Reader(3).ToString.Trim.ToUpper = "NULL" Then

                                MySQL.Cmd.CommandText += SqLite.Reader(0) + " " + SqLite.Reader(1) + " "
                            Else
                                MySQL.Cmd.CommandText += SqLite.Reader(0) + " " + SqLite.Reader(1) + " NOT NULL "
                            End If
                        ElseIf SqLite.Reader(1) = "TEXT" Then
                            MySQL.Cmd.CommandText += SqLite.Reader(0) + " " + SqLite.Reader(1) + " NOT NULL "

                        ElseIf SqLite.Reader(3).ToString.Trim.ToUpper = "NULL" Then
                            MySQL.Cmd.CommandText += SqLite.Reader(0) + " " + SqLite.Reader(1) + " ( " + SqLite.Reader(2).ToString + " ) "
                        Else
                            MySQL.Cmd.CommandText += SqLite.Reader(0) + " " + SqLite.Reader(1) + " ( " + SqLite.Reader(2).ToString + " ) NOT NULL"
                        End If
                        ' Any non-blank KEY value, not only PRI, makes the column part of the
                        ' primary key.
                        If SqLite.Reader(4).ToString.Trim.Length > 0 Then Primary_Keys.Add(SqLite.Reader(0).ToString)
                        If SqLite.Reader(1).ToString.StartsWith("DATETIME") Or SqLite.Reader(1) = "DATE" Then
                            ' Date types get a DEFAULT clause only when the DDL gives one; a blank
                            ' default adds nothing.
                            If SqLite.Reader(3).ToString.Trim.Length > 0 Then
                                ' Defaults containing CURRENT, such as CURRENT_TIMESTAMP, and NULL
                                ' are left unquoted so MySQL reads them as expressions. Other date
                                ' defaults are quoted.
                                If SqLite.Reader(3).ToString.ToUpper.Contains("CURRENT") Or SqLite.Reader(3).ToString.Trim.ToUpper = "NULL" Then
                                    MySQL.Cmd.CommandText &= " DEFAULT " & SqLite.Reader(3).ToString
                                Else
                                    MySQL.Cmd.CommandText &= " DEFAULT '" & SqLite.Reader(3).ToString & "'"
                                End If
                            End If
                        ElseIf SqLite.Reader(1) = "TEXT" Then

                        ElseIf SqLite.Reader(2) = 0 Then
                            ' Width 0 defaults are written unquoted, so numbers or expressions go
                            ' in exactly as stored.
                            If SqLite.Reader(3).ToString.Trim.Length > 0 Then
                                MySQL.Cmd.CommandText &= " DEFAULT " & SqLite.Reader(3).ToString
                            End If
                        Else
                            ' Every other sized column gets a quoted default, so a blank DDL
                            ' default becomes DEFAULT ''.
                            MySQL.Cmd.CommandText &= " DEFAULT '" & SqLite.Reader(3).ToString & "'"
                        End If
                        ' Each column ends with a comma; the last one is followed by the PRIMARY
                        ' KEY clause or stripped below.
                        MySQL.Cmd.CommandText &= ","
                    Loop
                    SqLite.Reader.Close()
                    If Primary_Keys.Count > 0 Then
                        MySQL.Cmd.CommandText &= " PRIMARY KEY ("
                        For XYZ As Integer = 0 To Primary_Keys.Count - 1
                            MySQL.Cmd.CommandText &= Primary_Keys(XYZ) & ","
                        Next
                        ' Substring drops the comma after the last key column name.
                        MySQL.Cmd.CommandText = MySQL.Cmd.CommandText.Substring(0, MySQL.Cmd.CommandText.Length - 1)
                        MySQL.Cmd.CommandText &= ")"
                    End If
                    ' With no key columns, the final column's trailing comma is removed here
                    ' instead.
                    If MySQL.Cmd.CommandText.EndsWith(",") Then MySQL.Cmd.CommandText = MySQL.Cmd.CommandText.Substring(0, MySQL.Cmd.CommandText.Length - 1)
                    MySQL.Cmd.CommandText &= ") CHARACTER SET utf8mb4"

                    Try
                        ' On failure the full statement goes to Send_Error and the message is
                        ' returned as an error; no table is created.
                        MySQL.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MySQL.Cmd.CommandText, ex.Message)
                        Errors.Add("Error Creating MySQL Table: " & TbName & ".  Error= " & ex.Message)
                    End Try
                    MySQL.Conn.Close()
                    MySQL.Dispose()
                End If
            End If
            SqLite.Conn.Close()
        End If
        SqLite.Dispose()
        Errors = Remove_Blank_Error_Entries(Errors)
        Return Errors
    End Function

End Class
