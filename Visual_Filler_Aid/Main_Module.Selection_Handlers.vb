' Handles the history view: picking a patient row loads that patient's file lines into the
' medication grid, and picking a medication row rebuilds its intake schedule and the pick-to-light
' matrix. The patient handler reads F lines (first day, number of days, facility) and the M lines
' that follow them. Consecutive M lines for the same drug whose schedules never share a cell are
' merged into one grid row, joined by "||". The medication handler splits that cell back apart.
' The two handlers share module-level state such as SoftFile, F_Line, Pill_Days, Pill_Days_Temp
' and VFA_DATA, so a patient must be loaded before a medication row is read.
Option Strict Off
Option Explicit On
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Common
Imports Common.Non_SQL

Partial Module Main_Module

    ''' <summary>
    ''' Rebuilds the medication grid for the one selected patient row. With zero or several rows
    ''' selected it only resets the controls and leaves the grid as it was.
    ''' </summary>
    Private Sub Hist_Patient_Selection_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Buffer As String
        Dim Softfile_Detail As Boolean
        Dim RX As Common.Non_SQL.M_Line_Struc
        ' Under Mono a closing form's grids clear their selection as they are disposed.
        If Form1.Disposing Then Exit Sub

        Form1.tabcontrol1.Enabled = False
        ' Detached while DGV_Med is cleared, filled and sorted, so that those changes do not run
        ' the medication handler half-way through. It is reattached near the end.
        RemoveHandler Form1.DGV_Med.SelectionChanged, AddressOf dgv_Med_SelectedIndexChanged
        Form1.DGV_Patient.Enabled = False
        Form1.Hist_View_Med.Enabled = False
        Form1.Next_Btn.Visible = False
        Form1.Prev_Btn.Visible = False
        ' RX holds the previous M line seen. It starts blank so the first M line never counts as a
        ' repeat of an earlier one.
        RX.RX_Name = ""
        RX.Rx_NDCNo = ""
        RX.Rx_No = ""
        RX.RX_Desc = ""
        If Form1.DGV_Patient.SelectedRows.Count = 1 Then
            If Config_Change Then
                Reload_Config()
                Config_Change = False
            End If
            Form1.DGV_Med.Rows.Clear()
            Form1.DGV_Med.ClearSelection()
            Form1.Clear_Devices()
            Common.DoEvents()
            Universal_MOT_Times_Cnt = -1
            V6_Mode = False
            ' A non-blank Universal cell selects V6 mode, which reads FileData and then the
            ' soft-file detail. Otherwise a Tstamp containing "MULTIPLE" reads FileData only, and
            ' anything else reads the soft file for that timestamp.
            If Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Universal).Value.ToString.Trim.Length > 0 Then
                V6_Mode = True
                If Config.Common.Debug_Active Then
                    Log_VFA("Reading File Number " + Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value + " for Patient " + Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Patient).Value + " in V6 Mode")
                End If
                Read_FileData_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Patient).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_DateRange).Value)
                If Config.Common.Debug_Active Then
                    Log_VFA("Print Details from FileData = " & Form1.Hist_Print_Detail.Text & " - " & Form1.Hist_Nb_Cells.Text)
                End If
                ' The last argument to Read_FileData_V6 is False only for a "MULTIPLE" print
                ' detail on a label type other than PRN. Only that case also loads the MOT data
                ' for the file.
                If Form1.Hist_Print_Detail.Text.ToUpper.Contains("MULTIPLE") And Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Lbl_Type).Value <> "PRN" Then
                    SoftFile = Read_FileData_V6(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Fline).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Lbl_Type).Value, False)
                    Read_VFA_MOT_Data(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value)
                Else
                    SoftFile = Read_FileData_V6(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Fline).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Lbl_Type).Value, True)
                End If
                If Config.Common.Debug_Active Then
                    Log_VFA("Softfile Result from FileData ")
                    For Cnt2 As Integer = 0 To SoftFile.Count - 1
                        Log_VFA(SoftFile(Cnt2))
                    Next
                End If
                Read_SoftFile_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value)
                If Config.Common.Debug_Active Then
                    Log_VFA("Print Details from HIST_DETAIL = " & Form1.Hist_Print_Detail.Text & " - " & Form1.Hist_Nb_Cells.Text)
                End If
            ElseIf Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value.ToString.Trim.ToUpper.Contains("MULTIPLE") Then
                SoftFile = Read_FileData(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Fline).Value)
                Read_FileData_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Patient).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_DateRange).Value)
            Else
                SoftFile = Read_SoftFile(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Fline).Value)
                Read_SoftFile_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value)
            End If

            Facility_No = -1
            Softfile_Detail = False
            ' Blank lines and lines starting with P are skipped. M lines are ignored until an F
            ' line has set Softfile_Detail, because their schedules need F_Line's first day and
            ' day count.
            For Cnt As Integer = 0 To SoftFile.Count - 1
                Try
                    Buffer = SoftFile(Cnt)
                    If Buffer.Trim.Length > 0 AndAlso UCase(Buffer.Chars(0)) <> "P" Then
                        If UCase(Buffer.Chars(0)) = "M" Then
                            If Softfile_Detail Then
                                Buffer = Buffer.Substring(1, Len(Buffer) - 1)
                                M_Line = Common.Read_M_Line(Buffer, Config.Std.Force_Db_Desc)
                                ' For a repeat of the previous drug (same name, Rx number, NDC and
                                ' description, with a valid form), both lines' schedules are
                                ' computed. The current one is snapshotted into Pill_Days_Temp and
                                ' then overwritten by RX's schedule.
                                If M_Line.RX_Name = RX.RX_Name And M_Line.Rx_No = RX.Rx_No And M_Line.Rx_NDCNo = RX.Rx_NDCNo And M_Line.RX_Desc = RX.RX_Desc And Cmn_NonSQL.Valid_Drug_Form(M_Line.RX_Form, Config.Common) Then
                                    Manage_Intake_Code(M_Line.RX_Intake_Code, F_Line.FirstDay, F_Line.NbDays, M_Line.Rx_StartDate, M_Line.Rx_EndDate, M_Line.HoldUntil_Date, M_Line.Profile_Only, M_Line.Rx_Instr)
                                    For i As Integer = 0 To 4
                                        For j As Integer = 0 To 99
                                            Pill_Days_Temp(i, j) = Pill_Days(i, j)
                                        Next
                                    Next
                                    Manage_Intake_Code(RX.RX_Intake_Code, F_Line.FirstDay, F_Line.NbDays, RX.Rx_StartDate, RX.Rx_EndDate, RX.HoldUntil_Date, RX.Profile_Only, RX.Rx_Instr)
                                    Dim temp_add As Boolean
                                    temp_add = True
                                    For i As Integer = 0 To 4
                                        For j As Integer = 0 To 99
                                            ' Any slot filled in both schedules keeps the lines on
                                            ' separate rows. For example, if only the new line
                                            ' fills (0,3) and only the old one fills (1,3), they
                                            ' are appended as "old||new" to the last row. If both
                                            ' fill (0,3), a new row is added.
                                            If Pill_Days(i, j) > 0 And Pill_Days_Temp(i, j) > 0 Then
                                                temp_add = False
                                            End If
                                        Next
                                    Next
                                    If temp_add Then
                                        Form1.DGV_Med.Rows(Form1.DGV_Med.RowCount - 1).Cells(1).Value += "||" & Buffer
                                    Else
                                        Form1.DGV_Med.Rows.Add(M_Line.RX_Name, Buffer, -1)
                                    End If

                                Else
                                    If Cmn_NonSQL.Valid_Drug_Form(M_Line.RX_Form, Config.Common) Then Form1.DGV_Med.Rows.Add(M_Line.RX_Name, Buffer, -1)
                                End If
                                ' RX is updated even when the form is invalid and no row is added.
                                ' Rx_Num likewise counts every M line read after an F line, not
                                ' only the rows added.
                                RX = M_Line

                                Rx_Num += 1
                            End If
                        Else
                            ' Each F line resets the per-fill state: print date, day count,
                            ' facility, configuration and intake times. It also restarts Rx_Num,
                            ' so the empty-list check below reflects only M lines after the last F
                            ' line.
                            If UCase(Buffer.Chars(0)).ToString.ToUpper = "F" Then
                                Buffer = Buffer.Substring(1, Len(Buffer) - 1)
                                F_Line = Common.Read_F_Line(Buffer, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                                Form1.start_print_date.Value = F_Line.FirstDay
                                Form1.Num_Days.Text = F_Line.NbDays
                                Set_Facility_Info(F_Line.Facility)
                                Load_Required_Config()
                                Establish_Intake_Times()
                                Rx_Num = 0
                                Softfile_Detail = True
                            End If
                        End If
                    End If

                Catch ex As Exception
                    MsgBox("Error : " & ex.Message)
                End Try
                Common.DoEvents()
            Next
            If Rx_Num = 0 Then
                MsgBox("Medication List Empty")
            Else
                Form1.Hist_Nb_MEds.Text = Form1.DGV_Med.RowCount.ToString
                Form1.DGV_Med.ClearSelection()
                Form1.Result.Text = ""
            End If
            ' A patient row whose second cell is light green hides Pack_filled and paints every
            ' medication row the same colour. An empty medication grid also hides Pack_filled.
            If Form1.DGV_Patient.SelectedRows(0).Cells(1).Style.BackColor = Color.LightGreen Or
               Form1.DGV_Med.RowCount = 0 Then
                Form1.Pack_filled.Visible = False
            Else
                Form1.Pack_filled.Visible = True
            End If
            If Form1.DGV_Patient.SelectedRows(0).Cells(1).Style.BackColor = Color.LightGreen Then
                For i As Integer = 0 To Form1.DGV_Med.RowCount - 1
                    Form1.DGV_Med.Rows(i).Cells(0).Style.BackColor = Color.LightGreen
                    Form1.DGV_Med.Rows(i).Cells(1).Style.BackColor = Color.LightGreen
                Next
            End If
        End If
        ' Sorting runs while the medication handler is still detached, so reordering rows cannot
        ' start a matrix build.
        Form1.DGV_Med.Sort(Form1.DGV_Med.Columns("Medication"), System.ComponentModel.ListSortDirection.Ascending)

        Common.DoEvents()
        Form1.Pill_Image.Visible = False
        Form1.Imprint_Txt.Visible = False
        Form1.Imprint.Visible = False
        Form1.DGV_Patient.Enabled = True
        Form1.DGV_Patient.Focus()
        ' Clears the matrix and the pick state, so that no medication is shown until the user
        ' picks one from the rebuilt list.
        Clear_Matrix_View("32")
        Clear_Button_Click(Form1, Nothing)
        AddHandler Form1.DGV_Med.SelectionChanged, AddressOf dgv_Med_SelectedIndexChanged
        Form1.tabcontrol1.Enabled = True
        ' Setting the scroll bars to None and then back to Vertical makes the grid lay out its
        ' scroll bar again for the new row count.
        Form1.DGV_Med.ScrollBars = System.Windows.Forms.ScrollBars.None
        Form1.DGV_Med.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Form1.DGV_Patient.Focus()
        ' Pack_filled is re-evaluated here so that a selection of zero or several rows always
        ' leaves it hidden.
        If Form1.DGV_Patient.SelectedRows.Count = 1 Then
            If Form1.DGV_Patient.SelectedRows(0).Cells(1).Style.BackColor = Color.LightGreen Or Form1.DGV_Med.RowCount = 0 Then
                Form1.Pack_filled.Visible = False
            Else
                Form1.Pack_filled.Visible = True
            End If
        Else
            Form1.Pack_filled.Visible = False
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Whitens and clears every picture box in the four time-of-day group boxes, whitens group
    ''' boxes nested in the HS box, then hides the four boxes and zeroes the 9-by-49 PTL_Matrix.
    ''' </summary>
    Public Sub Clear_Matrix_View(ByVal Labels_28_Or_32 As String)
        Form1.Stop_Blinking()
        Dim Found_Controls As New List(Of Control)
        For Cntr As Integer = 1 To 4
            ' The list is emptied for each group box, so each pass touches only that box's picture
            ' boxes.
            Found_Controls.Clear()
            Select Case Cntr
                Case 1
                    FindControlRecursive(Found_Controls, Form1.GroupBox_AM_8, GetType(PictureBox))
                Case 2
                    FindControlRecursive(Found_Controls, Form1.GroupBox_PM_8, GetType(PictureBox))
                Case 3
                    FindControlRecursive(Found_Controls, Form1.GroupBox_SP_8, GetType(PictureBox))
                Case 4
                    FindControlRecursive(Found_Controls, Form1.GroupBox_HS, GetType(PictureBox))
            End Select
            For Each foundControl As Control In Found_Controls
                Dim PBX As PictureBox
                PBX = foundControl
                PBX.BackColor = Color.White
                PBX.Image = Nothing
            Next
        Next
        Found_Controls.Clear()
        FindControlRecursive(Found_Controls, Form1.GroupBox_HS, GetType(GroupBox))
        For Each foundControl As Control In Found_Controls
            Dim GRP As GroupBox
            GRP = foundControl
            GRP.BackColor = Color.White
        Next
        Form1.GroupBox_AM_8.Text = ""
        Form1.GroupBox_HS.Text = ""
        Form1.GroupBox_PM_8.Text = ""
        Form1.GroupBox_SP_8.Text = ""
        Form1.GroupBox_AM_8.Visible = False
        Form1.GroupBox_HS.Visible = False
        Form1.GroupBox_PM_8.Visible = False
        Form1.GroupBox_SP_8.Visible = False
        For i As Integer = 0 To 8
            For j As Integer = 0 To 48
                PTL_Matrix(i, j) = 0
            Next
        Next
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens, appends one line to VFB.LOG in SQL_Cls.DataDir and closes the file on every call, so
    ''' each message is written out before the call returns. The file is created if it does not
    ''' exist.
    ''' </summary>
    Public Sub Log_VFA(ByVal Msg As String)
        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\VFB.LOG", True)
        sw.WriteLine(Msg)
        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a Med_Info_Struc from an M line. It starts from Cmn_NonSQL.Reset_Med_Info defaults,
    ''' copies the drug fields across and fixes the rest: IDNO -1, Med_No 0, not manual, not on
    ''' hold, an empty note and "STD" processing.
    ''' </summary>
    Public Function Xfer_Medinfo_From_M_Line(ByVal M_Line As M_Line_Struc) As Med_Info_Struc
        Xfer_Medinfo_From_M_Line = Cmn_NonSQL.Reset_Med_Info
        With Xfer_Medinfo_From_M_Line
            .AM_RECEIVED = M_Line.AM_Receive_Time
            .BRAND_NAME = M_Line.Brand_Name
            .DESCRIPTION = M_Line.RX_Desc
            .DRUG_FORM = M_Line.RX_Form
            .END_DATE = M_Line.Rx_EndDate
            .GENERIC = M_Line.Generic_Name
            .HOLD_DATE = M_Line.HoldUntil_Date
            .HS_RECEIVED = M_Line.HS_Receive_Time
            .IDNO = -1
            .IMPRINT = M_Line.Rx_Imprint
            .INSTRUCTIONS = M_Line.Rx_Instr
            .INTAKE_Code = M_Line.RX_Intake_Code
            .MAIN_INDICATION = M_Line.Main_Indication
            .Manual_Input = "N"
            .MANUFACTURER = M_Line.Drug_Mfg
            .Med_No = 0
            .NAME = M_Line.RX_Name
            .NDC = M_Line.Rx_NDCNo
            .ON_HOLD = "N"
            .PM_RECEIVED = M_Line.PM_Receive_Time
            .PRESCRIBER = M_Line.RX_Prescriber
            .PRN_QTY = M_Line.Qty_PRN
            .PROFILE_ONLY = M_Line.Profile_Only
            .REFILLS = M_Line.Refills
            .RX_NOTE = ""
            .RXNO = M_Line.Rx_No
            .Side_Effects = M_Line.Side_Effects
            .SP_RECEIVED = M_Line.SP_Receive_Time
            .SPC_PROCESS = "STD"
            .START_DATE = M_Line.Rx_StartDate
            ' The original Rx date goes through Cmn_NonSQL.REturn_Date, with the literal date as
            ' its second argument.
            .Orig_Rx_Date = Cmn_NonSQL.REturn_Date(M_Line.Orig_Rx_Date, #12/31/2099#)
            .Cautionary_Statement = M_Line.Cautionary_Statement
            .Custom_Intake_Time = M_Line.Custom_Intake_Time
            .Presc_ID = M_Line.Presc_ID
            .Lng_Instr = M_Line.Lng_Instr
        End With
    End Function

    ''' <summary>The med row dgv_Med_SelectedIndexChanged took last.</summary>
    Private Med_Row_Taken As DataGridViewRow

    ''' <summary>
    ''' Shows the schedule for the picked medication row. It fills Result with the SIG text, shows
    ''' the pill image and imprint, and builds the pick-to-light matrix.
    ''' </summary>
    Private Sub dgv_Med_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Cnt As Integer
        Dim Cnt2 As Integer
        Dim MC As M_Line_Struc
        Dim Parts() As String
        Dim Temp_Move_To_Fill As Boolean

        ' Under Mono one pick with the mouse raises this at each step: the new row selected while
        ' the old one still is, then once per cell of the old row unselected, the new row alone
        ' selected each time. The first step with one row selected is taken, once, so the scan
        ' dialog comes once.
        If Form1.DGV_Med.SelectedRows.Count > 1 Then Exit Sub
        ' Picking the row already taken does nothing. When no row is selected, Nothing is stored
        ' instead, so picking that row again later is handled anew.
        If Form1.DGV_Med.SelectedRows.Count = 1 AndAlso Form1.DGV_Med.SelectedRows(0) Is Med_Row_Taken Then Exit Sub
        Med_Row_Taken = If(Form1.DGV_Med.SelectedRows.Count = 1, Form1.DGV_Med.SelectedRows(0), Nothing)
        Form1.tabcontrol1.Enabled = False
        Clear_Matrix_View(Form1.Hist_Nb_Cells.Text)
        Flash_Pass_Number = 1
        If Form1.DGV_Med.SelectedRows.Count > 0 And Form1.DGV_Patient.SelectedRows.Count > 0 Then
            Form1.Hist_View_Med.Enabled = True
            Form1.Result.Text = ""
            For Cnt = 0 To 4
                For coll As Integer = 0 To 99
                    Pill_Days(Cnt, coll) = 0
                Next
            Next
            ' Cell 1 may hold several M lines joined by "||" by the patient handler. Only the
            ' first part decides the NDC check.
            Parts = Split(Form1.DGV_Med.SelectedRows(0).Cells(1).Value, "||")
            MC = Common.Read_M_Line(Parts(0), False)
            VFA_DATA.Clear()
            Temp_Move_To_Fill = True
            ' With the NDC check on, a VFA station and an NDC of at least 9 characters, the first
            ' 9 characters go to the validation dialog. Anything but OK skips the schedule, image
            ' and matrix entirely.
            If Config.Common.Visual_Filler_NDC_Chk And Form1.Stats_Abbrev = "VFA" And MC.Rx_NDCNo.Trim.Length >= 9 Then
                NDC_Validation.Lookup_NDC = MC.Rx_NDCNo.Substring(0, 9)
                Temp_Move_To_Fill = (NDC_Validation.ShowDialog = Windows.Forms.DialogResult.OK)
            End If
            If Temp_Move_To_Fill Then
                ' Each merged part's schedule is computed in turn. Pill_Days is snapshotted into
                ' Pill_Days_Temp before each part so the parts can be combined below.
                For Cnt2 = 0 To Parts.Count - 1
                    MC = Common.Read_M_Line(Parts(Cnt2), False)
                    For i As Integer = 0 To 4
                        For j As Integer = 0 To 99
                            Pill_Days_Temp(i, j) = Pill_Days(i, j)
                        Next
                    Next
                    Read_VFAData_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value.ToString, MC)
                    ' With no VFA data for this part, the file or soft-file detail is read again,
                    ' as the patient handler did for the same row.
                    If VFA_DATA.Count = 0 Then
                        If Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value.ToString.Trim.ToUpper.Contains("MULTIPLE") Then
                            Read_FileData_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_File).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Patient).Value, Form1.DGV_Patient.SelectedRows(0).Cells(Pos_DateRange).Value)
                        Else
                            Read_SoftFile_Detail(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value)
                        End If


                    End If

                    ' PRN intake codes take their day count from Read_PRN_Total_Cells. All others
                    ' use the day count from the last F line the patient handler read.
                    If MC.RX_Intake_Code.StartsWith("PRN") Then
                        Form1.Num_Days.Text = Read_PRN_Total_Cells(Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value, MC.RX_Name)
                    Else
                        Form1.Num_Days.Text = F_Line.NbDays
                    End If

                    If Manage_Intake_Code(MC.RX_Intake_Code, Form1.start_print_date.Value, Form1.Num_Days.Text, MC.Rx_StartDate, MC.Rx_EndDate, MC.HoldUntil_Date, MC.Profile_Only, MC.Rx_Instr) Then
                        For Cnt = 0 To SIG.Count - 1
                            Form1.Result.Text &= SIG(Cnt) & vbCrLf
                        Next Cnt
                        ' Only when no VFA data was found, slots empty in this part's schedule are
                        ' refilled from the earlier parts. For example, if part 1 fills (0,2) and
                        ' part 2 fills (1,2), both stay set.
                        If VFA_DATA.Count = 0 Then
                            For i As Integer = 0 To 4
                                For j As Integer = 0 To 99
                                    If Pill_Days_Temp(i, j) > 0 And Pill_Days(i, j) = 0 Then
                                        Pill_Days(i, j) = Pill_Days_Temp(i, j)
                                    End If
                                Next
                            Next
                        End If
                    End If
                Next
                ' The image and imprint come from the last part parsed. Every merged part shares
                ' the same NDC, because the patient handler merges only matching lines.
                Form1.Pill_Image.BackgroundImage = Common.Find_Pill_Image(0, MC.Rx_NDCNo)
                If Form1.Pill_Image.BackgroundImage Is Nothing Then
                    Form1.Pill_Image.Visible = False
                Else
                    Form1.Pill_Image.Visible = True
                End If
                Form1.Imprint.Text = Get_Imprint(MC.Rx_NDCNo)
                If Form1.Imprint.Text.Trim.Length = 0 Then
                    Form1.Imprint.Visible = False
                    Form1.Imprint_Txt.Visible = False
                Else
                    Form1.Imprint.Visible = True
                    Form1.Imprint_Txt.Visible = True
                End If
                ' VFA data from the last part read makes the matrix use the "UNIVERSAL" layout.
                ' Otherwise the layout follows the print detail read for the patient.
                If VFA_DATA.Count > 0 Then
                    Build_Pick_To_Light_Matrix("UNIVERSAL", Form1.Hist_Nb_Cells.Text, Flash_Pass_Number)
                Else
                    Build_Pick_To_Light_Matrix(Form1.Hist_Print_Detail.Text, Form1.Hist_Nb_Cells.Text, Flash_Pass_Number)
                End If
                Meds_Flashed += 1
            End If
        Else
            ' Without both a medication and a patient selected, the devices and the displayed
            ' details are cleared.
            Form1.Hist_View_Med.Enabled = False
            Form1.Clear_Devices()
            Form1.Result.Text = ""
            Form1.Pill_Image.Visible = False
            Form1.Imprint.Visible = False
            Form1.Imprint_Txt.Visible = False
        End If
        Form1.tabcontrol1.Enabled = True
        Form1.DGV_Med.Focus()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reloads the patient history list. Fields are shown only when Load_History_Patient returns
    ''' True. The medication grid and both selections are then cleared, so nothing stays picked
    ''' after the reload.
    ''' </summary>
    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Res As Boolean

        Form1.tabcontrol1.Enabled = False
        Form1.DGV_Med.Rows.Clear()

        Res = Load_History_Patient()
        If Res Then
            Set_Fields_Visible(True)
        Else
            Set_Fields_Visible(False)
        End If

        Form1.DGV_Med.Rows.Clear()
        Form1.DGV_Med.ClearSelection()
        Form1.DGV_Patient.ClearSelection()

        Form1.tabcontrol1.Enabled = True
        Exit Sub
    End Sub
End Module
