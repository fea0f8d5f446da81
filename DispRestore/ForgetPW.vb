Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports Common
Imports Common.Non_SQL


''' <summary>
''' A password-reset dialog for the user picked on the login form. On load it shows that user's id
''' and email, and it closes at once for three reserved ids. Clicking send builds an HTML message
''' holding a new eight-character password and sends it asynchronously over SSL. That password waits
''' in new_Pw until the completion handler runs. Only a successful delivery stores it in the profile
''' and passes it to Set_PW; a failed send keeps the old password and re-enables the send button.
''' </summary>
Public Class ForgetPW
    Public usrProfile As New UserProfile
    Private new_Pw As String
    Private UserState As Object

    Private Sub ForgetPW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        ' The login form reads Password back from this field after the dialog closes.
        usrProfile = LoginForm1.usrProfile
        First_Char.Text = String.Empty
        userName_TB.Text = usrProfile.pUserProfile.Logon_User_Id
        email_TB.Text = usrProfile.pUserProfile.Email_addr
        If usrProfile.pUserProfile.Logon_User_Id = "Public" Or
            usrProfile.pUserProfile.Logon_User_Id = "ADMIN" Or
            usrProfile.pUserProfile.Logon_User_Id = "Zentaza" Then
            MsgBox("This Logon userid " + usrProfile.pUserProfile.Logon_User_Id + " is reserved. Password can't be changed.")
            Me.Close()
        End If
    End Sub

    Public Sub Async_Message_Completed(ByVal Sender As Object,
                      ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        ' Determine whether an error occurred during message deliveery,
        ' and if so, inform the user.

        CType(Sender, SmtpClient).Dispose()
        ' The message was passed as SendAsync's userState, so it comes back here to be disposed;
        ' both disposals happen whether or not delivery failed.
        CType(e.UserState, MailMessage).Dispose()

        ' Let the user know the message was sent.
        If Not e.Error Is Nothing Then
            ' Only the send button is re-enabled; Button1 stays disabled after a failure.
            Send_to_email.Enabled = True
            MsgBox("Error Sending New password to your email : " + e.Error.Message)
        Else
            usrProfile.pUserProfile.Password = new_Pw
            usrProfile.Set_PW(usrProfile.pUserProfile.User_Id, new_Pw, "Y")
            MsgBox("New Password sent to your email address.")
            Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Send_to_email_Click(sender As Object, e As EventArgs) Handles Send_to_email.Click
        Dim SmtpMail As New SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)

        ' The explicit Credentials assigned below take the place of this default setting for the
        ' send.
        If Type.GetType("Mono.Runtime") Is Nothing Then SmtpMail.UseDefaultCredentials = True
        SmtpMail.EnableSsl = True

        Dim Common As Common_Config_Struc
        Common = Me.Load_Common_Config()

        ' A blank or whitespace-only address closes the dialog; a non-empty malformed address
        ' makes the MailAddress constructor throw before the Try below.
        If email_TB.Text.Trim.Length > 0 Then
            Dim TO_eMail As MailAddress
            Dim FROM_eMail As MailAddress
            Dim MailMsg As MailMessage

            TO_eMail = New MailAddress(email_TB.Text)
            FROM_eMail = New MailAddress(Common.MAil_Userid, "Zentaza Support")
            MailMsg = New MailMessage(FROM_eMail, TO_eMail)
            Button1.Enabled = False
            Send_to_email.Enabled = False
            MailMsg.Subject = "Zentaza-USA: Password Reset"

            SmtpMail.Credentials = New System.Net.NetworkCredential(Common.MAil_Userid, Common.Mail_password)
            MailMsg.IsBodyHtml = True

            new_Pw = Gen_Password()
            ' And now we can configure the message by adding a body.
            MailMsg.Body = "The password for userid " + userName_TB.Text + " has been reset to : " + new_Pw

            ' Finally, we can send the message.
            Try
                ' The client is new on each click, so the handler is attached once per client.
                ' Delivery errors arrive later in e.Error, not here.
                AddHandler SmtpMail.SendCompleted, AddressOf Async_Message_Completed
                SmtpMail.SendAsync(MailMsg, MailMsg)
            Catch ex As SmtpException
                MailMsg.Dispose()
                SmtpMail.Dispose()
                Send_to_email.Enabled = True
                MsgBox(ex.Message)
            End Try

        Else
            SmtpMail.Dispose()
            MsgBox("You don't have a valid email address. Please contact your administrator to reset your password.",
                   MsgBoxStyle.OkOnly)
            Me.Close()
        End If
    End Sub

    Private Function Load_Common_Config() As Common_Config_Struc
        Return Common.Exec_Load_Config(False, True, False, False).Common
    End Function

    Private Function Gen_Password() As String
        ' The pattern is upper, lower, upper, digit, upper, digit, upper, lower, with inclusive
        ' ranges A–Z, a–z and 0–9, for example "AbC1D2Eg".
        Return Chr(Next_Random(65, 90)) + Chr(Next_Random(97, 122)) +
               Chr(Next_Random(65, 90)) + Chr(Next_Random(48, 57)) +
               Chr(Next_Random(65, 90)) + Chr(Next_Random(48, 57)) +
               Chr(Next_Random(65, 90)) + Chr(Next_Random(97, 122))
    End Function

    Private Shared Function Next_Random(minValue As Integer, maxValue As Integer) As Integer
        Dim bytes(3) As Byte
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(bytes)
        End Using
        ' Both bounds are inclusive. Four random bytes make an unsigned value, which is reduced by
        ' the span: for 65 to 90 the span is 26, a raw 100 gives 100 mod 26 = 22, and the result
        ' is 87 ("W").
        Return minValue + CInt(BitConverter.ToUInt32(bytes, 0) Mod CUInt(maxValue - minValue + 1))
    End Function
End Class
