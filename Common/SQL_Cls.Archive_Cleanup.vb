' Archive_Cleanup removes rows older than a retention cutoff from the archive's history, file data
' and manual log tables. It first counts the rows it expects to remove so that progress can be
' shown as a fraction, then deletes table by table inside one transaction that is committed at the
' end. Coarse steps are reported through SplashBox_Progress at offsets from Start_PCT, and fine
' progress through Task_Progress. Insert_Log_List_Entries writes a list of log entries to the log
' database in one transaction, rolling back and stopping at the first failed insert. Each method
' opens its own SQL_Connectors through OpenConnection2 and disposes it before returning.
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Partial Public Class SQL_Cls : Implements IDisposable

    ''' <summary>
    ''' Start_PCT is the base percentage for the splash box; this method raises it at offsets from
    ''' +1 to +17, so the caller should leave that span free.
    ''' </summary>
    Public Sub Archive_Cleanup(ByVal Retention_Index As Integer, ByVal Start_PCT As Integer)
        Dim added As Date = Now
        Dim sqc As New SQL_Connectors(1)
        Dim Retention_Days As Integer = 730

        ' Maps the retention choice to days: 0→185, 1→365, 2→730, 3→1095, 4→1460, 5→1825, 6→3650,
        ' 99→0, and any other value falls back to 730. With 99 the cutoff becomes the current
        ' moment, so every row stamped before now qualifies.
        Select Case Retention_Index
            Case 0
                Retention_Days = 185
            Case 1
                Retention_Days = 365
            Case 2
                Retention_Days = 730
            Case 3
                Retention_Days = 1095
            Case 4
                Retention_Days = 1460
            Case 5
                Retention_Days = 1825
            Case 6
                Retention_Days = 3650
            Case 99
                Retention_Days = 0
            Case Else
                Retention_Days = 730
        End Select

        ' The cutoff is compared as text in the WHERE clauses; this year-first layout sorts in
        ' time order, so the comparison works only while the stored columns use the same layout.
        Dim cutoff As String = Format(Now.AddDays(Retention_Days * -1), "yyyy-MM-dd HH:mm:ss.ff")

        ' total is the expected row count used as the Task_Progress denominator; items_process
        ' counts the rows actually deleted.
        Dim items_list As New List(Of String), total As Integer = 0
        Dim items_process As Integer = 0

        RaiseEvent SplashBox_Progress(Start_PCT, "Calculating Nb Rows to Delete from Archive")

        ' If the archive connection does not open, nothing is counted or deleted, and the method
        ' only disposes and logs.
        If OpenConnection2(sqc.Conn, Archive_DataBase, True, False) Then
            sqc.Cmd = sqc.Conn.CreateCommand()
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM MANUAL_LOG" ' Check for historic database without ManualLog

            ' The count result is discarded; only failure matters, and any exception hands the
            ' archive database to Validate_DBMS_Database before continuing.
            Try
                sqc.Cmd.ExecuteScalar()
            Catch ex As Exception
                Validate_DBMS_Database(Archive_DataBase)
            End Try

            'Gather Transaction Filenames for HIST_FILEDATA
            sqc.Cmd.CommandText = "SELECT FILENAME FROM HISTORY "
            ' Uses the same condition as the HISTORY count and delete below, so the file data
            ' removed belongs to the history rows removed.
            sqc.Cmd.CommandText &= "WHERE CALL_TSTMP < '" & cutoff & "' OR  LABEL_TYPE NOT IN('STD','PRN')"
            Try
                sqc.Reader = sqc.Cmd.ExecuteReader
                While sqc.Reader.Read
                    items_list.Add(sqc.Reader(0).ToString)
                End While
                sqc.Reader.Close()
            Catch ex As Exception
                ' A failure is logged and the method goes on with whatever filenames were read,
                ' possibly none.
                Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
            End Try

            'Get number of manual logs to delete
            sqc.Cmd.CommandText = "SELECT COALESCE(MAX(CHANGE_ID)+1,-1) FROM MANUAL_LOG WHERE TSTMP < '" & cutoff & "'"
            ' COALESCE yields one more than the highest CHANGE_ID older than the cutoff, or -1
            ' when there is none. If that ID is 41 the value is 42, and rows with CHANGE_ID below
            ' 42 are removed by ID, not by timestamp.
            Dim ml_Cutoff_ID As Integer = 0
            Try
                ml_Cutoff_ID = sqc.Cmd.ExecuteScalar
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
            End Try

            ' Counting phase: unlike the delete steps, any exception here disposes sqc and
            ' rethrows, which aborts the whole cleanup.
            Try
            For i As Integer = 0 To items_list.Count - 1
                sqc.Cmd.Parameters.Clear()
                sqc.Cmd.Parameters.AddWithValue("@FILENAME", items_list(i))
                sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_FILEDATA_ROOT WHERE FILENAME = @FILENAME"
                total += sqc.Cmd.ExecuteScalar
                Dim file_seq As Integer
                sqc.Cmd.CommandText = "SELECT FILE_SEQ FROM HIST_FILEDATA_ROOT WHERE FILENAME = @FILENAME"
                ' When no root row matches, ExecuteScalar returns Nothing, which converts to 0, so
                ' FILE_SEQ 0 is counted. When several match, the first one is used.
                file_seq = sqc.Cmd.ExecuteScalar
                sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_FILEDATA WHERE FILE_SEQ = " & file_seq.ToString
                total += sqc.Cmd.ExecuteScalar
            Next i
            sqc.Cmd.Parameters.Clear()

            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY WHERE CALL_TSTMP < '" & cutoff & "' OR LABEL_TYPE NOT IN('STD','PRN')"
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_SERIAL WHERE CALL_TSTMP < '" & cutoff & "'"
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_DETAIL WHERE CALL_TSTMP < '" & cutoff & "'"
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_SOFTFILE WHERE CALL_TSTAMP < '" & cutoff & "'"
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_SOFTFILE_DETAIL WHERE CALL_TSTAMP < '" & cutoff & "'"
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_MEDS WHERE CALL_TSTMP < '" & cutoff & "'"
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_PRINTOUT WHERE CALL_TSTMP < '" & cutoff & "'"
            total += sqc.Cmd.ExecuteScalar
            ' When ml_Cutoff_ID is -1, this counts only rows with CHANGE_ID below -1.
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM MANUAL_LOG WHERE CHANGE_ID < " & ml_Cutoff_ID.ToString
            total += sqc.Cmd.ExecuteScalar
            sqc.Cmd.CommandText = "SELECT COUNT(*) FROM MANUAL_LOG_DETAILS WHERE CHANGE_ID < " & ml_Cutoff_ID.ToString
            total += sqc.Cmd.ExecuteScalar
            Catch ex As Exception
                sqc.Dispose()
                Throw
            End Try

            ' The transaction begins only here, so when nothing is counted no delete runs and
            ' nothing is committed.
            If total > 0 Then
                RaiseEvent SplashBox_Progress(Start_PCT + 1, "Cleaning Up History FileData")
                ' Start a local transaction.
                sqc.Transaction = sqc.Conn.BeginTransaction()
                ' Every delete below reuses sqc.Cmd, so binding it to the transaction puts all of
                ' them in the single commit at the end.
                sqc.Cmd.Transaction = sqc.Transaction
                For i As Integer = 0 To items_list.Count - 1
                    ' Errors are handled per file: a failure is logged, the loop moves on, and the
                    ' earlier deletes still commit.
                    Try
                        Dim file_seq As Integer
                        sqc.Cmd.Parameters.Clear()
                        sqc.Cmd.Parameters.AddWithValue("@FILENAME", items_list(i))
                        sqc.Cmd.CommandText = "SELECT FILE_SEQ FROM HIST_FILEDATA_ROOT WHERE FILENAME = @FILENAME"
                        ' FILE_SEQ must be read before the root row is deleted, because it can no
                        ' longer be looked up afterwards.
                        file_seq = sqc.Cmd.ExecuteScalar
                        sqc.Cmd.CommandText = "DELETE FROM HIST_FILEDATA_ROOT WHERE FILENAME = @FILENAME"
                        items_process += sqc.Cmd.ExecuteNonQuery
                        sqc.Cmd.CommandText = "DELETE FROM HIST_FILEDATA WHERE FILE_SEQ = " & file_seq.ToString
                        items_process += sqc.Cmd.ExecuteNonQuery
                        ' total was computed before deleting, so if rows changed in between,
                        ' items_process can finish above or below it.
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try
                Next i
                ' Clearing the parameters keeps @FILENAME off the later commands, which are built
                ' as plain text.
                sqc.Cmd.Parameters.Clear()
                items_list.Clear()

                RaiseEvent SplashBox_Progress(Start_PCT + 2, "Cleaning Up History")
                sqc.Cmd.CommandText = "DELETE FROM HISTORY WHERE CALL_TSTMP < '" & cutoff & "' OR LABEL_TYPE NOT IN('STD','PRN')"
                Try
                    items_process += sqc.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                End Try

                ' The remaining history tables are purged only if the file data or HISTORY deletes
                ' removed at least one row.
                If items_process > 0 Then
                    RaiseEvent SplashBox_Progress(Start_PCT + 3, "Cleaning Up History Serial")
                    sqc.Cmd.CommandText = "DELETE FROM HIST_SERIAL WHERE CALL_TSTMP < '" & cutoff & "'"
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try

                    RaiseEvent SplashBox_Progress(Start_PCT + 4, "Cleaning Up History Detail")
                    sqc.Cmd.CommandText = "DELETE FROM HIST_DETAIL WHERE CALL_TSTMP < '" & cutoff & "'"
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try

                    RaiseEvent SplashBox_Progress(Start_PCT + 5, "Cleaning Up History SoftFile")
                    sqc.Cmd.CommandText = "DELETE FROM HIST_SOFTFILE WHERE CALL_TSTAMP < '" & cutoff & "'"
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try

                    RaiseEvent SplashBox_Progress(Start_PCT + 7, "Cleaning Up History SoftFile Detail")
                    sqc.Cmd.CommandText = "DELETE FROM HIST_SOFTFILE_DETAIL WHERE CALL_TSTAMP < '" & cutoff & "'"
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try

                    RaiseEvent SplashBox_Progress(Start_PCT + 9, "Cleaning Up History Meds")
                    sqc.Cmd.CommandText = "DELETE FROM HIST_MEDS WHERE CALL_TSTMP < '" & cutoff & "'"
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try

                    Dim printouts As New List(Of String)
                    RaiseEvent SplashBox_Progress(Start_PCT + 10, "Cleaning Up History Printout")
                    ' Printouts are deleted one distinct timestamp at a time. Each value comes
                    ' back through Return_TimeStamp and is matched by equality, so its text must
                    ' equal the stored value exactly.
                    sqc.Cmd.CommandText = "SELECT DISTINCT CALL_TSTMP FROM HIST_PRINTOUT WHERE CALL_TSTMP < '" & cutoff & "'"
                    Try
                        sqc.Reader = sqc.Cmd.ExecuteReader
                        While sqc.Reader.Read
                            printouts.Add(Return_TimeStamp(sqc.Reader, 0))
                        End While
                        ' The reader must be closed before the same connection runs the delete
                        ' commands below.
                        sqc.Reader.Close()
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try

                    RaiseEvent SplashBox_Progress(Start_PCT + 12, "Cleaning Up History Printout")
                    For i As Integer = 0 To printouts.Count - 1
                        sqc.Cmd.CommandText = "DELETE FROM HIST_PRINTOUT WHERE CALL_TSTMP = '" & printouts(i) & "'"
                        Try
                            items_process += sqc.Cmd.ExecuteNonQuery
                            RaiseEvent Task_Progress(items_process, total)
                        Catch ex As Exception
                            Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                        End Try
                    Next

                End If

                RaiseEvent SplashBox_Progress(Start_PCT + 16, "Cleaning Up Manual Logs")
                ' Manual logs are handled whatever happened to the history tables, and are skipped
                ' when the -1 marker shows no entry older than the cutoff.
                If ml_Cutoff_ID > 0 Then
                    sqc.Cmd.CommandText = "DELETE FROM MANUAL_LOG WHERE CHANGE_ID < " & ml_Cutoff_ID.ToString
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try
                    sqc.Cmd.CommandText = "DELETE FROM MANUAL_LOG_DETAILS WHERE CHANGE_ID < " & ml_Cutoff_ID.ToString
                    Try
                        items_process += sqc.Cmd.ExecuteNonQuery
                        RaiseEvent Task_Progress(items_process, total)
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, sqc.Cmd.CommandText, ex.Message)
                    End Try
                End If

                RaiseEvent SplashBox_Progress(Start_PCT + 17, "CleanUp - Final Steps")
                ' Failures logged above do not roll anything back; whatever each successful
                ' statement deleted is committed here.
                sqc.Transaction.Commit()
            End If

            sqc.Conn.Close()
        End If

        sqc.Dispose()
        ' Logs the method name together with the start time captured on entry.
        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, added, "")
    End Sub

