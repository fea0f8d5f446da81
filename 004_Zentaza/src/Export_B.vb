Public Class Export_B
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        'Reset the Auto_logoff timer
        Reset_Auto_Logoff_Timer()

        ' Setting DialogResult ends a modal ShowDialog, and the caller receives OK when the button
        ' is used.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Reset the Auto_logoff timer
        Reset_Auto_Logoff_Timer()

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
