' Handles the select and clear actions for five report columns of the patient grid (Prn_Sheet,
' MFR, CDR, MOR and POC), and each method follows the same steps. For every patient flagged True
' in PatientList, a method sets that column's cell to 1 or 0, depending on whether Menu_Clicked is
' "SELECT". When clearing, a patient whose eleven report cells are all 0 is dropped from
' PatientList. The grid's row selection is then copied from PatientList, and a matching facility
' checkbox is set from the select-all menu item and the facility list. Set_buttons runs last, and
' PatientList entry i must describe grid row i.
Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sender and e are not read; Menu_Clicked alone decides whether the Prn_Sheet column is set or
    ''' cleared.
    ''' </summary>
    Private Sub PRN_Sheet_Label_Click(sender As Object, e As System.EventArgs, Menu_Clicked As String)

        ' The wait dialog appears only for grids over 100 rows. The same test at the end hides it,
        ' and nothing here adds or removes rows, so the two tests agree.
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For i As Integer = 0 To PatientList.Count - 1
            ' Only patients already flagged in PatientList are touched; unflagged rows keep their
            ' cell values.
            If PatientList(i) Then
                ' Any value other than "SELECT" takes the clearing branch.
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 1
                Else
                    DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 0
                    ' With And rather than AndAlso, all eleven cells are read, including the one
                    ' just set to 0. For example, a row whose only 1 was in this column becomes
                    ' all zero, so the patient is unflagged. A row that also has MAR at 1 stays
                    ' flagged. Selecting never re-flags a patient.
                    If DataGridView2.Rows.Item(i).Cells(Label_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MAR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MDC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(RxList_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Profile_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MVR_Loc).Value = 0 Then PatientList(i) = False
                End If
            End If
        Next

        ' Grid selection is rebuilt from PatientList so that rows unflagged above are deselected.
        ' Rows are reached by the same index, so PatientList must not be longer than the grid.
        For i As Integer = 0 To PatientList.Count - 1
            DataGridView2.Rows.Item(i).Selected = PatientList(i)
        Next

        ' The facility checkbox is ticked only when the select-all menu item is checked and at
        ' least one facility is selected. Every other case clears it, for both select and clear
        ' actions.
        If SelectAllToolStripMenuItem.Checked Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_PRN_Sheet.Checked = True
            Else
                Chk_Fac_PRN_Sheet.Checked = False
            End If
        Else
            Chk_Fac_PRN_Sheet.Checked = False
        End If

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If

        ' Runs after every cell and selection change so the button states see the final values.
        Set_buttons()

    End Sub

    ''' <summary>
    ''' Same steps as the Prn_Sheet method, applied to the MFR column and the Chk_Fac_Med_ForeCast
    ''' checkbox.
    ''' </summary>
    Private Sub MFR_Label_Click(sender As Object, e As System.EventArgs, Menu_Clicked As String)

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For i As Integer = 0 To PatientList.Count - 1
            If PatientList(i) Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 1
                Else
                    DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 0
                    ' The patient is unflagged only if every report column, MFR included, is now
                    ' 0.
                    If DataGridView2.Rows.Item(i).Cells(Label_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MAR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MDC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(RxList_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Profile_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MVR_Loc).Value = 0 Then PatientList(i) = False
                End If
            End If
        Next

        For i As Integer = 0 To PatientList.Count - 1
            DataGridView2.Rows.Item(i).Selected = PatientList(i)
        Next

        ' Chk_Fac_Med_ForeCast follows the same select-all and facility rule as the other
        ' checkboxes.
        If SelectAllToolStripMenuItem.Checked Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_Med_ForeCast.Checked = True
            Else
                Chk_Fac_Med_ForeCast.Checked = False
            End If
        Else
            Chk_Fac_Med_ForeCast.Checked = False
        End If

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Same steps again, for the CDR column and Chk_Fac_Ctrl_Drug.
    ''' </summary>
    Private Sub CDR_Label_Click(sender As Object, e As System.EventArgs, Menu_Clicked As String)

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For i As Integer = 0 To PatientList.Count - 1
            If PatientList(i) Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 1
                Else
                    DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 0
                    ' A patient with any other report still at 1 stays flagged and stays selected
                    ' in the grid.
                    If DataGridView2.Rows.Item(i).Cells(Label_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MAR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MDC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(RxList_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Profile_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MVR_Loc).Value = 0 Then PatientList(i) = False
                End If
            End If
        Next

        For i As Integer = 0 To PatientList.Count - 1
            DataGridView2.Rows.Item(i).Selected = PatientList(i)
        Next

        ' Chk_Fac_Ctrl_Drug is ticked only with select-all checked and a facility chosen.
        If SelectAllToolStripMenuItem.Checked Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_Ctrl_Drug.Checked = True
            Else
                Chk_Fac_Ctrl_Drug.Checked = False
            End If
        Else
            Chk_Fac_Ctrl_Drug.Checked = False
        End If

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Same steps, for the MOR column and Chk_Fac_MOR.
    ''' </summary>
    Private Sub MOR_Label_Click(sender As Object, e As System.EventArgs, Menu_Clicked As String)

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For i As Integer = 0 To PatientList.Count - 1
            If PatientList(i) Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 1
                Else
                    DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 0
                    ' Clearing MOR unflags the patient only if the other ten columns are already
                    ' 0.
                    If DataGridView2.Rows.Item(i).Cells(Label_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MAR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MDC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(RxList_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Profile_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MVR_Loc).Value = 0 Then PatientList(i) = False
                End If
            End If
        Next

        For i As Integer = 0 To PatientList.Count - 1
            DataGridView2.Rows.Item(i).Selected = PatientList(i)
        Next

        If SelectAllToolStripMenuItem.Checked Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_MOR.Checked = True
            Else
                Chk_Fac_MOR.Checked = False
            End If
        Else
            Chk_Fac_MOR.Checked = False
        End If

        ' Hidden under the same row-count test that showed it.
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Same steps, for the POC column and Chk_Fac_POC.
    ''' </summary>
    Private Sub POC_Label_Click(sender As Object, e As System.EventArgs, Menu_Clicked As String)

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For i As Integer = 0 To PatientList.Count - 1
            If PatientList(i) Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 1
                Else
                    DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 0
                    ' The same eleven-column all-zero test decides whether the patient leaves
                    ' PatientList.
                    If DataGridView2.Rows.Item(i).Cells(Label_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MAR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MDC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(RxList_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Profile_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(Prn_Sheet_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MFR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(CDR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MOR_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(POC_Loc).Value = 0 And DataGridView2.Rows.Item(i).Cells(MVR_Loc).Value = 0 Then PatientList(i) = False
                End If
            End If
        Next

        ' Copies the possibly reduced PatientList onto the grid rows.
        For i As Integer = 0 To PatientList.Count - 1
            DataGridView2.Rows.Item(i).Selected = PatientList(i)
        Next

        If SelectAllToolStripMenuItem.Checked Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_POC.Checked = True
            Else
                Chk_Fac_POC.Checked = False
            End If
        Else
            Chk_Fac_POC.Checked = False
        End If

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If

        ' Refreshes the buttons once the POC changes are complete.
        Set_buttons()

    End Sub

End Class
