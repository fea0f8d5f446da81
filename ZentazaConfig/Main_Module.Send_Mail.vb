' Emails a facility's eMAR ID and name from the form to an address the user types in.
' Send_Mail_Click prompts until the address passes a pattern check or the input is blank, then
' calls Send_Data. Send_Data builds an HTML message in the module-level message field and sends it
' asynchronously over Gmail SMTP with SSL, using the configured account. While the send runs, the
' form's button is disabled.
Imports MySql.Data.MySqlClient

Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports Common_Module
Imports Common_Module.Common
Imports Common_Module.Config
Imports Common_Module.InventItem
Imports Common_Module.Cmn_NonSQL
Imports Common_Module.UserLogin
Imports Common_Module.Cmn_SQL

Partial Module Main_Module

    Private Sub Send_Data(ByVal email As String)
        Dim Reply_To As New MailAddress(Config.Common.MAil_Userid, "Zentaza Info")
        Dim Addressee As New MailAddress(email)
        message = New MailMessage(Reply_To, Addressee)
        ' The button is disabled before sending, and DoEvents repaints it, so it shows as disabled
        ' while the message is built.
        Form1.eMail_LTC_Guid_Btn.Enabled = False
        Common.DoEvents()                                               'Update the VB Screen
        Dim SMTP As New SmtpClient("smtp.gmail.com", Port_eMail)
        ' When Type.GetType("Mono.Runtime") finds no type, the code is not running on Mono and
        ' default credentials are requested. The explicit Credentials assigned below come later.
        If Type.GetType("Mono.Runtime") Is Nothing Then SMTP.UseDefaultCredentials = True
        SMTP.EnableSsl = True 'TLS security on google works like a SSL cert  
        message.Subject = "Zentaza : eMAR Facility Code" 'Create the body of Email
        SMTP.Credentials = New System.Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)
        message.Sender = Reply_To
        message.IsBodyHtml = True
        message.Body &= "<head>These are the Codes for the Facility to enable the eMAR function</head><br><br>"
        message.Body &= "<body>"
        message.Body &= "<p>Facility eMAR ID : <span style=""font-family: arial,helvetica,sans-serif; color: #3366ff;""><strong><span style=""font-size: small;"">" & Form1.LTC_Code.Text & "</span></strong></span></p><br>"
        message.Body &= "<p>"
        message.Body &= "<p>Facility Name : <span style=""font-family: arial,helvetica,sans-serif; color: #3366ff;""><strong><span style=""font-size: small;"">" & Form1.Facility_Name.Text & "</span></strong></span></p><br>"
        message.Body &= "<p>"
        message.Body &= "<p>Enter these informations in the Configuration, under the Facility Tab.</p>"
        message.Body &= "</body>"
        Try 'Send mail
            ' Removing the handler before adding it keeps the handler attached only once.
            RemoveHandler SMTP.SendCompleted, AddressOf Async_Message_Completed
            Dim userstate As String = "Async Mail"
            AddHandler SMTP.SendCompleted, AddressOf Async_Message_Completed
            ' SendAsync returns at once, and its outcome goes to Async_Message_Completed with the
            ' userstate. The Catch only sees errors raised while starting the send.
            SMTP.SendAsync(message, userstate)
        Catch ex As SmtpException
            Form1.eMail_LTC_Guid_Btn.Enabled = True
            MsgBox("Mail NOT Sent.  " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Send_Mail_Click(sender As Object, e As EventArgs)
Get_Email:
        Dim email As String = InputBox("Your email address", "Return email")
        If Text.RegularExpressions.Regex.IsMatch(email.Trim, "^[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}$") Then
            Send_Data(email.Trim)
        Else
            ' InputBox returns an empty string on Cancel, so blank or whitespace-only input counts
            ' as cancelling.
            If email.Trim.Length > 0 Then
                MsgBox("Invalid Email Address.  Mail NOT Sent.  Please try again", MsgBoxStyle.Critical)
                GoTo Get_Email
            Else
                MsgBox("Action Cancelled by User!", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

End Module
