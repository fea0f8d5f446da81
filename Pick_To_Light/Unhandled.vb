' Shown after an unhandled exception, this dialog finds the active store's entry, writes a report
' on the store, the versions and the exception chain to UNHANDLED.TXT, and for communication
' methods starting with W or S also sends the exception details through Thr. The OK button stays
' disabled until Thr raises Thread_Completed or Timer_File has ticked 30 times. For any other
' method, Thread_Completed is called directly, so OK is enabled at once. Ex is read during Load,
' so it needs to be assigned before the form is shown.
Imports System.IO
Imports System.ComponentModel

Public Class Unhandled
  Public Ex As ApplicationServices.UnhandledExceptionEventArgs
  Dim Wait_Time As Integer = 0
  Public WithEvents Thr As New Thread_Unhandled
  ''' <summary>
  ''' Index into Pharm_Info, not a store number; stays 0 when no entry matches the active store.
  ''' </summary>
  Dim Store_No As Integer = 0

  Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
    Dim processes() As Process = Process.GetProcesses
    ' Closes every process whose upper-cased name starts with DISP; a failure on one process is
    ' ignored and the loop continues.
    For i As Integer = 0 To processes.Length - 1
      If processes(i).ProcessName.ToUpper.StartsWith("DISP") Then

        Try
          processes(i).CloseMainWindow()
          processes(i).Kill()
        Catch ex As Exception

        End Try
      End If
    Next
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub
  Public Sub Create_Error_File()
    ' Opening the writer without append replaces any earlier report.
    Dim Text As System.IO.StreamWriter = New System.IO.StreamWriter(SQL_Cls.DataDir & "\UNHANDLED.TXT")

    Text.WriteLine("Zentaza Unhandled : " & Config.Common.Pharm_Info(Store_No).Pharm_Name)
    Text.WriteLine("Pharmacy Name :  " & Config.Common.Pharm_Info(Store_No).Pharm_Name & vbCrLf)
    Text.WriteLine("Pharmacy Address: " & Config.Common.Pharm_Info(Store_No).Pharm_Adr1 & vbCrLf)
    If Config.Common.Pharm_Info(Store_No).Pharm_Adr2.Trim.Length > 0 Then Text.WriteLine("                  " & Config.Common.Pharm_Info(Store_No).Pharm_Adr2 & vbCrLf)
    Text.WriteLine("                " & Config.Common.Pharm_Info(Store_No).Pharm_City & "," & Config.Common.Pharm_Info(Store_No).Pharm_State & "," & Config.Common.Pharm_Info(Store_No).Pharm_Zip & vbCrLf)
    Text.WriteLine("Pharmacy Phone : " & Config.Common.Pharm_Info(Store_No).Pharm_Phone & vbCrLf & vbCrLf)
    Text.WriteLine("Zentaza Version : " & My.Application.Info.Version.ToString & " Rev." & System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart.ToString & vbCrLf & vbCrLf)
    Text.WriteLine("Pharmacy Interface Used : " & Config.Common.Interface_Name & vbCrLf & vbCrLf)

    ' Each exception detail has its own Try, so a missing inner exception or target site skips
    ' only that line of the report.
    Try
      Text.WriteLine("Exception : " & Ex.Exception.Message & vbCrLf)
    Catch
    End Try
    Try
      Text.WriteLine("Inner Exception : " & Ex.Exception.InnerException.Message & vbCrLf)
    Catch
    End Try
    Try
      Text.WriteLine("Base Exception : " & Ex.Exception.GetBaseException.Message & vbCrLf)
    Catch
    End Try
    Try
      Text.WriteLine("Method : " & Ex.Exception.TargetSite.Name & vbCrLf & vbCrLf)
    Catch
    End Try
    Try
      Text.WriteLine("Stack : " & Ex.Exception.StackTrace & vbCrLf)
    Catch
    End Try
    Text.Close()
    Text.Dispose()

  End Sub

  Private Sub Unhandled_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    Me.Icon = Common.Get_App_Icon(False)
    Me.ControlBox = True
    Store_No = 0
    For i As Integer = 0 To Config.Common.Pharm_Info.Count - 1
      ' No Exit For, so the last matching entry wins.
      If Config.Common.Pharm_Info(i).Pharm_No = Config.Common.Active_Store Then Store_No = i
    Next

    ' OK is disabled before the report is written, so the dialog can't be dismissed until sending
    ' finishes or the wait runs out.
    Timer_File.Enabled = False
    OK_Button.Enabled = False
    Create_Error_File()
    If Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.StartsWith("S") Then
      Timer_File.Start()
      ' The handler is attached before Send_Unhandled starts, so an early completion is still
      ' caught.
      AddHandler Thr.Thread_Completed, AddressOf Thread_Completed
      Dim Msg, Inner, Base_Msg, Method As String
      Try
        If Ex.Exception.Message Is Nothing Then Msg = "" Else Msg = Ex.Exception.Message
      Catch
        Msg = ""
      End Try
      Try
        If Ex.Exception.InnerException.Message Is Nothing Then Inner = "" Else Inner = Ex.Exception.InnerException.Message
      Catch
        Inner = ""
      End Try
      Try
        If Ex.Exception.GetBaseException.Message Is Nothing Then Base_Msg = "" Else Base_Msg = Ex.Exception.GetBaseException.Message
      Catch
        Base_Msg = ""
      End Try
      Try
        If Ex.Exception.TargetSite.Name Is Nothing Then Method = "" Else Method = Ex.Exception.TargetSite.Name
      Catch
        Method = ""
      End Try
      ' With no inner chain, GetBaseException returns the exception itself, so an equal message is
      ' blanked rather than sent twice.
      If Msg = Base_Msg Then Base_Msg = ""
      Thr.Send_Unhandled(Config.Common, "Pick-To-Light", Msg, "", Inner, Base_Msg, Method, Ex.Exception.StackTrace)
    Else
      Thread_Completed()
    End If
  End Sub

  Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer_File.Tick
    Wait_Time += 1
    Wait_Label.Text &= "."
    ' A dot is added on each tick, and after 30 ticks OK is enabled even if the send has not
    ' reported back.
    If Wait_Time >= 30 Then
      OK_Button.Enabled = True
      Wait_Label.Text = ""
      Wait_Label.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Does the same UI reset as Thread_Completed, with the signature of an AsyncCompletedEventArgs
  ''' handler.
  ''' </summary>
  Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    Timer_File.Enabled = False
    Wait_Label.Visible = False
    OK_Button.Enabled = True
    Wait_Label.Text = ""
  End Sub

  Public Sub Thread_Completed()
    Timer_File.Enabled = False
    Wait_Label.Visible = False
    OK_Button.Enabled = True
    Wait_Label.Text = ""
  End Sub

End Class
