''' <summary>
''' Dialog form whose OK handler returns DialogResult.OK to its ShowDialog caller; on load it takes
''' the shared application icon and shows the title-bar control box.
''' </summary>
Public Class Backup_Dialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DialogResult is set before Close so the caller of ShowDialog receives OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub Backup_Dialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        ' Set at load, so the title-bar box appears whatever the designer set.
        ControlBox = True
    End Sub
End Class
