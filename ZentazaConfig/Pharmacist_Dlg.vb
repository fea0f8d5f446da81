''' <summary>
''' Edits the pharmacist names of Form1.Pharmacist; Save_Config stores them from there.
''' </summary>
Public Class Pharmacist_Dlg

    ''' <summary>
    ''' Load copies the names from Form1.Pharmacist into the local list, so edits stay local;
    ''' closing without OK leaves Form1.Pharmacist as it was.
    ''' </summary>
    Private Sub Pharmacist_Dlg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Pharmacist_List.Items.Clear()
        For Each P In Form1.Pharmacist.Items
            Pharmacist_List.Items.Add(P)
        Next
        Pharmacist_Name.Text = ""
    End Sub

    Private Sub Add_Btn_Click(sender As Object, e As EventArgs) Handles Add_Btn.Click
        ' Blank or whitespace-only entries are ignored; duplicates are not checked, so one name
        ' can be added twice.
        If Pharmacist_Name.Text.Trim.Length > 0 Then
            Pharmacist_List.Items.Add(Pharmacist_Name.Text.Trim)
            Pharmacist_Name.Text = ""
        End If
    End Sub

    Private Sub Remove_Btn_Click(sender As Object, e As EventArgs) Handles Remove_Btn.Click
        ' SelectedIndex is -1 when nothing is selected, so the click then does nothing.
        If Pharmacist_List.SelectedIndex >= 0 Then Pharmacist_List.Items.RemoveAt(Pharmacist_List.SelectedIndex)
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The edited list replaces every name in Form1.Pharmacist, in the same order.
        Form1.Pharmacist.Items.Clear()
        For Each P In Pharmacist_List.Items
            Form1.Pharmacist.Items.Add(P)
        Next
        DialogResult = DialogResult.OK
    End Sub
End Class
