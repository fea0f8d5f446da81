Imports Common.Non_SQL

''' <summary>
''' The medication screen (DrugInfo) as the patient screen opens it: its fields from the selected
''' medication row (Med_Action "Edit") or blank (Med_Action "New"), and its intake checks.
''' </summary>
Partial Module Main_Module

    ''' <summary>
    ''' Fills DrugInfo from the selected row of the patient's medications grid, or blank for a new
    ''' medication. The intake code (AM;PM;SP;HS, each intake "##"-separated), the instructions
    ''' ("##"), the special processes and the hours of administration ("|") are split into the
    ''' per-intake lists, and intake 0 is shown.
    ''' </summary>
    Public Sub Load_Form()
        ' R stays Nothing for a new medication and for an edit with no selected row, so every
        ' field read through V below comes out as an empty string and each control takes its blank
        ' or default value.
        Dim R As DataGridViewRow = Nothing
        If Patient_Info_Module.Med_Action = "Edit" AndAlso PatientInfo.Med_GridView.SelectedRows.Count > 0 Then R = PatientInfo.Med_GridView.SelectedRows(0)
        ' V returns "" for an index outside the row's cell range or for an empty cell, so a Loc_
        ' constant past the grid's last column gives a blank field rather than an exception.
        Dim V = Function(Loc As Integer) As String
                    If R Is Nothing OrElse Loc < 0 OrElse Loc >= R.Cells.Count OrElse R.Cells(Loc).Value Is Nothing Then Return ""
                    Return R.Cells(Loc).Value.ToString
                End Function
        ' Runs before the prescriber loop below reads Config.Common.Prescribers, so the dropdown
        ' is built after this call.
        Load_Required_Config(PatientInfo.Config_List.Text, PatientInfo.Fac_ID.Text)
        DrgFormList.Load_DrgForm_ComboBox()
        ' Both dropdowns are cleared before they are refilled, so opening the screen again does
        ' not add duplicate entries.
        DrugInfo.Drug_Form_List.Items.Clear()
        For Each F As Drug_Forms_Struc In Drg_Form_list
            DrugInfo.Drug_Form_List.Items.Add(F.Form)
        Next
        DrugInfo.Prescriber.Items.Clear()
        For Each P In Config.Common.Prescribers
            ' Entries read "Last, First". The stored prescriber text is assigned to
            ' Prescriber.Text later, whether or not it matches one of these entries.
            DrugInfo.Prescriber.Items.Add(P.Prescriber_LastName & ", " & P.Prescriber_FirstName)
        Next

        DrugInfo.NDC_COde.Text = V(Loc_RxNDC)
        DrugInfo.Drug_Name.Text = V(Loc_RxName)
        DrugInfo.Drug_Desc.Text = V(Loc_RxDesc)
        DrugInfo.Rx_No.Text = V(Loc_RxNo)
        DrugInfo.Drug_Mfg.Text = V(Loc_RxMfg)
        DrugInfo.Prescriber.Text = V(Loc_RxPresc)
        ' A new medication gets "-1" as its prescriber ID. An edited row with an empty ID cell
        ' gets "" instead.
        DrugInfo.Presc_ID.Text = If(R Is Nothing, "-1", V(Loc_Presc_ID))
        ' Val turns non-numeric text into 0, and the result is clamped to the control's range so
        ' the assignment cannot go out of range. For example, "" gives 0, "-3" gives Minimum, and
        ' "7" stays 7 if it lies inside the range.
        DrugInfo.Refills.Value = Math.Min(Math.Max(CDec(Val(V(Loc_RxRefills))), DrugInfo.Refills.Minimum), DrugInfo.Refills.Maximum)
        DrugInfo.Side_effects.Text = V(Loc_Side_Effects)
        DrugInfo.Caution.Text = V(Loc_RxCaution)
        DrugInfo.Brand_Name.Text = V(Loc_RxBrand)
        DrugInfo.Generic_Name.Text = V(Loc_Generic)
        DrugInfo.Drug_Imprint.Text = V(Loc_Imprint)
        DrugInfo.Drug_Main_Ind.Text = V(Loc_Main_Ind)
        DrugInfo.Notes_Lbl.Text = V(Loc_Note)
        RX_Custom_Fields.TextBox1.Text = V(Loc_Custom1)
        RX_Custom_Fields.TextBox2.Text = V(Loc_Custom2)
        RX_Custom_Fields.TextBox3.Text = V(Loc_Custom3)
        DrugInfo.Morning_Txt.Text = V(Loc_AM_Rcv)
        DrugInfo.Noon_Txt.Text = V(Loc_PM_Rcv)
        DrugInfo.Evening_Txt.Text = V(Loc_SP_RCV)
        DrugInfo.BedTime_Txt.Text = V(Loc_HS_RCV)
        ' Only an exact "Y" checks the box, so "y" or "Yes" leaves it unchecked.
        DrugInfo.PROFILE_ONLY.Checked = (V(Loc_Profile) = "Y")
        ' A new medication is always marked as manual input. An edited row is marked only when its
        ' cell holds "Y".
        DrugInfo.Manual_Input.Checked = (R Is Nothing OrElse V(Loc_Manual_Input) = "Y")
        ' The comparison is made in upper case, so "true", "True" and "TRUE" all put the
        ' medication on hold.
        DrugInfo.On_Hold_CB.Checked = (V(Loc_RxHold).ToUpper = "TRUE")
        ' For a new medication the cell text is empty. Now is passed as the second argument to
        ' REturn_Date.
        Dim Hold_Date As Date = Cmn_NonSQL.REturn_Date(V(Loc_Hold_Date), Now)
        ' A date earlier than the picker's MinDate is replaced by Now, because assigning such a
        ' value to a DateTimePicker throws.
        DrugInfo.On_Hold_Date.Value = If(Hold_Date < DrugInfo.On_Hold_Date.MinDate, Now, Hold_Date)
        ' These three dates pass fixed defaults (Today for the start date) as the second argument
        ' to REturn_Date. Unlike the hold date, they are assigned without a MinDate check.
        DrugInfo.Orig_Rx_Date.Value = Cmn_NonSQL.REturn_Date(V(Loc_Orig_Rx_Date), #1/1/2013#)
        DrugInfo.Start_Date.Value = Cmn_NonSQL.REturn_Date(V(Loc_Start_Date), Today)
        DrugInfo.End_Date.Value = Cmn_NonSQL.REturn_Date(V(Loc_End_Date), #12/31/2099#)
        ' Only a positive stored quantity is used, capped at the control's Maximum. Zero, a
        ' negative value or non-numeric text gives 28. For example, "abc" gives Val 0, which gives
        ' 28.
        DrugInfo.PRN_Days.Value = If(Val(V(Loc_PRN_Qty)) > 0, Math.Min(CDec(Val(V(Loc_PRN_Qty))), DrugInfo.PRN_Days.Maximum), 28)
        ' The batch and expiry on file come from the drug database.
        Dim NDC As NDCData_Struc = If(DrugInfo.NDC_COde.Text.Trim.Length > 0, Get_NDC(DrugInfo.NDC_COde.Text), Nothing)
        ' Batch and expiry are filled only when the lookup reports Valid_Search. A blank NDC skips
        ' the lookup, and both fields stay empty.
        DrugInfo.Rx_Batch.Text = If(NDC.Valid_Search, NDC.Batch, "")
        DrugInfo.Rx_Expiry.Text = If(NDC.Valid_Search, NDC.Expiry, "")
        ' These four module-level fields keep the values exactly as loaded, before the user edits
        ' anything, so other methods of the module can read the original state.
        Orig_NDC = DrugInfo.NDC_COde.Text
        Orig_Drug_Name = DrugInfo.Drug_Name.Text
        Orig_Batch = DrugInfo.Rx_Batch.Text
        Orig_Expiry = DrugInfo.Rx_Expiry.Text
        ' Called after the batch and expiry texts and the Orig_ fields are set.
        DrugInfo.Set_Batch_Expiry_Vis()

        ' A new medication starts as one intake with 0 in each of the four slots, which gives each
        ' list one "0" entry.
        Dim Code As String = If(R Is Nothing, "0;0;0;0", V(Loc_Intake_Times))
        Dim Form As String = V(Loc_RxForm)
        ' A ZZT form checks ZZT_chk. For an edited ZZT row, Drug_Form_List.Text is left as it was
        ' rather than set to the ZZT form.
        DrugInfo.ZZT_chk.Checked = Form.StartsWith("ZZT")
        If R Is Nothing Then
            DrugInfo.Drug_Form_List.Text = "TAB"
        ElseIf Not Form.StartsWith("ZZT") Then
            DrugInfo.Drug_Form_List.Text = Form
        End If
        ' Set_SPC receives the whole intake code before it is split into slots.
        Set_SPC(Code)

        ' Splitting on ";" gives the four time slots. Splitting each slot on "##" then gives one
        ' entry per intake.
        Dim Parts As String() = Split(Code, ";")
        ' The array holds references to the four module-level lists, so clearing and filling
        ' through Lists changes those lists directly.
        Dim Lists As List(Of String)() = {AM_Intake_List, PM_Intake_List, SP_Intake_List, HS_Intake_List}
        For Each L In Lists
            L.Clear()
        Next
        ' A PRN or XXXX code is not split. Each of the four lists gets the whole code as its
        ' single entry, so there is one intake.
        If Code.StartsWith("PRN") Or Code.StartsWith("XXXX") Then
            For Each L In Lists
                L.Add(Code)
            Next
        Else
            For T As Integer = 0 To 3
                ' Example: "1##2;0##0;0;1" gives AM [1,2], PM [0,0], SP [0] and HS [1]. A code
                ' with fewer than four parts gets "0" for each missing slot.
                If T < Parts.Length Then Lists(T).AddRange(Split(Parts(T), "##")) Else Lists(T).Add("0")
            Next
        End If
        ' Count is the number of intakes, taken from the longest slot list. It is at least 1,
        ' because Split on an empty string still returns one element.
        Dim Count As Integer = Lists.Max(Function(L) L.Count)
        For Each L In Lists
            ' Shorter lists are padded with "0". In the example above, SP becomes [0,0] and HS
            ' becomes [1,0], so every slot has exactly Count entries.
            While L.Count < Count : L.Add("0") : End While
        Next
        ' Instructions split on "##", like the intake code. Blank pieces stay blank because the
        ' default is "".
        Fill_List(Instruction_List, V(Loc_RxInstr), "##", "", Count)
        Fill_List(Lng_Instruction_List, V(Loc_Lng_Instr), "##", "", Count)
        ' Special processes split on "|". A blank piece, or a missing piece up to Count, becomes
        ' "STD".
        Fill_List(SPC_Process_List, V(Loc_SPC_Process), "|", "STD", Count)
        ' The fallback for a blank hour of administration comes from the facility's eMAR setting,
        ' formatted by Format_HOA with a fixed time as its second argument. Each of the four slots
        ' has its own setting.
        Fill_List(AM_HOA_List, V(Loc_AM_HOA), "|", Cmn_NonSQL.Format_HOA(Facility_Info.eMAR_AM_HOA, "08:00"), Count)
        Fill_List(PM_HOA_List, V(Loc_PM_HOA), "|", Cmn_NonSQL.Format_HOA(Facility_Info.eMAR_PM_HOA, "11:30"), Count)
        Fill_List(SP_HOA_List, V(Loc_SP_HOA), "|", Cmn_NonSQL.Format_HOA(Facility_Info.eMAR_SP_HOA, "17:30"), Count)
        Fill_List(HS_HOA_List, V(Loc_HS_HOA), "|", Cmn_NonSQL.Format_HOA(Facility_Info.eMAR_HS_HOA, "20:00"), Count)
        ' Only the first Count entries are trimmed. Fill_List never shortens a list, so any extra
        ' pieces beyond Count keep their spaces.
        For I As Integer = 0 To Count - 1
            Instruction_List(I) = Instruction_List(I).Trim
            Lng_Instruction_List(I) = Lng_Instruction_List(I).Trim
        Next

        ' The intake index and the split index are reset, and all four date sets are cleared,
        ' before the intake times are set up and intake 0 is shown. All of this happens after
        ' every list has been filled to Count entries.
        Cur_Intake_No = 0
        Split_SIG_Index = 0
        Selected_Dates_AM.Clear() : Selected_Dates_PM.Clear() : Selected_Dates_SP.Clear() : Selected_Dates_HS.Clear()
        Establish_Intake_Times()
        Show_Intake_Info(0)
        Show_Intake_Grid()
        ' The intake grid is shown only when the medication has more than one intake.
        DrugInfo.DataGrid1.Visible = Count > 1
    End Sub

    ''' <summary>List filled from Text split on Sep, one entry per intake (Dflt where none).</summary>
    Private Sub Fill_List(L As List(Of String), Text As String, Sep As String, Dflt As String, Count As Integer)
        ' The list is rebuilt from scratch, so earlier entries never survive.
        L.Clear()
        ' Empty text adds nothing here, so the list is made up only of defaults from the padding
        ' loop below.
        If Text.Length > 0 Then L.AddRange(Split(Text, Sep))
        ' A blank or whitespace-only entry is replaced only when Dflt is not empty. For example,
        ' "08:00||20:00" with a default D gives [08:00, D, 20:00]. With Dflt "", whitespace
        ' entries are kept as they are.
        For I As Integer = 0 To L.Count - 1
            If L(I).Trim.Length = 0 And Dflt.Length > 0 Then L(I) = Dflt
        Next
        ' Pads up to Count but never removes entries, so text with more pieces than Count leaves a
        ' list longer than Count.
        While L.Count < Count : L.Add(Dflt) : End While
    End Sub

    ''' <summary>
    ''' Checks the four intake slots of the current intake (quantity fractions, the pattern
    ''' combinations, the dates they need), PRN and special instructions, colours them, shows the
    ''' date pickers and calendars the patterns use, and sets Intake_Error when no valid intake
    ''' remains. OK follows (Apply_Button_Views).
    ''' </summary>
    Public Sub Set_Intake_Times_buttons()
        ' Paired with Add_Handlers at the end of the method. The GoTo jumps all land inside the
        ' method, so every path reaches that call. The value and colour changes in between
        ' therefore happen with the handlers detached.
        Remove_Handlers()
        ' Each of these counts how many monthly items (either monthly kind) are checked in its
        ' slot. A count above zero makes that slot's date picker visible.
        Dim Ref_Sel_Dates As Integer
        Dim PM_Ref_Sel_Dates As Integer
        Dim SP_Ref_Sel_Dates As Integer
        Dim HS_Ref_Sel_Dates As Integer
        ' All the flags start False. A slot whose quantity is rejected jumps past the code that
        ' sets its flags, so they stay at these defaults.
        Dim AM_Qty_OK As Boolean
        Dim PM_Qty_OK As Boolean
        Dim SP_Qty_OK As Boolean
        Dim HS_Qty_OK As Boolean
        Dim PRN_Qty_OK As Boolean
        Dim Special_Instr_OK As Boolean
        Dim AM_Custom_OK As Boolean
        Dim PM_Custom_OK As Boolean
        Dim SP_Custom_OK As Boolean
        Dim HS_Custom_OK As Boolean
        ' The Empty_Intake flags mean that no pattern is checked in the slot. They say nothing
        ' about the quantity, which is tested separately.
        Dim AM_Empty_Intake As Boolean
        Dim PM_Empty_Intake As Boolean
        Dim SP_Empty_Intake As Boolean
        Dim HS_Empty_Intake As Boolean
        ' Holds the checked item indices of the section being checked, in ascending order, with -1
        ' in unused slots. It has one slot per list item.
        Dim Check_List(Nb_Possible_Times) As Integer

        ' Colours are indexed by Cur_Intake_No. Only entries 0 to 7 are filled in Load; entries 8
        ' to 10 stay Color.Empty, and an index above 10 throws.
        DrugInfo.GroupBox1.BackColor = ListBox_Color(Cur_Intake_No)

        ' The up step followed by the down step makes the control take its typed text and snap to
        ' its range. It is a no-op away from the bounds, and skipped at the maximum, where the
        ' up step would be clamped.
        DrugInfo.AM_Qty.Value = CType(Format(DrugInfo.AM_Qty.Value, "#0.00"), Decimal)
        If DrugInfo.AM_Qty.Value + DrugInfo.AM_Qty.Increment <= DrugInfo.AM_Qty.Maximum Then
            DrugInfo.AM_Qty.UpButton()
            DrugInfo.AM_Qty.DownButton()
        End If
        ' AM_Qty_Val is reused as scratch space for the noon, evening, bedtime and PRN quantities
        ' further down.
        Dim AM_Qty_Val As Integer
        If DrugInfo.AM_Qty.Value > 0 Then
            ' Convert.ToInt32 rounds to the nearest whole number, with halves going to even, so
            ' resultat lies between -0.5 and +0.5. The test rejects fractions that do not split
            ' cleanly. For example, 1.25 (+0.25), 1.33 and 1.5 (-0.5 after rounding to 2) pass,
            ' while 1.1 (+0.1), 1.4 (+0.4) and 1.6 (-0.4) are rejected.
            AM_Qty_Val = Convert.ToInt32(DrugInfo.AM_Qty.Value)
            ' Whole quantities skip the fraction test.
            If AM_Qty_Val <> DrugInfo.AM_Qty.Value Then
                ' More examples for the rule above: 1.75 gives -0.25 and 1.67 gives -0.33, and
                ' both pass. 2.5 rounds to even 2, giving +0.5, which also passes.
                Dim resultat As Double = Convert.ToDouble(DrugInfo.AM_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    AM_Qty_OK = False
                    DrugInfo.AM_Qty.BackColor = Color.LightCoral
                    ' A rejected quantity skips the pattern checks. AM_Empty_Intake then stays
                    ' False, so the PRN and special-instruction checks below treat this slot as
                    ' filled.
                    GoTo Dum_Label_AM
                End If
            End If
        End If

        ' With no pattern checked, the slot counts as empty and not valid, whatever its quantity.
        If DrugInfo.AM_ListBox.CheckedItems.Count = 0 Then
            AM_Empty_Intake = True
            AM_Qty_OK = False
        Else
            AM_Empty_Intake = False
        End If

        ' The monthly label and the xx-days control are hidden first, so only the patterns checked
        ' now can make them visible again.
        DrugInfo.Mth_Am.Visible = False
        DrugInfo.AM_xxdays.Visible = False
        If DrugInfo.AM_ListBox.CheckedItems.Count > 0 Then
            ' Slot 0 is not reset because the loop below always writes it when at least one item
            ' is checked.
            For cpt As Integer = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            Ref_Sel_Dates = 0
            AM_Custom_OK = False
            For cpt As Integer = 0 To DrugInfo.AM_ListBox.CheckedItems.Count - 1
                ' Indices are copied in the ascending order that CheckedIndices gives, which the
                ' single-pattern rule below relies on.
                Check_List(cpt) = DrugInfo.AM_ListBox.CheckedIndices(cpt)
                If DrugInfo.AM_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or DrugInfo.AM_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    Ref_Sel_Dates = Ref_Sel_Dates + 1
                End If
                If DrugInfo.AM_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    AM_Custom_OK = True
                End If
                If DrugInfo.AM_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    DrugInfo.AM_xxdays.Visible = True
                End If
                If DrugInfo.AM_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DrugInfo.DT_Am.Value
                        ' Days 29 to 31 do not occur in every month, so no "Day n of each Month"
                        ' text is shown for them.
                        If .Day > 28 Then
                            AM_Qty_OK = False
                        Else
                            DrugInfo.Mth_Am.Visible = True
                            DrugInfo.Mth_Am.Text = "Day " & (DrugInfo.DT_Am.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If DrugInfo.AM_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DrugInfo.DT_Am.Value
                        ' A fifth occurrence (days 29 to 31) does not occur in every month, so
                        ' only the 1st to 4th are labelled. For example, day 22 gives (22+6)\7 =
                        ' 4, which is labelled "4th".
                        If (.Day + 6) \ 7 > 4 Then
                            AM_Qty_OK = False
                        Else
                            DrugInfo.Mth_Am.Visible = True
                            Dim Dum_Chiffre As Integer
                            ' Gives the week of the month that the day falls in: days 1 to 7 give
                            ' 1, days 8 to 14 give 2, and so on.
                            Dum_Chiffre = ((DrugInfo.DT_Am.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                DrugInfo.Mth_Am.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                DrugInfo.Mth_Am.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                DrugInfo.Mth_Am.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                DrugInfo.Mth_Am.Text = "4th "
                            End If

                            ' DayOfWeek.ToString gives the enum name, cut to its first three
                            ' letters. For example, day 10 falling on a Wednesday reads "2nd Wed
                            ' of each Month".
                            DrugInfo.Mth_Am.Text = DrugInfo.Mth_Am.Text & DrugInfo.DT_Am.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            ' Patterns before Sunday in the list (every day, every other day, every xx days, the
            ' two monthly kinds, odd, even) must be the only item checked. Weekdays may be
            ' combined with each other. Because indices are ascending, Custom in slot 0 means
            ' Custom is the only item checked, and it needs at least one selected date.
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                AM_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_AM.Count = 0 Then
                AM_Qty_OK = False
            Else
                AM_Qty_OK = True

            End If
        Else
            AM_Qty_OK = False
        End If

        ' Branch order matters: the empty case must be tested before the zero-quantity and
        ' no-pattern cases.
        If AM_Empty_Intake And DrugInfo.AM_Qty.Value = 0 Then
            ' A slot with no pattern and no quantity is unused and shows white.
            DrugInfo.AM_Qty.BackColor = Color.White
            DrugInfo.AM_ListBox.BackColor = Color.White
        ElseIf AM_Qty_OK And DrugInfo.AM_Qty.Value = 0 Then
            ' Yellow marks the missing half: here a valid pattern with no quantity, and in the
            ' next branch a quantity with no pattern.
            DrugInfo.AM_Qty.BackColor = Color.Yellow
            DrugInfo.AM_ListBox.BackColor = ListBox_Color(Cur_Intake_No)
        ElseIf DrugInfo.AM_Qty.Value > 0 And AM_Empty_Intake Then
            DrugInfo.AM_ListBox.BackColor = Color.Yellow
            DrugInfo.AM_Qty.BackColor = Color.PowderBlue
        ElseIf DrugInfo.AM_Qty.Value > 0 And Not AM_Empty_Intake Then
            ' A positive quantity with at least one pattern shows the quantity as accepted. The
            ' list turns coral when its pattern combination was rejected.
            DrugInfo.AM_Qty.BackColor = Color.PowderBlue
            If AM_Qty_OK Then
                DrugInfo.AM_ListBox.BackColor = Color.PowderBlue
            Else
                DrugInfo.AM_ListBox.BackColor = Color.LightCoral
            End If
        End If
' A rejected AM quantity jumps here with AM_Qty_OK still False, so the date picker and monthly
' label below are hidden.
Dum_Label_AM:

        DrugInfo.MonthCalendar_AM.Visible = False
        ' The calendar replaces the date picker only when Custom is the sole checked pattern.
        If AM_Custom_OK And Check_List(0) = Chk_Custom Then
            DrugInfo.MonthCalendar_AM.Visible = True
            DrugInfo.DT_Am.Visible = False
            DrugInfo.Mth_Am.Visible = False
        End If

        ' A start or reference date is needed only for every-other-day, every-xx-days and the
        ' monthly patterns, so the picker is shown only for those and only when the slot is valid
        ' and has a quantity.
        If AM_Qty_OK And DrugInfo.AM_Qty.Value > 0 And Not AM_Empty_Intake Then
            ' Slot 0 holds the only checked item whenever AM_Qty_OK is True here, because the
            ' combination rule allows several items only for weekdays.
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or Ref_Sel_Dates > 0 Then
                DrugInfo.DT_Am.Visible = True
            Else
                DrugInfo.DT_Am.Visible = False
                DrugInfo.Mth_Am.Visible = False
            End If
        Else
            ' Both branches hide the picker and the label. Only the valid branch above can show
            ' them.
            If AM_Empty_Intake And DrugInfo.AM_Qty.Value = 0 Then
                DrugInfo.DT_Am.Visible = False
                DrugInfo.Mth_Am.Visible = False
            Else
                DrugInfo.DT_Am.Visible = False
                DrugInfo.Mth_Am.Visible = False
            End If
        End If

        '----------------------------
        '---- Check Noon Values----
        '----------------------------

        DrugInfo.Noon_Qty.Value = CType(Format(DrugInfo.Noon_Qty.Value, "#0.00"), Decimal)
        ' This repeats the quantity normalisation and fraction rule used for the AM section.
        If DrugInfo.Noon_Qty.Value + DrugInfo.Noon_Qty.Increment <= DrugInfo.Noon_Qty.Maximum Then
            ' The same skip at the maximum applies here as for AM.
            DrugInfo.Noon_Qty.UpButton()
            DrugInfo.Noon_Qty.DownButton()
        End If
        If DrugInfo.Noon_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(DrugInfo.Noon_Qty.Value)
            If AM_Qty_Val <> DrugInfo.Noon_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(DrugInfo.Noon_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    PM_Qty_OK = False
                    DrugInfo.Noon_Qty.BackColor = Color.LightCoral
                    ' As in the AM section, PM_Empty_Intake then stays False, so the PRN and
                    ' special-instruction checks treat the noon slot as filled.
                    GoTo Dum_Label_PM
                End If
            End If
        End If

        If DrugInfo.Noon_ListBox.CheckedItems.Count = 0 Then
            PM_Empty_Intake = True
            PM_Qty_OK = False
        Else
            PM_Empty_Intake = False
        End If

        ' Reset before the empty test, so a noon slot with nothing checked always has PM_Custom_OK
        ' False.
        PM_Custom_OK = False
        DrugInfo.PM_xxdays.Visible = False
        If DrugInfo.Noon_ListBox.CheckedItems.Count > 0 Then
            For cpt = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            PM_Ref_Sel_Dates = 0
            ' The noon label is hidden only when items are checked. With none checked, PM_Qty_OK
            ' is False, and the block after Dum_Label_PM hides it.
            DrugInfo.Mth_Noon.Visible = False
            For cpt As Integer = 0 To DrugInfo.Noon_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = DrugInfo.Noon_ListBox.CheckedIndices(cpt)
                If DrugInfo.Noon_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    PM_Custom_OK = True
                End If
                If DrugInfo.Noon_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    DrugInfo.PM_xxdays.Visible = True
                End If
                If DrugInfo.Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or DrugInfo.Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    PM_Ref_Sel_Dates = PM_Ref_Sel_Dates + 1
                End If
                If DrugInfo.Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DrugInfo.DT_Noon.Value
                        If .Day > 28 Then
                            PM_Qty_OK = False
                        Else
                            DrugInfo.Mth_Noon.Visible = True
                            DrugInfo.Mth_Noon.Text = "Day " & (DrugInfo.DT_Noon.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If DrugInfo.Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DrugInfo.DT_Noon.Value
                        If (.Day + 6) \ 7 > 4 Then
                            PM_Qty_OK = False
                        Else
                            DrugInfo.Mth_Noon.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DrugInfo.DT_Noon.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                DrugInfo.Mth_Noon.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                DrugInfo.Mth_Noon.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                DrugInfo.Mth_Noon.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                DrugInfo.Mth_Noon.Text = "4th "
                            End If

                            DrugInfo.Mth_Noon.Text = DrugInfo.Mth_Noon.Text & DrugInfo.DT_Noon.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            ' Same single-pattern and Custom-needs-a-date rule as for AM, applied to the noon
            ' items and Selected_Dates_PM.
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                PM_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_PM.Count = 0 Then
                PM_Qty_OK = False
            Else
                PM_Qty_OK = True
            End If
        Else
            PM_Qty_OK = False
        End If

        If PM_Empty_Intake And DrugInfo.Noon_Qty.Value = 0 Then
            DrugInfo.Noon_Qty.BackColor = Color.White
            DrugInfo.Noon_ListBox.BackColor = Color.White
        ElseIf PM_Qty_OK And DrugInfo.Noon_Qty.Value = 0 Then
            DrugInfo.Noon_Qty.BackColor = Color.Yellow
            ' Here the list takes PowderBlue rather than the intake colour.
            DrugInfo.Noon_ListBox.BackColor = Color.PowderBlue
        ElseIf DrugInfo.Noon_Qty.Value > 0 And PM_Empty_Intake Then
            DrugInfo.Noon_ListBox.BackColor = Color.Yellow
            DrugInfo.Noon_Qty.BackColor = Color.PowderBlue
        ElseIf DrugInfo.Noon_Qty.Value > 0 And Not PM_Empty_Intake Then
            DrugInfo.Noon_Qty.BackColor = Color.PowderBlue
            If PM_Qty_OK Then
                DrugInfo.Noon_ListBox.BackColor = Color.PowderBlue
            Else
                DrugInfo.Noon_ListBox.BackColor = Color.LightCoral
            End If
        End If
' A rejected noon quantity arrives here with PM_Qty_OK False and its picker hidden below.
Dum_Label_PM:

        DrugInfo.MonthCalendar_PM.Visible = False
        ' The calendar replaces the date picker only when Custom is the sole checked noon pattern.
        If PM_Custom_OK And Check_List(0) = Chk_Custom Then
            DrugInfo.MonthCalendar_PM.Visible = True
            DrugInfo.DT_Noon.Visible = False
            DrugInfo.Mth_Noon.Visible = False
        End If

        ' The noon date picker is shown only for every other day, every xx days or a monthly
        ' pattern, and only when the slot is valid and has a quantity.
        If PM_Qty_OK And DrugInfo.Noon_Qty.Value > 0 And Not PM_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or PM_Ref_Sel_Dates > 0 Then
                DrugInfo.DT_Noon.Visible = True
            Else
                DrugInfo.DT_Noon.Visible = False
                DrugInfo.Mth_Noon.Visible = False
            End If
        Else
            If PM_Empty_Intake And DrugInfo.Noon_Qty.Value = 0 Then
                DrugInfo.DT_Noon.Visible = False
                DrugInfo.Mth_Noon.Visible = False
            Else
                DrugInfo.DT_Noon.Visible = False
                DrugInfo.Mth_Noon.Visible = False
            End If
        End If

        '----------------------------
        '---- Check Evening Values----
        '----------------------------

        DrugInfo.Ev_Qty.Value = CType(Format(DrugInfo.Ev_Qty.Value, "#0.00"), Decimal)
        If DrugInfo.Ev_Qty.Value + DrugInfo.Ev_Qty.Increment <= DrugInfo.Ev_Qty.Maximum Then
            DrugInfo.Ev_Qty.UpButton()
            DrugInfo.Ev_Qty.DownButton()
        End If
        ' The same fraction rule as for AM. A rejected evening quantity turns coral and skips the
        ' pattern checks.
        If DrugInfo.Ev_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(DrugInfo.Ev_Qty.Value)
            If AM_Qty_Val <> DrugInfo.Ev_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(DrugInfo.Ev_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    SP_Qty_OK = False
                    DrugInfo.Ev_Qty.BackColor = Color.LightCoral
                    ' This jump also skips the MonthCalendar_SP block, which lies before
                    ' Dum_Label_SP. A rejected evening quantity therefore leaves that calendar's
                    ' visibility as it was.
                    GoTo Dum_Label_SP
                End If
            End If
        End If

        ' An evening slot with nothing checked counts as empty and not valid.
        If DrugInfo.Ev_ListBox.CheckedItems.Count = 0 Then
            SP_Empty_Intake = True
            SP_Qty_OK = False
        Else
            SP_Empty_Intake = False
        End If

        ' The evening xx-days control and monthly label are hidden before the checked items can
        ' show them again.
        DrugInfo.SP_xxdays.Visible = False
        DrugInfo.Mth_Ev.Visible = False
        ' SP_Custom_OK is reset only inside this branch. With nothing checked it keeps its initial
        ' False.
        If DrugInfo.Ev_ListBox.CheckedItems.Count > 0 Then

            For cpt = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            SP_Ref_Sel_Dates = 0
            SP_Custom_OK = False
            For cpt As Integer = 0 To DrugInfo.Ev_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = DrugInfo.Ev_ListBox.CheckedIndices(cpt)
                If DrugInfo.Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or DrugInfo.Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    SP_Ref_Sel_Dates = SP_Ref_Sel_Dates + 1
                End If
                If DrugInfo.Ev_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    SP_Custom_OK = True
                End If
                If DrugInfo.Ev_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    DrugInfo.SP_xxdays.Visible = True
                End If
                If DrugInfo.Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DrugInfo.DT_Ev.Value
                        If .Day > 28 Then
                            SP_Qty_OK = False
                        Else
                            DrugInfo.Mth_Ev.Visible = True
                            DrugInfo.Mth_Ev.Text = "Day " & (DrugInfo.DT_Ev.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If DrugInfo.Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DrugInfo.DT_Ev.Value
                        If (.Day + 6) \ 7 > 4 Then
                            SP_Qty_OK = False
                        Else
                            DrugInfo.Mth_Ev.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DrugInfo.DT_Ev.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                DrugInfo.Mth_Ev.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                DrugInfo.Mth_Ev.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                DrugInfo.Mth_Ev.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                DrugInfo.Mth_Ev.Text = "4th "
                            End If

                            DrugInfo.Mth_Ev.Text = DrugInfo.Mth_Ev.Text & DrugInfo.DT_Ev.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            ' Same single-pattern and Custom-needs-a-date rule, using Selected_Dates_SP.
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                SP_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_SP.Count = 0 Then
                SP_Qty_OK = False
            Else
                SP_Qty_OK = True

            End If
        Else
            SP_Qty_OK = False
        End If
        ' Same colour scheme as for noon: white when unused, yellow for the missing half,
        ' PowderBlue when accepted, coral for a rejected pattern combination.
        If SP_Empty_Intake And DrugInfo.Ev_Qty.Value = 0 Then
            DrugInfo.Ev_Qty.BackColor = Color.White
            DrugInfo.Ev_ListBox.BackColor = Color.White
        ElseIf SP_Qty_OK And DrugInfo.Ev_Qty.Value = 0 Then
            DrugInfo.Ev_Qty.BackColor = Color.Yellow
            DrugInfo.Ev_ListBox.BackColor = Color.PowderBlue
        ElseIf DrugInfo.Ev_Qty.Value > 0 And SP_Empty_Intake Then
            DrugInfo.Ev_ListBox.BackColor = Color.Yellow
            DrugInfo.Ev_Qty.BackColor = Color.PowderBlue
        ElseIf DrugInfo.Ev_Qty.Value > 0 And Not SP_Empty_Intake Then
            DrugInfo.Ev_Qty.BackColor = Color.PowderBlue
            If SP_Qty_OK Then
                DrugInfo.Ev_ListBox.BackColor = Color.PowderBlue
            Else
                DrugInfo.Ev_ListBox.BackColor = Color.LightCoral
            End If
        End If
        ' The evening calendar is shown only when Custom is the sole checked evening pattern.
        DrugInfo.MonthCalendar_SP.Visible = False
        If SP_Custom_OK And Check_List(0) = Chk_Custom Then
            DrugInfo.MonthCalendar_SP.Visible = True
            DrugInfo.DT_Ev.Visible = False
            DrugInfo.Mth_Ev.Visible = False
        End If
' Past this label, a rejected evening quantity leaves SP_Qty_OK False, so the picker and label are
' hidden.
Dum_Label_SP:

        ' The evening date picker is shown only for every other day, every xx days or a monthly
        ' pattern, and only when the slot is valid and has a quantity.
        If SP_Qty_OK And DrugInfo.Ev_Qty.Value > 0 And Not SP_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or SP_Ref_Sel_Dates > 0 Then
                DrugInfo.DT_Ev.Visible = True
            Else
                DrugInfo.DT_Ev.Visible = False
                DrugInfo.Mth_Ev.Visible = False
            End If
        Else
            If SP_Empty_Intake And DrugInfo.Ev_Qty.Value = 0 Then
                DrugInfo.DT_Ev.Visible = False
                DrugInfo.Mth_Ev.Visible = False
            Else
                DrugInfo.DT_Ev.Visible = False
                DrugInfo.Mth_Ev.Visible = False
            End If
        End If

        '----------------------------
        '---- Check BedTime Values----
        '----------------------------

        DrugInfo.Bed_Qty.Value = CType(Format(DrugInfo.Bed_Qty.Value, "#0.00"), Decimal)
        ' The same normalisation at the maximum as for the other slots.
        If DrugInfo.Bed_Qty.Value + DrugInfo.Bed_Qty.Increment <= DrugInfo.Bed_Qty.Maximum Then
            DrugInfo.Bed_Qty.UpButton()
            DrugInfo.Bed_Qty.DownButton()
        End If
        ' The same fraction rule. A rejected bedtime quantity turns coral and jumps to
        ' Dum_Label_HS.
        If DrugInfo.Bed_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(DrugInfo.Bed_Qty.Value)
            If AM_Qty_Val <> DrugInfo.Bed_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(DrugInfo.Bed_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    HS_Qty_OK = False
                    DrugInfo.Bed_Qty.BackColor = Color.LightCoral
                    ' HS_Empty_Intake then stays False, so the bedtime slot counts as filled for
                    ' the PRN and special-instruction checks.
                    GoTo Dum_Label_HS
                End If
            End If
        End If

        ' A bedtime slot with nothing checked counts as empty and not valid.
        If DrugInfo.Bed_ListBox.CheckedItems.Count = 0 Then
            HS_Empty_Intake = True
            HS_Qty_OK = False
        Else
            HS_Empty_Intake = False
        End If

        ' The bedtime xx-days control and monthly label are hidden before the checked items can
        ' show them again.
        DrugInfo.HS_xxdays.Visible = False
        DrugInfo.Mth_Bed.Visible = False
        If DrugInfo.Bed_ListBox.CheckedItems.Count > 0 Then
            For cpt = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            HS_Ref_Sel_Dates = 0
            HS_Custom_OK = False
            For cpt As Integer = 0 To DrugInfo.Bed_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = DrugInfo.Bed_ListBox.CheckedIndices(cpt)
                If DrugInfo.Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or DrugInfo.Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    HS_Ref_Sel_Dates = HS_Ref_Sel_Dates + 1
                End If
                If DrugInfo.Bed_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    HS_Custom_OK = True
                End If
                If DrugInfo.Bed_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    DrugInfo.HS_xxdays.Visible = True
                End If
                If DrugInfo.Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DrugInfo.DT_Bed.Value
                        If .Day > 28 Then
                            HS_Qty_OK = False
                        Else
                            DrugInfo.Mth_Bed.Visible = True
                            DrugInfo.Mth_Bed.Text = "Day " & (DrugInfo.DT_Bed.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If DrugInfo.Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DrugInfo.DT_Bed.Value
                        If (.Day + 6) \ 7 > 4 Then
                            HS_Qty_OK = False
                        Else
                            DrugInfo.Mth_Bed.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DrugInfo.DT_Bed.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                DrugInfo.Mth_Bed.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                DrugInfo.Mth_Bed.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                DrugInfo.Mth_Bed.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                DrugInfo.Mth_Bed.Text = "4th "
                            End If

                            DrugInfo.Mth_Bed.Text = DrugInfo.Mth_Bed.Text & DrugInfo.DT_Bed.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            ' Same single-pattern and Custom-needs-a-date rule, using Selected_Dates_HS.
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                HS_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_HS.Count = 0 Then
                HS_Qty_OK = False
            Else
                HS_Qty_OK = True

            End If
        Else
            HS_Qty_OK = False
        End If

        ' Same colour scheme as for noon and evening.
        If HS_Empty_Intake And DrugInfo.Bed_Qty.Value = 0 Then
            DrugInfo.Bed_Qty.BackColor = Color.White
            DrugInfo.Bed_ListBox.BackColor = Color.White
        ElseIf HS_Qty_OK And DrugInfo.Bed_Qty.Value = 0 Then
            DrugInfo.Bed_Qty.BackColor = Color.Yellow
            DrugInfo.Bed_ListBox.BackColor = Color.PowderBlue
        ElseIf DrugInfo.Bed_Qty.Value > 0 And HS_Empty_Intake Then
            DrugInfo.Bed_ListBox.BackColor = Color.Yellow
            DrugInfo.Bed_Qty.BackColor = Color.PowderBlue
        ElseIf DrugInfo.Bed_Qty.Value > 0 And Not HS_Empty_Intake Then
            DrugInfo.Bed_Qty.BackColor = Color.PowderBlue
            If HS_Qty_OK Then
                DrugInfo.Bed_ListBox.BackColor = Color.PowderBlue
            Else
                DrugInfo.Bed_ListBox.BackColor = Color.LightCoral
            End If
        End If
' A rejected bedtime quantity arrives here, so its calendar and picker are hidden below.
Dum_Label_HS:

        ' The bedtime calendar is shown only when Custom is the sole checked bedtime pattern.
        DrugInfo.MonthCalendar_HS.Visible = False
        If HS_Custom_OK And Check_List(0) = Chk_Custom Then
            DrugInfo.MonthCalendar_HS.Visible = True
            DrugInfo.DT_Bed.Visible = False
            DrugInfo.Mth_Bed.Visible = False
        End If

        ' The bedtime date picker is shown only for every other day, every xx days or a monthly
        ' pattern, and only when the slot is valid and has a quantity.
        If HS_Qty_OK And DrugInfo.Bed_Qty.Value > 0 And Not HS_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or HS_Ref_Sel_Dates > 0 Then
                DrugInfo.DT_Bed.Visible = True
            Else
                DrugInfo.DT_Bed.Visible = False
                DrugInfo.Mth_Bed.Visible = False
            End If
        Else
            If HS_Empty_Intake And DrugInfo.Bed_Qty.Value = 0 Then
                DrugInfo.DT_Bed.Visible = False
                DrugInfo.Mth_Bed.Visible = False
            Else
                DrugInfo.DT_Bed.Visible = False
                DrugInfo.Mth_Bed.Visible = False
            End If
        End If

        '----------------------------
        '---- Check PRN Values----
        '----------------------------
        Special_Instr_OK = True
        ' Both flags start True, and each check below can only turn them False.
        PRN_Qty_OK = True

        ' PRN and special instructions exclude each other. Each one also excludes any regular
        ' quantity or pattern in any of the four slots.
        If DrugInfo.Special_Instr_Check.Checked And DrugInfo.PRN_Check.Checked Then
            ' Both boxes checked makes both invalid, and the Intake_Error chain then reports
            ' "Invalid PRN", because the PRN test comes first.
            Special_Instr_OK = False
            PRN_Qty_OK = False
        ElseIf DrugInfo.Special_Instr_Check.Checked Then
            ' Any slot with a checked pattern or a positive quantity rules out special
            ' instructions. For example, special instructions with an AM quantity of 1 is invalid.
            If Not AM_Empty_Intake Or DrugInfo.AM_Qty.Value > 0 Or
                    Not PM_Empty_Intake Or DrugInfo.Noon_Qty.Value > 0 Or
                    Not SP_Empty_Intake Or DrugInfo.Ev_Qty.Value > 0 Or
                    Not HS_Empty_Intake Or DrugInfo.Bed_Qty.Value > 0 Then
                Special_Instr_OK = False
            End If
        ElseIf (DrugInfo.PRN_Check.Checked) Then
            ' The same exclusion applies to PRN: the four regular slots must all be unused.
            If Not AM_Empty_Intake Or DrugInfo.AM_Qty.Value > 0 Or
                    Not PM_Empty_Intake Or DrugInfo.Noon_Qty.Value > 0 Or
                    Not SP_Empty_Intake Or DrugInfo.Ev_Qty.Value > 0 Or
                    Not HS_Empty_Intake Or DrugInfo.Bed_Qty.Value > 0 Then
                PRN_Qty_OK = False
            End If
        End If

        ' PRN quantities follow the same fraction rule as the regular quantities.
        If DrugInfo.PRN_Qty.Value > 0 Then
            ' The PRN quantity is tested for fractions without the up-and-down normalisation the
            ' four slot quantities get.
            AM_Qty_Val = Convert.ToInt32(DrugInfo.PRN_Qty.Value)
            If AM_Qty_Val <> DrugInfo.PRN_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(DrugInfo.PRN_Qty.Value - AM_Qty_Val)
                ' A rejected fraction sets PRN_Qty_OK False, even when the PRN box is unchecked.
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    PRN_Qty_OK = False
                    DrugInfo.PRN_Qty.BackColor = Color.LightCoral
                End If
            End If
        End If

        ' The checkbox colours reflect the flags even when their boxes are unchecked, so an
        ' unchecked box normally shows PowderBlue.
        If Special_Instr_OK Then
            DrugInfo.Special_Instr_Check.BackColor = Color.PowderBlue
        Else
            DrugInfo.Special_Instr_Check.BackColor = Color.LightCoral
        End If
        If PRN_Qty_OK Then
            DrugInfo.PRN_Check.BackColor = Color.PowderBlue
        Else
            DrugInfo.PRN_Check.BackColor = Color.LightCoral
        End If
        ' An intake that is not valid keeps OK disabled.
        Dim Slots_OK As Boolean = (AM_Empty_Intake And DrugInfo.AM_Qty.Value = 0 Or AM_Qty_OK) And (PM_Empty_Intake And DrugInfo.Noon_Qty.Value = 0 Or PM_Qty_OK) And
                                  (SP_Empty_Intake And DrugInfo.Ev_Qty.Value = 0 Or SP_Qty_OK) And (HS_Empty_Intake And DrugInfo.Bed_Qty.Value = 0 Or HS_Qty_OK)
        ' Checked in this order: ZZT clears any error, then PRN, then special instructions, then
        ' the slots. Slots_OK holds when each slot is either unused (no pattern and zero quantity)
        ' or valid, because And binds tighter than Or. For example, AM unused with Mon checked and
        ' a noon quantity of 1 passes.
        If DrugInfo.ZZT_chk.Checked Then
            Intake_Error = ""
        ElseIf DrugInfo.PRN_Check.Checked Then
            ' With PRN checked, only the PRN check decides the error. The slot results are not
            ' consulted.
            Intake_Error = If(PRN_Qty_OK, "", "Invalid PRN")
        ElseIf DrugInfo.Special_Instr_Check.Checked Then
            Intake_Error = If(Special_Instr_OK, "", "Invalid Special Instructions")
        ElseIf Not Slots_OK Then
            ' At least one slot is half filled or has a rejected quantity or pattern combination.
            Intake_Error = "Invalid Intake"
        ElseIf DrugInfo.AM_Qty.Value + DrugInfo.Noon_Qty.Value + DrugInfo.Ev_Qty.Value + DrugInfo.Bed_Qty.Value = 0 And Not DrugInfo.PROFILE_ONLY.Checked Then
            ' Valid patterns whose quantities all total 0 still count as no intake, unless the
            ' medication is profile only. For example, AM checked every day with quantity 0 gives
            ' "No Intake".
            Intake_Error = "No Intake"
        Else
            Intake_Error = ""
        End If
        ' The step and delete handlers check no bound: they are clickable only inside the list.
        DrugInfo.Previous_Time.Enabled = Cur_Intake_No > 0
        ' AM_Intake_List stands for the intake count, because Load_Form pads all four lists to the
        ' same length.
        DrugInfo.Next_Time.Enabled = Cur_Intake_No < AM_Intake_List.Count - 1
        ' Delete is allowed only while more than one intake exists, so at least one always
        ' remains.
        DrugInfo.Delete_Current.Enabled = AM_Intake_List.Count > 1
        ' Runs once Intake_Error is final for this pass.
        Apply_Button_Views()
        ' Re-attaches the handlers detached at the start, now that all values, colours and
        ' visibility are set.
        Add_Handlers()
    End Sub

End Module
