' Drives the pick-to-light hardware from the main form: it packs the selected medication's cell
' matrix into column bytes for the 28- or 32-cell board, loads and saves pill-rack drawer settings
' in the local SQLite config table, runs the vacuum pump switch and fan speed, and rescans serial
' ports when they change. Set_PTL_Status fills Device_No for PTL28, PTL32, PTL_Rack and PTL_Pump,
' with -1 meaning not found, and the other methods test these numbers before talking to a device.
' Port_Timer drives the rescans and is paused while a matrix is written. NDC_Rack_List, filled by
' Pill_Rack_Load, is read and updated when the fan speed changes. Event handlers are detached
' around code that sets control values, so those changes do not re-enter them.
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Threading
Imports Common
Imports Common.SQL_Cls

Partial Public Class Form1
    Inherits Form

    Sub Send_Matrix_To_Device(Labels_28_Or_32 As String)
        ' Starts True so that with no medication row selected the matrix is still written to the
        ' board.
        Dim No_Bulbs_Flashing As Boolean = True

        Med_Color = Color.White
        If DGV_Med.SelectedRows.Count = 1 Then
            If DGV_Med.SelectedRows(0).Index >= 0 Then
                Med_Color = DGV_Med.SelectedRows(0).Cells(0).Style.BackColor
                M_Line = Common.Read_M_Line(DGV_Med.SelectedRows(0).Cells(1).Value)
                ' The result of Send_Rack_NDC decides the rest of the method: when it is False,
                ' nothing is written to the board and no timer is touched.
                No_Bulbs_Flashing = Send_Rack_NDC(M_Line.Rx_NDCNo)
            End If
        End If

        If No_Bulbs_Flashing Then

            Dim M_Byte As Byte
            Dim L_y As Integer
            Dim L_x As Integer
            ' Row count per column: 8 for the 32-cell board, lowered to 7 below for the 28-cell
            ' board.
            Dim No_Of_Rows As Integer = 8
            Dim Success As Boolean

            If Not Blinking Then
                ' Port_Timer is held off while the board is open so a port rescan cannot run
                ' during the writes; it is turned back on at the end.
                Port_Timer.Enabled = False

                If Labels_28_Or_32 = "28" Then
                    Success = PTL28.Initialize_Device(PTL28.Device_No)
                    No_Of_Rows = 7
                Else
                    Success = PTL32.Initialize_Device(PTL32.Device_No)
                End If

                If Success Then

                    ' Runs before the column loop, which reads New_Matrix.
                    Re_Order_Matrix()

                    ' Each of the 48 columns becomes one byte, sent to address column + 1, so
                    ' addresses run from 1 to 48.
                    For L_x = 0 To 47
                        M_Byte = 0
                        For L_y = 0 To No_Of_Rows - 1

                            If New_Matrix(L_y, L_x) Then
                                ' On the 28-cell board row n sets bit n + 1 and bit 0 stays clear;
                                ' on the 32-cell board row n sets bit n. For example, rows 0 and 2
                                ' lit give 2 + 8 = 10 on the 28 board and 1 + 4 = 5 on the 32
                                ' board.
                                If Labels_28_Or_32 = "28" Then
                                    Select Case L_y
                                        Case 0
                                            M_Byte = M_Byte + 2
                                        Case 1
                                            M_Byte = M_Byte + 4
                                        Case 2
                                            M_Byte = M_Byte + 8
                                        Case 3
                                            M_Byte = M_Byte + 16
                                        Case 4
                                            M_Byte = M_Byte + 32
                                        Case 5
                                            M_Byte = M_Byte + 64
                                        Case 6
                                            M_Byte = M_Byte + 128
                                    End Select
                                Else
                                    Select Case L_y
                                        Case 0
                                            M_Byte = M_Byte + 1
                                        Case 1
                                            M_Byte = M_Byte + 2
                                        Case 2
                                            M_Byte = M_Byte + 4
                                        Case 3
                                            M_Byte = M_Byte + 8
                                        Case 4
                                            M_Byte = M_Byte + 16
                                        Case 5
                                            M_Byte = M_Byte + 32
                                        Case 6
                                            M_Byte = M_Byte + 64
                                        Case 7
                                            M_Byte = M_Byte + 128
                                    End Select
                                End If
                            End If
                        Next

                        If Labels_28_Or_32 = "28" Then
                            PTL28.Write_Byte_to_Device(M_Byte, L_x + 1)
                        Else
                            PTL32.Write_Byte_to_Device(M_Byte, L_x + 1)
                        End If
                    Next

                    If Labels_28_Or_32 = "28" Then
                        ' Address 49, just after the 48 columns, carries the brightness value from
                        ' the common config.
                        PTL28.Write_Byte_to_Device(Config.Common.PTL_Brightness, 49)
                    Else
                        PTL32.Write_Byte_to_Device(Config.Common.PTL_Brightness, 49)
                    End If

                    If Labels_28_Or_32 = "28" Then
                        PTL28.Read_Device()
                        PTL28.Close_Device()
                    Else
                        PTL32.Read_Device()
                        PTL32.Close_Device()
                    End If
                End If

                Set_Med_Tot_Qty()
                QM_Debug.Visible = True
                ' Pump speed is set only when a pump was found, a medication row is selected and
                ' the pump switch is on.
                If PTL_Pump.Device_No >= 0 And DGV_Med.SelectedRows.Count > 0 And Pump_On_Off.Value = 1 Then
                    Set_Pump_Speed(M_Line.Rx_NDCNo)
                End If
                Port_Timer.Enabled = True
            Else
                ' While Blinking is set, nothing is written to the board; only Blink_Timer is
                ' enabled.
                Blink_Timer.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Chooses an icon from the one-letter code in Col alone. Every code except "F" returns a clone
    ''' of the resource image; "F" returns Black_X2 as it is. A code that matches no case reaches
    ''' End Function, so the result is Nothing.
    ''' </summary>
    Function Select_Icon(Col As String, Color_Red As Single, Color_Green As Single, Color_Blue As Single, color_yellow As Single, Color_Magenta As Single, Color_Khaki As Single, color_Pink As Single, Color_White As Single, Optional Qty As Single = 1) As Image

        Select Case Col
            Case "R"

                Return My.Resources.Red_CM.Clone

            Case "G"

                Return My.Resources.Green_CM.Clone

            Case "Y"

                Return My.Resources.Yellow_CM.Clone

            Case "F"

                Return My.Resources.Black_X2

            Case "M"

                Return My.Resources.Magenta_CM.Clone

            Case "B"

                Return My.Resources.blue_CM.Clone

            Case "C"

                Return My.Resources.Cyan_CM.Clone

            Case "W"

                Return My.Resources.White_CM.Clone

        End Select

    End Function

    ''' <summary>
    ''' Raised by BGW when flashing ends; clearing Blinking is what lets the wait loop in
    ''' Stop_Blinking finish.
    ''' </summary>
    Sub Stopped_Flash() Handles BGW.PTL_Stopped_Flashing

        Blinking = False
        Blink_Timer.Enabled = False

    End Sub

    ''' <summary>
    ''' Disposes BGW and then blocks the calling thread, checking every 100 ms, until Stopped_Flash
    ''' clears Blinking.
    ''' </summary>
    Sub Stop_Blinking()

        If Blinking And BGW.Thread.IsBusy Then
            BGW.Dispose()

            Do
                System.Threading.Thread.Sleep(100)
            Loop While Blinking
        End If

        Blink_Timer.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs only while Blinking is set: it refreshes the quantity total and starts a new BG_Flash
    ''' running "CYAN BLINK" on the selected board's device number.
    ''' </summary>
    Sub Stop_Device_Blinking(Labels_28_Or_32 As String)

        If Blinking Then
            Set_Med_Tot_Qty()
            BGW = New BG_Flash

            If Labels_28_Or_32 = "28" Then
                BGW.Flash_Them("CYAN BLINK", PTL28.Device_No, "32")
            Else
                BGW.Flash_Them("CYAN BLINK", PTL32.Device_No, "32")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cell size is the smaller of a width share of DGV_Patient and a height share of
    ''' GroupBox_AM_8. The column height is 10 plus rows × 1.3 × cell. For example, an 840-pixel
    ''' grid gives 840 / 33.6 = 25; a 300-pixel group box gives (300 − 20) / 1.3 ≈ 215.4, and 215.4
    ''' / 7 ≈ 30.8 on the 28 board, so the cell is 25 and Days_Size is 35 × 237.5.
    ''' </summary>
    Sub Establish_Basic_Size(Labels_28_Or_32 As String)

        Dim Width As Integer = DGV_Patient.Width / 33.599999999999994

        ' A hidden pill image uses the smaller divisor 25.2, which gives wider cells.
        If Not Pill_Image.Visible Then
            Width = DGV_Patient.Width / 25.2
        End If

        Dim Basic_Height As Double = (GroupBox_AM_8.Height - 20) / 1.3

        If Labels_28_Or_32 = "28" Then
            CB_Size.Width = Math.Min(Width, Basic_Height / 7)
            CB_Size.Height = CB_Size.Width

            Days_Size.Width = CB_Size.Width + (CB_Size.Width * 0.4)
            Days_Size.Height = 10 + ((CB_Size.Height + (CB_Size.Height * 0.3)) * 7)
        Else
            CB_Size.Width = Math.Min(Width, Basic_Height / 8)
            CB_Size.Height = CB_Size.Width

            Days_Size.Width = CB_Size.Width + (CB_Size.Width * 0.4)
            Days_Size.Height = 10 + ((CB_Size.Height + (CB_Size.Height * 0.3)) * 8)
        End If

        ' Shrinks the cell one pixel at a time until the column plus a 20-pixel margin fits in the
        ' form height minus the tab control and 125 pixels.
        While Days_Size.Height + 20 > Size.Height - TabControl1.Height - 125
            CB_Size.Width = CB_Size.Width - 1
            CB_Size.Height = CB_Size.Width

            Days_Size.Width = CB_Size.Width + (CB_Size.Width * 0.4)
            If Labels_28_Or_32 = "28" Then
                Days_Size.Height = 10 + ((CB_Size.Height + (CB_Size.Height * 0.3)) * 7)
            Else
                Days_Size.Height = 10 + ((CB_Size.Height + (CB_Size.Height * 0.3)) * 8)
            End If
        End While

        ' All four time-of-day group boxes get the same height so their columns line up.
        GroupBox_AM_8.Height = Days_Size.Height + 20
        GroupBox_PM_8.Height = GroupBox_AM_8.Height
        GroupBox_SP_8.Height = GroupBox_AM_8.Height
        GroupBox_HS.Height = GroupBox_AM_8.Height

    End Sub

    Private Sub Test32DeviceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Test32CellsBoardToolStripMenuItem.Click
        ' The matrix view, row selection and result text are cleared before the tester dialog
        ' opens.
        Clear_Matrix_View("32")
        DGV_Med.ClearSelection()
        Result.Text = ""
        Tester_8.ShowDialog()
    End Sub

    Private Sub Test28DeviceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Test28CellsBoardToolStripMenuItem.Click
        Clear_Matrix_View("28")
        DGV_Med.ClearSelection()
        Result.Text = ""
        Tester_7.ShowDialog()
    End Sub

    Private Sub PillRackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PillRackToolStripMenuItem.Click
        ' Devices are cleared both before and after the rack dialog. After it closes, the rack
        ' list and the common config are read again from storage.
        Clear_Devices()
        Pill_Rack.Pre_Select_Drawer = 0
        Pill_Rack.ShowDialog()
        Pill_Rack_Load()
        Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
        Clear_Devices()
    End Sub

    ''' <summary>
    ''' Rebuilds NDC_Rack_List from every PTL_RACK_NDC row. VALUEINT is the drawer number. VALUECHAR
    ''' is either a bare NDC or the pipe-separated fields
    ''' NDC|vacuum|unit|barcode|batch|expiry|bottle. Fields that are missing take defaults: vacuum
    ''' 5, unit "F", empty strings, and an expiry of 31 Dec 2099.
    ''' </summary>
    Sub Pill_Rack_Load()
        Dim SQLite_Conns As New Common.SQL_Cls.SQLite_Connectors(1)
        ' Cleared first so that calling this again does not duplicate entries.
        NDC_Rack_List.Clear()
        ' Each branch below sets every field before Add, so no value carries over from the
        ' previous row.
        Dim Pill_Rack_To_Add As PTL_Rack_Struc, NDC_Data As Non_SQL.NDCData_Struc

        If Common.OpenConnection2(SQLite_Conns.Conn, Common.Config_DataBase) Then

            SQLite_Conns.Cmd = SQLite_Conns.Conn.CreateCommand
            SQLite_Conns.Cmd.CommandText = "Select VALUECHAR, VALUEINT FROM LCL_CONFIG WHERE ITEM = 'PTL_RACK_NDC'"

            SQLite_Conns.Rdr = SQLite_Conns.Cmd.ExecuteReader
            Do While SQLite_Conns.Rdr.Read

                Pill_Rack_To_Add.Drawer_No = SQLite_Conns.Rdr(1)
                Dim Parms As String() = Nothing

                If SQLite_Conns.Rdr(0).Contains("|") Then

                    Parms = SQLite_Conns.Rdr(0).Split("|")
                    Pill_Rack_To_Add.NDC = Parms(0)
                    Pill_Rack_To_Add.Vacuum_Strength = Parms(1)
                    If Parms.Length >= 3 Then
                        Pill_Rack_To_Add.Unit = Parms(2)
                    Else
                        Pill_Rack_To_Add.Unit = "F"
                    End If

                    If Parms.Length >= 4 Then
                        Pill_Rack_To_Add.Barcode = Parms(3)
                    Else
                        Pill_Rack_To_Add.Barcode = ""
                    End If

                    ' With exactly five fields, Parms(5) is out of range and the Catch sets the
                    ' default expiry, the same result as a date that does not match Expiry_Format.
                    If Parms.Length >= 5 Then
                        Pill_Rack_To_Add.Batch = Parms(4)
                        Try
                            Pill_Rack_To_Add.Expiry = DateTime.ParseExact(Parms(5), Expiry_Format, Nothing)
                        Catch ex As Exception
                            Pill_Rack_To_Add.Expiry = New DateTime(2099, 12, 31)
                        End Try
                    Else
                        Pill_Rack_To_Add.Batch = ""
                        Pill_Rack_To_Add.Expiry = New DateTime(2099, 12, 31)
                    End If

                    If Parms.Length >= 7 Then
                        Pill_Rack_To_Add.Pill_Bottle = Parms(6)
                    Else
                        Pill_Rack_To_Add.Pill_Bottle = ""
                    End If
                Else
                    Pill_Rack_To_Add.NDC = SQLite_Conns.Rdr(0)
                    Pill_Rack_To_Add.Vacuum_Strength = 5
                    Pill_Rack_To_Add.Unit = "F"
                    Pill_Rack_To_Add.Barcode = ""
                    Pill_Rack_To_Add.Batch = ""
                    Pill_Rack_To_Add.Expiry = New DateTime(2099, 12, 31)
                    Pill_Rack_To_Add.Pill_Bottle = ""
                End If

                ' The display name comes from the NDC lookup, trimmed; a blank name is stored as
                ' "".
                NDC_Data = Common.Read_NDC(Pill_Rack_To_Add.NDC)

                If NDC_Data.Name.Trim.Length > 0 Then
                    Pill_Rack_To_Add.Name = NDC_Data.Name.Trim
                Else
                    Pill_Rack_To_Add.Name = ""
                End If

                NDC_Rack_List.Add(Pill_Rack_To_Add)

            Loop

            SQLite_Conns.Rdr.Close()
            SQLite_Conns.Conn.Close()

        End If

        SQLite_Conns.Dispose()

    End Sub

    ''' <summary>
    ''' Replaces one drawer's config row: it deletes the row by drawer number, then inserts
    ''' VALUECHAR with the seven fields in the same pipe order that Pill_Rack_Load reads, and the
    ''' expiry written as MM/yyyy. KEEP is set to 'Y'.
    ''' </summary>
    Private Sub Save_Fan_Change_In_Config(Rack_Info As PTL_Rack_Struc)

        Dim SQLite_Conns As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(SQLite_Conns.Conn, Common.Config_DataBase) Then
            SQLite_Conns.Cmd = SQLite_Conns.Conn.CreateCommand
            SQLite_Conns.Trx = SQLite_Conns.Conn.BeginTransaction

            SQLite_Conns.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = 'PTL_RACK_NDC' AND VALUEINT=" & Rack_Info.Drawer_No.ToString
            SQLite_Conns.Cmd.ExecuteNonQuery()
            SQLite_Conns.Trx.Commit()

            SQLite_Conns.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PTL_RACK_NDC',@VALUECHAR," & Rack_Info.Drawer_No.ToString & ",'Y')"
            SQLite_Conns.Cmd.Parameters.AddWithValue("@VALUECHAR", Rack_Info.NDC & "|" & Rack_Info.Vacuum_Strength.ToString & "|" & Rack_Info.Unit & "|" & Rack_Info.Barcode & "|" & Rack_Info.Batch & "|" & Format(Rack_Info.Expiry, "MM/yyyy") & "|" & Rack_Info.Pill_Bottle)
            SQLite_Conns.Cmd.ExecuteNonQuery()
            SQLite_Conns.Conn.Close()

        End If
        SQLite_Conns.Dispose()

    End Sub

    Private Sub Fan_Speed_ValueChanged(sender As Object, value As Decimal) Handles Fan_Speed.ValueChanged

        ' Both pump controls stay disabled during the write. They are enabled again only if the
        ' device opens.
        Pump_On_Off.Enabled = False
        Fan_Speed.Enabled = False

        If PTL_Pump.Initialize_Device(PTL_Pump.Device_No) Then
            ' The pump receives 5 plus the fan value at address 1; for example, a fan value of 3
            ' sends 8.
            PTL_Pump.Write_Byte_to_Device(5 + Fan_Speed.Value, 1)
            PTL_Pump.Close_Device()
            My.Application.DoEvents()
            ' The UI thread sleeps 1.5 s after the write before the controls are enabled again.
            Thread.Sleep(1500)
            Pump_On_Off.Enabled = True
            Fan_Speed.Enabled = True

            If DGV_Med.SelectedRows.Count > 0 Then
                If DGV_Med.SelectedRows(0).Index >= 0 Then
                    M_Line = Common.Read_M_Line(DGV_Med.SelectedRows(0).Cells(1).Value)
                    ' The selected NDC needs at least nine characters, because the 9-digit
                    ' comparison below takes Substring(0, 9).
                    If M_Line.Rx_NDCNo.Trim.Length >= 9 Then
                        For L_x = 0 To NDC_Rack_List.Count - 1
                            ' PTL_NDC_Level 9 matches racks on the first nine characters, and
                            ' level 11 matches on the full NDC; any other level matches nothing.
                            If ((NDC_Rack_List(L_x).NDC = M_Line.Rx_NDCNo.Substring(0, 9)) And (Config.Common.PTL_NDC_Level = 9)) Or
                            ((NDC_Rack_List(L_x).NDC = M_Line.Rx_NDCNo) And (Config.Common.PTL_NDC_Level = 11)) Then
                                If NDC_Rack_List(L_x).Vacuum_Strength <> Fan_Speed.Value Then
                                    Dim Rack_Info As PTL_Rack_Struc
                                    Rack_Info = NDC_Rack_List(L_x)
                                    Rack_Info.Vacuum_Strength = Fan_Speed.Value
                                    ' The changed copy is put back at the same index, and only
                                    ' that drawer's row is saved.
                                    NDC_Rack_List.RemoveAt(L_x)
                                    NDC_Rack_List.Insert(L_x, Rack_Info)
                                    Save_Fan_Change_In_Config(Rack_Info)
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Else
            ' When the pump fails to open, it is marked disconnected and the pump group box is
            ' disabled.
            PTL_Pump.Device_No = -1
            Pump_Status.Text = "Disconnected"
            Pump_Status.ForeColor = Color.Red
            Pump_GroupBox.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Acts only on a real state change tracked by Last_Pump_Value. Going from off to on sends 1 to
    ''' address 1; going from on to off sends 11 to address 2 and sets the fan to 0. The handler
    ''' detaches itself at the start and reattaches at the end, so setting Value inside it,
    ''' including the rollbacks after a failed open, does not call it again.
    ''' </summary>
    Private Sub Pump_On_Off_ValueChanged(sender As Object, e As EventArgs)

        RemoveHandler Pump_On_Off.ValueChanged, AddressOf Pump_On_Off_ValueChanged
        Pump_On_Off.Enabled = False
        Fan_Speed.Enabled = False

        If Pump_On_Off.Value > 0 And Last_Pump_Value = 0 Then
            If PTL_Pump.Initialize_Device(PTL_Pump.Device_No) Then
                Pump_GroupBox.Enabled = False
                Common.DoEvents()
                PTL_Pump.Write_Byte_to_Device(1, 1)
                PTL_Pump.Close_Device()
                Last_Pump_Value = 1
                Pump_On_Off_Text.Text = "On"
                Pump_On_Off_Text.ForeColor = Color.Green
                Dim Pump_Loc As Point = Pump_On_Off_Text.Location
                Pump_Loc.X = 37
                Pump_On_Off_Text.Location = Pump_Loc
                Common.DoEvents()
                Fan_Speed.Enabled = True
                FormClosingDlg.ShowDialog()
                Pump_GroupBox.Enabled = True
            Else
                ' The device did not open, so the switch goes back to off and the pump is marked
                ' disconnected.
                Pump_On_Off.Value = 0
                PTL_Pump.Device_No = -1
                Pump_Status.Text = "Disconnected"
                Pump_Status.ForeColor = Color.Red
                Pump_GroupBox.Enabled = False
            End If
        ElseIf Pump_On_Off.Value < 1 And Last_Pump_Value = 1 Then
            If PTL_Pump.Initialize_Device(PTL_Pump.Device_No) Then
                PTL_Pump.Write_Byte_to_Device(11, 2)
                PTL_Pump.Close_Device()
                Last_Pump_Value = Pump_On_Off.Value
                Pump_On_Off_Text.Text = "Off"
                Pump_On_Off_Text.ForeColor = Color.Red
                Dim Pump_Loc As Point = Pump_On_Off_Text.Location
                Pump_Loc.X = 107
                Pump_On_Off_Text.Location = Pump_Loc
                Fan_Speed.Value = 0
                Fan_Speed.Enabled = False
                FormClosingDlg.ShowDialog()
                Pump_GroupBox.Enabled = True
            Else
                ' Turning off failed, so the switch goes back to on.
                Pump_On_Off.Value = 1
                PTL_Pump.Device_No = -1
                Pump_Status.Text = "Disconnected"
                Pump_Status.ForeColor = Color.Red
                Pump_GroupBox.Enabled = False
            End If

        End If
        Pump_On_Off.Enabled = True
        My.Application.DoEvents()
        AddHandler Pump_On_Off.ValueChanged, AddressOf Pump_On_Off_ValueChanged

    End Sub

    Private Sub TestPillRackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestPillRackToolStripMenuItem.Click

        Rack_Tester.ShowDialog()

    End Sub

    ''' <summary>
    ''' Reloads the config when Config_Change is set, then compares the current serial port names
    ''' with Port_List.
    ''' </summary>
    Private Sub Port_Timer_Tick(sender As Object, e As EventArgs) Handles Port_Timer.Tick

        If Config_Change Then
            Reload_Config()
            Config_Change = False
        End If

        Dim New_Port_List As String() = SerialPort.GetPortNames

        ' Any COM name longer than four characters is cut to four, so "COM12" becomes "COM1"; the
        ' comparison only ever sees those four characters.
        For L_x = 0 To New_Port_List.Count - 1
            If New_Port_List(L_x).StartsWith("COM") And New_Port_List(L_x).Trim.Length > 4 Then
                New_Port_List(L_x) = New_Port_List(L_x).Substring(0, 4)
            End If
        Next

        ' With equal counts, ports are compared index by index, so a change of order also counts
        ' as a change. A different count always triggers a rescan.
        If Port_List.Count = New_Port_List.Count Then
            Dim n_port_list_changed = False
            For L_x = 0 To Port_List.Count - 1
                If Port_List(L_x).Substring(0, 4) <> New_Port_List(L_x).Substring(0, 4) Then
                    n_port_list_changed = True
                End If
            Next
            If n_port_list_changed Then
                Port_Detect.Show()
                Common.DoEvents()
                Port_List = New_Port_List
                ' The UI thread waits 5 s before probing devices again.
                Thread.Sleep(5000)
                Set_PTL_Status()
                Clear_Devices()
                Port_Detect.Hide()
            End If
        Else
            Port_Detect.Show()
            Common.DoEvents()
            Port_List = New_Port_List
            Thread.Sleep(5000)
            Set_PTL_Status()
            Clear_Devices()
            Port_Detect.Hide()
        End If


    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Lit devices are cleared before shutdown, and stats are saved only when at least one
        ' medication was flashed.
        Clear_Devices()

        If Meds_Flashed > 0 Then
            Update_Stats(Meds_Flashed)
        End If

        ' Turns the pump off by faking the on state (Last = 1, Value = 0) and calling the handler
        ' directly. The handler is detached first so that setting Value does not also run it.
        If PTL_Pump.Device_No >= 0 Then
            RemoveHandler Pump_On_Off.ValueChanged, AddressOf Pump_On_Off_ValueChanged
            Last_Pump_Value = 1
            Pump_On_Off.Value = 0
            Pump_On_Off_ValueChanged(Me, Nothing)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Refresh_Btn_Click(sender As Object, e As EventArgs) Handles Refresh_Btn.Click

        ' The timer is stopped so that a tick cannot run during DoEvents or the sleep while the
        ' ports are rescanned.
        Port_Timer.Stop()
        Port_Detect.Show()
        Common.DoEvents()
        Thread.Sleep(1000)
        Set_PTL_Status()
        Port_Detect.Hide()
        Port_Timer.Start()

    End Sub

    ''' <summary>
    ''' Resets every device to Disconnected with Device_No −1, then probes indices 0 to
    ''' No_Of_Devices inclusive. When the count is −1, indices 0 to 3 are probed. Test_Device
    ''' answers "R" for the rack, "B" for the 32-cell board, "C" for the 28-cell board and "P" for
    ''' the pump. A later index with the same answer overwrites an earlier one. The Tick and
    ''' pump-switch handlers are detached for the whole scan.
    ''' </summary>
    Sub Set_PTL_Status()

        RemoveHandler Port_Timer.Tick, AddressOf Port_Timer_Tick

        PTL_Rack_Status.Text = "Disconnected"
        PTL_Rack_Status.ForeColor = Color.Red

        PTL32_Board_Status.Text = "Disconnected"
        PTL32_Board_Status.ForeColor = Color.Red

        PTL28_Board_Status.Text = "Disconnected"
        PTL28_Board_Status.ForeColor = Color.Red

        Pump_Status.Text = "Disconnected"
        Pump_Status.ForeColor = Color.Red

        Pack_filled.Visible = True

        PTL32.Device_No = -1
        PTL28.Device_No = -1
        PTL_Rack.Device_No = -1
        PTL_Pump.Device_No = -1

        RemoveHandler Pump_On_Off.ValueChanged, AddressOf Pump_On_Off_ValueChanged

        Dim SW As New PTL_Class(Do_Nothing_When_Finished)
        Dim R_Dev As Char
        Dim No_Of_Devices As Integer

        No_Of_Devices = SW.Get_Number_Of_Devices()
        If No_Of_Devices = -1 Then
            No_Of_Devices = 3
        End If
        For L_X = 0 To No_Of_Devices
            Dim Temp_SW As New PTL_Class(Do_Nothing_When_Finished)
            R_Dev = Temp_SW.Test_Device(L_X)
            If R_Dev = "R" Then
                PTL_Rack_Status.Text = "Connected"
                PTL_Rack_Status.ForeColor = Color.Green
                PTL_Rack.Device_No = L_X
                PTL_Rack.Device_Cleared = True
                PTL_Rack.Board = L_X
            ElseIf R_Dev = "B" Then
                PTL32_Board_Status.Text = "Connected"
                PTL32_Board_Status.ForeColor = Color.Green
                PTL32.Device_No = L_X
                PTL32.Board = L_X
                PTL32.Device_Cleared = True
            ElseIf R_Dev = "C" Then
                PTL28_Board_Status.Text = "Connected"
                PTL28_Board_Status.ForeColor = Color.Green
                PTL28.Device_No = L_X
                PTL28.Board = L_X
                PTL28.Device_Cleared = True
            ElseIf R_Dev = "P" Then
                Pump_Status.Text = "Connected"
                Pump_Status.ForeColor = Color.Green
                PTL_Pump.Device_No = L_X
                ' The pump alone gets longer device wait times: 1000 for the first and 5000 for
                ' the last.
                PTL_Pump.Device_Wait_Time_First = 1000
                PTL_Pump.Device_Wait_Time_Last = 5000
            End If
        Next
        If PTL28.Device_No >= 0 Then
            PTL28.Device_Cleared = True
        End If

        If PTL32.Device_No >= 0 Then
            PTL32.Device_Cleared = True
        End If

        ' Device_Cleared is set to False for the pump whether or not a pump was found.
        PTL_Pump.Device_Cleared = False

        ' The switch display is reset to Off to match Last_Pump_Value = 0.
        Last_Pump_Value = 0
        Pump_On_Off_Text.Text = "Off"
        Pump_On_Off_Text.ForeColor = Color.Red
        Dim Pump_Loc As Point = Pump_On_Off_Text.Location
        Pump_Loc.X = 107
        Pump_On_Off_Text.Location = Pump_Loc

        ' Value is set to 0 before AddHandler so the reset does not run the handler. When no pump
        ' is found, the handler stays detached and the switch does nothing.
        If PTL_Pump.Device_No >= 0 Then
            Pump_GroupBox.Enabled = True
            Pump_On_Off.Value = 0
            Application.DoEvents()
            AddHandler Pump_On_Off.ValueChanged, AddressOf Pump_On_Off_ValueChanged
        Else
            Pump_GroupBox.Enabled = False
            Pump_On_Off.Value = 0
            Application.DoEvents()
        End If

        ' Each tester menu item is enabled only when its device was found.
        If PTL28.Device_No = -1 Then
            Test28CellsBoardToolStripMenuItem.Enabled = False
        Else
            Test28CellsBoardToolStripMenuItem.Enabled = True
        End If

        If PTL32.Device_No = -1 Then
            Test32CellsBoardToolStripMenuItem.Enabled = False
        Else
            Test32CellsBoardToolStripMenuItem.Enabled = True
        End If

        If PTL_Rack.Device_No = -1 Then
            TestPillRackToolStripMenuItem.Enabled = False
        Else
            TestPillRackToolStripMenuItem.Enabled = True
        End If

        Dim Refresh_Btn_Loc As Point = Refresh_Btn.Location
        ' Places the refresh button to the left of the status strip with a 30-pixel margin.
        Refresh_Btn_Loc.X = Me.Width - StatusStrip1.Width - Refresh_Btn.Width - 30
        Refresh_Btn.Location = Refresh_Btn_Loc

        ' The Tick handler is reattached only now, so the port timer stays idle while devices are
        ' probed.
        AddHandler Port_Timer.Tick, AddressOf Port_Timer_Tick

    End Sub

End Class
