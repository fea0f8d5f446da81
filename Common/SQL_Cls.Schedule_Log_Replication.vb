' Builds five shift schedules from numbered configuration slots and looks them up by name or by
' hour, writes audit rows to a log database, tests dates against exception ranges, and records
' executed SQL commands in a replication table. The schedules live in cfg_struct.schedule_lst, the
' shared state that Get_Schedule_Intake_Info and Get_Schedule_Name read, so those lookups see only
' what Set_Schedule_Lst has added. Each log and replication method opens its own SQL_Connectors
' through OpenConnection2, runs one parameterized INSERT, then closes and disposes it. One
' Insert_Replication_Entry overload first rewrites the command text so it carries an LTC value.
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports System.Net.NetworkInformation
Imports System.Drawing.Printing

Partial Public Class SQL_Cls
    Implements IDisposable


    ''' <summary>
    ''' Minute-precision timestamp for log rows; replication entries use their own millisecond
    ''' format so close commands keep their order.
    ''' </summary>
    Public Const Std_Date_Tmst As String = "yyyy-MM-dd HH:mm"

#Region "Schedule"


    ''' <summary>
    ''' Expects schedule_lst to be empty on entry, because slots 4 and 5 read their neighbours by
    ''' the fixed indexes 2 and 3.
    ''' </summary>
    Public Sub Set_Schedule_Lst()
        Dim tmp_sched As New Non_SQL.Schedule_struct
        With tmp_sched
            .start_hour = Format(Date.Parse(cfg_struct.start_time1), Std_Hour)
            .end_hour = Format(Date.Parse(cfg_struct.end_time1), Std_Hour)
            .delay_hour = Format(Date.Parse(cfg_struct.delay_time1), Std_Hour)
            .schedule_day = "DAY"
            .schedule_name = cfg_struct.schedule_name1
            .schedule_color = cfg_struct.schedule_color1
            .Display_start_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.start_time1, cfg_struct.display_time_format)
            .Display_end_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.end_time1, cfg_struct.display_time_format)
        End With
        ' Insert at 0 rather than Add, so slot 1 is first even if the list was not empty; the
        ' later Add calls then put slots 2 to 5 after it.
        cfg_struct.schedule_lst.Insert(0, tmp_sched)

        tmp_sched = New Non_SQL.Schedule_struct
        With tmp_sched
            .start_hour = Format(Date.Parse(cfg_struct.start_time2), Std_Hour)
            .end_hour = Format(Date.Parse(cfg_struct.end_time2), Std_Hour)
            .delay_hour = Format(Date.Parse(cfg_struct.delay_time2), Std_Hour)
            .schedule_day = "DAY"
            .schedule_name = cfg_struct.schedule_name2
            .schedule_color = cfg_struct.schedule_color2
            .Display_start_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.start_time2, cfg_struct.display_time_format)
            .Display_end_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.end_time2, cfg_struct.display_time_format)
        End With
        cfg_struct.schedule_lst.Add(tmp_sched)

        tmp_sched = New Non_SQL.Schedule_struct
        With tmp_sched
            .start_hour = Format(Date.Parse(cfg_struct.start_time3), Std_Hour)
            .end_hour = Format(Date.Parse(cfg_struct.end_time3), Std_Hour)
            .delay_hour = Format(Date.Parse(cfg_struct.delay_time3), Std_Hour)
            .schedule_day = "DAY"
            .schedule_name = cfg_struct.schedule_name3
            .schedule_color = cfg_struct.schedule_color3
            .Display_start_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.start_time3, cfg_struct.display_time_format)
            .Display_end_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.end_time3, cfg_struct.display_time_format)
        End With
        cfg_struct.schedule_lst.Add(tmp_sched)

        tmp_sched = New Non_SQL.Schedule_struct
        With tmp_sched
            .start_hour = Format(Date.Parse(cfg_struct.start_time4), Std_Hour)
            .end_hour = Format(Date.Parse(cfg_struct.end_time4), Std_Hour)
            .delay_hour = Format(Date.Parse(cfg_struct.delay_time4), Std_Hour)
            .schedule_name = cfg_struct.schedule_name4
            .schedule_color = cfg_struct.schedule_color4
            .Display_start_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.start_time4, cfg_struct.display_time_format)
            .Display_end_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.end_time4, cfg_struct.display_time_format)
            ' Hours are compared as strings, so this follows time order only when Std_Hour yields
            ' fixed-width 24-hour text; e.g. end "02:00" against slot 3 end "23:00" is smaller and
            ' gives NEXT_DAY.
            If .end_hour > cfg_struct.schedule_lst(2).end_hour Then .schedule_day = "DAY" Else .schedule_day = "NEXT_DAY"
        End With
        cfg_struct.schedule_lst.Add(tmp_sched)

        tmp_sched = New Non_SQL.Schedule_struct
        With tmp_sched
            .start_hour = Format(Date.Parse(cfg_struct.start_time5), Std_Hour)
            .end_hour = Format(Date.Parse(cfg_struct.end_time5), Std_Hour)
            .delay_hour = Format(Date.Parse(cfg_struct.delay_time5), Std_Hour)
            .schedule_name = cfg_struct.schedule_name5
            .schedule_color = cfg_struct.schedule_color5
            .Display_start_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.start_time5, cfg_struct.display_time_format)
            .Display_end_hour = Non_SQL.Return_Display_Time_Format(cfg_struct.end_time5, cfg_struct.display_time_format)
            ' Unlike slot 4, slot 5 is compared with the previous slot's start hour, not its end
            ' hour.
            If .end_hour > cfg_struct.schedule_lst(3).start_hour Then .schedule_day = "DAY" Else .schedule_day = "NEXT_DAY"
        End With
        cfg_struct.schedule_lst.Add(tmp_sched)


    End Sub

    ''' <summary>
    ''' Linear search by exact name; the first match wins on duplicates, and an unknown name returns
    ''' a new, empty Schedule_struct instead of Nothing.
    ''' </summary>
    Public Function Get_Schedule_Intake_Info(schedule_name As String) As Non_SQL.Schedule_struct
        Dim res_sched As New Non_SQL.Schedule_struct
        Get_Schedule_Intake_Info = New Non_SQL.Schedule_struct
        For i As Integer = 0 To cfg_struct.schedule_lst.Count - 1
            If schedule_name = cfg_struct.schedule_lst(i).schedule_name Then res_sched = cfg_struct.schedule_lst(i) : Get_Schedule_Intake_Info = res_sched : Exit For
        Next
        Get_Schedule_Intake_Info = res_sched
    End Function

    ''' <summary>
    ''' Returns the first schedule, in list order, whose end_hour is not before intake_hour, using
    ''' string comparison; e.g. ends "07:00", "15:00", "23:00" and intake "14:30" give the second
    ''' name. An empty list or a later hour returns "".
    ''' </summary>
    Public Function Get_Schedule_Name(intake_hour As String) As String
        For i As Integer = 0 To cfg_struct.schedule_lst.Count - 1
            If intake_hour <= cfg_struct.schedule_lst(i).end_hour Then Return cfg_struct.schedule_lst(i).schedule_name
        Next
        Return ""
    End Function

#End Region

#Region "log"

    ''' <summary>
    ''' Writes one audit row; if the log database cannot be opened nothing is written and no error
    ''' is raised.
    ''' </summary>
    Public Sub Insert_Dispenser_Log(guid As String, event_log As String, old_value As String, new_value As String, comment As String, Userid As String)
        Dim SQL As New SQL_Connectors(1)

        Dim tmst As String = Format(Now, Std_Date_Tmst)

        If OpenConnection2(SQL.Conn, Dispenser_DB_Log, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand

            SQL.Cmd.CommandText = "INSERT INTO LTCBLSTR_LOG (GUID, LOG_TMST, USERID, EVENT, OLD_VALUE, NEW_VALUE, DESCRIPTION) VALUES(@GUID, @LOG_TMST, @USERID, @EVENT, @OLD_VALUE, @NEW_VALUE, @DESCRIPTION)"
            ' Nothing arguments are stored as empty strings so no column receives NULL.
            SQL.Cmd.Parameters.AddWithValue("@GUID", If(guid, ""))
            SQL.Cmd.Parameters.AddWithValue("@LOG_TMST", tmst)
            SQL.Cmd.Parameters.AddWithValue("@USERID", If(Userid, ""))
            SQL.Cmd.Parameters.AddWithValue("@EVENT", If(event_log, ""))
            SQL.Cmd.Parameters.AddWithValue("@OLD_VALUE", If(old_value, ""))
            SQL.Cmd.Parameters.AddWithValue("@NEW_VALUE", If(new_value, ""))
            SQL.Cmd.Parameters.AddWithValue("@DESCRIPTION", If(comment, ""))

            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' Reports the failure and shows it to the user; the connection is still closed
                ' below.
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                MsgBox("Database Error : " & ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        ' Disposed on every path, including when the open failed.
        SQL.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Returns False as soon as an entry with the same IDNO has a range holding Dt, both ends
    ''' inclusive; an empty list gives True. Time parts count, so a Date_To at midnight does not
    ''' cover later hours of that day.
    ''' </summary>
    Public Function Not_In_Exception(Dt As Date, IDNO As Integer, Excep_List As List(Of Exception_List_Struc)) As Boolean
        For i As Integer = 0 To Excep_List.Count - 1
            If Excep_List(i).IDNO = IDNO And Dt >= Excep_List(i).Date_From And Dt <= Excep_List(i).Date_To Then
                Not_In_Exception = False
                Exit Function
            End If
        Next
        Not_In_Exception = True
    End Function

