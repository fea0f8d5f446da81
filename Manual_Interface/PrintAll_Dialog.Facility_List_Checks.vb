' Keeps the print dialog's per-row report columns in DataGridView2 in step with the facility
' checklist and the twelve facility-level report checkboxes. Clicking a facility sets or clears,
' on each matching row, every report column whose checkbox is ticked. Clicking a report checkbox
' writes that one column across the rows of every checked facility. After each write, the row's
' PatientList entry is recomputed as whether any report column holds a nonzero value, and rows
' whose column 1 is painted Coral are never touched. Every handler ends with Set_buttons, so that
' call sees the finished grid and checkbox state.
Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the clicked facility through SelectedIndex, so a click that leaves no selection
    ''' (index -1) changes no rows and only reaches Set_buttons.
    ''' </summary>
    Private Sub FacilityCListBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacilityCListBox.Click
        Dim Check_Flag As Boolean
        Dim i As Integer = FacilityCListBox.SelectedIndex
        If i >= 0 Then
            ' Check_Flag is the inverse of the item's checked state as read during the click, so
            ' the handler treats the click as turning the facility on when it reads unchecked and
            ' off when it reads checked.
            Check_Flag = Not FacilityCListBox.GetItemChecked(i)
            ' When a facility is turned on outside LTC mode and the label box is unticked, the
            ' label box is ticked first, so the label column is among those set to 1 below.
            If Check_Flag And Chk_Fac_Label.Checked = False And Main_Module.Common.Run_In_LTC_Mode = False Then Chk_Fac_Label.Checked = True
            For X = 0 To DataGridView2.RowCount - 1
                ' Matches rows by facility name, trimmed and upper-cased on both sides, so " north
                ' " and "NORTH" count as the same facility.
                If DataGridView2.Rows(X).Cells(Loc_Facility).Value.ToString.ToUpper().Trim = FacilityCListBox.SelectedItem.ToString.ToUpper().Trim And (DataGridView2.Rows(X).Cells(1).Style.BackColor <> Color.Coral) Then
                    ' This selection is provisional and is overwritten from PatientList once the
                    ' row's columns have been rewritten.
                    DataGridView2.Rows(X).Selected = Check_Flag
                    ' Only columns whose checkbox is ticked are written, so a column set earlier
                    ' while its box was ticked keeps its value after the box is cleared.
                    If Check_Flag Then
                        If Chk_Fac_Label.Checked Then DataGridView2.Rows(X).Cells(Label_Loc).Value = 1
                        If Chk_Fac_MAR.Checked Then DataGridView2.Rows(X).Cells(MAR_Loc).Value = 1
                        If Chk_Fac_POS.Checked Then DataGridView2.Rows(X).Cells(POS_Loc).Value = 1
                        If Chk_Fac_MDC.Checked Then DataGridView2.Rows(X).Cells(MDC_Loc).Value = 1
                        If Chk_Fac_MVR.Checked Then DataGridView2.Rows(X).Cells(MVR_Loc).Value = 1
                        If Chk_Fac_RxList.Checked Then DataGridView2.Rows(X).Cells(RxList_Loc).Value = 1
                        If Chk_Fac_Profile.Checked Then DataGridView2.Rows(X).Cells(Profile_Loc).Value = 1
                        If Chk_Fac_PRN_Sheet.Checked Then DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 1
                        If Chk_Fac_Med_ForeCast.Checked Then DataGridView2.Rows(X).Cells(MFR_Loc).Value = 1
                        If Chk_Fac_Ctrl_Drug.Checked Then DataGridView2.Rows(X).Cells(CDR_Loc).Value = 1
                        If Chk_Fac_MOR.Checked Then DataGridView2.Rows(X).Cells(MOR_Loc).Value = 1
                        If Chk_Fac_POC.Checked Then DataGridView2.Rows(X).Cells(POC_Loc).Value = 1
                    Else
                        If Chk_Fac_Label.Checked Then DataGridView2.Rows(X).Cells(Label_Loc).Value = 0
                        If Chk_Fac_MAR.Checked Then DataGridView2.Rows(X).Cells(MAR_Loc).Value = 0
                        If Chk_Fac_POS.Checked Then DataGridView2.Rows(X).Cells(POS_Loc).Value = 0
                        If Chk_Fac_MDC.Checked Then DataGridView2.Rows(X).Cells(MDC_Loc).Value = 0
                        If Chk_Fac_MVR.Checked Then DataGridView2.Rows(X).Cells(MVR_Loc).Value = 0
                        If Chk_Fac_RxList.Checked Then DataGridView2.Rows(X).Cells(RxList_Loc).Value = 0
                        If Chk_Fac_Profile.Checked Then DataGridView2.Rows(X).Cells(Profile_Loc).Value = 0
                        If Chk_Fac_PRN_Sheet.Checked Then DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 0
                        If Chk_Fac_Med_ForeCast.Checked Then DataGridView2.Rows(X).Cells(MFR_Loc).Value = 0
                        If Chk_Fac_Ctrl_Drug.Checked Then DataGridView2.Rows(X).Cells(CDR_Loc).Value = 0
                        If Chk_Fac_MOR.Checked Then DataGridView2.Rows(X).Cells(MOR_Loc).Value = 0
                        If Chk_Fac_POC.Checked Then DataGridView2.Rows(X).Cells(POC_Loc).Value = 0
                    End If
                    ' The row counts as chosen when any of the twelve report columns is nonzero.
                    ' For example, unticking a facility while only the Label and MAR boxes are
                    ' ticked sets those two columns to 0; if no other column held 1,
                    ' PatientList(X) becomes False.
                    If (DataGridView2.Rows(X).Cells(Label_Loc).Value = 0 And DataGridView2.Rows(X).Cells(MAR_Loc).Value = 0 And DataGridView2.Rows(X).Cells(POS_Loc).Value = 0 And DataGridView2.Rows(X).Cells(MDC_Loc).Value = 0 And DataGridView2.Rows(X).Cells(RxList_Loc).Value = 0 And DataGridView2.Rows(X).Cells(Profile_Loc).Value = 0 And DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 0 And _
                                            DataGridView2.Rows(X).Cells(MFR_Loc).Value = 0 And DataGridView2.Rows(X).Cells(CDR_Loc).Value = 0 And DataGridView2.Rows(X).Cells(MOR_Loc).Value = 0 And DataGridView2.Rows(X).Cells(POC_Loc).Value = 0 And DataGridView2.Rows(X).Cells(MVR_Loc).Value = 0) Then
                        PatientList(X) = False
                    Else
                        PatientList(X) = True
                    End If
                    ' Selection always ends up equal to PatientList for each row this handler
                    ' touched, whichever way the facility was toggled.
                    DataGridView2.Rows(X).Selected = PatientList(X)
                End If
            Next
        End If

        ' Runs even when no item was selected, so Set_buttons sees the state after every click.
        Set_buttons()
    End Sub

    Private Sub FacilityCListBox_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacilityCListBox.SelectedValueChanged
        ' When no facility remains checked, all twelve report checkboxes are cleared. Setting
        ' Checked in code does not raise their Click handlers, so the grid columns are left as
        ' they are.
        If FacilityCListBox.CheckedItems.Count = 0 Then
            Chk_Fac_Label.Checked = False
            Chk_Fac_MAR.Checked = False
            Chk_Fac_POS.Checked = False
            Chk_Fac_MDC.Checked = False
            Chk_Fac_MVR.Checked = False
            Chk_Fac_RxList.Checked = False
            Chk_Fac_Profile.Checked = False
            Chk_Fac_PRN_Sheet.Checked = False
            Chk_Fac_MOR.Checked = False
            Chk_Fac_POC.Checked = False
            Chk_Fac_Med_ForeCast.Checked = False
            Chk_Fac_Ctrl_Drug.Checked = False
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Writes the label checkbox state into the label column of every row belonging to a checked
    ''' facility. When no facility is checked, the outer loop runs zero times and only the checkbox
    ''' cleanup and Set_buttons take effect.
    ''' </summary>
    Private Sub Chk_Fac_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_Label.Click
        Dim Y As Integer

        If Chk_Fac_Label.Checked Then
            Y = 1
        Else
            ' Unticking labels also unticks MDC and MVR, because their handlers only act on rows
            ' whose label column is 1.
            Y = 0
            Chk_Fac_MDC.Checked = False
            Chk_Fac_MVR.Checked = False
        End If

        For i = 0 To (FacilityCListBox.CheckedItems.Count - 1)
            For X = 0 To DataGridView2.RowCount - 1
                ' Facility match here is case-insensitive but not trimmed, unlike the facility
                ' click handler.
                If (DataGridView2.Rows(X).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(i).ToString.ToUpper And (DataGridView2.Rows(X).Cells(1).Style.BackColor <> Color.Coral)) Then
                    DataGridView2.Rows(X).Cells(Label_Loc).Value = Y
                    ' Clearing labels also zeroes the row's MDC and MVR columns, so those two
                    ' columns stay 0 on any row whose label column is 0.
                    If Y = 0 Then
                        DataGridView2.Rows(X).Cells(MDC_Loc).Value = 0
                        DataGridView2.Rows(X).Cells(MVR_Loc).Value = 0
                    End If

                    ' PatientList(X) is True when any report column is 1. For example, with label
                    ' turned off and MAR still 1, the row stays chosen.
                    If DataGridView2.Rows(X).Cells(Label_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MAR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(POS_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MDC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MVR_Loc).Value = 1 Or _
                                    DataGridView2.Rows(X).Cells(Profile_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MFR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(CDR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MOR_Loc).Value = 1 Or _
                                    DataGridView2.Rows(X).Cells(POC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(RxList_Loc).Value = 1 Then
                        PatientList(X) = True
                    Else
                        ' Reached only when every column is now 0. That cannot follow writing Y =
                        ' 1 into the label column, so the Integer-to-Boolean conversion yields
                        ' False and the row is deselected.
                        DataGridView2.Rows(X).Selected = Y
                        PatientList(X) = False
                    End If
                End If
            Next
        Next

        ' Once every report checkbox is unticked, all facilities are unchecked too. This mirrors
        ' the rule in the selected-value handler, which clears the checkboxes when no facility is
        ' checked.
        If Chk_Fac_Label.Checked = False And Chk_Fac_MAR.Checked = False And Chk_Fac_POS.Checked = False And Chk_Fac_MDC.Checked = False And Chk_Fac_MVR.Checked = False And Chk_Fac_RxList.Checked = False And Chk_Fac_Profile.Checked = False And Chk_Fac_PRN_Sheet.Checked = False And Chk_Fac_Med_ForeCast.Checked = False And Chk_Fac_Ctrl_Drug.Checked = False And Chk_Fac_MOR.Checked = False And Chk_Fac_POC.Checked = False Then
            For i = 0 To FacilityCListBox.Items.Count - 1 : FacilityCListBox.SetItemChecked(i, False) : Next
        End If
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Same pattern as the label handler, applied to the MAR column only; unticking MAR clears no
    ''' other column.
    ''' </summary>
    Private Sub Chk_Fac_mar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_MAR.Click
        Dim Y As Integer
        If Chk_Fac_MAR.Checked Then Y = 1 Else Y = 0
        For i = 0 To (FacilityCListBox.CheckedItems.Count - 1)
            For X = 0 To DataGridView2.RowCount - 1
                If (DataGridView2.Rows(X).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(i).ToString.ToUpper And (DataGridView2.Rows(X).Cells(1).Style.BackColor <> Color.Coral)) Then
                    DataGridView2.Rows(X).Cells(MAR_Loc).Value = Y
                    If DataGridView2.Rows(X).Cells(Label_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MAR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(POS_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MDC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(RxList_Loc).Value = 1 _
                          Or DataGridView2.Rows(X).Cells(Profile_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MFR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(CDR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MOR_Loc).Value = 1 Or _
                          DataGridView2.Rows(X).Cells(POC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MVR_Loc).Value = 1 Then
                        PatientList(X) = True
                    Else
                        ' As in the label handler, the row is deselected only when all twelve
                        ' columns are 0, which requires Y to be 0 here.
                        DataGridView2.Rows(X).Selected = Y
                        PatientList(X) = False
                    End If
                End If
            Next
        Next

        ' Any handler that leaves every report box unticked also unchecks all facilities,
        ' whichever box was clicked last.
        If Chk_Fac_Label.Checked = False And Chk_Fac_MAR.Checked = False And Chk_Fac_POS.Checked = False And Chk_Fac_MDC.Checked = False And Chk_Fac_MVR.Checked = False And Chk_Fac_RxList.Checked = False And Chk_Fac_Profile.Checked = False And Chk_Fac_PRN_Sheet.Checked = False And Chk_Fac_Med_ForeCast.Checked = False And Chk_Fac_Ctrl_Drug.Checked = False And Chk_Fac_MOR.Checked = False And Chk_Fac_POC.Checked = False Then
            For i = 0 To FacilityCListBox.Items.Count - 1 : FacilityCListBox.SetItemChecked(i, False) : Next
        End If
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Writes the MDC column only on rows whose label column is already 1, so rows without labels
    ''' keep MDC unchanged.
    ''' </summary>
    Private Sub Chk_Fac_MDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_MDC.Click
        Dim Y As Integer
        If Chk_Fac_MDC.Checked Then Y = 1 Else Y = 0
        For i = 0 To (FacilityCListBox.CheckedItems.Count - 1)
            For X = 0 To DataGridView2.RowCount - 1
                ' The label condition joins the facility and Coral filters, so checking MDC before
                ' labels changes no row.
                If (DataGridView2.Rows(X).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(i).ToString.ToUpper And (DataGridView2.Rows(X).Cells(Label_Loc).Value = 1) And (DataGridView2.Rows(X).Cells(1).Style.BackColor <> Color.Coral)) Then
                    DataGridView2.Rows(X).Cells(MDC_Loc).Value = Y
                    If DataGridView2.Rows(X).Cells(Label_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MAR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(POS_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(RxList_Loc).Value = 1 _
                        Or DataGridView2.Rows(X).Cells(Profile_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MFR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(CDR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MOR_Loc).Value = 1 _
                        Or DataGridView2.Rows(X).Cells(POC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MDC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MVR_Loc).Value = 1 Then
                        PatientList(X) = True
                    Else
                        DataGridView2.Rows(X).Selected = Y
                        PatientList(X) = False
                    End If
                End If
            Next
        Next

        ' Same all-unticked cleanup as the other report handlers, followed by Set_buttons.
        If Chk_Fac_Label.Checked = False And Chk_Fac_MAR.Checked = False And Chk_Fac_POS.Checked = False And Chk_Fac_MDC.Checked = False And Chk_Fac_MVR.Checked = False And Chk_Fac_RxList.Checked = False And Chk_Fac_Profile.Checked = False And Chk_Fac_PRN_Sheet.Checked = False And Chk_Fac_Med_ForeCast.Checked = False And Chk_Fac_Ctrl_Drug.Checked = False And Chk_Fac_MOR.Checked = False And Chk_Fac_POC.Checked = False Then
            For i = 0 To FacilityCListBox.Items.Count - 1 : FacilityCListBox.SetItemChecked(i, False) : Next
        End If
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Writes the MVR column under the same label-column requirement as MDC, keeping both columns
    ''' tied to rows that print labels.
    ''' </summary>
    Private Sub Chk_Fac_MVR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_MVR.Click
        Dim Y As Integer
        If Chk_Fac_MVR.Checked Then Y = 1 Else Y = 0
        For i = 0 To (FacilityCListBox.CheckedItems.Count - 1)
            For X = 0 To DataGridView2.RowCount - 1
                ' Rows are filtered by facility, by the Coral marker on column 1, and by a label
                ' column of 1, all evaluated together.
                If (DataGridView2.Rows(X).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(i).ToString.ToUpper And (DataGridView2.Rows(X).Cells(1).Style.BackColor <> Color.Coral) And DataGridView2.Rows(X).Cells(Label_Loc).Value = 1) Then
                    DataGridView2.Rows(X).Cells(MVR_Loc).Value = Y
                    If DataGridView2.Rows(X).Cells(Label_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MAR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(POS_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(RxList_Loc).Value = 1 Or _
                         DataGridView2.Rows(X).Cells(Profile_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(Prn_Sheet_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MFR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(CDR_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MOR_Loc).Value = 1 Or _
                         DataGridView2.Rows(X).Cells(POC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MDC_Loc).Value = 1 Or DataGridView2.Rows(X).Cells(MVR_Loc).Value = 1 Then
                        PatientList(X) = True
                    Else
                        DataGridView2.Rows(X).Selected = Y
                        PatientList(X) = False
                    End If
                End If
            Next
        Next

        ' Same all-unticked cleanup, so unticking MVR last, with every other box already clear,
        ' unchecks every facility.
        If Chk_Fac_Label.Checked = False And Chk_Fac_MAR.Checked = False And Chk_Fac_POS.Checked = False And Chk_Fac_MDC.Checked = False And Chk_Fac_MVR.Checked = False And Chk_Fac_RxList.Checked = False And Chk_Fac_Profile.Checked = False And Chk_Fac_PRN_Sheet.Checked = False And Chk_Fac_Med_ForeCast.Checked = False And Chk_Fac_Ctrl_Drug.Checked = False And Chk_Fac_MOR.Checked = False And Chk_Fac_POC.Checked = False Then
            For i = 0 To FacilityCListBox.Items.Count - 1 : FacilityCListBox.SetItemChecked(i, False) : Next
        End If
        Set_buttons()
    End Sub

End Class
