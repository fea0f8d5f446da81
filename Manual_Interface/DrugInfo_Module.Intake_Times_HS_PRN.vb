' Converts between a compact intake-time code and the bedtime and PRN controls on the DrugInfo
' form, and loads one stored intake record into the form. Show_HS_Intake_Time reads a code made of
' a leading quantity plus an optional schedule marker (SPC, ODDS, EVEN, MTH, a "~" date list or
' weekday abbreviations). It ticks the matching Bed_ListBox item, sets DT_Bed and finally writes
' the quantity. Return_Intake does the reverse for any of the four time slots, so both sides must
' agree on checklist indices and on where each marker sits. Show_Intake_Info and Show_PRN read row
' Int_No from parallel lists and end with Set_Intake_Times_buttons.
Partial Module DrugInfo_Module

    Public Sub Show_HS_Intake_Time(ByVal Int_Time As String)


        ' Every bedtime option is cleared first, so only what this code string describes stays
        ' ticked; this assumes the list holds at least 15 items.
        For I As Integer = 0 To 14
            DrugInfo.Bed_ListBox.SetItemChecked(I, False)
        Next
        DrugInfo.HS_xxdays.Value = 3
        DrugInfo.Bed_Qty.Value = 0
        DrugInfo.DT_Bed.Visible = False
        DrugInfo.MonthCalendar_HS.Visible = False

        ' PRN and special-instruction codes tick nothing here and fall through to the final block,
        ' which sets the quantity to 0 because such text is not numeric.
        If Int_Time.StartsWith("PRN") = True Or Int_Time.StartsWith("XXXX") = True Then
        Else
            ' A plain number such as "2" ticks the single-dose item, and the final block then
            ' copies 2 into Bed_Qty.
            If IsNumeric(Int_Time) Then 'number only
                If CSng(Int_Time) <> 0 Then
                    DrugInfo.Bed_ListBox.SetItemChecked(0, True) 'single dose in time chart column
                End If
            ElseIf Int_Time.IndexOf("SPC") > 0 Then
                Dim P As Integer = Int_Time.IndexOf("SPC")
                ' The two characters after "SPC" are either "02" or a day count, and the six
                ' characters after those are the date passed to REturn_Date.
                If Int_Time.Substring(P + 3, 2) = "02" Then 'SPC02210990909
                    DrugInfo.Bed_ListBox.SetItemChecked(1, True) 'spc02 prescription fridge
                    DrugInfo.DT_Bed.Visible = True
                    DrugInfo.DT_Bed.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(P + 5, 6), #12/31/2099#)
                    ' Only the quantity prefix is kept, so the final block sets Bed_Qty from it.
                    Int_Time = Int_Time.Substring(0, P)
                Else 'SPC5 day supplies
                    ' For "2SPC05" followed by six date digits, this reads 5 as the day count and
                    ' the date starts at P + 5.
                    DrugInfo.HS_xxdays.Value = CDec(Int_Time.Substring(P + 3, 2)) 'select on of allowed days in 3-7
                    DrugInfo.HS_xxdays.Visible = True ' make visible
                    DrugInfo.Bed_ListBox.SetItemChecked(2, True) 'select spc5 days supply prescription
                    DrugInfo.DT_Bed.Visible = True
                    DrugInfo.DT_Bed.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(P + 5, 6), #12/31/2099#) ' fill date
                    Int_Time = Int_Time.Substring(0, P)
                End If
            ElseIf Int_Time.IndexOf("ODDS") > 0 Then
                Dim P As Integer = Int_Time.IndexOf("ODDS")
                DrugInfo.Bed_ListBox.SetItemChecked(5, True) 'odd days
                Int_Time = Int_Time.Substring(0, P)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Dim P As Integer = Int_Time.IndexOf("EVEN")
                DrugInfo.Bed_ListBox.SetItemChecked(6, True) 'even days
                Int_Time = Int_Time.Substring(0, P)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                If Int_Time.IndexOf("DY") > 0 Then
                    DrugInfo.Bed_ListBox.SetItemChecked(3, True) 'DOM (DY) select day of month checkbox
                    Dim P As Integer = Int_Time.IndexOf("MTH")
                    Dim L As Integer = Int_Time.IndexOf("DY")
                    ' For "2MTH(15DY)", P + 4 skips "MTH(" and the length L - P - 4 takes "15",
                    ' padded and placed in the current month, or the next month that has that day.
                    Dim Dy As String = (Int_Time.Substring(P + 4, L - P - 4)).ToString.PadLeft(2, "0"c)
                    Dim M As Date = Now
                    ' The "<= 31" guard stops the loop for a day number that no month has; without
                    ' it the loop would never end.
                    Do While IsNumeric(Dy) AndAlso CDbl(Dy) <= 31 AndAlso Date.DaysInMonth(M.Year, M.Month) < CDbl(Dy)
                        M = M.AddMonths(1)
                    Loop
                    ' The year, two-digit month and two-digit day are joined into one digit string
                    ' for REturn_Date.
                    DrugInfo.DT_Bed.Value = Cmn_NonSQL.REturn_Date(M.Year.ToString + M.Month.ToString.PadLeft(2, "0"c) + Dy, #12/31/2099#)
                Else
                    Dim P As Integer = Int_Time.IndexOf("MTH")
                    ' The weekday is taken from the two characters before the closing bracket,
                    ' e.g. "TH" in "1MTH(3TH)", and wrapped in brackets before it is compared with
                    ' the abbreviations.
                    Dim Day As String = "(" + Int_Time.Substring(Int_Time.Length - 3, 2) + ")"
                    Dim Sel_Day As Integer
                    If Day = Sat_Abbrev Then
                        Sel_Day = 6
                    ElseIf Day = Sun_Abbrev Then
                        Sel_Day = 0
                    ElseIf Day = Mon_Abbrev Then
                        Sel_Day = 1
                    ElseIf Day = Tue_Abbrev Then
                        Sel_Day = 2
                    ElseIf Day = Wed_Abbrev Then
                        Sel_Day = 3
                    ElseIf Day = Thu_Abbrev Then
                        Sel_Day = 4
                    ElseIf Day = Fri_Abbrev Then
                        Sel_Day = 5
                    End If


                    Dim WC As Integer = 0
                    Dim I As Integer
                    ' Every day of the month is scanned; if the requested count is not reached the
                    ' following months are tried, up to twelve, since each weekday has a fifth
                    ' occurrence within any twelve months.
                    Dim M As Date = Now
                    ' DT_Bed is written for each day examined, so when the loop stops the picker
                    ' already holds the matching date.
                    For N As Integer = 1 To 12
                        WC = 0
                        For I = 1 To Date.DaysInMonth(M.Year, M.Month)
                            DrugInfo.DT_Bed.Value = Cmn_NonSQL.REturn_Date(M.Year.ToString + M.Month.ToString.PadLeft(2, "0"c) + (I.ToString.PadLeft(2, "0"c)), #12/31/2099#)
                            If DrugInfo.DT_Bed.Value.DayOfWeek = Sel_Day Then
                                WC = WC + 1
                                ' The digit right after "MTH(" is the wanted occurrence: in
                                ' "1MTH(3TH)" it is 3, so the third matching weekday is picked;
                                ' only one digit is read.
                                If WC = (Int_Time.Substring(P + 4, 1)) Then ' select second...fifth thursday etc.
                                    Exit For
                                End If
                            End If
                        Next
                        If I <= Date.DaysInMonth(M.Year, M.Month) Then Exit For
                        M = M.AddMonths(1)
                    Next
                    DrugInfo.Bed_ListBox.SetItemChecked(4, True) 'select day of week of month
                End If
                DrugInfo.DT_Bed.Visible = True
                ' Both monthly forms cut the code at "MTH", leaving the quantity for the final
                ' block.
                Dim K As Integer = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, K)
            ElseIf Int_Time.IndexOf("~") > 0 Then
                DrugInfo.Bed_ListBox.SetItemChecked(7, True) 'date select
                Selected_Dates_HS.Clear()
                ' Everything after "~" is a colon-separated date list, e.g. "1~" followed by two
                ' six-digit dates joined by ":".
                Dim T1 As String = Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1)
                Dim T2() As String = Split(T1, ":")
                Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
                For I As Integer = 0 To T2.Length - 1
                    ' Only dates from today onward are kept in Selected_Dates_HS, the list that
                    ' Return_Intake later writes back out.
                    If Cmn_NonSQL.REturn_Date(T2(I), #12/31/2099#).Date >= Today.Date Then Selected_Dates_HS.Add(Cmn_NonSQL.REturn_Date(T2(I), #12/31/2099#))

                Next
                ' When every listed date is in the past, one past date is added so the list is not
                ' empty.
                If T2.Length > 0 And Selected_Dates_HS.Count = 0 Then
                    Selected_Dates_HS.Add(Today.AddDays(-2))
                End If
            Else
                If Int_Time.Contains(Mon_Abbrev) Or
                    Int_Time.Contains(Tue_Abbrev) Or
                    Int_Time.Contains(Wed_Abbrev) Or
                    Int_Time.Contains(Thu_Abbrev) Or
                    Int_Time.Contains(Fri_Abbrev) Or
                    Int_Time.Contains(Sat_Abbrev) Or
                    Int_Time.Contains(Sun_Abbrev) Then 'weekday option
                    Try
                        ' The quantity is the text before the first "(". If there is no "(", the
                        ' Substring call throws, the error is swallowed and Bed_Qty keeps the 0
                        ' set at the start.
                        Dim P As Integer = Int_Time.IndexOf("(") 'find quantity
                        DrugInfo.Bed_Qty.Value = CDec(Int_Time.Substring(0, P))
                        Int_Time = Int_Time.Substring(P, Int_Time.Length - P)
                    Catch ex As Exception
                    End Try
                End If
                ' Each abbreviation found ticks its item and is removed from the string, so
                ' several weekdays in one code, such as Monday and Wednesday, all get ticked.
                If Int_Time.Contains(Mon_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(9, True)
                    Int_Time = Int_Time.Replace(Mon_Abbrev, "")
                End If
                If Int_Time.Contains(Tue_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(Chk_Tue, True)
                    Int_Time = Int_Time.Replace(Tue_Abbrev, "")
                End If
                If Int_Time.Contains(Wed_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(Chk_Wed, True)
                    Int_Time = Int_Time.Replace(Wed_Abbrev, "")
                End If
                If Int_Time.Contains(Thu_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(Chk_Thu, True)
                    Int_Time = Int_Time.Replace(Thu_Abbrev, "")
                End If
                If Int_Time.Contains(Fri_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(Chk_Fri, True)
                    Int_Time = Int_Time.Replace(Fri_Abbrev, "")
                End If
                If Int_Time.Contains(Sat_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(14, True)
                    Int_Time = Int_Time.Replace(Sat_Abbrev, "")
                End If
                If Int_Time.Contains(Sun_Abbrev) Then
                    DrugInfo.Bed_ListBox.SetItemChecked(8, True)
                    Int_Time = Int_Time.Replace(Sun_Abbrev, "")
                End If
                ' The string is replaced by the quantity just parsed, so the final block writes
                ' that same value again; an unmatched code ends up as "0".
                Int_Time = DrugInfo.Bed_Qty.Value
            End If
        End If

        ' Every branch lands here. A non-numeric or zero string gives 0, and a value the control
        ' rejects also falls back to 0.
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                DrugInfo.Bed_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                DrugInfo.Bed_Qty.Value = 0
            End Try
        Else
            DrugInfo.Bed_Qty.Value = 0
        End If
    End Sub

    Public Sub Show_PRN(ByVal Int_Time As String, ByVal Int_No As Integer)

        ' Ticking PRN and showing its controls comes first, since Return_Intake returns the PRN
        ' code whenever this box is checked.
        DrugInfo.PRN_Check.Checked = True
        DrugInfo.PRN_Days.Visible = True
        DrugInfo.PRN_Qty.Visible = True
        DrugInfo.PRN_Qty_Icon.Visible = True
        DrugInfo.PRN_Qty_Lbl.Visible = True
        DrugInfo.Label17.Visible = True
        Try
            Dim Psn_max As Single = -1
            ' The maximum follows the three-letter "PRN" prefix. "PRN2" gives 2, while a bare
            ' "PRN" throws on conversion and falls back to 1, as does any value of zero or less.
            Psn_max = CSng(Int_Time.Substring(3, Int_Time.Length - 3))
            If Psn_max <= 0 Then
                DrugInfo.PRN_Qty.Value = 1
            Else
                DrugInfo.PRN_Qty.Value = CDec(Psn_max)
            End If
        Catch ex As Exception
            DrugInfo.PRN_Qty.Value = 1
        End Try
        ' Int_No picks the same row in each parallel list: long instruction, SPC process and the
        ' four HH:mm administration times.
        DrugInfo.FL_Instr.Text = Lng_Instruction_List.Item(Int_No)

        DrugInfo.Spc_Process.SelectedIndex = Return_SPC_Index(SPC_Process_List.Item(Int_No))

        ' These parses have no fallback, unlike in Show_Intake_Info, so a stored time not in
        ' 24-hour HH:mm form raises an exception to the caller.
        DrugInfo.Morning_Time.Value = Date.ParseExact(AM_HOA_List.Item(Int_No), "HH:mm", Nothing)
        DrugInfo.Noon_Time.Value = Date.ParseExact(PM_HOA_List.Item(Int_No), "HH:mm", Nothing)
        DrugInfo.Evening_Time.Value = Date.ParseExact(SP_HOA_List.Item(Int_No), "HH:mm", Nothing)
        DrugInfo.Bed_Time.Value = Date.ParseExact(HS_HOA_List.Item(Int_No), "HH:mm", Nothing)

        Set_Intake_Times_buttons()

    End Sub

    ''' <summary>
    ''' Builds the intake code for one slot, "AM", "PM", "SP" or "HS", from that slot's controls in
    ''' the layout the Show_..._Intake_Time parsers read. Any other value leaves an empty list and a
    ''' zero quantity, so the result is "0".
    ''' </summary>
    Public Function Return_Intake(ByVal Time As String) As String

        Dim alstr As String = "0"
        Dim intake_list As New CheckedListBox
        Dim intake_dt As New DateTimePicker
        ' These starting objects are only placeholders; each recognised slot name swaps in that
        ' slot's own controls and a copy of its selected dates.
        Dim intake_xxdays As NumericUpDown = DrugInfo.AM_xxdays
        Dim intake_selected_dates As New List(Of Date)

        intake_selected_dates.Clear()
        Dim alqty As Single

        If Time = "AM" Then
            alqty = DrugInfo.AM_Qty.Value
            intake_list = DrugInfo.AM_ListBox
            intake_dt = DrugInfo.DT_Am
            intake_selected_dates.AddRange(Selected_Dates_AM)
            intake_xxdays = DrugInfo.AM_xxdays

        ElseIf Time = "PM" Then
            alqty = DrugInfo.Noon_Qty.Value
            intake_list = DrugInfo.Noon_ListBox
            intake_dt = DrugInfo.DT_Noon
            intake_selected_dates.AddRange(Selected_Dates_PM)
            intake_xxdays = DrugInfo.PM_xxdays

        ElseIf Time = "SP" Then
            alqty = DrugInfo.Ev_Qty.Value
            intake_list = DrugInfo.Ev_ListBox
            intake_dt = DrugInfo.DT_Ev
            intake_selected_dates.AddRange(Selected_Dates_SP)
            intake_xxdays = DrugInfo.SP_xxdays

        ElseIf Time = "HS" Then
            alqty = DrugInfo.Bed_Qty.Value
            intake_list = DrugInfo.Bed_ListBox
            intake_dt = DrugInfo.DT_Bed
            intake_selected_dates.AddRange(Selected_Dates_HS)
            intake_xxdays = DrugInfo.HS_xxdays
        End If

        ' PRN is checked before special instructions and before the slot's own settings, so it
        ' produces the same code for all four slots.
        If DrugInfo.PRN_Check.Checked Then
            Return "PRN" + DrugInfo.PRN_Qty.Value.ToString
        ElseIf (DrugInfo.Special_Instr_Check.Checked) Then
            Return "XXXX"
        Else
            ' A zero quantity returns "0" even if schedule options are ticked, so those options
            ' are dropped.
            If alqty > 0 Then
                alstr = alqty.ToString

                ' Each ticked item adds its own suffix in checked-index order, so several
                ' selections are concatenated after the quantity.
                For I As Integer = 0 To intake_list.CheckedItems.Count - 1
                    If intake_list.CheckedIndices(I) = 1 Then 'spc02 in time interval e.g. HSSPC02
                        ' The fridge marker is written as "SPC02" plus a two-digit year, month and
                        ' day, six date characters that the parser reads at P + 5.
                        alstr = alstr + "SPC02" + intake_dt.Value.Year.ToString.Substring(2, 2)
                        alstr = alstr + intake_dt.Value.Month.ToString.PadLeft(2, "0"c)
                        alstr = alstr + intake_dt.Value.Day.ToString.PadLeft(2, "0"c)
                    End If
                    If intake_list.CheckedIndices(I) = 2 Then 'spcxx in time interval e.g. HSSPCxx
                        ' The day count is padded to two digits so that the date always starts
                        ' five characters after "SPC".
                        alstr = alstr + "SPC" + intake_xxdays.Value.ToString.PadLeft(2, "0"c)
                        alstr = alstr + intake_dt.Value.Year.ToString.Substring(2, 2) 'e.g.HSSPC051220134567
                        alstr = alstr + intake_dt.Value.Month.ToString.PadLeft(2, "0"c)
                        alstr = alstr + intake_dt.Value.Day.ToString.PadLeft(2, "0"c)
                    End If
                    If intake_list.CheckedIndices(I) = 3 Then 'day of month
                        ' The day of the month is written without padding, e.g. "1MTH(15DY)", and
                        ' the parser pads it back to two digits.
                        alstr = alstr & "MTH(" & intake_dt.Value.Day & "DY)"
                    End If
                    If intake_list.CheckedIndices(I) = 5 Then ' odds
                        alstr = alstr & "ODDS"
                    End If
                    If intake_list.CheckedIndices(I) = 6 Then ' evens
                        alstr = alstr & "EVEN"
                    End If
                    If intake_list.CheckedIndices(I) = 4 Then 'day of week of month
                        Dim dom As Integer
                        ' This gives the week-of-month occurrence: day 15 gives (15 + 6) \ 7 = 3,
                        ' day 7 gives 1, and day 29 gives 5.
                        dom = (intake_dt.Value.Day + 6) \ 7
                        ' The first two letters of the English weekday name, upper-cased, follow
                        ' the count, e.g. "MTH(3TH)" for the third Thursday.
                        alstr = alstr & "MTH(" & dom.ToString & intake_dt.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                    End If
                    If intake_list.CheckedIndices(I) = 8 Then ' sun
                        alstr = alstr & Sun_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = 9 Then ' mon
                        alstr = alstr & Mon_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = Chk_Tue Then 'tue
                        alstr = alstr & Tue_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = Chk_Wed Then 'wed
                        alstr = alstr & Wed_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = Chk_Thu Then 'thu
                        alstr = alstr & Thu_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = Chk_Fri Then 'fri
                        alstr = alstr & Fri_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = 14 Then 'sat
                        alstr = alstr & Sat_Abbrev
                    End If
                    If intake_list.CheckedIndices(I) = 7 Then 'date selection
                        alstr = alstr + "~"
                        ' The dates are written as yyMMdd, each followed by ":", and the last
                        ' colon is removed after the loop.
                        For J As Integer = 0 To intake_selected_dates.Count - 1
                            alstr = alstr + Format(intake_selected_dates.Item(J).Date, "yyMMdd") + ":"
                        Next
                        alstr = alstr.Substring(0, alstr.Length - 1)
                    End If
                Next
                Return alstr
            Else
                Return "0"
            End If
        End If


    End Function

    Public Sub Show_Intake_Info(ByVal Int_No As Integer)

        ' Each slot has its own parser, and only the AM one also receives Int_No.
        Show_AM_Intake_Time(AM_Intake_List.Item(Int_No), Int_No)
        Show_PM_Intake_Time(PM_Intake_List.Item(Int_No))
        Show_SP_Intake_Time(SP_Intake_List.Item(Int_No))
        Show_HS_Intake_Time(HS_Intake_List.Item(Int_No))

        DrugInfo.Instructions.Text = Instruction_List.Item(Int_No)
        DrugInfo.FL_Instr.Text = Lng_Instruction_List.Item(Int_No)

        DrugInfo.Spc_Process.SelectedIndex = Return_SPC_Index(SPC_Process_List.Item(Int_No))

        ' Each administration time falls back to its own fixed time of day (8:00, 12:00, 17:00 and
        ' 20:00) when the stored text is not in HH:mm form.
        Try
            DrugInfo.Morning_Time.Value = Date.ParseExact(AM_HOA_List.Item(Int_No), "HH:mm", Nothing)
        Catch ex As Exception
            DrugInfo.Morning_Time.Value = #1/1/2018 8:00:00 AM#
        End Try
        Try
            DrugInfo.Noon_Time.Value = Date.ParseExact(PM_HOA_List.Item(Int_No), "HH:mm", Nothing)
        Catch ex As Exception
            DrugInfo.Noon_Time.Value = #1/1/2018 12:00:00 PM#
        End Try
        Try
            DrugInfo.Evening_Time.Value = Date.ParseExact(SP_HOA_List.Item(Int_No), "HH:mm", Nothing)
        Catch ex As Exception
            DrugInfo.Evening_Time.Value = #1/1/2018 5:00:00 PM#
        End Try
        Try
            DrugInfo.Bed_Time.Value = Date.ParseExact(HS_HOA_List.Item(Int_No), "HH:mm", Nothing)
        Catch ex As Exception
            DrugInfo.Bed_Time.Value = #1/1/2018 8:00:00 PM#
        End Try
        ' The intake time buttons are refreshed only after all slots and times are loaded, so they
        ' reflect the finished form.
        Set_Intake_Times_buttons()
    End Sub

End Module
