' Event handlers for a print-selection dialog whose grid DataGridView2 has one row per patient and
' one 0/1 column per report type, each column found through a *_Loc index. The facility checkbox
' clicks set a report column for every row of each checked facility, keep PatientList (indexed by
' grid row) in step, and call Set_buttons. Menu-item handlers zero a report column and call
' Set_CheckBox_Loc. A right-click stores the clicked column's key in Label_MenuStrip1.Tag, which
' ClearAll reads later, so MouseUp must run before that menu is used. Sorting is text-based with a
' last-name tie-break, and closing saves the selection config and column widths.
Imports MySql.Data.MySqlClient

Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ordering record for configurations; only Count decides the order, so Config_Name plays no
    ''' part and equal counts compare as 0.
    ''' </summary>
    Public Structure Config_List_Struc
        Implements IComparable

        Public Config_Name As String
        Public Count As Integer

        ''' <summary>
        ''' obj is read through late binding, so it must expose a Count member; the Integer
        ''' comparison gives negative, zero or positive in the usual IComparable way.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return Count.CompareTo(obj.count)
        End Function
    End Structure

    ''' <summary>
    ''' Applies the MOR facility checkbox to every grid row belonging to any facility checked in
    ''' FacilityCListBox, then recomputes whether each touched row still has any report chosen.
    ''' </summary>
    Private Sub Chk_Fac_MOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_MOR.Click
        Dim Val As Integer
        Dim f As Integer
        Dim g As Integer

        ' Val is 1 when the box is now checked and 0 when cleared; it is written straight into the
        ' report cell.
        If Chk_Fac_MOR.Checked = True Then
            Val = 1
        Else
            Val = 0
        End If
        For f = 0 To FacilityCListBox.CheckedItems.Count - 1
            For g = 0 To DataGridView2.RowCount - 1
                ' Facility names match case-insensitively, e.g. a row facility "Oak" matches
                ' checked item "OAK"; rows whose cell 1 is painted Coral are left untouched.
                If DataGridView2.Rows(g).Cells(Loc_Facility).Value.ToString.ToUpper = _
                   FacilityCListBox.CheckedItems.Item(f).ToString.ToUpper And _
                   DataGridView2.Rows(g).Cells(1).Style.BackColor <> Color.Coral Then
                    DataGridView2.Rows(g).Cells(MOR_Loc).Value = Val
                    ' A row stays in PatientList if any of the twelve report cells equals 1.
                    ' Because the MOR cell was just set to Val, this branch is always taken when
                    ' Val is 1.
                    If DataGridView2.Rows(g).Cells(Label_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MAR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(POS_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(RxList_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(Profile_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(Prn_Sheet_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MFR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(CDR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MOR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(POC_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MDC_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MVR_Loc).Value = 1 Then
                        PatientList(g) = True
                    Else
                        ' Reached only when Val is 0, so this always deselects the row.
                        DataGridView2.Rows(g).Selected = Val
                        PatientList(g) = False
                    End If
                End If

            Next
        Next
        ' When all twelve facility checkboxes are clear, every facility in the list is unchecked
        ' as well, so the facility list never stays checked with no report picked.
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
            For f = 0 To FacilityCListBox.Items.Count - 1
                FacilityCListBox.SetItemChecked(f, False)
            Next
        End If
        ' Set_buttons runs after both the grid and the facility list are updated.
        Set_buttons()

    End Sub

    ''' <summary>
    ''' Same steps as the MOR click, but for the POC column; see that handler for the matching and
    ''' PatientList rules.
    ''' </summary>
    Private Sub Chk_Fac_POC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Fac_POC.Click
        Dim Val As Integer
        Dim f As Integer
        Dim g As Integer

        If Chk_Fac_POC.Checked = True Then
            Val = 1
        Else
            Val = 0
        End If
        For f = 0 To FacilityCListBox.CheckedItems.Count - 1
            For g = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(g).Cells(Loc_Facility).Value.ToString.ToUpper = _
                   FacilityCListBox.CheckedItems.Item(f).ToString.ToUpper And _
                   DataGridView2.Rows(g).Cells(1).Style.BackColor <> Color.Coral Then
                    ' The write happens before the any-report check, so a 1 here always keeps the
                    ' row in PatientList.
                    DataGridView2.Rows(g).Cells(POC_Loc).Value = Val
                    If DataGridView2.Rows(g).Cells(Label_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MAR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(POS_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(RxList_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(Profile_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(Prn_Sheet_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MFR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(CDR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MOR_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(POC_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MDC_Loc).Value = 1 Or _
                        DataGridView2.Rows(g).Cells(MVR_Loc).Value = 1 Then
                        PatientList(g) = True
                    Else
                        DataGridView2.Rows(g).Selected = Val
                        PatientList(g) = False
                    End If
                End If

            Next
        Next
        ' Clears every facility check once no facility report checkbox remains checked.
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
            For f = 0 To FacilityCListBox.Items.Count - 1
                FacilityCListBox.SetItemChecked(f, False)
            Next
        End If
        Set_buttons()
    End Sub

    ''' <summary>
    ''' When the MAR menu item is unchecked, the MAR cell is zeroed in every row; checking it leaves
    ''' existing values alone. Set_CheckBox_Loc runs in both cases.
    ''' </summary>
    Private Sub MAR_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MedAdminReportMARToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(MAR_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()

    End Sub

    ''' <summary>
    ''' Same pattern for MDC: clear the column in all rows only on uncheck.
    ''' </summary>
    Private Sub MDC_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MedDeliveryChecklistMDCToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(MDC_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()

    End Sub

    ''' <summary>
    ''' Same pattern for MVR.
    ''' </summary>
    Private Sub MVR_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MedVerifReportMVRToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(MVR_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()

    End Sub

    ''' <summary>
    ''' Same pattern for POS.
    ''' </summary>
    Private Sub POS_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If PhysORderSheetPOSToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(POS_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for RxList.
    ''' </summary>
    Private Sub RxList_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If RxListRxLstToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(RxList_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for the profile column.
    ''' </summary>
    Private Sub Profile_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ProfileReportToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(Profile_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for the PRN sheet column.
    ''' </summary>
    Private Sub Prn_Sheet_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If PRNSheetToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(Prn_Sheet_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for the forecast (MFR) column.
    ''' </summary>
    Private Sub MFR_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MedicationForecastToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(MFR_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for the controlled drug (CDR) column.
    ''' </summary>
    Private Sub CDR_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ControlledDrugReportCDRToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(CDR_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for MOR.
    ''' </summary>
    Private Sub MOR_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MOR_ToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(MOR_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    ''' <summary>
    ''' Same pattern for POC.
    ''' </summary>
    Private Sub POC_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If POC_ToolStripMenuItem.Checked = False Then
            For h = 0 To DataGridView2.Rows.Count - 1
                DataGridView2.Rows(h).Cells(POC_Loc).Value = 0
            Next
        End If

        Set_CheckBox_Loc()
    End Sub

    Private Sub PrintAll_Dialog_FormClosing(ByVal sender As System.Object, _
                                            ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The print selection is saved before the column widths, on every close of the form.
        Save_PRTSEL_Config()
        Save_Column_Width()

    End Sub

    Private Sub DataGridView2_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.Sorted

        Print_Sort_Col = DataGridView2.SortedColumn.Index
        Print_Sort_Name = DataGridView2.SortedColumn.HeaderText
        ' Keeps only the first letter of the enum name: Ascending gives "A", Descending "D", None
        ' "N".
        Print_Sort_Order = DataGridView2.SortOrder.ToString.Substring(0, 1)

    End Sub

    Private Sub DataGridView2_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)

        ' Recomputes the checkbox positions after a column is resized, and counts as user activity
        ' for the auto-logoff timer.
        Set_CheckBox_Loc()
        Reset_Auto_Logoff_Timer()

    End Sub

    Private Sub dgv1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseUp

        Dim hti As DataGridView.HitTestInfo

        Reset_Auto_Logoff_Timer()

        If e.Button = MouseButtons.Right Then
            ' sender is late-bound; the hit test maps the mouse point to the row and column under
            ' it.
            hti = sender.HitTest(e.X, e.Y)
            ' Tag is reset first, so a right-click on a non-report column leaves it empty and the
            ' menu stays hidden.
            Label_MenuStrip1.Tag = ""
            If hti.ColumnIndex = Label_Loc Then
                Label_MenuStrip1.Tag = "LABEL"
            ElseIf hti.ColumnIndex = MAR_Loc Then
                Label_MenuStrip1.Tag = "MAR"
            ElseIf hti.ColumnIndex = POS_Loc Then
                Label_MenuStrip1.Tag = "POS"
            ElseIf hti.ColumnIndex = MDC_Loc Then
                Label_MenuStrip1.Tag = "MDC"
            ElseIf hti.ColumnIndex = MVR_Loc Then
                Label_MenuStrip1.Tag = "MVR"
            ElseIf hti.ColumnIndex = Profile_Loc Then
                Label_MenuStrip1.Tag = "PROFILE"
            ElseIf hti.ColumnIndex = RxList_Loc Then
                Label_MenuStrip1.Tag = "RXLIST"
            ElseIf hti.ColumnIndex = Prn_Sheet_Loc Then
                Label_MenuStrip1.Tag = "PRN_SHEET"
            ElseIf hti.ColumnIndex = MFR_Loc Then
                Label_MenuStrip1.Tag = "MFR"
            ElseIf hti.ColumnIndex = CDR_Loc Then
                Label_MenuStrip1.Tag = "CDR"
            ElseIf hti.ColumnIndex = MOR_Loc Then
                Label_MenuStrip1.Tag = "MOR"
            ElseIf hti.ColumnIndex = POC_Loc Then
                Label_MenuStrip1.Tag = "POC"
            End If

            ' The menu opens only over a data cell (not a header) of a report column; the point is
            ' converted from grid coordinates to screen coordinates.
            If hti.Type = DataGridViewHitTestType.Cell And _
               Label_MenuStrip1.Tag.ToString.Trim.Length > 0 Then
                Label_MenuStrip1.Location = DataGridView2.PointToScreen(e.Location)
                Label_MenuStrip1.Show()
            End If
        End If

    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click

        ' Dispatches on the column key stored by the last right-click. An empty Tag matches no
        ' case and does nothing. Each target receives "CLEAR" as its mode.
        Select Case Label_MenuStrip1.Tag.ToString
            Case "LABEL"
                Check_Label_Click(sender, e, "CLEAR")
            Case "MAR"
                MAR_Label_Click(sender, e, "CLEAR")
            Case "POS"
                POS_Label_Click(sender, e, "CLEAR")
            Case "MDC"
                MDC_Label_Click(sender, e, "CLEAR")
            Case "MVR"
                MVR_Label_Click(sender, e, "CLEAR")
            Case "PROFILE"
                Profile_Label_Click(sender, e, "CLEAR")
            Case "RXLIST"
                RxList_Label_Click(sender, e, "CLEAR")
            Case "PRN_SHEET"
                PRN_Sheet_Label_Click(sender, e, "CLEAR")
            Case "MFR"
                MFR_Label_Click(sender, e, "CLEAR")
            Case "CDR"
                CDR_Label_Click(sender, e, "CLEAR")
            Case "MOR"
                MOR_Label_Click(sender, e, "CLEAR")
            Case "POC"
                POC_Label_Click(sender, e, "CLEAR")
        End Select
    End Sub

    Private Sub DataGrid_SortCompare(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DataGridView2.SortCompare


        ' Cells compare as strings, culture-aware and case-sensitive, so numbers sort as text:
        ' "10" comes before "9" because '1' is less than '9'.
        e.SortResult = System.String.Compare(e.CellValue1.ToString(), _
                                            e.CellValue2.ToString())

        ' Equal values are broken by last name, unless the sorted column is itself "LAST NAME" or
        ' Loc_LastName is negative (no last-name column).
        If e.SortResult = 0 AndAlso _
            e.Column.Name.ToUpper <> "LAST NAME" And _
            Loc_LastName >= 0 Then
            e.SortResult = System.String.Compare(DataGridView2.Rows(e.RowIndex1).Cells(Loc_LastName).Value.ToString(), _
                                                DataGridView2.Rows(e.RowIndex2).Cells(Loc_LastName).Value.ToString())
        End If

        ' Marks the comparison as done so the grid uses SortResult instead of its default
        ' comparison.
        e.Handled = True

    End Sub


End Class
