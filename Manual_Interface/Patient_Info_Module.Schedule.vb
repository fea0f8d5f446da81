' Checks a patient's medication dose times against the time windows of the patient's facility, and
' finds medications whose doses fall in a different window from most others. Both schedule
' functions use the schedule of the facility whose ID matches the patient screen's facility field,
' falling back to a built-in five-window schedule. Both compare "HH:mm" text against the window
' bounds for four slots: AM, PM, SP and HS. The grid check reads times and intake codes from the
' patient screen's medication grid and skips rows that Valid_Line rejects. The remaining members
' map special-processing descriptions to short codes, pass grid double-clicks to the medication
' edit action, and open the print dialog after an optional save.
Imports Pabo.Calendar

Partial Module Patient_Info_Module

    ' Main use of module is to keep field numbers and other Variables that are needed by Both Patient and Medication Forms.



#Region "Schedule Functions"

    ''' <summary>
    ''' Returns four "0"/"1" characters for AM, PM, SP and HS in that order; a slot is "1" when the
    ''' intake code does not use it or when its time falls inside any of the facility's five
    ''' windows. Example with the default schedule: intake "1;0;0;1", AM_HOA "07:30" and HS_HOA
    ''' "23:00" give "1111"; with HS_HOA "02:00" the result is "1110".
    ''' </summary>
    Public Function In_Facility_Schedule(ByVal AM_HOA As String, ByVal PM_HOA As String, ByVal SP_HOA As String, ByVal HS_HOA As String, ByVal Intake_Code As String) As String

        ' Built-in schedule of 15 "|" fields: five start/end pairs in fields 0-9 and five labels
        ' in fields 10-14; only fields 0-9 are read here.
        Dim Facility_Sched = "04:00|05:59|06:00|10:59|11:00|15:59|16:00|20:59|21:00|23:59|EARLY|MORNING|NOON|EVENING|BEDTIME"
        Dim ScheduleStrings() As String
        Dim In_Facility_AM As Boolean
        Dim In_Facility_PM As Boolean
        Dim In_Facility_SP As Boolean
        Dim In_Facility_HS As Boolean
        Dim AM_Takes As Boolean
        Dim PM_Takes As Boolean
        Dim SP_Takes As Boolean
        Dim HS_Takes As Boolean

        ' A facility's own schedule replaces the default only if it also splits into exactly 15
        ' fields; the loop does not stop at a match, so if several facilities match, the last one
        ' with a 15-field schedule wins.
        For Each facility In Config.Common.Facilities
            If PatientInfo.Fac_ID.Text.Trim.ToUpper = facility.Facility_ID.Trim.ToUpper Then
                ScheduleStrings = Split(facility.Facility_Schedule, "|", -1, CompareMethod.Binary)
                If ScheduleStrings.Length = 15 Then
                    Facility_Sched = facility.Facility_Schedule
                End If
            End If
        Next

        ScheduleStrings = Split(Facility_Sched, "|", -1, CompareMethod.Binary)

        AM_Takes = False
        PM_Takes = False
        SP_Takes = False
        HS_Takes = False
        In_Facility_AM = False
        In_Facility_PM = False
        In_Facility_SP = False
        In_Facility_HS = False

        ' A code with "##" holds four ";" parts for AM, PM, SP and HS, each a "##" list with one
        ' entry per intake, as the medication screen saves it ("1##1;2##0;0##0;1##1"); any entry
        ' other than "0" marks that slot as taken. A code without "##" is read as one four-field
        ' code. Any part starting with XXXX or PRN marks all four slots as taken.
        Dim FoodChk = Split(Intake_Code, "##", -1, CompareMethod.Binary)
        ' The XXXX/PRN test runs on each "##" piece, so such a prefix on any piece marks every
        ' slot; the four-field parse below it runs only when the code has no "##".
        For index = 0 To FoodChk.Length - 1
            If FoodChk(index).StartsWith("XXXX") Or FoodChk(index).StartsWith("PRN") Then
                AM_Takes = True
                PM_Takes = True
                SP_Takes = True
                HS_Takes = True
            ElseIf FoodChk.Length = 1 Then
                Dim currentarray = Split(FoodChk(index), ";", -1, CompareMethod.Binary)
                If currentarray.Length = 4 Then
                    If currentarray(0) <> "0" Then AM_Takes = True
                    If currentarray(1) <> "0" Then PM_Takes = True
                    If currentarray(2) <> "0" Then SP_Takes = True
                    If currentarray(3) <> "0" Then HS_Takes = True
                End If
            End If
        Next
        ' Tracing the format above, "1##1;2##0;0##0;1##1" gives four slots; AM, PM and HS each
        ' have a non-"0" entry and are marked, SP is not. Any ";" parts after the fourth are
        ' ignored.
        If FoodChk.Length > 1 Then
            Dim Slots = Split(Intake_Code, ";", -1, CompareMethod.Binary)
            For Slot = 0 To Math.Min(Slots.Length, 4) - 1
                For Each dose In Split(Slots(Slot), "##", -1, CompareMethod.Binary)
                    If dose <> "0" Then
                        If Slot = 0 Then AM_Takes = True
                        If Slot = 1 Then PM_Takes = True
                        If Slot = 2 Then SP_Takes = True
                        If Slot = 3 Then HS_Takes = True
                    End If
                Next
            Next
        End If

        ScheduleStrings = Split(Facility_Sched, "|", -1, CompareMethod.Binary)

        ' The comparisons are on text, so times must be zero-padded "HH:mm" like the bounds;
        ' "7:30" sorts after "10:59" and "23:59" and matches no window. The window is chosen by
        ' first match, but only whether any window matches affects the result.
        If AM_Takes Then

            If AM_HOA >= ScheduleStrings(0) And AM_HOA <= ScheduleStrings(1) Then
                In_Facility_AM = True
            ElseIf AM_HOA >= ScheduleStrings(2) And AM_HOA <= ScheduleStrings(3) Then
                In_Facility_AM = True
            ElseIf AM_HOA >= ScheduleStrings(4) And AM_HOA <= ScheduleStrings(5) Then
                In_Facility_AM = True
            ElseIf AM_HOA >= ScheduleStrings(6) And AM_HOA <= ScheduleStrings(7) Then
                In_Facility_AM = True
            ElseIf AM_HOA >= ScheduleStrings(8) And AM_HOA <= ScheduleStrings(9) Then
                In_Facility_AM = True
            End If
        Else
            ' An untaken slot counts as in the facility, so it can never make that slot "0".
            In_Facility_AM = True
        End If

        If PM_Takes Then
            If PM_HOA >= ScheduleStrings(0) And PM_HOA <= ScheduleStrings(1) Then
                In_Facility_PM = True
            ElseIf PM_HOA >= ScheduleStrings(2) And PM_HOA <= ScheduleStrings(3) Then
                In_Facility_PM = True
            ElseIf PM_HOA >= ScheduleStrings(4) And PM_HOA <= ScheduleStrings(5) Then
                In_Facility_PM = True
            ElseIf PM_HOA >= ScheduleStrings(6) And PM_HOA <= ScheduleStrings(7) Then
                In_Facility_PM = True
            ElseIf PM_HOA >= ScheduleStrings(8) And PM_HOA <= ScheduleStrings(9) Then
                In_Facility_PM = True
            End If
        Else
            In_Facility_PM = True
        End If
        If SP_Takes Then
            If SP_HOA >= ScheduleStrings(0) And SP_HOA <= ScheduleStrings(1) Then
                In_Facility_SP = True
            ElseIf SP_HOA >= ScheduleStrings(2) And SP_HOA <= ScheduleStrings(3) Then
                In_Facility_SP = True
            ElseIf SP_HOA >= ScheduleStrings(4) And SP_HOA <= ScheduleStrings(5) Then
                In_Facility_SP = True
            ElseIf SP_HOA >= ScheduleStrings(6) And SP_HOA <= ScheduleStrings(7) Then
                In_Facility_SP = True
            ElseIf SP_HOA >= ScheduleStrings(8) And SP_HOA <= ScheduleStrings(9) Then
                In_Facility_SP = True
            End If
        Else
            In_Facility_SP = True
        End If

        If HS_Takes Then
            If HS_HOA >= ScheduleStrings(0) And HS_HOA <= ScheduleStrings(1) Then
                In_Facility_HS = True
            ElseIf HS_HOA >= ScheduleStrings(2) And HS_HOA <= ScheduleStrings(3) Then
                In_Facility_HS = True
            ElseIf HS_HOA >= ScheduleStrings(4) And HS_HOA <= ScheduleStrings(5) Then
                In_Facility_HS = True
            ElseIf HS_HOA >= ScheduleStrings(6) And HS_HOA <= ScheduleStrings(7) Then
                In_Facility_HS = True
            ElseIf HS_HOA >= ScheduleStrings(8) And HS_HOA <= ScheduleStrings(9) Then
                In_Facility_HS = True
            End If
        Else
            In_Facility_HS = True
        End If

        ' CInt(True) is -1 in Visual Basic, so Math.Abs turns each flag into "1" or "0" before the
        ' four digits are joined.
        Return Math.Abs(CInt(In_Facility_AM)).ToString & Math.Abs(CInt(In_Facility_PM)).ToString & Math.Abs(CInt(In_Facility_SP)).ToString & Math.Abs(CInt(In_Facility_HS)).ToString

    End Function

    ''' <summary>
    ''' Checks whether grid row Med_No doses in a different window from the one most valid rows use,
    ''' returning the first such slot (0 AM, 1 PM, 2 SP, 3 HS) or -1 when all its taken slots agree.
    ''' Nonblank optional times replace that row's grid times, so a caller can test times not yet in
    ''' the grid.
    ''' </summary>
    Public Function All_In_Same_Schedule(ByVal Med_No As Integer, Optional ByVal AM_HOA_p As String = "", Optional ByVal PM_HOA_p As String = "",
                                         Optional ByVal SP_HOA_p As String = "", Optional ByVal HS_HOA_p As String = "") As Integer

        Dim Facility_Sched = "04:00|05:59|06:00|10:59|11:00|15:59|16:00|20:59|21:00|23:59|EARLY|MORNING|NOON|EVENING|BEDTIME"
        Dim ScheduleStrings() As String
        Dim AM_Takes As Boolean
        Dim PM_Takes As Boolean
        Dim SP_Takes As Boolean
        Dim HS_Takes As Boolean
        Dim AM_HOA As String
        Dim PM_HOA As String
        Dim SP_HOA As String
        Dim HS_HOA As String
        Dim Am_prt As Integer
        Dim Pm_prt As Integer
        Dim Sp_prt As Integer
        Dim Hs_prt As Integer
        Dim Med_list As New List(Of String)
        Dim arrSchedTots As Integer()
        Dim arrSchedPrts As Integer()


        For Each facility In Config.Common.Facilities
            If PatientInfo.Fac_ID.Text.Trim.ToUpper = facility.Facility_ID.Trim.ToUpper Then
                ScheduleStrings = Split(facility.Facility_Schedule, "|", -1, CompareMethod.Binary)
                If ScheduleStrings.Length = 15 Then
                    Facility_Sched = facility.Facility_Schedule
                End If
            End If
        Next

        ' Every grid row adds exactly one entry to Med_list, so Med_list indices match grid row
        ' indices and Med_No can index both.
        For index = 0 To PatientInfo.Med_GridView.RowCount - 1

            ' Rows failing Valid_Line keep 9 in every slot ("9999"), which both the tally and the
            ' final check ignore.
            Am_prt = 9
            Pm_prt = 9
            Sp_prt = 9
            Hs_prt = 9
            If Valid_Line(PatientInfo.Med_GridView.Rows(index)) Then

                AM_Takes = False
                PM_Takes = False
                SP_Takes = False
                HS_Takes = False
                Am_prt = 0
                Pm_prt = 0
                Sp_prt = 0
                Hs_prt = 0

                ' Only the row being checked takes the override times; a blank or all-space
                ' argument keeps the grid value for that slot.
                If index = Med_No Then
                    If AM_HOA_p.Trim.Length = 0 Then
                        AM_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_AM_HOA).Value
                    Else
                        AM_HOA = AM_HOA_p
                    End If

                    If PM_HOA_p.Trim.Length = 0 Then
                        PM_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_PM_HOA).Value
                    Else
                        PM_HOA = PM_HOA_p
                    End If

                    If SP_HOA_p.Trim.Length = 0 Then
                        SP_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_SP_HOA).Value
                    Else
                        SP_HOA = SP_HOA_p
                    End If

                    If HS_HOA_p.Trim.Length = 0 Then
                        HS_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_HS_HOA).Value
                    Else
                        HS_HOA = HS_HOA_p
                    End If


                Else
                    AM_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_AM_HOA).Value
                    PM_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_PM_HOA).Value
                    SP_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_SP_HOA).Value
                    HS_HOA = PatientInfo.Med_GridView.Rows(index).Cells(Loc_HS_HOA).Value
                End If

                Dim Intakecodes As String = PatientInfo.Med_GridView.Rows(index).Cells(Loc_Intake_Times).Value
                Dim IntakeStrings() As String = Split(Intakecodes, "##", -1, CompareMethod.Binary)


                Dim IntakeCodeList As New List(Of String)
                ' Here "##" separates the four slot parts and ";" separates entries within a part,
                ' so when "##" is present, parts 0 to 3 are read. The loops transpose them into
                ' one four-field code per entry position, padding with "0": "1;2##0##0##1" gives
                ' max_listed 2 and the codes "1;0;0;1" and "2;0;0;0".
                If IntakeStrings.Length > 1 Then
                    Dim max_listed As Integer = 1
                    For index3 = 0 To 3
                        Dim ttt As String() = Split(IntakeStrings(index3), ";", -1, CompareMethod.Binary)
                        max_listed = Math.Max(max_listed, ttt.Length)
                    Next
                    For index2 = 1 To max_listed
                        Dim s As String = ""
                        For index3 = 0 To 3
                            Dim t As String() = Split(IntakeStrings(index3), ";", -1, CompareMethod.Binary)
                            If t.Length >= index2 Then
                                s = s & t(index2 - 1)
                            Else
                                s = s & "0"
                            End If
                            s = s & ";"
                        Next
                        ' TrimEnd drops the ";" appended after the fourth field.
                        IntakeCodeList.Add(s.TrimEnd(";"c))
                    Next
                Else
                    IntakeCodeList.Add(Intakecodes)
                End If


                ' Same slot rules as In_Facility_Schedule: an XXXX or PRN prefix marks all four
                ' slots, otherwise each non-"0" field marks its slot, and a code without four
                ' fields marks nothing.
                For index2 = 0 To IntakeCodeList.Count - 1
                    If IntakeCodeList(index2).StartsWith("XXXX") Or IntakeCodeList(index2).StartsWith("PRN") Then
                        AM_Takes = True
                        PM_Takes = True
                        SP_Takes = True
                        HS_Takes = True
                    Else
                        Dim currentarray = Split(IntakeCodeList(index2), ";", -1, CompareMethod.Binary)
                        If currentarray.Length = 4 Then
                            If currentarray(0) <> "0" Then AM_Takes = True
                            If currentarray(1) <> "0" Then PM_Takes = True
                            If currentarray(2) <> "0" Then SP_Takes = True
                            If currentarray(3) <> "0" Then HS_Takes = True
                        End If
                    End If
                Next

                ScheduleStrings = Split(Facility_Sched, "|", -1, CompareMethod.Binary)

                ' Each taken slot gets the number of the first window its time falls in, 1 to 5 in
                ' schedule order, or 8 if it fits none; an untaken slot gets 9. With the default
                ' schedule, AM "07:30" gives 2 and HS "02:00" gives 8.
                If AM_Takes Then

                    If AM_HOA >= ScheduleStrings(0) And AM_HOA <= ScheduleStrings(1) Then
                        Am_prt = 1
                    ElseIf AM_HOA >= ScheduleStrings(2) And AM_HOA <= ScheduleStrings(3) Then
                        Am_prt = 2
                    ElseIf AM_HOA >= ScheduleStrings(4) And AM_HOA <= ScheduleStrings(5) Then
                        Am_prt = 3
                    ElseIf AM_HOA >= ScheduleStrings(6) And AM_HOA <= ScheduleStrings(7) Then
                        Am_prt = 4
                    ElseIf AM_HOA >= ScheduleStrings(8) And AM_HOA <= ScheduleStrings(9) Then
                        Am_prt = 5
                    Else
                        Am_prt = 8
                    End If
                Else
                    Am_prt = 9
                End If

                If PM_Takes Then
                    If PM_HOA >= ScheduleStrings(0) And PM_HOA <= ScheduleStrings(1) Then
                        Pm_prt = 1
                    ElseIf PM_HOA >= ScheduleStrings(2) And PM_HOA <= ScheduleStrings(3) Then
                        Pm_prt = 2
                    ElseIf PM_HOA >= ScheduleStrings(4) And PM_HOA <= ScheduleStrings(5) Then
                        Pm_prt = 3
                    ElseIf PM_HOA >= ScheduleStrings(6) And PM_HOA <= ScheduleStrings(7) Then
                        Pm_prt = 4
                    ElseIf PM_HOA >= ScheduleStrings(8) And PM_HOA <= ScheduleStrings(9) Then
                        Pm_prt = 5
                    Else
                        Pm_prt = 8
                    End If
                Else
                    Pm_prt = 9
                End If
                If SP_Takes Then
                    If SP_HOA >= ScheduleStrings(0) And SP_HOA <= ScheduleStrings(1) Then
                        Sp_prt = 1
                    ElseIf SP_HOA >= ScheduleStrings(2) And SP_HOA <= ScheduleStrings(3) Then
                        Sp_prt = 2
                    ElseIf SP_HOA >= ScheduleStrings(4) And SP_HOA <= ScheduleStrings(5) Then
                        Sp_prt = 3
                    ElseIf SP_HOA >= ScheduleStrings(6) And SP_HOA <= ScheduleStrings(7) Then
                        Sp_prt = 4
                    ElseIf SP_HOA >= ScheduleStrings(8) And SP_HOA <= ScheduleStrings(9) Then
                        Sp_prt = 5
                    Else
                        Sp_prt = 8
                    End If
                Else
                    Sp_prt = 9
                End If
                If HS_Takes Then
                    If HS_HOA >= ScheduleStrings(0) And HS_HOA <= ScheduleStrings(1) Then
                        Hs_prt = 1
                    ElseIf HS_HOA >= ScheduleStrings(2) And HS_HOA <= ScheduleStrings(3) Then
                        Hs_prt = 2
                    ElseIf HS_HOA >= ScheduleStrings(4) And HS_HOA <= ScheduleStrings(5) Then
                        Hs_prt = 3
                    ElseIf HS_HOA >= ScheduleStrings(6) And HS_HOA <= ScheduleStrings(7) Then
                        Hs_prt = 4
                    ElseIf HS_HOA >= ScheduleStrings(8) And HS_HOA <= ScheduleStrings(9) Then
                        Hs_prt = 5
                    Else
                        Hs_prt = 8
                    End If
                Else
                    Hs_prt = 9
                End If

            End If
            ' Digits of a valid row come only from 1-5, 8 and 9, since the 0 set above is always
            ' overwritten; a row taken only at AM "07:30" gives "2999".
            Med_list.Add(Am_prt.ToString & Pm_prt.ToString & Sp_prt.ToString & Hs_prt.ToString)
        Next

        ' ReDim with upper bound 4 makes five elements; only indices 0 to 3, one per slot, are
        ' used.
        ReDim arrSchedTots(4)
        ReDim arrSchedPrts(4)


        ' For each slot, picks the window number from 1 to 7 held by the most rows; 8 and 9 are
        ' never candidates. The strict > keeps the lower number on a tie (AM numbers 2 and 3 once
        ' each give 2), and a slot no row takes keeps 0.
        For index2 = 0 To 3
            ' First find the type that has most takes in it.
            arrSchedTots(index2) = 0
            arrSchedPrts(index2) = 0

            For index = 1 To 7
                Dim tot As Integer = 0
                For index_2 = 0 To Med_list.Count - 1
                    If Med_list.Item(index_2).Substring(index2, 1) = index.ToString Then
                        tot = tot + 1
                    End If
                Next
                If tot > arrSchedTots(index2) Then
                    arrSchedPrts(index2) = index
                    arrSchedTots(index2) = tot
                End If
            Next
        Next
        ' Returns the first slot where the checked row's number differs from the most common one
        ' and is not 9. With AM numbers 2, 2 and 3 across three rows, checking the third row
        ' returns 0; a taken slot numbered 8 can never equal the chosen number, so it is always
        ' reported.
        For index2 = 0 To 3
            If Med_list.Item(Med_No).Substring(index2, 1) <> arrSchedPrts(index2).ToString And Med_list.Item(Med_No).Substring(index2, 1) <> "9" Then
                Return index2
            End If
        Next
        ' Also reached when the checked row fails Valid_Line, since its code is then "9999".
        Return -1

    End Function
