' Records the clicked grid and row in shared fields, attaches Form1's metadata context menu, and
' ends cell editing on right-click.
Partial Module Main_Module


    Private Sub Report_Text_MouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
        Cur_DG = DirectCast(sender, DataGridView)
        ' RowIndex is -1 when the column header is clicked.
        Cur_Row = e.RowIndex

        sender.Columns(0).ContextMenuStrip = Form1.ContextMenu_MetaData
        sender.ContextMenuStrip = Form1.ContextMenu_MetaData


        If e.Button = MouseButtons.Right Then
            ' Commits any pending cell edit.
            Cur_DG.EndEdit()
        End If
    End Sub

End Module
