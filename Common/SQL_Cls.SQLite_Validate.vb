Imports System.Data.SQLite
Imports Common_Non_SQL

Partial Public Class SQL_Cls
    ''' <summary>
    ''' Reads the table's column definitions from DDL_DEF in DDL_DataBase and builds one UPDATE per
    ''' column that fills NULLs in TEMPZZ with that column's COL_DEFAULT. It then runs every UPDATE
    ''' against DB in a single transaction. SQLite_Set_Primary_Key calls it after the live table has
    ''' been renamed to TEMPZZ, so the old rows get their defaults before they are copied into the
    ''' rebuilt table. The result is the error list passed through Remove_Blank_Error_Entries; it
    ''' stays empty when nothing failed.
    ''' </summary>
    Public Function Reset_SQLite_Default(ByVal DB As String, ByVal TbName As String) As List(Of String)
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        Dim Mylines As New List(Of String)
        Dim CMDs As New List(Of String)
        ' The definitions always come from DDL_DataBase; DB and TbName only filter the DDL_DEF
        ' rows. The target database is opened later, at 38.
        If OpenConnection_Local_UnEncrypted(SQL_Conn.Conn, DDL_DataBase, Nothing) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT, KEY FROM DDL_DEF "
            SQL_Conn.Cmd.CommandText &= " WHERE TB_name=@TbName AND ENGINE = 'SQLITE' AND DB_NAME =@DB"
            SQL_Conn.Cmd.Parameters.AddWithValue("@TbName", TbName)
            SQL_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SQL_Conn.Reader = SQL_Conn.Cmd.ExecuteReader
                While SQL_Conn.Reader.Read
                    ' Item(2) is COL_WIDTH. A width of 0 puts the default into the SQL unquoted,
                    ' and the column is skipped when its default is blank. For example, QTY with
                    ' width 0 and default 5 gives "UPDATE TEMPZZ SET QTY= 5 WHERE QTY IS NULL".
                    If SQL_Conn.Reader.Item(2) = 0 Then
                        If SQL_Conn.Reader.Item(3).ToString.Trim.Length > 0 Then
                            CMDs.Add("UPDATE TEMPZZ SET " + SQL_Conn.Reader.Item(0) + "= " + SQL_Conn.Reader.Item(3).ToString + " WHERE " + SQL_Conn.Reader.Item(0) + " IS NULL ")
                        End If
                    Else

                        ' A nonzero width wraps the default in single quotes, and a statement is
                        ' built even for a blank default. For example, NAME with width 30 and
                        ' default ABC gives "UPDATE TEMPZZ SET NAME= 'ABC' WHERE NAME IS NULL",
                        ' and a blank default sets NULLs to ''.
                        CMDs.Add("UPDATE TEMPZZ SET " + SQL_Conn.Reader.Item(0) + "= '" + SQL_Conn.Reader.Item(3).ToString + "' WHERE " + SQL_Conn.Reader.Item(0) + " IS NULL ")

                    End If

                End While
                SQL_Conn.Reader.Close()
            Catch ex As Exception
                ' A failed read leaves an entry in Returnable, and that entry blocks the whole
                ' update phase at 37.
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            SQL_Conn.Conn.Close()
        End If
        ' Updates run only when the read succeeded and produced at least one statement. Otherwise
        ' no connection to DB is opened.
        If Returnable.Count = 0 And CMDs.Count > 0 Then
            If OpenConnection2(SQL_Conn.Conn, DB, True, True) = True Then
                Try
                    SQL_Conn.Transaction = SQL_Conn.Conn.BeginTransaction
                    SQL_Conn.Cmd.Transaction = SQL_Conn.Transaction
                    ' The @TbName and @DB parameters belong to the DDL_DEF query. The UPDATE
                    ' statements are plain text, so the parameters are cleared before reuse.
                    SQL_Conn.Cmd.Parameters.Clear()
                    For I As Integer = 0 To CMDs.Count - 1
                        SQL_Conn.Cmd.CommandText = CMDs.Item(I)
                        SQL_Conn.Cmd.ExecuteNonQuery()
                    Next
                    ' Commit is reached only when every UPDATE succeeded. Any exception skips it
                    ' and records a single generic error.
                    SQL_Conn.Transaction.Commit()
                Catch ex As Exception
                    Returnable.Add("Error Updating Null Values")
                End Try

                SQL_Conn.Conn.Close()
            End If
        End If
        SQL_Conn.Dispose()
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Builds "CREATE INDEX IF NOT EXISTS" from the caller's text and runs it on DB. For example,
    ''' IX1, ORDERS and "CUST, DATE" give "Create index if not exists IX1 on ORDERS ( CUST, DATE )".
    ''' Because of IF NOT EXISTS, a name that is already present is left as it is, so
    ''' Validate_Sqlite_Index can call this on every run. Field_List goes into the SQL verbatim.
    ''' </summary>
    Public Function Create_SQLite_Index(ByVal DB As String, ByVal TbName As String, ByVal Inx_Name As String, ByVal Field_List As String) As List(Of String)
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        If OpenConnection2(SQL_Conn.Conn, DB, False, True) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "Create index if not exists " & Inx_Name & " on " & TbName & " ( " & Field_List & " )"
            Try
                SQL_Conn.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' The failing SQL text and the exception message go to Send_Error. The returned
                ' list gets a readable entry naming the table and the index.
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
                Returnable.Add("Error Creating Index on " & TbName & " Table, Index : " & Inx_Name)
            End Try
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Returns the table's DDL_DEF column names, trimmed, uppercased and joined by commas, with the
    ''' trailing comma removed. For example, rows id and name give "ID,NAME". The result is an empty
    ''' string when there are no rows or the read fails. SQLite_Set_Primary_Key uses this one string
    ''' for both the INSERT and the SELECT column lists, so the two sides stay in the same order.
    ''' </summary>
    Public Function SqLite_Get_Column_List(ByVal DB As String, ByVal TbName As String) As String
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As String = ""
        If OpenConnection_Local_UnEncrypted(SQL_Conn.Conn, DDL_DataBase, Nothing) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT COL_NAME FROM DDL_DEF WHERE TB_name=@TbName AND ENGINE = 'SQLITE' AND DB_NAME =@DB"
            SQL_Conn.Cmd.Parameters.AddWithValue("@TbName", TbName)
            SQL_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SQL_Conn.Reader = SQL_Conn.Cmd.ExecuteReader
                While SQL_Conn.Reader.Read
                    Returnable &= SQL_Conn.Reader.Item(0).ToString.Trim.ToUpper & ","
                End While
                SQL_Conn.Reader.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
            End Try
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        ' The loop appends a comma after every name. TrimEnd removes the last one, and it leaves
        ' an empty result empty.
        Return Returnable.TrimEnd(","c)
    End Function
    ''' <summary>
    ''' Counts the DDL_DEF rows for the table, database and engine given. Unlike the other lookups,
    ''' the engine here is a parameter. Retval stays 0 when the connection or query fails, so a
    ''' failure reads as "no definition".
    ''' </summary>
    Public Function DDL_Exist(ByVal DB As String, ByVal TbName As String, ByVal Engine As String) As Boolean
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Retval As Integer = 0
        If OpenConnection_Local_UnEncrypted(SQL_Conn.Conn, DDL_DataBase, Nothing) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM DDL_DEF WHERE TB_name=@TbName AND ENGINE = @Engine AND DB_NAME =@DB"
            SQL_Conn.Cmd.Parameters.AddWithValue("@TbName", TbName)
            SQL_Conn.Cmd.Parameters.AddWithValue("@Engine", Engine)
            SQL_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                ' The COUNT(*) result comes back as an object and is converted to Integer on
                ' assignment.
                Retval = SQL_Conn.Cmd.ExecuteScalar
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
            End Try
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        Return Retval > 0
    End Function
    ''' <summary>
    ''' Rebuilds a table so its structure matches the DDL. First any leftover TEMPZZ is dropped.
    ''' Then the table is renamed to TEMPZZ, recreated through Create_SQLite_Table, given defaults
    ''' for NULLs in TEMPZZ, refilled from TEMPZZ using the DDL column list, and TEMPZZ is dropped.
    ''' Only DB_Name and Tb_Name are read from Key_Info. Each step runs only while Returnable is
    ''' still empty, so the first failure stops the chain.
    ''' </summary>
    Public Function SQLite_Set_Primary_Key(ByVal Key_Info As Non_SQL.Primary_Key_Struc) As List(Of String)
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        ' This runs before the connection to DB is opened and before any rename, so it works on
        ' the table under its own name.
        Apply_Default_to_Null_Columns(Key_Info.DB_Name, Key_Info.Tb_Name)
        If OpenConnection2(SQL_Conn.Conn, Key_Info.DB_Name, False, True) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            ' The rename at 137 fails if TEMPZZ already exists, so a TEMPZZ left by an earlier run
            ' is dropped first.
            If SQLite_Table_Exists(Key_Info.DB_Name, "TEMPZZ") = True Then
                SQL_Conn.Cmd.CommandText = "DROP TABLE TEMPZZ"
                Try
                    SQL_Conn.Transaction = SQL_Conn.Conn.BeginTransaction
                    SQL_Conn.Cmd.Transaction = SQL_Conn.Transaction
                    SQL_Conn.Cmd.ExecuteNonQuery()
                    SQL_Conn.Transaction.Commit()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
                End Try
            End If

            ' Nothing is rebuilt unless the physical table exists and DDL_DEF has SQLITE rows for
            ' it. Otherwise the method returns an empty list.
            If SQLite_Table_Exists(Key_Info.DB_Name, Key_Info.Tb_Name) = True And DDL_Exist(Key_Info.DB_Name, Key_Info.Tb_Name, "SQLITE") = True Then
                SQL_Conn.Transaction = SQL_Conn.Conn.BeginTransaction
                SQL_Conn.Cmd.Transaction = SQL_Conn.Transaction
                SQL_Conn.Cmd.CommandText = "ALTER TABLE " & Key_Info.Tb_Name & " RENAME TO TEMPZZ"
                Try
                    SQL_Conn.Cmd.ExecuteNonQuery()
                    SQL_Conn.Transaction.Commit()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
                    Returnable.Add("Error Renaming Table " & Key_Info.DB_Name & "." & Key_Info.Tb_Name)
                    ' Jumps to Leave, which skips every later step and only closes the connection.
                    GoTo Leave
                End Try
                ' An empty third argument is passed. Any error returned here stops the chain, and
                ' the old data stays in TEMPZZ.
                Returnable.AddRange(Create_SQLite_Table(Key_Info.DB_Name, Key_Info.Tb_Name, ""))
                If Returnable.Count <= 0 Then
                    ' The defaults are applied to TEMPZZ, not to the new table. Copied rows
                    ' therefore carry DDL defaults instead of NULL.
                    Returnable.AddRange(Reset_SQLite_Default(Key_Info.DB_Name, Key_Info.Tb_Name))
                    If Returnable.Count <= 0 Then
                        Dim Field_List As String = SqLite_Get_Column_List(Key_Info.DB_Name, Key_Info.Tb_Name)
                        ' For example, "ID,NAME" gives "INSERT INTO ORDERS(ID,NAME) SELECT ID,NAME
                        ' FROM TEMPZZ". Columns in TEMPZZ that are not in the DDL are not copied.
                        ' A DDL column that TEMPZZ lacks makes the SELECT fail, and that failure
                        ' is reported at 159.
                        SQL_Conn.Cmd.CommandText = "INSERT INTO " & Key_Info.Tb_Name & "(" & Field_List & ") SELECT " & Field_List & " FROM TEMPZZ"
                        Try
                            SQL_Conn.Transaction = SQL_Conn.Conn.BeginTransaction
                            SQL_Conn.Cmd.Transaction = SQL_Conn.Transaction
                            SQL_Conn.Cmd.ExecuteNonQuery()
                            SQL_Conn.Transaction.Commit()
                        Catch ex As Exception
                            Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
                            Returnable.Add("Error Copying Data from TEMPZZ in " & Key_Info.DB_Name & "." & Key_Info.Tb_Name)
                            GoTo Leave
                        End Try
                        ' TEMPZZ is dropped only after the copy has committed, so an earlier
                        ' failure leaves the old rows in place.
                        SQL_Conn.Cmd.CommandText = "DROP TABLE TEMPZZ"
                        Try
                            SQL_Conn.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
                            Returnable.Add("Error Renaming Table " & Key_Info.DB_Name & "." & Key_Info.Tb_Name)
                        End Try
                    End If
                End If
            End If
