' A dialog for choosing which columns a grid layout shows and in what order, working on Meds_Cols,
' Patient_Cols or Print_Cols according to sColView. On load, viewable entries with a non-blank
' ColName are split into two grids. Entries whose Col_loc is -1 go to sourcelst, sorted by name.
' The rest go to targetlst, keyed "100", "101" and so on. The select, deselect, up and down
' buttons move rows between the grids or swap their keys and re-sort, and Set_buttons then
' recomputes which buttons are enabled. Save rebuilds the full entry list from both grids plus the
' hidden entries and hands it to Common.Save_GridView.
Imports Common.Non_SQL
Public Class SelectColumnView

    ''' <summary>
    ''' Works from whichever grid holds the selection. Because the selection handlers clear the
    ''' other grid, normally only one side is active. A target list with a single row disables
    ''' deselect, so the last chosen column cannot be removed.
    ''' </summary>
    Public Sub Set_buttons()
        If sourcelst.SelectedRows.Count = 0 Then
            selectbtn.Enabled = False

        Else
            selectbtn.Enabled = True
            upBtn.Enabled = False
            downBtn.Enabled = False
        End If
        If targetlst.SelectedRows.Count = 0 Or targetlst.Rows.Count = 1 Then
            deselectBtn.Enabled = False
            upBtn.Enabled = False
            downBtn.Enabled = False
        Else
            Dim GridV As GridView_Struc = Return_GridViewStruc(targetlst.SelectedRows(0).Cells(1).Value, sColView)
            deselectBtn.Enabled = True
            ' The first row cannot move up and the last cannot move down, matching the Index - 1
            ' and Index + 1 accesses in the move handlers.
            If targetlst.SelectedRows(0).Index = 0 Then
                upBtn.Enabled = False
            Else
                upBtn.Enabled = True
            End If
            If targetlst.SelectedRows(0).Index = targetlst.Rows.Count - 1 Then
                downBtn.Enabled = False
            Else
                downBtn.Enabled = True
            End If
        End If
    End Sub
    Private Sub SelectColumnView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Dim GridV As GridView_Struc
        Dim sList As List(Of String) = New List(Of String)
        Dim tList As List(Of GridView_Struc) = New List(Of GridView_Struc)
        targetlst.Rows.Clear()
        sourcelst.Rows.Clear()

        ' Any sColView other than the MEDS and MAIN names falls to the Print_Cols branch.
        If sColView = "MAN INT VIEW MEDS" Then
            For i As Integer = 0 To Meds_Cols.Count - 1
                ' NB! For Col_Loc -1 or on its own is the special identifie that the columns is not used AT ALL
                ' even on the previous version because both records meant different things
                GridV = Meds_Cols.Item(i)
                If GridV.Viewable = False Or GridV.ColName.Trim.Length = 0 Then
                    ' do nothing
                Else
                    ' Col_loc -1 marks an unused column. It is offered in the source list by
                    ' View_Name only, and its full entry is found again on save through
                    ' Return_GridViewStruc.
                    If GridV.Col_loc = -1 Then

                        sList.Add(GridV.View_Name.ToString)
                    Else
                        tList.Add(GridV)
                    End If
                End If
            Next
        ElseIf sColView = "MAN INT VIEW MAIN" Then

            For i As Integer = 0 To Patient_Cols.Count - 1
                ' NB! For Col_Loc -1 or on its own is the special identifie that teh columns is not used AT ALL
                ' even on the previous version because both records meant different things
                GridV = Patient_Cols.Item(i)
                If GridV.Viewable Then
                    If GridV.ColName.Trim.Length = 0 Then
                        ' do nothing

                    Else
                        If GridV.Col_loc = -1 Then

                            sList.Add(GridV.View_Name.ToString)
                        Else
                            tList.Add(GridV)
                        End If
                    End If
                End If
            Next
        Else
            For i As Integer = 0 To Print_Cols.Count - 1
                ' NB! For Col_Loc -1 or on its own is the special identifie that teh columns is not used AT ALL
                ' even on the previous version because both records meant different things
                GridV = Print_Cols.Item(i)
                If GridV.Viewable = False Or GridV.ColName.Trim.Length = 0 Then
                    ' do nothing
                Else
                    If GridV.Col_loc = -1 Then

                        sList.Add(GridV.View_Name.ToString)
                    Else
                        tList.Add(GridV)
                    End If
                End If
            Next
        End If
        ' Column 0 holds the list index, but the grid is sorted by the name in column 1, so that
        ' index plays no part in ordering.
        For i As Integer = 0 To sList.Count - 1
            sourcelst.Rows.Add(i.ToString, sList.Item(i))
        Next
        sourcelst.Sort(sourcelst.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        For i As Integer = 0 To tList.Count - 1
            ' Keys are added in collection order, not by Col_loc. Starting at 100 keeps them three
            ' digits, so the text sort on column 0 matches numeric order: "100" < "101" < "110".
            targetlst.Rows.Add((100 + i).ToString, tList.Item(i).View_Name)
        Next
        targetlst.Sort(targetlst.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_buttons()
    End Sub

    Private Sub selectbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectbtn.Click
        Call Reset_Auto_Logoff_Timer()
        ' The new row's key is 100 plus the current count, which places it last after sorting.
        ' This relies on a source row being selected, which Set_buttons only allows when that is
        ' true.
        targetlst.Rows.Add((100 + targetlst.Rows.Count).ToString, sourcelst.SelectedRows.Item(0).Cells(1).Value)
        sourcelst.Rows.RemoveAt(sourcelst.SelectedRows.Item(0).Index)
        ' The removal leaves no gap here, but renumbering also re-sorts both grids.
        Renumber_TargetLst()
        sourcelst.ClearSelection()
        targetlst.ClearSelection()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Rewrites the keys as 100+i in the current row order, so gaps left by a removal close up; for
    ''' example 100, 102, 103 become 100, 101, 102. The swap in upBtn and downBtn depends on these
    ''' contiguous keys.
    ''' </summary>
    Public Sub Renumber_TargetLst()
        For i As Integer = 0 To targetlst.Rows.Count - 1
            targetlst.Rows(i).Cells(0).Value = (100 + i).ToString
        Next
        targetlst.Sort(targetlst.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        sourcelst.Sort(sourcelst.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Private Sub deselectBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deselectBtn.Click
        Call Reset_Auto_Logoff_Timer()
        Dim strViewName As String = targetlst.SelectedRows.Item(0).Cells(1).Value
        Dim Index As Integer = targetlst.SelectedRows.Item(0).Index
        ' The "1" in column 0 has no effect on order, because the source grid is sorted by name.
        sourcelst.Rows.Add("1", strViewName)
        targetlst.Rows.RemoveAt(Index)
        Renumber_TargetLst()
        sourcelst.ClearSelection()
        targetlst.ClearSelection()
        Set_buttons()

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Call Reset_Auto_Logoff_Timer()
        ' Closes without saving, so the caller's entry lists stay as they were.
        Me.DialogResult = MsgBoxResult.Cancel
        Me.Close()

    End Sub

    Private Sub upBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upBtn.Click
        Call Reset_Auto_Logoff_Timer()
        ' Swaps keys with the row above. If the selected row at index 3 holds "103", it becomes
        ' "102" and the row at index 2 becomes "103", and the sort then exchanges them.
        Dim strOrderNo As Integer = targetlst.SelectedRows.Item(0).Cells(0).Value
        Dim Index As Integer = targetlst.SelectedRows.Item(0).Index
        targetlst.SelectedRows.Item(0).Cells(0).Value = (strOrderNo - 1).ToString
        targetlst.Rows(Index - 1).Cells(0).Value = strOrderNo.ToString
        targetlst.Sort(targetlst.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_buttons()


    End Sub

    Private Sub downBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles downBtn.Click
        Call Reset_Auto_Logoff_Timer()
        ' Mirror of upBtn: the selected key goes up by one and the row below takes the old key, so
        ' the sort moves the selection down one place.
        Dim strOrderNo As Integer = targetlst.SelectedRows.Item(0).Cells(0).Value
        Dim Index As Integer = targetlst.SelectedRows.Item(0).Index
        targetlst.SelectedRows.Item(0).Cells(0).Value = (strOrderNo + 1).ToString
        targetlst.Rows(Index + 1).Cells(0).Value = strOrderNo.ToString
        targetlst.Sort(targetlst.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_buttons()

    End Sub

    ''' <summary>
    ''' A linear search by View_Name that returns the first match in the list chosen by View. Unlike
    ''' the load branch, this recognises the print view only by its exact name. Anything unmatched
    ''' falls through to Nothing.
    ''' </summary>
    Public Function Return_GridViewStruc(ByVal ViewName As String, ByVal View As String) As GridView_Struc
        If View = "MAN INT VIEW MAIN" Then
            For i As Integer = 0 To Patient_Cols.Count - 1
                If Patient_Cols.Item(i).View_Name = ViewName Then
                    Return Patient_Cols.Item(i)
                End If
            Next

        ElseIf View = "MAN INT VIEW MEDS" Then
            For i As Integer = 0 To Meds_Cols.Count - 1
                If Meds_Cols.Item(i).View_Name = ViewName Then
                    Return Meds_Cols.Item(i)
                End If
            Next

        ElseIf View = "MAN INT VIEW PRTSEL" Then
            For i As Integer = 0 To Print_Cols.Count - 1
                If Print_Cols.Item(i).View_Name = ViewName Then
                    Return Print_Cols.Item(i)
                End If
            Next
        End If

        Return Nothing

    End Function

    Private Sub saveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveBtn.Click
        Dim GridV As GridView_Struc
        Dim Output_col = New List(Of GridView_Struc)
        ' save all the target list 
        For i As Integer = 0 To targetlst.Rows.Count - 1
            ' Col_loc becomes the 1-based display position, so the third target row gets 3.
            GridV = Return_GridViewStruc(targetlst.Rows(i).Cells(1).Value, sColView)
            GridV.Col_loc = i + 1
            Output_col.Add(GridV)
        Next

        ' save all the source list 
        For i As Integer = 0 To sourcelst.Rows.Count - 1
            GridV = Return_GridViewStruc(sourcelst.Rows(i).Cells(1).Value.ToString, sColView)
            ' Size is set to -1 alongside Col_loc, so a deselected column keeps no stored width.
            GridV.Col_loc = -1
            GridV.Size = -1

            Output_col.Add(GridV)

        Next
        ' Hidden entries never appear in either grid, so they are appended unchanged to keep them
        ' in the saved list. The output order is target rows, then source rows, then hidden
        ' entries.
        If sColView = "MAN INT VIEW MAIN" Then
            For i As Integer = 0 To Patient_Cols.Count - 1
                ' save every hidden one
                If Patient_Cols.Item(i).Viewable = False Then
                    Output_col.Add(Patient_Cols.Item(i))
                End If
            Next

        ElseIf sColView = "MAN INT VIEW MEDS" Then
            For i As Integer = 0 To Meds_Cols.Count - 1
                ' save every hidden one
                If Meds_Cols.Item(i).Viewable = False Then
                    Output_col.Add(Meds_Cols.Item(i))
                End If
            Next

        ElseIf sColView = "MAN INT VIEW PRTSEL" Then
            For i As Integer = 0 To Print_Cols.Count - 1
                ' save every hidden one
                If Print_Cols.Item(i).Viewable = False Then
                    Output_col.Add(Print_Cols.Item(i))
                End If
            Next
        End If
        ' Common.Save_GridView receives the rebuilt list together with the view name that selects
        ' which layout it stores.
        Common.Save_GridView(Output_col, sColView)
        Me.DialogResult = MsgBoxResult.Ok
        Me.Close()

    End Sub
    ''' <summary>
    ''' Clearing the other grid keeps the selection on one side, which is what Set_buttons' two
    ''' independent checks assume.
    ''' </summary>
    Private Sub sourceLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sourcelst.SelectionChanged
        Call Reset_Auto_Logoff_Timer()
        targetlst.ClearSelection()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' The same rule applies from the target side: selecting here clears the source, so only the
    ''' deselect and move buttons can be enabled.
    ''' </summary>
    Private Sub targetLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles targetlst.SelectionChanged
        Call Reset_Auto_Logoff_Timer()
        sourcelst.ClearSelection()
        Set_buttons()

    End Sub

End Class
