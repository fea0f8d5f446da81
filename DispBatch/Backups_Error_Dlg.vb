''' <summary>
''' Offers backup setup: OK opens the setup form for the logged-on user, then closes returning OK;
''' Cancel closes returning Cancel.
''' </summary>
Public Class Backups_Error_Dlg
    Public Error_List As Return_Convert_Struc_V2
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Backup_Setup.Logon_User_ID = pUserProfile.Logon_User_Id
        ' Modal, so this dialog closes only after the setup form is dismissed.
        Backup_Setup.ShowDialog()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click_1(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
