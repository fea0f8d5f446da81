''' <summary>
''' Shows a summary of a finished restore. On load it fills Detail_Grid with one row per entry in
''' the shared Restore_Details_List, giving engine, database, table and a status text. The OK button
''' closes the form with an OK result.
''' </summary>
Public Class Restore_Detail
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Restore_Detail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        ' Clearing first stops rows from an earlier showing from piling up when the form is opened
        ' again.
        Me.Detail_Grid.Rows.Clear()
        For i As Integer = 0 To Restore_Details_List.Count - 1
            ' A zero Rowcount shows a separate message. Otherwise the count is spelled out, e.g.
            ' Rowcount 42 gives "42 Records Restored".
            If Restore_Details_List(i).Rowcount = 0 Then
                Detail_Grid.Rows.Add(New Object() {Restore_Details_List(i).Engine, _
                                                   Restore_Details_List(i).DB, _
                                                   Restore_Details_List(i).Table, _
                                                   "No Records in the Backup File"})
            Else
                Detail_Grid.Rows.Add(New Object() {Restore_Details_List(i).Engine, _
                                                   Restore_Details_List(i).DB, _
                                                   Restore_Details_List(i).Table, _
                                                   Restore_Details_List(i).Rowcount.ToString + " Records Restored"})
            End If
        Next
    End Sub
End Class
