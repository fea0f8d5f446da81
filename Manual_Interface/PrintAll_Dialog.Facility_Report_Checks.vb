' Keeps the facility-level report checkboxes of the print-all dialog in step with the per-patient
' grid DataGridView2. Each click handler turns its checkbox state into 1 or 0 and writes that
' value into one report column for every grid row whose facility is checked in FacilityCListBox,
' skipping rows whose second cell is coloured Coral. After each write, the row's twelve report
' columns are tested to set that row's flag in the shared PatientList array, whose positions line
' up with grid row indexes. When all twelve facility checkboxes end up clear, every facility in
' the list is unchecked, and each handler calls Set_buttons last.
Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the Rx list checkbox. The other handlers in this class differ only in which checkbox
    ''' they read and which column they write. The loops run only over checked facilities, so
    ''' clicking with no facility checked changes no grid row, but the clear-all step below still
    ''' runs.
    ''' </summary>
    Private Sub Chk_Fac_RxList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_RxList.Click
        Dim Checked As Int32
        ' Kept as an Int32 so the same value goes straight into the grid cell, where the
        ' twelve-way test below compares it against 1.
        If Chk_Fac_RxList.Checked = True Then Checked = 1 Else Checked = 0

        ' The outer loop covers checked facility names and the inner loop covers every grid row,
        ' so the work is facilities times rows. A row is visited once for each checked entry whose
        ' text equals its facility.
        For j As Int32 = 0 To FacilityCListBox.CheckedItems.Count - 1
            For i As Int32 = 0 To DataGridView2.RowCount - 1

                ' Both sides are upper-cased, so a row reading "north" matches a list entry
                ' "North". Rows whose cell 1 is Coral are skipped and keep whatever report values
                ' they had. VB's And evaluates both operands, so the colour is read even when the
                ' facility does not match.
                If DataGridView2.Rows(i).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(j).ToString.ToUpper And Not (DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.Coral) Then
                    ' Only this handler's report column is written. The row's other eleven report
                    ' columns keep their values.
                    DataGridView2.Rows(i).Cells(RxList_Loc).Value = Checked
                    ' The row stays chosen while any of the twelve report columns holds 1. For
                    ' example, unchecking Rx list sets this column to 0, but if the row's MAR
                    ' column is still 1 the test passes and PatientList(i) stays True.
                    If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 _
       Or DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 _
              Or DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                        ' PatientList is indexed by grid row position, so it needs at least
                        ' RowCount entries and stays meaningful only while the grid row order is
                        ' unchanged.
                        PatientList(i) = True
                    Else
                        ' This branch is reached only when Checked is 0, because a 1 just written
                        ' to this handler's column would have satisfied the test above. The Int32
                        ' converts to False, so the row is deselected.
                        DataGridView2.Rows(i).Selected = Checked
                        PatientList(i) = False
                    End If
                End If
            Next

        Next

        'If nothing is checked
        If Chk_Fac_Label.Checked = False And _
            Chk_Fac_MAR.Checked = False And _
            Chk_Fac_POS.Checked = False And _
            Chk_Fac_MDC.Checked = False And _
             Chk_Fac_MVR.Checked = False And _
            Chk_Fac_RxList.Checked = False And _
            Chk_Fac_Profile.Checked = False And _
            Chk_Fac_PRN_Sheet.Checked = False And _
            Chk_Fac_Med_ForeCast.Checked = False And _
            Chk_Fac_Ctrl_Drug.Checked = False And _
            Chk_Fac_MOR.Checked = False And _
            Chk_Fac_POC.Checked = False Then

            'Clear all code check code
            For i As Int32 = 0 To FacilityCListBox.Items.Count - 1
                ' Reached only when all twelve facility report checkboxes are clear, so afterwards
                ' no facility stays checked. Grid cells and PatientList are not reset by this
                ' step.
                FacilityCListBox.SetItemChecked(i, False)
            Next
        End If

        ' Called after the grid, PatientList and the facility list have all been updated, so it
        ' works from the final state of this click.
        Set_buttons()

    End Sub

    ''' <summary>
    ''' Runs the same steps as the Rx list handler, reading the POS checkbox and writing the POS_Loc
    ''' column.
    ''' </summary>
    Private Sub Chk_Fac_pos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_POS.Click
        Dim Checked As Int32

        If Chk_Fac_POS.Checked = True Then Checked = 1 Else Checked = 0

        For j As Int32 = 0 To FacilityCListBox.CheckedItems.Count - 1
            For i As Int32 = 0 To DataGridView2.RowCount - 1

                If DataGridView2.Rows(i).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(j).ToString.ToUpper And Not (DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.Coral) Then
                    ' Only the POS column of a matching, non-Coral row changes here.
                    DataGridView2.Rows(i).Cells(POS_Loc).Value = Checked
                    If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                        PatientList(i) = True
                    Else
                        ' As in the other handlers, Checked is 0 whenever this line runs, so the
                        ' row ends up deselected.
                        DataGridView2.Rows(i).Selected = Checked
                        PatientList(i) = False
                    End If
                End If
            Next

        Next

        'If nothing is checked
        If Chk_Fac_Label.Checked = False And _
            Chk_Fac_MAR.Checked = False And _
            Chk_Fac_POS.Checked = False And _
            Chk_Fac_MDC.Checked = False And _
             Chk_Fac_MVR.Checked = False And _
            Chk_Fac_RxList.Checked = False And _
            Chk_Fac_Profile.Checked = False And _
            Chk_Fac_PRN_Sheet.Checked = False And _
            Chk_Fac_Med_ForeCast.Checked = False And _
            Chk_Fac_Ctrl_Drug.Checked = False And _
            Chk_Fac_MOR.Checked = False And _
            Chk_Fac_POC.Checked = False Then

            'Clear all code check code
            For i As Int32 = 0 To FacilityCListBox.Items.Count - 1
                ' Unchecks every facility once all twelve report checkboxes are clear, including
                ' POS after this click.
                FacilityCListBox.SetItemChecked(i, False)
            Next
        End If


        ' Runs after all updates, so it sees the state left by this click.
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Runs the same steps for the Profile checkbox and the Profile_Loc column.
    ''' </summary>
    Private Sub Chk_Fac_Profile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_Profile.Click
        Dim Checked As Int32
        If Chk_Fac_Profile.Checked = True Then Checked = 1 Else Checked = 0

        For j As Int32 = 0 To FacilityCListBox.CheckedItems.Count - 1
            For i As Int32 = 0 To DataGridView2.RowCount - 1

                If DataGridView2.Rows(i).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(j).ToString.ToUpper And Not (DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.Coral) Then
                    ' Writes only Profile_Loc. A row with any other report column still at 1 keeps
                    ' PatientList(i) True below.
                    DataGridView2.Rows(i).Cells(Profile_Loc).Value = Checked
                    If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                        PatientList(i) = True
                    Else
                        ' Checked must be 0 here, since a 1 in Profile_Loc would have passed the
                        ' test, so the row is deselected.
                        DataGridView2.Rows(i).Selected = Checked
                        PatientList(i) = False
                    End If
                End If
            Next

        Next

        'If nothing is checked
        If Chk_Fac_Label.Checked = False And _
            Chk_Fac_MAR.Checked = False And _
            Chk_Fac_POS.Checked = False And _
            Chk_Fac_MDC.Checked = False And _
             Chk_Fac_MVR.Checked = False And _
            Chk_Fac_RxList.Checked = False And _
            Chk_Fac_Profile.Checked = False And _
            Chk_Fac_PRN_Sheet.Checked = False And _
            Chk_Fac_Med_ForeCast.Checked = False And _
            Chk_Fac_Ctrl_Drug.Checked = False And _
            Chk_Fac_MOR.Checked = False And _
            Chk_Fac_POC.Checked = False Then

            'Clear all code check code
            For i As Int32 = 0 To FacilityCListBox.Items.Count - 1
                ' Clears the facility checks only when the twelve report checkboxes are all off.
                FacilityCListBox.SetItemChecked(i, False)
            Next
        End If

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Runs the same steps for the PRN sheet checkbox and the Prn_Sheet_Loc column.
    ''' </summary>
    Private Sub Chk_Fac_Prn_Sheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_PRN_Sheet.Click
        Dim Checked As Int32
        If Chk_Fac_PRN_Sheet.Checked = True Then Checked = 1 Else Checked = 0

        For j As Int32 = 0 To FacilityCListBox.CheckedItems.Count - 1
            For i As Int32 = 0 To DataGridView2.RowCount - 1

                If DataGridView2.Rows(i).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(j).ToString.ToUpper And Not (DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.Coral) Then
                    ' Only Prn_Sheet_Loc changes for rows of checked facilities that are not
                    ' Coral.
                    DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = Checked
                    If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                        PatientList(i) = True
                    Else
                        ' Reached only when every report column, including the Prn_Sheet_Loc value
                        ' just written, is not 1, so Checked is 0 and the row is deselected.
                        DataGridView2.Rows(i).Selected = Checked

                        PatientList(i) = False
                    End If
                End If
            Next

        Next
        'If nothing is checked
        If Chk_Fac_Label.Checked = False And _
            Chk_Fac_MAR.Checked = False And _
            Chk_Fac_POS.Checked = False And _
            Chk_Fac_MDC.Checked = False And _
             Chk_Fac_MVR.Checked = False And _
            Chk_Fac_RxList.Checked = False And _
            Chk_Fac_Profile.Checked = False And _
            Chk_Fac_PRN_Sheet.Checked = False And _
            Chk_Fac_Med_ForeCast.Checked = False And _
            Chk_Fac_Ctrl_Drug.Checked = False And _
            Chk_Fac_MOR.Checked = False And _
            Chk_Fac_POC.Checked = False Then

            'Clear all code check code
            For i As Int32 = 0 To FacilityCListBox.Items.Count - 1
                ' Unchecks each facility when no facility report checkbox remains checked.
                FacilityCListBox.SetItemChecked(i, False)
            Next
        End If

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Runs the same steps for the Med_ForeCast checkbox, writing the MFR_Loc column.
    ''' </summary>
    Private Sub Chk_Fac_MFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_Med_ForeCast.Click
        Dim Checked As Int32
        If Chk_Fac_Med_ForeCast.Checked = True Then Checked = 1 Else Checked = 0

        For j As Int32 = 0 To FacilityCListBox.CheckedItems.Count - 1

            For i As Int32 = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(i).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(j).ToString.ToUpper And Not (DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.Coral) Then
                    ' Writes only MFR_Loc. The twelve-way test then decides the row's PatientList
                    ' flag.
                    DataGridView2.Rows(i).Cells(MFR_Loc).Value = Checked
                    If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 _
   Or DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                        PatientList(i) = True
                    Else
                        ' Checked is 0 on this path, because MFR_Loc set to 1 would have passed
                        ' the test, so the row is deselected.
                        DataGridView2.Rows(i).Selected = Checked
                        PatientList(i) = False
                    End If
                End If
            Next

        Next
        'If nothing is checked
        If Chk_Fac_Label.Checked = False And _
            Chk_Fac_MAR.Checked = False And _
            Chk_Fac_POS.Checked = False And _
            Chk_Fac_MDC.Checked = False And _
             Chk_Fac_MVR.Checked = False And _
            Chk_Fac_RxList.Checked = False And _
            Chk_Fac_Profile.Checked = False And _
            Chk_Fac_PRN_Sheet.Checked = False And _
            Chk_Fac_Med_ForeCast.Checked = False And _
            Chk_Fac_Ctrl_Drug.Checked = False And _
            Chk_Fac_MOR.Checked = False And _
            Chk_Fac_POC.Checked = False Then

            'Clear all code check code
            For i As Int32 = 0 To FacilityCListBox.Items.Count - 1
                ' Runs only when all twelve facility report checkboxes are clear.
                FacilityCListBox.SetItemChecked(i, False)
            Next
        End If

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Runs the same steps for the Ctrl_Drug checkbox, writing the CDR_Loc column.
    ''' </summary>
    Private Sub Chk_Fac_CDR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_Ctrl_Drug.Click
        Dim Checked As Int32
        If Chk_Fac_Ctrl_Drug.Checked = True Then Checked = 1 Else Checked = 0

        For j As Int32 = 0 To FacilityCListBox.CheckedItems.Count - 1

            For i As Int32 = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(i).Cells(Loc_Facility).Value.ToString.ToUpper = FacilityCListBox.CheckedItems(j).ToString.ToUpper And Not (DataGridView2.Rows(i).Cells(1).Style.BackColor = Color.Coral) Then
                    ' Only CDR_Loc changes. The other report columns decide whether the row stays
                    ' chosen when this value is 0.
                    DataGridView2.Rows(i).Cells(CDR_Loc).Value = Checked
                    If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 _
  Or DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 _
   Or DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 _
   Or DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                        PatientList(i) = True
                    Else
                        ' Checked is 0 here, so the row is deselected and its PatientList flag
                        ' cleared.
                        DataGridView2.Rows(i).Selected = Checked
                        PatientList(i) = False
                    End If
                End If
            Next

        Next

        'If nothing is checked
        If Chk_Fac_Label.Checked = False And _
            Chk_Fac_MAR.Checked = False And _
            Chk_Fac_POS.Checked = False And _
            Chk_Fac_MDC.Checked = False And _
             Chk_Fac_MVR.Checked = False And _
            Chk_Fac_RxList.Checked = False And _
            Chk_Fac_Profile.Checked = False And _
            Chk_Fac_PRN_Sheet.Checked = False And _
            Chk_Fac_Med_ForeCast.Checked = False And _
            Chk_Fac_Ctrl_Drug.Checked = False And _
            Chk_Fac_MOR.Checked = False And _
            Chk_Fac_POC.Checked = False Then

            'Clear all code check code
            For i As Int32 = 0 To FacilityCListBox.Items.Count - 1
                ' Unchecks every facility entry once none of the twelve report checkboxes is
                ' checked.
                FacilityCListBox.SetItemChecked(i, False)
            Next
        End If

        ' Runs last, after the grid, PatientList and facility list reflect this click.
        Set_buttons()

    End Sub


End Class
