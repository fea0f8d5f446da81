' Shows a modal login dialog that checks a user name and password for a named function and returns
' the resulting user profile. Execute_Authentification stores the function name, shows the form
' and returns usrProfile once the form closes. OK_Click calls Authenticate_User and closes with OK
' only for an authenticated, non-"Public" user with no error message who is authorized for the
' function. Any other way of closing clears both flags in FormClosing. A label click offers a
' password reset for an existing user, and the OK button stays disabled until both fields hold at
' least three non-blank characters.
Imports System.Net.Mail

Public Class LoginForm1
    'NOTE: This form is used for prompting the user for User name and password.

#Region ":  Global declarations"

    Public usrProfile As New Common.UserProfile
    Public Fn_Name As String
    Private ChagePwDlg As Form = New ChangePW

    Private Security_Chars As Integer


#End Region


    ''' <summary>
    ''' Blocks until the dialog closes and returns the same profile object whether login succeeded
    ''' or was cancelled, so callers must check Authenticated and Function_Authorized.
    ''' </summary>
    Public Function Execute_Authentification(ByVal Function_Name As String, ByVal Min_Char As Integer) As Common.UserProfile
        Fn_Name = Function_Name 'Receive Function name here
        Security_Chars = Min_Char ' Mini Character for Password. 
        Me.ShowDialog() 'Display
        Return Me.usrProfile
    End Function

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        usrProfile.Authenticate_User(UsernameTextBox.Text, PasswordTextBox.Text, Fn_Name, Config.Common)

        If usrProfile.pUserProfile.Authenticated Then
            ' The "Public" account can authenticate but is refused here, so the fields are cleared
            ' and the dialog stays open.
            If usrProfile.pUserProfile.Logon_User_Id = "Public" Then
                MsgBox("Please logon with a valid userid. ", MsgBoxStyle.Exclamation)
                Me.UsernameTextBox.Text = ""
                Me.PasswordTextBox.Text = ""
                Me.UsernameTextBox.Focus()
                Exit Sub
            ElseIf usrProfile.pUserProfile.Error_Message.Trim.Length > 0 Then
                MsgBox(usrProfile.pUserProfile.Error_Message, MsgBoxStyle.Exclamation)
                ChangePW.ShowDialog()
                Exit Sub
            ElseIf Not usrProfile.pUserProfile.Function_Authorized Then
                MsgBox("You do not have access to this function : " & Fn_Name, MsgBoxStyle.Exclamation)
                Exit Sub
            End If 'If no errors returned then attempt to validate access to the function

            ' DialogResult is set to OK before Close so that FormClosing keeps the flags.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close() 'Close the login Form on success
        Else
            MsgBox("Authentification failed : " & usrProfile.pUserProfile.Error_Message, MsgBoxStyle.Exclamation)
            Me.PasswordTextBox.Text = ""
            Me.PasswordTextBox.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        usrProfile.pUserProfile.Function_Authorized = False
        usrProfile.pUserProfile.Authenticated = False
        MsgBox("Authentification cancelled by User", MsgBoxStyle.Exclamation)
        Me.Close()
    End Sub

    Private Sub LoginForm1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Covers the close box and every non-OK exit, so a dialog closed without success never
        ' returns an authenticated profile.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            usrProfile.pUserProfile.Function_Authorized = False
            usrProfile.pUserProfile.Authenticated = False
        End If
    End Sub

    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        Me.LogoPictureBox.Image = Common.Get_App_Logo("")
        Me.PasswordTextBox.Text = ""
        Set_Ok_Button()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click


        If Me.UsernameTextBox.Text.Trim = "" Then
            MsgBox("Please enter your User name.")
        Else

            ' Passes an empty function name only to look the user up; a User_Id of 0 is treated as
            ' an unknown user.
            usrProfile.Authenticate_User(UsernameTextBox.Text, PasswordTextBox.Text, "", Config.Common)
            If usrProfile.pUserProfile.User_Id = 0 Then
                MsgBox("Authentification failed. User Name doesn't exist. ", MsgBoxStyle.Exclamation)
            Else
                ForgetPW.ShowDialog()
                ' Copies the password from the reset dialog's profile into this form's profile.
                usrProfile.pUserProfile.Password = ForgetPW.usrProfile.pUserProfile.Password
                Me.PasswordTextBox.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Public Sub Set_Ok_Button()
        ' Lengths are measured after trimming, so "  ab  " counts as 2 and keeps OK disabled
        ' whatever the password length.
        If PasswordTextBox.Text.Trim.Length >= 3 And UsernameTextBox.Text.Trim.Length >= 3 Then
            OK.Enabled = True
        Else : OK.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Handles both text boxes, so an edit in either one re-evaluates the button.
    ''' </summary>
    Private Sub UsernameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsernameTextBox.TextChanged, PasswordTextBox.TextChanged
        Set_Ok_Button()
    End Sub

    Private Sub Video_Security_Click(sender As Object, e As EventArgs) Handles Video_Security.Click
        Dim tmp As New System.Diagnostics.Process
        ' Any failure to start the external link is silently ignored.
        Try
            System.Diagnostics.Process.Start("https://youtu.be/53fUibTrqE4")
            tmp.Dispose()
        Catch ex As Exception
        End Try

    End Sub

  
End Class
