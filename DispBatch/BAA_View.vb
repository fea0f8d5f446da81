' Dialog that, on load, shows the application logo and fills a rich text box with the agreement
' file whose name Get_Agreement_Version returns for "BAA".
Option Explicit On

Public Class BAA_View

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting DialogResult before closing lets a ShowDialog caller read which button ended the
        ' dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BAA_View_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.PictureBox1.Image = Main_Module.Common.Get_App_Logo("")

        Dim sFileName As String = Main_Module.Common.Get_Agreement_Version("BAA", "F", "", "")
        ' A blank or whitespace-only name skips LoadFile, so the text box keeps its designer
        ' content.
        If sFileName.Trim.Length > 0 Then
            RichTextBox1.LoadFile(sFileName)
        End If
    End Sub
End Class
