' Shows the eMAR code of a chosen facility so the user can copy it to the clipboard or email it.
' Loading fills the list, and selecting a facility puts its GUID into LTC_Code. Send_Mail_Click
' asks for an address and validates it, then Send_Data builds an HTML message and sends it
' asynchronously. Async_Message_Completed cleans up afterwards. The message field is shared
' between Send_Data and the completion handler, and Send_Mail stays disabled while a send is
' pending.
Imports System.ComponentModel
Imports Common.GeneralRoutines.Common
Imports System.Text.RegularExpressions


Public Class Mail_LTC_Code

    ''' <summary>
    ''' Resets the auto-logoff timer and returns Cancel to the code that opened the dialog.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Main_Module.Reset_Auto_Logoff_Timer()  'Reset Auto Log off Timer
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Manual_License_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        Msg.Text = ""
        LTC_Code.Text = ""
        Facility_List.Items.Clear()
        ' Only facilities whose Facility_eMAR_Cie equals "D" are listed.
        For ix As Integer = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities(ix).Facility_eMAR_Cie = "D" Then Facility_List.Items.Add(Config.Common.Facilities(ix).Facility_name)
        Next
        If Facility_List.Items.Count > 0 Then
            ' Selecting index 0 raises SelectedIndexChanged, which fills LTC_Code for the first
            ' listed facility.
            Facility_List.SelectedIndex = 0
        Else
            MsgBox("You need to Setup the Facilities in the configuration before")
            Me.Close()
        End If


    End Sub

    Dim Xmit_Key As Common.Non_SQL.Xmit_Key_Data_Struc
    Dim Msg2 As String
    ''' <summary>
    ''' Raised by the SmtpClient once SendAsync finishes, so Sender is that client. On success or
    ''' error it hides the status text, re-enables Send_Mail, and disposes the shared message and
    ''' the client.
    ''' </summary>
    Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        If Not e.Error Is Nothing Then

            MsgBox("Error Sending info to Zentaza : " & e.Error.Message & vbCrLf & vbCrLf & "Please copy to ClipBoard and send email to support@vendor.example")
        Else
            message.Attachments.Dispose()
        End If

        Msg.Visible = False
        Send_Mail.Enabled = True
        message.Dispose()
        DirectCast(Sender, System.Net.Mail.SmtpClient).Dispose()

    End Sub
    Dim Key As Common.Non_SQL.Zentaza_Key
    ''' <summary>
    ''' Built once when the form is constructed, from the configured mail user id. It serves as both
    ''' From and Sender.
    ''' </summary>
    Dim fromAddr As New System.Net.Mail.MailAddress(Config.Common.MAil_Userid, "Zentaza Info")

    Private Sub Send_Data(email As String)
        Dim toAddress As New System.Net.Mail.MailAddress(email)
        Dim client As System.Net.Mail.SmtpClient

        message = New System.Net.Mail.MailMessage(fromAddr, toAddress)
        Msg.ForeColor = Drawing.Color.Blue
        Msg.Text = "Sending Information ... "
        Msg.Visible = True
        ' Disabling the button stops a second send from replacing the message field before the
        ' completion handler disposes it.
        Send_Mail.Enabled = False
        Me.Refresh()

        ' Refresh and DoEvents let the status text paint before the mail setup runs.
        Main_Module.Common.DoEvents()

        client = New System.Net.Mail.SmtpClient("smtp.gmail.com", Main_Module.Cmn_NonSQL.Port_eMail)

        ' The explicit Credentials assigned below are the ones in effect for the send.
        If Type.GetType("Mono.Runtime") Is Nothing Then client.UseDefaultCredentials = True
        client.EnableSsl = True

        message.Subject = "Zentaza : eMAR Facility Code"
        client.Credentials = New System.Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)
        message.Sender = fromAddr
        message.IsBodyHtml = True

        ' A new MailMessage starts with an empty Body. The facility code and name are inserted as
        ' they appear on the form.
        message.Body = message.Body & "<head>Thesa are the Codes for the Facility to enable the eMAR function</head><br><br>"
        message.Body = message.Body & "<body>"
        message.Body = message.Body & "<p>Facility eMAR ID : <span style=""font-family: arial,helvetica,sans-serif; color: #3366ff;""><strong><span style=""font-size: small;"">"
        message.Body = message.Body & LTC_Code.Text & "</span></strong></span></p><br>"

        message.Body = message.Body & "<p>"
        message.Body = message.Body & "<p>Facility Name : <span style=""font-family: arial,helvetica,sans-serif; color: #3366ff;""><strong><span style=""font-size: small;"">"
        message.Body = message.Body & Facility_List.Text & "</span></strong></span></p><br>"
        message.Body = message.Body & "<p>"
        message.Body = message.Body & "<p>Enter these informations in the Configuration, under the Facility Tab.</p>"
        message.Body = message.Body & "</body>"

        Try
            ' Removing the handler before adding it keeps at most one subscription on this client.
            RemoveHandler client.SendCompleted, AddressOf Async_Message_Completed
            Dim userState As Object = "Async Mail"
            AddHandler client.SendCompleted, AddressOf Async_Message_Completed

            ' SendAsync returns at once. Cleanup then happens in Async_Message_Completed, and this
            ' Catch repeats that cleanup only for errors thrown synchronously.
            client.SendAsync(message, userState)
        Catch ex As System.Net.Mail.SmtpException
            MsgBox("Error Sending info to Zentaza : " & ex.Message & vbCrLf & vbCrLf & "Please copy to ClipBoard and send email to support@vendor.example")
            Msg.Visible = False
            Send_Mail.Enabled = True
            message.Dispose()
            client.Dispose()
        End Try

    End Sub

    Dim message As System.Net.Mail.MailMessage

    Private Sub Send_Mail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Send_Mail.Click


TryAgain:

        Main_Module.Reset_Auto_Logoff_Timer()  'Reset Auto Log off Timer

        Dim email As String = InputBox("Your email address", "Return email")

        ' The pattern is anchored, so the whole trimmed text must be a single address.
        If Regex.IsMatch(email.Trim, "^[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}$") Then
            Send_Data(email.Trim)
            Exit Sub

        Else
            ' Whitespace-only input trims to length 0 and is treated as a cancel.
            If email.Trim.Length > 0 Then
                MsgBox("Invalid Email Address.  Mail NOT Sent.  Please try again", MsgBoxStyle.Critical)
                GoTo TryAgain
            End If

        End If

        MsgBox("Action Cancelled by User!", MsgBoxStyle.Critical)

    End Sub

    Dim Cnt As Integer = 0
    Private Sub Copy_CB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy_CB.Click


        Try

            Main_Module.Reset_Auto_Logoff_Timer()  'Reset Auto Log off Timer

            ' Clipboard access can fail while another process holds it, so failure is shown in
            ' red.
            Clipboard.Clear()
            Clipboard.SetText(LTC_Code.Text)

            Msg.Text = "Copied to Clipboard"
            Msg.ForeColor = Drawing.Color.Green
            Msg.Visible = True
        Catch Ex As Exception
            Msg.Text = "Could not copy to Clipboard"
            Msg.ForeColor = Drawing.Color.Red
            Msg.Visible = True
        End Try

    End Sub

    Private Sub Facility_List_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Facility_List.SelectedIndexChanged
        Main_Module.Reset_Auto_Logoff_Timer()  'Reset Auto Log off Timer
        ' Matches by facility name, so with duplicate names the last match wins. With no match,
        ' LTC_Code keeps its previous value.
        For ix As Integer = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities(ix).Facility_name = Facility_List.Text Then LTC_Code.Text = Config.Common.Facilities(ix).Facility_GUID
        Next
    End Sub
End Class
