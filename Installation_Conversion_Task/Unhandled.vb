' Shows a dialog for an unhandled exception. It writes a text report of the pharmacy details and
' the exception to UNHANDLED.TXT, then sends the same details either through the Thread_Unhandled
' sender or as an email sent asynchronously over SMTP. OK_Button stays disabled until a send
' completion handler runs, the wait timer reaches 30 ticks, or the SMTP send throws. Ex must be
' assigned before the form loads, because both reports and the send read from it.
Imports System.Net.Mail

Public Class Unhandled

    ''' <summary>
    ''' Fixed recipient for every emailed report.
    ''' </summary>
    Dim toAddr As New MailAddress("techsupport@support.example", "Technical Support")
    Dim fromAddr As MailAddress
    Dim message As MailMessage
    ''' <summary>
    ''' Token passed to SendAsync and returned to the completion handler.
    ''' </summary>
    Dim UserState As String = "Async Mail"

    ''' <summary>
    ''' Set by the caller before showing the form; it is read on Load.
    ''' </summary>
    Public Ex As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs

    ''' <summary>
    ''' Counts timer ticks; the 30-tick limit in the Tick handler enables OK.
    ''' </summary>
    Dim Wait_Time As Integer = 0

    ''' <summary>
    ''' WithEvents lets Load attach Thread_Completed to this sender's completion event.
    ''' </summary>
    Private WithEvents Thr As New Thread_Unhandled

    Private Sub Send_Data()

        ' The message is built once and its body is appended with &=, so a second call would
        ' repeat the report text.
        If message Is Nothing Then
            fromAddr = New MailAddress(UAC_Module.Config.Common.MAil_Userid, "Zentaza Unhandled Exception")
            message = New MailMessage(fromAddr, toAddr)
        End If

        Dim MailServer As New SmtpClient("smtp.gmail.com", UAC_Module.Cmn_NonSQL.Port_eMail)
        ' UseDefaultCredentials is only set when the Mono runtime type is absent; explicit
        ' credentials are assigned further down.
        If Type.GetType("Mono.Runtime") Is Nothing Then MailServer.UseDefaultCredentials = True
        MailServer.EnableSsl = True

        message.Subject = "UAC Unhandled : " & UAC_Module.Config.Common.Pharm_Name

        MailServer.Credentials = New System.Net.NetworkCredential(UAC_Module.Config.Common.MAil_Userid, UAC_Module.Config.Common.Mail_password)
        message.Sender = fromAddr
        message.IsBodyHtml = False

        message.Body &= "Pharmacy Name :  " & UAC_Module.Config.Common.Pharm_Name & vbCrLf
        message.Body &= "Pharmacy Address: " & UAC_Module.Config.Common.Pharm_Adr1 & vbCrLf
        If UAC_Module.Config.Common.Pharm_Adr2.Trim.Length > 0 Then
            message.Body &= "                  " & UAC_Module.Config.Common.Pharm_Adr2 & vbCrLf
        End If
        message.Body &= "                 " & UAC_Module.Config.Common.Pharm_City & "," & UAC_Module.Config.Common.Pharm_State & "," & UAC_Module.Config.Common.Pharm_Zip & vbCrLf

        message.Body &= "Pharmacy Phone : " & UAC_Module.Config.Common.Pharm_Phone & vbCrLf & vbCrLf
        message.Body &= "Zentaza Version : " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf
        message.Body &= "Pharmacy Interface Used : " & UAC_Module.Config.Common.Interface_Name & vbCrLf & vbCrLf
        ' Each detail has its own Try so a missing part costs only its line; for example, with no
        ' InnerException the Inner Exception line is skipped and the rest are still added.
        Try
            message.Body &= "Exception : " & Ex.Exception.Message & vbCrLf
        Catch exc As Exception

        End Try
        Try
            message.Body &= "Inner Exception : " & Ex.Exception.InnerException.Message & vbCrLf
        Catch exc As Exception

        End Try
        Try
            message.Body &= "Base Exception : " & Ex.Exception.GetBaseException.Message & vbCrLf
        Catch exc As Exception

        End Try
        Try
            message.Body &= "Method : " & Ex.Exception.TargetSite.Name & vbCrLf & vbCrLf
        Catch exc As Exception

        End Try
        Try
            message.Body &= "Stack : " & Ex.Exception.StackTrace & vbCrLf
        Catch exc As Exception

        End Try

        ' The handler re-enables OK once the send finishes.
        AddHandler MailServer.SendCompleted, AddressOf Async_Message_Completed

        Try
            ' SendAsync returns at once; the timer enables OK after 30 ticks if the completion
            ' event never fires.
            MailServer.SendAsync(message, UserState)
            Timer_File.Enabled = True
        Catch se As SmtpException
            ' A synchronous SmtpException skips the timer, and OK is enabled immediately.
            Wait_Time = 120
            OK_Button.Enabled = True
        End Try

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Sub Create_Error_File()
        ' Opening the writer this way replaces any earlier UNHANDLED.TXT in the data directory.
        Dim ErrorFile As New IO.StreamWriter(Global.Common.SQL_Cls.DataDir & "\UNHANDLED.TXT")
        ErrorFile.WriteLine("Zentaza Unhandled : " & UAC_Module.Config.Common.Pharm_Name)
        ' The vbCrLf added to WriteLine leaves a blank line after each entry.
        ErrorFile.WriteLine("Pharmacy Name :  " & UAC_Module.Config.Common.Pharm_Name & vbCrLf)
        ErrorFile.WriteLine("Pharmacy Address: " & UAC_Module.Config.Common.Pharm_Adr1 & vbCrLf)
        If UAC_Module.Config.Common.Pharm_Adr2.Trim.Length > 0 Then
            ErrorFile.WriteLine("                  " & UAC_Module.Config.Common.Pharm_Adr2 & vbCrLf)
        End If
        ErrorFile.WriteLine("                " & UAC_Module.Config.Common.Pharm_City & "," & UAC_Module.Config.Common.Pharm_State & "," & UAC_Module.Config.Common.Pharm_Zip & vbCrLf)
        ErrorFile.WriteLine("Pharmacy Phone : " & UAC_Module.Config.Common.Pharm_Phone & vbCrLf & vbCrLf)
        ErrorFile.WriteLine("Zentaza Version : " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf)

        ErrorFile.WriteLine("Pharmacy Interface Used : " & UAC_Module.Config.Common.Interface_Name & vbCrLf & vbCrLf)

        ' Each line is guarded the same way as in Send_Data, so a null part drops only that line
        ' from the file.
        Try
            ErrorFile.WriteLine("Exception : " & Ex.Exception.Message & vbCrLf)
        Catch exc As Exception

        End Try
        Try
            ErrorFile.WriteLine("Inner Exception : " & Ex.Exception.InnerException.Message & vbCrLf)
        Catch exc As Exception

        End Try
        Try
            ErrorFile.WriteLine("Base Exception : " & Ex.Exception.GetBaseException.Message & vbCrLf)
        Catch exc As Exception

        End Try
        Try
            ErrorFile.WriteLine("Method : " & Ex.Exception.TargetSite.Name & vbCrLf & vbCrLf)
        Catch exc As Exception

        End Try
        Try
            ErrorFile.WriteLine("Stack : " & Ex.Exception.StackTrace & vbCrLf)
        Catch exc As Exception

        End Try

        ' Closing flushes the buffered text to disk.
        ErrorFile.Close()
        ErrorFile.Dispose()

    End Sub

    Private Sub Unhandled_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = UAC_Module.Common.Get_App_Icon(False)

        ' OK stays disabled until one of the completion paths or the timer enables it.
        Timer_File.Enabled = False
        OK_Button.Enabled = False

        ' The file is written before any send attempt, so the report exists on disk even if
        ' sending fails.
        Create_Error_File()

        ' Comm_Method values starting with "W" use the background sender; any other value uses the
        ' SMTP email.
        If UAC_Module.Config.Common.Comm_Method.StartsWith("W") Then
            Timer_File.Start()
            AddHandler Thr.Thread_Completed, AddressOf Thread_Completed
            Dim ex_msg, ex_Innermsg, ex_basemsg, ex_target As String
            ' Each part becomes an empty string when it is Nothing or when reading it throws, so
            ' the sender always gets strings.
            Try
                If Ex.Exception.Message Is Nothing Then
                    ex_msg = ""
                Else
                    ex_msg = Ex.Exception.Message
                End If
            Catch
                ex_msg = ""
            End Try
            Try
                If Ex.Exception.InnerException.Message Is Nothing Then
                    ex_Innermsg = ""
                Else
                    ex_Innermsg = Ex.Exception.InnerException.Message
                End If
            Catch
                ex_Innermsg = ""
            End Try
            Try
                If Ex.Exception.GetBaseException.Message Is Nothing Then
                    ex_basemsg = ""
                Else
                    ex_basemsg = Ex.Exception.GetBaseException.Message
                End If
            Catch
                ex_basemsg = ""
            End Try
            Try
                If Ex.Exception.TargetSite.Name Is Nothing Then
                    ex_target = ""
                Else
                    ex_target = Ex.Exception.TargetSite.Name
                End If
            Catch
                ex_target = ""
            End Try
            ' The fourth argument is passed as an empty string.
            Thr.Send_Unhandled(UAC_Module.Config.Common, "UAC", ex_msg, "", ex_Innermsg, ex_basemsg, ex_target, Ex.Exception.StackTrace)
        Else
            Send_Data()
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_File.Tick

        ' Each tick adds a dot to the label as a progress sign; the tick interval comes from the
        ' timer's own settings.
        Wait_Time += 1
        Wait_Label.Text &= "."

        ' On the 30th tick Wait_Time equals 30, so OK is enabled and the label is cleared.
        If Wait_Time >= 30 Then
            OK_Button.Enabled = True
            Wait_Label.Text = ""
            Wait_Label.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Runs when the send succeeds, fails or is cancelled; e is not inspected.
    ''' </summary>
    Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        Timer_File.Enabled = False
        Wait_Label.Visible = False
        OK_Button.Enabled = True
        Wait_Label.Text = ""

    End Sub

    ''' <summary>
    ''' Does the same UI reset as the email completion handler, for the background sender's
    ''' completion event.
    ''' </summary>
    Sub Thread_Completed()

        Timer_File.Enabled = False
        Wait_Label.Visible = False
        OK_Button.Enabled = True
        Wait_Label.Text = ""

    End Sub
End Class
