' Drives a support-message form: it fills in the pharmacy's contact details, checks the user's
' input, collects attachment files in a grid and emails everything through an SMTP client.
' Send_Info_Startup_tasks must run before the form is used, because it wires the form's controls
' to the handlers here and resets the fields. Typing in any field runs one validator, which turns
' the send button on or off. Sending builds the shared message field and mails it asynchronously.
' The completion handler then disposes the attachments and the client, detaches the handlers and
' closes the form.
Imports System.IO
Module Send_Info_Module
    ''' <summary>
    ''' Holds the message from the latest Send_Data call, so that Async_Message_Completed can
    ''' dispose its attachments once the asynchronous send ends.
    ''' </summary>
    Friend message As System.Net.Mail.MailMessage
    ''' <summary>
    ''' While true, the attachment button shows a warning before opening the file dialog. Startup
    ''' sets it, and choosing one file clears it, so the warning appears once per opening until a
    ''' file is picked.
    ''' </summary>
    Friend Send_PHI_warning As Boolean = False
    Private fromAddr As New System.Net.Mail.MailAddress(Config.Common.MAil_Userid, "Zentaza Info")
    Friend Sub Send_Info_Startup_tasks()
        Remove_Handlers()
        Add_Handlers()
        ' The handlers are attached before the fields are filled. Each assignment that changes a
        ' value therefore runs email_TextChanged, which recolours the fields and may re-enable the
        ' send button.
        Send_PHI_warning = True

        ' The button starts disabled and is only re-enabled by the validator once every required
        ' field passes.
        Send_Info_2.Send_Info_Button.Enabled = False
        Comment_Box_In = False
        Send_Info_2.email.Text = Config.Common.Pharm_eMail
        Send_Info_2.Telno.Text = Config.Common.Pharm_Phone
        Send_Info_2.Contact.Text = Config.Common.Pharmacist(Curr_Pharmacist)
        Send_Info_2.Problem_Area.SelectedIndex = 0
        Send_Info_2.DataGridView1.Rows.Clear()
        Send_Info_2.Comment_Box.Text = ""
    End Sub
    ''' <summary>
    ''' The validator is wired to all five input controls, so a change to any of them rechecks the
    ''' whole form.
    ''' </summary>
    Friend Sub Add_Handlers()
        AddHandler Send_Info_2.Cancel_Button.Click, AddressOf Cancel_Button_Click                       'Add Forms handlers
        AddHandler Send_Info_2.Send_Info_Button.Click, AddressOf Send_Info_Button_Click
        AddHandler Send_Info_2.email.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_2.Telno.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_2.Comment_Box.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_2.Contact.TextChanged, AddressOf email_TextChanged
        AddHandler Send_Info_2.Problem_Area.SelectedIndexChanged, AddressOf email_TextChanged
        AddHandler Send_Info_2.Comment_Box.Enter, AddressOf Comment_Box_Enter
        AddHandler Send_Info_2.Comment_Box.Leave, AddressOf Comment_Box_Leave
        AddHandler Send_Info_2.Button1.Click, AddressOf Button1_Click
        AddHandler Send_Info_2.DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        AddHandler Send_Info_2.DeleteAttachmentToolStripMenuItem.Click, AddressOf DeleteAttachmentToolStripMenuItem_Click
    End Sub
    ''' <summary>
    ''' Removing a handler that is not attached does nothing in VB. Calling this before Add_Handlers
    ''' therefore leaves each handler attached exactly once, however often startup runs.
    ''' </summary>
    Friend Sub Remove_Handlers()
        RemoveHandler Send_Info_2.Cancel_Button.Click, AddressOf Cancel_Button_Click                       'remove Forms handlers
        RemoveHandler Send_Info_2.Send_Info_Button.Click, AddressOf Send_Info_Button_Click
        RemoveHandler Send_Info_2.email.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_2.Telno.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_2.Comment_Box.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_2.Contact.TextChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_2.Problem_Area.SelectedIndexChanged, AddressOf email_TextChanged
        RemoveHandler Send_Info_2.Comment_Box.Enter, AddressOf Comment_Box_Enter
        RemoveHandler Send_Info_2.Comment_Box.Leave, AddressOf Comment_Box_Leave
        RemoveHandler Send_Info_2.Button1.Click, AddressOf Button1_Click
        RemoveHandler Send_Info_2.DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        RemoveHandler Send_Info_2.DeleteAttachmentToolStripMenuItem.Click, AddressOf DeleteAttachmentToolStripMenuItem_Click
    End Sub
    ''' <summary>
    ''' The SendCompleted callback. Sender is the SmtpClient created in Send_Data, and the form is
    ''' closed whether or not the send succeeded.
    ''' </summary>
    Friend Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If e.Error IsNot Nothing Then
            MsgBox("Error Sending info to Zentaza" & vbCrLf & _
                   "Your SMTP Port 587 needs to be opened to allow this function." & vbCrLf & _
                   "Error returned : " & e.Error.Message)
            ' Disposing the attachment collection releases the open file streams of the attached
            ' files.
            message.Attachments.Dispose()
        Else
            message.Attachments.Dispose()
        End If
        DirectCast(Sender, System.Net.Mail.SmtpClient).Dispose()

        Remove_Handlers()
        Send_Info_2.Close()
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        Remove_Handlers()
        Send_Info_2.Close()
    End Sub

    Private Sub Send_Data()
        Dim Support_id As String
        If Config.Common.Support_Userids.Trim.Length > 0 Then
            Support_id = Config.Common.Support_Userids
        Else
            Support_id = "support@vendor-support.example"
        End If
        ' Empty entries are dropped, so "a@x;;b@y" yields two recipients. The first goes into the
        ' MailMessage constructor and the loop adds the others to To.
        Dim Userids() As String = Support_id.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim toAddr As New System.Net.Mail.MailAddress(Userids(0), Userids(0))
        message = New System.Net.Mail.MailMessage(fromAddr, toAddr)
        For ic As Integer = 1 To Userids.Length - 1
            toAddr = New System.Net.Mail.MailAddress(Userids(ic), Userids(ic))
            message.To.Add(toAddr)
        Next

        Send_Info_2.Label1.Text = "Sending Information ... "
        ' Refresh and DoEvents let the status label paint before the send begins.
        Send_Info_2.Refresh()
        Common.DoEvents()

        Dim smtp As New System.Net.Mail.SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)

        ' UseDefaultCredentials is set only off Mono. The Credentials assignment below then
        ' supplies the configured mail account.
        If Type.GetType("Mono.Runtime") Is Nothing Then smtp.UseDefaultCredentials = True
        smtp.EnableSsl = True
        message.Subject = "Zentaza Info : " & Config.Common.Pharm_Name
        smtp.Credentials = New System.Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)
        message.Sender = fromAddr
        message.IsBodyHtml = False                                                              'This is Email
        ' The body is built by appending to the new message's empty Body. The order of these lines
        ' is the order of the fields in the email.
        message.Body &= "Zentaza Version : " & My.Application.Info.Version.ToString & vbCrLf
        message.Body &= "Worksation ID : " & Machine_GUID & vbCrLf & vbCrLf
        message.Body &= "email : " & Send_Info_2.email.Text & vbCrLf
        message.Body &= "Telephone : " & Send_Info_2.Telno.Text & vbCrLf
        message.Body &= "Contact Name : " & Send_Info_2.Contact.Text & vbCrLf
        message.Body &= "Problem Area : " & Send_Info_2.Problem_Area.Text & vbCrLf
        message.Body &= "Pharmacy Interface Used : " & Config.Common.Interface_Name & vbCrLf & vbCrLf
        message.Body &= "Comments : " & Send_Info_2.Comment_Box.Text

        Try

            RemoveHandler smtp.SendCompleted, AddressOf Async_Message_Completed         'To prevent duplicated handler additions
            ' Column 1 of each grid row holds the full path that Add_Attachment stored. Each path
            ' is opened here as an Attachment.
            For ic As Integer = 0 To Send_Info_2.DataGridView1.Rows.Count - 1
                message.Attachments.Add(New System.Net.Mail.Attachment(CStr(Send_Info_2.DataGridView1.Rows(ic).Cells(1).Value)))
            Next

            Dim User_state As String = "Async Mail"
            AddHandler smtp.SendCompleted, AddressOf Async_Message_Completed                'Set up Asynchronous Mail Send Completion
            smtp.SendAsync(message, User_state)
        Catch ex As Exception
            message.Attachments.Dispose()
            smtp.Dispose()
            MsgBox("Error Sending info to Zentaza" & vbCrLf & vbCrLf & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Send_Data only starts the asynchronous send. The form is closed here straight away, and the
    ''' completion callback runs later.
    ''' </summary>
    Private Sub Send_Info_Button_Click(sender As Object, e As EventArgs)
        Send_Data()
        Remove_Handlers()
        Send_Info_2.Close()
    End Sub

    ''' <summary>
    ''' Grid columns are name, full path and size in KB. The size column is summed to enforce a 10
    ''' MB (10240 KB) total.
    ''' </summary>
    Friend Sub Add_Attachment(FN As String)
        Dim FI As FileInfo
        Dim Total_size As Single = 0
        For ic As Integer = 0 To Send_Info_2.DataGridView1.Rows.Count - 1
            Total_size += CType(Send_Info_2.DataGridView1.Rows.Item(ic).Cells(2).Value, Integer)
        Next
        Try
            FI = My.Computer.FileSystem.GetFileInfo(FN)
            ' For example, existing rows of 4000 KB and 5000 KB give 9000. A new 2,000,000-byte
            ' file adds about 1953 KB, making 10953, which is over 10240, so the file is rejected.
            If FI.Length / 1024 + Total_size > 10 * 1024 Then
                MsgBox("Attachment too big, cannot exceed 10 MB total Size")
            Else
                ' The size stored here is rounded to whole KB by CInt, and later calls sum these
                ' rounded values.
                Send_Info_2.DataGridView1.Rows.Add({FI.Name, FI.FullName, CInt(FI.Length / 1024)})
            End If
        Catch ex As Exception
            ' Errors from reading the file's information are reported here, and no row is added.
            MsgBox("Cannot add this file as Attachment")
        End Try
    End Sub
    ''' <summary>
    ''' All validation runs in this one routine on every change. Required fields that fail turn
    ''' light coral and disable the send button.
    ''' </summary>
    Private Sub email_TextChanged(sender As Object, e As EventArgs)
        Dim valid = True
        Dim Disable_button As Boolean = False

        If Send_Info_2.Problem_Area.SelectedIndex = 0 Then
            Send_Info_2.Problem_Area.BackColor = Color.LightCoral
            Disable_button = True
        Else
            Send_Info_2.Problem_Area.BackColor = Color.White
        End If
        ' Spaces are removed before counting, so at least 13 non-space characters are needed. A
        ' 10-character entry fails.
        If Send_Info_2.Telno.Text.Replace(" ", "").Trim.Length < 13 Then
            Send_Info_2.Telno.BackColor = Color.LightCoral
            Disable_button = True
        Else
            Send_Info_2.Telno.BackColor = Color.White
        End If
        If Send_Info_2.Contact.Text.Trim.Length = 0 Then
            Send_Info_2.Contact.BackColor = Color.LightCoral
            Disable_button = True
        Else
            Send_Info_2.Contact.BackColor = Color.White
        End If
        If Send_Info_2.Comment_Box.Text.Trim.Length < 10 Then
            Send_Info_2.Comment_Box.BackColor = Color.LightCoral
            Disable_button = True
        Else
            Send_Info_2.Comment_Box.BackColor = Color.White
        End If
        ' The email pattern only recolours the field. It does not set Disable_button, so a
        ' non-matching address still leaves the button enabled.
        If Not System.Text.RegularExpressions.Regex.IsMatch(Send_Info_2.email.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
            Send_Info_2.email.BackColor = Color.LightCoral
        Else
            Send_Info_2.email.BackColor = Color.White
        End If
        If Disable_button Then
            Send_Info_2.Send_Info_Button.Enabled = False
        Else
            Send_Info_2.Send_Info_Button.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' These two handlers only record whether the comment box has focus, in Comment_Box_In.
    ''' </summary>
    Private Sub Comment_Box_Enter(sender As Object, e As EventArgs)
        Comment_Box_In = True
    End Sub
    Private Sub Comment_Box_Leave(sender As Object, e As EventArgs)
        Comment_Box_In = False
    End Sub

    Private Sub Send_Info_2_FormClosed(sender As Object, e As FormClosedEventArgs)

    End Sub

    ''' <summary>
    ''' The dialog accepts a single existing file, and the chosen path goes to Add_Attachment for
    ''' the size check.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.SupportMultiDottedExtensions = True
        OpenFileDialog1.Title = "Attachment to Zentaza Info"
        If Send_PHI_warning Then
            MsgBox("Please be careful not to include any files that may contain PHI !" & vbCrLf & vbCrLf & _
                   "If your file contains PHI, please contact us by phone instead.", MsgBoxStyle.Exclamation)
        End If

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Add_Attachment(OpenFileDialog1.FileName)
            ' The flag is cleared even if Add_Attachment rejected the file.
            Send_PHI_warning = False
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs)
        If Send_Info_2.DataGridView1.SelectedRows.Count > 0 Then
            ' A row whose name contains ZENTAZA_INF.ZIPPED cannot be deleted from the context
            ' menu. The match ignores case because the name is uppercased first. Mono raises this
            ' while a new row's values are still unset (read as "").
            If (Convert.ToString(Send_Info_2.DataGridView1.SelectedRows(0).Cells(0).Value).ToUpper.Contains("ZENTAZA_INF.ZIPPED")) Then
                Send_Info_2.ContextMenuStrip1.Enabled = False
            Else
                Send_Info_2.ContextMenuStrip1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the first selected row. The context menu is disabled for protected rows by
    ''' DataGridView1_SelectionChanged.
    ''' </summary>
    Private Sub DeleteAttachmentToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Send_Info_2.DataGridView1.SelectedRows.Count > 0 Then
            Send_Info_2.DataGridView1.Rows.RemoveAt(Send_Info_2.DataGridView1.SelectedRows(0).Index)
        End If
    End Sub
End Module
