' Shows a persistent workstation ID and lets the user copy it to the clipboard or mail it with the
' pharmacy's details. On load the form reuses the ID held in config, or creates and saves a new
' one. Send_Mail_Click asks for and checks a return address, Send_Data builds an HTML message and
' starts an asynchronous send, and Async_Message_Completed disposes the message and client. The
' send button stays disabled from the start of a send until its cleanup, so the shared message
' field holds one pending message at a time.
Imports System.ComponentModel
Imports System.Net.Mail
Imports Common_Module
Imports Common_Module.Config
Imports Common.Non_SQL


Public Class Static_WSID

    Public Delegate Sub SetText_CallBack(ByVal Text As String, ByVal Col As Color)

    Private Xmit_Key As Xmit_Key_Data_Struc
    Private Msg2 As String

    Private Cnt As Integer = 0
    Private Key_Check_Completed As Boolean
    Private Key As Zentaza_Key
    Private Key_Timer_Count As Integer


    ''' <summary>
    ''' Writes the ID to local config and also updates the in-memory value, so later code in this
    ''' session sees it without a reload.
    ''' </summary>
    Public Sub Save_Static_WSID(WS As String)

        Common.Save_Local_Config_Element("STATIC WS_ID", WS, 0, "Y")
        Config.Common.Static_Machine_GUID = WS
    End Sub


    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click

        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub SetText(Text As String, col As Color)
        Msg.Text = Text
        Msg.ForeColor = col
        Msg.Visible = True
    End Sub

    Private Sub Static_WSID_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)
        Timer1.[Enabled] = False
        Timer1.Interval = 100
        Msg.Text = ""

        ' A blank or whitespace-only stored ID counts as missing and is replaced with a new one.
        If Config.Common.Static_Machine_GUID.Trim.Length > 0 Then
            WS_ID.Text = Config.Common.Static_Machine_GUID
        Else
            ' The GUID becomes 32 uppercase hex characters, for example "1b4e28ba-2fa1-..." turns
            ' into "1B4E28BA2FA1...". Saving it at once keeps the same ID on later runs.
            WS_ID.Text = Guid.NewGuid.ToString.Replace("-", "").ToUpper
            Save_Static_WSID(WS_ID.Text)
        End If


    End Sub

    ''' <summary>
    ''' Created when the form is built from the configured mail user. It serves as both From and
    ''' Sender.
    ''' </summary>
    Private fromAddr As New MailAddress(Config.Common.MAil_Userid, "Zentaza Info")
    Private message As MailMessage

    Private Key_AsyncState As Object


    ''' <summary>
    ''' Runs when SendAsync finishes. Either way it disposes the message and client, hides the
    ''' status text and re-enables the button that Send_Data disabled.
    ''' </summary>
    Sub Async_Message_Completed(Sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        If Not (e.Error Is Nothing) Then
            MsgBox("Error Sending info to Zentaza : " + e.Error.Message + vbCrLf + vbCrLf + "Please copy to Clipboard and send email to support@helpdesk.example")
        Else
            message.Attachments.Dispose()
        End If
        message.Dispose()
        DirectCast(Sender, SmtpClient).Dispose()
        Msg.Visible = False
        Send_Mail.Enabled = True
    End Sub


    Private Sub Send_Data(ByVal email As String)


        Dim toAddr As New MailAddress("support@helpdesk.example")
        message = New MailMessage(fromAddr, toAddr)
        Msg.ForeColor = Color.Blue
        Msg.Text = "Sending Information ... "
        Msg.Visible = True
        ' Disabling the button stops a second click from replacing the message field while a send
        ' is pending. Refresh and DoEvents paint the status text before the SMTP work starts.
        Send_Mail.Enabled = False
        Refresh()

        Common.DoEvents()

        Dim Mail_Client As New SmtpClient("smtp.gmail.com", Port_eMail)

        ' Only applies outside Mono. The explicit credentials assigned below replace these
        ' defaults, because they are set afterwards.
        If Type.GetType("Mono.Runtime") Is Nothing Then Mail_Client.UseDefaultCredentials = True
        Mail_Client.EnableSsl = True

        message.Subject = "WorkStation ID : " + Config.Common.Pharm_Name

        Mail_Client.Credentials = New System.Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)

        message.Sender = fromAddr
        message.IsBodyHtml = True
        ' A new MailMessage starts with an empty body, so these appends build the whole HTML text
        ' in order.
        message.Body += "<head>This is the STATIC WorkStation ID for the Pharmacy Workstation</head><br><br>"
        message.Body += "<body>"

        message.Body += "<p>" & "WorkStation ID : " & "<span style=""font-family: arial,helvetica,sans-serif; color: #3366ff;""><strong><span style=""font-size: small;"">"
        message.Body += WS_ID.Text & "</span></strong></span></p><br>"
        message.Body += "<p>" & "Pharmacy Address : " & Config.Common.Pharm_Adr1 & "</p>"
        message.Body += "<p>" & "Pharmacy City    : " & Config.Common.Pharm_City & "</p>"
        message.Body += "<p>" & "Pharmacy State   : " & Config.Common.Pharm_State & "</p>"
        message.Body += "<p>" & "Pharmacy Zip     : " & Config.Common.Pharm_Zip & "</p>"
        message.Body += "<p>" & "Pharmacy Phone   : " & Config.Common.Pharm_Phone & "</p><br>"
        message.Body += "<p>" & "Return email : " & email & "</p><br>"

        message.Body += "</body>"

        Try
            ' Remove any existing handler for the SendCompleted event.
            RemoveHandler Mail_Client.SendCompleted, AddressOf Async_Message_Completed

            Dim userState As String = "Async Mail"

            AddHandler Mail_Client.SendCompleted, AddressOf Async_Message_Completed

            ' Returns without waiting for the send. Cleanup happens in Async_Message_Completed.
            Mail_Client.SendAsync(message, userState)
        Catch ex As SmtpException
            MsgBox("Error Sending info to Zentaza : " + ex.Message + vbCrLf + vbCrLf + "Please copy to Clipboard and send email to support@helpdesk.example")
            message.Dispose()
            Mail_Client.Dispose()
            Msg.Visible = False
            Send_Mail.Enabled = True
        End Try

    End Sub


    Private Sub Send_Mail_Click(sender As System.Object, e As System.EventArgs) Handles Send_Mail.Click

        ' Repeats until the input matches or is blank.
        While 1
            Dim Email = InputBox("Your email address", "Return email")
            If System.Text.RegularExpressions.Regex.IsMatch(Email, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
                Send_Data(Email)
                Exit Sub

            Else
                ' InputBox returns an empty string on Cancel, so both Cancel and blank input end
                ' in the cancellation message.
                If Email.Trim.Length <= 0 Then
                    Exit While
                End If
                MsgBox("Invalid Email Address.  Mail NOT Sent.  Please try again", MsgBoxStyle.Critical)
            End If
        End While
        MsgBox("Action Cancelled by User!", MsgBoxStyle.Critical)

    End Sub

    Private Sub Copy_CB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy_CB.Click
        ' Clipboard failures are caught and shown in red instead of being raised.
        Try
            Clipboard.Clear()
            Clipboard.SetText(WS_ID.Text)

            Msg.Text = "Copied to Clipboard"
            Msg.ForeColor = Color.Green
            Msg.Visible = True
        Catch ex As Exception
            Msg.Text = "Could not copy to Clipboard"
            Msg.ForeColor = Color.Red
            Msg.Visible = True
        End Try

    End Sub
End Class