#Region "MySQL"
    ''' <summary>
    ''' Every entry in the list gets the same LOG_TMST, captured once at the start to whole seconds.
    ''' </summary>
    Public Sub Insert_Log_List_Entries(ByVal lst As List(Of Log_Entry))
        Dim mysql As New SQL_Connectors(1)
        Dim added As String = Format(DateTime.Now, "yyyy-MM-dd HH:mm:ss")

        ' If the log database does not open, the method goes straight to disposing and inserts
        ' nothing.
        If OpenConnection2(mysql.Conn, Dispenser_DB_Log, True, False) Then
            mysql.Cmd = mysql.Conn.CreateCommand
            ' One transaction covers the whole list, so either all entries are stored or none are.
            ' An empty list begins and commits an empty transaction.
            mysql.Transaction = mysql.Conn.BeginTransaction()
            mysql.Cmd.Transaction = mysql.Transaction
            For i As Integer = 0 To lst.Count - 1
                mysql.Cmd.CommandText = "INSERT INTO LTCBLSTR_LOG " & _
                    "(GUID, LOG_TMST, USERID, " & _
                    "EVENT, OLD_VALUE, NEW_VALUE, " & _
                    "DESCRIPTION, IDNO) " & _
                    "VALUES(@GUID, @LOG_TMST, @USERID, @EVENT, @OLD_VALUE, @NEW_VALUE, @DESCRIPTION, @IDNO)"
                ' Parameters are cleared on each pass so that the eight values of earlier entries
                ' do not pile up on the reused command.
                mysql.Cmd.Parameters.Clear()
                mysql.Cmd.Parameters.AddWithValue("@GUID", lst(i).guid)
                mysql.Cmd.Parameters.AddWithValue("@LOG_TMST", added)
                mysql.Cmd.Parameters.AddWithValue("@USERID", lst(i).userid)
                mysql.Cmd.Parameters.AddWithValue("@EVENT", lst(i).event_log)
                mysql.Cmd.Parameters.AddWithValue("@OLD_VALUE", lst(i).old_value)
                mysql.Cmd.Parameters.AddWithValue("@NEW_VALUE", lst(i).new_value)
                mysql.Cmd.Parameters.AddWithValue("@DESCRIPTION", lst(i).comment)
                mysql.Cmd.Parameters.AddWithValue("@IDNO", lst(i).idno)
                Try
                    mysql.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' On the first failed insert the transaction is rolled back and the connection
                    ' closed. The method then jumps to Finish without reporting or rethrowing, so
                    ' the caller cannot tell that nothing was stored.
                    mysql.Transaction.Rollback()
                    mysql.Conn.Close()
                    mysql.Transaction.Dispose()
                    GoTo Finish
                End Try
            Next
            ' This is reached only when every insert succeeded.
            mysql.Transaction.Commit()
            mysql.Conn.Close()
            mysql.Transaction.Dispose()
        End If
' Finish is reached on success, after a rollback, and when the connection fails to open, so the
' connector object is disposed on every path.
Finish:
        mysql.Dispose()
    End Sub

#End Region

End Class
