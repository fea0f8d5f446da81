''' <summary>
''' Dialog form that closes with an OK or Cancel result and, on load, takes the application icon and
''' shows its control box.
''' </summary>
Public Class FileProcessing

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The result is set before Close so that a ShowDialog caller can read it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FileProcessing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Icon = Common.Get_App_Icon(False)
        ControlBox = True
    End Sub

End Class
