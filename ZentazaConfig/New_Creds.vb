''' <summary>
''' The mail account the programs send with (MAIL_USERID / MAIL_PASSWORD), entered by hand.
''' </summary>
Public Class New_Creds

    Private Sub New_Creds_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Mail_Userid.Text = Config.Common.MAil_Userid
        Mail_Password.Text = Config.Common.Mail_password
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Common.Save_Credentials(Mail_Userid.Text.Trim, Mail_Password.Text, Config.Common.MAil_Userid, Config.Common.Mail_password)
        Config.Common.MAil_Userid = Mail_Userid.Text.Trim
        Config.Common.Mail_password = Mail_Password.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
