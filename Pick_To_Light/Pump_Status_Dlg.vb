' Vacuum pump status: whether the pump answers on its USB port, and the state the form last sent.
Public Class Pump_Status_Dlg

    Private Sub Pump_Status_Dlg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        ' A Device_No of zero or more only means the pump was found. The probe below asks it
        ' directly whether it answers as a pump.
        If Form1.PTL_Pump.Device_No >= 0 Then
            Pump_Connected.Text = "Connected (device " & Form1.PTL_Pump.Device_No.ToString & ")"
            Pump_Connected.ForeColor = Color.Green
            ' A separate object with no close delay runs Test_Device, so Form1.PTL_Pump's own
            ' fields stay untouched.
            Dim Answer As Char = New PTL_Class(Do_Nothing_When_Finished).Test_Device(Form1.PTL_Pump.Device_No)
            If Answer = "P" Then
                Pump_Answer.Text = "Pump answers"
                Pump_Answer.ForeColor = Color.Green
            Else
                Pump_Answer.Text = "No answer"
                Pump_Answer.ForeColor = Color.Red
            End If
        Else
            Pump_Connected.Text = "Disconnected"
            Pump_Connected.ForeColor = Color.Red
            Pump_Answer.Text = ""
        End If
        ' This shows the state the main form holds, not anything read back from the pump.
        Pump_State.Text = Form1.Pump_On_Off_Text.Text & ", speed " & Form1.Fan_Speed.Value.ToString
    End Sub
End Class
