' Manages the two header grids: row order follows the LocXColumn value, those positions are
' rebuilt from each row's MaxWidth, and edits to MaxWidth are checked before they are stored. The
' left and right buttons act on the grid shown by the selected tab. They rewrite LocXColumn values
' so that an ascending sort moves the selected row, or a four-row block led by an RXAM row, one
' place. They then sort and rebuild the positions. A width edit is validated first: it is clamped,
' and the row total is checked against 820, which either fits the other widths or sets
' In_edit_Mode. The HeaderGrid1 value-changed handler reads that flag, copies the width to the RX
' rows, repositions the rows and clears the flag.
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Reposition Within Grid"
    ''' <summary>
    ''' Acts only when validation has set In_edit_Mode, so value changes made by other code, such as
    ''' the copies below, do not trigger a reposition; the flag is cleared at the end so the next
    ''' change must pass validation again.
    ''' </summary>
    Private Sub dgvHDR1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles HeaderGrid1.CellValueChanged
        'need to know which field is changed, if sort order - need to reposition rxfill etc
        ' if maxwdith - need to reposition around
        If e.ColumnIndex = C_MaxWidth And In_edit_Mode Then
            ' RXAM, RXPM, RXSP and RXHS rows share one width, so editing any of them copies the
            ' new width to every row carrying one of those four codes.
            If HeaderGrid1.Rows(e.RowIndex).Cells(C_Info).Value = "RXAM" Or
                HeaderGrid1.Rows(e.RowIndex).Cells(C_Info).Value = "RXPM" Or
                HeaderGrid1.Rows(e.RowIndex).Cells(C_Info).Value = "RXSP" Or
                HeaderGrid1.Rows(e.RowIndex).Cells(C_Info).Value = "RXHS" Then
                ' Detached while copying so each write below does not re-enter this handler.
                RemoveHandler HeaderGrid1.CellValueChanged, AddressOf dgvHDR1_CellValueChanged
                For i As Integer = 0 To HeaderGrid1.RowCount - 1
                    If HeaderGrid1.Rows(i).Cells(C_Info).Value = "RXAM" Or
                    HeaderGrid1.Rows(i).Cells(C_Info).Value = "RXPM" Or
                    HeaderGrid1.Rows(i).Cells(C_Info).Value = "RXSP" Or
                    HeaderGrid1.Rows(i).Cells(C_Info).Value = "RXHS" Then
                        HeaderGrid1.Rows(i).Cells(C_MaxWidth).Value = HeaderGrid1.Rows(e.RowIndex).Cells(C_MaxWidth).Value
                    End If
                Next
                AddHandler HeaderGrid1.CellValueChanged, AddressOf dgvHDR1_CellValueChanged
            End If
            ' Positions are rebuilt from the widths whether or not an RX width was copied.
            Reposition_Grid(HeaderGrid1)
            In_edit_Mode = False
        End If
    End Sub
    ''' <summary>
    ''' Uses HeaderGrid1 when the tab at index 1 is selected and HeaderGrid2 at index 2; other tabs
    ''' do nothing. Only a single selected row is moved, by rewriting LocXColumn values so that the
    ''' ascending sort below yields the new order.
    ''' </summary>
    Private Sub LeftBtn_Click(sender As Object, e As EventArgs) Handles LeftBtn.Click
        ' move item 1 up one, and renumber
        ' if we are moving a M into an S, make it 1 to left
        ' if we are moving an S into anything, make it 1 less to left
        Dim I As Integer = TabControl1.SelectedIndex
        Select Case I
            Case 1
                If HeaderGrid1.SelectedRows.Count <> 1 Then Exit Sub
                Dim ix As Integer = HeaderGrid1.SelectedRows.Item(0).Index
                If ix >= 1 Then
                    ' An RXAM row leads a block with the three rows after it, and the block jumps
                    ' ahead of the row above. Example: the row above is at 100, so RXAM gets 100,
                    ' the followers 101, 102 and 103, and the row above 104, which sorts it behind
                    ' the block.
                    If HeaderGrid1.Rows(ix).Cells(C_Info).Value = "RXAM" Then
                        ' move out of sub menu
                        HeaderGrid1.Rows(ix).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix - 1).Cells(LocXColumn).Value
                        HeaderGrid1.Rows(ix + 1).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix).Cells(LocXColumn).Value + 1
                        HeaderGrid1.Rows(ix + 2).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix).Cells(LocXColumn).Value + 2
                        HeaderGrid1.Rows(ix + 3).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix).Cells(LocXColumn).Value + 3
                        HeaderGrid1.Rows(ix - 1).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix).Cells(LocXColumn).Value + 4
                    ElseIf HeaderGrid1.Rows(ix - 1).Cells(C_Info).Value = "RXHS" Then
                        ' Here the row above ends a four-row block, so the selected row gets one
                        ' less than the block's first row (ix - 4) and sorts ahead of all four.
                        HeaderGrid1.Rows(ix).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix - 4).Cells(LocXColumn).Value - 1
                    Else
                        ' Plain swap: the selected row takes the upper row's value, and the upper
                        ' row gets one more so the sort puts it just after.
                        HeaderGrid1.Rows(ix).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix - 1).Cells(LocXColumn).Value
                        HeaderGrid1.Rows(ix - 1).Cells(LocXColumn).Value += 1
                    End If
                    ' The temporary values only fix the order; Reposition_Grid then replaces them
                    ' with positions built from the widths.
                    HeaderGrid1.Sort(HeaderGrid1.Columns(LocXColumn), System.ComponentModel.ListSortDirection.Ascending)
                    Reposition_Grid(HeaderGrid1)
                End If
                ' Redraw and reselection run even when the first row was selected and nothing
                ' moved.
                Redraw_Top_Grid(Me, Nothing)
                Row_Selected(HeaderGrid1)
            Case 2
                If HeaderGrid2.SelectedRows.Count <> 1 Then Exit Sub
                Dim ix As Integer = HeaderGrid2.SelectedRows.Item(0).Index
                If ix >= 1 Then
                    If HeaderGrid2.Rows(ix).Cells(C_Info).Value = "RXAM" Then
                        HeaderGrid2.Rows(ix).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix - 1).Cells(LocXColumn).Value
                        HeaderGrid2.Rows(ix + 1).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix).Cells(LocXColumn).Value + 1
                        HeaderGrid2.Rows(ix + 2).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix).Cells(LocXColumn).Value + 2
                        HeaderGrid2.Rows(ix + 3).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix).Cells(LocXColumn).Value + 3
                        HeaderGrid2.Rows(ix - 1).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix).Cells(LocXColumn).Value + 4
                    ElseIf HeaderGrid2.Rows(ix - 1).Cells(C_Info).Value = "RXHS" Then
                        HeaderGrid2.Rows(ix).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix - 4).Cells(LocXColumn).Value - 1
                    Else
                        HeaderGrid2.Rows(ix).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix - 1).Cells(LocXColumn).Value
                        HeaderGrid2.Rows(ix - 1).Cells(LocXColumn).Value += 1
                    End If
                    HeaderGrid2.Sort(HeaderGrid2.Columns(LocXColumn), System.ComponentModel.ListSortDirection.Ascending)
                    Reposition_Grid(HeaderGrid2)
                End If
                Redraw_Top_Grid(Me, Nothing)
                Row_Selected(HeaderGrid2)
        End Select
    End Sub
    ''' <summary>
    ''' Lays the rows left to right: each row starts where the previous one ends, at that row's
    ''' position plus its MaxWidth. Rows whose info starts with "--" take no width, so the row after
    ''' one shares its position. Example: if row 0 is at 0 with width 120, row 1 is at 120; if row 1
    ''' is an info row, row 2 is also at 120.
    ''' </summary>
    Public Sub Reposition_Grid(dgv As DataGridView, Optional Start_Pos As Integer = -1)
        ' Any Start_Pos of zero or more resets the first row to 0, not to the value passed; the
        ' default leaves the first row where it is.
        If Start_Pos > -1 Then dgv.Rows(0).Cells(LocXColumn).Value = 0
        For i As Integer = 1 To dgv.Rows.Count - 1
            If Not dgv.Rows(i - 1).Cells(C_Info).Value.ToString.StartsWith("--") Then
                ' reposition only if its not a info row
                dgv.Rows(i).Cells(LocXColumn).Value = dgv.Rows(i - 1).Cells(LocXColumn).Value + dgv.Rows(i - 1).Cells(C_MaxWidth).Value
                Continue For
            End If
            dgv.Rows(i).Cells(LocXColumn).Value = dgv.Rows(i - 1).Cells(LocXColumn).Value
        Next
    End Sub
    ''' <summary>
    ''' Uses the same tab-to-grid choice and single-row rule as the left button, moving the selected
    ''' row or RXAM block one place to the right.
    ''' </summary>
    Private Sub RightBtn_Click(sender As Object, e As EventArgs) Handles RightBtn.Click
        ' move down one, and renumber
        Dim I As Integer = TabControl1.SelectedIndex
        Select Case I
            Case 1
                If HeaderGrid1.SelectedRows.Count <> 1 Then Exit Sub
                Dim ix As Integer = HeaderGrid1.SelectedRows.Item(0).Index
                If ix < HeaderGrid1.RowCount - 1 Then
                    ' Moving an RXAM block needs a row after its four rows; that row (ix + 4) gets
                    ' one less than RXAM so it sorts ahead of the block. Nothing moves if the
                    ' block is last.
                    If HeaderGrid1.Rows(ix).Cells(C_Info).Value = "RXAM" Then
                        If ix + 4 >= HeaderGrid1.RowCount Then Exit Sub
                        HeaderGrid1.Rows(ix + 4).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix).Cells(LocXColumn).Value - 1
                    ElseIf HeaderGrid1.Rows(ix + 1).Cells(C_Info).Value = "RXAM" Then
                        HeaderGrid1.Rows(ix).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix + 4).Cells(LocXColumn).Value + 1
                    Else
                        ' Plain swap, the mirror of the left button's.
                        HeaderGrid1.Rows(ix + 1).Cells(LocXColumn).Value = HeaderGrid1.Rows(ix).Cells(LocXColumn).Value
                        HeaderGrid1.Rows(ix).Cells(LocXColumn).Value += 1
                    End If
                    HeaderGrid1.Sort(HeaderGrid1.Columns(LocXColumn), System.ComponentModel.ListSortDirection.Ascending)
                    Reposition_Grid(HeaderGrid1)
                End If
                Redraw_Top_Grid(Me, Nothing)
                Row_Selected(HeaderGrid1)
            Case 2
                If HeaderGrid2.SelectedRows.Count <> 1 Then Exit Sub
                Dim ix As Integer = HeaderGrid2.SelectedRows.Item(0).Index
                If ix < HeaderGrid2.RowCount - 1 Then
                    If HeaderGrid2.Rows(ix).Cells(C_Info).Value = "RXAM" Then
                        If ix + 4 >= HeaderGrid2.RowCount Then Exit Sub
                        HeaderGrid2.Rows(ix + 4).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix).Cells(LocXColumn).Value - 1
                    ElseIf HeaderGrid2.Rows(ix + 1).Cells(C_Info).Value = "RXAM" Then
                        HeaderGrid2.Rows(ix).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix + 4).Cells(LocXColumn).Value + 1
                    Else
                        HeaderGrid2.Rows(ix + 1).Cells(LocXColumn).Value = HeaderGrid2.Rows(ix).Cells(LocXColumn).Value
                        HeaderGrid2.Rows(ix).Cells(LocXColumn).Value += 1
                    End If
                    HeaderGrid2.Sort(HeaderGrid2.Columns(LocXColumn), System.ComponentModel.ListSortDirection.Ascending)
                    Reposition_Grid(HeaderGrid2)
                End If
                Redraw_Top_Grid(Me, Nothing)
                Row_Selected(HeaderGrid2)
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Checks new MaxWidth entries on either grid before they are stored; rows whose info starts
    ''' with "--" are not checked. The handlers are removed while it writes to cells so those writes
    ''' do not start a nested validation.
    ''' </summary>
    Private Sub dgvHDR2_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles HeaderGrid1.CellValidating, HeaderGrid2.CellValidating
        Dim is_Maxwidth As Boolean = e.ColumnIndex = C_MaxWidth
        If is_Maxwidth And Not (sender.Rows(e.RowIndex).Cells(C_Info).value.ToString.StartsWith("--")) Then
            RemoveHandler HeaderGrid1.CellValidating, AddressOf dgvHDR2_CellValidating
            RemoveHandler HeaderGrid2.CellValidating, AddressOf dgvHDR2_CellValidating
            ' new value is formatted value
            Try
                ' Converting the typed text to Integer throws on non-numeric input, which the
                ' Catch below reports before cancelling.
                Dim newval As Integer = e.FormattedValue
                ' A width below 10 or above 400, or below 21 for an RXAM row, is set to the
                ' nearest limit, and the edit is cancelled so the user stays in the cell.
                If newval < 10 Then
                    Beep()
                    sender.rows(e.rowindex).cells(e.columnindex).value = 10
                    e.Cancel = True
                ElseIf newval > 400 Then
                    Beep()
                    sender.rows(e.rowindex).cells(e.columnindex).value = 400
                    e.Cancel = True
                ElseIf newval < 21 And sender.Rows(e.RowIndex).Cells(C_Info).Value = "RXAM" Then
                    Beep()
                    sender.rows(e.rowindex).cells(e.columnindex).value = 21
                    e.Cancel = True
                Else
                    ' calculate the row total
                    Dim rt As Integer = 0
                    ' Sums the stored widths of all non-info rows. Inside the loop, the edited
                    ' row's stored width is first raised to its minimum (21 for RXAM, 10
                    ' otherwise), so the total never uses a value below those limits.
                    For i As Object = 0 To sender.RowCount - 1
                        If sender.Rows(i).Cells(C_Info).Value.ToString.StartsWith("--") Then Continue For
                        If sender.Rows(e.RowIndex).Cells(C_Info).Value = "RXAM" And sender.Rows(e.RowIndex).Cells(C_MaxWidth).Value < 21 Then
                            sender.Rows(e.RowIndex).Cells(C_MaxWidth).Value = 21
                        ElseIf sender.Rows(e.RowIndex).Cells(C_MaxWidth).Value < 10 Then
                            sender.Rows(e.RowIndex).Cells(C_MaxWidth).Value = 10
                        End If
                        rt += sender.Rows(i).Cells(C_MaxWidth).Value
                    Next
                    ' Swaps the edited row's stored width for the new one. Example: widths 200,
                    ' 300 and 250, with 250 edited to 400, give 750 - 250 + 400 = 900, which is
                    ' over the limit.
                    rt = rt - sender.Rows(e.RowIndex).Cells(C_MaxWidth).Value
                    rt += newval
                    If rt > 820 Then
                        ' 820 is the max row width for svg file with 800px width and the 4 buttons
                        ' The new width is stored first, so the others are fitted around it.
                        sender.Rows(e.RowIndex).Cells(C_MaxWidth).Value = newval
                        AdjustColumnWidths(sender, False, sender.Rows(e.RowIndex).Cells(C_Info).value)
                    Else
                        ' Lets the CellValueChanged handler copy the width and reposition the rows
                        ' once the value is committed.
                        In_edit_Mode = True ' locked when drawing etc
                    End If
                End If
            Catch ex As Exception
                MsgBox("Invalid Integer Value")
                e.Cancel = True
            End Try
            ' The width fitter reattaches validation when it ends; removed first so it is attached
            ' once.
            RemoveHandler HeaderGrid1.CellValidating, AddressOf dgvHDR2_CellValidating
            RemoveHandler HeaderGrid2.CellValidating, AddressOf dgvHDR2_CellValidating
            AddHandler HeaderGrid1.CellValidating, AddressOf dgvHDR2_CellValidating
            AddHandler HeaderGrid2.CellValidating, AddressOf dgvHDR2_CellValidating
        End If
    End Sub

End Class
