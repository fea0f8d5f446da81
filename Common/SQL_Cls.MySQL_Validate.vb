' Keeps the store's MySQL databases in line with the table, column, rename and index definitions
' held in a local SQLite DDL database, and drops or moves tables as those definitions direct.
' Validate_MySQL_Database runs its passes in a fixed order, and the many Validate_*_DB wrappers
' only feed it fixed names or shared database-name fields. Each pass opens its own short-lived
' connection through SQLite_Connectors or SQL_Connectors, then closes and disposes it. Failures
' come back as lists of error strings rather than exceptions, so callers concatenate the lists. A
' database name gets "_" plus MySQL_Auth.Store_ID when a store ID is set and the name has no
' underscore yet.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls : Implements IDisposable

    ''' <summary>
    ''' Builds CREATE INDEX by string concatenation, so Field_List goes into the parentheses
    ''' unchanged and must already be a comma-separated column list. A failure is sent to Send_Error
    ''' with the statement, and a short message naming the table and index is added to the list.
    ''' </summary>
    Public Function Create_MySQL_Index(DB As String, TbName As String, Inx_Name As String, Field_List As String) As List(Of String)
        Dim SQL As New SQL_Connectors(1)
        Dim Errors As New List(Of String)

        ' Example: DB "DISPCFG" with Store_ID "12" becomes "DISPCFG_12", while "DISPCFG_12" is
        ' left as it is, so the suffix is never doubled. Because the test uses And rather than
        ' AndAlso, both sides are evaluated, and Store_ID must not be Nothing.
        If MySQL_Auth.Store_ID.Trim.Length > 0 And Not DB.Contains("_") Then
            DB = DB & "_" & MySQL_Auth.Store_ID
        End If

        ' If the connection cannot be opened, nothing is added to Errors, so an empty result here
        ' does not prove that the index was created.
        If OpenConnection2(SQL.Conn, DB, False, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "Create index " & Inx_Name & " on " & TbName & " ( " & Field_List & " )"
            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                Errors.Add("Error Creating Index on " & TbName & " Table, Index : " & Inx_Name)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' Renames run before the table pass, so that pass sees columns under their new names. Indexes
    ''' come after the table pass, because Create_MySQL_Index needs its table to exist before it can
    ''' run.
    ''' </summary>
    Public Function Validate_MySQL_Database(DB As String) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(MYSql_Rename_Columns(DB))
        Errors.AddRange(Validate_MYSql_Tables(DB))
        Errors.AddRange(Validate_MySql_Index(DB))
        Errors.AddRange(Validate_MySql_Primary_Key(DB))
        Return Errors
    End Function

    ''' <summary>
    ''' The table list is keyed by the name as passed, without a suffix. Each listed table is either
    ''' checked field by field or created. If DDL_DEF cannot be read, the list stays empty and only
    ''' the access error is reported.
    ''' </summary>
    Public Function Validate_MYSql_Tables(DB As String) As List(Of String)
        Dim Lite As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)
        Dim Tables As New List(Of String)
        Dim SQL As New SQL_Connectors(1)

        If OpenConnection_Local_UnEncrypted(Lite.Conn, DDL_DataBase, Nothing) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT DISTINCT TB_NAME FROM DDL_DEF "
            Lite.Cmd.CommandText &= " WHERE ENGINE = 'MYSQL' AND DB_NAME =@DB"
            Lite.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
                While Lite.Reader.Read
                    Tables.Add(CStr(Lite.Reader(0)))
                End While
                Lite.Reader.Close()
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()

        ' A failed connection yields one error for the whole database, even when no tables were
        ' listed.
        If OpenConnection2(SQL.Conn, DB, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            For I As Integer = 0 To Tables.Count - 1
                If MySQL_Table_Exists(DB, Tables(I)) Then
                    ' The open MySQL connection is handed to the field check for reuse, while
                    ' Create_MySQL_Table gets only the names.
                    Errors.AddRange(Validate_MySQL_DB_Fields(DB, Tables(I), SQL))
                Else
                    Errors.AddRange(Create_MySQL_Table(DB, Tables(I)))
                End If
            Next
            SQL.Conn.Close()
        Else
            Errors.Add("Cannot Open Connection to Database : " & DB)
        End If
        SQL.Dispose()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' Unlike index creation, an unopenable database is reported, and a failed drop carries the
    ''' exception text. The list is returned without blank-entry filtering.
    ''' </summary>
    Public Function MySQL_Drop_Table(DB As String, TbName As String) As List(Of String)
        Dim SQL As New SQL_Connectors(1)
        Dim Errors As New List(Of String)

        If MySQL_Auth.Store_ID.Trim.Length > 0 And Not DB.Contains("_") Then
            DB = DB & "_" & MySQL_Auth.Store_ID
        End If

        If OpenConnection2(SQL.Conn, DB, False, False) Then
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
        Return Errors
    End Function

    ''' <summary>
    ''' The COLNAME_CHG rows are looked up under the bare name, and each rename is then applied to
    ''' the suffixed database.
    ''' </summary>
    Public Function MYSql_Rename_Columns(DB As String) As List(Of String)
        Dim Lite As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)

        If OpenConnection_Local_UnEncrypted(Lite.Conn, DDL_DataBase, Nothing) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT TB_NAME, OLD_COL_NAME, NEW_COL_NAME, DATA_TYPE FROM COLNAME_CHG"
            Lite.Cmd.CommandText &= " WHERE ENGINE = 'MYSQL' AND DB_NAME =@DB"
            ' The parameter takes DB's value before the suffix is added below. Strings are
            ' immutable, so the SQLite query still matches "DISPCFG" while the renames go to
            ' "DISPCFG_12".
            Lite.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
                If MySQL_Auth.Store_ID.Trim.Length > 0 And Not DB.Contains("_") Then
                    DB = DB & "_" & MySQL_Auth.Store_ID
                End If
                ' Reader columns are table, old column, new column and data type. Each rename runs
                ' while the SQLite reader is still open, one row at a time.
                While Lite.Reader.Read
                    Errors.AddRange(MySQL_Rename_Column(DB, Lite.Reader(0).ToString, Lite.Reader(1).ToString, Lite.Reader(2).ToString, Lite.Reader(3).ToString))
                End While
                Lite.Reader.Close()
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' Counts matching rows in INFORMATION_SCHEMA.COLUMNS. The connection is opened with an empty
    ''' database name because the schema is named in TABLE_SCHEMA instead.
    ''' </summary>
    Public Function MySQL_DB_Field_Exist(DB As String, Table As String, Field As String) As Boolean
        Dim Exists As Boolean = False
        Dim SQL As New SQL_Connectors(1)

        ' Here the suffix is added whenever a store ID is set, with no underscore test, so callers
        ' must pass the bare database name.
        If MySQL_Auth.Store_ID.Trim.Length > 0 Then
            DB = DB & "_" & MySQL_Auth.Store_ID
        End If

        If OpenConnection2(SQL.Conn, "", False, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "select COUNT(*) from INFORMATION_SCHEMA.COLUMNS "
            SQL.Cmd.CommandText &= "where TABLE_NAME = @TABLE and COLUMN_NAME = @FIELD and TABLE_SCHEMA = @DB"
            SQL.Cmd.Parameters.AddWithValue("@TABLE", Table)
            SQL.Cmd.Parameters.AddWithValue("@FIELD", Field)
            SQL.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                ' Any positive count means the column exists. A query error, like a failed
                ' connection, yields False, so False means either "not found" or "could not
                ' check".
                If CInt(SQL.Cmd.ExecuteScalar) = 0 Then
                    Exists = False
                Else
                    Exists = True
                End If
            Catch ex As Exception
                Exists = False
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Return Exists
    End Function

    ''' <summary>
    ''' A drug database is validated together with the pill photo database, and the errors from both
    ''' go into one list.
    ''' </summary>
    Public Function Validate_Drug_DB(DB As String) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database(DB))
        Errors.AddRange(Validate_MySQL_Database(Pill_Photo_DataBase))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_History_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database(History_DataBase))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_MySQL_LTCDspsr_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("LTCDSPSR"))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_MySQL_LTCDSPLOG_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("LTCDSPLOG"))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_MySQL_LTCArchive_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("LTCARCHIVE"))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_MySQL_LTCDSPCFG_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("LTCDSPCFG"))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' DISPCUST is always validated, and LTCCUST only when LTC_Mode is set.
    ''' </summary>
    Public Function Validate_Customization_DB(LTC_Mode As Boolean) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("DISPCUST"))
        If LTC_Mode Then
            Errors.AddRange(Validate_MySQL_Database("LTCCUST"))
        End If
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_Image_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("DISPIMG"))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_Config_DB(LTC_Mode As Boolean) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("DISPCFG"))
        Errors.AddRange(Validate_MySQL_Database("DISPSECU"))
        ' The LTC configuration (with the dispenser's, where Basic_Config saves the pharmacy) and
        ' security databases are added only in LTC mode.
        If LTC_Mode Then
            Errors.AddRange(Validate_MySQL_Database("LTCCFG"))
            Errors.AddRange(Validate_MySQL_Database(Dispenser_CFG_DB))
            Errors.AddRange(Validate_MySQL_Database("LTCSECU"))
        End If
        ' Runs after all configuration and security databases have been validated, so their tables
        ' exist by then. Nothing from this call goes into Errors.
        Validate_MySql_CfgMgr_Main_Config()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_Stats_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database(Stats_DataBase))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    Public Function Validate_Retry_DB() As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MySQL_Database("DISPRETRY"))
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' Reads the distinct MySQL database names from DDL_DEF in the local SQLite file and creates
    ''' each one. LTC databases are excluded unless running in LTC mode. If the SQLite file cannot
    ''' be opened, the list is empty and no database is created. IF NOT EXISTS makes reruns
    ''' harmless, and each failure is collected without stopping the rest. The retry database,
    ''' which DDL_DEF gives no table, is created too, so that its validation can connect.
    ''' </summary>
    Function Create_Databases() As List(Of String)

        Dim Create_DB_Base As New SQL_Connectors(1)
        Dim ErrList As New List(Of String)
        Dim DefListfixed As New List(Of String)

        Dim Config_Data As New SQLite_Connectors(1)

        If OpenConnection_Local_UnEncrypted(Config_Data.Conn, DDL_DataBase, Nothing) Then
            '
            ' Process application Data
            '
            Config_Data.Cmd = Config_Data.Conn.CreateCommand

            Config_Data.Cmd.CommandText = "SELECT DISTINCT DB_NAME FROM DDL_DEF WHERE ENGINE = 'MYSQL'"
            ' LIKE 'LTC%' is a prefix match, so LTCCFG is dropped from the list while DISPCFG
            ' stays.
            If Not Run_In_LTC_Mode Then Config_Data.Cmd.CommandText += " AND DB_NAME NOT LIKE 'LTC%'"
            ' The reader is opened outside any Try, so a failing DDL_DEF query throws to the
            ' caller instead of being collected.
            Config_Data.Rdr = Config_Data.Cmd.ExecuteReader

            Do While Config_Data.Rdr.Read()

                DefListfixed.Add(Config_Data.Rdr(0).ToString)

            Loop
            Config_Data.Rdr.Close() : Config_Data.Conn.Close()
            DefListfixed.Add(Retry_DataBase)

        End If

        Config_Data.Dispose()

        With Create_DB_Base

            ' Connects with no database name, since the databases being created may not exist yet.
            If OpenConnection2(.Conn, "", True, False) Then

                .Cmd = .Conn.CreateCommand

                For Y As Integer = 0 To DefListfixed.Count - 1

                    ' Each store's databases carry its suffix, as OpenConnection2 opens them.
                    If MySQL_Auth.Store_ID.Trim.Length > 0 And Not DefListfixed(Y).Contains("_") Then DefListfixed(Y) &= "_" & MySQL_Auth.Store_ID
                    ' Example: "DISPCFG" with store "12" gives CREATE DATABASE IF NOT EXISTS
                    ' DISPCFG_12.
                    .Cmd.CommandText = "CREATE DATABASE IF NOT EXISTS " & DefListfixed(Y)

                    Try
                        .Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ErrList.Add("Error Creating Database DISPCFG " & " " & ex.Message)
                    End Try

                Next

                .Conn.Close()

            End If
            .Dispose()

        End With

        Return ErrList

    End Function

    ''' <summary>
    ''' The local SQLite side of Validate_Config_DB: the local configuration database (the LTC one
    ''' too in LTC mode) and its default config 0 in CFG_MGR.
    ''' </summary>
    Public Function Validate_SQlite_Config_DB(LTC_Mode As Boolean) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_SQlite_Database("DISPCFG"))
        If LTC_Mode Then
            Errors.AddRange(Validate_SQlite_Database("LTCCFG"))
        End If
        ' The default configuration check runs after the database checks. Like its MySQL
        ' counterpart, it adds nothing to Errors.
        Validate_Sqlite_CfgMgr_Main_Config()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' The DBMS_ names forward to the MySQL implementations, so callers can stay engine-neutral.
    ''' </summary>
    Public Function DBMS_Table_Exists(DB As String, TbName As String) As Boolean
        Return MySQL_Table_Exists(DB, TbName)
    End Function

    ''' <summary>
    ''' Each DB_NAME and TB_NAME pair listed in DROPTB is dropped from MySQL and from the local
    ''' SQLite store wherever that table is present.
    ''' </summary>
    Public Function Drop_Tables_No_Longer_Required() As List(Of String)
        Dim Lite As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)
        Dim Tables As New List(Of Tbl_Struc)
        Dim Tbl As Tbl_Struc

        If OpenConnection_Local_UnEncrypted(Lite.Conn, DDL_DataBase, Nothing) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT DB_NAME, TB_NAME FROM DROPTB "
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
            Catch ex As Exception
                Errors.Add("Cannot Access DropTB Definition Table")
            End Try
            ' The reader is used only when ExecuteReader succeeded, because that is the only way
            ' Errors is still empty at this point.
            If Errors.Count = 0 Then
                While Lite.Reader.Read
                    Tbl.DB_Name = CStr(Lite.Reader(0))
                    Tbl.Tb_Name = CStr(Lite.Reader(1))
                    Tables.Add(Tbl)
                End While
                Lite.Reader.Close()
            End If
            Lite.Conn.Close()
        End If

        For I As Integer = 0 To Tables.Count - 1
            ' AndAlso skips the MySQL existence check entirely when the application's major
            ' version is below 10. The SQLite copy is checked either way.
            If My.Application.Info.Version.Major >= 10 AndAlso MySQL_Table_Exists(Tables(I).DB_Name, Tables(I).Tb_Name) Then
                Errors.AddRange(MySQL_Drop_Table(Tables(I).DB_Name, Tables(I).Tb_Name))
            End If
            If SQLite_Table_Exists(Tables(I).DB_Name, Tables(I).Tb_Name) Then
                Errors.AddRange(SQLite_Drop_Table(Tables(I).DB_Name, Tables(I).Tb_Name))
            End If
        Next
        Lite.Dispose()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' Each INDEXES row gives a column list, a table and an index name, and the index is created
    ''' only when it is missing. The existence check takes (DB, index, table), while
    ''' Create_MySQL_Index takes (DB, table, index, columns).
    ''' </summary>
    Public Function Validate_MySql_Index(DB As String) As List(Of String)
        Dim Lite As New SQLite_Connectors(1)
        Dim Errors As New List(Of String)

        If OpenConnection_Local_UnEncrypted(Lite.Conn, DDL_DataBase, Nothing) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT COL_LIST, TB_NAME, INX_NAME FROM INDEXES "
            Lite.Cmd.CommandText &= " WHERE DB_NAME=@DB AND ENGINE = 'MYSQL'"
            Lite.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
                While Lite.Reader.Read
                    If Not MySQL_Index_Exists(DB, CStr(Lite.Reader(2)), CStr(Lite.Reader(1))) Then
                        Errors.AddRange(Create_MySQL_Index(DB, CStr(Lite.Reader(1)), CStr(Lite.Reader(2)), CStr(Lite.Reader(0))))
                    End If
                End While
                Lite.Reader.Close()
            Catch ex As Exception
                Errors.Add("Cannot access DB_DDL Definition Table")
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()
        Return Remove_Blank_Error_Entries(Errors)
    End Function

    ''' <summary>
    ''' Same passes in the same order as Validate_MySQL_Database, reached under the engine-neutral
    ''' name.
    ''' </summary>
    Public Function Validate_DBMS_Database(DB As String) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(MYSql_Rename_Columns(DB))
        Errors.AddRange(Validate_MYSql_Tables(DB))
        Errors.AddRange(Validate_MySql_Index(DB))
        Errors.AddRange(Validate_MySql_Primary_Key(DB))
        Return Errors
    End Function

    Public Function Validate_DBMS_Tables(DB As String) As List(Of String)
        Dim Errors As New List(Of String)
        Errors.AddRange(Validate_MYSql_Tables(DB))
        Return Errors
    End Function

    Public Function DBMS_DB_Field_Exist(DB As String, Table As String, Field As String) As Boolean
        Return MySQL_DB_Field_Exist(DB, Table, Field)
    End Function

    ''' <summary>
    ''' Copies every row of Tb_Name from Old_DB into New_DB and drops the source only when nothing
    ''' failed. It returns True only in that case.
    ''' </summary>
    Public Function Transfer_Table_From_DB(Tb_Name As String, Old_DB As String, New_DB As String) As Boolean
        Dim DDL_Conn As New SQLite_Connectors(1)
        Dim Old_Lite As New SQLite_Connectors(1)
        Dim Old_SQL As New SQL_Connectors(1)
        Dim New_SQL As New SQL_Connectors(1)
        Dim Result As Boolean = True

        ' DDL_List is shared state. It is refilled here with the new table's column definitions,
        ' which Build_Insert_Stmt reads, so two transfers must not run at the same time.
        DDL_List.Clear()
        Dim Def As DDL_Def_Struc

        If OpenConnection_Local_UnEncrypted(DDL_Conn.Conn, DDL_DataBase, Nothing) Then
            DDL_Conn.Cmd = DDL_Conn.Conn.CreateCommand
            DDL_Conn.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF "
            ' The definitions are keyed by New_DB. The engine literal is appended after the
            ' parameters: MYSQL for major version 10 and above, SQLITE otherwise.
            DDL_Conn.Cmd.CommandText &= " WHERE TB_name=@TB AND DB_NAME = @DB  AND ENGINE = "
            DDL_Conn.Cmd.Parameters.AddWithValue("@TB", Tb_Name)
            DDL_Conn.Cmd.Parameters.AddWithValue("@DB", New_DB)
            If My.Application.Info.Version.Major >= 10 Then
                DDL_Conn.Cmd.CommandText &= "'MYSQL'"
            Else
                DDL_Conn.Cmd.CommandText &= "'SQLITE'"
            End If
            DDL_Conn.Reader = DDL_Conn.Cmd.ExecuteReader
            While DDL_Conn.Reader.Read
                Def.Col_Name = DDL_Conn.Reader(0).ToString
                Def.Col_Type = DDL_Conn.Reader(1).ToString
                ' A null or non-numeric COL_WIDTH throws out of the method, because this read has
                ' no Try.
                Def.Col_Length = CInt(DDL_Conn.Reader(2))
                Def.Col_Default = DDL_Conn.Reader(3).ToString
                Def.Table_Name = Tb_Name
                DDL_List.Add(Def)
            End While
            DDL_Conn.Reader.Close()
            DDL_Conn.Conn.Close()
        End If

        Dim Inserts As New List(Of String)
        Dim Error_Count As Integer = 0
        Dim Mode As String = "NO"

        ' SAME is chosen when the table exists in MySQL under both names. CONVERT is chosen when
        ' the old copy is in SQLite and the new one in MySQL. Anything else leaves NO, which
        ' counts as an error and returns False.
        If MySQL_Table_Exists(Old_DB, Tb_Name) And MySQL_Table_Exists(New_DB, Tb_Name) Then
            Mode = "SAME"
        ElseIf SQLite_Table_Exists(Old_DB, Tb_Name) And MySQL_Table_Exists(New_DB, Tb_Name) Then
            Mode = "CONVERT"
        End If

        If Mode <> "NO" Then
            If Mode = "SAME" Then
                ' With And, both connections are attempted even when the first fails. The transfer
                ' goes ahead only if both open.
                If OpenConnection2(Old_SQL.Conn, Old_DB, True, False) And OpenConnection2(New_SQL.Conn, New_DB, True, False) Then
                    Old_SQL.Cmd = Old_SQL.Conn.CreateCommand
                    New_SQL.Cmd = New_SQL.Conn.CreateCommand
                    Old_SQL.Cmd.CommandText = " SELECT COUNT(*) FROM " & Tb_Name
                    ' An empty source table produces no inserts, so nothing is dropped and the
                    ' result stays True.
                    If CInt(Old_SQL.Cmd.ExecuteScalar) > 0 Then
                        ' The select is built from New_DB's definition, so only the columns the
                        ' target expects are read.
                        Old_SQL.Cmd.CommandText = Build_Select(Tb_Name, New_DB, "")
                        Try
                            Old_SQL.Rdr = Old_SQL.Cmd.ExecuteReader
                            While Old_SQL.Rdr.Read
                                Inserts.Add(Build_Insert_Stmt(Tb_Name, Old_SQL.Rdr, DDL_List))
                            End While
                            Old_SQL.Rdr.Close()
                        Catch ex As Exception
                            Error_Count += 1
                            Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Old_SQL.Cmd.CommandText, ex.Message)
                        End Try
                    End If
                    ' All inserts share one transaction. The first failing insert rolls everything
                    ' back and jumps past Commit, leaving the source table in place.
                    If Inserts.Count > 0 Then
                        Try
                            New_SQL.Trx = New_SQL.Conn.BeginTransaction
                            New_SQL.Cmd.Transaction = New_SQL.Trx
                        Catch ex As Exception
                            Error_Count += 1
                            GoTo Same_Done
                        End Try
                        For I As Integer = 0 To Inserts.Count - 1
                            New_SQL.Cmd.CommandText = Inserts(I)
                            Try
                                New_SQL.Cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                Error_Count += 1
                                New_SQL.Trx.Rollback()
                                GoTo Same_Done
                            End Try
                        Next
                        New_SQL.Trx.Commit()
Same_Done:
                        ' Any counted error, including a read error, blocks the drop. Example: if
                        ' reading fails after three rows, those three rows are still committed,
                        ' but the source table is kept and False is returned.
                        If Error_Count = 0 Then
                            Old_SQL.Cmd.CommandText = "DROP TABLE " & Tb_Name
                            Old_SQL.Cmd.ExecuteNonQuery()
                        End If
                    End If
                    Old_SQL.Conn.Close()
                    New_SQL.Conn.Close()
                Else
                    Error_Count += 1
                End If
            ElseIf OpenConnection2(Old_Lite.Conn, Old_DB, True, True) And OpenConnection2(New_SQL.Conn, New_DB, True, False) Then
                Old_Lite.Cmd = Old_Lite.Conn.CreateCommand
                New_SQL.Cmd = New_SQL.Conn.CreateCommand
                Old_Lite.Cmd.CommandText = " SELECT COUNT(*) FROM " & Tb_Name
                If CInt(Old_Lite.Cmd.ExecuteScalar) > 0 Then
                    Old_Lite.Cmd.CommandText = Build_Select(Tb_Name, New_DB, "")
                    Try
                        Old_Lite.Reader = Old_Lite.Cmd.ExecuteReader
                        While Old_Lite.Reader.Read
                            Inserts.Add(Build_Insert_Stmt(Tb_Name, Old_Lite.Reader, DDL_List))
                        End While
                        Old_Lite.Reader.Close()
                    Catch ex As Exception
                        Error_Count += 1
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Old_Lite.Cmd.CommandText, ex.Message)
                    End Try
                End If
                If Inserts.Count > 0 Then
                    Try
                        New_SQL.Trx = New_SQL.Conn.BeginTransaction
                        New_SQL.Cmd.Transaction = New_SQL.Trx
                    Catch ex As Exception
                        Error_Count += 1
                        GoTo Convert_Done
                    End Try
                    For I As Integer = 0 To Inserts.Count - 1
                        New_SQL.Cmd.CommandText = Inserts(I)
                        Try
                            New_SQL.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Error_Count += 1
                            New_SQL.Trx.Rollback()
                            GoTo Convert_Done
                        End Try
                    Next
                    New_SQL.Trx.Commit()
Convert_Done:
                    If Error_Count = 0 Then
                        Old_Lite.Cmd.CommandText = "DROP TABLE " & Tb_Name
                        Old_Lite.Cmd.ExecuteNonQuery()
                    End If
                End If
                Old_Lite.Conn.Close()
                New_SQL.Conn.Close()
            Else
                Error_Count += 1
            End If
        Else
            Error_Count += 1
        End If

        DDL_Conn.Dispose()
        New_SQL.Dispose()
        Old_SQL.Dispose()
        Old_Lite.Dispose()
        ' Each failure path increments Error_Count, so True means every step succeeded.
        Result = (Error_Count = 0)
        Return Result
    End Function

    ''' <summary>
    ''' The backup file path is built as Restore_Dir\DB-Tbl.EngineBKP. Example: "D:\Bk", "DISPCFG",
    ''' "PATIENT", "MYSQL" gives D:\Bk\DISPCFG-PATIENT.MYSQLBKP. The data is imported into
    ''' DISPRESTORE, and the imported row count is returned, or 0 when the import throws.
    ''' </summary>
    Public Function SQL_Restore_Patient(Version As String, DB As String, Tbl As String, Engine As String, Restore_Dir As String) As Integer
        Dim Rows As Integer = 0
        Dim Backup As New SQLBackup.Main
        ' Import errors are written to RestoreErr.Txt in DataDir.
        Backup.ImportInfo.ErrorLogFile = DataDir & "\RestoreErr.Txt"
        Backup.ImportInfo.EnableEncryption = True
        Backup.ImportInfo.EncryptionPassword = "BACKUP_ENCRYPTION_PASSWORD"
        Dim Auth As SQLBackup.SQL_Connectors.DBMS_Auth_Struc

        If Engine = "SQLITE" Then
            Try
                Rows = Backup.Import_SqliteFile(Version, Restore_Dir & "\" & DB & "-" & Tbl & "." & Engine & "BKP", "DISPRESTORE")
            Catch ex As Exception
                Rows = 0
            End Try
        Else
            Try
                ' The shared MySQL credentials are copied into the backup library's own credential
                ' structure.
                Auth.Password = MySQL_Auth.Password
                Auth.Port = MySQL_Auth.Port
                Auth.Server = MySQL_Auth.Server
                Auth.User = MySQL_Auth.User
                Auth.WS_ID = MySQL_Auth.WS_ID
                Rows = Backup.Import_MySqlFile(Version, Restore_Dir & "\" & DB & "-" & Tbl & "." & Engine & "BKP", "DISPRESTORE", Auth)
            Catch ex As Exception
                Rows = 0
            End Try
        End If
        Return Rows
    End Function

    ''' <summary>
    ''' A null folder counts as blank, and a non-blank folder is returned untrimmed. A blank folder
    ''' defaults to a fixed ProgramData path when the server is local, otherwise to a share on the
    ''' server. Example: server "DBHOST" gives \\DBHOST\Communication_Folder.
    ''' </summary>
    Public Function Apply_Comm_Folder_Rules(Comm_Folder As String) As String
        If Comm_Folder Is Nothing Then
            Comm_Folder = ""
        End If
        If MySQL_Auth.Server Is Nothing Then
            ' This writes to the shared MySQL_Auth, so a missing server name stays LOCALHOST for
            ' all later connections as well.
            MySQL_Auth.Server = "LOCALHOST"
        End If
        If Comm_Folder.Trim.Length = 0 Then
            If MySQL_Auth.Server.ToUpper.Trim.Contains("LOCALHOST") Then
                Comm_Folder = "C:\ProgramData\Zentaza\Communication_Folder"
            Else
                Comm_Folder = "\\" & MySQL_Auth.Server & "\Communication_Folder"
            End If
        End If
        Return Comm_Folder
    End Function

    Partial Public Structure SQLite_Connectors
        Public Conn As SQLiteConnection
        Public Cmd As SQLiteCommand
        Public Reader As SQLiteDataReader
        Public Transaction As SQLiteTransaction

        ''' <summary>
        ''' Creates only Conn and Cmd, leaving Reader and Transaction as Nothing until a caller sets
        ''' them. The methods above replace Cmd with Conn.CreateCommand after opening.
        ''' </summary>
        Sub New(S As Integer)
            '-------------------------------------------------------------------------
            ' function   instantiate Structure
            '-------------------------------------------------------------------------
            Conn = New SQLiteConnection
            Cmd = New SQLiteCommand
        End Sub
    End Structure

End Class
