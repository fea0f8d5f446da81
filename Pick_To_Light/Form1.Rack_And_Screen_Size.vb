' Drives the pick-to-light rack and window layout for the main form. A scanned NDC is matched
' against NDC_Rack_List, and the form checks Pill_Days for full and half doses. It then lights one
' drawer (after a barcode check) or flashes several through Rack_Flash, and appends result lines
' to the Result box. Device status codes are turned into readable text in the PTL_Error dialog,
' and the pump fan speed is taken from the NDC's vacuum strength. On resize, controls are laid out
' from the TabControl's size. Window size and position are stored in the local LCL_CONFIG table;
' Load_ScreenSize restores them and then runs Form1_Resize.
Imports System.Data.SQLite
Imports System.Threading
Imports System.Drawing.Printing
Imports Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs a device number with a one-character type code.
    ''' </summary>
    Public Structure Connection_Struc
        Public Device_No As Integer
        Public Type As Char
    End Structure

#Region "Global Variables"

    ' ------------------------------------------------------------------------------------------------------------

    Private WithEvents BG_Rack As Rack_Flash
    ''' <summary>
    ''' The 32 and 28 devices are cleared before barcode validation, but only when their Device_No
    ''' is zero or more.
    ''' </summary>
    Public WithEvents PTL32 As PTL_Class
    Public WithEvents PTL28 As PTL_Class
    Public WithEvents PTL_Rack As PTL_Class
    ''' <summary>
    ''' Shared by Result and every column of both grids; each resize replaces it and disposes the
    ''' old one only after all controls point to the new font.
    ''' </summary>
    Private Resize_Font As Font
#End Region

    ''' <summary>
    ''' Fills the PTL_Error dialog and shows it modally only when it is not already visible, because
    ''' ShowDialog fails on a visible form; later errors just overwrite its text. Cancelling the
    ''' dialog resets the PTL status and clears the devices.
    ''' </summary>
    Public Sub PTL_Error_Handler(Err_Msg As String, Device_Index As Integer, State_Error As Integer)
        PTL_Error.Error_Msg.Text = Err_Msg
        PTL_Error.Error_Msg.ForeColor = Color.Red
        PTL_Error.Device_Index.Text = Device_Index.ToString

        Select Case State_Error
            Case ftStatus.FT_INVALID_HANDLE
                PTL_Error.Status_Error.Text = "INVALID_HANDLE"
            Case ftStatus.FT_DEVICE_NOT_FOUND
                PTL_Error.Status_Error.Text = "DEVICE_NOT_FOUND"

            Case ftStatus.FT_DEVICE_NOT_OPENED
                PTL_Error.Status_Error.Text = "DEVICE_NOT_OPENED"

            Case ftStatus.FT_IO_ERROR
                PTL_Error.Status_Error.Text = "IO_ERROR"

            Case ftStatus.FT_INSUFFICIENT_RESOURCES
                PTL_Error.Status_Error.Text = "INSUFFICIENT_RESOURCES"

            Case ftStatus.FT_INVALID_PARAMETER
                PTL_Error.Status_Error.Text = "INVALID_PARAMETER"

            Case ftStatus.FT_INVALID_BAUD_RATE
                PTL_Error.Status_Error.Text = "INVALID_BAUD_RATE"

            Case ftStatus.FT_DEVICE_NOT_OPENED_FOR_ERASE
                PTL_Error.Status_Error.Text = "DEVICE_NOT_OPENED_FOR_ERASE"

            Case ftStatus.FT_DEVICE_NOT_OPENED_FOR_WRITE
                PTL_Error.Status_Error.Text = "DEVICE_NOT_OPENED_FOR_WRITE"

            Case ftStatus.FT_FAILED_TO_WRITE_DEVICE
                PTL_Error.Status_Error.Text = "FAILED_TO_WRITE_DEVICE"

            Case ftStatus.FT_EEPROM_READ_FAILED
                PTL_Error.Status_Error.Text = "EEPROM_READ_FAILED"

            Case ftStatus.FT_EEPROM_WRITE_FAILED
                PTL_Error.Status_Error.Text = "EEPROM_WRITE_FAILED"

            Case ftStatus.FT_EEPROM_ERASE_FAILED
                PTL_Error.Status_Error.Text = "EEPROM_ERASE_FAILED"

            Case ftStatus.FT_EEPROM_NOT_PRESENT
                PTL_Error.Status_Error.Text = "EEPROM_NOT_PRESENT"

            Case ftStatus.FT_EEPROM_NOT_PROGRAMMED
                PTL_Error.Status_Error.Text = "EEPROM_NOT_PROGRAMMED"

            Case ftStatus.FT_INVALID_ARGS
                PTL_Error.Status_Error.Text = "INVALID_ARGS"

            Case ftStatus.FT_OTHER_ERROR
                PTL_Error.Status_Error.Text = "OTHER_ERROR"

            ' Codes not listed show their raw number, for example 42 gives "UNKNOWN ERROR : 42".
            Case Else
                PTL_Error.Status_Error.Text = "UNKNOWN ERROR : " & State_Error.ToString

        End Select
        If PTL_Error.Visible = False Then
            If PTL_Error.ShowDialog = DialogResult.Cancel Then
                Set_PTL_Status()
                Clear_Devices()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds New_Matrix by inverting Col_Order: for each source column k (0 to 47) it finds the
    ''' position i where Col_Order(i) = k, then copies all 8 rows of PTL_Matrix column k to
    ''' New_Matrix column i. For example, Col_Order(3) = 0 moves column 0 to column 3. If several
    ''' entries equal k, the last one wins.
    ''' </summary>
    Public Sub Re_Order_Matrix()
        Dim b As Integer, o As Integer, k As Integer, i As Integer
        For k = 0 To 47
            For b = 0 To 7
                For i = 0 To Col_Order.Length - 1
                    If Col_Order(i) = k Then
                        o = i
                    End If
                Next
                New_Matrix(b, o) = PTL_Matrix(b, k)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns False only when a single drawer matched and its barcode check was rejected; every
    ''' other path, including no match, returns True.
    ''' </summary>
    Public Function Send_Rack_NDC(NDC_No As String) As Boolean   ' Returns True if NDC is Inside Any Rack
        Dim Item_not_Found As Boolean = False, y As Integer
        Dim DrawerFound As New List(Of Byte)
        Dim Are_there_Full As Boolean, Are_there_Half As Boolean
        Dim Result_Str As String = "", Result_Str_Half As String = "", Result_Val_Err As String = "", First_Barcode As String = "",
            Ask_Barcode_Again As Boolean, Form_Rtn As DialogResult

        ' An NDC shorter than 9 characters skips the search, so DrawerFound stays empty and the
        ' "Med with No NDC" branch runs.
        If NDC_No.Trim.Length >= 9 Then
            For y = 0 To NDC_Rack_List.Count - 1
                ' Level 9 compares only the first 9 characters of the scanned NDC, while level 11
                ' compares the whole trimmed value.
                If (NDC_Rack_List(y).NDC = NDC_No.Substring(0, 9).Trim And Config.Common.PTL_NDC_Level = 9) Or
                    (NDC_Rack_List(y).NDC = NDC_No.Trim And Config.Common.PTL_NDC_Level = 11) Then
                    Are_there_Full = False : Are_there_Half = False
                    ' Scans all 5 x 100 dose cells. A value of 1 or more marks full pills, and any
                    ' value whose text contains ".5" marks half pills, so 2.5 sets both flags.
                    For Col = 0 To 99
                        For Row = 0 To 4
                            If Pill_Days(Row, Col) >= 1 Then
                                Are_there_Full = True
                            End If
                            If Pill_Days(Row, Col).ToString.Contains(".5") Then
                                Are_there_Half = True
                            End If
                        Next
                    Next
                    ' A full-unit drawer counts only when some dose is at least one pill. If
                    ' Result already shows its line, the NDC was handled before, so the function
                    ' returns at once without relighting or revalidating.
                    If NDC_Rack_List(y).Unit = "F" And Are_there_Full Then    ' There is at least one Full pill in this Rack
                        DrawerFound.Add(NDC_Rack_List(y).Drawer_No)
                        Result_Str = "NDC : " & NDC_No & " Found in Drawer #" & DrawerFound(DrawerFound.Count - 1).ToString
                        If Result.Text.Contains(Result_Str) Then Return True
                        Item_not_Found = True : First_Barcode = NDC_Rack_List(y).Barcode
                    End If
                    If NDC_Rack_List(y).Unit = "H" And Are_there_Half Then    ' There is at least one Half pill in this Rack
                        DrawerFound.Add(NDC_Rack_List(y).Drawer_No)
                        Result_Str_Half = "NDC : " & NDC_No & " Qty Half Found in Drawer #" & DrawerFound(DrawerFound.Count - 1).ToString
                        If Result.Text.Contains(Result_Str_Half) Then Return True
                        ' First_Barcode keeps the barcode of the first matching drawer, whether
                        ' full or half; Item_not_Found is set True once any drawer matched.
                        If Not Item_not_Found Then First_Barcode = NDC_Rack_List(y).Barcode
                        Item_not_Found = True
                    End If

                    ' This message is shown only if no drawer ends up found; when several entries
                    ' mismatch, the last one is kept.
                    If (NDC_Rack_List(y).Unit = "F" And Are_there_Half) Or (NDC_Rack_List(y).Unit = "H" And Are_there_Full) Then    ' There is mismatch in Full vs Half pills
                        Result_Val_Err = "NDC : " & NDC_No & " Found in Drawer #" & NDC_Rack_List(y).Drawer_No.ToString & " ...but not compatible for Half vs Full pills"
                    End If



                End If
            Next


        End If

        ' Stops any flashing still running from a previous lookup before the rack is driven again.
        If BG_Rack.Thread.IsBusy Then BG_Rack.Dispose()
        ' Exactly one drawer: light it directly, then ask for its barcode. A blank First_Barcode
        ' skips the check and counts as accepted.
        If DrawerFound.Count = 1 Then
            If PTL_Rack.Initialize_Device(PTL_Rack.Device_No) Then
                PTL_Rack.Write_Byte_to_Device(DrawerFound.Item(0), 1, False)
                PTL_Rack.Close_Device()
            End If
            Ask_Barcode_Again = True


            If First_Barcode.Trim.Length > 0 Then
                If PTL28.Device_No >= 0 Then PTL28.Clear_PTL_Device()
                If PTL32.Device_No >= 0 Then PTL32.Clear_PTL_Device()
                Barcode_Validation.Lookup_Barcode = First_Barcode.Trim
                Form_Rtn = Barcode_Validation.ShowDialog
                ' Any result other than OK rejects the scan: Result is emptied, devices cleared,
                ' the med row's colour restored, and False returned.
                If Form_Rtn <> DialogResult.OK Then
                    ' add error message to Results, Clear Rack LEDs Clear Barcode FOR CURRENT NDC
                    Ask_Barcode_Again = False
                End If
            End If
            If Ask_Barcode_Again Then
                ' The Contains checks keep repeated scans from adding duplicate lines; the half
                ' line is added only when one was built.
                If Not Result.Text.Contains(Result_Str) Then Result.Text += vbNewLine & Result_Str
                If Not Result.Text.Contains(Result_Str_Half) And Result_Str_Half.Trim.Length > 0 Then Result.Text += vbNewLine & Result_Str_Half
            Else
                Result.Text = ""
                Clear_Devices()
                SendKeys.Flush()
                If DGV_Med.SelectedRows.Count = 1 Then DGV_Med.SelectedRows(0).Cells(0).Style.BackColor = Med_Color
                MsgBox("Invalid Barcode Scanning for Drawer / NDC !" & vbNewLine &
                   "Please make sure you use the correct Med / Drawer!", MsgBoxStyle.Critical)
                Return False
            End If


        ElseIf DrawerFound.Count > 1 Then
            If Not Result.Text.Contains(Result_Str) Then Result.Text += vbNewLine & Result_Str
            If Not Result.Text.Contains(Result_Str_Half) And Result_Str_Half.Trim.Length > 0 Then Result.Text += vbNewLine & Result_Str_Half
            BG_Rack = New Rack_Flash
            With BG_Rack
                .Lights_To_Flash.Clear()
                .PTL_Rack.Device_No = PTL_Rack.Device_No
                .PTL_Rack.Clear_PTL_Rack_Device()
            End With
            For y = 0 To DrawerFound.Count - 1
                BG_Rack.Lights_To_Flash.Add(DrawerFound.Item(y))
            Next
            BG_Rack.Flash_Them(PTL_Rack.Device_No)
        Else
            ' No drawer: rack lights are cleared, and the mismatch message takes priority over the
            ' plain "not found" line when one was built.
            PTL_Rack.Clear_PTL_Rack_Device()
            If NDC_No.Trim.Length >= 9 Then
                If Result_Val_Err.Trim.Length = 0 Then
                    If Not Result.Text.Contains("NDC : " & NDC_No & " - Not found in any Drawer") Then Result.Text += vbNewLine & "NDC : " & NDC_No & " - Not found in any Drawer"
                ElseIf Not Result.Text.Contains(Result_Val_Err) Then
                    Result.Text += vbNewLine & Result_Val_Err
                End If
            Else
                If Not Result.Text.Contains("Med with No NDC.  Pill Rack not used") Then Result.Text += vbNewLine & "Med with No NDC.  Pill Rack not used"
            End If
        End If

        DrawerFound.Clear()
        SendKeys.Flush()
        Return True
    End Function

    ''' <summary>
    ''' Uses the Vacuum_Strength of the first matching rack entry, converted with CByte (which
    ''' throws above 255); a short NDC or no match sets the fan to 3.
    ''' </summary>
    Public Sub Set_Pump_Speed(NDC_No As String)
        Dim Speed_Setup As Boolean = False, WBD_Strength_Level As Byte
        If NDC_No.Trim.Length >= 9 Then
            For y = 0 To NDC_Rack_List.Count - 1
                If (NDC_Rack_List(y).NDC = NDC_No.Substring(0, 9).Trim And Config.Common.PTL_NDC_Level = 9) Or
                    (NDC_Rack_List(y).NDC = NDC_No.Trim And Config.Common.PTL_NDC_Level = 11) Then
                    WBD_Strength_Level = CByte(NDC_Rack_List(y).Vacuum_Strength)
                    Speed_Setup = True
                    Exit For
                End If
            Next
        End If
        If Speed_Setup Then
            Fan_Speed.Value = WBD_Strength_Level
        Else
            Fan_Speed.Value = 3
        End If
    End Sub

    ' ReSize Function
    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Starts at 9 and rises with the form's size, for example a 1280 x 860 form fails the
        ' first two tests, passes Height > 850 and Width > 1200, and gets 11.
        Dim Font_Size As Integer = 9
        TabControl1.Location = New Point(10, 30)
        ' Everything below is placed relative to this control, which takes 55% of the form's
        ' height and its width less a 245 pixel margin. Double results are narrowed to Integer on
        ' assignment.
        TabControl1.Size = New Size(Me.Width - 245, Me.Height * 0.55)
        Common.DoEvents()
        ' The patient grid takes 60% of the tab width, and the med grid fills the rest less 35
        ' pixels; both leave 90 pixels at the bottom for the print controls.
        DGV_Patient.Size = New Size(TabControl1.Width * 0.6, TabControl1.Height - 90)
        DGV_Med.Location = New Point(DGV_Patient.Width + 25, DGV_Patient.Location.Y)
        DGV_Med.Size = New Size(TabControl1.Width - DGV_Patient.Width - 35, TabControl1.Height - 90)

        Refresh_List.Location = New Point(DGV_Patient.Size.Width - Refresh_List.Size.Width - 70, DGV_Patient.Location.Y + 3)
        Hist_View_Med.Location = New Point(TabControl1.Size.Width - Hist_View_Med.Size.Width - 45, DGV_Patient.Location.Y + 3)

        ' Print and history controls are pinned to fixed offsets above the tab control's bottom
        ' edge, so they move whenever its height changes.
        Print_Info_Lbl.Location = New Point(5, TabControl1.Size.Height - 55)
        Hist_Print_Detail.Location = New Point(65, TabControl1.Size.Height - 55)
        Start_Date_Lbl.Location = New Point(5, TabControl1.Size.Height - 80)
        start_print_date.Location = New Point(75, TabControl1.Size.Height - 82)
        Format_Lbl.Location = New Point(DGV_Patient.Location.X + DGV_Patient.Size.Width - 250, Start_Date_Lbl.Location.Y)
        Hist_Nb_Cells.Location = New Point(Format_Lbl.Location.X + Format_Lbl.Size.Width - 2, Start_Date_Lbl.Location.Y)
        CElls_Lbl.Location = New Point(Hist_Nb_Cells.Location.X + Hist_Nb_Cells.Size.Width - 4, Start_Date_Lbl.Location.Y)
        Printed_For_Lbl.Location = New Point(DGV_Patient.Location.X + DGV_Patient.Size.Width - 250, Print_Info_Lbl.Location.Y)
        Num_Days.Location = New Point(Printed_For_Lbl.Location.X + Printed_For_Lbl.Size.Width - 2, Printed_For_Lbl.Location.Y)
        Days_Lbl.Location = New Point(Num_Days.Location.X + Num_Days.Size.Width - 2, Printed_For_Lbl.Location.Y)

        Tot_Meds_Lbl.Location = New Point(DGV_Med.Location.X, TabControl1.Size.Height - 80)
        Hist_Nb_MEds.Location = New Point(Tot_Meds_Lbl.Location.X + Tot_Meds_Lbl.Size.Width, Tot_Meds_Lbl.Location.Y)
        Common.DoEvents()

        ' The four dose group boxes start 40 pixels below the tab control and fill the remaining
        ' form height less 125.
        GroupBox_AM_8.Location = New Point(GroupBox_AM_8.Location.X, TabControl1.Height + 40)
        GroupBox_PM_8.Location = New Point(GroupBox_PM_8.Location.X, TabControl1.Height + 40)
        GroupBox_SP_8.Location = New Point(GroupBox_SP_8.Location.X, TabControl1.Height + 40)
        GroupBox_HS.Location = New Point(GroupBox_HS.Location.X, TabControl1.Height + 40)

        GroupBox_AM_8.Height = Size.Height - TabControl1.Height - 125
        GroupBox_PM_8.Height = Size.Height - TabControl1.Height - 125
        GroupBox_SP_8.Height = Size.Height - TabControl1.Height - 125
        GroupBox_HS.Height = Size.Height - TabControl1.Height - 125
        Common.DoEvents()

        Sig_Lbl.Location = New Point(DGV_Med.Location.X, GroupBox_AM_8.Location.Y)
        Result.Location = New Point(DGV_Med.Location.X, GroupBox_AM_8.Location.Y + 18)
        Result.Size = New Size(DGV_Med.Size.Width, GroupBox_AM_8.Height * 0.6)
        ' Runs only once Form_Loaded is set, passing empty Color values with the current Days_Text
        ' captions.
        If Form_Loaded Then Set_Matrix_View_Color(New Color, New Color, New Color, New Color,
            Days_Text(0), Days_Text(1), Days_Text(2), Days_Text(3), Last_28_32)

        If Height > 1000 And Width > 1600 Then
            Font_Size = 13
        ElseIf Height > 900 And Width > 1400 Then
            Font_Size = 12
        ElseIf Height > 850 And Width > 1200 Then
            Font_Size = 11
        ElseIf Height > 800 And Width > 1100 Then
            Font_Size = 10
        End If

        ' Gap between the HS box's right edge and Sig_Lbl, less one box width, clamped at zero.
        ' For example, HS at X = 600, width 200 and Sig_Lbl at 1200 give 200, so the image sits at
        ' 800 + 100 = 900.
        Dim Rt_Window_Width As Integer = Sig_Lbl.Location.X - (GroupBox_HS.Location.X + GroupBox_HS.Size.Width) - GroupBox_HS.Size.Width
        If Rt_Window_Width < 0 Then Rt_Window_Width = 0
        Dim Left_Pos As Integer = GroupBox_HS.Location.X + GroupBox_HS.Size.Width
        Pill_Image.Location = New Point(Left_Pos + (Rt_Window_Width / 2), GroupBox_HS.Location.Y)
        Pill_Image.Size = New Size(GroupBox_HS.Size.Width, GroupBox_HS.Size.Height / 2)

        Imprint_Txt.Location = New Point(Pill_Image.Location.X, Pill_Image.Location.Y + Pill_Image.Size.Height + 25)
        Imprint.Location = New Point(Imprint_Txt.Location.X, Imprint_Txt.Location.Y + 20)

        ' The old font is disposed only after the new one is assigned to every control, so no
        ' control keeps a disposed font.
        Dim Old_Font As Font = Resize_Font
        Resize_Font = New Font("Segoe", Font_Size, FontStyle.Regular, GraphicsUnit.Point)
        Result.Font = Resize_Font

        For Ndx As Integer = 0 To DGV_Patient.ColumnCount - 1
            DGV_Patient.Columns(Ndx).DefaultCellStyle.Font = Resize_Font
        Next
        For Ndx As Integer = 0 To DGV_Med.ColumnCount - 1
            DGV_Med.Columns(Ndx).DefaultCellStyle.Font = Resize_Font
        Next
        If Old_Font IsNot Nothing Then Old_Font.Dispose()

        Common.DoEvents()
    End Sub

    ''' <summary>
    ''' Stores the geometry as "Width|Height|X|Y" text, for example "1280|860|100|50", the format
    ''' Load_ScreenSize splits. The delete is committed in its own transaction; the insert runs
    ''' after the commit.
    ''' </summary>
    Private Sub Save_ScreenSize()
        Dim SQL_Lcl As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(SQL_Lcl.Conn, Common.Config_DataBase, True, True) Then
            SQL_Lcl.Cmd = SQL_Lcl.Conn.CreateCommand
            SQL_Lcl.Trx = SQL_Lcl.Conn.BeginTransaction
            SQL_Lcl.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = 'PTL_SIZE'"
            SQL_Lcl.Cmd.ExecuteNonQuery()
            SQL_Lcl.Trx.Commit()
            SQL_Lcl.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PTL_SIZE','" & Me.Size.Width.ToString &
            "|" & Me.Size.Height.ToString & "|" & Me.Location.X.ToString & "|" & Me.Location.Y.ToString & "',0,'Y')"
            SQL_Lcl.Cmd.ExecuteNonQuery()
            SQL_Lcl.Conn.Close()
        End If
        SQL_Lcl.Dispose()
        ' Saving always closes the form, so it is called only when leaving.
        Me.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reads the saved geometry and clamps width and height to the primary screen. The position is
    ''' applied only if both coordinates are positive and the window fits strictly inside the
    ''' screen. For example, "2000|900|10|10" on 1920 x 1080 gives size 1920 x 900 and keeps the
    ''' current position, because 10 + 1920 is not below 1920.
    ''' </summary>
    Private Sub Load_ScreenSize()
        Dim SQL_Lcl As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim Item_Dtl() As String, PTL_Size As Size, PTL_Location As Point
        If Common.OpenConnection2(SQL_Lcl.Conn, Common.Config_DataBase, True, True) Then
            SQL_Lcl.Cmd = SQL_Lcl.Conn.CreateCommand
            SQL_Lcl.Cmd.CommandText = "SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'PTL_SIZE'"
            SQL_Lcl.Rdr = SQL_Lcl.Cmd.ExecuteReader()
            If SQL_Lcl.Rdr.Read Then
                Item_Dtl = Split(SQL_Lcl.Rdr.Item(0), "|")        'Data field = WIDTH | HEIGHT | LOCATION.X | LOCATION.Y
                If Item_Dtl.Length = 4 Then
                    ' A non-numeric field makes CInt throw before Location or Size is assigned, so
                    ' nothing is changed; the non-short-circuit And converts all four fields
                    ' first.
                    Try
                        If CInt(Item_Dtl(0)) <= Screen.PrimaryScreen.Bounds.Width Then
                            PTL_Size.Width = CInt(Item_Dtl(0))
                        Else
                            PTL_Size.Width = Screen.PrimaryScreen.Bounds.Width
                        End If
                        If CInt(Item_Dtl(1)) <= Screen.PrimaryScreen.Bounds.Height Then
                            PTL_Size.Height = CInt(Item_Dtl(1))
                        Else
                            PTL_Size.Height = Screen.PrimaryScreen.Bounds.Height
                        End If
                        If CInt(Item_Dtl(2)) > 0 And (CInt(Item_Dtl(2)) + PTL_Size.Width) < Screen.PrimaryScreen.Bounds.Width And
                           CInt(Item_Dtl(3)) > 0 And (CInt(Item_Dtl(3)) + PTL_Size.Height) < Screen.PrimaryScreen.Bounds.Height Then
                            PTL_Location.X = CInt(Item_Dtl(2))
                            PTL_Location.Y = CInt(Item_Dtl(3))
                            Location = PTL_Location
                        End If
                        Size = PTL_Size
                    Catch ex As Exception    'IF Item_Dtl does not contain Integers Nothing happens to the Screen size

                    End Try
                End If
            End If
            SQL_Lcl.Rdr.Close()
            SQL_Lcl.Conn.Close()
        End If
        SQL_Lcl.Dispose()
        ' Layout is recalculated every time, even when no row was saved or it was rejected.
        Form1_Resize(Me, Nothing)

    End Sub

    ''' <summary>
    ''' Saves the window geometry before closing.
    ''' </summary>
    Private Sub Close_Btn_Click(sender As Object, e As EventArgs) Handles Close_Btn.Click
        Save_ScreenSize()
        Me.Close()
    End Sub

    Private Sub AdjustBrightnessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdjustBrightnessToolStripMenuItem.Click
        Dim FormRtn As DialogResult = Brightness.ShowDialog

        ' CInt of any DialogResult except None is nonzero, so config is reloaded and devices
        ' cleared whenever the dialog closed with a result.
        If CInt(FormRtn) Then
            Reload_Config()
            Clear_Devices()
        End If


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Show_Pump_Status_Btn.Click
        Pump_Status_Dlg.ShowDialog()
    End Sub

    Private Sub ReportingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportingToolStripMenuItem.Click
        Reports_PTL.ShowDialog()
    End Sub


    ''' <summary>
    ''' Takes the text before "||" in column 1 as the med line and finds its NDC in the rack list.
    ''' For each matching entry, it opens Pill_Rack preselected at one less than Drawer_No and then
    ''' reloads the rack, so several matches open the dialog several times.
    ''' </summary>
    Private Sub DGV_Med_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Med.CellContentDoubleClick
        Dim Medtex() As String, Item_Detail As M_Line_Struc, DrawerFound As New List(Of Byte)


        If DGV_Med.SelectedRows.Count = 1 Then

            Medtex = Split(DGV_Med.SelectedRows(0).Cells(1).Value, "||")
            Item_Detail = Common.Read_M_Line(Medtex(0), False)

            If Item_Detail.Rx_NDCNo.Trim.Length >= 9 Then
                For y = 0 To NDC_Rack_List.Count - 1
                    If (NDC_Rack_List(y).NDC = Item_Detail.Rx_NDCNo.Substring(0, 9).Trim And Config.Common.PTL_NDC_Level = 9) Or
                        (NDC_Rack_List(y).NDC = Item_Detail.Rx_NDCNo And Config.Common.PTL_NDC_Level = 11) Then
                        Pill_Rack.Pre_Select_Drawer = NDC_Rack_List(y).Drawer_No - 1
                        Pill_Rack.ShowDialog()
                        Pill_Rack_Load()
                    End If

                Next
            End If
        End If
    End Sub

End Class
