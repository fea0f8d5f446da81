' Builds the dispenser configuration that callers receive, starting from built-in defaults and
' then overwriting them with rows read from the configuration database. Load_Dispenser_Config
' first calls Init_default_Dispenser_Config to reset the shared class-level cfg_struct. It then
' reads CONFIG, LOCATION, UNIT, LOCATION_BY_UNIT, USER_BY_UNIT and CMN_CONFIG over one connection
' and command, calls Set_Schedule_Lst, and returns cfg_struct. Because both methods write the same
' cfg_struct field, whatever was loaded before is replaced on each load.
#If _MySQL Then
Imports MySql.Data.MySqlClient
#End If
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Data.OleDb


Partial Public Class SQL_Cls
    Implements IDisposable


    ''' <summary>
    ''' Passing a non-blank LTC limits CONFIG and CMN_CONFIG rows to that value; the location, unit
    ''' and user tables are read unfiltered. If the connection cannot be opened, the defaults from
    ''' Init_default_Dispenser_Config are still run through Set_Schedule_Lst and returned.
    ''' </summary>
    Public Function Load_Dispenser_Config(Optional LTC As String = "") As Non_SQL.Dispense_Config_Struc



        Dim Conns As SQL_Connectors = New SQL_Connectors(1)

        Dim cfg_item As Non_SQL.Config_Item_Struc = Nothing
        Dim exception_item As Non_SQL.Reason_struct = Nothing
        Dim prn_reason_item As Non_SQL.Reason_struct
        Dim Bld As Non_SQL.Location_Struct = Nothing
        Dim Unit As Non_SQL.Unit_Struct = Nothing
        Dim Loc_Unit As Non_SQL.Loc_By_Unit_Struct = Nothing
        Dim User_Unit As Non_SQL.User_By_Unit_Struct = Nothing


        ' The defaults must be set before any reading: this call recreates every list, so the Add
        ' calls below start from empty lists. It also seeds both reason lists with the "Other"
        ' entry that the sorted inserts rely on.
        Init_default_Dispenser_Config()

        ' First load cfg from older Non_SQL repository.  Then will be check against Common cfg.
        If OpenConnection2(Conns.Conn, Dispenser_CFG_DB, True, False) = True Then
            Conns.Cmd = Conns.Conn.CreateCommand

            Conns.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM CONFIG "
            ' A blank or whitespace-only LTC adds no WHERE clause, so every CONFIG row is read.
            If LTC.Trim.Length > 0 Then
                Conns.Cmd.CommandText += " WHERE LTC = @LTC"
                Conns.Cmd.Parameters.AddWithValue("@LTC", LTC)
            End If

            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader
                While Conns.Rdr.Read
                    cfg_item.Item = Conns.Rdr.Item(0).ToString
                    cfg_item.ValueChar = Conns.Rdr.Item(1).ToString
                    cfg_item.ValueInt = Conns.Rdr.Item(2).ToString
                    cfg_item.Keep = Conns.Rdr.Item(3).ToString
                    cfg_item.Config_No = Conns.Rdr.Item(4).ToString

                    ' Item names are matched exactly and case-sensitively; unknown items are
                    ' ignored. If an item appears twice, the later row overwrites the earlier one.
                    Select Case cfg_item.Item
                        Case "START_TIME1"
                            cfg_struct.start_time1 = cfg_item.ValueChar
                        Case "START_TIME2"
                            cfg_struct.start_time2 = cfg_item.ValueChar
                        Case "START_TIME3"
                            cfg_struct.start_time3 = cfg_item.ValueChar
                        Case "START_TIME4"
                            cfg_struct.start_time4 = cfg_item.ValueChar
                        Case "START_TIME5"
                            cfg_struct.start_time5 = cfg_item.ValueChar
                        Case "END_TIME1"
                            cfg_struct.end_time1 = cfg_item.ValueChar
                        Case "END_TIME2"
                            cfg_struct.end_time2 = cfg_item.ValueChar
                        Case "END_TIME3"
                            cfg_struct.end_time3 = cfg_item.ValueChar
                        Case "END_TIME4"
                            cfg_struct.end_time4 = cfg_item.ValueChar
                        Case "END_TIME5"
                            cfg_struct.end_time5 = cfg_item.ValueChar
                        Case "DELAY_TIME1"
                            cfg_struct.delay_time1 = cfg_item.ValueChar
                        Case "DELAY_TIME2"
                            cfg_struct.delay_time2 = cfg_item.ValueChar
                        Case "DELAY_TIME3"
                            cfg_struct.delay_time3 = cfg_item.ValueChar
                        Case "DELAY_TIME4"
                            cfg_struct.delay_time4 = cfg_item.ValueChar
                        Case "DELAY_TIME5"
                            cfg_struct.delay_time5 = cfg_item.ValueChar
                        Case "SCHEDULE_NAME1"
                            cfg_struct.schedule_name1 = cfg_item.ValueChar
                        Case "SCHEDULE_NAME2"
                            cfg_struct.schedule_name2 = cfg_item.ValueChar
                        Case "SCHEDULE_NAME3"
                            cfg_struct.schedule_name3 = cfg_item.ValueChar
                        Case "SCHEDULE_NAME4"
                            cfg_struct.schedule_name4 = cfg_item.ValueChar
                        Case "SCHEDULE_NAME5"
                            cfg_struct.schedule_name5 = cfg_item.ValueChar
                        Case "SCHEDULE_COLOR1"
                            cfg_struct.schedule_color1 = cfg_item.ValueInt
                        Case "SCHEDULE_COLOR2"
                            cfg_struct.schedule_color2 = cfg_item.ValueInt
                        Case "SCHEDULE_COLOR3"
                            cfg_struct.schedule_color3 = cfg_item.ValueInt
                        Case "SCHEDULE_COLOR4"
                            cfg_struct.schedule_color4 = cfg_item.ValueInt
                        Case "SCHEDULE_COLOR5"
                            cfg_struct.schedule_color5 = cfg_item.ValueInt
                        Case "DISPLAY_TIME_FORMAT"
                            cfg_struct.display_time_format = cfg_item.ValueInt
                        Case "EXCEPTION_REASON"
                            exception_item = Nothing
                            ' VALUECHAR is laid out as one flag character, a three-character
                            ' acronym, then free text; for example "YABCMissed dose" gives flag
                            ' "Y", acronym "ABC" and text "Missed dose". A value shorter than four
                            ' characters throws, which lands in the Catch below and ends the
                            ' CONFIG read for the remaining rows.
                            exception_item.mandatory_reason = cfg_item.ValueChar.Substring(0, 1)
                            exception_item.reason_acronym = cfg_item.ValueChar.Substring(1, 3)
                            exception_item.reason_txt = cfg_item.ValueChar.Substring(4, cfg_item.ValueChar.Length - 4)
                            exception_item.reason_index = cfg_item.ValueInt
                            ' The reason is inserted before the first node whose reason_index is
                            ' larger, which keeps the list sorted by index. With only the default
                            ' "Other" (999) present, indexes 5 then 2 give [5, 999] and then [2,
                            ' 5, 999]. A reason whose index is not below every existing node's
                            ' index finds no such node and is not added.
                            Dim reason_node As LinkedListNode(Of Non_SQL.Reason_struct) = cfg_struct.exception_lst.First
                            While reason_node IsNot Nothing
                                If reason_node.Value.reason_index > exception_item.reason_index Then
                                    cfg_struct.exception_lst.AddBefore(reason_node, exception_item)
                                    Exit While
                                End If
                                reason_node = reason_node.Next
                            End While
                        Case "PRN_REASON"
                            prn_reason_item = Nothing
                            ' Print reasons have no acronym: the first character is the flag and
                            ' the rest is the text. For example, "NLabel reprint" gives "N" and
                            ' "Label reprint". An empty VALUECHAR throws on this Substring.
                            prn_reason_item.mandatory_reason = cfg_item.ValueChar.Substring(0, 1)
                            prn_reason_item.reason_txt = cfg_item.ValueChar.Substring(1, cfg_item.ValueChar.Length - 1)
                            prn_reason_item.reason_index = cfg_item.ValueInt
                            Dim reason_node As LinkedListNode(Of Non_SQL.Reason_struct) = cfg_struct.prn_reason_lst.First
                            While reason_node IsNot Nothing
                                If reason_node.Value.reason_index > prn_reason_item.reason_index Then
                                    cfg_struct.prn_reason_lst.AddBefore(reason_node, prn_reason_item)
                                    Exit While
                                End If
                                reason_node = reason_node.Next
                            End While
                        Case "RETENTION_PERIOD"
                            cfg_struct.Retention_Period = cfg_item.ValueInt
                        Case "OTHER_MED_PROCESS"
                            cfg_struct.other_med_process = cfg_item.ValueChar
                        Case "LAST_OTHER_GEN_DATE"
                            cfg_struct.last_other_gen_date = cfg_item.ValueChar
                        Case "UNIT_MANAGEMENT_PROCESS"
                            cfg_struct.unit_management_process = cfg_item.ValueChar

                    End Select
                End While
                Conns.Rdr.Close()
            Catch ex As Exception
                ' Only this block closes the reader in its Catch; the later Catch blocks only show
                ' the message.
                If Conns.Rdr IsNot Nothing Then Conns.Rdr.Close()
                MsgBox("Database Error : " & ex.Message)
            End Try

            ' Locations are appended in LOC_ID order; the unit query below is likewise ordered by
            ' UNIT_ID.
            Conns.Cmd.CommandText = "SELECT LOC_ID, BED_NO, ROOM_NO, FLOOR_NO, BUILDING_NO FROM LOCATION T1 "
            Conns.Cmd.CommandText += "ORDER BY T1.LOC_ID"

            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader
                While Conns.Rdr.Read
                    Bld = Nothing
                    Bld.Loc_Id = Conns.Rdr(0)
                    Bld.Bed_No = Conns.Rdr(1)
                    Bld.Room_No = Conns.Rdr(2)
                    Bld.Floor_No = Conns.Rdr(3)
                    Bld.Building_No = Conns.Rdr(4)

                    cfg_struct.location_lst.Add(Bld)
                End While
                Conns.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try


            Conns.Cmd.CommandText = "SELECT UNIT_ID, UNIT_NAME FROM UNIT T1 "
            Conns.Cmd.CommandText += "ORDER BY T1.UNIT_ID"

            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader
                While Conns.Rdr.Read
                    Unit = Nothing
                    Unit.Unit_Id = Conns.Rdr(0)
                    Unit.Unit_Name = Conns.Rdr(1)

                    cfg_struct.unit_lst.Add(Unit)
                End While
                Conns.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try


            ' The two mapping tables below are read with no ORDER BY, so their list order is
            ' whatever the database returns.
            Conns.Cmd.CommandText = "SELECT UNIT_ID, LOC_ID FROM LOCATION_BY_UNIT "

            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader
                While Conns.Rdr.Read
                    Loc_Unit = Nothing
                    Loc_Unit.Unit_Id = Conns.Rdr(0)
                    Loc_Unit.Loc_Id = Conns.Rdr(1)

                    cfg_struct.loc_unit_lst.Add(Loc_Unit)
                End While
                Conns.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try


            Conns.Cmd.CommandText = "SELECT UNIT_ID, USER_ID FROM USER_BY_UNIT "

            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader
                While Conns.Rdr.Read
                    User_Unit = Nothing
                    User_Unit.Unit_Id = Conns.Rdr(0)
                    User_Unit.User_Id = Conns.Rdr(1)

                    cfg_struct.user_unit_lst.Add(User_Unit)
                End While
                Conns.Rdr.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try

            ' Pharmacy-wide settings come from CMN_CONFIG after the older CONFIG table has been
            ' applied.
            Conns.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT FROM CMN_CONFIG "
            If LTC.Trim.Length > 0 Then
                Conns.Cmd.CommandText += " WHERE LTC = @LTC"
                ' The parameter collection is cleared before the add, so the command carries a
                ' single @LTC parameter instead of a second one with the same name.
                Conns.Cmd.Parameters.Clear()
                Conns.Cmd.Parameters.AddWithValue("@LTC", LTC)
            End If

            ' Rows are sorted by ITEM, then by VALUEINT. Repeated PHARMACIST rows are therefore
            ' appended in VALUEINT order. For any other repeated item, the row with the highest
            ' VALUEINT is read last and wins.
            Conns.Cmd.CommandText += " ORDER BY 1, 3"
            Dim vm As String
            Dim vc As String
            Dim vi As Integer

            Try
                Conns.Rdr = Conns.Cmd.ExecuteReader

            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conns.Cmd.CommandText, ex.Message)
                ' If this query fails, the error is reported through Send_Error instead of a
                ' message box. The jump skips the reading loop but still reaches the connection
                ' close.
                GoTo Dispose_Conns
            End Try
            While Conns.Rdr.Read
                vm = Conns.Rdr.Item(0).ToString
                vc = Conns.Rdr.Item(1).ToString
                vi = Conns.Rdr.Item(2)
                Select Case vm
                    Case "PHARMNAME"
                        cfg_struct.Common.Pharm_Name = vc
                    Case "PHARMADR1"
                        cfg_struct.Common.Pharm_Adr1 = vc
                    Case "PHARMADR2"
                        cfg_struct.Common.Pharm_Adr2 = vc
                    Case "PHARMCITY"
                        cfg_struct.Common.Pharm_City = vc
                    Case "PHARMSTATE"
                        cfg_struct.Common.Pharm_State = vc
                    Case "PHARM STATE PRINT"
                        cfg_struct.Common.Pharm_State_Print = vi
                    Case "PHARMZIP"
                        cfg_struct.Common.Pharm_Zip = vc
                    Case "PHARMPHONE"
                        cfg_struct.Common.Pharm_Phone = vc
                    Case "PHARM_EMAIL"
                        cfg_struct.Common.Pharm_eMail = vc
                    Case "PHARMFAX"
                        cfg_struct.Common.Pharm_Fax = vc
                    Case "PHARMACIST"
                        ' PHARMACIST is the only multi-valued item here; each row adds a name to
                        ' the list that Init_default_Dispenser_Config created empty.
                        cfg_struct.Common.Pharmacist.Add(vc)
                End Select
            End While
            Conns.Rdr.Close()

' Both the normal path and the failed-query jump close the connection here. Disposal then follows
' for every path, whether or not the connection opened.
Dispose_Conns:
            Conns.Conn.Close()
        End If
        Conns.Dispose()
        ' The schedule list is built only after all time, name and colour values are final, so
        ' database overrides are included.
        Set_Schedule_Lst()
        Return cfg_struct
    End Function

    ''' <summary>
    ''' Resets cfg_struct to fixed defaults: five schedule windows dated today, names, colours, a
    ''' retention period, process flags and empty lists. It is public, so it can also be called on
    ''' its own to discard loaded values.
    ''' </summary>
    Public Sub Init_default_Dispenser_Config()
        Dim dt As Date

        dt = Now()
        Dim final_time As String
        Dim short_date As String

        Dim exception_item As Non_SQL.Reason_struct = Nothing

        short_date = dt.ToShortDateString
        ' Each time is today's short date string joined with a clock time. For example, "EARLY"
        ' runs from 04:00:00 to 05:59:00 with its delay time at 05:30:00. The second and third
        ' windows' start and delay times are written without a leading zero, such as " 6:00:00".
        final_time = short_date & " 04:00:00"
        cfg_struct.start_time1 = final_time
        final_time = short_date & " 05:59:00"
        cfg_struct.end_time1 = final_time
        final_time = short_date & " 05:30:00"
        cfg_struct.delay_time1 = final_time
        final_time = short_date & " 6:00:00"
        cfg_struct.start_time2 = final_time
        final_time = short_date & " 10:59:00"
        cfg_struct.end_time2 = final_time
        final_time = short_date & " 9:45:00"
        cfg_struct.delay_time2 = final_time
        final_time = short_date & " 11:00:00"
        cfg_struct.start_time3 = final_time
        final_time = short_date & " 15:59:00"
        cfg_struct.end_time3 = final_time
        final_time = short_date & " 14:45:00"
        cfg_struct.delay_time3 = final_time
        final_time = short_date & " 16:00:00"
        cfg_struct.start_time4 = final_time
        final_time = short_date & " 20:59:00"
        cfg_struct.end_time4 = final_time
        final_time = short_date & " 19:45:00"
        cfg_struct.delay_time4 = final_time
        final_time = short_date & " 21:00:00"
        cfg_struct.start_time5 = final_time
        final_time = short_date & " 23:59:00"
        cfg_struct.end_time5 = final_time
        final_time = short_date & " 23:15:00"
        cfg_struct.delay_time5 = final_time

        ' A display_time_format of 0 stays in effect unless a DISPLAY_TIME_FORMAT row in CONFIG
        ' replaces it.
        cfg_struct.display_time_format = 0

        cfg_struct.schedule_name1 = "EARLY"
        cfg_struct.schedule_name2 = "MORNING"
        cfg_struct.schedule_name3 = "NOON"
        cfg_struct.schedule_name4 = "EVENING"
        cfg_struct.schedule_name5 = "BEDTIME"

        ' Colours are stored as packed ARGB integers, the same form as SCHEDULE_COLOR VALUEINT
        ' values from CONFIG. FromArgb with three components gives full alpha 255.
        cfg_struct.schedule_color1 = Color.FromArgb(246, 225, 245).ToArgb
        cfg_struct.schedule_color2 = Color.FromArgb(255, 255, 128).ToArgb
        cfg_struct.schedule_color3 = Color.White.ToArgb
        cfg_struct.schedule_color4 = Color.FromArgb(255, 128, 0).ToArgb
        cfg_struct.schedule_color5 = Color.LightSkyBlue.ToArgb

        exception_item = Nothing
        exception_item.reason_txt = "Other"
        exception_item.mandatory_reason = "Y"
        exception_item.reason_acronym = ""
        ' The index 999 places "Other" at the end of each reason list, and the sorted inserts in
        ' Load_Dispenser_Config put new reasons ahead of it. "Other" is marked mandatory ("Y") and
        ' has an empty acronym.
        exception_item.reason_index = 999
        cfg_struct.exception_lst = New LinkedList(Of Non_SQL.Reason_struct)
        cfg_struct.exception_lst.AddLast(exception_item)

        cfg_struct.prn_reason_lst = New LinkedList(Of Non_SQL.Reason_struct)
        ' The same "Other" value seeds the print-reason list, so both lists start with one
        ' identical entry.
        cfg_struct.prn_reason_lst.AddLast(exception_item)

        cfg_struct.schedule_lst = New List(Of Non_SQL.Schedule_struct)
        cfg_struct.location_lst = New List(Of Non_SQL.Location_Struct)
        cfg_struct.unit_lst = New List(Of Non_SQL.Unit_Struct)
        cfg_struct.loc_unit_lst = New List(Of Non_SQL.Loc_By_Unit_Struct)
        cfg_struct.user_unit_lst = New List(Of Non_SQL.User_By_Unit_Struct)
        ' Retention_Period defaults to 370 until a RETENTION_PERIOD row supplies ValueInt.
        cfg_struct.Retention_Period = 370
        cfg_struct.other_med_process = "N"
        ' The default last generation date is 14 days before now, in yyyy-MM-dd form. For example,
        ' a load on 2024-03-20 gives "2024-03-06".
        cfg_struct.last_other_gen_date = Format(DateTime.Now.AddDays(-14), "yyyy-MM-dd")
        cfg_struct.unit_management_process = "N"

        ' The pharmacist list is recreated here so that PHARMACIST rows from each load do not add
        ' to names from an earlier one. The other pharmacy fields start empty, and
        ' Pharm_State_Print starts at 0.
        cfg_struct.Common.Pharmacist = New List(Of String)
        cfg_struct.Common.Pharm_Adr1 = ""
        cfg_struct.Common.Pharm_Adr2 = ""
        cfg_struct.Common.Pharm_City = ""
        cfg_struct.Common.Pharm_eMail = ""
        cfg_struct.Common.Pharm_Fax = ""
        cfg_struct.Common.Pharm_Name = ""
        cfg_struct.Common.Pharm_Phone = ""
        cfg_struct.Common.Pharm_State = ""
        cfg_struct.Common.Pharm_State_Print = 0
        cfg_struct.Common.Pharm_Zip = ""

    End Sub

End Class
