' Handles the patient grid of the print-all dialog: selecting and clearing rows, toggling per-row
' output cells, and enabling the print buttons. PatientList holds one selection flag per grid row
' position, and the click handler copies it back onto every row's Selected state, so it must be
' rebuilt after any sort. Select All and the cell-click handler both end with Set_buttons, which
' counts ticked output cells across the whole grid; Clear sets the buttons itself. Rows whose
' column-1 cell is Coral are skipped by Select All and ignore clicks. Get_Num_Days_From_IDNOS
' separately maps a set of patient IDs to a default day count taken from the standard
' configurations.
Imports Common
Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form


#Region "Printing Labels"
    ''' <summary>
    ''' Counts the given patients per CONFIG_NAME, folds "-- Standard --" rows into the first
    ''' standard configuration's name, sorts the merged list and returns NbDays_Default of the
    ''' standard configuration matching the last entry. Returns 7 when the connection fails, no rows
    ''' come back or no standard configuration matches.
    ''' </summary>
    Public Function Get_Num_Days_From_IDNOS(ByVal IDNOS() As String) As Integer
        Dim SQL As New SQL_Cls.SQL_Connectors(0)
        ' Builds one named placeholder per ID so the values go in as parameters; for two IDs the
        ' text becomes "(@IDNO0,@IDNO1)" once the trailing comma is trimmed.
        Dim IDNOS_STRING As String = "("
        For i As Integer = 0 To IDNOS.Length - 1
            IDNOS_STRING = IDNOS_STRING & "@IDNO" & i & ","
        Next
        IDNOS_STRING = IDNOS_STRING.TrimEnd(",") & ")"

        Dim List_of_configs As New List(Of Config_List_Struc)

        ' If the connection cannot be opened the list stays empty and the method falls through to
        ' the default of 7.
        If Main_Module.Common.OpenConnection2(SQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT CONFIG_NAME, COUNT(*) FROM PATIENT WHERE IDNO IN " & IDNOS_STRING
            SQL.Cmd.CommandText += " GROUP BY CONFIG_NAME "
            ' Orders by count, descending; the final pick is made after List.Sort below, so this
            ' order only affects the sequence in which entries are merged.
            SQL.Cmd.CommandText += " ORDER BY 2 DESC "
            For i As Integer = 0 To IDNOS.Length - 1
                SQL.Cmd.Parameters.AddWithValue("@IDNO" & i, IDNOS(i))
            Next
            ' The Finally closes the reader and the connection even if the query or a conversion
            ' throws; the exception still reaches the caller.
            Try
            SQL.Rdr = SQL.Cmd.ExecuteReader
            ' Reused for every row; both fields are overwritten on each Read before the value is
            ' stored, so nothing carries over between rows.
            Dim temp_config As Config_List_Struc

            While SQL.Rdr.Read
                temp_config.Config_Name = SQL.Rdr(0)
                ' Rows stored under the literal "-- Standard --" are counted as the first standard
                ' configuration, so they can merge with rows already under that real name.
                If SQL.Rdr(0) = "-- Standard --" Then
                    temp_config.Config_Name = Main_Module.Full_Config.Std(0).Config_Name
                End If
                temp_config.Count = SQL.Rdr(1)

                ' A duplicate name is merged by adding the counts and replacing the entry in
                ' place, keeping its position; e.g. 3 patients under the real name and 2 under "--
                ' Standard --" become one entry with Count 5.
                Dim found As Boolean = False
                For i As Integer = 0 To List_of_configs.Count - 1
                    If List_of_configs(i).Config_Name = temp_config.Config_Name Then
                        temp_config.Count += List_of_configs(i).Count
                        List_of_configs.RemoveAt(i)
                        List_of_configs.Insert(i, temp_config)
                        found = True
                    End If
                Next
                If found = False Then
                    List_of_configs.Add(temp_config)
                End If
            End While
            Finally
                If SQL.Rdr IsNot Nothing Then SQL.Rdr.Close()
                SQL.Conn.Close()
            End Try
        End If

        ' Sorts with Config_List_Struc's own comparison; the last element after sorting is the one
        ' looked up below.
        List_of_configs.Sort()

        For i As Integer = 0 To Main_Module.Full_Config.Std.Count - 1
            ' The Count check keeps an empty list from being indexed at -1.
            If List_of_configs.Count > 0 AndAlso Main_Module.Full_Config.Std(i).Config_Name = List_of_configs(List_of_configs.Count - 1).Config_Name Then
                Return Main_Module.Full_Config.Std(i).NbDays_Default
            End If
        Next

        Return 7

    End Function


    ''' <summary>
    ''' Selects every row not marked Coral in column 1, ticks its Label cell, turns its MDC and MVR
    ''' cells White and sets its PatientList flag, then checks every facility and the facility-level
    ''' Label box.
    ''' </summary>
    Private Sub SelectAll_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAll_Btn.Click
        Dim i As Integer

        ' The wait dialog appears only for 100 rows or more; its visibility then gates the
        ' progress updates and the final Hide.
        If DataGridView2.RowCount >= 100 Then
            Wait_Dialog.Show()
        End If

        For i = 0 To DataGridView2.RowCount - 1
            ' Coral rows are left untouched, so their PatientList flags keep whatever value they
            ' had.
            If DataGridView2.Rows(i).Cells(1).Style.BackColor <> Color.Coral Then
                DataGridView2.Rows(i).Selected = True
                DataGridView2.Rows(i).Cells(Label_Loc).Value = 1
                ' White marks MDC and MVR as available, in line with the click handler's rule that
                ' these can only be ticked while Label is 1; Clear and a Label untick turn them
                ' back to LightYellow.
                DataGridView2.Rows(i).Cells(MDC_Loc).Style.BackColor = Color.White
                DataGridView2.Rows(i).Cells(MVR_Loc).Style.BackColor = Color.White
                PatientList(i) = True
            End If

            If Wait_Dialog.Visible Then
                ' Updates only when progress scaled to 90 passes the bar value by more than 2,
                ' limiting repaints; e.g. with 200 rows at i = 10, 4.5 exceeds 0 + 2, so the bar
                ' is set to 10/200*98 = 4.9, converted to 5.
                If (i / DataGridView2.RowCount) * 90 > Wait_Dialog.ProgressBar1.Value + 2 Then
                    Wait_Dialog.ProgressBar1.Value = ((i / DataGridView2.RowCount) * 98)
                    ' Lets the wait dialog repaint while this loop holds the UI thread.
                    Main_Module.Common.DoEvents()
                End If
            End If
        Next

        For i = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, True)
        Next

        Chk_Fac_Label.Checked = True

        If Wait_Dialog.Visible Then
            Wait_Dialog.Hide()
        End If

        ' Recomputes the button states from the cells as they now stand.
        Set_buttons()

    End Sub
    ''' <summary>
    ''' Resets every row, Coral ones included, to unselected with its ticked output cells set to 0,
    ''' then clears the facility check boxes; the buttons are disabled directly rather than through
    ''' Set_buttons.
    ''' </summary>
    Private Sub Clear_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_Btn.Click
        Dim i As Integer

        ' The threshold here is more than 100 rows, and the same test decides the Hide afterwards.
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If

        For i = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(i).Selected = True Then
                DataGridView2.Rows(i).Selected = False
            End If
            ' Only cells holding 1 are rewritten; a cell holding any other value is left as it is.
            If DataGridView2.Rows(i).Cells(Label_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(Label_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(MAR_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(MAR_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(POS_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(POS_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(Profile_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(Profile_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(RxList_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(RxList_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(MFR_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(MFR_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(MDC_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(MDC_Loc).Value = 0
                ' LightYellow marks MDC and MVR as unavailable again, undoing the White set by
                ' Select All; the colour changes only for cells that were ticked.
                DataGridView2.Rows(i).Cells(MDC_Loc).Style.BackColor = Color.LightYellow
            End If
            If DataGridView2.Rows(i).Cells(MVR_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(MVR_Loc).Value = 0
                DataGridView2.Rows(i).Cells(MVR_Loc).Style.BackColor = Color.LightYellow
            End If
            If DataGridView2.Rows(i).Cells(CDR_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(CDR_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(MOR_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(MOR_Loc).Value = 0
            End If
            If DataGridView2.Rows(i).Cells(POC_Loc).Value = 1 Then
                DataGridView2.Rows(i).Cells(POC_Loc).Value = 0
            End If

            ' PatientList must track row positions, so each flag is cleared together with its row.
            PatientList(i) = False
        Next

        OK_Button.Enabled = False
        Print_SElect_Btn.Enabled = False
        ' Gen_Empty_MAR is unchecked as well as disabled, the same state Set_buttons leaves when
        ' nothing is ticked.
        Gen_Empty_MAR.Checked = False
        Gen_Empty_MAR.Enabled = False

        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If

        Chk_Fac_Label.Checked = False
        Chk_Fac_MAR.Checked = False
        Chk_Fac_POS.Checked = False
        Chk_Fac_MDC.Checked = False
        Chk_Fac_MVR.Checked = False
        Chk_Fac_RxList.Checked = False
        Chk_Fac_Profile.Checked = False
        Chk_Fac_PRN_Sheet.Checked = False
        Chk_Fac_Med_ForeCast.Checked = False
        Chk_Fac_Ctrl_Drug.Checked = False
        Chk_Fac_MOR.Checked = False
        Chk_Fac_POC.Checked = False

        For i = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, False)
        Next

    End Sub
    ''' <summary>
    ''' Bound to both single and double clicks. A header click on columns 0 to 5 sorts by that
    ''' column; a click on a row that is not Coral updates PatientList, reapplies it to every row's
    ''' selection, then toggles the clicked output cell under the Label rules below.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick, DataGridView2.CellDoubleClick
        Dim i As Integer
        ' RowIndex -1 is the column header row; header clicks on columns 6 and up do nothing but
        ' refresh the buttons.
        If e.RowIndex = -1 And e.ColumnIndex > -1 Then
            If e.ColumnIndex < 6 Then
                ' direction only steers the branch at the end: the column already sorted ascending
                ' gets sorted descending, and every other case (another column, a column sorted
                ' descending, or an unsorted grid) gets sorted ascending.
                Dim direction As System.ComponentModel.ListSortDirection
                If DataGridView2.SortOrder <> SortOrder.None Then
                    If DataGridView2.SortedColumn.Index = e.ColumnIndex Then
                        If DataGridView2.SortOrder = SortOrder.Ascending Then
                            direction = SortOrder.Descending
                        Else
                            direction = ComponentModel.ListSortDirection.Descending
                        End If
                    Else
                        direction = ComponentModel.ListSortDirection.Descending
                    End If
                    ' Glyphs are cleared on every column so that only the newly sorted column
                    ' shows an arrow.
                    For i = 0 To DataGridView2.Columns.Count - 1
                        DataGridView2.Columns(i).HeaderCell.SortGlyphDirection = SortOrder.None
                    Next
                Else
                    direction = ComponentModel.ListSortDirection.Descending
                End If
                If direction = ComponentModel.ListSortDirection.Descending Then
                    DataGridView2.Sort(DataGridView2.Columns(e.ColumnIndex), ComponentModel.ListSortDirection.Ascending)
                    DataGridView2.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    DataGridView2.Sort(DataGridView2.Columns(e.ColumnIndex), ComponentModel.ListSortDirection.Descending)
                    DataGridView2.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If

                ' Sorting reorders the rows, so PatientList, indexed by position, is rebuilt from
                ' each row's Selected state to follow the new order.
                For i = 0 To PatientList.Count - 1
                    PatientList(i) = DataGridView2.Rows(i).Selected
                Next
            End If
        Else
            ' Coral rows ignore clicks; a click on the row header (column -1) leaves PatientList
            ' alone but still reapplies it to the rows.
            If e.RowIndex >= 0 AndAlso DataGridView2.Rows(e.RowIndex).Cells(1).Style.BackColor <> Color.Coral Then
                If e.ColumnIndex >= 0 Then
                    ' Columns 0 to 5 toggle the row's selection; higher columns only ever switch
                    ' it on, leaving the output-cell logic below to decide when it turns off.
                    If e.ColumnIndex < 6 Then
                        PatientList(e.RowIndex) = Not PatientList(e.RowIndex)
                    Else
                        If PatientList(e.RowIndex) = False Then
                            PatientList(e.RowIndex) = Not PatientList(e.RowIndex)
                        End If
                    End If
                End If

                ' Rewrites Selected on every row from PatientList, overriding the selection change
                ' the grid made for the click itself, so selections on several rows persist
                ' without Ctrl.
                For i = 0 To PatientList.Count - 1
                    DataGridView2.Rows(i).Selected = PatientList(i)
                Next

                ' Column 0 only changes selection and never touches output cells.
                If (e.ColumnIndex > 0) Then
                    If DataGridView2.Rows(e.RowIndex).Selected Then

                        ' The twelve output columns; a click on any other column of a selected row
                        ' just ticks Label.
                        If (e.ColumnIndex = MAR_Loc) Or _
                            (e.ColumnIndex = Label_Loc) Or _
                            (e.ColumnIndex = POS_Loc) Or _
                            (e.ColumnIndex = MDC_Loc) Or _
                            (e.ColumnIndex = MVR_Loc) Or _
                            (e.ColumnIndex = RxList_Loc) Or _
                            (e.ColumnIndex = Profile_Loc) Or _
                            (e.ColumnIndex = Prn_Sheet_Loc) Or _
                            (e.ColumnIndex = MFR_Loc) Or _
                            (e.ColumnIndex = CDR_Loc) Or _
                            (e.ColumnIndex = MOR_Loc) Or _
                            (e.ColumnIndex = POC_Loc) Then

                            If DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 1 Then
                                DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                                ' Unticking Label also clears the cells that depend on it: MDC and
                                ' MVR (turned LightYellow), RxList, MFR, CDR, MOR and POC; MAR,
                                ' POS, Profile and the PRN sheet keep their values.
                                If e.ColumnIndex = Label_Loc Then
                                    DataGridView2.Rows(e.RowIndex).Cells(MDC_Loc).Value = 0
                                    DataGridView2.Rows(e.RowIndex).Cells(MVR_Loc).Value = 0
                                    DataGridView2.Rows(e.RowIndex).Cells(MDC_Loc).Style.BackColor = Color.LightYellow
                                    DataGridView2.Rows(e.RowIndex).Cells(MVR_Loc).Style.BackColor = Color.LightYellow
                                    DataGridView2.Rows(e.RowIndex).Cells(RxList_Loc).Value = 0
                                    DataGridView2.Rows(e.RowIndex).Cells(MFR_Loc).Value = 0
                                    DataGridView2.Rows(e.RowIndex).Cells(CDR_Loc).Value = 0
                                    DataGridView2.Rows(e.RowIndex).Cells(MOR_Loc).Value = 0
                                    DataGridView2.Rows(e.RowIndex).Cells(POC_Loc).Value = 0
                                End If
                            Else
                                ' MDC and MVR can only be ticked while Label is 1; otherwise the
                                ' click leaves them at 0.
                                If (e.ColumnIndex = MDC_Loc) Or (e.ColumnIndex = MVR_Loc) Then
                                    If DataGridView2.Rows(e.RowIndex).Cells(Label_Loc).Value = 1 Then
                                        DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 1
                                    Else
                                        DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
                                    End If
                                Else
                                    DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 1
                                End If
                            End If

                            ' Once all twelve output cells are 0 the row is deselected; e.g. for
                            ' an output column at index 6 or above, clicking MAR on an unselected
                            ' row selects it and ticks MAR, and clicking MAR again unticks it and
                            ' deselects the row, provided nothing else is ticked.
                            If DataGridView2.Rows(e.RowIndex).Cells(Label_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(MAR_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(MDC_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(MVR_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(POS_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(Profile_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(Prn_Sheet_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(MFR_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(CDR_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(MOR_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(POC_Loc).Value = 0 And _
                               DataGridView2.Rows(e.RowIndex).Cells(RxList_Loc).Value = 0 Then
                                PatientList(e.RowIndex) = False
                                DataGridView2.Rows(e.RowIndex).Selected = PatientList(e.RowIndex)
                            End If
                        Else
                            DataGridView2.Rows(e.RowIndex).Cells(Label_Loc).Value = 1
                        End If
                    Else
                        ' A row that is not selected, e.g. one toggled off by a click in columns 0
                        ' to 5, has all twelve output cells cleared so nothing is counted for it.
                        DataGridView2.Rows(e.RowIndex).Cells(Label_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(MAR_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(POS_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(MDC_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(MVR_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(RxList_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(Profile_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(MFR_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(CDR_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(MOR_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(POC_Loc).Value = 0
                        DataGridView2.Rows(e.RowIndex).Cells(Prn_Sheet_Loc).Value = 0
                    End If
                End If
            End If

        End If

        ' Runs for every click, including header clicks and clicks on Coral rows.
        Set_buttons()

    End Sub
    ''' <summary>
    ''' Sums the twelve output cells over all rows, so each cell must hold a number (0 or 1); a
    ''' positive total enables OK, Print Select and Gen_Empty_MAR, and a zero total disables all
    ''' three and unchecks Gen_Empty_MAR.
    ''' </summary>
    Sub Set_buttons()
        Dim num_checked As Integer = 0
        Dim i As Integer
        For i = 0 To DataGridView2.Rows.Count - 1
            num_checked += DataGridView2.Rows(i).Cells(Label_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(MAR_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(POS_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(MDC_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(MVR_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(RxList_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(Profile_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(MFR_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(CDR_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(MOR_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(POC_Loc).Value
            num_checked += DataGridView2.Rows(i).Cells(Prn_Sheet_Loc).Value
        Next
        If num_checked > 0 Then
            OK_Button.Enabled = True
            Print_SElect_Btn.Enabled = True
            Gen_Empty_MAR.Enabled = True
        Else
            OK_Button.Enabled = False
            Print_SElect_Btn.Enabled = False
            Gen_Empty_MAR.Checked = False
            Gen_Empty_MAR.Enabled = False
        End If
    End Sub
#End Region

#Region "Context Menu"
    ''' <summary>
    ''' Routes the Select All menu entry to the handler for the column named by the menu strip's
    ''' Tag, passing "SELECT"; a Tag outside the twelve listed values does nothing.
    ''' </summary>
    Sub ContextMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        Select Case Label_MenuStrip1.Tag.ToString
            Case "LABEL"
                Check_Label_Click(sender, e, "SELECT")
            Case "MAR"
                MAR_Label_Click(sender, e, "SELECT")
            Case "POS"
                POS_Label_Click(sender, e, "SELECT")
            Case "MDC"
                MDC_Label_Click(sender, e, "SELECT")
            Case "MVR"
                MVR_Label_Click(sender, e, "SELECT")
            Case "PROFILE"
                Profile_Label_Click(sender, e, "SELECT")
            Case "RXLIST"
                RxList_Label_Click(sender, e, "SELECT")
            Case "MFR"
                MFR_Label_Click(sender, e, "SELECT")
            Case "CDR"
                CDR_Label_Click(sender, e, "SELECT")
            Case "MOR"
                MOR_Label_Click(sender, e, "SELECT")
            Case "POC"
                POC_Label_Click(sender, e, "SELECT")
            Case "PRN_SHEET"
                PRN_Sheet_Label_Click(sender, e, "SELECT")
        End Select
    End Sub
#End Region

End Class
