Imports System.Net
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports Common
Imports Common.Non_SQL

''' <summary>
''' Resets a user's password by mailing a new random one and storing it only after the mail is sent.
''' Load takes the profile from LoginForm1 and closes straight away for three reserved logon ids.
''' Send_to_email_Click builds the message with the mail account held in the common config and sends
''' it asynchronously. Async_Message_Completed then releases the client and the message. On error it
''' re-enables sending; otherwise it saves new_Pw through Set_PW and closes. new_Pw carries the
''' generated password from the click to the completion handler.
''' </summary>
Public Class ForgetPW

    Public usrProfile As New UserProfile
    ''' <summary>
    ''' Set just before the send and read in Async_Message_Completed, so the profile keeps its old
    ''' password until the mail has gone out.
    ''' </summary>
    Private new_Pw As String
    Private UserState As Object

    Private Sub ForgetPW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        ControlBox = True
        usrProfile = LoginForm1.usrProfile

        First_Char.Text = String.Empty
        userName_TB.Text = usrProfile.pUserProfile.Logon_User_Id
        email_TB.Text = usrProfile.pUserProfile.Email_addr

        If usrProfile.pUserProfile.Logon_User_Id = "Public" Or usrProfile.pUserProfile.Logon_User_Id = "ADMIN" Or usrProfile.pUserProfile.Logon_User_Id = "Zentaza" Then
            MsgBox("This Logon userid " & usrProfile.pUserProfile.Logon_User_Id & " is reserved. Password can't be changed.")
            Close()
        End If
    End Sub

    Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Dim client As SmtpClient = TryCast(Sender, SmtpClient)
        If client IsNot Nothing Then client.Dispose()
        ' The message was passed to SendAsync as its user state, so it comes back here in
        ' e.UserState to be disposed.
        Dim msg As MailMessage = TryCast(e.UserState, MailMessage)
        If msg IsNot Nothing Then msg.Dispose()
        If (Not (e.Error Is Nothing)) Then
            Send_to_email.Enabled = True
            MsgBox("Error Sending New password to your email : " & e.Error.Message)
        Else
            ' The password is changed in the profile and in storage only on this success path.
            usrProfile.pUserProfile.Password = new_Pw
            usrProfile.Set_PW(usrProfile.pUserProfile.User_Id, new_Pw, "Y")
            MsgBox("New Password sent to your email address.")
            Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub Send_to_email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Send_to_email.Click
        Dim SmtpClient As New SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)
        SmtpClient.UseDefaultCredentials = True
        SmtpClient.EnableSsl = True


        Dim ob_App_config = Common.Exec_Load_Config(False, True, False, False)
        Dim lxd_Config_Rec As Common_Config_Struc = ob_App_config.Common

        If email_TB.Text.Trim.Length > 0 Then
            Dim recipient As New MailAddress(email_TB.Text)

            Dim Admin_User_address As New MailAddress(lxd_Config_Rec.MAil_Userid, "Zentaza Support")
            Dim emailMessage As New MailMessage(Admin_User_address, recipient)


            ' Both buttons stay disabled while the send is pending, so no second password can be
            ' generated before the completion handler runs.
            Button1.Enabled = False
            Send_to_email.Enabled = False
            emailMessage.Subject = "Zentaza-USA: Password Reset"
            ' The sign-in for the mail server comes from the loaded common config. Assigning
            ' Credentials takes the place of the default credentials set above.
            SmtpClient.Credentials = New System.Net.NetworkCredential(lxd_Config_Rec.MAil_Userid, lxd_Config_Rec.Mail_password)

            emailMessage.IsBodyHtml = True
            new_Pw = Gen_Password()

            emailMessage.Body = "The password for userid " & userName_TB.Text & " has been reset to : " & new_Pw

            Try
                AddHandler SmtpClient.SendCompleted, AddressOf Async_Message_Completed
                SmtpClient.SendAsync(emailMessage, emailMessage)
            Catch ex As SmtpException
                ' When SendAsync throws here, the client and message are released at once and
                ' Send_to_email is enabled again, so the user can retry.
                emailMessage.Dispose()
                SmtpClient.Dispose()
                Send_to_email.Enabled = True
                MsgBox(ex.Message)
            End Try
        Else
            SmtpClient.Dispose()
            MsgBox("You don't have a valid email address. Please contact your administrator to reset your password.")
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds eight characters in a fixed pattern: upper, lower, upper, digit, upper, digit, upper,
    ''' lower. Each character is drawn by Rnd_Char from one generator, which Using disposes after
    ''' the result is built.
    ''' </summary>
    Private Function Gen_Password() As String

        Using pwRnd As New RNGCryptoServiceProvider
            Dim pwRndSixDigit As String
            pwRndSixDigit = Rnd_Char(pwRnd, "A"c, "Z"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "a"c, "z"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "A"c, "Z"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "0"c, "9"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "A"c, "Z"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "0"c, "9"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "A"c, "Z"c)
            pwRndSixDigit &= Rnd_Char(pwRnd, "a"c, "z"c)
            Return (pwRndSixDigit)
        End Using

    End Function

    Private Function Rnd_Char(ByVal pwRnd As RNGCryptoServiceProvider, ByVal lowChar As Char, ByVal highChar As Char) As String
        Dim rndBytes(3) As Byte
        pwRnd.GetBytes(rndBytes)
        ' The range is inclusive. For 'A' to 'Z', 90 - 65 + 1 = 26. If the four bytes read as 100,
        ' then 100 Mod 26 = 22, and 65 + 22 = 87 gives 'W'. For '0' to '9', the range is 10.
        Dim charRange As UInteger = CUInt(AscW(highChar) - AscW(lowChar) + 1)
        Return ChrW(AscW(lowChar) + CInt(BitConverter.ToUInt32(rndBytes, 0) Mod charRange)).ToString
    End Function

End Class