#Region "Replication"

    Public Sub Insert_Replication_Entry(In_SQL As SQL_Connectors)

        Dim SQL As New SQL_Connectors(1)
        If OpenConnection2(SQL.Conn, Dispenser_Replication_DB, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "INSERT INTO REPLICATION (TSTMP, DB, COMMAND) VALUES(@TSTMP, @DB, @COMMAND)"

            ' Millisecond timestamp, finer than the log's minute format.
            SQL.Cmd.Parameters.AddWithValue("@TSTMP", Format(Now, "yyyy-MM-dd HH:mm:ss.fff"))
            ' Only the command text and the data source name are copied; parameter values of
            ' In_SQL are not recorded.
            SQL.Cmd.Parameters.AddWithValue("@DB", In_SQL.Conn.DataSource)
            SQL.Cmd.Parameters.AddWithValue("@COMMAND", In_SQL.Cmd.CommandText)

            ' Failures are swallowed, so callers never learn a replication row was lost.
            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

    ''' <summary>
    ''' Same insert as above, with command text and database name supplied by the caller.
    ''' </summary>
    Public Sub Insert_Replication_Entry(Command As String, DB As String)

        Dim SQL As New SQL_Connectors(1)
        If OpenConnection2(SQL.Conn, Dispenser_Replication_DB, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "INSERT INTO REPLICATION (TSTMP, DB, COMMAND) VALUES(@TSTMP, @DB, @COMMAND)"

            SQL.Cmd.Parameters.AddWithValue("@TSTMP", Format(Now, "yyyy-MM-dd HH:mm:ss.fff"))
            SQL.Cmd.Parameters.AddWithValue("@DB", DB)
            SQL.Cmd.Parameters.AddWithValue("@COMMAND", Command)

            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try

            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

    ''' <summary>
    ''' Rewrites the command so the replicated copy is scoped to one LTC value, then stores it.
    ''' </summary>
    Public Sub Insert_Replication_Entry(In_SQL As SQL_Connectors, LTC As String)

        Dim SQL As New SQL_Connectors(1)
        If OpenConnection2(SQL.Conn, Dispenser_Replication_DB, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "INSERT INTO REPLICATION (TSTMP, DB, COMMAND) VALUES(@TSTMP, @DB, @COMMAND)"

            SQL.Cmd.Parameters.AddWithValue("@TSTMP", Format(Now, "yyyy-MM-dd HH:mm:ss.fff"))
            SQL.Cmd.Parameters.AddWithValue("@DB", In_SQL.Conn.DataSource)
            ' Doubling single quotes lets the value sit inside the SQL string literals built
            ' below.
            Dim Safe_LTC As String = If(LTC, "").Replace("'", "''")
            Dim SQL_Command As String = In_SQL.Cmd.CommandText
            Dim Add_Entry As Boolean = True
            ' DELETE and UPDATE get an LTC filter; e.g. "UPDATE T SET A=1 WHERE ID=5" becomes
            ' "UPDATE T SET A=1 WHERE ID=5 AND LTC = 'X'". " WHERE " is matched case-insensitively
            ' and needs spaces on both sides.
            If (SQL_Command.Trim.ToUpper.StartsWith("DELETE") Or SQL_Command.Trim.ToUpper.StartsWith("UPDATE")) Then
                If SQL_Command.ToUpper.Contains(" WHERE ") Then
                    SQL_Command &= " AND LTC = '" & Safe_LTC & "'"
                Else
                    SQL_Command &= " WHERE LTC = '" & Safe_LTC & "'"
                End If

            Else
                ' Every other command is handled as an INSERT; this match is case-sensitive and
                ' Replace changes every occurrence.
                If SQL_Command.IndexOf("VALUES (") >= 0 Then
                    SQL_Command = SQL_Command.Replace("VALUES (", "VALUES ('" & Safe_LTC & "',")
                ElseIf SQL_Command.IndexOf("VALUES(") >= 0 Then
                    SQL_Command = SQL_Command.Replace("VALUES(", "VALUES ('" & Safe_LTC & "',")
                Else
                    ' The error is reported, but the column step below still runs.
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SQL_Command, "Cannot find 'VALUES' for replication to Cloud in SQL Command")
                End If

                ' The first "(" is taken to open the column list; e.g. "INSERT INTO T (A,B) VALUES
                ' (1,2)" becomes "INSERT INTO T (LTC,A,B) VALUES ('X',1,2)".
                Dim columns_index As Integer = SQL_Command.IndexOf("(")
                If columns_index > 0 Then
                    SQL_Command = SQL_Command.Substring(0, columns_index) & "(LTC," & SQL_Command.Substring(columns_index + 1, SQL_Command.Length - columns_index - 1)
                Else
                    ' With no "(" after position 0, the column list cannot be extended, so no
                    ' replication row is written.
                    Add_Entry = False
                End If
            End If

            If Add_Entry Then
                SQL.Cmd.Parameters.AddWithValue("@COMMAND", SQL_Command)

                Try
                    SQL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            End If

            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub


#End Region

End Class