#End Region


    ''' <summary>
    ''' Returns True only if the row passes every check below. The checks run in order and the first
    ''' one that fails returns False, so a later check only sees rows that passed the earlier ones.
    ''' </summary>
    Public Function Valid_Line(ByVal Row1 As DataGridViewRow) As Boolean

        'This Function will determine if this medication is Valid Criteria, does it take place in Zentaza.

        ' Make sure this line takes place in production, that it is not a drug that is not
        ' processed in ZENTAZA ( ie Ointments, Creams, Gels, Sprays & etc ).
        ' That is doesn't take place in Patient Profile.
        If Row1.Cells(Loc_SPC_Process).Value = "NOP" Then
            Return False
        ElseIf Row1.Cells(Loc_Profile).Value = "Y" Then
            Return False
        ElseIf Row1.Cells(Loc_End_Date).Value < Today Then
            Return False
        ElseIf Not Cmn_NonSQL.Valid_Drug_Form(Row1.Cells(Loc_RxForm).Value, Config.Common) Then
            Return False
        ElseIf Row1.Cells(Loc_RxForm).Value = "ZZT" Then
            Return False
        ElseIf Row1.Cells(Loc_Intake_Times).Value.ToString.Contains("PRN") Then
            Return False
        ElseIf Row1.Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE" And (Row1.Cells(Loc_Hold_Date).Value.ToString > Format(Today, "yyyy-MM-dd")) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Maps a special-processing description to its three-letter code; "Never Print in Blisters"
    ''' gives "NOP", the value Valid_Line uses to exclude a row.
    ''' </summary>
    Public Function Return_SPC_Process_Abbrev(ByVal SPC_Process As String) As String
        Select Case SPC_Process
            Case "Standard Processing"
                Return "STD"
            Case "Always Print alone on a Separate Page"
                Return "SEP"
            Case "Never Print in Blisters"
                Return "NOP"
            Case "Print on a Separate Page in Group 1"
                Return "GR1"
            Case "Print on a Separate Page in Group 2"
                Return "GR2"
            Case "Print on a Separate Page in Group 3"
                Return "GR3"
            Case "Print on a Separate Page in Group 4"
                Return "GR4"
            Case "Print on a Separate Page in Group 5"
                Return "GR5"
            Case "Print on a Separate Page in Group 6"
                Return "GR6"
            Case "Print on a Separate Page in Group 7"
                Return "GR7"
            Case "Print on a Separate Page in Group 8"
                Return "GR8"
            Case "Print on a Separate Page in Group 9"
                Return "GR9"
            ' Any other text, including an empty string, falls back to "STD", the same code as
            ' standard processing.
            Case Else
                Return "STD"
        End Select
    End Function

    ''' <summary>
    ''' Resets the auto-logoff timer, then opens the medication for editing through the patient
    ''' screen's edit button handler, passing on the grid's sender and event arguments.
    ''' </summary>
    Private Sub datagridview1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)

        Reset_Auto_Logoff_Timer()
        PatientInfo.Edit_Med_Button_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Same action as the cell double-click handler, for the mouse double-click event.
    ''' </summary>
    Private Sub datagridview1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs)

        Reset_Auto_Logoff_Timer()
        PatientInfo.Edit_Med_Button_Click(sender, e)

    End Sub


    ''' <summary>
    ''' Opens the print dialog. If updates are pending, it opens only after the user chooses OK and
    ''' the patient is saved; Cancel returns without saving or printing.
    ''' </summary>
    Private Sub Printall_Btn_Click(sender As Object, e As EventArgs)

        If Updates_Made Then
            If MsgBox("Updates were made.  Do you want to save your changes before printing ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Quit Without saving ?") = MsgBoxResult.Ok Then
                PatientInfo.Save_Patient()
                Action = "Edit"
                Datagrid_Load(Main.DataGridView2, Patient_Cols, "PATIENT", "", False)
                ' After the reload, every row whose IDNO matches the current patient is selected,
                ' so the saved patient is selected in the refreshed list.
                For index = 0 To Main.DataGridView2.RowCount - 1
                    If Main.DataGridView2.Rows(index).Cells(IDNO_Loc).Value = IDNO Then
                        Main.DataGridView2.Rows(index).Selected = True
                    End If
                Next
                ' The same five Main_Info_Changed handlers are passed to Set_All_change_Handlers
                ' before the modal ShowDialog and to Remove_All_change_Handlers after it returns,
                ' so they bracket exactly one opening of the dialog.
                Set_All_change_Handlers(PrintInfo, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
                PrintInfo.ShowDialog()
                Remove_All_change_Handlers(PrintInfo, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
            End If
        Else
            ' Without pending updates the dialog opens at once, with the same attach, show and
            ' remove sequence as the save path.
            Set_All_change_Handlers(PrintInfo, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
            PrintInfo.ShowDialog()
            Remove_All_change_Handlers(PrintInfo, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
        End If
    End Sub


End Module
