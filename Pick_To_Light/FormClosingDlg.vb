' Shown while the pump takes an on/off command (Form1 Pump_On_Off, and the pump stop when
' Form1 closes); it closes itself once the pump has had its time.
Public Class FormClosingDlg

    Private Sub FormClosingDlg_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Wait_Timer.Enabled = True
    End Sub

    Private Sub Wait_Timer_Tick(sender As Object, e As EventArgs) Handles Wait_Timer.Tick
        Wait_Timer.Enabled = False
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
