' Lets a user link one confirmed blister pack to a LoRa beacon and later clear such links, keeping
' the LORA_BEACON column in the local PACK table and the cloud LTCPACK table in step. On the first
' tab, clicking a row sets Pack_Guid and stores the pack's day span in Valid_Pack. Typing a
' 16-character serial in Beacon_Guid checks it against the LORA table and existing links and sets
' Valid_Beacon. Set_Confirm_Buttons enables the associate button only when both are set; its
' handler checks battery against the pack length and writes the cloud row before the local one.
' The second tab lists linked packs and clears links either for one scanned 32-character GUID or
' for every checked row.
Imports Common

Public Class eMAR_Beacons
    Const Guid_Loc = 1
    Const Pack_id_Loc = 8
    ''' <summary>
    ''' The only one of these constants read in the code; in Fill_Grid_Associated, index 10 of that
    ''' select list is LORA_BEACON, so the last grid column shows the beacon serial.
    ''' </summary>
    Const LTC_Loc = 10
    Const Status_Loc = 9

    ''' <summary>
    ''' Day span from start to end date of the checked pack on the first tab, or -1 when none is
    ''' checked; it picks the battery limit and gates the associate button.
    ''' </summary>
    Dim Valid_Pack As Integer = -1
    ''' <summary>
    ''' True only after Beacon_Guid_TextChanged finds the serial in LORA and not already linked in
    ''' LTCPACK.
    ''' </summary>
    Dim Valid_Beacon As Boolean = False
    Dim MySQL_Auth As SQL_Cls.DBMS_Auth_Struc = Common.Load_MySql_Auth()

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Auto_Logoff_Timer()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the second tab with confirmed packs that have a non-empty LORA_BEACON, in grid
    ''' columns: check flag, GUID, facility ID, "Last,First", call timestamp, print type, start
    ''' date, pack ID and beacon serial.
    ''' </summary>
    Public Sub Fill_Grid_Associated()
        Dim cn As New SQL_Cls.SQL_Connectors(1)
        Dim Fac_Id As String = ""
        DataGridView2.Rows.Clear()

        If Common.OpenConnection2(cn.Conn, Common.eMAR_DataBase, True, False) Then
            cn.Cmd = cn.Conn.CreateCommand
            cn.Cmd.CommandText = "  SELECT PACK_GUID, LASTNAME, FIRSTNAME, DATE_DEBUT, PRINT_TYPE, CALL_TSTMP, STATUS, PACK_ID, IDNO, LTC, LORA_BEACON "
            cn.Cmd.CommandText &= " FROM PACK "
            cn.Cmd.CommandText &= " WHERE STATUS = 'C' AND LORA_BEACON <> ''"
            cn.Cmd.CommandText &= " ORDER BY LTC, LASTNAME, FIRSTNAME, PRINT_TYPE, PACK_ID"

            Try
                cn.Rdr = cn.Cmd.ExecuteReader()
                While cn.Rdr.Read
                    Fac_Id = ""
                    ' The facility GUID in LTC (reader index 9) is mapped to its short ID by a
                    ' full scan with no early exit, so the last match wins and an unknown GUID
                    ' leaves the cell empty.
                    For i = 0 To Config.Common.Facilities.Count - 1
                        If Config.Common.Facilities(i).Facility_GUID = cn.Rdr(9).ToString Then
                            Fac_Id = Config.Common.Facilities(i).Facility_ID
                        End If
                    Next
                    DataGridView2.Rows.Add(0,
                                           cn.Rdr(0).ToString.Trim,
                                           Fac_Id,
                                           cn.Rdr(1).ToString.Trim & "," & cn.Rdr(2).ToString.Trim,
                                           cn.Rdr(5).ToString.Trim,
                                           cn.Rdr(4).ToString.Trim,
                                           Format(Cmn_NonSQL.REturn_Date(cn.Rdr(3).ToString, #12/31/2099#), "yyyy-MM-dd"),
                                           cn.Rdr(7).ToString,
                                           cn.Rdr(LTC_Loc).ToString)
                End While
                cn.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            cn.Conn.Close()
        End If

        cn.Dispose()
        ' Focus goes to the scan box so the next scanned pack GUID lands there directly.
        Cancel_Pack_Search_TextBox.Focus()
    End Sub

    ''' <summary>
    ''' Fills the first tab with confirmed packs that have no beacon and start no earlier than two
    ''' days before today, in columns: check flag, GUID, facility ID, name, call timestamp, print
    ''' type, start date, end date, pack ID, status text and facility GUID.
    ''' </summary>
    Public Sub Fill_Grid_To_Associate()
        Dim cn As New SQL_Cls.SQL_Connectors(1)
        Dim Fac_Id As String = ""
        Dim Pack_Status As String = ""
        DataGridView1.Rows.Clear()
        If Common.OpenConnection2(cn.Conn, Common.eMAR_DataBase, True, False) Then
            cn.Cmd = cn.Conn.CreateCommand
            cn.Cmd.CommandText = "  SELECT PACK_GUID, LASTNAME, FIRSTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, PRINT_TYPE, CALL_TSTMP, STATUS, PACK_ID, IDNO, LTC "
            cn.Cmd.CommandText &= " FROM PACK "
            ' Dates are written as yyyy-MM-dd text, so comparing them with DATE_DEBUT relies on
            ' text order matching date order.
            cn.Cmd.CommandText &= " WHERE STATUS = 'C' AND LORA_BEACON = '' AND ((DATE_DEBUT >= '" & Format(Now.AddDays(-2), "yyyy-MM-dd") & "')"
            cn.Cmd.CommandText &= " OR  (DATE_DEBUT >= '" & Format(Now.AddDays(-2), "yyyy-MM-dd") & "' AND PRINT_TYPE = 'PRN'))"
            cn.Cmd.CommandText &= " ORDER BY LTC, LASTNAME, FIRSTNAME, PRINT_TYPE, PACK_ID"

            Try
                cn.Rdr = cn.Cmd.ExecuteReader()
                While cn.Rdr.Read
                    Pack_Status = "Confirmed"
                    Fac_Id = ""
                    For i = 0 To Config.Common.Facilities.Count - 1
                        ' LTC is index 11 here, against index 9 in Fill_Grid_Associated, because
                        ' this select list also reads BIRTHDATE and DATE_FIN.
                        If Config.Common.Facilities(i).Facility_GUID = cn.Rdr(11).ToString Then
                            Fac_Id = Config.Common.Facilities(i).Facility_ID
                        End If
                    Next
                    DataGridView1.Rows.Add(0,
                                           cn.Rdr(0).ToString.Trim,
                                           Fac_Id,
                                           cn.Rdr(1).ToString.Trim & "," & cn.Rdr(2).ToString.Trim,
                                           cn.Rdr(7).ToString.Trim,
                                           cn.Rdr(6).ToString.Trim,
                                           Format(Cmn_NonSQL.REturn_Date(cn.Rdr(4).ToString, #12/31/2099#), "yyyy-MM-dd"),
                                           Format(Cmn_NonSQL.REturn_Date(cn.Rdr(5).ToString, #12/31/2099#), "yyyy-MM-dd"),
                                           cn.Rdr(9).ToString,
                                           Pack_Status,
                                           cn.Rdr(11).ToString)
                End While
                cn.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            cn.Conn.Close()
        End If

        cn.Dispose()
        ' The refilled grid has no checked row, so the pack selection is reset; clearing
        ' Beacon_Guid fires Beacon_Guid_TextChanged, which drops Valid_Beacon and disables the
        ' associate button.
        Valid_Pack = -1
        Beacon_Guid.Text = ""

    End Sub

    ''' <summary>
    ''' Uses the values in the Pack_Guid and Beacon_Guid boxes, not the row's own cells; since
    ''' DataGridView1_CellClick lets only one row be checked, the call normally runs once, and the
    ''' refill afterwards clears the selection.
    ''' </summary>
    Private Sub Associate_Beacon_Click(sender As Object, e As EventArgs) Handles Assocaite_Beacon_Btn.Click
        Reset_Auto_Logoff_Timer()
        For RowCount = 0 To DataGridView1.RowCount - 1
            If CInt(DataGridView1.Rows(RowCount).Cells(0).Value) = 1 Then
                Associate_Pack_To_Beacon(Pack_Guid.Text, Beacon_Guid.Text)
            End If
        Next
        ProgressBar1.Value = 100
        ProgressBar1.Visible = False
        Fill_Grid_To_Associate()
    End Sub

    ''' <summary>
    ''' Clears the beacon link of one pack in the local PACK table only; the inner catch rethrows,
    ''' so the outer one reports the error in Cancel_Msg and a message box.
    ''' </summary>
    Private Sub Cancel_Association(Pack_Guid_Value As String)
        Dim Cn As New SQL_Cls.SQL_Connectors(1)
        Dim RowsAffected As Integer = 0
        If Common.OpenConnection2(Cn.Conn, Common.eMAR_DataBase, True, False) Then
            Cn.Cmd = Cn.Conn.CreateCommand
            Try
                Cn.Cmd.CommandText = "UPDATE PACK SET LORA_BEACON = '' WHERE PACK_GUID = @Pack"
                Cn.Cmd.Parameters.AddWithValue("@Pack", Pack_Guid_Value)
                Try
                    RowsAffected += Cn.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    Throw
                End Try
            Catch ex As Exception
                Cancel_Msg.Text = "ERROR Cancelling Pack"
                MsgBox("Error : " & ex.Message)
            End Try
            Cn.Conn.Close()
        End If
        Cn.Dispose()
    End Sub

    ''' <summary>
    ''' Checks the beacon battery against the pack length, then writes the link to the cloud LTCPACK
    ''' table and, only if that succeeded, to the local PACK table; RetVal carries success through
    ''' each stage.
    ''' </summary>
    Private Sub Associate_Pack_To_Beacon(Pack_Guid_Value As String, Beacon_Guid As String)
        Dim RetVal As Boolean = True
        Dim Valid_Batt As Boolean = True
        Dim Pack_Battery As Integer = 0
        Dim Cn As New SQL_Cls.SQL_Connectors(1)
        If SQL_Cls.Open_eMAR_Cloud_Connection(Cn.Conn, "LORA") Then
            ' VAlidation of Pack to associate
            Cn.Cmd = Cn.Conn.CreateCommand
            Cn.Cmd.CommandText = "SELECT BATTERY FROM LORA WHERE DEVICE_SERIAL = @Beacon"
            Cn.Cmd.Parameters.AddWithValue("@Beacon", Beacon_Guid)
            Cn.Rdr = Cn.Cmd.ExecuteReader
            If Cn.Rdr.Read Then
                ' If the serial has no LORA row, Pack_Battery stays 0 and fails every limit for
                ' packs up to 32 days.
                Pack_Battery = CInt(Cn.Rdr(0).ToString)
            End If
            Cn.Rdr.Close()

            ' Packs over 32 days, or beacons at 40% or more, pass these tests. Each pack length
            ' is checked against its own limit only: up to 8 days needs 20%, up to 14 days 30%,
            ' up to 21 days 35%, up to 32 days 40%. For example, an 8-day pack at 30% passes.
            If Pack_Battery < 40 Then
                ' Worked: a 10-day pack at 25% skips the first test because 10 > 8, then fails the
                ' second because 25 < 30. A Valid_Pack of -1 would fall in this first branch, but
                ' the associate button stays disabled in that case.
                If Valid_Pack <= 8 And Pack_Battery < 20 Then
                    Valid_Batt = False
                Else
                    If Valid_Pack > 8 And Valid_Pack <= 14 And Pack_Battery < 30 Then
                        Valid_Batt = False
                    Else
                        If Valid_Pack > 14 And Valid_Pack <= 21 And Pack_Battery < 35 Then
                            Valid_Batt = False
                        Else
                            If Valid_Pack > 21 And Valid_Pack <= 32 And Pack_Battery < 40 Then
                                Valid_Batt = False
                            End If
                        End If
                    End If
                End If
            End If

            If Not (Valid_Batt) Then
                MsgBox("Battery Level only at " & Pack_Battery & "% for a " & Valid_Pack & " days Blister Pack." & vbCrLf & "You need new batteries on this LORA Beacon." & vbCrLf & "Please replace batteries and wait 5 minutes before trying this beacon again")
                ' Clearing the serial fires Beacon_Guid_TextChanged, which resets Valid_Beacon and
                ' disables the associate button until a beacon is scanned again.
                Me.Beacon_Guid.Text = ""
                RetVal = False
            Else
                ' REset Connection
                Cn.Conn.Close()
                ' The same connection object is reopened against the dispenser database, which is
                ' why the LORA connection is closed just before.
                If SQL_Cls.Open_eMAR_Cloud_Connection(Cn.Conn, Common.Dispenser_DB) Then
                    Cn.Cmd = Cn.Conn.CreateCommand
                    Cn.Cmd.CommandText = "UPDATE LTCPACK SET LORA_BEACON = @Beacon WHERE PACK_GUID = @Pack"
                    Cn.Cmd.Parameters.AddWithValue("@Beacon", Beacon_Guid)
                    Cn.Cmd.Parameters.AddWithValue("@Pack", Pack_Guid_Value)

                    Try
                        Cn.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Error Associating Pack : " & ex.Message)
                        RetVal = False
                    End Try
                Else
                    RetVal = False
                End If
            End If
            Cn.Conn.Close()
        Else
            RetVal = False
        End If
        ' The local write runs only after the cloud row took the serial, so any failure before it
        ' leaves PACK unchanged.
        If RetVal Then
            If Common.OpenConnection2(Cn.Conn, Common.eMAR_DataBase, True, False) Then
                Cn.Cmd = Cn.Conn.CreateCommand
                Cn.Cmd.CommandText = "UPDATE PACK SET LORA_BEACON = @Beacon WHERE PACK_GUID = @Pack"
                Cn.Cmd.Parameters.AddWithValue("@Beacon", Beacon_Guid)
                Cn.Cmd.Parameters.AddWithValue("@Pack", Pack_Guid_Value)

                Try
                    Cn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Error Associating Pack : " & ex.Message)
                    RetVal = False
                End Try
                Cn.Conn.Close()
            End If
        End If
        Cn.Dispose()
        ' On success both boxes are cleared and reset to white; clearing Beacon_Guid also re-runs
        ' its validation, which disables the button.
        If RetVal Then
            Me.Beacon_Guid.Text = ""
            Pack_Guid.Text = ""
            Me.Beacon_Guid.BackColor = Color.White
            Pack_Guid.BackColor = Color.White
            MsgBox("Pack associated !")
        End If
    End Sub

    ''' <summary>
    ''' Starts on the first tab; Fill_Grid_To_Associate runs before Set_Confirm_Buttons, so the
    ''' button reflects the reset Valid_Pack.
    ''' </summary>
    Private Sub eMAR_Confirm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        ProgressBar1.Visible = False
        TabControl.SelectedIndex = 0
        Pack_Guid.Text = ""
        Beacon_Guid.Text = ""
        Pack_Guid.BackColor = Color.White
        Beacon_Guid.BackColor = Color.White
        Fill_Grid_To_Associate()
        Set_Confirm_Buttons()
    End Sub

    Sub Set_Confirm_Buttons()
        ' Needs both a checked pack (Valid_Pack 0 or more) and a validated beacon.
        If Valid_Pack >= 0 And Valid_Beacon Then
            Assocaite_Beacon_Btn.Enabled = True
        Else
            Assocaite_Beacon_Btn.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Enables the cancel button when any row on the second tab is checked; the loop does not stop
    ''' at the first hit.
    ''' </summary>
    Sub Set_Cancel_Buttons()
        Dim AtLeastOneSelected As Boolean = False
        For Index = 0 To DataGridView2.Rows.Count - 1
            If DataGridView2.Rows(Index).Cells(0).Value = 1 Then
                AtLeastOneSelected = True
            End If
        Next

        If AtLeastOneSelected Then
            Dlv_Cancel_Btn.Enabled = True
        Else
            Dlv_Cancel_Btn.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Any click on a row, not only on the check column, runs the one-at-a-time check below.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Reset_Auto_Logoff_Timer()
        If e.RowIndex >= 0 Then
            Pack_Guid.BackColor = Color.Coral
            ' Check that there is no other blister Pack Selected where we can add multiple beacons
            ' Only one at a time
            For Index = 0 To DataGridView1.RowCount - 1
                ' Blocks when some row is checked and the clicked row is not, so a second pack
                ' cannot be checked; clicking the already checked row passes and can uncheck it.
                ' Pack_Guid stays coral on this exit.
                If CInt(DataGridView1.Rows(Index).Cells(0).Value) = 1 And CInt(DataGridView1.Rows(e.RowIndex).Cells(0).Value) = 0 Then
                    MsgBox("You can only associate 1 LORA Beacon at a time" & vbCrLf & "Please unSelect other Pack before !", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next

            ' Associate a beacon to the selected pack
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                If CInt(DataGridView1.Rows(e.RowIndex).Cells(0).Value) = 1 Then
                    DataGridView1.Rows(e.RowIndex).Cells(0).Value = 0
                    Pack_Guid.Text = ""
                    Valid_Pack = -1
                Else
                    ' Rows whose check cell is LightGray are never checked here.
                    If Not (DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor = Color.LightGray) Then
                        DataGridView1.Rows(e.RowIndex).Cells(0).Value = 1
                        Pack_Guid.Text = DataGridView1.Rows(e.RowIndex).Cells(1).Value.ToString
                        ' DateDiff in days from the start date (column 6) to the end date (column
                        ' 7): dates seven days apart give Valid_Pack 7, which falls under the 20%
                        ' battery limit.
                        Valid_Pack = CInt(DateDiff(DateInterval.Day, Cmn_NonSQL.REturn_Date(DataGridView1.Rows(e.RowIndex).Cells(6).Value.ToString, #12/31/2099#), Cmn_NonSQL.REturn_Date(DataGridView1.Rows(e.RowIndex).Cells(7).Value.ToString, #12/31/2099#)))
                    End If

                End If
            End If
            ' Green shows a pack is chosen; otherwise the coral set above remains.
            If Valid_Pack >= 0 Then
                Pack_Guid.BackColor = Color.LightGreen
            End If
            Set_Confirm_Buttons()
        End If
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        Reset_Auto_Logoff_Timer()
        ' A plain toggle of the check flag, with no limit on how many rows are checked.
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            If CInt(DataGridView2.Rows(e.RowIndex).Cells(0).Value) = 1 Then
                DataGridView2.Rows(e.RowIndex).Cells(0).Value = 0
            Else
                DataGridView2.Rows(e.RowIndex).Cells(0).Value = 1
            End If

        End If
        Set_Cancel_Buttons()

    End Sub

    ''' <summary>
    ''' Both grids take the form size less 280 wide and 100 tall; for example, a 1200 by 800 form
    ''' gives 920 by 700 grids. The progress bar matches the grid width but keeps its own height.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Reset_Auto_Logoff_Timer()
        Dim MySize As System.Drawing.Size = Me.Size
        MySize.Height = MySize.Height - 100
        MySize.Width = MySize.Width - 280
        DataGridView1.Size = MySize
        DataGridView2.Size = MySize
        MySize = DataGridView1.Size
        MySize.Height = ProgressBar1.Size.Height
        ProgressBar1.Size = MySize
    End Sub

    Private Sub Cancel_Pack_Search_TextChanged(sender As Object, e As EventArgs) Handles Cancel_Pack_Search_TextBox.TextChanged
        Reset_Auto_Logoff_Timer()

        ' Acts only once the text reaches 32 characters, the length of a scanned pack GUID;
        ' shorter text is left to grow.
        If Cancel_Pack_Search_TextBox.Text.Length = 32 Then
            Cancel_Msg.Text = ""
            For Index = 0 To DataGridView2.RowCount - 1
                ' A matching row whose GUID cell is LightGray is reported as already selected and
                ' is not cancelled.
                If DataGridView2.Rows(Index).Cells(1).Value = Cancel_Pack_Search_TextBox.Text And DataGridView2.Rows(Index).Cells(1).Style.BackColor = Color.LightGray Then
                    Cancel_Msg.Text = "Pack already Selected !"
                    Cancel_Msg.ForeColor = Color.Red
                Else
                    ' Only an unchecked matching row is cancelled, at once, through
                    ' Cancel_Association (local PACK only). The grid is then refilled, so the loop
                    ' must exit because its rows have been replaced.
                    If DataGridView2.Rows(Index).Cells(1).Value = Cancel_Pack_Search_TextBox.Text And DataGridView2.Rows(Index).Cells(0).Value = 0 Then
                        Cancel_Msg.Text = "Pack Selected !"
                        Cancel_Msg.ForeColor = Color.Green
                        DataGridView2.CurrentCell = DataGridView2.Rows(Index).Cells(0)
                        Cancel_Association(Cancel_Pack_Search_TextBox.Text)
                        Fill_Grid_Associated()
                        Exit For
                    End If
                End If
            Next
            ' Clearing the box fires this handler again, but with length 0 it does nothing; an
            ' empty Cancel_Msg after the loop means no row matched.
            Cancel_Pack_Search_TextBox.Text = ""
            If Cancel_Msg.Text = "" Then
                Cancel_Msg.Text = "Pack Not Found !"
                Cancel_Msg.ForeColor = Color.Red
            End If
            Set_Cancel_Buttons()
        End If
    End Sub

    ''' <summary>
    ''' Each tab refreshes its own grid from the database when shown, and its message label is
    ''' cleared.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl.SelectedIndexChanged
        Reset_Auto_Logoff_Timer()
        If TabControl.SelectedIndex = 0 Then
            Fill_Grid_To_Associate()
            Set_Confirm_Buttons()
            Confirm_Msg.Text = ""
        Else
            If TabControl.SelectedIndex = 1 Then
                Fill_Grid_Associated()
                Set_Cancel_Buttons()
                Cancel_Msg.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the beacon link for every checked row of the second tab, in both the local PACK and
    ''' the cloud LTCPACK tables.
    ''' </summary>
    Private Sub Dlv_Cancel_Btn_Click(sender As Object, e As EventArgs) Handles Dlv_Cancel_Btn.Click
        Dim Cn As New SQL_Cls.SQL_Connectors(1)
        Dim Cn_D As New SQL_Cls.SQL_Connectors(1)
        Dim Pack_Guid As String
        Dim RowsAffected As Integer = 0
        Reset_Auto_Logoff_Timer()
        ' And, unlike AndAlso, tries both connections even when the first fails. The loop runs
        ' only if both open, yet the final message still shows the count, which is 0 in that case.
        If Common.OpenConnection2(Cn.Conn, Common.eMAR_DataBase, True, False) And SQL_Cls.Open_eMAR_Cloud_Connection(Cn_D.Conn, Common.Dispenser_DB) Then
            Cn.Cmd = Cn.Conn.CreateCommand
            Cn_D.Cmd = Cn_D.Conn.CreateCommand
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0

            For RowCount = 0 To DataGridView2.RowCount - 1
                If CInt(DataGridView2.Rows(RowCount).Cells(0).Value) = 1 Then
                    Try
                        Pack_Guid = DataGridView2.Rows(RowCount).Cells(1).Value.ToString
                        Cn.Cmd.CommandText = "UPDATE PACK SET LORA_BEACON = '' WHERE PACK_GUID = @Pack"
                        ' The commands are reused for each row, so their parameters are cleared
                        ' first to avoid a duplicate @Pack.
                        Cn.Cmd.Parameters.Clear()
                        Cn.Cmd.Parameters.AddWithValue("@Pack", Pack_Guid)
                        ' Only local PACK rows are counted. An error in either update moves on to
                        ' the next row; if the cloud update fails, the local one has already been
                        ' applied.
                        RowsAffected += Cn.Cmd.ExecuteNonQuery
                        Cn_D.Cmd.CommandText = "UPDATE LTCPACK SET LORA_BEACON = '' WHERE PACK_GUID = @Pack"
                        Cn_D.Cmd.Parameters.Clear()
                        Cn_D.Cmd.Parameters.AddWithValue("@Pack", Pack_Guid)
                        Cn_D.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Error cancelling Pack : " & ex.Message)
                    End Try
                End If
                ' RowCount is the zero-based index, so 4 rows show 0, 25, 50 and 75, and the bar
                ' is set to 100 after the loop; DoEvents lets it repaint while the loop runs.
                ProgressBar1.Value = CInt((RowCount / DataGridView2.RowCount) * 100)
                Common.DoEvents()
            Next
            ProgressBar1.Value = 100
            Cn.Conn.Close()
            Cn_D.Conn.Close()
        End If
        Cn.Dispose()
        Cn_D.Dispose()
        ProgressBar1.Visible = False

        MsgBox(RowsAffected.ToString & " Packs Cancelled !")
        Fill_Grid_Associated()
    End Sub

    Private Sub Cancel_Clr_Btn_Click(sender As Object, e As EventArgs) Handles Cancel_Clr_Btn.Click
        Reset_Auto_Logoff_Timer()
        ' Unchecks every row, then refreshes the cancel button state.
        For RowCount = 0 To DataGridView2.RowCount - 1
            DataGridView2.Rows(RowCount).Cells(0).Value = 0
        Next
        Set_Cancel_Buttons()
    End Sub

    Private Sub Cancel_Select_Btn_Click(sender As Object, e As EventArgs) Handles Cancel_Select_Btn.Click
        Reset_Auto_Logoff_Timer()
        ' Checks every row, then refreshes the cancel button state.
        For RowCount = 0 To DataGridView2.RowCount - 1
            DataGridView2.Rows(RowCount).Cells(0).Value = 1
        Next
        Set_Cancel_Buttons()
    End Sub

    Private Sub eMAR_Confirm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim MySize As System.Drawing.Size = Me.Size
        ' The tab control follows the form, 16 narrower and 85 shorter.
        MySize.Width = MySize.Width - 16
        MySize.Height = MySize.Height - 85
        TabControl.Size = MySize
    End Sub

    ''' <summary>
    ''' Replaces default sorting for both grids. Column 4 (call timestamp) is parsed and formatted
    ''' as yyyy-MM-dd HH:mm:ss, so string order follows time order. If that fails, and for every
    ''' other column, the raw text is compared, so numbers sort as text, e.g. "10" before "9".
    ''' </summary>
    Private Sub DataGridView1_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles DataGridView1.SortCompare, DataGridView2.SortCompare
        Dim JoinedDate1 As String = Cmn_NonSQL.REturn_Date(sender.Rows(e.RowIndex1).Cells(4).Value.ToString, #12/31/2099#)
        Dim JoinedDate2 As String = Cmn_NonSQL.REturn_Date(sender.Rows(e.RowIndex2).Cells(4).Value.ToString, #12/31/2099#)

        If e.Column.Index = 4 Then
            Try
                e.SortResult = String.Compare(Format(Cmn_NonSQL.REturn_Date(sender.Rows(e.RowIndex1).Cells(4).Value.ToString, #12/31/2099#), "yyyy-MM-dd HH:mm:ss"), Format(Cmn_NonSQL.REturn_Date(sender.Rows(e.RowIndex2).Cells(4).Value.ToString, #12/31/2099#), "yyyy-MM-dd HH:mm:ss"))
            Catch ex As Exception
                e.SortResult = String.Compare(e.CellValue1.ToString, e.CellValue2.ToString)
            End Try
        Else
            e.SortResult = String.Compare(e.CellValue1.ToString, e.CellValue2.ToString)
        End If
        ' Handled makes the grid use SortResult instead of its own comparison.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Validates a scanned serial once its trimmed length is 16: it must exist in the cloud LORA
    ''' table and must not already be the LORA_BEACON of any LTCPACK row. Any other length leaves
    ''' Valid_Beacon false.
    ''' </summary>
    Private Sub Beacon_Guid_TextChanged(sender As Object, e As EventArgs) Handles Beacon_Guid.TextChanged
        Dim ErrorMsg As String = ""

        Me.Valid_Beacon = False
        Me.Beacon_Guid.BackColor = Color.LightGray

        If Me.Beacon_Guid.Text.Trim.Length = 16 Then
            Dim Cn As New SQL_Cls.SQL_Connectors(1)
            Me.Valid_Beacon = True

            If SQL_Cls.Open_eMAR_Cloud_Connection(Cn.Conn, "LORA") Then
                Cn.Cmd = Cn.Conn.CreateCommand
                Cn.Cmd.CommandText = "SELECT COUNT(*) FROM LORA WHERE DEVICE_SERIAL = @Beacon"
                Cn.Cmd.Parameters.AddWithValue("@Beacon", Beacon_Guid.Text)
                Try
                    ' A count of 0 means the serial is unknown; otherwise the same connection
                    ' object is reopened on the dispenser database for the duplicate check.
                    If CInt(Cn.Cmd.ExecuteScalar) = 0 Then
                        ErrorMsg = "LORA Beacon Not found in Zentaza Database"
                        Valid_Beacon = False
                    Else
                        Cn.Conn.Close()
                        If SQL_Cls.Open_eMAR_Cloud_Connection(Cn.Conn, Common.Dispenser_DB) Then
                            Cn.Cmd = Cn.Conn.CreateCommand
                            Cn.Cmd.CommandText = "SELECT COUNT(*) FROM LTCPACK WHERE LORA_BEACON = @Beacon"
                            Cn.Cmd.Parameters.AddWithValue("@Beacon", Beacon_Guid.Text)
                            If CInt(Cn.Cmd.ExecuteScalar) > 0 Then
                                ' The reader reuses the command and its @Beacon parameter; the
                                ' first linked row supplies the pack and patient named in the
                                ' message.
                                Cn.Cmd.CommandText = "SELECT PACK_ID, FIRSTNAME, LASTNAME FROM LTCPACK WHERE LORA_BEACON = @Beacon"
                                Cn.Rdr = Cn.Cmd.ExecuteReader
                                If Cn.Rdr.Read Then
                                    ErrorMsg = "LORA Beacon Already associated to Pack# " & Cn.Rdr(0).ToString & " belonging to " & Cn.Rdr(2).ToString & ", " & Cn.Rdr(1).ToString
                                    Valid_Beacon = False
                                End If
                                Cn.Rdr.Close()
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' Errors here only mark the beacon invalid, with no message shown.
                    Valid_Beacon = False
                End Try
                Cn.Conn.Close()
            End If
            Cn.Dispose()
            If ErrorMsg.Trim.Length > 0 Then
                MsgBox(ErrorMsg)
            End If
        End If
        ' Green marks a valid serial, white a non-empty invalid one, and coral an empty box.
        If Valid_Beacon = True Then
            Beacon_Guid.BackColor = Color.LightGreen
        Else
            If Beacon_Guid.Text.Trim.Length > 0 Then
                Beacon_Guid.BackColor = Color.White
            Else
                Beacon_Guid.BackColor = Color.Coral
            End If
        End If

        Set_Confirm_Buttons()
    End Sub
End Class
