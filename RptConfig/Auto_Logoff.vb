''' <summary>
''' Shows a 30-second countdown that ends the dialog with Abort when it reaches zero, or with OK if
''' the user cancels. Timer1 ticks once a second off the UI thread, and each tick lowers Timer_Secs.
''' The tick passes the new count through Invoke and delegate d to SetText, which updates the label
''' and closes the dialog at zero. Shown resets the count each time the form appears.
''' </summary>
Public Class Auto_Logoff
    WithEvents Timer1 As New Timers.Timer(1000)
    Dim Timer_Secs As Integer = 30

    '----------------------------------------------------------------------------
    Public Delegate Sub SetText_CallBack(ByVal REsult As Integer)
    Dim d As New SetText_CallBack(AddressOf SetText)
    ''' <summary>
    ''' Runs on the UI thread through Invoke, so it may touch the label and close the form; the
    ''' timer is stopped at zero so no later tick can push the count below zero.
    ''' </summary>
    Private Sub SetText(Result As Integer)
        Seconds.Text = Result.ToString
        If Result = 0 Then
            Timer1.Stop()
            DialogResult = System.Windows.Forms.DialogResult.Abort
            Close()
        End If
    End Sub

    '----------------------------------------------------------------------------
    Private Sub Cancel_Button_Click(sender As Object, e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        Timer1.Stop()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    '----------------------------------------------------------------------------
    Private Sub Auto_Logoff_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Timer1.Start()
        Timer_Secs = 30
        Seconds.Text = Timer_Secs.ToString
    End Sub

    '----------------------------------------------------------------------------
    Public Sub Auto_Logoff_Timer_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Elapsed
        ' Elapsed is raised on a pool thread because the timer has no synchronizing object, so the
        ' decrement happens here and the UI work is handed to SetText with the new value.
        Timer_Secs -= 1
        If Me.InvokeRequired Then
            Me.Invoke(d, New Object() {Timer_Secs})
        Else
            Seconds.Text = Timer_Secs.ToString
            If Timer_Secs = 0 Then
                DialogResult = System.Windows.Forms.DialogResult.Abort
                Close()
            End If
        End If
    End Sub
End Class
