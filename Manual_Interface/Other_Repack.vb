''' <summary>
''' Asks for the pack ID of a repack of the current pack (Curr_Pack_ID); OK gives it back in
''' Repack_GUID.
''' </summary>
Public Class Other_Repack
    Public Curr_Pack_ID As String = ""
    Public Repack_GUID As String

    Private Sub Other_Repack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cur_Pack.Text = Curr_Pack_ID
        Repack_ID.Text = ""
        Repack_GUID = Nothing
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Reset_Auto_Logoff_Timer()
        Repack_GUID = Repack_ID.Text.Trim
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
