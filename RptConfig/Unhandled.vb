' Shows a dialog after an unhandled exception. On load it writes pharmacy details, version,
' interface name and exception details to UNHANDLED.TXT in the data directory. When the
' communication method starts with W or S, it also sends the messages through a Thread_Unhandled
' worker. OK stays disabled until the worker raises Thread_Completed or 30 timer ticks pass;
' without sending it is enabled at once. Ex must be assigned before the form loads, since both the
' file and the send read it.
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class Unhandled

    ''' <summary>
    ''' Arguments from the application's UnhandledException event; every report step reads the
    ''' exception from here.
    ''' </summary>
    Public Ex As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs
    ''' <summary>
    ''' Counts timer ticks; reaching 30 unlocks OK even if the send has not completed.
    ''' </summary>
    Dim Wait_Time As Integer = 0
    Public WithEvents Thr As New Thread_Unhandled
    Dim Store_No
    ''' <summary>
    ''' Names are upper-cased before the check, so "Disp" or "disp" also match. A failure closing or
    ''' killing one process is ignored so the loop still reaches the remaining ones.
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Dim Procs As Process() = Process.GetProcesses
        For Inx = 0 To Procs.Length - 1
            If Procs(Inx).ProcessName.ToUpper.StartsWith("DISP") Then
                Try
                    Procs(Inx).CloseMainWindow()
                    Procs(Inx).Kill()
                Catch exc As Exception
                    'ignore
                End Try
            End If
        Next
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Public Sub Create_Error_File()

        ' The StreamWriter constructor overwrites any existing file, so only the latest report is
        ' kept.
        Dim sOFname As String = Global.Common.SQL_Cls.DataDir + "\UNHANDLED.TXT"
        Dim srFile As New System.IO.StreamWriter(sOFname)

        srFile.WriteLine("Zentaza Unhandled : " + Config.Common.Pharm_Info(Store_No).Pharm_Name)
        srFile.WriteLine("Pharmacy Name :  " + Config.Common.Pharm_Info(Store_No).Pharm_Name + vbNewLine)
        srFile.WriteLine("Pharmacy Address: " + Config.Common.Pharm_Info(Store_No).Pharm_Adr1 + vbNewLine)
        ' The second address line is written only when it has non-blank text.
        If Config.Common.Pharm_Info(Store_No).Pharm_Adr2.Trim.Length > 0 Then
            srFile.WriteLine("                  " + Config.Common.Pharm_Info(Store_No).Pharm_Adr2 + vbNewLine)
        End If
        srFile.WriteLine("                " + Config.Common.Pharm_Info(Store_No).Pharm_City + "," +
                         Config.Common.Pharm_Info(Store_No).Pharm_State + "," + Config.Common.Pharm_Info(Store_No).Pharm_Zip + vbNewLine)
        srFile.WriteLine("Pharmacy Phone : " + Config.Common.Pharm_Info(Store_No).Pharm_Phone + vbNewLine + vbNewLine)
        srFile.WriteLine("Zentaza Version : " + My.Application.Info.Version.ToString + " Rev." +
                         FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart.ToString + vbNewLine + vbNewLine)

        srFile.WriteLine("Pharmacy Interface Used : " + Config.Common.Interface_Name + vbNewLine + vbNewLine)

        ' Each exception field has its own Try because the inner exception or target site may be
        ' Nothing; a failure then drops only that line instead of the rest of the report.
        Try
            srFile.WriteLine("Exception : " + Ex.Exception.Message + vbNewLine)
        Catch exc As Exception
        End Try
        Try
            srFile.WriteLine("Inner Exception : " + Ex.Exception.InnerException.Message + vbNewLine)
        Catch exc As Exception

        End Try
        Try
            srFile.WriteLine("Base Exception : " + Ex.Exception.GetBaseException.Message + vbNewLine)
        Catch exc As Exception

        End Try
        Try
            srFile.WriteLine("Method : " + Ex.Exception.TargetSite.Name + vbNewLine + vbNewLine)
        Catch exc As Exception

        End Try
        Try
            srFile.WriteLine("Stack : " + Ex.Exception.StackTrace + vbNewLine)
        Catch exc As Exception

        End Try
        srFile.Close()
        srFile.Dispose()

    End Sub


    Private Sub Unhandled_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        ' Timer and OK start disabled; each path below ends by enabling OK, either through the
        ' timer or through Thread_Completed.
        Timer_File.Enabled = False
        OK_Button.Enabled = False

        Create_Error_File()
        ' Only communication methods beginning with W or S send the report; any other method
        ' finishes at once through Thread_Completed.
        If Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.StartsWith("S") Then

            Timer_File.Start()
            ' The handler is attached before Send_Unhandled is called, so completion is caught
            ' when the worker raises it.
            AddHandler Thr.Thread_Completed, AddressOf Thread_Completed

            '----- Send error message----
            Dim Msg1 As String
            Dim Msg2 As String
            Dim Msg3 As String
            Dim Msg4 As String
            ' Each message falls back to an empty string when it is Nothing or when reaching it
            ' throws; for example, no inner exception gives Msg2 = "".
            Try
                If Ex.Exception.Message Is Nothing Then
                    Msg1 = ""
                Else
                    Msg1 = Ex.Exception.Message
                End If
            Catch
                Msg1 = ""
            End Try

            Try
                If Ex.Exception.InnerException.Message Is Nothing Then
                    Msg2 = ""
                Else
                    Msg2 = Ex.Exception.InnerException.Message
                End If
            Catch
                Msg2 = ""
            End Try

            Try
                If Ex.Exception.GetBaseException.Message Is Nothing Then
                    Msg3 = ""
                Else
                    Msg3 = Ex.Exception.GetBaseException.Message
                End If
            Catch
                Msg3 = ""
            End Try
            Try
                If Ex.Exception.TargetSite.Name Is Nothing Then
                    Msg4 = ""
                Else
                    Msg4 = Ex.Exception.TargetSite.Name
                End If
            Catch
                Msg4 = ""
            End Try
            ' For an exception without an inner exception, GetBaseException returns the exception
            ' itself, so Msg3 would repeat Msg1 and is blanked.
            If Msg1 = Msg3 Then Msg3 = ""
            Thr.Send_Unhandled(Config.Common, "Reporting Config", Msg1, "", Msg2, Msg3, Msg4, Ex.Exception.StackTrace)
        Else
            Thread_Completed()
        End If


    End Sub

    ''' <summary>
    ''' Adds one dot per tick as a progress indicator; on the 30th tick it enables OK and clears the
    ''' label.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer_File.Tick

        Wait_Time += 1
        Wait_Label.Text &= "."

        If Wait_Time >= 30 Then
            OK_Button.Enabled = True
            Wait_Label.Text = ""
            Wait_Label.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Has the AsyncCompletedEventArgs handler signature and performs the same reset as
    ''' Thread_Completed.
    ''' </summary>
    Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As AsyncCompletedEventArgs)
        Timer_File.Enabled = False
        Wait_Label.Visible = False
        OK_Button.Enabled = True
        Wait_Label.Text = ""
    End Sub

    ''' <summary>
    ''' Stops the dot timer, hides the label and enables OK; Unhandled_Load also calls it directly
    ''' when nothing is sent.
    ''' </summary>
    Public Sub Thread_Completed()
        Timer_File.Enabled = False
        Wait_Label.Visible = False
        OK_Button.Enabled = True
        Wait_Label.Text = ""
    End Sub


End Class
