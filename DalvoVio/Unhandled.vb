' Reports an unhandled application exception in a dialog. On load it reads the pharmacy
' configuration, writes a text report to UNHANDLED.TXT in the data folder and ends any process
' whose name begins with DISPSRV_. Timer1 then either counts out a fixed number of ticks or, once
' File_Ok is True, starts Timer2 and calls Send_Data, which builds the same report as a plain-text
' mail body and sends it asynchronously. Timer2, the completion handler and File_Error share
' Wait_Time and the OK button, which stays disabled until a send ends, an SmtpException is caught
' or a tick limit is reached. Both report writers read Ex; when it is Nothing, the exception lines
' are left out.
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Mail

Public Class Unhandled

    Dim toAddr As New MailAddress("support.desk@mail.example", "Support Desk")
    ''' <summary>
    ''' The sender address is read from the configuration module when the form instance is created,
    ''' before Load reloads the configuration into config.
    ''' </summary>
    Dim fromAddr As New MailAddress(UAC_Module.Config.Common.MAil_Userid, "Zentaza Unhandled Exception")
    ''' <summary>
    ''' The message is built once per form with a single recipient, and Send_Data adds a second one.
    ''' </summary>
    Dim message As New MailMessage(fromAddr, toAddr)

    ''' <summary>
    ''' This token is handed to SendAsync and comes back as UserState in the completion event args.
    ''' </summary>
    Dim UserState As String = "Async Mail"
    ''' <summary>
    ''' Timer1 and Timer2 share this tick counter, and Timer1 resets it to 0 before starting Timer2,
    ''' so the two limits are counted separately.
    ''' </summary>
    Dim Wait_Time As Integer = 0

    Public Ex As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs
    ''' <summary>
    ''' Only Timer1 reads this flag. While it is False, Timer1 counts toward its limit instead of
    ''' sending.
    ''' </summary>
    Dim File_Ok As Boolean = False
    Dim Common As New Common.SQL_Cls(Nothing)

    ''' <summary>
    ''' This stays empty until Load fills its Common part. Both report writers read it, so they must
    ''' run after that step.
    ''' </summary>
    Dim config As Common.Non_SQL.Config_Struc

   Private Sub Send_Data()
        Dim client As New SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)
        ' Default credentials are set only outside Mono. The NetworkCredential assigned below
        ' replaces them, so that login is the one used either way.
        If Type.GetType("Mono.Runtime") Is Nothing Then client.UseDefaultCredentials = True
        client.EnableSsl = True

        ' The body is appended with &=, so each call adds to whatever the shared message already
        ' holds.
        message.Subject = "Zentaza Unhandled : " & config.Common.Pharm_Name

        client.Credentials = New NetworkCredential(config.Common.MAil_Userid, config.Common.Mail_password)

        message.Sender = fromAddr
        message.IsBodyHtml = False

        message.Body &= "Pharmacy Name :  " & config.Common.Pharm_Name & ControlChars.CrLf

        message.Body &= "Pharmacy Adress: " & config.Common.Pharm_Adr1 & ControlChars.CrLf

        If config.Common.Pharm_Adr2.Trim.Length > 0 Then message.Body &= "                  " & config.Common.Pharm_Adr2 & ControlChars.CrLf

        message.Body &= "                 " & config.Common.Pharm_City & "," & config.Common.Pharm_State & "," & config.Common.Pharm_Zip & ControlChars.CrLf

        message.Body &= "Pharmacy Phone : " & config.Common.Pharm_Phone & ControlChars.CrLf & ControlChars.CrLf

        message.Body &= "Zentaza Version : " & My.Application.Info.Version.ToString & ControlChars.CrLf & ControlChars.CrLf

        message.Body &= "Pharmacy Interface Used : " & config.Common.Interface_Name & ControlChars.CrLf & ControlChars.CrLf

        Try
            ' Each exception detail has its own Try, so a missing piece, such as Ex being Nothing,
            ' drops only that line.
            message.Body &= "Exception : " & Ex.Exception.Message & ControlChars.CrLf
        Catch excep As Exception
        End Try

        Try
            ' When InnerException is Nothing, the resulting exception is swallowed and this line
            ' is left out.
            message.Body &= "Inner Exception : " & Ex.Exception.InnerException.Message & ControlChars.CrLf
        Catch excep As Exception
        End Try

        Try
            ' Without an inner exception, GetBaseException returns the exception itself, so this
            ' repeats the first message.
            message.Body &= "Base Exception : " & Ex.Exception.GetBaseException.Message & ControlChars.CrLf
        Catch excep As Exception
        End Try


        Try
            ' When TargetSite is Nothing, this line is skipped the same way.
            message.Body &= "Method : " & Ex.Exception.TargetSite.Name & ControlChars.CrLf & ControlChars.CrLf
        Catch excep As Exception
        End Try

        Try
            message.Body &= "Stack : " & Ex.Exception.StackTrace & ControlChars.CrLf
        Catch excep As Exception
        End Try


        Dim toAddr2 As New MailAddress("support.analyst@mail.example", "Support Analyst")
        message.To.Add(toAddr2)
  
        AddHandler client.SendCompleted, AddressOf Async_Message_Completed

        Try
            ' Only SmtpException is caught here. On that failure the OK button is re-enabled at
            ' once instead of waiting for Timer2's limit.
            client.SendAsync(message, UserState)

        Catch excep As SmtpException
            Timer2.Enabled = False
            OK_Button.Enabled = True
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Sub Create_Error_File()
        ' This StreamWriter overwrites any earlier report. Each WriteLine plus CrLf leaves a blank
        ' line between entries.
        Dim Error_File As New System.IO.StreamWriter(Global.Common.SQL_Cls.DataDir & "\UNHANDLED.TXT")
        Error_File.WriteLine("Zentaza Unhandled : " & config.Common.Pharm_Name)

        Error_File.WriteLine("Pharmacy Name :  " & config.Common.Pharm_Name & ControlChars.CrLf)

        Error_File.WriteLine("Pharmacy Adress: " & config.Common.Pharm_Adr1 & ControlChars.CrLf)

        If config.Common.Pharm_Adr2.Trim.Length > 0 Then Error_File.WriteLine("                  " & config.Common.Pharm_Adr2 & ControlChars.CrLf)

        Error_File.WriteLine("                " & config.Common.Pharm_City & "," & config.Common.Pharm_State & "," & config.Common.Pharm_Zip & ControlChars.CrLf)

        Error_File.WriteLine("Pharmacy Phone : " & config.Common.Pharm_Phone & ControlChars.CrLf & ControlChars.CrLf)

        Error_File.WriteLine("Zentaza Version : " & My.Application.Info.Version.ToString & ControlChars.CrLf & ControlChars.CrLf)

        Error_File.WriteLine("Pharmacy Interface Used : " & config.Common.Interface_Name & ControlChars.CrLf & ControlChars.CrLf)

        ' The detail lines follow the same per-line Try pattern as Send_Data.
        Try
            Error_File.WriteLine("Exception : " & Ex.Exception.Message & ControlChars.CrLf)
        Catch excep As Exception
        End Try


        Try
            Error_File.WriteLine("Inner Exception : " & Ex.Exception.InnerException.Message & ControlChars.CrLf)
        Catch excep As Exception
        End Try

        Try
            Error_File.WriteLine("Base Exception : " & Ex.Exception.GetBaseException.Message & ControlChars.CrLf)
        Catch excep As Exception
        End Try

        Try
            Error_File.WriteLine("Method : " & Ex.Exception.TargetSite.Name & ControlChars.CrLf & ControlChars.CrLf)
        Catch excep As Exception
        End Try

        Try
            Error_File.WriteLine("Stack : " & Ex.Exception.StackTrace & ControlChars.CrLf)
        Catch excep As Exception
        End Try

        
        ' Closing the writer flushes the buffered text to disk.
        Error_File.Close()
        Error_File.Dispose()
      
    End Sub
    
    Private Sub Unhandled_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        Timer2.Enabled = False
        OK_Button.Enabled = False
        ' The configuration must be loaded before Create_Error_File, because the report reads
        ' config.
        config.Common = Common.Exec_Load_Config(False, True, False, False).Common
        Create_Error_File()


        Dim processList() As System.Diagnostics.Process
        processList = System.Diagnostics.Process.GetProcesses
        For i As Integer = 0 To processList.Length - 1
            ' ToUpper makes the prefix match case-insensitive. A failed Kill, such as access
            ' denied or the process already gone, is ignored so the loop still reaches the rest;
            ' so is a process gone before its name is read (Mono reads the name only then).
            Try
                If processList(i).ProcessName.ToUpper.StartsWith("DISPSRV_") Then
                    processList(i).Kill()
                End If
            Catch excep As Exception

            End Try
        Next

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One dot is added per tick to show progress.
        Wait_Label.Text &= "."
        If Not File_Ok Then
            Wait_Time += 1
            ' Wait_Time runs from 1 to 31. On the 31st tick it exceeds 30, so the dialog gives up:
            ' OK is enabled and Timer1 stops.
            If Wait_Time > 30 Then
                OK_Button.Enabled = True
                Wait_Label.Text = ""
                Timer1.Enabled = False
            End If
        Else
            Timer1.Enabled = False
            ' Resetting the counter here makes Timer2's count of 120 start from zero.
            Wait_Time = 0
            Timer2.Enabled = True
            Send_Data()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Wait_Time += 1
        Wait_Label.Text &= "."
        ' From the 120th tick on, the OK button is enabled whether or not the send has finished.
        If Wait_Time >= 120 Then
            OK_Button.Enabled = True
            Wait_Label.Text = ""
            Wait_Label.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This handler runs when the asynchronous send ends. It does not examine e.Error, so success
    ''' and failure are handled alike.
    ''' </summary>
    Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As AsyncCompletedEventArgs)
        Timer2.Enabled = False
        Wait_Label.Visible = False
        message.Attachments.Dispose()
        OK_Button.Enabled = True
        Wait_Label.Text = ""

    End Sub

    ''' <summary>
    ''' This does the same clean-up as the completion handler but leaves the label text as it is.
    ''' </summary>
    Public Sub File_Error()
        Timer2.Enabled = False
        Wait_Label.Visible = False
        message.Attachments.Dispose()
        OK_Button.Enabled = True
    End Sub

End Class
