''' <summary>
''' Modal pick-to-light error dialog that returns its outcome through DialogResult, giving OK from
''' the OK button or Cancel from Retry.
''' </summary>
Public Class PTL_Error

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub PTL_Error_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        ' OK starts disabled, so Enter (the AcceptButton) does nothing until something re-enables
        ' it.
        OK_Button.Enabled = False
        ' Retry is shown at load, so it is the working way to close the dialog while OK is
        ' disabled.
        Retry.Visible = True

        Label1.Text = "Pick-To-Light Device Error"
    End Sub

    Private Sub Retry_Click(sender As Object, e As EventArgs) Handles Retry.Click
        ' Retry has no result of its own, so a caller sees a retry as Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