Leave:
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        Return Remove_Blank_Error_Entries(Returnable)

    End Function
    ''' <summary>
    ''' Runs the four SQLite checks for one database in a fixed order: column renames, table
    ''' creation or field checks, indexes, then primary-key rebuilds. The errors from each step are
    ''' appended in that same order.
    ''' </summary>
    Public Function Validate_SQlite_Database(ByVal DB As String) As List(Of String)
        Dim Returnable As New List(Of String)
        Returnable.AddRange(Sqlite_Rename_Columns(DB))
        Returnable.AddRange(Validate_Sqlite_Tables(DB))
        Returnable.AddRange(Validate_Sqlite_Index(DB))
        Returnable.AddRange(Validate_Sqlite_Primary_Key(DB))
        Return Returnable
    End Function
    ''' <summary>
    ''' Collects the table names that DDL_DEF defines for DB and the names that DISPRESTORE lists
    ''' for DB. Each DDL table that already exists in DB goes to Validate_SQLite_DB_Fields, and each
    ''' missing one is created. For a missing table that DISPRESTORE lists, "DISPRESTORE" is passed
    ''' to Create_SQLite_Table when the database named DISPRESTORE has no table of that name. In
    ''' every other case an empty string is passed.
    ''' </summary>
    Public Function Validate_Sqlite_Tables(ByVal DB As String) As List(Of String)
        Dim Sql_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        Dim TableList As New List(Of String)
        Dim DB_DR As New List(Of String)
        If OpenConnection_Local_UnEncrypted(Sql_Conn.Conn, DDL_DataBase, Nothing) = True Then
            Sql_Conn.Cmd = Sql_Conn.Conn.CreateCommand
            Sql_Conn.Cmd.CommandText = "SELECT DISTINCT TB_NAME FROM DDL_DEF "
            Sql_Conn.Cmd.CommandText &= " WHERE ENGINE = 'SQLITE' AND DB_NAME =@DB"
            Sql_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Sql_Conn.Reader = Sql_Conn.Cmd.ExecuteReader
                While Sql_Conn.Reader.Read
                    ' Item(0) is an object and is converted to String as it is added.
                    TableList.Add(Sql_Conn.Reader.Item(0))
                End While
                Sql_Conn.Reader.Close()
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            ' The same command is reused. The @DB parameter added at 196 is still attached, so it
            ' binds to this query as well.
            Sql_Conn.Cmd.CommandText = "SELECT DISTINCT TB_NAME FROM DISPRESTORE "
            Sql_Conn.Cmd.CommandText &= " WHERE DB_NAME =@DB"
            Try
                Sql_Conn.Reader = Sql_Conn.Cmd.ExecuteReader
                While Sql_Conn.Reader.Read
                    DB_DR.Add(Sql_Conn.Reader.Item(0))
                End While
                Sql_Conn.Reader.Close()
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            Sql_Conn.Conn.Close()
        End If
        Sql_Conn.Dispose()
        ' For each DDL table, is_in_DR is set by a full scan of DB_DR using the = string
        ' comparison.
        For I As Integer = 0 To TableList.Count - 1
            Dim is_in_DR As Boolean = False
            For II As Integer = 0 To DB_DR.Count - 1
                If DB_DR.Item(II) = TableList.Item(I) Then
                    is_in_DR = True
                End If
            Next
            If SQLite_Table_Exists(DB, TableList.Item(I)) Then
                Returnable.AddRange(Validate_SQLite_DB_Fields(DB, TableList.Item(I)))
            Else
                If is_in_DR Then
                    If SQLite_Table_Exists("DISPRESTORE", TableList.Item(I)) = False Then
                        Returnable.AddRange(Create_SQLite_Table(DB, TableList.Item(I), "DISPRESTORE"))
                    Else
                        Returnable.AddRange(Create_SQLite_Table(DB, TableList.Item(I), ""))
                    End If
                Else
                    Returnable.AddRange(Create_SQLite_Table(DB, TableList.Item(I), ""))
                End If
            End If

        Next
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Reads each distinct DB_NAME that DDL_DEF lists for Default_DB_Engine and runs
    ''' Validate_DBMS_Tables on it. The body does not read commandLineArgs.
    ''' </summary>
    Public Function Validate_All_Databases(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As List(Of String)
        Dim Sql_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        Dim DataBaseList As New List(Of String)
        If OpenConnection_Local_UnEncrypted(Sql_Conn.Conn, DDL_DataBase, Nothing) = True Then
            Sql_Conn.Cmd = Sql_Conn.Conn.CreateCommand
            Sql_Conn.Cmd.CommandText = "SELECT DISTINCT DB_NAME FROM DDL_DEF WHERE ENGINE = @Engine"
            Sql_Conn.Cmd.Parameters.AddWithValue("@Engine", Default_DB_Engine)
            Try
                Sql_Conn.Reader = Sql_Conn.Cmd.ExecuteReader
                While Sql_Conn.Reader.Read
                    DataBaseList.Add(Sql_Conn.Reader.Item(0))
                End While
                Sql_Conn.Reader.Close()
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            Sql_Conn.Conn.Close()
        End If
        Sql_Conn.Dispose()
        For I As Integer = 0 To DataBaseList.Count - 1
            ' Names that start with "LTC" are processed only when Run_In_LTC_Mode is True, and all
            ' other names are always processed. For example, LTC_MAIN is skipped when the mode is
            ' False, and SALES is never skipped.
            If (DataBaseList.Item(I).StartsWith("LTC") And Run_In_LTC_Mode) Or (Not DataBaseList.Item(I).StartsWith("LTC")) Then
                Returnable.AddRange(Validate_DBMS_Tables(DataBaseList.Item(I)))
            End If
        Next
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Calls Create_SQLite_Index for every INDEXES row of DB while the DDL reader is still open.
    ''' Each call opens its own connection to DB.
    ''' </summary>
    Public Function Validate_Sqlite_Index(ByVal DB As String) As List(Of String)
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        If OpenConnection_Local_UnEncrypted(SQL_Conn.Conn, DDL_DataBase, Nothing) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT COL_LIST, TB_NAME, INX_NAME FROM INDEXES "
            SQL_Conn.Cmd.CommandText &= " WHERE DB_NAME=@DB AND ENGINE = 'SQLITE'"
            SQL_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SQL_Conn.Reader = SQL_Conn.Cmd.ExecuteReader
                While SQL_Conn.Reader.Read
                    ' The reader's column order differs from the parameter order: Item(1) is
                    ' TB_NAME, Item(2) is INX_NAME and Item(0) is COL_LIST.
                    Returnable.AddRange(Create_SQLite_Index(DB, SQL_Conn.Reader.Item(1), SQL_Conn.Reader.Item(2), SQL_Conn.Reader.Item(0)))
                End While
                SQL_Conn.Reader.Close()
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Builds one key list per table from the DDL_DEF rows where KEY is 'PRI', and another per
    ''' table by parsing the CREATE text that SQLITE_MASTER holds for DB. A DDL table whose key is
    ''' not found in DB, or whose key differs in count or in any position, is passed to
    ''' SQLite_Set_Primary_Key to be rebuilt.
    ''' </summary>
    Public Function Validate_Sqlite_Primary_Key(ByVal DB As String) As List(Of String)
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim SQL_Conn_Local As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        Dim DDL_Struc As New List(Of Non_SQL.Primary_Key_Struc)
        Dim SQLite_Struc As New List(Of Non_SQL.Primary_Key_Struc)
        ' PStruc is reused for every entry. Fields is given a fresh List before each Add, so
        ' entries do not share one field list.
        Dim PStruc As Non_SQL.Primary_Key_Struc
        Dim Current_TbName As String = ""
        Dim Current_Keys As New List(Of String)
        If OpenConnection_Local_UnEncrypted(SQL_Conn.Conn, DDL_DataBase, Nothing) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT COL_NAME, TB_NAME FROM DDL_DEF "
            SQL_Conn.Cmd.CommandText &= " WHERE DB_NAME=@DB AND ENGINE = 'SQLITE'"
            SQL_Conn.Cmd.CommandText &= " AND KEY = 'PRI' ORDER BY TB_NAME, COL_NAME"
            SQL_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SQL_Conn.Reader = SQL_Conn.Cmd.ExecuteReader
                While SQL_Conn.Reader.Read
                    ' The rows are ordered by TB_NAME, so a change of name closes the previous
                    ' table's group. At this point PStruc.Tb_Name still holds the previous table,
                    ' because it is updated only at 320, after the flush.
                    If SQL_Conn.Reader.Item(1).ToString <> Current_TbName Then
                        If Current_Keys.Count > 0 Then
                            PStruc.Fields = New List(Of String)
                            PStruc.Fields.AddRange(Current_Keys)
                            Current_Keys.Clear()
                            DDL_Struc.Add(PStruc)
                        End If
                    End If
                    Current_TbName = SQL_Conn.Reader.Item(1).ToString
                    PStruc.Tb_Name = SQL_Conn.Reader.Item(1).ToString
                    PStruc.DB_Name = DB
                    Current_Keys.Add(SQL_Conn.Reader.Item(0).ToString)
                End While
                SQL_Conn.Reader.Close()
                ' The last table's group has no following name change to trigger a flush, so it is
                ' added here after the loop.
                If Current_Keys.Count > 0 Then
                    PStruc.Fields = New List(Of String)
                    PStruc.Fields.AddRange(Current_Keys)
                    Current_Keys.Clear()
                    DDL_Struc.Add(PStruc)
                End If
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            SQL_Conn.Conn.Close()
        End If
        If OpenConnection2(SQL_Conn_Local.Conn, DB, False, True) = True Then
            SQL_Conn_Local.Cmd = SQL_Conn_Local.Conn.CreateCommand
            SQL_Conn_Local.Cmd.CommandText = "  select SQL, name FROM SQLITE_MASTER WHERE type = 'table' ORDER BY NAME"
            Try
                SQL_Conn_Local.Reader = SQL_Conn_Local.Cmd.ExecuteReader
                While SQL_Conn_Local.Reader.Read
                    ' Only tables whose CREATE text contains "PRIMARY KEY" are recorded. A DDL
                    ' table without one ends with Found = False and is rebuilt.
                    If SQL_Conn_Local.Reader.Item(0).ToString.ToUpper.Contains("PRIMARY KEY") Then
                        PStruc.Tb_Name = SQL_Conn_Local.Reader.Item(1).ToString
                        PStruc.DB_Name = DB
                        Dim My_String As String = SQL_Conn_Local.Reader.Item(0).ToString.ToUpper
                        Dim Start_Pos As Integer = My_String.IndexOf("PRIMARY KEY")
                        If Start_Pos > 0 Then
                            ' 11 is the length of "PRIMARY KEY", so everything after it is kept.
                            ' For example, "CREATE TABLE T (ID INTEGER, NAME TEXT, PRIMARY KEY
                            ' (ID, NAME))" leaves " (ID, NAME))". Stripping the parentheses and
                            ' splitting on commas then gives ID and NAME.
                            My_String = My_String.Substring(Start_Pos + 11, My_String.Length - Start_Pos - 11)
                            My_String = My_String.Replace("(", "").Replace(")", "")
                            PStruc.Fields = New List(Of String)
                            Dim MySplit() As String = Split(My_String, ",")
                            For I As Integer = 0 To MySplit.Length - 1
                                PStruc.Fields.Add(MySplit(I).Trim.ToUpper)
                            Next
                            ' The list is sorted so that the positional comparison at 381 lines up
                            ' with the DDL list, which the query returns ordered by COL_NAME.
                            PStruc.Fields.Sort()
                            SQLite_Struc.Add(PStruc)
                        End If
                    End If
                End While
                SQL_Conn_Local.Reader.Close()
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            SQL_Conn_Local.Conn.Close()
        End If
        SQL_Conn_Local.Dispose()

        SQL_Conn.Dispose()
        Dim Match As Boolean = True
        Dim Found As Boolean = False
        For I As Integer = 0 To DDL_Struc.Count - 1
            Match = True
            Found = False
            For II As Integer = 0 To SQLite_Struc.Count - 1
                If SQLite_Struc.Item(II).Tb_Name.Trim.ToUpper = DDL_Struc.Item(I).Tb_Name.Trim.ToUpper Then
                    Found = True
                    If Not DDL_Struc.Item(I).Fields.Count = SQLite_Struc.Item(II).Fields.Count Then
                        Match = False
                    Else
                        For III As Integer = 0 To DDL_Struc.Item(I).Fields.Count - 1
                            ' The DDL names are trimmed and uppercased here. The SQLite names were
                            ' already normalised at 353.
                            If Not DDL_Struc.Item(I).Fields.Item(III).Trim.ToUpper = SQLite_Struc.Item(II).Fields.Item(III) Then
                                Match = False
                            End If
                        Next
                    End If
                End If
            Next
            If Not Found Or Not Match Then
                Returnable.AddRange(SQLite_Set_Primary_Key(DDL_Struc.Item(I)))
            End If
        Next
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Reads each COLNAME_CHG row for DB and applies it through SQLite_Rename_Column. The errors
    ''' from every row are gathered into one list.
    ''' </summary>
    Public Function Sqlite_Rename_Columns(ByVal DB As String) As List(Of String)
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        Dim Tables As New List(Of String)
        If OpenConnection_Local_UnEncrypted(SQL_Conn.Conn, DDL_DataBase, Nothing) = True Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT TB_NAME, OLD_COL_NAME, NEW_COL_NAME From COLNAME_CHG"
            SQL_Conn.Cmd.CommandText &= " WHERE ENGINE = 'SQLITE' AND DB_NAME =@DB"
            SQL_Conn.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                SQL_Conn.Reader = SQL_Conn.Cmd.ExecuteReader
                While SQL_Conn.Reader.Read
                    Returnable.AddRange(SQLite_Rename_Column(DB, SQL_Conn.Reader.Item(0).ToString, SQL_Conn.Reader.Item(1).ToString, SQL_Conn.Reader.Item(2).ToString))
                End While
                SQL_Conn.Reader.Close()
            Catch ex As Exception
                Returnable.Add("Cannot access DB_DDL Definition Table")
            End Try
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        Return Remove_Blank_Error_Entries(Returnable)
    End Function
    ''' <summary>
    ''' Renames one column with ALTER TABLE only when the table's CREATE text shows the old name and
    ''' not the new one. Because the check depends on the current text, a rename that has already
    ''' been applied is skipped on later runs. And_Rename is always True here.
    ''' </summary>
    Public Function SQLite_Rename_Column(ByVal DB As String, ByVal Table As String, ByVal Old_Field As String, ByVal New_Field As String) As List(Of String)
        Dim And_Rename As Boolean = True
        Dim SQL_Conn As New SQLite_Connectors(1)
        Dim Returnable As New List(Of String)
        Dim Create_Table_String As String = ""
        Dim Pos As Integer = 0
        If OpenConnection2(SQL_Conn.Conn, DB, False, True) = True Then
            If SQLite_Table_Exists(DB, Table) = True Then
                SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
                SQL_Conn.Cmd.CommandText = "select SQL FROM SQLITE_MASTER WHERE TBL_NAME = @Table and type = 'table'"
                SQL_Conn.Cmd.Parameters.AddWithValue("@Table", Table)
                Try
                    ' The existence check at 424 means a CREATE row is expected here. A failed
                    ' read jumps to Leave and only closes the connection.
                    Create_Table_String = SQL_Conn.Cmd.ExecuteScalar
                Catch ex As Exception
                    Returnable.Add("Cannot Access Sqlite_Master for DB=" & DB)
                    GoTo Leave
                End Try
                ' The text is uppercased, each pair of spaces is collapsed once and the space
                ' after each comma is removed, so a name followed by a space can be found. For
                ' example, "create table T (a text, b int)" becomes "CREATE TABLE T (A TEXT,B
                ' INT)".
                Create_Table_String = Create_Table_String.ToUpper.Replace("  ", " ").Replace(", ", ",")
                Dim Old_Pos As Integer = Create_Table_String.IndexOf(Old_Field.ToUpper & " ")
                Pos = Create_Table_String.IndexOf(New_Field.ToUpper & " ")
                ' Old_Pos >= 1 requires the old name to appear somewhere after the first
                ' character. Pos <= 0 treats a new name that is not found (-1) as absent.
                If Old_Pos >= 1 And Pos <= 0 And And_Rename = True Then
                    SQL_Conn.Transaction = SQL_Conn.Conn.BeginTransaction
                    SQL_Conn.Cmd.Transaction = SQL_Conn.Transaction
                    ' The @Table parameter from the SQLITE_MASTER query is removed, because the
                    ' ALTER text carries its names inline.
                    SQL_Conn.Cmd.Parameters.Clear()
                    SQL_Conn.Cmd.CommandText = "ALTER TABLE " & Table & " RENAME COLUMN " & Old_Field & " TO " & New_Field
                    Try
                        SQL_Conn.Cmd.ExecuteNonQuery()
                        SQL_Conn.Transaction.Commit()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_Conn.Cmd.CommandText, ex.Message)
                        Returnable.Add("Error Renaming Column " & Old_Field & " to " & New_Field & " ON Table " & DB & "." & Table)
                    End Try
                End If
            End If
Leave:
            SQL_Conn.Conn.Close()
        End If
        SQL_Conn.Dispose()
        ' This list is returned as built, without the Remove_Blank_Error_Entries call used by the
        ' other methods.
        Return Returnable
    End Function
End Class
