''' <summary>
''' Lets the user change their password against the profile that ChangePW_Load takes from
''' LoginForm1, so the form must load before Button1 is clicked. A click checks the old password,
''' then that both new entries are present and match, then the profile's own rules, stopping at the
''' first failure. Only after all checks pass is the new password stored through Set_PW and copied
''' into the profile in memory.
''' </summary>
Public Class ChangePW
    Public usrProfile As New Common.UserProfile
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each failed check clears only the boxes it concerns and moves focus to the first of
        ' them.
        If Old_pw_TB.Text <> usrProfile.pUserProfile.Password Then
            Msg_TB.Visible = True
            Msg_TB.Text = "Invalid Old password. Please retry."
            Old_pw_TB.Text = ""

            Old_pw_TB.Focus()
        ElseIf New_PW_TB.Text = "" Or New_Pw2_TB.Text = "" Then
            Msg_TB.Visible = True
            Msg_TB.Text = "Missing new passwords. Please retry."
            New_PW_TB.Text = ""
            New_Pw2_TB.Text = ""
            New_PW_TB.Focus()
        ElseIf New_PW_TB.Text <> New_Pw2_TB.Text Then
            Msg_TB.Visible = True
            Msg_TB.Text = "New passwords are different. Please retry."
            New_PW_TB.Text = ""
            New_Pw2_TB.Text = ""
            New_PW_TB.Focus()
        Else
            Dim err_msg As String = usrProfile.Conforms_To_Rules(New_PW_TB.Text, usrProfile.pUserProfile, False, Main_Module.Config.Common)
            ' Conforms_To_Rules reports acceptance as a blank or whitespace message.
            If err_msg.Trim.Length > 0 Then
                Msg_TB.Visible = True
                Msg_TB.Text = err_msg
                New_PW_TB.Text = ""
                New_Pw2_TB.Text = ""
                New_PW_TB.Focus()
            Else
                usrProfile.Set_PW(usrProfile.pUserProfile.User_Id, New_PW_TB.Text, "N")
                ' Updating the profile in memory makes a later old-password check compare against
                ' the new password.
                usrProfile.pUserProfile.Password = New_PW_TB.Text
                usrProfile.pUserProfile.New_Flg = "N"

                Msg_TB.Text = "Successful password change."
                Msg_TB.Visible = True
                Msg_TB.ForeColor = Color.Green

                Button1.Visible = False
                ' Even after a successful change, this button still returns DialogResult.Cancel.
                Cancel_Button.Text = "Close"
            End If
        End If
    End Sub

    Private Sub ChangePW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Main_Module.Common.Get_App_Icon(False)

        ControlBox = True

        usrProfile = My.Forms.LoginForm1.usrProfile
        Cancel_Button.Text = "Cancel"

        ' A "Y" flag marks a user who must change the password, so the reason is shown at once.
        If usrProfile.pUserProfile.New_Flg = "Y" Then
            Msg_TB.Text = "New User Id must change their password."
            Msg_TB.Visible = True

        Else
            Msg_TB.Visible = False
        End If

        Me.AcceptButton = Button1
    End Sub
End Class
