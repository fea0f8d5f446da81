' Attaches and detaches the DrugInfo form's change handlers, and on OK folds the per-intake
' working lists back into the delimited strings that callers read. The lists (intakes,
' instructions, special process and hours for each time slot) are shared module state, indexed in
' parallel by intake number. Return_Intake_Time first writes the form's current intake into every
' list at Cur_Intake_No, then joins the four intake lists with "##" and the slots with ";" into
' Intake_Time. OK_Button_Click then joins instructions with "##" back into the text boxes and
' joins special-process and hour lists with "|" into the *_Full fields. After that it may ask to
' confirm a changed drug, may update batch and expiry, and closes the form.
Partial Module DrugInfo_Module


    ''' <summary>
    ''' Detaches exactly what Add_Handlers attaches. The two lists must stay in step: a handler
    ''' added twice runs twice per event, and one RemoveHandler detaches only one of those
    ''' attachments.
    ''' </summary>
    Public Sub Remove_Handlers()


        ' The four hour-of-administration pickers go to AM_Qty_Leave, not to the intake handler
        ' used by the quantity controls below.
        RemoveHandler DrugInfo.Morning_Time.ValueChanged, AddressOf AM_Qty_Leave
        RemoveHandler DrugInfo.Noon_Time.ValueChanged, AddressOf AM_Qty_Leave
        RemoveHandler DrugInfo.Evening_Time.ValueChanged, AddressOf AM_Qty_Leave
        RemoveHandler DrugInfo.Bed_Time.ValueChanged, AddressOf AM_Qty_Leave

        RemoveHandler DrugInfo.AM_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Noon_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Ev_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Bed_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        ' The PRN checkbox has its own handler, while PRN_Qty further down shares
        ' Drug_Intake_Time_Changed.
        RemoveHandler DrugInfo.PRN_Check.CheckedChanged, AddressOf PRN_Check_CheckedChanged
        RemoveHandler DrugInfo.AM_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Noon_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Ev_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Bed_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.Special_Instr_Check.CheckedChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.NDC_COde.TextChanged, AddressOf NDC_Code_TextChanged
        RemoveHandler DrugInfo.Drug_Name.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Refills.ValueChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Prescriber.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Drug_Form_List.SelectedIndexChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Instructions.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.FL_Instr.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Caution.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.On_Hold_CB.CheckedChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.DataGrid1.CellClick, AddressOf Specific_Intake_Click
        RemoveHandler DrugInfo.DataGrid1.KeyUp, AddressOf Split_SIG_KeyUp
        RemoveHandler DrugInfo.Drug_Desc.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Rx_No.TextChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Orig_Rx_Date.ValueChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Start_Date.ValueChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.End_Date.ValueChanged, AddressOf Drug_Other_TextChanged
        RemoveHandler DrugInfo.Drug_Main_Ind.TextChanged, AddressOf Drug_Other_TextChanged
        ' Side_effects shares the batch/expiry handler rather than Drug_Other_TextChanged.
        RemoveHandler DrugInfo.Side_effects.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.Rx_Batch.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.Rx_Expiry.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.Brand_Name.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.Generic_Name.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.Drug_Imprint.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.Drug_Mfg.TextChanged, AddressOf Rx_Batch_TextChanged
        RemoveHandler DrugInfo.DT_Am.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.DT_Noon.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.DT_Ev.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.DT_Bed.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.PRN_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        RemoveHandler DrugInfo.ZZT_chk.CheckedChanged, AddressOf ZZT_chk_CheckedChanged
        RemoveHandler DrugInfo.PROFILE_ONLY.CheckedChanged, AddressOf Drug_Other_TextChanged
        ' PROFILE_ONLY carries two handlers, so each one needs its own RemoveHandler.
        RemoveHandler DrugInfo.PROFILE_ONLY.CheckedChanged, AddressOf Drug_Intake_Time_Changed
        ' Prescriber also has two handlers; the other one is removed above with the
        ' Drug_Other_TextChanged group.
        RemoveHandler DrugInfo.Prescriber.TextChanged, AddressOf Prescriber_TextChanged
        RemoveHandler DrugInfo.Spc_Process.SelectedIndexChanged, AddressOf SPC_PRocess_IndexChanged

    End Sub
    ''' <summary>
    ''' Calling this twice without Remove_Handlers in between makes every handler below fire twice
    ''' per event.
    ''' </summary>
    Public Sub Add_Handlers()


        AddHandler DrugInfo.Morning_Time.ValueChanged, AddressOf AM_Qty_Leave
        AddHandler DrugInfo.Noon_Time.ValueChanged, AddressOf AM_Qty_Leave
        AddHandler DrugInfo.Evening_Time.ValueChanged, AddressOf AM_Qty_Leave
        AddHandler DrugInfo.Bed_Time.ValueChanged, AddressOf AM_Qty_Leave

        AddHandler DrugInfo.AM_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Noon_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Ev_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Bed_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.PRN_Check.CheckedChanged, AddressOf PRN_Check_CheckedChanged
        AddHandler DrugInfo.AM_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Noon_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Ev_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Bed_ListBox.SelectedValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Special_Instr_Check.CheckedChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.NDC_COde.TextChanged, AddressOf NDC_Code_TextChanged
        AddHandler DrugInfo.DataGrid1.KeyUp, AddressOf Split_SIG_KeyUp
        AddHandler DrugInfo.DataGrid1.CellClick, AddressOf Specific_Intake_Click

        AddHandler DrugInfo.Drug_Name.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Refills.ValueChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Prescriber.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Drug_Form_List.SelectedIndexChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Instructions.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.FL_Instr.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Caution.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.On_Hold_CB.CheckedChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Drug_Desc.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Rx_No.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Orig_Rx_Date.ValueChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Start_Date.ValueChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.End_Date.ValueChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Drug_Main_Ind.TextChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.Side_effects.TextChanged, AddressOf Rx_Batch_TextChanged
        AddHandler DrugInfo.Rx_Batch.TextChanged, AddressOf Rx_Batch_TextChanged
        AddHandler DrugInfo.Rx_Expiry.TextChanged, AddressOf Rx_Batch_TextChanged
        AddHandler DrugInfo.Brand_Name.TextChanged, AddressOf Rx_Batch_TextChanged
        AddHandler DrugInfo.Generic_Name.TextChanged, AddressOf Rx_Batch_TextChanged
        AddHandler DrugInfo.Drug_Imprint.TextChanged, AddressOf Rx_Batch_TextChanged
        AddHandler DrugInfo.Drug_Mfg.TextChanged, AddressOf Rx_Batch_TextChanged

        AddHandler DrugInfo.DT_Am.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.DT_Noon.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.DT_Ev.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.DT_Bed.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.PRN_Qty.ValueChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.ZZT_chk.CheckedChanged, AddressOf ZZT_chk_CheckedChanged
        AddHandler DrugInfo.PROFILE_ONLY.CheckedChanged, AddressOf Drug_Other_TextChanged
        AddHandler DrugInfo.PROFILE_ONLY.CheckedChanged, AddressOf Drug_Intake_Time_Changed
        AddHandler DrugInfo.Prescriber.TextChanged, AddressOf Prescriber_TextChanged
        AddHandler DrugInfo.Spc_Process.SelectedIndexChanged, AddressOf SPC_PRocess_IndexChanged

    End Sub

    ''' <summary>
    ''' Overwrites the entry at Cur_Intake_No in each parallel list with what the form now shows.
    ''' Only AM_Intake_List's count is checked, so every other list must hold at least Cur_Intake_No
    ''' + 1 items, or RemoveAt throws. If Cur_Intake_No is past the end of the AM list, nothing is
    ''' saved. Example: count 3, Cur_Intake_No 1 replaces the second entry; count 1, Cur_Intake_No 1
    ''' does nothing.
    ''' </summary>
    Public Sub Save_Current_Intake_Data()
        If AM_Intake_List.Count > Cur_Intake_No Then

            ' RemoveAt followed by Insert at the same index replaces the item in place, so every
            ' other intake keeps its position.
            AM_Intake_List.RemoveAt(Cur_Intake_No)
            AM_Intake_List.Insert(Cur_Intake_No, Return_Intake("AM"))

            PM_Intake_List.RemoveAt(Cur_Intake_No)
            PM_Intake_List.Insert(Cur_Intake_No, Return_Intake("PM"))

            SP_Intake_List.RemoveAt(Cur_Intake_No)
            SP_Intake_List.Insert(Cur_Intake_No, Return_Intake("SP"))

            HS_Intake_List.RemoveAt(Cur_Intake_No)
            HS_Intake_List.Insert(Cur_Intake_No, Return_Intake("HS"))

            Instruction_List.RemoveAt(Cur_Intake_No)
            Instruction_List.Insert(Cur_Intake_No, DrugInfo.Instructions.Text)

            Lng_Instruction_List.RemoveAt(Cur_Intake_No)
            Lng_Instruction_List.Insert(Cur_Intake_No, DrugInfo.FL_Instr.Text)

            SPC_Process_List.RemoveAt(Cur_Intake_No)
            ' The list holds the abbreviation that Return_SPC_Process_Abbrev gives for the
            ' displayed text, not the text itself.
            SPC_Process_List.Insert(Cur_Intake_No, Patient_Info_Module.Return_SPC_Process_Abbrev(DrugInfo.Spc_Process.Text))

            AM_HOA_List.RemoveAt(Cur_Intake_No)
            ' "HH:mm" gives a 24-hour, zero-padded time, so 2:05 PM is stored as "14:05".
            AM_HOA_List.Insert(Cur_Intake_No, Format(DrugInfo.Morning_Time.Value, "HH:mm"))

            PM_HOA_List.RemoveAt(Cur_Intake_No)
            PM_HOA_List.Insert(Cur_Intake_No, Format(DrugInfo.Noon_Time.Value, "HH:mm"))

            SP_HOA_List.RemoveAt(Cur_Intake_No)
            SP_HOA_List.Insert(Cur_Intake_No, Format(DrugInfo.Evening_Time.Value, "HH:mm"))

            HS_HOA_List.RemoveAt(Cur_Intake_No)
            HS_HOA_List.Insert(Cur_Intake_No, Format(DrugInfo.Bed_Time.Value, "HH:mm"))

        End If
    End Sub
    ''' <summary>
    ''' Sets the module-level Intake_Time to "XXXX", "PRN&lt;qty&gt;" or "AM;Noon;Ev;Bed". Each slot
    ''' holds its intakes joined by "##". OK_Button_Click and Drug_Has_Changed read the result.
    ''' </summary>
    Public Sub Return_Intake_Time()
        Dim AM_Times, Noon_Times, Ev_Times, Bed_Times As String

        ' These "0" defaults are never used: the ZZT path returns without reading them, and every
        ' other path resets each one to "" before joining.
        AM_Times = "0"
        Noon_Times = "0"
        Ev_Times = "0"
        Bed_Times = "0"

        ' ZZT still stores the current intake into the lists before returning, so edits to the
        ' current intake are kept.
        If DrugInfo.ZZT_chk.Checked Then
            ' ZZT wins over any quantities, but the current intake is still saved so the lists
            ' stay current for OK_Button_Click.
            Intake_Time = "XXXX"
            Save_Current_Intake_Data()
            Return
        End If

        Save_Current_Intake_Data()
        ' Now process each List
        ' If there is ONLY one intake per day, overwrite ENTIRE field
        ' If multiple intakes, just overwrite the current entries
        ' Scenario:  During save, AM has 1, Noon has 2, Ev and bed have 1
        ' But only 1 specific intake entered - Noon
        ' So only overwrite AM, Noon, Ev and Bed (in DB Field) with current entry - but don't over write any other 
        ' Intakes so AM will have 1, Noon will have 2, ev will have 1, bed will have 2
        AM_Times = ""
        ' Each entry is followed by "##", and the loop below strips every trailing pair. Example:
        ' "1","2","" gives "1##2####", which becomes "1##2". Trailing empty intakes therefore drop
        ' out, and an empty list yields "".
        For STD = 0 To AM_Intake_List.Count - 1
            AM_Times = AM_Times + AM_Intake_List(STD) + "##"
        Next
        Do Until AM_Times.EndsWith("##") = False
            AM_Times = AM_Times.Substring(0, AM_Times.Length - 2)
        Loop
        Noon_Times = ""
        For STD = 0 To PM_Intake_List.Count - 1
            Noon_Times = Noon_Times + PM_Intake_List(STD) + "##"
        Next
        Do Until Noon_Times.EndsWith("##") = False
            Noon_Times = Noon_Times.Substring(0, Noon_Times.Length - 2)
        Loop
        Ev_Times = ""
        For STD = 0 To SP_Intake_List.Count - 1
            Ev_Times = Ev_Times + SP_Intake_List(STD) + "##"
        Next
        Do Until Ev_Times.EndsWith("##") = False
            Ev_Times = Ev_Times.Substring(0, Ev_Times.Length - 2)
        Loop
        Bed_Times = ""
        For STD = 0 To HS_Intake_List.Count - 1
            Bed_Times = Bed_Times + HS_Intake_List(STD) + "##"
        Next
        Do Until Bed_Times.EndsWith("##") = False
            Bed_Times = Bed_Times.Substring(0, Bed_Times.Length - 2)
        Loop

        ' A single intake can collapse the whole field to a PRN or XXXX marker, based only on how
        ' the AM entry starts. With two or more intakes these markers are never checked.
        If AM_Intake_List.Count = 1 Then
            ' If it is PRN, overwrite EVERYTHING
            If AM_Times.StartsWith("PRN") Then
                ' The PRN quantity comes from the PRN_Qty control, not from the list, so a PRN_Qty
                ' of 2 gives "PRN2".
                Intake_Time = "PRN" + DrugInfo.PRN_Qty.Value.ToString
            ElseIf AM_Times.StartsWith("XXXX") Then
                Intake_Time = "XXXX"
            Else
                ' Example: slots "1", "0", "1.5", "0" give "1;0;1.5;0".
                Intake_Time = AM_Times + ";" + Noon_Times + ";" + Ev_Times + ";" + Bed_Times
                ' this takes care of the situation where the patient has 3 times/day and the user removes the 
                ' last intake, requiring 3 times/day.  So the Times should be 9;2;3.5;2 for example and the user
                ' removes intake 3, so it would originally be converted to 9;1;0;2 since ";" is used as field seperator
                ' so the HOA times must be followed by as many ";" as the max number of extra HOA times for a med.
                ' so the solution is to replace comma with a period - it will be converted back to a comma in 
                ' the calling function - this only applies for intake times during specific intakes, not SIG

                Intake_Time = Intake_Time.Replace(",", ".")
            End If
        Else
            ' Example with two intakes: AM list "1","2", with the others "0","0", gives
            ' "1##2;0##0;0##0;0##0".
            Intake_Time = AM_Times + ";" + Noon_Times + ";" + Ev_Times + ";" + Bed_Times
        End If

    End Sub
    ''' <summary>
    ''' Return_Intake_Time must run first. It stores the current intake into the lists joined below,
    ''' and it sets Intake_Time, which Drug_Has_Changed reads.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Return_Intake_Time()

        ' OK is set before the possible confirmation; answering No below replaces it with Cancel.
        DrugInfo.DialogResult = System.Windows.Forms.DialogResult.OK
        ' We have to convert the Instruction from list to ## delim at this point - Since Next Page may need an intake 1 instruction
        ' i.e. if they said yes to view next intake and that one has instructions and this one doesn't - it would screw up
        ' if the instructions were added when the OK button was clicked (below) - need to do it here - will have current intake
        ' instructions - we can then timply copy the ## delim field  (already edited if user changed text) into the List at current index
        ' So if this one is intake 1 and the other is intake 2 - Add an extra ## with no text to the field so it stays in sync with other fields
        Dim Temp As String = ""
        Temp = ""
        ' Blank instructions become " ##" so each intake keeps its slot. Example: "Take with
        ' food","","" gives "Take with food## ## ##". The loop strips only the last "##" and stops
        ' at the space, leaving "Take with food## ## ".
        For STD = 0 To Instruction_List.Count - 1
            If Instruction_List(STD).Trim.Length = 0 Then
                Temp = Temp + " ##"
            Else
                Temp = Temp + Instruction_List(STD) + "##"
            End If
        Next
        Do Until Temp.EndsWith("##") = False
            Temp = Temp.Substring(0, Temp.Length - 2)
        Loop
        ' The joined string is written back into the Instructions box, so a caller reads all
        ' intakes from the control once the form closes.
        DrugInfo.Instructions.Text = Temp
        Temp = ""
        For STD = 0 To Lng_Instruction_List.Count - 1
            If Lng_Instruction_List(STD).Trim.Length = 0 Then
                Temp = Temp + " ##"
            Else
                Temp = Temp + Lng_Instruction_List(STD) + "##"
            End If
        Next
        Do Until Temp.EndsWith("##") = False
            Temp = Temp.Substring(0, Temp.Length - 2)
        Loop
        DrugInfo.FL_Instr.Text = Temp

        Temp = ""
        ' A blank special process is saved as "STD", so "" and "ABC" join to "STD|ABC".
        For STD = 0 To SPC_Process_List.Count - 1
            If SPC_Process_List(STD).Trim.Length = 0 Then
                Temp = Temp + "STD|"
            Else
                Temp = Temp + SPC_Process_List(STD) + "|"
            End If
        Next
        Do Until Temp.EndsWith("|") = False
            Temp = Temp.Substring(0, Temp.Length - 1)
        Loop
        SPC_Process_Full = Temp

        ' Hours join with "|", so "08:00","09:30" gives "08:00|09:30", and an empty list gives "".
        AM_HOA_Full = ""
        For STD = 0 To AM_HOA_List.Count - 1
            AM_HOA_Full = AM_HOA_Full + AM_HOA_List(STD) + "|"
        Next
        Do Until AM_HOA_Full.EndsWith("|") = False
            AM_HOA_Full = AM_HOA_Full.Substring(0, AM_HOA_Full.Length - 1)
        Loop
        PM_HOA_Full = ""
        For STD = 0 To PM_HOA_List.Count - 1
            PM_HOA_Full = PM_HOA_Full + PM_HOA_List(STD) + "|"
        Next
        Do Until PM_HOA_Full.EndsWith("|") = False
            PM_HOA_Full = PM_HOA_Full.Substring(0, PM_HOA_Full.Length - 1)
        Loop
        SP_HOA_Full = ""
        For STD = 0 To SP_HOA_List.Count - 1
            SP_HOA_Full = SP_HOA_Full + SP_HOA_List(STD) + "|"
        Next
        Do Until SP_HOA_Full.EndsWith("|") = False
            SP_HOA_Full = SP_HOA_Full.Substring(0, SP_HOA_Full.Length - 1)
        Loop
        HS_HOA_Full = ""
        For STD = 0 To HS_HOA_List.Count - 1
            HS_HOA_Full = HS_HOA_Full + HS_HOA_List(STD) + "|"
        Next
        Do Until HS_HOA_Full.EndsWith("|") = False
            HS_HOA_Full = HS_HOA_Full.Substring(0, HS_HOA_Full.Length - 1)
        Loop

        ' The confirmation applies only when editing an eMAR patient outside LTC mode. By then the
        ' text boxes and *_Full fields have already been rewritten, even if the user cancels.
        If Patient_Info_Module.Med_Action = "Edit" And eMAR_Patient And Common.Run_In_LTC_Mode = False Then
            If Drug_Has_Changed() Then
                If MsgBox("It looks like changes have been made to the nature of the Med.  This is NOT recommended." + vbNewLine + vbNewLine + _
                              "If that is the case, please create a new Med instead" + vbNewLine + vbNewLine + _
                              "Are you sure you want to Save the changes and Continue ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    ' Cancelling here closes the form without the batch/expiry update below.
                    DrugInfo.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    DrugInfo.Close()
                    Return
                End If
            End If
        End If

        ' The parentheses matter: batch or expiry must differ from Orig_Batch/Orig_Expiry, and
        ' Med_Edit must also be hidden and LTC mode off. The update is keyed by the NDC text.
        If (Orig_Batch <> DrugInfo.Rx_Batch.Text Or Orig_Expiry <> DrugInfo.Rx_Expiry.Text) And DrugInfo.Med_Edit.Visible = False And Common.Run_In_LTC_Mode = False Then
            Update_Batch_Expiry(DrugInfo.NDC_COde.Text)
        End If
        DrugInfo.Close()

    End Sub
    ''' <summary>
    ''' Returns True if the NDC's first 9 characters, the drug name, or the ZZT, PRN, XXXX,
    ''' profile-only or drug-form status differs from the original. Those statuses are compared with
    ''' the row selected in PatientInfo.Med_GridView, so a row must be selected or
    ''' SelectedRows.Item(0) throws.
    ''' </summary>
    Public Function Drug_Has_Changed() As Boolean
        Drug_Has_Changed = False
        If DrugInfo.NDC_COde.Text.Trim.Length > 0 Or (Orig_NDC.Trim.Length > 0) Then
            ' This compares the raw text, but the prefix test below uses trimmed values. A change
            ' in spaces alone therefore enters here and is not flagged.
            If Orig_NDC <> DrugInfo.NDC_COde.Text Then
                ' If 1 has at least 9, other must too
                If Orig_NDC.Trim.Length >= 9 And DrugInfo.NDC_COde.Text.Trim.Length >= 9 Then
                    ' Example: "12345678901" vs "12345678999" share the first 9 characters, so
                    ' this is not flagged; "1234" vs "12345678901" is flagged by the Else branch.
                    If Orig_NDC.Trim.Substring(0, 9) <> DrugInfo.NDC_COde.Text.Trim.Substring(0, 9) Then
                        Drug_Has_Changed = True
                    End If
                Else
                    If Orig_NDC.Trim.Length >= 9 Or DrugInfo.NDC_COde.Text.Trim.Length >= 9 Then
                        ' If both codes are shorter than 9 characters, no difference between them
                        ' is flagged here.
                        Drug_Has_Changed = True
                    End If
                End If
            End If
        End If
        If Orig_Drug_Name <> DrugInfo.Drug_Name.Text Then
            Drug_Has_Changed = True
        End If
        ' if current is XXXX and orig isn't, drug has been converted to PRN or ZZT, return TRUE
        If Intake_Time.Contains("XXXX") And Not PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_Intake_Times).Value.ToString.Contains("XXXX") Then
            Drug_Has_Changed = True
        ElseIf Intake_Time.Contains("PRN") And Not PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_Intake_Times).Value.ToString.Contains("PRN") Then
            Drug_Has_Changed = True
        ElseIf DrugInfo.ZZT_chk.Checked And PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_RxForm).Value.ToString <> "ZZT" Then
            Drug_Has_Changed = True
        ElseIf Not DrugInfo.ZZT_chk.Checked And PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_RxForm).Value.ToString = "ZZT" Then
            Drug_Has_Changed = True
        ElseIf Not DrugInfo.PROFILE_ONLY.Checked And PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_Profile).Value.ToString = "Y" Then
            Drug_Has_Changed = True
        ElseIf DrugInfo.PROFILE_ONLY.Checked And PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_Profile).Value.ToString = "N" Then
            Drug_Has_Changed = True
        ElseIf Cmn_NonSQL.Valid_Drug_Form(DrugInfo.Drug_Form_List.Text, Config.Common) And Not Cmn_NonSQL.Valid_Drug_Form(PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_RxForm).Value.ToString, Config.Common) Then
            Drug_Has_Changed = True
        ElseIf Not Cmn_NonSQL.Valid_Drug_Form(DrugInfo.Drug_Form_List.Text, Config.Common) And Cmn_NonSQL.Valid_Drug_Form(PatientInfo.Med_GridView.SelectedRows.Item(0).Cells(Patient_Info_Module.Loc_RxForm).Value.ToString, Config.Common) Then
            Drug_Has_Changed = True
        End If
    End Function
    ''' <summary>
    ''' Without changes, or with changes but OK disabled, the form closes as Cancel without asking.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Changes_Made Then
            ' If changes were made but OK is disabled, the form closes with Cancel without
            ' asking.
            If DrugInfo.OK_Button.Enabled Then
                ' Yes goes through OK_Button_Click itself, so saving takes the same path, and its
                ' change warning can still end the dialog as Cancel.
                If MsgBox("Updates were made.  Do you want to save your changes ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Quit Without saving ?") = vbYes Then
                    DrugInfo.DialogResult = System.Windows.Forms.DialogResult.OK
                    OK_Button_Click(sender, e)
                Else
                    DrugInfo.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    DrugInfo.Close()
                End If
            Else
                DrugInfo.DialogResult = System.Windows.Forms.DialogResult.Cancel
                DrugInfo.Close()
            End If
        Else
            DrugInfo.DialogResult = System.Windows.Forms.DialogResult.Cancel
            DrugInfo.Close()
        End If
    End Sub

End Module
