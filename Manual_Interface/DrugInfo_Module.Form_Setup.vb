' Sets up and validates the drug entry form (DrugInfo) for one intake time. Set_Text_buttons is
' the central check: it colours fields, writes the last failing rule's message into
' Other_Text_Error, and then calls Apply_Button_Views, which decides whether OK is enabled.
' Druginfo_StartForm_Handlers and the release method attach and detach the form's click, calendar
' and close events as a matched pair. DrugInfo_FormClosing detaches the change handlers and the
' Remove_Handlers set too. The remaining helpers cover translating instructions, editing notes and
' custom fields, filtering NDC input, parsing hour:minute strings and showing or hiding tab pages.
Imports Pabo.Calendar
Imports System.Threading, System.Text.RegularExpressions, Common
Imports System.ComponentModel, System.IO, System.Text

Partial Module DrugInfo_Module

    ''' <summary>
    ''' Fills the special processing list according to the medication type. The "PRN" test ignores
    ''' case, so "prn" also matches. A PRN type gets only 2 options. Any other type gets 3 fixed
    ''' options plus 9 group options, 12 in all. The list is cleared first, so calling this again
    ''' replaces the list rather than appending to it.
    ''' </summary>
    Public Sub Set_SPC(ByVal MedType As String)

        If MedType.ToString.ToUpper.Contains("PRN") Then
            DrugInfo.Spc_Process.Items.Clear()
            DrugInfo.Spc_Process.Items.Add("Never Print in Blisters")
            DrugInfo.Spc_Process.Items.Add("Always Print alone on a Separate Page")
        Else
            DrugInfo.Spc_Process.Items.Clear()
            DrugInfo.Spc_Process.Items.Add("Standard Processing")
            DrugInfo.Spc_Process.Items.Add("Never Print in Blisters")
            DrugInfo.Spc_Process.Items.Add("Always Print alone on a Separate Page")
            For i As Integer = 1 To 9
                DrugInfo.Spc_Process.Items.Add("Print on a Separate Page in Group " & i.ToString)
            Next
        End If
    End Sub

    Public Sub Apply_Button_Views()
        'Set error message
        If Intake_Error.Trim.Length > 0 Then
            DrugInfo.Error_Info.Text = Intake_Error
        Else
            DrugInfo.Error_Info.Text = Other_Text_Error
        End If

        ' OK is enabled only when no error is shown and something has been changed, so an
        ' unchanged form cannot be confirmed.
        If DrugInfo.Error_Info.Text = "" And Changes_Made Then
            DrugInfo.OK_Button.Enabled = True
        Else
            DrugInfo.OK_Button.Enabled = False
        End If

    End Sub

    Public Sub Set_Text_buttons()
        ' Cleared first, because each failing check below overwrites it; when several checks fail,
        ' the last one's message is the one kept.
        Other_Text_Error = ""
        ' Remove_Handlers detaches its handlers while this method edits controls, and Add_Handlers
        ' re-attaches them at the end.
        Remove_Handlers()
        DrugInfo.GroupBox1.BackColor = ListBox_Color(Cur_Intake_No)
        If DrugInfo.Drug_Name.Text.Length > 0 And DrugInfo.Drug_Name.Enabled Then
            DrugInfo.NAme_Lookup.Enabled = True
        Else
            DrugInfo.NAme_Lookup.Enabled = False
        End If

        ' Cuts the NDC back to Chk_Wed characters. The lookup below is enabled only for lengths
        ' from 9 up to Chk_Wed.
        If DrugInfo.NDC_COde.Text.Length > Chk_Wed Then
            DrugInfo.NDC_COde.Text = DrugInfo.NDC_COde.Text.Substring(0, Chk_Wed)
        End If
        If DrugInfo.NDC_COde.Text.Length >= 9 And DrugInfo.NDC_COde.Text.Length <= Chk_Wed And DrugInfo.NDC_COde.Enabled Then
            DrugInfo.Lookup_NDC.Enabled = True
        Else
            DrugInfo.Lookup_NDC.Enabled = False
        End If

        ' The name and description are required only when ZZT_chk is unchecked. The instructions
        ' check below applies in the opposite case.
        If DrugInfo.Drug_Name.Text.Length = 0 And DrugInfo.ZZT_chk.Checked = False Then
            Other_Text_Error = "Drug Name required"
            DrugInfo.Drug_Name.BackColor = Color.LightCoral
        Else
            DrugInfo.Drug_Name.BackColor = Color.White
        End If

        If DrugInfo.Drug_Desc.Text.Length = 0 And DrugInfo.ZZT_chk.Checked = False Then
            Other_Text_Error = "Drug Description required"
            DrugInfo.Drug_Desc.BackColor = Color.LightCoral
        Else
            DrugInfo.Drug_Desc.BackColor = Color.White
        End If

        ' Resets all three colours first, so that only the branch taken below changes them.
        ' Spc_Process is tinted only for a non-zero intake number.
        DrugInfo.Instructions.BackColor = Color.White
        DrugInfo.FL_Instr.BackColor = Color.White
        DrugInfo.Spc_Process.BackColor = Color.White
        If DrugInfo.Instructions.Text.Length = 0 And DrugInfo.ZZT_chk.Checked Then
            Other_Text_Error = "Instructions required With Treatment"
            DrugInfo.Instructions.BackColor = Color.LightCoral

        ElseIf AM_Intake_List.Count = 1 And DrugInfo.Instructions.Text.Length = 0 Then
            DrugInfo.Instructions.BackColor = Color.LightYellow
        Else
            If Cur_Intake_No = 0 Then
                DrugInfo.Instructions.BackColor = Color.White
                DrugInfo.FL_Instr.BackColor = Color.White         'Should be forced to this coloring
            Else
                DrugInfo.Instructions.BackColor = ListBox_Color(Cur_Intake_No)     'Change back color per intake #
                DrugInfo.FL_Instr.BackColor = ListBox_Color(Cur_Intake_No)
                DrugInfo.Spc_Process.BackColor = ListBox_Color(Cur_Intake_No)
            End If
        End If

        ' Batch and expiry are allowed only when an NDC has been entered. With both filled and no
        ' NDC, the expiry message wins because it is assigned last.
        If DrugInfo.NDC_COde.Text.Length = 0 And DrugInfo.Rx_Batch.Text.Trim.Length > 0 Then
            Other_Text_Error = "Batch can only be used With a valid NDC number"
            DrugInfo.Rx_Batch.BackColor = Color.LightCoral
        Else
            DrugInfo.Rx_Batch.BackColor = Color.White
        End If

        If DrugInfo.NDC_COde.Text.Length = 0 And DrugInfo.Rx_Expiry.Text.Trim.Length > 0 Then
            Other_Text_Error = "Expiry can only be used With a valid NDC number"
            DrugInfo.Rx_Expiry.BackColor = Color.LightCoral
        Else
            DrugInfo.Rx_Expiry.BackColor = Color.White
        End If
        ' Both dates are coloured when they are out of order. The sentinel checks below reset a
        ' colour to white only when the dates are in order, so they keep this marking.
        If DrugInfo.Start_Date.Value > DrugInfo.End_Date.Value Then
            Other_Text_Error = "End Date must be later than Start_Date"
            DrugInfo.End_Date.BackColor = Color.LightCoral
            DrugInfo.Start_Date.BackColor = Color.Coral
        Else
            DrugInfo.End_Date.BackColor = Color.White
            DrugInfo.Start_Date.BackColor = Color.White

        End If

        ' A date equal to 1/1/2100 is treated as not yet provided.
        If DrugInfo.Start_Date.Value = #1/1/2100# Then
            Other_Text_Error = "Please provide a valid Start_Date"
            DrugInfo.Start_Date.BackColor = Color.Coral
        ElseIf Not DrugInfo.Start_Date.Value > DrugInfo.End_Date.Value Then
            DrugInfo.Start_Date.BackColor = Color.White

        End If

        If DrugInfo.End_Date.Value = #1/1/2100# Then
            Other_Text_Error = "Please provide a valid End_Date"
            DrugInfo.End_Date.BackColor = Color.Coral
        ElseIf Not DrugInfo.Start_Date.Value > DrugInfo.End_Date.Value Then
            DrugInfo.End_Date.BackColor = Color.White
        End If

        ' When on-hold is cleared, the hidden date is reset to Now, so no stale hold date remains
        ' from earlier.
        If DrugInfo.On_Hold_CB.Checked = True Then
            DrugInfo.On_Hold_Date.Visible = True
        Else
            DrugInfo.On_Hold_Date.Visible = False
            DrugInfo.On_Hold_Date.Value = Now

        End If
        ' The button shows "Notes*" in red whenever the notes text is not blank.
        If DrugInfo.Notes_Lbl.Text.Trim.Length > 0 Then
            DrugInfo.Note_Btn.Text = "Notes*"
            DrugInfo.Note_Btn.ForeColor = Color.Red

        Else
            DrugInfo.Note_Btn.Text = "Notes"
            DrugInfo.Note_Btn.ForeColor = Color.DarkGray         'Revert
        End If

        Apply_Button_Views()                             'Change color of buttons and error box background color
        Add_Handlers()
    End Sub

    Public Sub Remove_All_DrugInfo_Change_Handlers()
        ' Passes Druginfo_Changed for all five handler arguments. The add counterpart below must
        ' pass the same method for the removal to match it.
        Remove_All_change_Handlers(DrugInfo, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed)
    End Sub

    Public Sub Add_All_DrugInfo_Change_Handlers()
        Set_All_change_Handlers(DrugInfo, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed, AddressOf Druginfo_Changed)
    End Sub

    Public Sub Druginfo_StartForm_Handlers()
        ' Detaches everything first, so calling this more than once does not attach each handler
        ' twice. RemoveHandler on a handler that is not attached does nothing.
        Druginfo_StartForm_Release_Handlers()
        AddHandler DrugInfo.OK_Button.Click, AddressOf OK_Button_Click
        AddHandler DrugInfo.Cancel_Button.Click, AddressOf Cancel_Button_Click
        AddHandler DrugInfo.Lookup_NDC.Click, AddressOf Lookup_NDC_Click
        AddHandler DrugInfo.NAme_Lookup.Click, AddressOf Name_Lookup_Click
        AddHandler DrugInfo.Choose_Button.Click, AddressOf Choose_Button_Click
        AddHandler DrugInfo.PRN_Qty_Icon.Click, AddressOf PRN_Qty_Icon_Click
        AddHandler DrugInfo.DT_Am.CloseUp, AddressOf Recheck_buttons
        AddHandler DrugInfo.DT_Bed.CloseUp, AddressOf Recheck_buttons
        AddHandler DrugInfo.DT_Ev.CloseUp, AddressOf Recheck_buttons
        AddHandler DrugInfo.DT_Noon.CloseUp, AddressOf Recheck_buttons
        AddHandler DrugInfo.New_Time.Click, AddressOf New_Time_Click
        AddHandler DrugInfo.Previous_Time.Click, AddressOf Previous_Click
        AddHandler DrugInfo.Next_Time.Click, AddressOf Next_Click
        AddHandler DrugInfo.Delete_Current.Click, AddressOf Del_Click
        AddHandler DrugInfo.MonthCalendar_PM.DayRender, AddressOf MonthCalendar_DayRender
        AddHandler DrugInfo.MonthCalendar_SP.DayRender, AddressOf MonthCalendar_DayRender
        AddHandler DrugInfo.MonthCalendar_HS.DayRender, AddressOf MonthCalendar_DayRender
        AddHandler DrugInfo.MonthCalendar_AM.DayRender, AddressOf MonthCalendar_DayRender
        AddHandler DrugInfo.MonthCalendar_AM.DayClick, AddressOf MonthCalendar_AM_DayClick
        AddHandler DrugInfo.MonthCalendar_PM.DayClick, AddressOf MonthCalendar_PM_DayClick
        AddHandler DrugInfo.MonthCalendar_SP.DayClick, AddressOf MonthCalendar_SP_DayClick
        AddHandler DrugInfo.MonthCalendar_HS.DayClick, AddressOf MonthCalendar_HS_DayClick
        AddHandler DrugInfo.Drug_Name.Leave, AddressOf Drug_Name_Leave
        AddHandler DrugInfo.Drug_Desc.Leave, AddressOf Drug_Desc_Leave
        AddHandler DrugInfo.FormClosing, AddressOf DrugInfo_FormClosing
        AddHandler DrugInfo.Note_Btn.Click, AddressOf DrugInfo_Note_Click
        AddHandler DrugInfo.Custom_Info.Click, AddressOf DrugInfo_CustomInfo_Click
        AddHandler DrugInfo.QM_Profile.Click, AddressOf QM_Profile_Click
        AddHandler DrugInfo.QM_Man_Inp.Click, AddressOf QM_Man_Inp_Click
        AddHandler DrugInfo.Translate_Btn.Click, AddressOf Translate_Instr
        AddHandler DrugInfo.Yandex_Lbl2.LinkClicked, AddressOf Yandex_Lbl2_LinkClicked
    End Sub

    ''' <summary>
    ''' Mirrors Druginfo_StartForm_Handlers line for line; any handler added there must also be
    ''' removed here.
    ''' </summary>
    Public Sub Druginfo_StartForm_Release_Handlers()

        RemoveHandler DrugInfo.OK_Button.Click, AddressOf OK_Button_Click
        RemoveHandler DrugInfo.Cancel_Button.Click, AddressOf Cancel_Button_Click
        RemoveHandler DrugInfo.Lookup_NDC.Click, AddressOf Lookup_NDC_Click
        RemoveHandler DrugInfo.NAme_Lookup.Click, AddressOf Name_Lookup_Click
        RemoveHandler DrugInfo.Choose_Button.Click, AddressOf Choose_Button_Click
        RemoveHandler DrugInfo.PRN_Qty_Icon.Click, AddressOf PRN_Qty_Icon_Click
        RemoveHandler DrugInfo.DT_Am.CloseUp, AddressOf Recheck_buttons
        RemoveHandler DrugInfo.DT_Bed.CloseUp, AddressOf Recheck_buttons
        RemoveHandler DrugInfo.DT_Ev.CloseUp, AddressOf Recheck_buttons
        RemoveHandler DrugInfo.DT_Noon.CloseUp, AddressOf Recheck_buttons
        RemoveHandler DrugInfo.New_Time.Click, AddressOf New_Time_Click
        RemoveHandler DrugInfo.Previous_Time.Click, AddressOf Previous_Click
        RemoveHandler DrugInfo.Next_Time.Click, AddressOf Next_Click
        RemoveHandler DrugInfo.Delete_Current.Click, AddressOf Del_Click
        RemoveHandler DrugInfo.MonthCalendar_PM.DayRender, AddressOf MonthCalendar_DayRender
        RemoveHandler DrugInfo.MonthCalendar_SP.DayRender, AddressOf MonthCalendar_DayRender
        RemoveHandler DrugInfo.MonthCalendar_HS.DayRender, AddressOf MonthCalendar_DayRender
        RemoveHandler DrugInfo.MonthCalendar_AM.DayRender, AddressOf MonthCalendar_DayRender
        RemoveHandler DrugInfo.MonthCalendar_AM.DayClick, AddressOf MonthCalendar_AM_DayClick
        RemoveHandler DrugInfo.MonthCalendar_PM.DayClick, AddressOf MonthCalendar_PM_DayClick
        RemoveHandler DrugInfo.MonthCalendar_SP.DayClick, AddressOf MonthCalendar_SP_DayClick
        RemoveHandler DrugInfo.MonthCalendar_HS.DayClick, AddressOf MonthCalendar_HS_DayClick
        RemoveHandler DrugInfo.Drug_Name.Leave, AddressOf Drug_Name_Leave
        RemoveHandler DrugInfo.Drug_Desc.Leave, AddressOf Drug_Desc_Leave
        RemoveHandler DrugInfo.FormClosing, AddressOf DrugInfo_FormClosing
        RemoveHandler DrugInfo.Note_Btn.Click, AddressOf DrugInfo_Note_Click
        RemoveHandler DrugInfo.Custom_Info.Click, AddressOf DrugInfo_CustomInfo_Click
        RemoveHandler DrugInfo.QM_Profile.Click, AddressOf QM_Profile_Click
        RemoveHandler DrugInfo.QM_Man_Inp.Click, AddressOf QM_Man_Inp_Click
        RemoveHandler DrugInfo.Translate_Btn.Click, AddressOf Translate_Instr
        RemoveHandler DrugInfo.Yandex_Lbl2.LinkClicked, AddressOf Yandex_Lbl2_LinkClicked

    End Sub


    Public Sub Translate_Instr(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Expects the language box text in the form "code-Full name". For example, "X - Spanish"
        ' splits to " Spanish", which is trimmed and compared with each language's Full name,
        ' ignoring case. With no dash, or with no match, Abbrev keeps whatever value it had
        ' before.
        Dim Tmplt() As String = Split(PatientInfo.Language_Box.Text, "-")
        For i As Integer = 0 To Cmn_NonSQL.Language_List.Count - 1
            If Tmplt.Length > 1 AndAlso Cmn_NonSQL.Language_List(i).Full.ToUpper.Trim = Tmplt(1).Trim.ToUpper Then
                Abbrev = Cmn_NonSQL.Language_List(i).Abbrev
                Exit For
            End If
        Next
        DrugInfo.Translate_Btn.Enabled = False 'It takes time to trasnslate, so show that we accepted the click
        ' The translated text goes into FL_Instr, and Instr_TC then switches to its second tab
        ' (index 1) so the result is visible.
        DrugInfo.FL_Instr.Text = Yan.Translate(Abbrev, DrugInfo.Instructions.Text)
        DrugInfo.Instr_TC.SelectedIndex = 1
        DrugInfo.Translate_Btn.Enabled = True

    End Sub

    Public Sub DrugInfo_Note_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The dialog starts with the current notes, and they are copied back only when the dialog
        ' returns OK. The tooltip is refreshed either way.
        RX_Notes.Note.Text = DrugInfo.Notes_Lbl.Text
        If RX_Notes.ShowDialog = Windows.Forms.DialogResult.OK Then
            DrugInfo.Notes_Lbl.Text = RX_Notes.Note.Text
        End If
        DrugInfo.ToolTip2.RemoveAll()
        DrugInfo.ToolTip2.SetToolTip(DrugInfo.Note_Btn, DrugInfo.Notes_Lbl.Text)
        ' Re-runs the checks so that the Notes button label reflects the new text.
        Set_Text_buttons()
    End Sub

    Public Sub DrugInfo_CustomInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RX_Custom_Fields.ShowDialog()
        ' Can only set Changes_Made, never clear it, so an earlier edit still counts after a
        ' dialog that changed nothing.
        If RX_Custom_Fields.Custom_Changes Then
            Changes_Made = True
        End If
        Apply_Button_Views()
    End Sub

    Public Sub DrugInfo_FormClosing(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Detaches the start-form, change and Remove_Handlers sets, so a reopened form does not
        ' keep handlers from this one.
        Druginfo_StartForm_Release_Handlers()
        Remove_All_DrugInfo_Change_Handlers()
        Remove_Handlers()
    End Sub

    Private Sub NDC_Code_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Set_Text_buttons at the end calls Add_Handlers, which re-attaches the handlers detached
        ' here.
        Remove_Handlers()
        Dim Bad_Chrs As Char() = "ABCDEFGHIJKLMNOPQRSTUVWXYZ!/$%?&()_+-=^‚¸;`<ƒ©.,'.ƒ€°:`>^‚¨_+#|\‚±@‚£‚¢‚¤‚¬‚¦‚²‚³‚¼‚½‚¾‚§‚¶[]~{}‚µ‚¯‚" & ChrW(173) & "‚´‚«‚°`‚» *" & Chr(34)
        Dim I As Integer
        ' Removes the first disallowed character, beeping each time, until none remain. The text
        ' is upper-cased only for the search, so lower-case letters are removed as well.
        Do While DrugInfo.NDC_COde.Text.ToUpper.IndexOfAny(Bad_Chrs) >= 0
            I = DrugInfo.NDC_COde.Text.ToUpper.IndexOfAny(Bad_Chrs)
            DrugInfo.NDC_COde.Text = DrugInfo.NDC_COde.Text.Remove(I, 1)
            Beep()
        Loop
        ' Puts the caret at the end, because rewriting Text would otherwise move it.
        DrugInfo.NDC_COde.Select(DrugInfo.NDC_COde.Text.Length, 0)
        Set_Text_buttons()

    End Sub

    ''' <summary>
    ''' Reads hours from characters 0-1 and minutes from 3-4. For example, "08:30" gives 8*60+30 =
    ''' 510. A string that is too short or not numeric gives 0.
    ''' </summary>
    Public Function Get_HOA_Minutes(ByVal HOA As String) As Integer 'Hours and Minutes (a string) into minutes (Whole number of days are dropped)
        Dim Tmp_Min As Integer
        Dim Tmp_Hr As Integer
        Get_HOA_Minutes = 0
        Try

            Tmp_Hr = CInt(HOA.Substring(0, 2))
            Tmp_Min = CInt(HOA.Substring(3, 2))
            Get_HOA_Minutes = Tmp_Hr * 60 + Tmp_Min

        Catch Ex As Exception

        End Try

    End Function

    Public Sub HideTabPage(ByVal tp As TabPage, ByVal TabCtrl As TabControl)
        ' Removing the page keeps the TabPage object, so it can be shown again later with
        ' ShowTabPage.
        If TabCtrl.TabPages.Contains(tp) Then
            TabCtrl.TabPages.Remove(tp)
        End If
    End Sub

    Public Sub ShowTabPage(ByVal tp As TabPage, ByVal TabCtrl As TabControl)
        ' Uses the current page count as the index, which appends the page at the end.
        ShowTabPage(tp, TabCtrl.TabPages.Count, TabCtrl)
    End Sub

    Public Sub ShowTabPage(ByVal tp As TabPage, ByVal index As Integer, ByVal TabCtrl As TabControl)
        ' Inserts only when the page is absent, so showing a page that is already visible does not
        ' add it twice.
        If Not TabCtrl.TabPages.Contains(tp) Then
            TabCtrl.TabPages.Insert(index, tp)
        End If
    End Sub

End Module
