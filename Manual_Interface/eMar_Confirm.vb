' Drives a three-tab form over the PACK table in the eMAR MySQL database. Tab 0 lists unconfirmed
' packs (STATUS 'N') to confirm, tab 1 lists confirmed packs (STATUS 'C') starting today or later
' to cancel back to 'N', and tab 2 lists both kinds for permanent deletion. Each Fill_Grid method
' rebuilds its grid in one fixed column layout that the constants below index into, with the
' selection flag in column 0, and each Set_*_Buttons method derives button states from those
' flags. Confirmation runs through Set_Pack_Confirmed, which uses Pack_Match to find older
' overlapping packs and may defer to the Repacks_Confirm dialog. Confirmations, cancels and
' deletes are mirrored to the cloud database through Publish_Pack_to_Cloud, and cancels and
' deletes can also write a PACK_EVENT row.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Public Class eMAR_Confirm
    ''' <summary>
    ''' Column indexes into the rows that the three Fill_Grid methods add: 1 holds PACK_GUID, 8
    ''' PACK_ID, 9 the status text and 10 the LTC value. LTC_Loc is also passed to Thread.Sleep in
    ''' the write paths, which pauses the UI thread for 10 milliseconds.
    ''' </summary>
    Const Guid_Loc As Integer = 1
    Const Pack_id_Loc As Integer = 8
    Const LTC_Loc As Integer = 10
    Const Status_Loc As Integer = 9


    Dim MySQL_Auth As Common.SQL_Cls.DBMS_Auth_Struc = Common.Load_MySql_Auth()




    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Auto_Logoff_Timer()
        ' When the form was opened with ShowDialog, setting DialogResult already ends the dialog,
        ' and the caller receives OK; the explicit Close also covers a form opened with Show.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Mirrors OK_Button_Click but returns Cancel to a ShowDialog caller.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1 from every PACK row whose STATUS is 'N', ordered by LTC, name,
    ''' PRINT_TMST and PACK_ID. Each row starts unselected (column 0 = 0) with status text 'To
    ''' Confirm'. A failed connection leaves the grid empty. A query error is shown in a message
    ''' box, and rows added before the error stay. Focus then goes to TextBox1, the confirm search
    ''' box.
    ''' </summary>
    Public Sub Fill_Grid_To_Confirm()

        ' SQL_Connectors carries the connection, command and reader used below. It is disposed at
        ' the end whether or not the connection opened.
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)

        DataGridView1.Rows.Clear()

        Dim FcID As String = ""
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            MySql_Conn.Cmd.CommandText = "  SELECT PACK_GUID, LASTNAME, FIRSTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, PRINT_TYPE, CALL_TSTMP, STATUS, PACK_ID, IDNO, LTC "
            MySql_Conn.Cmd.CommandText += " FROM PACK "
            MySql_Conn.Cmd.CommandText += " WHERE STATUS = 'N'"
            MySql_Conn.Cmd.CommandText += " ORDER BY LTC, LASTNAME, FIRSTNAME, PRINT_TMST, PACK_ID"
            Try
                MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                While MySql_Conn.Rdr.Read
                    Dim St As String = "To Confirm"
                    FcID = ""
                    ' Maps the pack's LTC value (reader column 11) to a facility ID by scanning
                    ' Config.Common.Facilities for an equal Facility_GUID. If several facilities
                    ' match, the last one wins, and no match leaves FcID empty.
                    For i As Integer = 0 To Config.Common.Facilities.Count - 1
                        If Config.Common.Facilities(i).Facility_GUID = MySql_Conn.Rdr(11).ToString Then FcID = Config.Common.Facilities(i).Facility_ID
                    Next
                    ' Column layout: 0 selection flag, 1 PACK_GUID, 2 facility ID, 3 'LAST,FIRST',
                    ' 4 CALL_TSTMP text, 5 PRINT_TYPE, 6 and 7 DATE_DEBUT and DATE_FIN as
                    ' yyyy-MM-dd after REturn_Date, 8 PACK_ID, 9 status text, 10 raw LTC. The
                    ' constants, the search handlers, the sort handler and Delete_Execute_Click
                    ' all read these positions, so the three Fill_Grid methods must keep them
                    ' identical.
                    DataGridView1.Rows.Add(0, CStr(MySql_Conn.Rdr(0).ToString).Trim, FcID, CStr(MySql_Conn.Rdr(1).ToString).Trim & "," & CStr(MySql_Conn.Rdr(2).ToString).Trim, MySql_Conn.Rdr(7).ToString.Trim, CStr(MySql_Conn.Rdr(6).ToString).Trim, Format(REturn_Date(CStr(MySql_Conn.Rdr(4).ToString), #12/31/2099#), "yyyy-MM-dd"), Format(REturn_Date(CStr(MySql_Conn.Rdr(5).ToString), #12/31/2099#), "yyyy-MM-dd"), CStr(MySql_Conn.Rdr(9).ToString), St, CStr(MySql_Conn.Rdr(11).ToString))
                End While
                MySql_Conn.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            MySql_Conn.Conn.Close()
        End If
        MySql_Conn.Dispose()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Same shape as Fill_Grid_To_Confirm, but for DataGridView2. It lists confirmed packs (STATUS
    ''' 'C') with status text 'Confirmed' and leaves focus on the cancel search box.
    ''' </summary>
    Public Sub Fill_Grid_Confirmed()

        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)

        DataGridView2.Rows.Clear()

        Dim FcID As String = ""
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            MySql_Conn.Cmd.CommandText = "  SELECT PACK_GUID, LASTNAME, FIRSTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, PRINT_TYPE, CALL_TSTMP, STATUS, PACK_ID, IDNO, LTC "
            MySql_Conn.Cmd.CommandText += " FROM PACK "
            MySql_Conn.Cmd.CommandText += " WHERE STATUS = 'C'"
            ' Dates are embedded as yyyy-MM-dd strings of the local clock. If today is the 10th, a
            ' confirmed pack starting on the 9th is not listed, while one starting on the 10th is.
            ' The PRN alternative admits packs whose DATE_DEBUT is tomorrow or later.
            MySql_Conn.Cmd.CommandText += " AND ((DATE_DEBUT >= '" & Format(Now, "yyyy-MM-dd") & "')"
            MySql_Conn.Cmd.CommandText += " OR  (DATE_DEBUT >= '" & Format(Now.AddDays(1), "yyyy-MM-dd") & "' AND PRINT_TYPE = 'PRN'))"
            MySql_Conn.Cmd.CommandText += " ORDER BY LTC, LASTNAME, FIRSTNAME, PRINT_TYPE, PACK_ID"
            Try
                MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                While MySql_Conn.Rdr.Read
                    Dim St As String = "Confirmed"
                    FcID = ""
                    For i As Integer = 0 To Config.Common.Facilities.Count - 1
                        If Config.Common.Facilities(i).Facility_GUID = MySql_Conn.Rdr(11).ToString Then FcID = Config.Common.Facilities(i).Facility_ID
                    Next
                    DataGridView2.Rows.Add(0, CStr(MySql_Conn.Rdr(0).ToString).Trim, FcID, CStr(MySql_Conn.Rdr(1).ToString).Trim & "," & CStr(MySql_Conn.Rdr(2).ToString).Trim, MySql_Conn.Rdr(7).ToString.Trim, CStr(MySql_Conn.Rdr(6).ToString).Trim, Format(REturn_Date(CStr(MySql_Conn.Rdr(4).ToString), #12/31/2099#), "yyyy-MM-dd"), Format(REturn_Date(CStr(MySql_Conn.Rdr(5).ToString), #12/31/2099#), "yyyy-MM-dd"), CStr(MySql_Conn.Rdr(9).ToString), St, CStr(MySql_Conn.Rdr(11).ToString))
                End While
                MySql_Conn.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            MySql_Conn.Conn.Close()
        End If
        MySql_Conn.Dispose()
        Cancel_Pack_Search_TextBox.Focus()
    End Sub
    ''' <summary>
    ''' Lists both confirmed and unconfirmed packs in DataGridView3, with status text 'Confirmed' or
    ''' 'Not Confirmed' taken from STATUS. Delete_Execute_Click later reads that text in column 9 to
    ''' decide whether to log a 'DP' event.
    ''' </summary>
    Public Sub Fill_Grid_Can_Be_Deleted()
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)

        DataGridView3.Rows.Clear()

        Dim FcID As String = ""
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            MySql_Conn.Cmd.CommandText = "SELECT PACK_GUID, LASTNAME, FIRSTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, PRINT_TYPE, CALL_TSTMP, STATUS, PACK_ID, IDNO, LTC "
            MySql_Conn.Cmd.CommandText += "FROM PACK "
            MySql_Conn.Cmd.CommandText += "WHERE STATUS IN ('C','N') "
            MySql_Conn.Cmd.CommandText += "ORDER BY LTC, LASTNAME, FIRSTNAME, PRINT_TYPE, PACK_ID"
            Try
                MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                ' St is declared outside the loop and is only assigned for 'C' or 'N'. The WHERE
                ' clause admits only those two values, so every row gets one of the two texts.
                Dim St As String
                While MySql_Conn.Rdr.Read
                    If MySql_Conn.Rdr(8).ToString = "C" Then
                        St = "Confirmed"
                    ElseIf MySql_Conn.Rdr(8).ToString = "N" Then
                        St = "Not Confirmed"
                    End If
                    FcID = ""
                    For i As Integer = 0 To Config.Common.Facilities.Count - 1
                        If Config.Common.Facilities(i).Facility_GUID = MySql_Conn.Rdr(11).ToString Then FcID = Config.Common.Facilities(i).Facility_ID
                    Next
                    DataGridView3.Rows.Add(0, CStr(MySql_Conn.Rdr(0).ToString).Trim, FcID, CStr(MySql_Conn.Rdr(1).ToString).Trim & "," & CStr(MySql_Conn.Rdr(2).ToString).Trim, MySql_Conn.Rdr(7).ToString.Trim, CStr(MySql_Conn.Rdr(6).ToString).Trim, Format(REturn_Date(CStr(MySql_Conn.Rdr(4).ToString), #12/31/2099#), "yyyy-MM-dd"), Format(REturn_Date(CStr(MySql_Conn.Rdr(5).ToString), #12/31/2099#), "yyyy-MM-dd"), CStr(MySql_Conn.Rdr(9).ToString), St, MySql_Conn.Rdr(11).ToString)
                End While
                MySql_Conn.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            MySql_Conn.Conn.Close()
        End If
        MySql_Conn.Dispose()
        Delete_Pack_Search_TextBox.Focus()
    End Sub
    ''' <summary>
    ''' Sets the flag to 1 on every row whose GUID cell is not LightGray, then recomputes the button
    ''' states. Only the in-memory flags change; nothing is written to the database.
    ''' </summary>
    Private Sub Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_All.Click
        Reset_Auto_Logoff_Timer()
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(1).Style.BackColor <> Color.LightGray Then
                DataGridView1.Rows(i).Cells(0).Value = 1

            End If
        Next
        Set_Confirm_Buttons()
    End Sub

    ''' <summary>
    ''' Calls Set_Pack_Confirmed for each selected row and counts those that return True, then
    ''' reloads the grid so that confirmed packs drop out. Any single pack can open the
    ''' Repacks_Confirm dialog in the middle of the loop. A dialog answer other than OK makes that
    ''' pack count as not confirmed.
    ''' </summary>
    Private Sub Confirm_Delivery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Confirm_Dlv_Btn.Click
        Reset_Auto_Logoff_Timer()
        Dim Count As Integer = 0
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If CInt(DataGridView1.Rows(i).Cells(0).Value) = 1 Then

                If Set_Pack_Confirmed(DataGridView1.Rows(i).Cells(1).Value.ToString, DataGridView1.Rows(i).Cells(Pack_id_Loc).Value.ToString) Then Count += 1
                ' Progress is the row index as a percentage of all rows and is updated only at
                ' selected rows. With 4 rows, selecting the last one gives 3/4*100 = 75, which is
                ' why 100 is set after the loop.
                ProgressBar1.Value = (CDbl(i) / CDbl(DataGridView1.RowCount)) * 100
                Common.DoEvents()
            End If
        Next
        ProgressBar1.Value = 100
        ProgressBar1.Visible = False
        MsgBox(Count.ToString & " Packs Confirmed !")

        Fill_Grid_To_Confirm()

    End Sub
    ''' <summary>
    ''' Cancels one pack by GUID: it sets STATUS back to 'N', reads the pack's LTC and PACK_ID, logs
    ''' a 'CP' event in PACK_EVENT and reports the outcome in Cancel_Msg. The cloud delete is
    ''' published only when the update changed at least one row, so an unknown GUID leaves the cloud
    ''' alone. It is still published if the event insert fails afterwards, because Count was already
    ''' incremented.
    ''' </summary>
    Private Sub Set_Pack_Cancelled(ByVal PACK_Guid As String)
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Count As Integer = 0
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            ' The single @PACK_GUID parameter is shared by the update, the select and the insert.
            ' @LTC and @PACK_ID are added only after the select, because their values come from
            ' it.
            MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_GUID", PACK_Guid)
            Try
                MySql_Conn.Cmd.CommandText = "UPDATE PACK "
                MySql_Conn.Cmd.CommandText += " SET STATUS = 'N'"
                MySql_Conn.Cmd.CommandText += " WHERE PACK_GUID = @PACK_GUID"
                Try
                    Count += MySql_Conn.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    ' Rethrows to the outer Catch, so an update failure skips the select and the
                    ' insert and shows the error message instead.
                    Throw
                End Try
                ' Runs after the update, which changes only STATUS, so the row can still be read.
                ' If no row comes back, the event is written with empty LTC and PACK_ID.
                MySql_Conn.Cmd.CommandText = "SELECT LTC, PACK_ID FROM PACK WHERE PACK_GUID = @PACK_GUID"
                Dim LTC_str As String = ""
                Dim Pack_ID_Str As String = ""
                MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                If MySql_Conn.Rdr.Read Then
                    LTC_str = MySql_Conn.Rdr(0).ToString
                    Pack_ID_Str = MySql_Conn.Rdr(1).ToString
                End If
                MySql_Conn.Rdr.Close()

                MySql_Conn.Cmd.Parameters.AddWithValue("@LTC", LTC_str)
                MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_ID", Pack_ID_Str)
                MySql_Conn.Cmd.CommandText = "INSERT INTO PACK_EVENT (LTC, PACK_GUID, EVENT_TSTMP, EVENT, PACK_ID) VALUES ("
                MySql_Conn.Cmd.CommandText += "@LTC,"
                MySql_Conn.Cmd.CommandText += "@PACK_GUID,"
                MySql_Conn.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & "',"
                MySql_Conn.Cmd.CommandText += "'CP',"
                MySql_Conn.Cmd.CommandText += "@PACK_ID)"
                MySql_Conn.Cmd.ExecuteNonQuery()

                Cancel_Msg.Text = "Pack Cancelled Successfully"
                System.Threading.Thread.Sleep(LTC_Loc)
            Catch ex As Exception
                Cancel_Msg.Text = "ERROR Cancelling Pack"
                MsgBox("Error : " & ex.Message)
            End Try
            MySql_Conn.Conn.Close()
        End If
        If Count > 0 Then Publish_Pack_to_Cloud(PACK_Guid, "DELETE")
        MySql_Conn.Dispose()
    End Sub
    ''' <summary>
    ''' Confirms one pack and returns whether it counts as confirmed. It reads the pack's patient
    ''' (IDNO), dates, PRINT_TYPE, PRINT_INFO and PRINT_TMST. It then counts confirmed packs for the
    ''' same patient that cover its start date, share its type and info and were printed earlier,
    ''' and puts those that Pack_Match judges equivalent into Repacks_Confirm.GUID_List. If any were
    ''' collected, the Repacks_Confirm dialog is shown and this method writes no status itself.
    ''' Otherwise it sets STATUS 'C' and CALL_TSTMP. A True result publishes 'ADD' to the cloud.
    ''' </summary>
    Private Function Set_Pack_Confirmed(ByVal PACK_Guid As String, ByVal PACK_ID As String) As Boolean
        ' Starts True and is cleared only by a failed connection, a non-OK dialog result or an
        ' exception during the update. An update that matches no row still returns True and still
        ' publishes.
        Dim Success As Boolean = True
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Count As Integer = 0

        Dim Pack_Start_Date As Date = Today
        Dim Pack_End_Date As Date = Today
        Dim Pack_Print_Type As String = ""
        Dim Pack_Print_Info As String = ""
        ' These defaults remain when the GUID has no PACK row. Patient_ID then stays -1 and both
        ' dates stay Today, so the overlap queries below run for IDNO -1.
        Dim Pack_Print_Tmst As String = "2099"
        Dim Pack_Print_Tmst_DTe As Date = #1/1/2099#
        Dim Patient_ID As Integer = -1
        Dim old_Packs_Needing_Closure As Integer = 0
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_GUID", PACK_Guid)

            'First get all the details of the pack to be confirmed, buildup informattion required to verify if multiple packs need to be terminated

            Repacks_Confirm.GUID_List.Clear()
            MySql_Conn.Cmd.CommandText = "SELECT IDNO, DATE_DEBUT, DATE_FIN, PRINT_TYPE, PRINT_INFO, PRINT_TMST FROM PACK WHERE PACK_GUID = @PACK_GUID"
            ' This reader and the overlap queries after it are outside any Try. Their exceptions
            ' leave the method and reach the calling handler.
            MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
            If MySql_Conn.Rdr.Read Then
                Patient_ID = CInt(MySql_Conn.Rdr(0))
                Pack_Start_Date = REturn_Date(CStr(MySql_Conn.Rdr(1).ToString), #12/31/2099#)
                Pack_End_Date = REturn_Date(CStr(MySql_Conn.Rdr(2).ToString), #12/31/2099#)
                Pack_Print_Type = CStr(MySql_Conn.Rdr(3).ToString)
                Pack_Print_Info = CStr(MySql_Conn.Rdr(4).ToString)
                Pack_Print_Tmst = Common.Return_TimeStamp(MySql_Conn.Rdr, 5)
                Pack_Print_Tmst_DTe = REturn_Date(Pack_Print_Tmst, #12/31/2099#).AddHours(-1)     '            'Pack_Print_Tmst is set to one hours before, to allow confirmation of repacks....i.e. When repack is triggered from Zentaza Software to the Cloud, an inprocess pack will be created...it's Print_tmst should be < then current Pack_tmst
            End If
            MySql_Conn.Rdr.Close()
            MySql_Conn.Cmd.Parameters.AddWithValue("@PRINT_TYPE", Pack_Print_Type)
            MySql_Conn.Cmd.Parameters.AddWithValue("@PRINT_INFO", Pack_Print_Info)

            'Find is the Confirmation of this Pack renders other packs either OBSOLETE or Possible duplicate that can be removed.
            'Determine if there are other CURRENT Packs that are >= to PACK ID - 5 and WITH DATE_FIN > NOW
            'Obsolete = a pack with a ID lesser + than more then 5 then the one currently being confirmed, with same print_type, 

            'check if another PACH exist as Current, if so, check if on PH add exists a pack with same pachID and same print_type with an End_date < than current pack.

            'Obsolete = if NOW til PACK END DATE for PACK with ID <=5 less than PACK ID BEING CONFIRMED > 0
            MySql_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM PACK WHERE STATUS = 'C' AND IDNO = " & Patient_ID.ToString & " AND DATE_FIN > '" & Format(Pack_Start_Date, "yyyy-MM-dd") & "' AND PRINT_TYPE = @PRINT_TYPE"
            MySql_Conn.Cmd.CommandText += " AND '" & Format(Pack_Start_Date, "yyyy-MM-dd") & "' BETWEEN DATE_DEBUT AND  DATE_FIN " 'Pack falls within current DATE FIN in another pack (ONLY CONCERNED WITH DATE_FIN not in anoter pack..if any, then Pack in DB as wider range...less then Current Pack to be confirmed
            ' Only packs printed more than an hour before this one are counted. For a pack printed
            ' at 14:30 the cut-off is 13:30, so a pack printed at 14:00 is ignored while one
            ' printed at 13:00 is considered.
            MySql_Conn.Cmd.CommandText += " AND PRINT_TMST <'" & Format(Pack_Print_Tmst_DTe, "yyyy-MM-dd HH:mm:ss.ff") & "' "
            MySql_Conn.Cmd.CommandText += " AND PRINT_INFO = @PRINT_INFO" 'A repack of an existing Currently active Pack can have the same start date, when the actual Packs need to be the same Type (PRN...or SCH), 
            '                                                                                                            to make sure this is not an exising repacked pack with the most current data (SOW)
            '                                                                                                            a pack can only be repacked while on the "InProcess", therefore, it's print type will always be different then the SOW type and will always be the most current (Not the one with more history)
            old_Packs_Needing_Closure = CInt(MySql_Conn.Cmd.ExecuteScalar)
            ' The candidate list is built only when the count is non-zero. The list query adds
            ' PRINT_TYPE <> 'PRN' and uses BETWEEN instead of DATE_FIN > start. A PRN pack can
            ' therefore make the count non-zero yet never be offered, and a pack ending exactly on
            ' the start date can be listed without having been counted.
            If old_Packs_Needing_Closure > 0 Then
                MySql_Conn.Cmd.CommandText = "SELECT PACK_GUID, PACK_ID FROM PACK WHERE STATUS = 'C' AND IDNO = " & Patient_ID.ToString    'CHECK PACK_ID used to determine if the Pack should be KEPT or CAN be deleted
                MySql_Conn.Cmd.CommandText += " AND '" & Format(Pack_Start_Date, "yyyy-MM-dd") & "' BETWEEN DATE_DEBUT AND  DATE_FIN "       'Pack falls within current DATE FIN in another pack (ONLY CONCERNED WITH DATE_FIN not in anoter pack..if any, then Pack in DB as wider range...less then Current Pack to be confirmed
                MySql_Conn.Cmd.CommandText += " AND PRINT_TMST <'" & Format(Pack_Print_Tmst_DTe, "yyyy-MM-dd HH:mm:ss.ff") & "' "
                MySql_Conn.Cmd.CommandText += " AND PRINT_TYPE = @PRINT_TYPE"
                MySql_Conn.Cmd.CommandText += " AND PRINT_TYPE <> 'PRN'"
                MySql_Conn.Cmd.CommandText += " AND PRINT_INFO = @PRINT_INFO"
                MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                While MySql_Conn.Rdr.Read
                    ' Only candidates whose PACK_ID is more than 5 away are compared. When
                    ' confirming PACK_ID 120, candidate 113 (difference 7) goes to Pack_Match,
                    ' while 117 (difference 3) is skipped and never offered. Pack_Match opens its
                    ' own connection, so it can run while this reader holds the current one. CInt
                    ' throws if either PACK_ID is not numeric.
                    If Math.Abs(CInt(PACK_ID) - CInt(MySql_Conn.Rdr(1).ToString)) > 5 Then
                        'Pack's match ONLY in time but now based on PACK_ID, uncertainty that if this is an obsolete pack to be removed or if both packs should be kept. 
                        If Pack_Match(PACK_Guid, CStr(MySql_Conn.Rdr(0).ToString)) Then Repacks_Confirm.GUID_List.Add(CStr(MySql_Conn.Rdr(0).ToString))
                    End If
                End While
                MySql_Conn.Rdr.Close()

            End If

            ' Repacks_Confirm receives the new GUID and the collected list through its shared
            ' members. Its work happens inside the ShowDialog call, and only its DialogResult
            ' comes back to decide Success.
            If Repacks_Confirm.GUID_List.Count > 0 Then
                'display a form to confirm if these other Packs should be declared as obsolete or too close for comfort to the Pack being confirmed and Keep or Delete;
                'Users are given a choice to delete, allows to keep in case image is not close enough and a REpack would be in order....
                'Since that on Zentaza Beacon, we do not have a pack GUID but rather an ID and a print_TMST, there could be cases where a User fails to keep a pack but it is Active. (this is applicable to the current pack only)
                Repacks_Confirm.New_PACK_Guid = PACK_Guid
                If Repacks_Confirm.ShowDialog() <> DialogResult.OK Then Success = False

            Else
                MySql_Conn.Cmd.CommandText = "UPDATE PACK "
                ' CALL_TSTMP is stamped with the local time of confirmation. It is the value shown
                ' in grid column 4 and ordered by DataGridView1_SortCompare.
                MySql_Conn.Cmd.CommandText += " SET STATUS = 'C', CALL_TSTMP = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & "'"
                MySql_Conn.Cmd.CommandText += " WHERE PACK_GUID = @PACK_GUID"
                Try
                    Count += MySql_Conn.Cmd.ExecuteNonQuery
                    System.Threading.Thread.Sleep(LTC_Loc)
                Catch ex As Exception
                    MsgBox("Error Confirming Pack ID :" & PACK_ID & " : " & ex.Message)
                    Success = False
                End Try

            End If
            MySql_Conn.Conn.Close()

        Else
            Success = False
        End If
        ' Publishing happens after the local connection is closed, both after a dialog OK and
        ' after a direct update.
        If Success Then

            Publish_Pack_to_Cloud(PACK_Guid, "ADD")

        End If

        MySql_Conn.Dispose()
        Return Success
    End Function


    ''' <summary>
    ''' Selects the first tab and fills it directly. Assigning the index a tab control already has
    ''' raises no SelectedIndexChanged, so the explicit fill covers that case.
    ''' </summary>
    Private Sub eMAR_Confirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DataGridView1.Rows.Clear()
        ProgressBar1.Visible = False
        TabControl.SelectedIndex = 0
        Fill_Grid_To_Confirm()
        Set_Confirm_Buttons()
    End Sub

    ''' <summary>
    ''' Derives DataGridView1's button states from column 0. Select_All is disabled when every flag
    ''' is non-zero or every selection cell is LightGray. Clear is enabled only when a row is
    ''' selected and not every cell is LightGray. Confirm_Dlv_Btn is enabled when any flag is 1. An
    ''' empty grid disables all three buttons.
    ''' </summary>
    Public Sub Set_Confirm_Buttons()
        Dim AllDeSelected As Boolean = True
        Dim AllSelected As Boolean = True
        Dim Associated As Boolean = True
        Dim Selected As Boolean = False

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells(0).Value = 0 Then AllSelected = False
            If DataGridView1.Rows(i).Cells(0).Value = 1 Then Selected = True : Associated = False
            If DataGridView1.Rows(i).Cells(0).Style.BackColor <> Color.LightGray Then AllDeSelected = False
        Next

        If AllSelected = True Then
            Select_All.Enabled = False
        Else
            Select_All.Enabled = True
        End If
        If AllDeSelected = True Then
            Clear.Enabled = False
            Select_All.Enabled = False
        Else
            Clear.Enabled = True
        End If

        If Associated = True Or AllDeSelected = True Then
            Clear.Enabled = False
        Else
            Clear.Enabled = True
        End If

        If Selected = True Then
            Confirm_Dlv_Btn.Enabled = True
        Else
            Confirm_Dlv_Btn.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Applies the same rules as Set_Confirm_Buttons to DataGridView2 and the cancel tab's select,
    ''' clear and Dlv_Cancel buttons.
    ''' </summary>
    Public Sub Set_Cancel_Buttons()
        Dim AllDeSelected As Boolean = True
        Dim AllSelected As Boolean = True
        Dim Associated As Boolean = True
        Dim Selected As Boolean = False

        For i As Integer = 0 To DataGridView2.Rows.Count - 1
            If DataGridView2.Rows(i).Cells(0).Value = 0 Then AllSelected = False
            If DataGridView2.Rows(i).Cells(0).Value = 1 Then Selected = True : Associated = False
            If DataGridView2.Rows(i).Cells(0).Style.BackColor <> Color.LightGray Then AllDeSelected = False
        Next

        If AllSelected = True Then
            Cancel_Select_Btn.Enabled = False
        Else
            Cancel_Select_Btn.Enabled = True
        End If
        If AllDeSelected = True Then
            Cancel_Clr_Btn.Enabled = False
            Cancel_Select_Btn.Enabled = False

        Else
            Cancel_Clr_Btn.Enabled = True
        End If

        If Associated = True Or AllDeSelected = True Then
            Cancel_Clr_Btn.Enabled = False
        Else
            Cancel_Clr_Btn.Enabled = True
        End If

        If Selected = True Then
            Dlv_Cancel_Btn.Enabled = True
        Else
            Dlv_Cancel_Btn.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Applies the same rules to DataGridView3, except that the final clear check looks only at
    ''' Associated. Delete_Clr_Button is therefore enabled whenever any row is selected, even if
    ''' every selection cell is LightGray.
    ''' </summary>
    Public Sub Set_Delete_Buttons()
        Dim AllDeSelected As Boolean = True
        Dim AllSelected As Boolean = True
        Dim Associated As Boolean = True
        Dim Selected As Boolean = False

        For i As Integer = 0 To DataGridView3.Rows.Count - 1
            If DataGridView3.Rows(i).Cells(0).Value = 0 Then AllSelected = False
            If DataGridView3.Rows(i).Cells(0).Value = 1 Then Selected = True : Associated = False
            If DataGridView3.Rows(i).Cells(0).Style.BackColor <> Color.LightGray Then AllDeSelected = False
        Next

        If AllSelected = True Then
            Delete_Select_All_Button.Enabled = False
        Else
            Delete_Select_All_Button.Enabled = True
        End If
        If AllDeSelected = True Then
            Delete_Clr_Button.Enabled = False
            Delete_Select_All_Button.Enabled = False

        Else
            Delete_Clr_Button.Enabled = True
        End If

        If Associated = True Then
            Delete_Clr_Button.Enabled = False
        Else
            Delete_Clr_Button.Enabled = True
        End If

        If Selected = True Then
            Delete_Execute.Enabled = True
        Else
            Delete_Execute.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Toggles the clicked row's flag in column 0 and never sets it on a LightGray cell. Clicks on
    ''' other columns or on the header row (RowIndex -1) change nothing, but the buttons are still
    ''' refreshed.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Reset_Auto_Logoff_Timer()
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            If CInt(DataGridView1.Rows(e.RowIndex).Cells(0).Value) = 1 Then
                DataGridView1.Rows(e.RowIndex).Cells(0).Value = 0
            Else
                If DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor <> Color.LightGray Then
                    DataGridView1.Rows(e.RowIndex).Cells(0).Value = 1
                End If
            End If
        End If
        Set_Confirm_Buttons()
    End Sub
    ''' <summary>
    ''' Cancel-tab counterpart of DataGridView1_CellClick; it refreshes through Set_Cancel_Buttons.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        Reset_Auto_Logoff_Timer()
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            If CInt(DataGridView2.Rows(e.RowIndex).Cells(0).Value) = 1 Then
                DataGridView2.Rows(e.RowIndex).Cells(0).Value = 0
            Else
                If DataGridView2.Rows(e.RowIndex).Cells(0).Style.BackColor <> Color.LightGray Then
                    DataGridView2.Rows(e.RowIndex).Cells(0).Value = 1
                End If
            End If
        End If
        Set_Cancel_Buttons()
    End Sub

    ''' <summary>
    ''' Delete-tab counterpart of DataGridView1_CellClick; it refreshes through Set_Delete_Buttons.
    ''' </summary>
    Private Sub DataGridView3_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView3.CellClick
        Reset_Auto_Logoff_Timer()
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            If CInt(DataGridView3.Rows(e.RowIndex).Cells(0).Value) = 1 Then
                DataGridView3.Rows(e.RowIndex).Cells(0).Value = 0
            Else
                If DataGridView3.Rows(e.RowIndex).Cells(0).Style.BackColor <> Color.LightGray Then
                    DataGridView3.Rows(e.RowIndex).Cells(0).Value = 1
                End If
            End If
        End If
        Set_Delete_Buttons()
    End Sub


    ''' <summary>
    ''' All three grids get the form size minus 280 in width and 100 in height, so a 1200x800 form
    ''' gives 920x700 grids. The progress bar takes the grid width and keeps its own height.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Reset_Auto_Logoff_Timer()
        Dim W As New Size
        W = MyBase.Size
        W.Height -= 100
        W.Width -= 280
        DataGridView1.Size = W
        DataGridView2.Size = W
        DataGridView3.Size = W
        W = DataGridView1.Size
        W.Height = ProgressBar1.Size.Height
        ProgressBar1.Size = W
    End Sub

    ''' <summary>
    ''' Writes 0 into every flag, LightGray rows included, then refreshes the buttons.
    ''' </summary>
    Private Sub Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear.Click
        Reset_Auto_Logoff_Timer()
        For i As Integer = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(i).Cells(0).Value = CInt(0)
        Next
        Set_Confirm_Buttons()
    End Sub
    ''' <summary>
    ''' Acts only once the text is exactly 32 characters long, so only a 32-character value can
    ''' match a GUID in column 1. The matching row is confirmed at once through Set_Pack_Confirmed,
    ''' with PACK_ID taken from column 8, and the grid is reloaded. Clearing the box afterwards
    ''' raises TextChanged again with length 0, which this check ignores.
    ''' </summary>
    Private Sub Confirm_Pack_Search_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Reset_Auto_Logoff_Timer()
        If TextBox1.Text.Length = 32 Then

            Confirm_Msg.Text = ""
            For i As Integer = 0 To DataGridView1.RowCount - 1
                ' A LightGray GUID cell produces 'Pack already Selected !' but the loop keeps
                ' scanning; only a normal match ends it with Exit For.
                If DataGridView1.Rows(i).Cells(1).Value = TextBox1.Text And DataGridView1.Rows(i).Cells(1).Style.BackColor = Color.LightGray Then
                    Confirm_Msg.Text = "Pack already Selected !"
                    Confirm_Msg.ForeColor = Color.Red
                ElseIf DataGridView1.Rows(i).Cells(1).Value = TextBox1.Text Then
                    DataGridView1.Rows(i).Cells(0).Value = 1
                    DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(0)
                    ' Confirm_Msg is set only on success. After a refused dialog or an update
                    ' error it stays empty, so the check after the loop reports 'Pack Not Found !'
                    ' for those cases too.
                    If Set_Pack_Confirmed(TextBox1.Text, DataGridView1.Rows(i).Cells(8).Value) Then
                        Confirm_Msg.Text = "Pack Confirmed !"
                        Confirm_Msg.ForeColor = Color.Green
                    End If
                    ' Reloading clears DataGridView1 while the loop index still points into it, so
                    ' Exit For has to follow immediately.
                    Fill_Grid_To_Confirm()
                    Exit For
                End If
            Next

            TextBox1.Text = ""
            If Confirm_Msg.Text = "" Then
                Confirm_Msg.Text = "Pack Not Found !"
                Confirm_Msg.ForeColor = Color.Red
            End If

        End If
    End Sub
    ''' <summary>
    ''' Cancels the scanned pack directly through Set_Pack_Cancelled when its GUID cell is not
    ''' LightGray and its flag is 0. A row already flagged 1 matches neither branch, so scanning it
    ''' ends with 'Pack Not Found !'.
    ''' </summary>
    Private Sub Cancel_Pack_Search_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Pack_Search_TextBox.TextChanged
        Reset_Auto_Logoff_Timer()
        If Cancel_Pack_Search_TextBox.Text.Length = 32 Then

            Cancel_Msg.Text = ""
            For i As Integer = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(i).Cells(1).Value = Cancel_Pack_Search_TextBox.Text And DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.LightGray Then
                    Cancel_Msg.Text = "Pack already Selected !"
                    Cancel_Msg.ForeColor = Color.Red
                ElseIf DataGridView2.Rows(i).Cells(1).Value = Cancel_Pack_Search_TextBox.Text And DataGridView2.Rows(i).Cells(0).Value = 0 Then
                    Cancel_Msg.Text = "Pack Selected !"
                    Cancel_Msg.ForeColor = Color.Green
                    DataGridView2.CurrentCell = DataGridView2.Rows(i).Cells(0)
                    Set_Pack_Cancelled(Cancel_Pack_Search_TextBox.Text)
                    ' Reloads after the write so that the cancelled pack, now STATUS 'N', leaves
                    ' the confirmed list. Exit For follows because the reload clears the rows
                    ' being iterated.
                    Fill_Grid_Confirmed()
                    Exit For
                End If
            Next
            Cancel_Pack_Search_TextBox.Text = ""
            If Cancel_Msg.Text = "" Then
                Cancel_Msg.Text = "Pack Not Found !"
                Cancel_Msg.ForeColor = Color.Red
            End If
            Set_Cancel_Buttons()


        End If
    End Sub

    ''' <summary>
    ''' Deletes the scanned pack at once through Set_Pack_Deleted, which shows its own count message
    ''' and reloads DataGridView3. The Fill_Grid_Can_Be_Deleted call in this handler then reloads
    ''' the grid a second time.
    ''' </summary>
    Private Sub Delete_Pack_Search_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Pack_Search_TextBox.TextChanged
        Reset_Auto_Logoff_Timer()
        If Delete_Pack_Search_TextBox.Text.Length = 32 Then

            Delete_Msg.Text = ""
            For i As Integer = 0 To DataGridView3.RowCount - 1
                If DataGridView3.Rows(i).Cells(1).Value = Delete_Pack_Search_TextBox.Text And DataGridView3.Rows(i).Cells(1).Style.BackColor = Color.LightGray Then
                    Delete_Msg.Text = "Pack already Selected !"
                    Delete_Msg.ForeColor = Color.Red

                ElseIf DataGridView3.Rows(i).Cells(1).Value = Delete_Pack_Search_TextBox.Text Then
                    DataGridView3.Rows(i).Cells(0).Value = 1
                    Delete_Msg.Text = "Pack Deletion Pending !"
                    Delete_Msg.ForeColor = Color.Green
                    Set_Pack_Deleted(Delete_Pack_Search_TextBox.Text)
                    Fill_Grid_Can_Be_Deleted()
                    Exit For
                End If
            Next
            Delete_Pack_Search_TextBox.Text = ""
            If Delete_Msg.Text = "" Then
                Delete_Msg.Text = "Pack Not Found !"
                Delete_Msg.ForeColor = Color.Red
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each tab is reloaded from the database whenever it is selected, so a grid reflects work done
    ''' on another tab, and that tab's message label is cleared.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        Reset_Auto_Logoff_Timer()
        If TabControl.SelectedIndex = 0 Then
            Fill_Grid_To_Confirm()
            Set_Confirm_Buttons()
            Confirm_Msg.Text = ""
        ElseIf TabControl.SelectedIndex = 1 Then
            Fill_Grid_Confirmed()
            Set_Cancel_Buttons()
            Cancel_Msg.Text = ""

        ElseIf TabControl.SelectedIndex = 2 Then
            Fill_Grid_Can_Be_Deleted()
            Set_Delete_Buttons()
            Delete_Msg.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Cancels every selected confirmed pack over one shared connection. For each row it first
    ''' reads LORA_BEACON; a non-empty value colours the row Coral, shows a warning and skips the
    ''' row. Otherwise it sets STATUS 'N', publishes a cloud DELETE, reads LTC and PACK_ID and logs
    ''' a 'CP' event. Each row has its own Try, so a failure is reported and the loop moves on.
    ''' There is no transaction, so rows already cancelled stay cancelled.
    ''' </summary>
    Private Sub Dlv_Cancel_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dlv_Cancel_Btn.Click
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Count As Integer = 0
        Reset_Auto_Logoff_Timer()
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            For i As Integer = 0 To DataGridView2.RowCount - 1
                If CInt(DataGridView2.Rows(i).Cells(0).Value) = 1 Then
                    Try
                        Dim Pack_Guid_STr As String = DataGridView2.Rows(i).Cells(1).Value.ToString
                        ' Cleared for each row so the command starts with only that row's
                        ' @PACK_GUID, and the @LTC and @PACK_ID added below are not carried over
                        ' from the previous row.
                        MySql_Conn.Cmd.Parameters.Clear()
                        MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_GUID", Pack_Guid_STr)

                        MySql_Conn.Cmd.CommandText = "SELECT LORA_BEACON FROM PACK WHERE PACK_GUID = @PACK_GUID"
                        Dim Lorra_Beacon_Value As String = CStr(MySql_Conn.Cmd.ExecuteScalar)

                        If Lorra_Beacon_Value.Trim.Length > 0 Then
                            For j As Integer = 0 To DataGridView2.ColumnCount - 1
                                DataGridView2.Rows(i).Cells(j).Style.BackColor = Color.Coral

                            Next
                            MsgBox("Pack : " & DataGridView2.Rows(i).Cells(Pack_id_Loc).Value & " is associated to a Zentaza Beacon" & vbCrLf & vbCrLf & "Please remove beacon and association in 'Manage Beacons' before cancelling the Pack", MsgBoxStyle.Exclamation)

                        Else


                            MySql_Conn.Cmd.CommandText = "UPDATE PACK "
                            MySql_Conn.Cmd.CommandText += " SET STATUS = 'N'"
                            MySql_Conn.Cmd.CommandText += " WHERE PACK_GUID = @PACK_GUID"
                            Count += MySql_Conn.Cmd.ExecuteNonQuery
                            ' The cloud delete is sent right after the local update and before the
                            ' event insert, so a failure in the insert still leaves the cloud copy
                            ' removed.
                            Publish_Pack_to_Cloud(Pack_Guid_STr, "DELETE")

                            MySql_Conn.Cmd.CommandText = "Select LTC, PACK_ID FROM PACK WHERE PACK_GUID = @PACK_GUID"
                            Dim LTC_str As String = ""
                            Dim Pack_ID_Str As String = ""
                            MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                            If MySql_Conn.Rdr.Read Then
                                LTC_str = MySql_Conn.Rdr(0).ToString
                                Pack_ID_Str = MySql_Conn.Rdr(1).ToString
                            End If
                            MySql_Conn.Rdr.Close()

                            MySql_Conn.Cmd.Parameters.AddWithValue("@LTC", LTC_str)
                            MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_ID", Pack_ID_Str)
                            MySql_Conn.Cmd.CommandText = "  INSERT INTO PACK_EVENT (LTC, PACK_GUID, EVENT_TSTMP, EVENT, PACK_ID) VALUES ("
                            MySql_Conn.Cmd.CommandText += "@LTC,"
                            MySql_Conn.Cmd.CommandText += "@PACK_GUID,"
                            MySql_Conn.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & "',"
                            MySql_Conn.Cmd.CommandText += "'" & "CP" & "',"
                            MySql_Conn.Cmd.CommandText += "@PACK_ID)"
                            MySql_Conn.Cmd.ExecuteNonQuery()
                            System.Threading.Thread.Sleep(LTC_Loc)

                        End If

                    Catch ex As Exception
                        MsgBox("Error cancelling Pack : " & ex.Message)
                    End Try

                End If
                ' Progress advances on every row here, selected or not.
                ProgressBar1.Value = (CDbl(i) / CDbl(DataGridView2.RowCount)) * 100
                Common.DoEvents()
            Next
            ProgressBar1.Value = 100


            MySql_Conn.Conn.Close()
        End If
        MySql_Conn.Dispose()
        ProgressBar1.Visible = False
        ' Count sums the rows changed by the STATUS update. Beacon-linked rows and rows whose
        ' update threw are not included.
        MsgBox(Count.ToString & " Packs Cancelled !")

        Fill_Grid_Confirmed()

    End Sub

    Private Sub Cancel_Clr_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Clr_Btn.Click
        Reset_Auto_Logoff_Timer()
        For i As Integer = 0 To DataGridView2.RowCount - 1
            DataGridView2.Rows(i).Cells(0).Value = CInt(0)
        Next
        Set_Cancel_Buttons()

    End Sub

    ''' <summary>
    ''' Sets every row's flag to 1, LightGray rows included, then refreshes the cancel buttons.
    ''' </summary>
    Private Sub Cancel_Select_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Select_Btn.Click
        Reset_Auto_Logoff_Timer()
        For i As Integer = 0 To DataGridView2.RowCount - 1
            DataGridView2.Rows(i).Cells(0).Value = CInt(1)
        Next
        Set_Cancel_Buttons()
    End Sub

    Private Sub Delete_Clr_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Clr_Button.Click
        Reset_Auto_Logoff_Timer()
        For i As Integer = 0 To DataGridView3.RowCount - 1
            DataGridView3.Rows(i).Cells(0).Value = CInt(0)
        Next
        Set_Delete_Buttons()
    End Sub

    ''' <summary>
    ''' Sets every row's flag to 1, LightGray rows included, then refreshes the delete buttons.
    ''' </summary>
    Private Sub Delete_Select_All_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Select_All_Button.Click
        Reset_Auto_Logoff_Timer()
        For i As Integer = 0 To DataGridView3.RowCount - 1
            DataGridView3.Rows(i).Cells(0).Value = CInt(1)
        Next
        Set_Delete_Buttons()
    End Sub

    ''' <summary>
    ''' Permanently deletes the selected PACK rows inside one transaction. Rows with a non-empty
    ''' LORA_BEACON are coloured Coral and skipped with a warning. For rows showing 'Confirmed' in
    ''' column 9, a 'DP' event is logged with LTC and PACK_ID taken from grid columns 10 and 8. The
    ''' GUIDs are collected during the loop and published to the cloud only after the commit.
    ''' </summary>
    Private Sub Delete_Execute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Execute.Click
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Deleted_Guids As New List(Of String)


        Dim Count As Integer = 0
        Reset_Auto_Logoff_Timer()
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand

            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            Try
                ' Commit is reached only if every row in the loop succeeds. Any exception jumps to
                ' the Catch, which resets Count and empties Deleted_Guids.
                MySql_Conn.Trx = MySql_Conn.Conn.BeginTransaction
                For i As Integer = 0 To DataGridView3.RowCount - 1
                    If CInt(DataGridView3.Rows(i).Cells(0).Value) = 1 Then

                        Dim Pack_Guid_STr As String = DataGridView3.Rows(i).Cells(1).Value.ToString
                        MySql_Conn.Cmd.Parameters.Clear()
                        MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_GUID", Pack_Guid_STr)
                        MySql_Conn.Cmd.CommandText = "SELECT LORA_BEACON FROM PACK WHERE PACK_GUID = @PACK_GUID"
                        Dim Lorra_Beacon_Value As String = CStr(MySql_Conn.Cmd.ExecuteScalar)

                        If Lorra_Beacon_Value.Trim.Length > 0 Then
                            For j As Integer = 0 To DataGridView3.ColumnCount - 1
                                DataGridView3.Rows(i).Cells(j).Style.BackColor = Color.Coral

                            Next
                            MsgBox("Pack : " & DataGridView3.Rows(i).Cells(Pack_id_Loc).Value & " is associated to a Zentaza Beacon" & vbCrLf & vbCrLf & "Please remove beacon and association in 'Manage Beacons' before cancelling the Pack", MsgBoxStyle.Exclamation)

                        Else



                            MySql_Conn.Cmd.CommandText = "DELETE FROM PACK "
                            MySql_Conn.Cmd.CommandText += " WHERE PACK_GUID = @PACK_GUID"
                            ' The GUID is added before the delete runs. If the delete throws, the
                            ' Catch clears the whole list anyway.
                            Deleted_Guids.Add(DataGridView3.Rows(i).Cells(1).Value.ToString)

                            Count += MySql_Conn.Cmd.ExecuteNonQuery
                            ' The status text written by Fill_Grid_Can_Be_Deleted decides whether
                            ' a 'DP' event is logged, so unconfirmed packs are deleted without any
                            ' event.
                            If DataGridView3.Rows(i).Cells(9).Value.ToString = "Confirmed" Then
                                ' LTC and PACK_ID are taken from the grid row because the PACK row
                                ' was deleted just above, and a query at this point would find
                                ' nothing.
                                MySql_Conn.Cmd.Parameters.AddWithValue("@LTC", DataGridView3.Rows(i).Cells(LTC_Loc).Value.ToString)
                                MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_ID", DataGridView3.Rows(i).Cells(8).Value.ToString)
                                MySql_Conn.Cmd.CommandText = "INSERT INTO PACK_EVENT (LTC, PACK_GUID, EVENT_TSTMP, EVENT, PACK_ID) VALUES ("
                                MySql_Conn.Cmd.CommandText += "@LTC,"
                                MySql_Conn.Cmd.CommandText += "@PACK_GUID,"
                                MySql_Conn.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & "',"
                                MySql_Conn.Cmd.CommandText += "'DP',"
                                MySql_Conn.Cmd.CommandText += "@PACK_ID)"

                                MySql_Conn.Cmd.ExecuteNonQuery()
                            End If
                            System.Threading.Thread.Sleep(LTC_Loc)
                        End If

                    End If
                    ProgressBar1.Value = (CDbl(i) / CDbl(DataGridView3.RowCount)) * 100
                    Common.DoEvents()

                Next
                MySql_Conn.Trx.Commit()
            Catch ex As Exception
                MsgBox("Error Deleting Packs :" & ex.Message)
                Count = 0
                Deleted_Guids.Clear()
            End Try
            ' Runs either after Commit or after the Catch has emptied the list, so cloud deletes
            ' are sent only for a committed batch.
            For Each Deleted_Guid As String In Deleted_Guids
                Publish_Pack_to_Cloud(Deleted_Guid, "DELETE")
            Next

            ProgressBar1.Value = 100


            MySql_Conn.Conn.Close()

        End If
        MySql_Conn.Dispose()
        ProgressBar1.Visible = False
        MsgBox(Count.ToString & " Packs Deleted !")

        Fill_Grid_Can_Be_Deleted()

    End Sub



    ''' <summary>
    ''' Deletes one pack by GUID outside any transaction and logs a 'DP' event whatever the pack's
    ''' status. A cloud DELETE is published only if a row was removed. LTC and PACK_ID are read
    ''' before the delete because the row cannot be read afterwards. The method ends by reporting
    ''' the count and reloading DataGridView3 itself.
    ''' </summary>
    Private Sub Set_Pack_Deleted(ByVal Pack_GUID As String)
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Count As Integer = 0
        Reset_Auto_Logoff_Timer()
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            Try
                MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
                MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_GUID", Pack_GUID)
                MySql_Conn.Cmd.CommandText = "SELECT LTC, PACK_ID FROM PACK WHERE PACK_GUID = @PACK_GUID"
                Dim LTC_str As String = ""
                Dim Pack_ID_Str As String = ""
                MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
                If MySql_Conn.Rdr.Read Then
                    LTC_str = MySql_Conn.Rdr(0).ToString
                    Pack_ID_Str = MySql_Conn.Rdr(1).ToString
                End If
                MySql_Conn.Rdr.Close()
                MySql_Conn.Cmd.CommandText = "DELETE FROM PACK WHERE PACK_GUID = @PACK_GUID"
                Count += MySql_Conn.Cmd.ExecuteNonQuery

                MySql_Conn.Cmd.Parameters.AddWithValue("@LTC", LTC_str)
                MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_ID", Pack_ID_Str)
                MySql_Conn.Cmd.CommandText = "INSERT INTO PACK_EVENT (LTC, PACK_GUID, EVENT_TSTMP, EVENT, PACK_ID) VALUES ("
                MySql_Conn.Cmd.CommandText += "@LTC,"
                MySql_Conn.Cmd.CommandText += "@PACK_GUID,"
                MySql_Conn.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & "',"
                MySql_Conn.Cmd.CommandText += "'DP',"
                MySql_Conn.Cmd.CommandText += "@PACK_ID)"
                MySql_Conn.Cmd.ExecuteNonQuery()
                System.Threading.Thread.Sleep(LTC_Loc)
            Catch ex As Exception
                MsgBox("Error updating Database : " & ex.Message)
            End Try

            MySql_Conn.Conn.Close()
        End If
        If Count > 0 Then Publish_Pack_to_Cloud(Pack_GUID, "DELETE")
        MySql_Conn.Dispose()
        ProgressBar1.Visible = False
        MsgBox(Count.ToString & " Packs Deleted !")

        Fill_Grid_Can_Be_Deleted()

    End Sub
    ''' <summary>
    ''' Holds one distinct PACK_DETAIL row as read by Pack_Match: the first 9 characters of ndc_no,
    ''' DRUG_NAME and RX_NO.
    ''' </summary>
    Public Structure NDC_Match_Struc
        Dim NDC As String
        Dim Drug_Name As String
        Dim Rx_No As String

    End Structure
    ''' <summary>
    ''' Decides whether two packs hold essentially the same medications. It loads the distinct (NDC
    ''' prefix, drug name, Rx number) rows of each pack. Then, in both directions, it counts how
    ''' many entries find a partner in the other list by equal RX_NO, otherwise by equal 9-character
    ''' NDC, otherwise by equal DRUG_NAME. Each entry counts at most once per direction, so the
    ''' score runs from 0 to the sum of both list sizes.
    ''' </summary>
    Public Function Pack_Match(ByVal Pack1 As String, ByVal Pack2 As String) As Boolean
        Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        ' A is a structure, so each Add stores a copy, and reusing the variable for the next row
        ' does not alter entries already in a list.
        Dim A As NDC_Match_Struc
        ' In a Dim with several names and As New, each name gets its own new list.
        Dim NDC_LIst1, NDC_LIst2 As New List(Of NDC_Match_Struc)

        Dim Match_Count As Integer
        Dim Total_counts As Integer


        ' If the connection fails, both lists stay empty and the result is False, because a score
        ' of zero is never a match.
        If Common.OpenConnection2(MySql_Conn.Conn, Common.eMAR_DataBase, True, False) Then
            MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand
            MySql_Conn.Cmd.Parameters.AddWithValue("@PACK1", Pack1)
            MySql_Conn.Cmd.Parameters.AddWithValue("@PACK2", Pack2)
            'First create a list of unique NDC in Pack1

            MySql_Conn.Cmd.CommandText = "Select DISTINCT SUBSTR(ndc_no,1,9), DRUG_NAME, RX_NO"
            MySql_Conn.Cmd.CommandText += " From PACK_DETAIL Where PACK_GUID = @PACK1"
            MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
            While MySql_Conn.Rdr.Read
                A.NDC = CStr(MySql_Conn.Rdr(0).ToString)
                A.Drug_Name = CStr(MySql_Conn.Rdr(1).ToString)
                A.Rx_No = CStr(MySql_Conn.Rdr(2).ToString)
                NDC_LIst1.Add(A)
            End While
            MySql_Conn.Rdr.Close()
            'Then create a list of unique NDC in Pack2 
            MySql_Conn.Cmd.CommandText = "SELECT DISTINCT SUBSTR(ndc_no,1,9), DRUG_NAME, RX_NO"
            MySql_Conn.Cmd.CommandText += " From PACK_DETAIL Where PACK_GUID = @PACK2"
            MySql_Conn.Rdr = MySql_Conn.Cmd.ExecuteReader
            While MySql_Conn.Rdr.Read
                A.NDC = CStr(MySql_Conn.Rdr(0).ToString)
                A.Drug_Name = CStr(MySql_Conn.Rdr(1).ToString)
                A.Rx_No = CStr(MySql_Conn.Rdr(2).ToString)
                NDC_LIst2.Add(A)
            End While
            MySql_Conn.Rdr.Close()
            MySql_Conn.Conn.Close()
        End If
        MySql_Conn.Dispose()

        Match_Count = 0

        'DONT CARE ABOUT NDC with less then 9 numbers....Ex. could be a PRN pack on top of SCH
        For i As Integer = 0 To NDC_LIst1.Count - 1
            For j As Integer = 0 To NDC_LIst2.Count - 1
                ' Equal RX_NO values match even when both are empty strings, and the same holds
                ' for DRUG_NAME.
                If NDC_LIst1(i).Rx_No = NDC_LIst2(j).Rx_No Then
                    Match_Count += 1
                    Exit For
                ElseIf NDC_LIst1(i).NDC = NDC_LIst2(j).NDC And NDC_LIst1(i).NDC.Trim.Length >= 9 Then
                    Match_Count += 1
                    Exit For
                ElseIf NDC_LIst1(i).Drug_Name = NDC_LIst2(j).Drug_Name Then
                    Match_Count += 1
                    Exit For
                End If
            Next
        Next

        ' The reverse pass makes the score symmetric: an entry found only in pack 2 lowers it just
        ' as one found only in pack 1 does.
        For j As Integer = 0 To NDC_LIst2.Count - 1
            For i As Integer = 0 To NDC_LIst1.Count - 1
                If NDC_LIst1(i).Rx_No = NDC_LIst2(j).Rx_No Then
                    Match_Count += 1
                    Exit For
                ElseIf NDC_LIst1(i).NDC = NDC_LIst2(j).NDC And NDC_LIst1(i).NDC.Trim.Length >= 9 Then
                    Match_Count += 1
                    Exit For
                ElseIf NDC_LIst1(i).Drug_Name = NDC_LIst2(j).Drug_Name Then
                    Match_Count += 1
                    Exit For
                End If
            Next
        Next
        Total_counts = NDC_LIst2.Count + NDC_LIst1.Count

        ' If every entry matched, the result is True. With 4 or fewer entries in total, 2 matches
        ' are enough, for example 1 and 3 entries with 2 matches; with 3 entries and 1 match the
        ' result is False. Above 4 entries, up to 2 unmatched entries are tolerated, so 10 entries
        ' need at least 8 matches.
        If Match_Count = 0 Then
            Pack_Match = False
        ElseIf Match_Count = Total_counts Then
            Pack_Match = True
        Else
            'either Pack_1 or Pack_2 may have a few more NDC then the other, therefore fo x numbers, exacte match is 2, 
            If Total_counts <= 4 Then
                If Match_Count >= 2 Then
                    Pack_Match = True
                Else
                    Pack_Match = False
                End If
            ElseIf Match_Count >= Total_counts - 2 Then
                Pack_Match = True
            Else
                Pack_Match = False
            End If
        End If

    End Function


    ''' <summary>
    ''' Keeps the tab control 16 pixels narrower and 85 pixels shorter than the form.
    ''' Form_SizeChanged sizes the grids from the same form size.
    ''' </summary>
    Private Sub eMAR_Confirm_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Dim W As Size
        W = Me.Size
        W.Width -= 16
        W.Height -= 85
        TabControl.Size = W
    End Sub

    ''' <summary>
    ''' Shared by all three grids. Column 4 (CALL_TSTMP) is compared by passing both cells through
    ''' REturn_Date and formatting them as yyyy-MM-dd HH:mm:ss, whose string order matches time
    ''' order. If that throws, and for every other column, the cells are compared as plain strings,
    ''' so PACK_ID 10 sorts before 9. Handled tells the grid to use this result instead of its own
    ''' comparison.
    ''' </summary>
    Private Sub DataGridView1_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles DataGridView1.SortCompare, DataGridView2.SortCompare, DataGridView3.SortCompare
        REturn_Date(sender.Rows(e.RowIndex1).Cells(4).Value.ToString, #12/31/2099#)
        REturn_Date(sender.Rows(e.RowIndex2).Cells(4).Value.ToString, #12/31/2099#)
        If e.Column.Index = 4 Then
            Try
                e.SortResult = String.Compare(Format(REturn_Date(sender.Rows(e.RowIndex1).Cells(4).Value.ToString, #12/31/2099#), "yyyy-MM-dd HH:mm:ss"), Format(REturn_Date(sender.Rows(e.RowIndex2).Cells(4).Value.ToString, #12/31/2099#), "yyyy-MM-dd HH:mm:ss"))
            Catch ex As Exception

                e.SortResult = System.String.Compare(e.CellValue1.ToString(), e.CellValue2.ToString())
            End Try
        Else
            e.SortResult = System.String.Compare(e.CellValue1.ToString(), e.CellValue2.ToString())
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Mirrors one pack to the cloud database. For 'ADD', it passes PACK, BLISTER2 and
    ''' BLISTER_DETAIL2, each with a filter on the GUID, to Build_Statements_to_Replicate_To_Cloud
    ''' and hands the three results to Replicate_Data_To_Cloud. Any other Action deletes the pack's
    ''' rows from those tables in the cloud within one transaction. The ADD filters embed the GUID
    ''' in the text, while the delete path passes it as a parameter.
    ''' </summary>
    Public Sub Publish_Pack_to_Cloud(Pack_Guid As String, ByVal Action As String)
        If Action = "ADD" Then
            Dim Q As New List(Of String)
            Q.Add(Build_Statements_to_Replicate_To_Cloud("PACK", Common.eMAR_DataBase, " WHERE PACK_GUID = '" & Pack_Guid & "'"))
            Q.Add(Build_Statements_to_Replicate_To_Cloud("BLISTER2", Common.eMAR_DataBase, " WHERE PACK_GUID = '" & Pack_Guid & "'"))


            ' BLISTER_DETAIL2 rows are selected through the BLISTER_GUIDs of the pack's BLISTER2
            ' rows.
            Q.Add(Build_Statements_to_Replicate_To_Cloud("BLISTER_DETAIL2", Common.eMAR_DataBase, " WHERE BLISTER_GUID IN ( SELECT BLISTER_GUID FROM BLISTER2 WHERE PACK_GUID = '" & Pack_Guid & "')"))
            Call Replicate_Data_To_Cloud(Q, Common.Dispenser_DB)
        Else
            Dim MySql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
            ' Only the delete path opens a cloud connection here. If the open fails, the cloud
            ' delete is skipped without any message.
            If Global.Common.SQL_Cls.Open_eMAR_Cloud_Connection(MySql_Conn.Conn, Common.Dispenser_DB) Then 'Connect to Cloud DataBase
                MySql_Conn.Cmd = MySql_Conn.Conn.CreateCommand      'Define a Connection Command
                MySql_Conn.Cmd.Parameters.AddWithValue("@PACK_GUID", Pack_Guid)
                MySql_Conn.Trx = MySql_Conn.Conn.BeginTransaction

                MySql_Conn.Cmd.CommandText = "DELETE FROM PACK WHERE PACK_GUID = @PACK_GUID"
                Try
                    MySql_Conn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' On any failure, the error goes to Common.Send_Error and control jumps past
                    ' Commit, so the connection closes with the transaction uncommitted.
                    Common.Send_Error(MethodBase.GetCurrentMethod().Name, MySql_Conn.Cmd.CommandText, ex.Message)
                    GoTo Close_Connection
                End Try

                ' BLISTER_DETAIL2 is deleted before BLISTER2 because its subquery finds the
                ' blister GUIDs through the BLISTER2 rows, which must still exist at that point.
                MySql_Conn.Cmd.CommandText = "DELETE FROM BLISTER_DETAIL2 WHERE BLISTER_GUID IN ( SELECT BLISTER_GUID FROM BLISTER2 WHERE PACK_GUID = @PACK_GUID)"
                Try
                    MySql_Conn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Common.Send_Error(MethodBase.GetCurrentMethod().Name, MySql_Conn.Cmd.CommandText, ex.Message)
                    GoTo Close_Connection
                End Try

                MySql_Conn.Cmd.CommandText = "DELETE FROM BLISTER2 WHERE PACK_GUID = @PACK_GUID"
                Try
                    MySql_Conn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Common.Send_Error(MethodBase.GetCurrentMethod().Name, MySql_Conn.Cmd.CommandText, ex.Message)
                    GoTo Close_Connection
                End Try

                MySql_Conn.Trx.Commit()
Close_Connection:
                MySql_Conn.Conn.Close()
            End If
            MySql_Conn.Dispose()

        End If
    End Sub

End Class
