''' <summary>
''' Dialog that shows the application logo and loads the agreement file that Get_Agreement_Version
''' returns for "BAA" into the rich text box.
''' </summary>
Public Class BAA_View
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BAA_View_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim rv As String

        PictureBox1.Image = Common_Module.Common.Get_App_Logo("")
        rv = Common_Module.Common.Get_Agreement_Version("BAA", "F", "", "")
        ' A blank or all-space path leaves the text box empty instead of calling LoadFile.
        If rv.Trim.Length > 0 Then
            RichTextBox1.LoadFile(rv)
        End If
    End Sub

End Class
