''' <summary>
''' A progress window with no logic of its own; on load it takes the application icon and hides its
''' title-bar buttons.
''' </summary>
Public Class Conversion_Progress


    ''' <summary>
    ''' Sets DialogResult before Close so that a modal caller reads OK as the outcome.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Conversion_Progress_Load(sender As Object, e As EventArgs) Handles Me.Load


        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        ' Keeps the close box off, matching the designer setting that hides it.
        Me.ControlBox = False

    End Sub
End Class
