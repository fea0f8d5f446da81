''' <summary>
''' Keeps a wait dialog open until Config_Progress.Value reaches exactly 100, then closes it. A
''' timer started when the form is shown checks the value every 100 ms. Because the timer's events
''' can run off the UI thread, the close is passed to the UI thread through Invoke. The timer is
''' stopped when the form closes and disposed with the form.
''' </summary>
Public Class Config_Wait
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Delegate Sub CloseForm()
    Private Sub Close_Form()
        ' Close the form on the correct thread (UI thread)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Sub Timer_Tick() Handles Timer1.Elapsed
        If Config_Progress.Value = 100 Then
            ' Stopping first keeps later ticks from trying to close the form a second time.
            Timer1.Stop()
            ' Invoke runs Close_Form on the UI thread, which also sets DialogResult to Cancel.
            If Me.InvokeRequired Then
                Dim d As New CloseForm(AddressOf Close_Form)
                Me.Invoke(d)

            Else
                Me.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' The interval is in milliseconds.
    ''' </summary>
    Public WithEvents Timer1 As New System.Timers.Timer(100)

    Private Sub Config_Wait_Shown(sender As Object, e As EventArgs) _
        Handles MyBase.Shown
        Timer1.Start()
    End Sub

    Private Sub Config_Wait_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Timer1.Stop()
    End Sub

    Private Sub Config_Wait_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Timer1.Dispose()
    End Sub
End Class
