' When the ZZT checkbox is set, the drug-entry form resets every dosing control, intake list, date
' list and process list to a fixed default and hides them. When the checkbox is cleared, those
' controls are shown again, the drug form falls back to the NDC master value or "TAB", and intake
' times are rebuilt. Get_Master_Drug_Form reads the drug form for an NDC from the drug database,
' and the checkbox handler calls it when the form list has no selection. The other handlers trim
' typed text, show help text, map the typed prescriber name to an ID, recompute intake times and
' open the link label's text.
Imports System.Data.SQLite
Imports System.Data.OleDb
Partial Module DrugInfo_Module

    Public Sub ZZT_chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Remove_Handlers()

        If DrugInfo.ZZT_chk.Checked Then ' Set up dosage listboxes
            DrugInfo.AM_Qty.Value = 0 ' set all qtys to minimum 0 to avoid error when nulling quantities
            DrugInfo.Noon_Qty.Value = 0
            DrugInfo.Ev_Qty.Value = 0
            DrugInfo.Bed_Qty.Value = 0
            ' This loop assumes each of the four list boxes holds at least 15 items, because
            ' SetItemChecked throws ArgumentOutOfRangeException for an index past the end.
            For indx = 0 To 14
                DrugInfo.AM_ListBox.SetItemChecked(indx, False) 'unselect all checkmarks
                DrugInfo.Noon_ListBox.SetItemChecked(indx, False)
                DrugInfo.Ev_ListBox.SetItemChecked(indx, False)
                DrugInfo.Bed_ListBox.SetItemChecked(indx, False)
            Next
            ' Each intake list is left with exactly one "XXXX" entry. The restore branch below
            ' looks for a single entry other than "XXXX" before it unchecks Special_Instr_Check.
            AM_Intake_List.Clear()
            AM_Intake_List.Add("XXXX")
            PM_Intake_List.Clear()
            PM_Intake_List.Add("XXXX")
            SP_Intake_List.Clear()
            SP_Intake_List.Add("XXXX")
            HS_Intake_List.Clear()
            HS_Intake_List.Add("XXXX")
            Cur_Intake_No = 0
            ' Drop item(s) not needed
            For indx = Instruction_List.Count - 1 To 1 Step -1
                ' Removing from the end keeps the lower indexes valid. The loop stops at 1, so
                ' index 0 survives: a list of 4 instructions ends with only its first, and an
                ' empty list stays empty.
                Instruction_List.RemoveAt(indx)
            Next
            For indx = Lng_Instruction_List.Count - 1 To 1 Step -1
                Lng_Instruction_List.RemoveAt(indx)
            Next
            ' The process list is reset to a single "STD" entry rather than emptied.
            SPC_Process_List.Clear()
            SPC_Process_List.Add("STD")

            Selected_Dates_SP.Clear()
            Selected_Dates_AM.Clear()
            Selected_Dates_HS.Clear()
            Selected_Dates_PM.Clear()

            ' Special instructions are forced on and locked while ZZT is set. The restore branch
            ' re-enables the box but unchecks it only under the intake-list condition.
            DrugInfo.Special_Instr_Check.Checked = True
            DrugInfo.Special_Instr_Check.Enabled = False

            ' Blank out fields
            DrugInfo.Drug_Form_List.Visible = False
            DrugInfo.Morning_Txt.Visible = False
            DrugInfo.Noon_Txt.Visible = False
            DrugInfo.BedTime_Txt.Visible = False
            DrugInfo.Evening_Txt.Visible = False
            DrugInfo.Label13.Visible = False
            DrugInfo.AM_ListBox.Visible = False
            DrugInfo.AM_Qty.Visible = False
            DrugInfo.AM_xxdays.Visible = False
            DrugInfo.Noon_ListBox.Visible = False
            DrugInfo.Noon_Qty.Visible = False
            DrugInfo.PM_xxdays.Visible = False
            DrugInfo.Ev_ListBox.Visible = False
            DrugInfo.Ev_Qty.Visible = False
            DrugInfo.SP_xxdays.Visible = False
            DrugInfo.Bed_ListBox.Visible = False
            DrugInfo.Bed_Qty.Visible = False
            DrugInfo.HS_xxdays.Visible = False

            CType(DrugInfo.MonthCalendar_AM, Control).Visible = False
            CType(DrugInfo.MonthCalendar_PM, Control).Visible = False
            CType(DrugInfo.MonthCalendar_SP, Control).Visible = False
            CType(DrugInfo.MonthCalendar_HS, Control).Visible = False
            DrugInfo.Spc_Process.Visible = False
            CType(DrugInfo.Morning_Time, Control).Visible = False
            DrugInfo.Morning_Time_Lbl.Visible = False
            CType(DrugInfo.Noon_Time, Control).Visible = False
            DrugInfo.Noon_Time_Lbl.Visible = False
            CType(DrugInfo.Evening_Time, Control).Visible = False
            DrugInfo.Evening_Time_Lbl.Visible = False
            CType(DrugInfo.Bed_Time, Control).Visible = False
            DrugInfo.Bed_Time_Lbl.Visible = False
            ' PRN is unchecked before it is hidden. When ZZT is cleared, the PRN quantity and day
            ' controls are therefore shown again only if PRN is checked afresh.
            DrugInfo.PRN_Check.Checked = False
            DrugInfo.PRN_Check.Visible = False
            DrugInfo.PRN_Qty.Visible = False
            DrugInfo.PRN_Qty_Icon.Visible = False
            DrugInfo.PRN_Qty_Lbl.Visible = False
            DrugInfo.PRN_Days.Visible = False
            DrugInfo.Label17.Visible = False
        Else ' Checkbox was cleared - make all fields visible again
            ' The master lookup runs only when no drug form is selected, so a form chosen earlier
            ' is kept.
            If DrugInfo.Drug_Form_List.SelectedIndex < 0 Then
                ' Try and Set to Master Drug                
                Try
                    ' Any failure of the lookup is swallowed here. If the returned text matches no
                    ' list item, SelectedIndex stays below 0 and the check below falls back to
                    ' "TAB".
                    DrugInfo.Drug_Form_List.Text = Get_Master_Drug_Form(DrugInfo.NDC_COde.Text)
                Catch ex As Exception
                End Try
                If DrugInfo.Drug_Form_List.SelectedIndex < 0 Then
                    DrugInfo.Drug_Form_List.Text = "TAB"
                End If
            End If
            DrugInfo.Special_Instr_Check.Enabled = True
            ' After a ZZT reset the AM list still holds only "XXXX", so the box stays checked. A
            ' single real entry such as "0800" unchecks it, and a list of two or more entries
            ' leaves the box as it is.
            If AM_Intake_List.Count = 1 Then
                If AM_Intake_List(0) <> "XXXX" Then DrugInfo.Special_Instr_Check.Checked = False
            End If
            ' Restore fields hidden if ZZT drug
            DrugInfo.Drug_Form_List.Visible = True
            DrugInfo.Morning_Txt.Visible = True
            DrugInfo.Noon_Txt.Visible = True
            DrugInfo.Evening_Txt.Visible = True
            DrugInfo.BedTime_Txt.Visible = True
            DrugInfo.Label13.Visible = True
            DrugInfo.AM_ListBox.Visible = True
            DrugInfo.AM_Qty.Visible = True
            DrugInfo.AM_xxdays.Visible = True
            DrugInfo.Noon_ListBox.Visible = True
            DrugInfo.Noon_Qty.Visible = True
            DrugInfo.PM_xxdays.Visible = True
            DrugInfo.Ev_ListBox.Visible = True
            DrugInfo.Ev_Qty.Visible = True
            DrugInfo.SP_xxdays.Visible = True
            DrugInfo.Bed_ListBox.Visible = True
            DrugInfo.Bed_Qty.Visible = True
            DrugInfo.HS_xxdays.Visible = True
            DrugInfo.PRN_Check.Visible = True
            DrugInfo.Spc_Process.Visible = True
            CType(DrugInfo.Morning_Time, Control).Visible = True
            DrugInfo.Morning_Time_Lbl.Visible = True
            CType(DrugInfo.Noon_Time, Control).Visible = True
            DrugInfo.Noon_Time_Lbl.Visible = True
            CType(DrugInfo.Evening_Time, Control).Visible = True
            DrugInfo.Evening_Time_Lbl.Visible = True
            CType(DrugInfo.Bed_Time, Control).Visible = True
            DrugInfo.Bed_Time_Lbl.Visible = True
            DrugInfo.PRN_Check.Visible = True
            If DrugInfo.PRN_Check.Checked Then
                DrugInfo.PRN_Qty.Visible = True
                DrugInfo.PRN_Qty_Icon.Visible = True
                DrugInfo.PRN_Qty_Lbl.Visible = True
                DrugInfo.PRN_Days.Visible = True
                DrugInfo.Label17.Visible = True
            End If
            ' Intake times are rebuilt only when leaving ZZT mode. Both branches then refresh the
            ' time and text buttons below.
            Establish_Intake_Times()
        End If
        Set_Intake_Times_buttons()
        Set_Text_buttons()
    End Sub

    Public Function Get_Master_Drug_Form(ByVal NDC As String) As String
        Dim Conns As New Common.SQL_Cls.SQL_Connectors(1)
        Dim FNDC As String = ""
        Try
            ' If the connection does not open, the function returns the empty string set above.
            If Common.OpenConnection2(Conns.Conn, Common.Drug_DataBase, True, False) = True Then
                Conns.Cmd = Conns.Conn.CreateCommand
                'Run Query
                Conns.Cmd.CommandText = "SELECT DRUG_FORM FROM NDC " & _
                        "WHERE NDC_NO = @NDC"
                Dim NDC_Param = Conns.Cmd.CreateParameter()
                NDC_Param.ParameterName = "@NDC"
                ' A Nothing NDC is sent as an empty string, so the query still runs and simply
                ' matches no row with that value.
                NDC_Param.Value = If(NDC, "")
                Conns.Cmd.Parameters.Add(NDC_Param)
                ' When no row matches, ExecuteScalar returns Nothing and the function returns
                ' Nothing. A DBNull drug form cannot convert to String and throws, and the
                ' caller's Try absorbs that.
                FNDC = Conns.Cmd.ExecuteScalar
                Conns.Conn.Close()
            End If
        Finally
            ' The connectors are disposed on every path, including when the query throws and Close
            ' is skipped. The exception still reaches the caller.
            Conns.Dispose()
        End Try
        Return FNDC
    End Function
    Private Sub Drug_Name_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DrugInfo.Drug_Name.Text = DrugInfo.Drug_Name.Text.Trim ' strip any accidentally typed lead or trailing spaces
    End Sub

    Private Sub Drug_Desc_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DrugInfo.Drug_Desc.Text = DrugInfo.Drug_Desc.Text.Trim ' strip any accidentally typed lead or trailing spaces
    End Sub

    Private Sub QM_Profile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("This prescription is NOT PROCESSED/DISPENSED by the pharmacy. The prescriptions are dispensed by other agency viz. HOSPICE/ VETERAN'S AFFAIR (VA)" & vbCrLf & "This Med will print on MAR (PROFILE ONLY) and other reports asking for 'ALL MEDS' in the configuration." & vbCrLf & "This way the facility also knows the prescriptions are either their stock bottle (or) supplied by another agency (not this pharmacy)." & vbCrLf & "Thus, the pharmacy knows NOT TO PACKAGE PROFILE ONLY prescriptions")
    End Sub

    Private Sub QM_Man_Inp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("The Meds marked as Manual Input will never be deleted during Imports, irregardless of which Import Option is chosen")
    End Sub

    Private Sub Prescriber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The text must equal "LastName, FirstName" exactly, with comma and space, e.g. "Smith,
        ' John". The loop does not stop at a match, so with duplicate names the last matching
        ' prescriber's ID wins.
        DrugInfo.Presc_ID.Text = "-1" ' assume not found
        For indx = 0 To Config.Common.Prescribers.Count - 1
            If DrugInfo.Prescriber.Text = Config.Common.Prescribers(indx).Prescriber_LastName & ", " & Config.Common.Prescribers(indx).Prescriber_FirstName Then
                DrugInfo.Presc_ID.Text = Config.Common.Prescribers(indx).Presc_ID.ToString
            End If
        Next
    End Sub
    Private Sub SPC_PRocess_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Changing the special process recomputes the intake times from the current selections.
        Establish_Intake_Times()
    End Sub


    Private Sub Yandex_Lbl2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' The label's text is passed straight to Process.Start, and any failure to open it is
            ' ignored without a message.
            Process.Start(DrugInfo.Yandex_Lbl2.Text)
        Catch ex As Exception

        End Try
    End Sub

End Module
