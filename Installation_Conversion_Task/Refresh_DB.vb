''' <summary>
''' Two-button dialog: OK answers Yes and Cancel answers No, each closing the form so the caller's
''' ShowDialog returns that answer.
''' </summary>
Public Class Refresh_DB

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' Cancel reports No rather than Cancel, so callers test for Yes versus No.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class
