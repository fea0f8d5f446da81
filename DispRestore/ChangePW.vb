Imports Common

Public Class ChangePW
    ''' <summary>
    ''' Load replaces this with the profile held by LoginForm1, so the checks below compare against
    ''' the logged-in user's data.
    ''' </summary>
    Public usrProfile As New UserProfile
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Checks run in a fixed order: the old password, then both new fields being filled, then
        ' that they match, then the rules. Each failure shows its message, clears the fields
        ' concerned, refocuses and exits.
        If Old_pw_TB.Text <> usrProfile.pUserProfile.Password Then
            Msg_TB.Visible = True
            Msg_TB.Text = "Invalid Old password. Please retry."
            Old_pw_TB.Text = ""
            Old_pw_TB.Focus()
            Exit Sub
        End If

        If New_PW_TB.Text = "" Or New_Pw2_TB.Text = "" Then
            Msg_TB.Visible = True
            Msg_TB.Text = "Missing new passwords. Please retry."
            New_PW_TB.Text = ""
            New_Pw2_TB.Text = ""
            New_PW_TB.Focus()
            Exit Sub
        End If

        If New_PW_TB.Text <> New_Pw2_TB.Text Then
            Msg_TB.Visible = True
            Msg_TB.Text = "New passwords are different. Please retry."
            New_PW_TB.Text = ""
            New_Pw2_TB.Text = ""
            New_PW_TB.Focus()
            Exit Sub
        End If

        Dim Msg As String
        ' An empty or whitespace-only message from Conforms_To_Rules means the new password is
        ' accepted.
        Msg = usrProfile.Conforms_To_Rules(New_PW_TB.Text, usrProfile.pUserProfile, False, Config.Common)
        If Msg.Trim.Length > 0 Then
            Msg_TB.Visible = True
            Msg_TB.Text = Msg
            New_PW_TB.Text = ""
            New_Pw2_TB.Text = ""
            New_PW_TB.Focus()
            Exit Sub
        End If

        ' The new password is saved with flag "N", then copied into the in-memory profile so it
        ' matches what was stored.
        usrProfile.Set_PW(usrProfile.pUserProfile.User_Id, New_PW_TB.Text, "N")
        usrProfile.pUserProfile.Password = New_PW_TB.Text
        usrProfile.pUserProfile.New_Flg = "N"
        Msg_TB.Text = "Successful password change."
        Msg_TB.Visible = True
        Msg_TB.ForeColor = Color.Green
        ' Once the change succeeds, Button1 is hidden so it cannot be submitted twice. The
        ' relabelled button still returns DialogResult.Cancel.
        Button1.Visible = False
        Cancel_Button.Text = "Close"
    End Sub

    Private Sub ChangePW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        usrProfile = LoginForm1.usrProfile
        Cancel_Button.Text = "Cancel"
        ' A New_Flg of "Y" shows the must-change notice before any input.
        If usrProfile.pUserProfile.New_Flg = "Y" Then
            Msg_TB.Text = "New User Id must change their password."
            Msg_TB.Visible = True
        Else
            Msg_TB.Visible = False
        End If
        ' Pressing Enter runs Button1.
        Me.AcceptButton = Button1
    End Sub
End Class
