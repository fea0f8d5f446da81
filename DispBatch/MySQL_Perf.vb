''' <summary>
''' Two click handlers close this dialog, one with an OK result and one with a Cancel result.
''' </summary>
Public Class MySQL_Perf

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' DialogResult is set before Close so that ShowDialog returns this value to its caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
