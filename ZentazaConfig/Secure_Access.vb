''' <summary>
''' Gate for the protected menu items: OK only for a security administrator of this site
''' (MANAGE_SECURITY in DISPSECU), checked with the same rules as the logon.
''' </summary>
Public Class Secure_Access

    Private Sub Secure_Access_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Password.Text = ""
        User_Id.Focus()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim Admin As New Common.UserProfile
        Admin.Authenticate_User(User_Id.Text.Trim, Password.Text, "MANAGE_SECURITY", Config.Common)
        If Admin.pUserProfile.Authenticated And Admin.pUserProfile.Function_Authorized Then
            DialogResult = DialogResult.OK
        ElseIf Admin.pUserProfile.Authenticated Then
            MsgBox("You are not authorized to this function.")
        Else
            MsgBox(Admin.pUserProfile.Error_Message)
        End If
    End Sub
End Class
