' Saves two patient-info settings, logs slow calls to a debug table, removes the password from an
' SQLite database file, looks up a patient's medication intake times, and rewrites a table's date
' column in a standard format. Each public routine creates its own connector, opens it, does its
' work, closes and disposes it, and then passes its start time to Log_Debug. The routines share
' state held on the class: Debug_Mode, DataDir, SQLite_Password and Manual_Interface_DataBase.
' Decrypt_SQLDB can change DataDir for every later call. Reformat_Dates also raises the
' Reformat_Date_Count and Reformat_Progress_Changed events so callers can show progress on large
' tables.
Imports Common.Error_Handler
Imports Common.File_IO
Imports Common.Non_SQL
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

#Region "Standard Setup"


    ''' <summary>
    ''' Replaces the MED STATUS and MED NO rows of MAN_CONFIG inside one transaction. Med_Status
    ''' goes into VALUEINT and Med_No_CB goes into VALUECHAR as text. Errors go to Send_Error and
    ''' are never thrown to the caller.
    ''' </summary>
    Public Sub Save_Patient_Info_Config(ByVal Med_Status As Integer, ByVal Med_No_CB As Boolean)
        Dim startTime As DateTime = Now 'for debug only
        Dim SQLite As New SQLite_Connectors(1)
        Dim Cont_Process As Boolean = True

        ' If the connection does not open, nothing is written, but the debug timing below still
        ' runs.
        If OpenConnection2(SQLite.Conn, Manual_Interface_DataBase, True, True) = True Then
            SQLite.Cmd = SQLite.Conn.CreateCommand
            SQLite.Transaction = SQLite.Conn.BeginTransaction
            ' The command must be tied to the transaction before any ExecuteNonQuery, or the
            ' statements would run outside it and a rollback could not undo them.
            SQLite.Cmd.Transaction = SQLite.Transaction
            SQLite.Cmd.CommandText = "DELETE FROM MAN_CONFIG WHERE ITEM IN ('MED NO','MED STATUS')"
            Try
                SQLite.Cmd.ExecuteNonQuery()
                ' The delete stays in the same transaction as the inserts, so a rollback further
                ' down restores both MED NO and MED STATUS.
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQLite.Cmd.CommandText, ex.Message)
                Cont_Process = False
            End Try

            If Cont_Process = True Then
                Try
                    SQLite.Cmd.CommandText = "INSERT INTO MAN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  " &
                        "VALUES ('MED STATUS',''," & Med_Status.ToString & ",'Y')"
                    SQLite.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQLite.Cmd.CommandText, ex.Message)
                    Cont_Process = False
                End Try
                ' This insert runs even when the MED STATUS insert failed, because the flag is
                ' only checked before the pair. An earlier failure has already cleared
                ' Cont_Process, so the rollback below still discards everything.
                Try
                    SQLite.Cmd.CommandText = "INSERT INTO MAN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  " &
                        "VALUES ('MED NO','" & Med_No_CB.ToString & "',0,'Y')"
                    SQLite.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQLite.Cmd.CommandText, ex.Message)
                    Cont_Process = False
                End Try

            End If
            ' This is also false when the delete failed. The rollback then undoes the delete, and
            ' its error is ignored.
            If Cont_Process = True Then
                Try
                    ' A failed commit or rollback is silently ignored, so the caller cannot tell
                    ' whether the settings were stored.
                    SQLite.Transaction.Commit()
                Catch ex As Exception
                End Try
            Else
                Try
                    SQLite.Transaction.Rollback()
                Catch ex As Exception
                End Try
            End If
            SQLite.Conn.Close()
        Else
            Cont_Process = False
        End If
        SQLite.Dispose()

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name(), startTime)
    End Sub

    ''' <summary>
    ''' Records the elapsed time of a routine in the DEBUG table of the local unencrypted DISPDEBUG
    ''' database. Every routine in this class calls it last, with the start time it took on entry.
    ''' </summary>
    Public Sub Log_Debug(ByVal Proc As String, ByVal Start_Time As DateTime, Optional ByVal Param As String = "")

        If Debug_Mode = False Then
            Exit Sub
        End If

        Dim TS As TimeSpan = (Now - Start_Time)
        ' Fast calls are skipped. A call lasting 10 ms is logged, while one lasting 5 ms returns
        ' here without opening any connection.
        If TS.TotalMilliseconds < 7 Then
            Exit Sub
        End If

        Dim SQLite As New SQLite_Connectors(1)
        If OpenConnection_Local_UnEncrypted(SQLite.Conn, "DISPDEBUG", Nothing) Then
            SQLite.Cmd = SQLite.Conn.CreateCommand
            ' Proc and Param are bound as parameters. The duration and the start timestamp are
            ' inlined. The timestamp uses a colon before a five-digit fraction, not a dot.
            SQLite.Cmd.CommandText = "INSERT INTO DEBUG (PROC, DURATION, TSTAMP, PARAM) " &
                "VALUES (@PROC," & TS.TotalMilliseconds.ToString & _
                ",'" & Format(Start_Time, "yyyy-MM-dd HH:mm:ss:fffff") & "',@PARAM)"
            SQLite.Cmd.Parameters.AddWithValue("@PROC", Proc)
            SQLite.Cmd.Parameters.AddWithValue("@PARAM", Param)
            ' Insert failures are swallowed so that debug logging can never raise an error into
            ' the routine being timed.
            Try
                SQLite.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            SQLite.Conn.Close()
        End If
        SQLite.Dispose()

    End Sub

#Region "Encryption"

    ''' <summary>
    ''' Returns a status code. 0 means the file opened with SQLite_Password and its password was
    ''' removed. 1 means that key was rejected as not a database, but the file opened with no
    ''' password. 2 means it could not be opened either way. 3 means the connector was not closed at
    ''' the start.
    ''' </summary>
    Public Function Decrypt_SQLDB(ByVal DB As String, Optional ByVal DB_Dir As String = "Default") As Integer
        Dim startTime As DateTime = Now 'for debug only
        Dim SQLite As New SQLite_Connectors(1)
        Dim Decrypt_Event As Integer = 0

        If DB_Dir <> "Default" Then
            ' DataDir is shared class state, so a directory passed here stays in effect for every
            ' later call that builds paths from DataDir.
            DataDir = DB_Dir
        End If
        If SQLite.Conn.State = ConnectionState.Closed Then
            ' The path is DataDir, a backslash, DB and ".DB3". For example, DataDir "X" and DB
            ' "Meds" give "X\Meds.DB3".
            SQLite.Conn.ConnectionString = "Data Source=" & DataDir & "\" & DB & ".DB3"
            Try
                ' The key must be set before Open so that it is applied when the file is read.
                SQLite.Conn.SetPassword(SQLite_Password)
                SQLite.Conn.Open()
                ' Without a codec (Mono) any ChangePassword throws; an empty password has nothing
                ' to remove.
                If SQLite_Password.Length > 0 Then SQLite.Conn.ChangePassword("")
                Decrypt_Event = 0
            Catch ex As SQLiteException
                ' NotADb is what a wrong key or an unencrypted file reports. Only that error earns
                ' a retry without a password. Any other SQLiteException goes straight to code 2.
                If ex.ErrorCode = SQLiteErrorCode.NotADb Then
                    Try
                        SQLite.Conn.SetPassword("")
                        SQLite.Conn.Open()
                        Decrypt_Event = 1
                    Catch exx As Exception
                        Decrypt_Event = 2
                    End Try
                Else
                    Decrypt_Event = 2
                End If
            End Try
        Else
            Decrypt_Event = 3
        End If
        Try
            ' Close is guarded because the connection may never have opened after a failed
            ' attempt.
            SQLite.Conn.Close()
        Catch ex As Exception
        End Try
        SQLite.Dispose()

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name(), startTime)
        Return Decrypt_Event

    End Function


#End Region

    ''' <summary>
    ''' Returns "-- Standard --" unless the search finds exactly one matching patient. It then tries
    ''' PATIENT.INTAKE_TIMES. If that IDNO has rows in GROUPS, it picks a single MEDS row by RxNo,
    ''' then by NDC, then by MedName. That row's SPC_PROCESS then selects the group's intake times.
    ''' </summary>
    Public Function Search_Med_Intake_Times(ByVal FN As String, ByVal LN As String, ByVal BD As String,
                                            ByVal interface_Name As String, ByVal NDC As String, ByVal MedName As String, ByVal RxNo As String) As String
        Dim startTime As DateTime = Now 'for debug only
        Dim SQL_Server As New SQL_Connectors(1)
        Dim pid As Integer = -1
        Dim BD_Param As String
        Search_Med_Intake_Times = "-- Standard --"
        ' query patient's info
        If OpenConnection2(SQL_Server.Conn, Manual_Interface_DataBase, True, False) = True Then
            SQL_Server.Cmd = SQL_Server.Conn.CreateCommand
            SQL_Server.Cmd.CommandText = " SELECT IDNO, COUNT(*)"
            SQL_Server.Cmd.CommandText &= " FROM PATIENT WHERE "
            SQL_Server.Cmd.CommandText &= " UPPER(LASTNAME) = @LN"
            ' Both sides are upper-cased, so the name match ignores case.
            SQL_Server.Cmd.Parameters.AddWithValue("@LN", LN.ToUpper)
            SQL_Server.Cmd.CommandText &= " AND UPPER(FIRSTNAME) = @FN"
            SQL_Server.Cmd.Parameters.AddWithValue("@FN", FN.ToUpper)
            If BD.Length > 0 Then
                Try
                    ' The date parts are joined with underscores, and in LIKE an underscore
                    ' matches any single character. A stored BIRTHDATE with either "-" or "/"
                    ' between the parts matches, but one with a trailing time does not, because
                    ' there is no %. If CDate cannot parse BD, the filter is dropped and only the
                    ' names are matched.
                    BD_Param = Format(CDate(BD), "yyyy") & "_" & Format(CDate(BD), "MM") & "_" & Format(CDate(BD), "dd")
                    SQL_Server.Cmd.CommandText &= " AND BIRTHDATE LIKE '" & BD_Param & "'"
                Catch ex As Exception
                End Try
            End If
            SQL_Server.Cmd.CommandText &= " GROUP BY IDNO"
            Try
                SQL_Server.Rdr = SQL_Server.Cmd.ExecuteReader
                If SQL_Server.Rdr.Read = True Then
                    ' The IDNO is used only when it is the only group and exactly one matching
                    ' patient row carries it. Otherwise pid stays -1 and the default result is
                    ' kept.
                    If SQL_Server.Rdr(1).ToString = "1" Then
                        If IsDBNull(SQL_Server.Rdr(0)) = False Then
                            pid = SQL_Server.Rdr(0).ToString
                        End If
                    End If
                    ' A second group means more than one IDNO matched, so the result is treated as
                    ' ambiguous and pid goes back to -1.
                    If SQL_Server.Rdr.Read = True Then pid = -1
                End If
                SQL_Server.Rdr.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                ' On an error the remaining lookups are skipped, but the jump still closes the
                ' connection, disposes the connector and logs the timing.
                GoTo Close_Conn
            End Try
            If pid >= 0 Then ' get intake times for the group
                SQL_Server.Cmd.CommandText = " SELECT INTAKE_TIMES, COUNT(*)"
                SQL_Server.Cmd.CommandText &= " FROM PATIENT WHERE IDNO = " & pid.ToString
                SQL_Server.Cmd.CommandText &= " GROUP BY INTAKE_TIMES"
                Try
                    SQL_Server.Rdr = SQL_Server.Cmd.ExecuteReader
                    If SQL_Server.Rdr.Read = True Then
                        ' IDNO is already known to have exactly one PATIENT row here, so this
                        ' takes that row's INTAKE_TIMES unless it is null.
                        If SQL_Server.Rdr(1).ToString = "1" Then
                            If IsDBNull(SQL_Server.Rdr(0)) = False Then
                                Search_Med_Intake_Times = SQL_Server.Rdr(0).ToString
                            End If
                        End If
                    End If
                    SQL_Server.Rdr.Close()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                    GoTo Close_Conn
                End Try
                Try
                SQL_Server.Cmd.CommandText = " SELECT COUNT(*) FROM GROUPS WHERE IDNO = " & pid.ToString
                ' The per-medication lookup runs only when this patient has at least one GROUPS
                ' row. Otherwise the PATIENT value or the default stands.
                If SQL_Server.Cmd.ExecuteScalar > 0 Then

                    Dim Where_Clause As String = ""
                    Dim row_count As Integer = 0
                    Dim SPC_Process As String = "Standard Processing"
                    ' A blank RxNo leaves Where_Clause empty and row_count 0, so the search starts
                    ' at NDC.
                    If RxNo.Trim.Length > 0 Then
                        If interface_Name.StartsWith("QS") Then
                            ' For QS interfaces, leading zeros are stripped on both sides. For
                            ' example, 000123 matches a stored 123 or 0123 but not 4123.
                            Where_Clause = " WHERE TRIM(LEADING '0' FROM RXNO) = @RXNO" & " AND IDNO = " & pid.ToString
                            ' Parameters are never cleared in this method. They pile up on the
                            ' command, so each lookup binds its own distinct name: @RXNO, @NDC,
                            ' @MEDNAME and @SPC.
                            SQL_Server.Cmd.Parameters.AddWithValue("@RXNO", RxNo.TrimStart(CType("0", Char())))
                        Else
                            Where_Clause = " WHERE RXNO = @RXNO" & " AND IDNO = " & pid.ToString
                            SQL_Server.Cmd.Parameters.AddWithValue("@RXNO", RxNo)
                        End If
                    End If
                    If Where_Clause = "" Then
                        row_count = 0
                    Else
                        SQL_Server.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS " & Where_Clause
                        row_count = SQL_Server.Cmd.ExecuteScalar
                    End If
                    ' Only a single match counts. If RxNo matches 0 rows or 2 rows, the search
                    ' falls through to NDC, and then to the upper-cased medication name.
                    If row_count <> 1 Then
                        Where_Clause = " WHERE UPPER(NDC) = @NDC" & " AND IDNO = " & pid.ToString
                        SQL_Server.Cmd.Parameters.AddWithValue("@NDC", NDC.ToUpper)
                        SQL_Server.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS " & Where_Clause
                        row_count = SQL_Server.Cmd.ExecuteScalar
                    End If
                    If row_count <> 1 Then
                        Where_Clause = " WHERE UPPER(NAME) = @MEDNAME" & " AND IDNO = " & pid.ToString
                        SQL_Server.Cmd.Parameters.AddWithValue("@MEDNAME", MedName.ToUpper)
                        SQL_Server.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS " & Where_Clause
                        row_count = SQL_Server.Cmd.ExecuteScalar
                    End If
                    ' Where_Clause still holds the clause that produced the single match, so
                    ' SPC_PROCESS is read from that same MEDS row. A null value keeps "Standard
                    ' Processing".
                    If row_count = 1 Then
                        SQL_Server.Cmd.CommandText = "SELECT SPC_PROCESS FROM MEDS "
                        SQL_Server.Cmd.CommandText &= Where_Clause
                        Dim Spc_Value As Object = SQL_Server.Cmd.ExecuteScalar
                        If IsDBNull(Spc_Value) = False Then SPC_Process = Spc_Value
                        ' An SPC_PROCESS that contains "|" skips the group lookup and keeps the
                        ' value found earlier.
                        If SPC_Process.Contains("|") = False Then
                            SQL_Server.Cmd.CommandText = "SELECT INTAKE_TIMES FROM GROUPS WHERE IDNO = " & pid.ToString & " AND SPC_PROCESS = @SPC"
                            SQL_Server.Cmd.Parameters.AddWithValue("@SPC", SPC_Process)
                            Dim Grp_Times As Object = SQL_Server.Cmd.ExecuteScalar
                            ' With no GROUPS row for that SPC_PROCESS, ExecuteScalar returns
                            ' Nothing, which is not DBNull. The result therefore becomes Nothing,
                            ' replacing any PATIENT value, and the last line of the method turns
                            ' it into "-- Standard --".
                            If IsDBNull(Grp_Times) = False Then Search_Med_Intake_Times = Grp_Times
                        End If
                    End If

                End If
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                End Try
            End If
