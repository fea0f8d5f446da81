' Collects a support request from the eMAR info form, lets the user attach files, and emails
' everything to the support addresses over SMTP. Startup resets the form and wires its events.
' Each edit re-runs a validation check that enables the Send button only when every required field
' looks valid. Sending builds the message, attaches the file paths held in the grid and starts an
' asynchronous send. The completion callback then disposes the attachments and the client and
' closes the form.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports Common
Imports Common.Cmn_Nonsql

Imports System.Object
#End Region

Module Send_Info_eMAR_Module
    ''' <summary>
    ''' Used both as the From and the Sender of every outgoing message, with a fixed display name.
    ''' </summary>
    Dim fromAddr As New MailAddress(Config.Common.MAil_Userid, "Zentaza eMAR Info")
    Public Send_Info_Dir As String = SQL_Cls.DataDir & "\Send_Info"
    Public Comment_Box_In As Boolean
    ''' <summary>
    ''' Removing before adding means a second startup never leaves a handler attached twice, because
    ''' RemoveHandler on a delegate that is not attached does nothing. The Send button stays
    ''' disabled until email_TextChanged finds every field valid.
    ''' </summary>
    Public Sub Send_Info_eMAR_Startup_tasks()
        Remove_Handlers()
        Add_Handlers()
        Send_Info_eMAR.Send_Info_Button.Enabled = False
        Comment_Box_In = False
        Send_Info_eMAR.email.Text = Config.Common.Pharm_eMail
        Send_Info_eMAR.Telno.Text = Config.Common.Pharm_Phone
        ' Pre-fills the contact, email and phone fields from configuration, so the user usually
        ' only picks a problem area and writes a comment.
        Send_Info_eMAR.Contact.Text = Config.Common.Pharmacist(Curr_Pharmacist)
        Send_Info_eMAR.Problem_Area.SelectedIndex = 0
        Send_Info_eMAR.DataGridView1.Rows.Clear()
        Send_Info_eMAR.Comment_Box.Text = ""


    End Sub
    Public Sub Add_Handlers()
        AddHandler Send_Info_eMAR.Cancel_Button.Click, AddressOf Cancel_Button_Click
        AddHandler Send_Info_eMAR.Send_Info_Button.Click, AddressOf Send_Info_Button_Click
        AddHandler Send_Info_eMAR.email.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_eMAR.Telno.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_eMAR.Comment_Box.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_eMAR.Contact.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_eMAR.Problem_Area.SelectedIndexChanged, AddressOf email_TextChanged
        AddHandler Send_Info_eMAR.Comment_Box.Enter, AddressOf Comment_Box_Enter
        AddHandler Send_Info_eMAR.Comment_Box.Leave, AddressOf Comment_Box_Leave
        AddHandler Send_Info_eMAR.Button1.Click, AddressOf Button1_Click
        AddHandler Send_Info_eMAR.DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        AddHandler Send_Info_eMAR.DeleteAttachmentToolStripMenuItem.Click, AddressOf DeleteAttachmentToolStripMenuItem_Click


    End Sub
    Public Sub Remove_Handlers()
        RemoveHandler Send_Info_eMAR.Cancel_Button.Click, AddressOf Cancel_Button_Click
        RemoveHandler Send_Info_eMAR.Send_Info_Button.Click, AddressOf Send_Info_Button_Click
        RemoveHandler Send_Info_eMAR.email.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_eMAR.Telno.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_eMAR.Comment_Box.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_eMAR.Contact.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_eMAR.Problem_Area.SelectedIndexChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_eMAR.Comment_Box.Enter, AddressOf Comment_Box_Enter
        RemoveHandler Send_Info_eMAR.Comment_Box.Leave, AddressOf Comment_Box_Leave
        RemoveHandler Send_Info_eMAR.Button1.Click, AddressOf Button1_Click
        RemoveHandler Send_Info_eMAR.DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        RemoveHandler Send_Info_eMAR.DeleteAttachmentToolStripMenuItem.Click, AddressOf DeleteAttachmentToolStripMenuItem_Click

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Remove_Handlers()
        Send_Info_eMAR.Close()
    End Sub

    ''' <summary>
    ''' Raised by the SmtpClient when SendAsync finishes. Any error is only reported to the user.
    ''' Disposing the attachments releases the attached files, and the client is recovered from
    ''' Sender so the local variable in Send_Data is not needed.
    ''' </summary>
    Sub Async_Message_Completed(ByVal [Sender] As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        If Not (e.Error Is Nothing) Then
            ' Error
            MsgBox("Error Sending info to Zentaza")
        End If
        message.Attachments.Dispose()
        DirectCast(Sender, SmtpClient).Dispose()
        Remove_Handlers()
        Send_Info_eMAR.Close()
    End Sub
    Private Sub Send_Data()
        Dim SUPPORT_EMAILS As String
        ' Support_Userids may hold several addresses separated by ';'. Empty entries are dropped,
        ' so "a@x;;b@y" yields two recipients: the first goes into the MailMessage constructor and
        ' the rest are added to To in the loop.
        If Config.Common.Support_Userids.Trim.Length > 0 Then
            SUPPORT_EMAILS = Config.Common.Support_Userids
        Else
            SUPPORT_EMAILS = "support@vendor-helpdesk.example" ' (Your recipient's email id)
        End If
        Dim Emails() As String = SUPPORT_EMAILS.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim toAddr As New MailAddress(Emails(0), Emails(0))

        message = New MailMessage(fromAddr, toAddr)

        For zznn As Integer = 1 To Emails.Length - 1
            toAddr = New MailAddress(Emails(zznn), Emails(zznn))
            message.To.Add(toAddr)
        Next

        Send_Info_eMAR.Label1.Text = "Sending Information ... "
        Send_Info_eMAR.Refresh()
        Common.DoEvents()

        Dim smtp As New System.Net.Mail.SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)
        ' Default credentials are requested only outside Mono. The explicit Credentials set
        ' further down replace them in either case.
        If Type.GetType("Mono.Runtime") Is Nothing Then smtp.UseDefaultCredentials = True
        smtp.EnableSsl = True
        message.Subject = "Zentaza Info eMAR : " & Config.Common.Pharm_Name

        smtp.Credentials = New Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)

        message.Sender = fromAddr
        message.IsBodyHtml = False

        ' Body is appended to the new message's empty body, one labelled line per form field, with
        ' the comment text last.
        message.Body &= "Zentaza eMAR Version : " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf
        message.Body &= "email : " & Send_Info_eMAR.email.Text & vbCrLf
        message.Body &= "Telephone : " & Send_Info_eMAR.Telno.Text & vbCrLf
        message.Body &= "Contact Name : " & Send_Info_eMAR.Contact.Text & vbCrLf
        message.Body &= "Problem Area : " & Send_Info_eMAR.Problem_Area.Text & vbCrLf

        message.Body &= "Comments : " & Send_Info_eMAR.Comment_Box.Text
        Try
            RemoveHandler smtp.SendCompleted, AddressOf Async_Message_Completed
            Dim G As String

            ' Column 1 of each grid row holds the full file path written by Add_Attachment, so
            ' each row becomes one attachment read from disk.
            For row As Integer = 0 To Send_Info_eMAR.DataGridView1.Rows.Count - 1
                message.Attachments.Add(New Net.Mail.Attachment(CType(Send_Info_eMAR.DataGridView1.Rows(row).Cells(1).Value, String)))
            Next

            G = "Async Mail"
            AddHandler smtp.SendCompleted, AddressOf Async_Message_Completed
            ' Returns as soon as the send has started. The shared message must stay alive until
            ' Async_Message_Completed disposes its attachments.
            smtp.SendAsync(message, G)
        Catch smtpex As SmtpException
            MsgBox("Error Sending info to Zentaza")
            message.Dispose()
            smtp.Dispose()
        Catch ex As Exception
            MsgBox("Error Sending info to Zentaza")
            message.Dispose()
            smtp.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Send_Data only starts the send, so the form is closed while delivery may still be in
    ''' progress.
    ''' </summary>
    Private Sub Send_Info_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Send_Data()
        Remove_Handlers()
        Send_Info_eMAR.Close()
    End Sub
    ''' <summary>
    ''' Enforces a 10 MB total using the KB sizes stored in column 2 of the grid. For example, if
    ''' 9000 KB is already attached and the new file is 2,000,000 bytes (about 1953 KB), the total
    ''' of about 10953 KB exceeds 10240 KB and the file is rejected.
    ''' </summary>
    Public Sub Add_Attachment(FN As String)
        Dim fi As FileInfo

        Dim TS As Single = 0
        For row As Integer = 0 To Send_Info_eMAR.DataGridView1.Rows.Count - 1
            TS += CInt(Send_Info_eMAR.DataGridView1.Rows(row).Cells(2).Value)
        Next
        Try
            ' Fails for a missing or inaccessible path, which falls through to the generic message
            ' below.
            fi = My.Computer.FileSystem.GetFileInfo(FN)
            If fi.Length / 1024 + TS > 10 * 1024 Then
                MsgBox("Attachment too big, cannot exceed 10 MB total Size")
            Else
                ' The row columns are display name, full path (read back by Send_Data) and size in
                ' whole KB (summed by the check above).
                Send_Info_eMAR.DataGridView1.Rows.Add({fi.Name,
                                                       fi.FullName,
                                                       CInt(fi.Length / 1024)})
            End If

        Catch ex As Exception
            MsgBox("Cannot add this file as Attachment")
        End Try

    End Sub
    ''' <summary>
    ''' Shared handler for every input field. It recolours invalid fields and re-decides whether
    ''' Send is allowed, so the button state always reflects the latest edit.
    ''' </summary>
    Private Sub email_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim _Valid_Email As Boolean = True

        ' Index 0 is the placeholder entry, so it marks the problem area as not yet chosen.
        If Send_Info_eMAR.Problem_Area.SelectedIndex = 0 Then
            Send_Info_eMAR.Problem_Area.BackColor = Color.LightCoral
        Else
            Send_Info_eMAR.Problem_Area.BackColor = Color.White
        End If

        ' The phone number needs at least 13 characters after spaces are removed, so 12 characters
        ' keeps Send disabled. The contact name must be non-blank and a real problem area chosen.
        ' The email pattern is not anchored, so it passes if a plausible address appears anywhere
        ' in the text.
        If Send_Info_eMAR.Telno.Text.Replace(" ", "").Trim.Length >= 13 And
           Send_Info_eMAR.Contact.Text.Trim.Length > 0 And
           _Valid_Email And
           Send_Info_eMAR.Problem_Area.SelectedIndex > 0 And
           System.Text.RegularExpressions.Regex.IsMatch(Send_Info_eMAR.email.Text,
           "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
            Send_Info_eMAR.Send_Info_Button.Enabled = True
        Else
            Send_Info_eMAR.Send_Info_Button.Enabled = False
        End If
        If Not System.Text.RegularExpressions.Regex.IsMatch(Send_Info_eMAR.email.Text,
            "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
            Send_Info_eMAR.email.BackColor = Color.LightCoral
        Else
            Send_Info_eMAR.email.BackColor = Color.White
        End If

    End Sub
    ''' <summary>
    ''' Comment_Box_In tracks whether focus is inside the comment box. Startup also resets it.
    ''' </summary>
    Private Sub Comment_Box_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Comment_Box_In = True
    End Sub

    Private Sub Comment_Box_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Comment_Box_In = False
    End Sub

    Private Sub Send_info_eMAR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

    End Sub

    ''' <summary>
    ''' Lets the user pick one existing file. Add_Attachment then applies the size limit and adds
    ''' the grid row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        OpenFileDialog1.CheckFileExists = True

        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.ReadOnlyChecked = True

        OpenFileDialog1.SupportMultiDottedExtensions = True
        OpenFileDialog1.Title = "Attachment to Zentaza Info"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Add_Attachment(OpenFileDialog1.FileName)
        End If

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Send_Info_eMAR.DataGridView1.SelectedRows.Count > 0 Then
            ' The upper-case comparison makes this check case-insensitive. Rows whose name
            ' contains ZENTAZA_INF.ZIPPED cannot be removed through the context menu. Mono raises
            ' this while a new row's values are still unset (read as "").
            If Convert.ToString(Send_Info_eMAR.DataGridView1.SelectedRows(0).Cells(0).Value).ToUpper.Contains("ZENTAZA_INF.ZIPPED") Then
                ' Disabling the whole context menu blocks Delete Attachment for that row only
                ' while it is selected.
                Send_Info_eMAR.ContextMenuStrip1.Enabled = False
            Else
                Send_Info_eMAR.ContextMenuStrip1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes only the grid row of the first selected entry, so the file is no longer attached.
    ''' The file on disk is untouched.
    ''' </summary>
    Private Sub DeleteAttachmentToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Send_Info_eMAR.DataGridView1.SelectedRows.Count > 0 Then
            Send_Info_eMAR.DataGridView1.Rows.RemoveAt(Send_Info_eMAR.DataGridView1.SelectedRows(0).Index)
        End If
    End Sub

End Module
