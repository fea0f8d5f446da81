' Turns one reader row into a MySQL INSERT statement guided by column definitions, and checks or
' adjusts MySQL schema objects through INFORMATION_SCHEMA. Build_Insert_Stmt works only on its
' arguments: the DDL_List entries for the table fix both the column list and the order in which
' reader fields are consumed. The existence checks and Validate_MySQL_DB_Field share one pattern:
' append "_" and MySQL_Auth.Store_ID to a database name that has no underscore, open a connection
' through OpenConnection2 into an SQL_Connectors holder, run parameterised schema queries, then
' close and dispose. Query failures go to Send_Error and become a False result or a message rather
' than an exception.
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite

Partial Public Class SQL_Cls
    Implements System.IDisposable

    ''' <summary>
    ''' Builds the statement in two passes over DDL_List: the first collects the column names of
    ''' entries whose Table_Name equals Tb_Name, and the second writes one value for each such
    ''' entry. Fld_Idx counts matching entries only, so the k-th matching entry reads reader field
    ''' k, and the reader's columns must come in that order. Example: entries for tables A, B, A
    ''' give A's columns from DDL positions 0 and 2, filled from fields 0 and 1. With no matching
    ''' entries the result is INSERT INTO Tb_Name () VALUES ().
    ''' </summary>
    Public Function Build_Insert_Stmt(ByVal Tb_Name As String, ByVal Rdr As MySqlDataReader, ByVal DDL_List As List(Of SQL_Cls.DDL_Def_Struc)) As String
        Dim ErrMsgs As New List(Of String) 'used to track status and any errors for nonfatal errors
        Dim Fld_Idx As Integer
        Dim TSql As String
        TSql = "INSERT INTO " & Tb_Name & " ("
        For I As Integer = 0 To DDL_List.Count - 1
            If DDL_List(I).Table_Name = Tb_Name Then
                TSql = TSql & DDL_List(I).Col_Name & ","
            End If
        Next
        ' Each name was followed by one comma, so trimming removes only the last separator before
        ' the closing parenthesis.
        TSql = TSql.TrimEnd(",")
        TSql = TSql & ") VALUES ("
        Fld_Idx = 0
        For I As Integer = 0 To DDL_List.Count - 1
            If DDL_List(I).Table_Name = Tb_Name Then
                ' A reader with fewer fields than matching entries leaves the remaining columns as
                ' DEFAULT; e.g. three entries and FieldCount 2 send the third entry to the Else
                ' branch below.
                If Rdr.FieldCount >= Fld_Idx + 1 Then
                    ' The checks run in this order, and any type containing CHAR (VARCHAR
                    ' included) is handled here before the INT, DATETIME, REAL and TEXT checks. A
                    ' type matching none of them is written from the reader value as it stands.
                    If DDL_List(I).Col_Type.Trim.ToUpper.Contains("CHAR") Then
                        If Rdr.Item(Fld_Idx) Is DBNull.Value = True Then
                            ErrMsgs.Add("Null Value in Sqlite Table.  Value Set to Default in MYSQL for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Default = " & DDL_List(I).Col_Default.ToString)
                            TSql = TSql & "'" & DDL_List(I).Col_Default & "',"
                        ElseIf Rdr.Item(Fld_Idx).ToString.Length > DDL_List(I).Col_Length Then
                            ErrMsgs.Add("Field too long and will be truncated for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Max_Length = " & DDL_List(I).Col_Length.ToString)
                            ' The value is cut to Col_Length before quotes are doubled: with
                            ' Col_Length 5, abcdefg becomes abcde, and doubling afterwards
                            ' lengthens only the literal, not the stored text.
                            TSql = TSql & "'" & Rdr.Item(Fld_Idx).ToString.Substring(0, DDL_List(I).Col_Length).Replace("'", "''") & "',"
                        Else
                            TSql = TSql & "'" & Rdr.Item(Fld_Idx).ToString.Replace("'", "''") & "',"
                        End If
                    ElseIf DDL_List(I).Col_Type.Trim.ToUpper.Contains("INT") Then
                        Dim Int_Val As Long = 0
                        If Rdr.Item(Fld_Idx) Is DBNull.Value = True Then
                            ErrMsgs.Add("Null Value in Sqlite Table.  Value Set to Default in MYSQL for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Default = " & DDL_List(I).Col_Default.ToString)
                            ' Col_Default is converted to Long here, outside the Try, so only a
                            ' numeric default text gets through this path.
                            Int_Val = DDL_List(I).Col_Default
                        Else
                            Try
                                ' Relies on implicit conversion from the reader value. A value
                                ' that does not fit in a Long lands in the Catch and becomes
                                ' 0.
                                Int_Val = Rdr.Item(Fld_Idx)
                            Catch ex As Exception
                                ErrMsgs.Add("Value cannot be converted to Integer for " & Tb_Name & "." & DDL_List(I).Col_Name & ", Value = " & Rdr.Item(Fld_Idx).ToString)
                                Int_Val = 0
                            End Try
                        End If
                        ' Integers are written without quotes.
                        TSql = TSql & Int_Val.ToString & ","
                    ElseIf DDL_List(I).Col_Type.Trim.ToUpper.Contains("DATETIME") Then
                        Dim Dte_Value As String = ""
                        ' A DBNull whose default contains CURRENT skips this branch;
                        ' DBNull.ToString is empty, so the Else path takes the empty-text route
                        ' and passes Now to REturn_Date.
                        If Rdr.Item(Fld_Idx) Is DBNull.Value = True And DDL_List(I).Col_Default.ToUpper.Contains("CURRENT") = False Then
                            ErrMsgs.Add("Null Value in Sqlite Table.  Value Set to Default in MYSQL for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Default = " & DDL_List(I).Col_Default.ToString)
                            Dte_Value = DDL_List(I).Col_Default
                        Else
                            Try
                                ' Fallback date handed to REturn_Date: 2099-12-30 normally, and
                                ' 2013-01-02 for column names containing the uppercase text START,
                                ' since String.Contains is case-sensitive.
                                Dim Min_Date As Date = #12/31/2099#.AddDays(-1)
                                If DDL_List(I).Col_Name.Contains("START") Then
                                    Min_Date = #1/1/2013#.AddDays(1)
                                End If
                                ' Empty text is filled from Col_Default: a date-like default is
                                ' parsed with CDate, a default containing CURRENT passes Now as
                                ' the fallback, and any other default also goes through CDate,
                                ' which throws for non-dates and ends in the Catch below.
                                If Rdr.Item(Fld_Idx).ToString.Length = 0 Then
                                    If IsDate(DDL_List(I).Col_Default) = True Then
                                        Dte_Value = Format(Cmn_NonSQL.REturn_Date(Rdr.Item(Fld_Idx).ToString, CDate(DDL_List(I).Col_Default)), "yyyy-MM-dd HH:mm:ss")
                                    Else
                                        If DDL_List(I).Col_Default.ToUpper.Contains("CURRENT") = True Then
                                            Dte_Value = Format(Cmn_NonSQL.REturn_Date(Rdr.Item(Fld_Idx).ToString, Now), "yyyy-MM-dd HH:mm:ss")
                                        Else
                                            Dte_Value = Format(Cmn_NonSQL.REturn_Date(Rdr.Item(Fld_Idx).ToString, CDate(DDL_List(I).Col_Default)), "yyyy-MM-dd HH:mm:ss")
                                        End If
                                    End If
                                Else
                                    ' Col_Length selects the precision: 0 writes whole seconds and
                                    ' any other length appends that many fractional digits, e.g.
                                    ' 2 gives ff.
                                    If DDL_List(I).Col_Length = 0 Then
                                        Dte_Value = Format(Cmn_NonSQL.REturn_Date(Rdr.Item(Fld_Idx).ToString, Min_Date), "yyyy-MM-dd HH:mm:ss")
                                    Else
                                        Dte_Value = Format(Cmn_NonSQL.REturn_Date(Rdr.Item(Fld_Idx).ToString, Min_Date), "yyyy-MM-dd HH:mm:ss." & New String("f"c, DDL_List(I).Col_Length))
                                    End If
                                End If
                                ' The written value is parsed back with 2099-12-31 as fallback; a
                                ' result equal to Min_Date logs a conversion message, except when
                                ' the source text is NOT SET in any letter case.
                                If Cmn_NonSQL.REturn_Date(Dte_Value, #12/31/2099#) = Min_Date And Rdr.Item(Fld_Idx).ToString.ToUpper <> "NOT SET" Then
                                    ErrMsgs.Add("Value cannot be converted to DATETIME for " & Tb_Name & "." & DDL_List(I).Col_Name & ", Value = " & Rdr.Item(Fld_Idx).ToString)
                                End If
                            Catch ex As Exception
                                ' Any exception in the date steps writes 2099-12-31 00:00:00, so
                                ' the column still gets a value.
                                ErrMsgs.Add("Value cannot be converted to DATETIME for " & Tb_Name & "." & DDL_List(I).Col_Name & ", Value = " & Rdr.Item(Fld_Idx).ToString)
                                Dte_Value = Format(#12/31/2099#, "yyyy-MM-dd HH:mm:ss")
                            End Try
                        End If
                        TSql = TSql & "'" & Dte_Value & "',"
                    ElseIf DDL_List(I).Col_Type.Trim.ToUpper.Contains("REAL") Or DDL_List(I).Col_Type.Trim.ToUpper.Contains("FLOAT") Then
                        Dim Real_Val As Double = 0
                        Try
                            Real_Val = Rdr.Item(Fld_Idx)

                        Catch ex As Exception
                            ErrMsgs.Add("Value cannot be converted to Real/Float for " & Tb_Name & "." & DDL_List(I).Col_Name & ", Value = " & Rdr.Item(Fld_Idx).ToString)
                            Real_Val = 0
                        End Try
                        ' Double.ToString follows the current culture, so a comma decimal
                        ' separator is swapped for a period, e.g. 3,5 becomes 3.5. A DBNull fails
                        ' the conversion and is written as 0.
                        TSql = TSql & Real_Val.ToString.Replace(",", ".") & ","
                    ElseIf DDL_List(I).Col_Type.Trim.ToUpper.Contains("TEXT") Then
                        ' Types such as TEXT and MEDIUMTEXT arrive here; a DBNull is replaced by
                        ' Col_Default in quotes.
                        If Rdr.Item(Fld_Idx) Is DBNull.Value = True Then
                            ErrMsgs.Add("Null Value in MySql Table.  Value Set to Default in MYSQL for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Default = " & DDL_List(I).Col_Default.ToString)
                            TSql = TSql & "'" & DDL_List(I).Col_Default & "',"
                        ElseIf Rdr.Item(Fld_Idx).ToString.Length > 65535 And DDL_List(I).Col_Type = "TEXT" Then
                            ErrMsgs.Add("Field too long and will be truncated for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Max_Length = 64 Kb")
                            ' The length test compares characters against the TEXT ceiling of
                            ' 65535, and only when Col_Type is exactly TEXT, letter case and
                            ' spaces included; a 70000-character value keeps its first 65534
                            ' characters.
                            TSql = TSql & "'" & Rdr.Item(Fld_Idx).ToString.Substring(0, 65534).Replace("'", "''") & "',"
                        ElseIf Rdr.Item(Fld_Idx).ToString.Length > 16777215 And DDL_List(I).Col_Type = "MEDIUMTEXT" Then
                            ErrMsgs.Add("Field too long and will be truncated for " & Tb_Name & "." & DDL_List(I).Col_Name & ", length = " & Rdr.Item(Fld_Idx).ToString.Length.ToString & ", Max_Length = 16 MB")
                            ' The same rule applies for MEDIUMTEXT against 16777215; other TEXT
                            ' variants fall through to the untruncated copy below.
                            TSql = TSql & "'" & Rdr.Item(Fld_Idx).ToString.Substring(0, 16777214).Replace("'", "''") & "',"
                        Else
                            TSql = TSql & "'" & Rdr.Item(Fld_Idx).ToString.Replace("'", "''") & "',"
                        End If

                    Else
                        ' For types matching no check, DBNull becomes the SQL keyword DEFAULT, so
                        ' the column's own default applies.
                        If Rdr.Item(Fld_Idx) Is DBNull.Value = True Then
                            TSql = TSql & "DEFAULT,"
                        ElseIf TypeOf Rdr.Item(Fld_Idx) Is Date Then
                            TSql = TSql & "'" & Format(Rdr.Item(Fld_Idx), "yyyy-MM-dd HH:mm:ss") & "',"
                        ElseIf TypeOf Rdr.Item(Fld_Idx) Is Byte() Then
                            ' Byte arrays become a hex literal: bytes 0A and FF give BitConverter
                            ' output 0A-FF, which loses its dashes to form X'0AFF'.
                            TSql = TSql & "X'" & BitConverter.ToString(CType(Rdr.Item(Fld_Idx), Byte())).Replace("-", "") & "',"
                        Else
                            ' Invariant culture keeps number formatting independent of the machine
                            ' settings before quotes are doubled.
                            TSql = TSql & "'" & Convert.ToString(Rdr.Item(Fld_Idx), System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''") & "',"
                        End If
                    End If
                Else
                    ' Logged and written as DEFAULT so that the value list stays as long as the
                    ' column list.
                    ErrMsgs.Add("Missing Field in Reader : " & Tb_Name & "." & DDL_List(I).Col_Name)
                    TSql = TSql & "DEFAULT,"
                End If 'Count>=fld+1

                ' Advances for every matching entry, whether written or defaulted, to keep the
                ' entry-to-field pairing.
                Fld_Idx = Fld_Idx + 1
            End If 'Table = TB
        Next
        TSql = TSql.TrimEnd(",")
        TSql = TSql & ")"
        Return TSql
    End Function
 
    ''' <summary>
    ''' Counts rows in INFORMATION_SCHEMA.STATISTICS, which holds one row per indexed column, so a
    ''' multi-column index gives a count above 1 and any count of at least 1 means the index exists
    ''' on that table in that schema. If the connection cannot be opened, the count stays 0 and the
    ''' result is False.
    ''' </summary>
    Public Function MySQL_Index_Exists(ByVal DB As String, ByVal Inx_Name As String, ByVal TB_Name As String) As Boolean
        Dim Conns As New SQL_Connectors(1)
        Dim Inx_count As Integer = 0
        ' As in the table and field checks, a name without "_" gets the store suffix. Query
        ' errors are reported and treated as not found.
        If MySQL_Auth.Store_ID.Trim.Length > 0 And DB.Contains("_") = False Then DB = DB & "_" & MySQL_Auth.Store_ID
        If OpenConnection2(Conns.Conn, DB, False, False) = True Then
            Conns.Cmd = Conns.Conn.CreateCommand
            Conns.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.STATISTICS WHERE index_name=@Inx_Name"
            Conns.Cmd.CommandText += " AND INDEX_SCHEMA =@DB"
            Conns.Cmd.CommandText &= " AND TABLE_NAME =@TB_Name"
            Conns.Cmd.Parameters.AddWithValue("@Inx_Name", Inx_Name)
            Conns.Cmd.Parameters.AddWithValue("@DB", DB)
            Conns.Cmd.Parameters.AddWithValue("@TB_Name", TB_Name)
            Try
                ' COUNT(*) comes back as a numeric object and is converted to Integer on
                ' assignment.
                Inx_count = Conns.Cmd.ExecuteScalar
            Catch ex As Exception
                Inx_count = 0
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
            End Try
            Conns.Conn.Close()
        End If
        ' Dispose runs whether or not the connection opened; Close only happens after a successful
        ' open.
        Conns.Dispose()
        If Inx_count >= 1 Then
            MySQL_Index_Exists = True
        Else
            MySQL_Index_Exists = False
        End If
    End Function

    ''' <summary>
    ''' Follows the same pattern as MySQL_Index_Exists, against INFORMATION_SCHEMA.TABLES. Example:
    ''' DB sales with Store_ID 12 is checked as sales_12, while sales_12 is used as given.
    ''' </summary>
    Public Function MySQL_Table_Exists(ByVal DB As String, ByVal TbName As String) As Boolean
        Dim Conns As New SQL_Connectors(1)
        Dim Tb_count As Integer = 0
        ' A Store_ID of Nothing leaves DB unchanged instead of being trimmed.
        If MySQL_Auth.Store_ID IsNot Nothing Then
            If MySQL_Auth.Store_ID.Trim.Length > 0 And DB.Contains("_") = False Then
                DB = DB & "_" & MySQL_Auth.Store_ID
            End If
        End If
        If OpenConnection2(Conns.Conn, DB, False, False) = True Then
            Conns.Cmd = Conns.Conn.CreateCommand
            Conns.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE table_name=@TbName"
            Conns.Cmd.CommandText += " AND TABLE_SCHEMA =@DB"
            Conns.Cmd.Parameters.AddWithValue("@TbName", TbName)
            Conns.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Tb_count = Conns.Cmd.ExecuteScalar
            Catch ex As Exception
                Tb_count = 0
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
            End Try
            Conns.Conn.Close()
        End If
        Conns.Dispose()
        If Tb_count >= 1 Then
            MySQL_Table_Exists = True
        Else
            MySQL_Table_Exists = False
        End If
    End Function

    ''' <summary>
    ''' Brings one MySQL column in line with the requested Type and default. A missing column is
    ''' added; an existing one goes through independent MODIFY steps for length, INT to FLOAT,
    ''' VARCHAR to DATETIME, DATETIME precision and TEXT to MEDIUMTEXT, and finally the default.
    ''' Default_Val_Str wins over Default_Val_Int wherever both are given. Each failing step is
    ''' logged and overwrites Return_Msg, so an empty string means no error and otherwise the last
    ''' failure is returned. Since MODIFY COLUMN restates the whole definition, attributes not
    ''' repeated in Type or the appended clauses are not kept.
    ''' </summary>
    Public Function Validate_MySQL_DB_Field(ByVal DB As String, ByVal Table As String, ByVal Field As String, ByVal Type As String, Optional ByVal Default_Val_Str As String = Nothing, Optional ByVal Default_Val_Int As String = Nothing) As String
        Dim Return_Msg As String = ""
        Dim OK As Boolean = True
        Dim Max_Len As Integer = -1
        Dim Default_val As String = ""
        Dim Conns As New SQL_Connectors(1)
        Dim Curr_Fld_Type As String = ""
        Dim Curr_Fld_Len As String = ""
        Dim Not_Null As String = ""
        ' The AndAlso keeps a Store_ID of Nothing from being trimmed, and DB is then left as
        ' given.
        If MySQL_Auth.Store_ID IsNot Nothing AndAlso MySQL_Auth.Store_ID.Trim.Length > 0 And DB.Contains("_") = False Then
            DB = DB & "_" & MySQL_Auth.Store_ID
        End If
        If OpenConnection2(Conns.Conn, DB, False, False) = True Then
            Conns.Cmd = Conns.Conn.CreateCommand
            ' At most one row matches the schema, table and column. The ordinals used below are 0
            ' character length, 1 nullability, 2 default text, 3 bare data type, and 4 full column
            ' type such as VARCHAR(50) or DATETIME(3).
            Conns.Cmd.CommandText = "select CHARACTER_MAXIMUM_LENGTH, IS_NULLABLE, COLUMN_DEFAULT, DATA_TYPE, COLUMN_TYPE, DATETIME_PRECISION from INFORMATION_SCHEMA.COLUMNS "
            Conns.Cmd.CommandText &= "where TABLE_NAME = @Table and COLUMN_NAME = @Field and TABLE_SCHEMA = @DB"
            Conns.Cmd.Parameters.AddWithValue("@Table", Table)
            Conns.Cmd.Parameters.AddWithValue("@Field", Field)
            Conns.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader
            Catch ex As Exception
                Return_Msg = "Cannot Access INFORMATION SCHEMA for DB=" & DB
                OK = False
            End Try
            ' Later statements are built by concatenation on the same command, so the parameters
            ' are cleared to keep them from being sent along.
            Conns.Cmd.Parameters.Clear()
            If OK = False Then
                ' The schema could not be read, so there is nothing to check or change.
            ElseIf Conns.Rdr.Read() = False Then
                ' No row means the column does not exist. The reader is closed first because the
                ' connection cannot run another command while a reader is open.
                Conns.Rdr.Close()
                ' Example: Type VARCHAR(20) with Default_Val_Str x gives ADD COLUMN F VARCHAR(20)
                ' NOT NULL DEFAULT 'x', while a DATETIME with a CURRENT default stays unquoted, as
                ' in DEFAULT CURRENT_TIMESTAMP. With neither default, the column is added with no
                ' NOT NULL or DEFAULT clause.
                Conns.Cmd.CommandText = "ALTER TABLE " & Table & " ADD COLUMN " & Field & " " & Type
                If Default_Val_Str IsNot Nothing Then
                    If Type.ToUpper.Contains("DATETIME") And Default_Val_Str.ToUpper.Contains("CURRENT") Then
                        Conns.Cmd.CommandText &= " NOT NULL DEFAULT " & Default_Val_Str
                    Else
                        Conns.Cmd.CommandText &= " NOT NULL DEFAULT '" & Default_Val_Str & "'"
                    End If
                ElseIf Default_Val_Int IsNot Nothing Then
                    Conns.Cmd.CommandText &= " NOT NULL DEFAULT " & Default_Val_Int.ToString
                End If
                Try
                    Conns.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                    Return_Msg = "Error Creating Field:" & Field & " in table:" & Table & " in DB:MySQL " & DB
                End Try
            Else

                Try
                    ' CHARACTER_MAXIMUM_LENGTH is NULL for non-character columns, and the
                    ' resulting -1 keeps the length step below from running.
                    If TypeOf Conns.Rdr(0) Is DBNull Then
                        Max_Len = -1
                    Else
                        Max_Len = Conns.Rdr(0)
                    End If
                Catch ex As Exception
                    Max_Len = -1
                End Try
                Try
                    ' Not_Null is used only by the default step, to restate the column's current
                    ' NOT NULL state.
                    If Conns.Rdr(1).ToString.ToUpper.Trim <> "YES" Then
                        Not_Null = " NOT NULL"
                    End If
                Catch ex As Exception

                End Try
                Try
                    ' A NULL COLUMN_DEFAULT converts to the empty string here, so the default step
                    ' compares the request with empty text.
                    default_val = Conns.Rdr(2).ToString
                Catch ex As Exception
                    Default_val = Nothing
                End Try
                Curr_Fld_Type = Conns.Rdr(3).ToString.ToUpper
                Curr_Fld_Len = Conns.Rdr(4).ToString.ToUpper
                Conns.Rdr.Close()

                ' Modify the field if type changes are needed or max length changes
                If OK = True And Type.ToUpper.Contains("CHAR") And Max_Len > -1 Then
                    Try
                        Dim Tlen As Integer = 0
                        Dim Pos1 As Integer
                        Dim Pos2 As Integer
                        ' Spaces are removed before the length is read: VARCHAR (50) becomes
                        ' VARCHAR(50), with Pos1 7, Pos2 10 and Tlen 50. A type without
                        ' parentheses skips the step, and non-numeric text between them makes CInt
                        ' throw into the Catch.
                        Dim Temp As String = Type.Replace(" ", "")
                        Pos1 = Temp.IndexOf("(")
                        Pos2 = Temp.IndexOf(")")
                        If Pos1 > 0 And Pos2 > 0 Then
                            Tlen = CInt(Temp.Substring(Pos1 + 1, Pos2 - Pos1 - 1))
                            ' Any difference triggers the change, shorter as well as longer: a
                            ' current length of 100 with VARCHAR(50) modifies the column to 50.
                            If Tlen > 0 And Tlen <> Max_Len Then 'len can actually be longer for varchar
                                Conns.Cmd.CommandText = "ALTER TABLE " & Table & " MODIFY COLUMN " & Field & " " & Type
                                If Default_Val_Str IsNot Nothing Then
                                    Conns.Cmd.CommandText &= " Not NULL DEFAULT """ & Default_Val_Str & """"
                                ElseIf Default_Val_Int IsNot Nothing Then
                                    Conns.Cmd.CommandText &= " Not NULL DEFAULT " & Default_Val_Int.ToString
                                End If
                                Conns.Cmd.ExecuteNonQuery()
                            End If
                        End If
                    Catch ex As Exception
                        ' Failures in the type-change steps are logged and returned in
                        ' Return_Msg, and later steps still run.
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                        Return_Msg = "Error Modifying Field:" & Field & " in table:" & Table & " : " & ex.Message
                    End Try
                End If
                ' Runs only for a target of exactly FLOAT, letter case aside; FLOAT with a size
                ' does not match.
                If OK = True And Curr_Fld_Type.Contains("INT") And Type.ToUpper = "FLOAT" Then
                    Try
                        Conns.Cmd.CommandText = "ALTER TABLE " & Table & " MODIFY COLUMN " & Field & " " & Type
                        If Default_Val_Int IsNot Nothing Then
                            Conns.Cmd.CommandText &= " Not NULL DEFAULT " & Default_Val_Int.ToString
                        End If
                        Conns.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                        Return_Msg = "Error Modifying Field:" & Field & " in table:" & Table & " : " & ex.Message
                    End Try
                End If
                If OK = True And Curr_Fld_Type.Contains("VARCHAR") And Type.ToUpper.Contains("DATETIME") Then
                    ' cannot convert datetime values in tables so just change the default because this will
                    'only occur in a blank record.
                    Try
                        ' The default is appended without quotes, so it reaches MySQL exactly as
                        ' written.
                        Conns.Cmd.CommandText = "ALTER TABLE " & Table & " MODIFY COLUMN " & Field & " " & Type
                        If Default_Val_Str IsNot Nothing Then
                            Conns.Cmd.CommandText &= " Not NULL DEFAULT " & Default_Val_Str.ToString
                        End If
                        Conns.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                        Return_Msg = "Error Modifying Field:" & Field & " in table:" & Table & " : " & ex.Message
                    End Try
                End If
                ' This is only done if a different precision is needed
                If OK = True And Curr_Fld_Len.Contains("DATETIME") And Type.ToUpper.Trim.Replace(" ", "").Contains("DATETIME") And Curr_Fld_Len.Trim.Replace(" ", "") <> Type.Trim.Replace(" ", "") Then
                    Try
                        Conns.Cmd.CommandText = "ALTER TABLE " & Table & " MODIFY COLUMN " & Field & " " & Type
                        If Default_Val_Str IsNot Nothing Then
                            If Default_Val_Str.Trim.Length > 0 Then
                                Conns.Cmd.CommandText &= " Not NULL DEFAULT " & Default_Val_Str.ToString
                            End If
                        End If
                        Conns.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                        Return_Msg = "Error Modifying Field:" & Field & " in table:" & Table & " : " & ex.Message
                    End Try
                End If
                ' Modify the Field to MEDIUMTEXT if it is currently TEXT and target is MEDIUM
                If OK = True And Curr_Fld_Type.Contains("TEXT") And Type.ToUpper.Contains("MEDIUM") And Curr_Fld_Type.ToUpper.Trim <> Type.ToUpper.Trim Then
                    Try
                        ' Only the type is restated; no default or NOT NULL clause is appended.
                        Conns.Cmd.CommandText = "ALTER TABLE " & Table & " MODIFY COLUMN " & Field & " " & Type
                        Conns.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                        Return_Msg = "Error Modifying Field:" & Field & " in table:" & Table & " : " & ex.Message
                    End Try
                End If
                ' Check if Default needs to change
                If OK = True Then
                    ' Set only when the requested non-blank default differs as text from the
                    ' current one. Example: a current default of 0 with Default_Val_Int 1 leads to
                    ' MODIFY COLUMN F INT NOT NULL DEFAULT 1 for a column that was not nullable.
                    Dim Use_Default_Val As String = Nothing
                    Try
                        If Default_Val_Str IsNot Nothing Then
                            If Default_Val_Str.Trim.Length > 0 Then
                                If Default_Val_Str <> default_val Then
                                    Use_Default_Val = Default_Val_Str
                                End If
                            End If
                        ElseIf Default_Val_Int IsNot Nothing Then
                            If Default_Val_Int.Trim.Length > 0 Then
                                If Default_Val_Int <> default_val Then
                                    Use_Default_Val = Default_Val_Int
                                End If
                            End If
                        End If

                        If Use_Default_Val IsNot Nothing Then
                            Conns.Cmd.CommandText = "ALTER TABLE " & Table & " MODIFY COLUMN " & Field & " " & Type
                            ' A requested default of NULL omits NOT NULL so the column can hold
                            ' it; otherwise the current nullability is repeated.
                            If Use_Default_Val <> "NULL" Then Conns.Cmd.CommandText &= Not_Null
                            ' String defaults are wrapped in double quotes, which MySQL reads as a
                            ' string literal unless ANSI_QUOTES is on; NULL and CURRENT values
                            ' stay bare, as do integer defaults. Example: abc gives DEFAULT "abc",
                            ' and CURRENT_TIMESTAMP gives DEFAULT CURRENT_TIMESTAMP.
                            If Default_Val_Str IsNot Nothing And Use_Default_Val <> "NULL" And Not Use_Default_Val.ToUpper.StartsWith("CURRENT") Then
                                Conns.Cmd.CommandText &= " DEFAULT """ & Use_Default_Val & """"
                            ElseIf Default_Val_Str IsNot Nothing And (Use_Default_Val = "NULL" Or Use_Default_Val.ToUpper.StartsWith("CURRENT")) Then
                                Conns.Cmd.CommandText &= " DEFAULT " & Use_Default_Val
                            ElseIf Default_Val_Int IsNot Nothing Then
                                Conns.Cmd.CommandText &= " DEFAULT " & Use_Default_Val
                            End If
                            Conns.Cmd.ExecuteNonQuery()
                        End If
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                        Return_Msg = "Error Modifying Default Value : " & ex.Message
                    End Try
                End If
            End If
            Conns.Conn.Close()
        End If 'connection
        Conns.Dispose()
        ' If the connection could not be opened, nothing was checked and the empty string is
        ' returned.
        Return Return_Msg
    End Function

    
End Class
