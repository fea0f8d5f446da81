' Handles an unhandled exception by showing a wait dialog, writing a report to UNHANDLED.TXT and
' sending the same details either through a Thread_Unhandled object or as an SMTP email. The Load
' handler disables OK, writes the file, then picks a path from Comm_Method. OK is enabled again by
' whichever comes first: a completion callback (Async_Message_Completed or Thread_Completed) or
' the timer reaching 30 ticks. Ex must be assigned before the form loads, because every report
' step reads it.
Imports System.Net.Mail
Public Class Unhandled

    ''' <summary>
    ''' Fixed recipient for every report sent by Send_Data.
    ''' </summary>
    Private toAddr As New MailAddress("support@vendor.example", "Support Desk")
    ''' <summary>
    ''' fromAddr and message are built once in Send_Data and disposed in Async_Message_Completed or
    ''' in the SmtpException handler.
    ''' </summary>
    Private fromAddr As MailAddress
    Private message As MailMessage
    ''' <summary>
    ''' Token passed to SendAsync; the completion handler does not read it.
    ''' </summary>
    Private UserState As String = "Async Mail"
    ''' <summary>
    ''' Assigned by the caller before the form is shown; its inner exception or target site can be
    ''' Nothing, so each read of them is wrapped in its own Try.
    ''' </summary>
    Public Ex As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs
    ''' <summary>
    ''' Counts timer ticks; Timer1_Tick enables OK once this reaches 30.
    ''' </summary>
    Private Wait_Time As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so the form can receive Thread_Completed from this object.
    ''' </summary>
    Private WithEvents Thr As New Thread_Unhandled

    Private Sub Send_Data()

        If message Is Nothing Then
            fromAddr = New MailAddress(Config.Common.MAil_Userid, "Zentaza Unhandled Exception")
            message = New MailMessage(fromAddr, toAddr)
        End If

        Dim client As New SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)
        ' Type.GetType returns Nothing when not running on Mono, so default credentials are set
        ' only there; the explicit credentials assigned below replace them.
        If Type.GetType("Mono.Runtime") Is Nothing Then client.UseDefaultCredentials = True
        client.EnableSsl = True

        message.Subject = "Patient Profile Unhandled : " & Config.Common.Pharm_Name
        client.Credentials = New System.Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)
        message.Sender = fromAddr
        message.IsBodyHtml = False

        ' The body is built with &= and starts empty on the first build.
        message.Body &= "Pharmacy Name :  " & Config.Common.Pharm_Name & vbCrLf
        message.Body &= "Pharmacy Address: " & Config.Common.Pharm_Adr1 & vbCrLf
        If Config.Common.Pharm_Adr2.Trim.Length > 0 Then
            message.Body &= "                  " & Config.Common.Pharm_Adr2 & vbCrLf
        End If
        message.Body &= "                 " & Config.Common.Pharm_City & "," & Config.Common.Pharm_State & "," & Config.Common.Pharm_ZIP & vbCrLf
        message.Body &= "Pharmacy Phone : " & Config.Common.Pharm_Phone & vbCrLf & vbCrLf
        message.Body &= "Zentaza Version : " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf
        message.Body &= "Pharmacy Interface Used : " & Config.Common.Interface_Name & vbCrLf & vbCrLf

        ' Each part has its own Try so a missing piece drops only its own line; e.g. an exception
        ' with no inner one throws NullReferenceException on the next part and skips only the
        ' Inner Exception line.
        Try
            message.Body &= "Exception : " & Me.Ex.Exception.Message & vbCrLf
        Catch ex As Exception

        End Try

        Try
            message.Body &= "Inner Exception : " & Me.Ex.Exception.InnerException.Message & vbCrLf
        Catch ex As Exception

        End Try

        Try
            message.Body &= "Base Exception : " & Me.Ex.Exception.GetBaseException.Message & vbCrLf
        Catch ex As Exception

        End Try

        Try
            message.Body &= "Method : " & Me.Ex.Exception.TargetSite.Name & vbCrLf & vbCrLf
        Catch ex As Exception

        End Try

        Try
            message.Body &= "Stack : " & Me.Ex.Exception.StackTrace & vbCrLf
        Catch ex As Exception

        End Try

        ' The handler is attached before SendAsync so the completion event always reaches it.
        AddHandler client.SendCompleted, AddressOf Async_Message_Completed
        Try
            client.SendAsync(message, UserState)
            ' The timer starts only after the send is queued, so OK is still enabled after 30
            ' ticks if completion never arrives.
            Timer_File.Enabled = True
        Catch ex As SmtpException
            client.Dispose()
            message.Dispose()
            ' A synchronous send failure sets Wait_Time past the 30-tick threshold and enables OK
            ' at once.
            Wait_Time = 120
            OK_Button.Enabled = True
        End Try

    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Kill all running Zentaza processes
        Dim processes() As Process = Process.GetProcesses

        For I As Integer = 0 To processes.Length - 1
            ' The upper-cased name makes the prefix match case-insensitive.
            If processes(I).ProcessName.ToUpper.StartsWith("DISP") Then
                ' A process may already have exited or refuse access; the error is ignored so the
                ' loop goes on to the remaining processes.
                Try
                    processes(I).CloseMainWindow()
                    processes(I).Kill()
                Catch ex As Exception

                End Try
            End If
        Next

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Sub Create_Error_File()
        ' Opening the writer with only a path overwrites any earlier report in the data directory.
        Dim File As New System.IO.StreamWriter(Global.Common.SQL_Cls.DataDir & "\UNHANDLED.TXT")
        File.WriteLine("Zentaza Unhandled : " & Config.Common.Pharm_Name)
        ' WriteLine after a trailing vbCrLf leaves a blank line after each entry.
        File.WriteLine("Pharmacy Name :  " & Config.Common.Pharm_Name & vbCrLf)
        File.WriteLine("Pharmacy Address: " & Config.Common.Pharm_Adr1 & vbCrLf)
        If Config.Common.Pharm_Adr2.Trim.Length > 0 Then
            File.WriteLine("                  " & Config.Common.Pharm_Adr2 & vbCrLf)
        End If
        File.WriteLine("                " & Config.Common.Pharm_City & "," & Config.Common.Pharm_State & "," & Config.Common.Pharm_ZIP & vbCrLf)
        File.WriteLine("Pharmacy Phone : " & Config.Common.Pharm_Phone & vbCrLf & vbCrLf)
        File.WriteLine("Zentaza Version : " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf)
        File.WriteLine("Pharmacy Interface Used : " & Config.Common.Interface_Name & vbCrLf & vbCrLf)
        ' The same per-part guarding as in Send_Data keeps a missing piece from stopping the file.
        Try
            File.WriteLine("Exception : " & Me.Ex.Exception.Message & vbCrLf)
        Catch ex As Exception

        End Try

        Try
            File.WriteLine("Inner Exception : " & Me.Ex.Exception.InnerException.Message & vbCrLf)
        Catch ex As Exception

        End Try

        Try
            File.WriteLine("Base Exception : " & Me.Ex.Exception.GetBaseException.Message & vbCrLf)
        Catch ex As Exception

        End Try

        Try
            File.WriteLine("Method : " & Me.Ex.Exception.TargetSite.Name & vbCrLf & vbCrLf)
        Catch ex As Exception

        End Try

        Try
            File.WriteLine("Stack : " & Me.Ex.Exception.StackTrace & vbCrLf)
        Catch ex As Exception

        End Try
        ' Closing flushes the buffered lines to disk.
        File.Close()
        File.Dispose()
    End Sub

    Private Sub Unhandled_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Icon = Common.Get_App_Icon(False)
        ' OK stays disabled until a send completes or the timer runs out.
        Timer_File.Enabled = False
        OK_Button.Enabled = False
        ' The file is written before either send path, so the report exists even if sending fails.
        Create_Error_File()
        If Config.Common.Comm_Method.StartsWith("W") Then
            Timer_File.Start()
            AddHandler Thr.Thread_Completed, AddressOf Thread_Completed
            Dim M1, M2, M3, M4 As String
            Try
                ' Missing parts become empty strings, so Send_Unhandled receives no Nothing
                ' message values.
                If Me.Ex.Exception.Message Is Nothing Then
                    M1 = ""
                Else
                    M1 = Me.Ex.Exception.Message
                End If
            Catch ex As Exception
                M1 = ""
            End Try

            Try
                If Me.Ex.Exception.InnerException.Message Is Nothing Then
                    M2 = ""
                Else
                    M2 = Me.Ex.Exception.InnerException.Message
                End If
            Catch
                M2 = ""
            End Try

            Try
                If Me.Ex.Exception.GetBaseException.Message Is Nothing Then
                    M3 = ""
                Else
                    M3 = Me.Ex.Exception.GetBaseException.Message
                End If
            Catch
                M3 = ""
            End Try

            Try
                If Me.Ex.Exception.TargetSite.Name Is Nothing Then
                    M4 = ""
                Else
                    M4 = Me.Ex.Exception.TargetSite.Name
                End If
            Catch
                M4 = ""
            End Try

            ' Arguments go in the order title, message, an empty string, inner, base, method,
            ' stack.
            Thr.Send_Unhandled(Config.Common, "Patient Profile", M1, "", M2, M3, M4, Me.Ex.Exception.StackTrace)
        Else
            Send_Data()
        End If

    End Sub

    ''' <summary>
    ''' Each tick appends a dot; at 30 ticks OK is enabled whether or not the send has finished.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_File.Tick
        Wait_Time += 1
        Wait_Label.Text &= "."
        If Wait_Time >= 30 Then
            OK_Button.Enabled = True
            Wait_Label.Text = ""
            Wait_Label.Enabled = False
        End If
    End Sub

    Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ' Sender is the SmtpClient that raised the event, so the client and its message are
        ' disposed here after the send ends.
        CType(Sender, SmtpClient).Dispose()
        message.Dispose()
        Timer_File.Enabled = False
        Wait_Label.Visible = False
        OK_Button.Enabled = True
        Wait_Label.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the UI as Async_Message_Completed does, but disposes nothing, since this path builds
    ''' no mail objects.
    ''' </summary>
    Public Sub Thread_Completed()
        Timer_File.Enabled = False
        Wait_Label.Visible = False
        OK_Button.Enabled = True
        Wait_Label.Text = ""
    End Sub

End Class
