Public Class Export_B
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Reset the Auto_logoff timer
        Reset_Auto_Logoff_Timer()

        ' Setting DialogResult ends a modal ShowDialog, and the caller receives OK when the button
        ' is used.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>Under Mono the window, first shown while the export dialog was modal, stays disabled: enabled here so OK can be pressed.</summary>
    Private Sub Export_B_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible And Not Enabled Then Enabled = True
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Reset the Auto_logoff timer
        Reset_Auto_Logoff_Timer()

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
