' A dialog that lists medication lines in DataGrid1, sizes itself to fit them when shown, and lets
' the user pick one. Double-clicking a row selects the matching rows in PatientInfo.Med_GridView
' and closes the dialog with Retry, while OK closes it with OK, so the caller can tell the two
' apart.
Imports Main_Module.Common
Imports Patient_Info_Module

Public Class Med_GridView
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Med_GridView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'Auto size the form and grid
        Dim mytemp_Size As Size
        ' Only the height changes and the grid keeps its width. With a base of 25, two 22-pixel
        ' rows give a 69-pixel grid and a 169-pixel form, leaving 100 pixels below the grid.
        mytemp_Size = Me.DataGrid1.Size
        Dim total_height As Integer
        total_height = 25
        Dim myTempCount As Integer
        For myTempCount = 0 To (Me.DataGrid1.Rows.Count() - 1)
            total_height = total_height + Me.DataGrid1.Rows(myTempCount).Height
        Next myTempCount
        mytemp_Size.Height = total_height
        Me.DataGrid1.Size = mytemp_Size
        mytemp_Size.Height = total_height + 100
        mytemp_Size.Width = Me.Width
        Me.Size = mytemp_Size
    End Sub

    Private Sub DataGrid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellDoubleClick
        ' A double-click on the header has a row index of -1 and is ignored, which leaves
        ' DialogResult unchanged.
        If e.RowIndex < 0 Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Dim TempCount As Integer
        'go through Med_Gridview comparing result with selected row and select row in Med_gridview
        'that matches line in the DataGrid1
        For TempCount = 0 To (PatientInfo.Med_GridView.RowCount() - 1)
            ' A row matches only if both its Rx number and its Rx name equal columns 0 and 1 of
            ' the clicked row. Every match is selected, and earlier selections are not cleared
            ' here.
            If PatientInfo.Med_GridView.Rows(TempCount).Cells(Loc_RxNo).Value = Me.DataGrid1.Rows(e.RowIndex()).Cells(0).Value And _
                PatientInfo.Med_GridView.Rows(TempCount).Cells(Loc_RxName).Value = Me.DataGrid1.Rows(e.RowIndex()).Cells(1).Value Then
                PatientInfo.Med_GridView.Rows(TempCount).Selected = True
            End If
            Common.DoEvents()
        Next TempCount

        Me.Close()
    End Sub

End Class
