' Handles the select and deselect menu actions for the printable document columns of the patient
' grid, with one handler per column. Each handler walks the rows flagged True in PatientList and
' writes 1 or 0 into its own column's cell. On deselect, a row is also dropped from PatientList
' once none of its eleven document cells is still 1. PatientList is the shared selection state:
' after the edit pass, every handler copies it back onto the grid's row selection and then calls
' Set_buttons. All handlers except the Label one also set their facility check box, and each shows
' Wait_Dialog around the work when the grid has more than 100 rows.
Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks or clears the label column for every row already flagged in PatientList. It also
    ''' recolours the MDC and MVR cells: white when labels are selected and light yellow when they
    ''' are cleared. Unlike the other handlers, it leaves every facility check box alone.
    ''' </summary>
    Private Sub Check_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        'Action when clicked on Patient Label
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        ' PatientList is indexed in step with the grid rows, so index iii addresses the same
        ' patient in both. Rows whose flag is False are not touched at all.
        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                ' Any Menu_Clicked value other than SELECT is handled as a deselect.
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows(iii).Cells(Label_Loc).Value = 1
                    DataGridView2.Rows(iii).Cells(MDC_Loc).Style.BackColor = Color.White
                    DataGridView2.Rows(iii).Cells(MVR_Loc).Style.BackColor = Color.White
                Else
                    ' Only the label cell is zeroed here, and the MDC and MVR values are left as
                    ' they are. A row whose MDC or MVR is still 1 therefore stays flagged by the
                    ' check below.
                    DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0
                    DataGridView2.Rows(iii).Cells(MDC_Loc).Style.BackColor = Color.LightYellow
                    DataGridView2.Rows(iii).Cells(MVR_Loc).Style.BackColor = Color.LightYellow
                    ' After clearing the label, the row stays flagged if any other document cell
                    ' is still 1. Example: Label goes to 0 but MAR is 1, so the condition fails
                    ' and the row stays selected; with all eleven cells at 0 the flag becomes
                    ' False. And does not short-circuit, so every cell is read.
                    If (DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0) Then
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        ' Pushes the updated flags onto the grid's row selection for every index. Rows dropped
        ' above are deselected on screen and the rest stay highlighted.
        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        ' Runs after both the flags and the grid selection are settled, so it sees the final state
        ' of this pass.
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Runs the same select and deselect pass as the label handler, but on the MAR column and with
    ''' no cell recolouring. On deselect, the eleven-cell check covers every document column except
    ''' MAR, which was just zeroed.
    ''' </summary>
    Private Sub MAR_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 1
                Else
                    DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0
                    If (DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0) Then
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next

        ' The facility MAR box is ticked only when the Select All menu item is checked and at
        ' least one facility is selected in FacilityCListBox. Any other combination unticks it,
        ' whatever the menu action was, so a deselect with Select All on and a facility chosen
        ' still ticks the box.
        If SelectAllToolStripMenuItem.Checked = True Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_MAR.Checked = True
            Else
                Chk_Fac_MAR.Checked = False
            End If
        Else
            Chk_Fac_MAR.Checked = False
        End If
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Applies the same pattern to the POS column. Its facility box follows the same Select All and
    ''' facility-selection rule as MAR.
    ''' </summary>
    Private Sub POS_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows(iii).Cells(POS_Loc).Value = 1
                Else
                    DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0
                    If (DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0) Then
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next

        If SelectAllToolStripMenuItem.Checked = True Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_POS.Checked = True
            Else
                Chk_Fac_POS.Checked = False
            End If
        Else
            Chk_Fac_POS.Checked = False
        End If
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Selecting MDC is conditional: a row gets 1 only when its label cell is already 1. A flagged
    ''' row whose label is 0 falls into the else branch even on SELECT, so its MDC is set to 0 and
    ''' the row can be dropped from the selection.
    ''' </summary>
    Private Sub MDC_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                ' Example: a flagged row with Label 0 and MAR 1 gets SELECT; the test fails, MDC
                ' becomes 0, and MAR keeps the row flagged. With Label 0 and every other cell 0,
                ' the same SELECT clears the row's flag.
                If (Menu_Clicked = "SELECT" And DataGridView2.Rows(iii).Cells(Label_Loc).Value = 1) Then
                    DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 1
                Else
                    DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0
                    If (DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0) Then
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next
        If SelectAllToolStripMenuItem.Checked = True Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_MDC.Checked = True
            Else
                Chk_Fac_MDC.Checked = False
            End If
        Else
            Chk_Fac_MDC.Checked = False
        End If
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Mirrors the MDC handler on the MVR column, including the rule that SELECT sets MVR only on
    ''' rows whose label cell is 1. Its deselect check lists MDC where the MDC handler lists MVR.
    ''' </summary>
    Private Sub MVR_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                ' Example: a flagged row with Label 1 gets SELECT and MVR becomes 1. The same row
                ' with Label 0 has MVR zeroed instead.
                If (Menu_Clicked = "SELECT" And DataGridView2.Rows(iii).Cells(Label_Loc).Value = 1) Then
                    DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 1
                Else
                    DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0
                    If (DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0) Then
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next

        If SelectAllToolStripMenuItem.Checked = True Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_MVR.Checked = True
            Else
                Chk_Fac_MVR.Checked = False
            End If
        Else
            Chk_Fac_MVR.Checked = False
        End If
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Sets or clears the RxList column unconditionally. It then does the usual row-flag,
    ''' grid-selection and facility box updates.
    ''' </summary>
    Private Sub RxList_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 1
                Else
                    DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0
                    If (DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0) Then
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next

        If SelectAllToolStripMenuItem.Checked = True Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_RxList.Checked = True
            Else
                Chk_Fac_RxList.Checked = False
            End If
        Else
            Chk_Fac_RxList.Checked = False
        End If
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Profile column version of the same pass. Only rows already flagged in PatientList are
    ''' edited, so an empty flag list leaves the grid values unchanged. In that case the handler
    ''' only reapplies the row selection, the facility box and Set_buttons.
    ''' </summary>
    Private Sub Profile_Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Menu_Clicked As String)
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For iii = 0 To PatientList.Count - 1
            If PatientList(iii) = True Then
                If Menu_Clicked = "SELECT" Then
                    DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 1
                Else
                    DataGridView2.Rows(iii).Cells(Profile_Loc).Value = 0
                    If (DataGridView2.Rows(iii).Cells(Label_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MAR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MDC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(RxList_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POS_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MFR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(CDR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MOR_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(POC_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(Prn_Sheet_Loc).Value = 0) And _
                        (DataGridView2.Rows(iii).Cells(MVR_Loc).Value = 0) Then
                        ' Profile is left out of this check because it was zeroed just above.
                        ' Every other document column is listed, so one remaining 1 anywhere keeps
                        ' the row flagged.
                        PatientList(iii) = False
                    End If
                End If
            End If
        Next

        For iii = 0 To PatientList.Count - 1
            DataGridView2.Rows(iii).Selected = PatientList.Item(iii)
        Next

        ' As in the other column handlers, the facility box state depends only on the Select All
        ' item and the facility list. It does not depend on which rows were changed.
        If SelectAllToolStripMenuItem.Checked = True Then
            If FacilityCListBox.SelectedItems.Count > 0 Then
                Chk_Fac_Profile.Checked = True
            Else
                Chk_Fac_Profile.Checked = False
            End If
        Else
            Chk_Fac_Profile.Checked = False
        End If
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
        Set_buttons()
    End Sub

End Class