Close_Conn:
            SQL_Server.Conn.Close()
        End If
        SQL_Server.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name(), startTime)
        ' Any path that left the result as Nothing falls back to the default text.
        If Search_Med_Intake_Times Is Nothing Then Search_Med_Intake_Times = "-- Standard --"
    End Function

    ''' <summary>
    ''' Finds rows of Tbl_Name whose Date_Field is null or does not match the LIKE pattern
    ''' Field_Format. Each value is parsed through Cmn_NonSQL.REturn_Date with Dflt_Date and written
    ''' back formatted with SQL_Date_Format. Rows are keyed by Key_Field and by Key_Field2 when that
    ''' is given. The returned list holds error messages and is empty on success or when the
    ''' connection does not open.
    ''' </summary>
    Public Function Reformat_Dates(ByVal DB As String, ByVal Tbl_Name As String,
                              ByVal Field_Format As String, ByVal Date_Field As String,
                              ByVal Key_Field As String, ByVal Key_Format As String,
                              ByVal Key_Field2 As String, ByVal Key_Format2 As String,
                              ByVal SQL_Date_Format As String, ByVal Dflt_Date As DateTime) As List(Of String)
        Dim startTime As DateTime = Now 'for debug only
        Dim SQL_Server As New SQL_Connectors(1)
        Dim Error_List As New List(Of String)
        Dim Update_List As New List(Of String)
        Dim Temp_Date As Date
        Dim Error_Value As String
        Dim Lbl_Str() As String
        Dim Row_Count As Integer
        Dim Counted_Increment As Integer = 0

        If OpenConnection2(SQL_Server.Conn, DB, True, False) = True Then
            SQL_Server.Cmd = SQL_Server.Conn.CreateCommand
            ' @FMT is added once and serves both the count query and the select query. It is
            ' cleared only when the updates begin.
            SQL_Server.Cmd.Parameters.AddWithValue("@FMT", Field_Format)
            Row_Count = 0
            SQL_Server.Cmd.CommandText = "SELECT COUNT(*) "
            SQL_Server.Cmd.CommandText &= " FROM " & Tbl_Name & " WHERE " & Date_Field & " NOT LIKE @FMT"
            SQL_Server.Cmd.CommandText &= " OR " & Date_Field & " IS NULL"
            Try
                Row_Count = SQL_Server.Cmd.ExecuteScalar
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                GoTo Exit_Function
            End Try

            ' Events fire only for more than 100 rows. Reading reports progress from 0 to 40, and
            ' updating reports from 40 up to 100.
            If Row_Count > 100 Then
                RaiseEvent Reformat_Date_Count(Row_Count, Tbl_Name, Date_Field)
            End If

            If Row_Count > 0 Then
                SQL_Server.Cmd.CommandText = "SELECT " & Key_Field & ", " & Date_Field
                If Key_Field2.Trim.Length > 0 Then SQL_Server.Cmd.CommandText &= ", " & Key_Field2
                SQL_Server.Cmd.CommandText &= " FROM " & Tbl_Name & " WHERE " & Date_Field & " NOT LIKE @FMT"
                SQL_Server.Cmd.CommandText &= " OR " & Date_Field & " IS NULL"
                Try
                    SQL_Server.Rdr = SQL_Server.Cmd.ExecuteReader
                Catch ex As Exception
                    Error_Value = "Error Reformating Date format for Field : " & Date_Field & ", in table " & Tbl_Name
                    ' Every message in this method is the same text for this table and field.
                    ' Because a message is added only when it differs from the last one, the list
                    ' ends with at most one entry and Send_Error is called once.
                    If Error_List.Count = 0 Then
                        Error_List.Add(Error_Value)
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                    ElseIf Error_List.Count > 0 Then
                        If Error_Value <> Error_List(Error_List.Count - 1) Then
                            Error_List.Add(Error_Value)
                            Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                        End If
                    End If
                    ' Update_List is still empty here, so the code after the label only closes the
                    ' reader and skips the updates.
                    GoTo Exit_Function
                End Try

                Do While SQL_Server.Rdr.Read
                    Try
                        Temp_Date = Cmn_NonSQL.REturn_Date(SQL_Server.Rdr(1).ToString, Dflt_Date)
                        If Key_Field2.Trim.Length > 0 Then
                            ' Each queued row is the key, the new date and any second key joined
                            ' with "##". They are split on "##" again before the update, so the
                            ' fields are expected not to contain "##".
                            Update_List.Add(SQL_Server.Rdr(0).ToString & "##" & Format(Temp_Date, SQL_Date_Format) & "##" & SQL_Server.Rdr(2).ToString)
                        Else
                            Update_List.Add(SQL_Server.Rdr(0).ToString & "##" & Format(Temp_Date, SQL_Date_Format))
                        End If
                    Catch ex As Exception
                        ' A row that fails to convert is still queued. With a second key it reuses
                        ' whatever Temp_Date last held, and without one it gets the current time.
                        If Key_Field2.Trim.Length > 0 Then
                            Update_List.Add(SQL_Server.Rdr(0).ToString & "##" & Format(Temp_Date, SQL_Date_Format) & "##" & SQL_Server.Rdr(2).ToString)
                        Else
                            Update_List.Add(SQL_Server.Rdr(0).ToString & "##" & Format(Now, SQL_Date_Format))
                        End If
                    End Try
                    If Row_Count > 100 Then
                        ' With Row_Count 200, after 50 rows queued 50/200*40 is 10. That exceeds
                        ' the last reported value, so progress 10 is raised.
                        If CInt(Update_List.Count / Row_Count * 40) > Counted_Increment Then
                            Counted_Increment = Update_List.Count / Row_Count * 40
                            RaiseEvent Reformat_Progress_Changed(Counted_Increment)
                        End If
                    End If
                Loop
' The label is also reached from a failed count query. The reader is then unset, which is why
' closing it is guarded.
Exit_Function:
                Try
                    SQL_Server.Rdr.Close()
                Catch ex As Exception
                End Try
                If Update_List.Count > 0 Then
                    ' All updates share one transaction. A failing row is logged and skipped, and
                    ' the commit still keeps every row that succeeded.
                    SQL_Server.Trx = SQL_Server.Conn.BeginTransaction
                    SQL_Server.Cmd.Transaction = SQL_Server.Trx
                    For ll = 0 To Update_List.Count - 1
                        Try
                            Lbl_Str = Split(Update_List(ll), "##")
                            ' Clearing drops @FMT and the previous row's keys, so each UPDATE
                            ' binds only its own values.
                            SQL_Server.Cmd.Parameters.Clear()
                            SQL_Server.Cmd.CommandText = "UPDATE " & Tbl_Name & " SET " & Date_Field & " = @DATEVAL "
                            SQL_Server.Cmd.Parameters.AddWithValue("@DATEVAL", Lbl_Str(1))
                            SQL_Server.Cmd.CommandText &= "WHERE " & Key_Field & " = @KEY1"
                            ' A key format of "S" binds the key as text. Any other format converts
                            ' it with CDec, and a non-numeric key throws and lands in the catch.
                            If Key_Format = "S" Then
                                SQL_Server.Cmd.Parameters.AddWithValue("@KEY1", Lbl_Str(0).ToString)
                            Else
                                SQL_Server.Cmd.Parameters.AddWithValue("@KEY1", CDec(Lbl_Str(0).ToString))
                            End If
                            If Key_Field2.Trim.Length > 0 Then
                                SQL_Server.Cmd.CommandText &= " AND " & Key_Field2 & " = @KEY2"
                                If Key_Format2 = "S" Then
                                    SQL_Server.Cmd.Parameters.AddWithValue("@KEY2", Lbl_Str(2).ToString)
                                Else
                                    SQL_Server.Cmd.Parameters.AddWithValue("@KEY2", CDec(Lbl_Str(2).ToString))
                                End If
                            End If
                            SQL_Server.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Error_Value = "Error Reformating Date format for Field : " & Date_Field & ", in table " & Tbl_Name
                            If Error_List.Count = 0 Then
                                Error_List.Add(Error_Value)
                                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                            ElseIf Error_List.Count > 0 Then
                                If Error_Value <> Error_List(Error_List.Count - 1) Then
                                    Error_List.Add(Error_Value)
                                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name(), SQL_Server.Cmd.CommandText, ex.Message)
                                End If
                            End If
                        End Try
                        If Row_Count > 100 Then
                            If CInt(ll / Update_List.Count * 60 + 40) > Counted_Increment Then
                                ' With 200 queued rows and ll at 100, 100/200*60+40 gives 70. The
                                ' last index is Count-1, so the value stays just under 100.
                                ' Math.Min caps it at 100 regardless.
                                Counted_Increment = Math.Min(ll / Update_List.Count * 60 + 40, 100)
                                RaiseEvent Reformat_Progress_Changed(Counted_Increment)
                            End If
                        End If
                    Next
                    SQL_Server.Trx.Commit()
                End If

            End If
            SQL_Server.Conn.Close()
        End If
        SQL_Server.Dispose()

        Update_List.Clear()

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name(), startTime)
        ' The reader and transaction work is finished by this point, so only the collected
        ' messages are returned.
        Return Error_List

    End Function

#End Region

End Class
