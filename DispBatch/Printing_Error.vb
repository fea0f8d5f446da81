Public Class Printing_Error
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'Icon is Set under MyProject, but this form shows before Main and
    'the Main Setting takes hold and this Form is shown without the
    'Main Icon.
    Private Sub Printing_Error_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        ' The designer leaves ControlBox off, so it is enabled here to show the title-bar icon and
        ' close box.
        Me.ControlBox = True
    End Sub
End Class
