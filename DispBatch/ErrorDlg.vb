''' <summary>
''' Dialog that closes with an OK or Cancel result and, when it loads, hides each of its two error
''' text boxes whose text is empty, showing only the messages set before display.
''' </summary>
Public Class ErrorDlg

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ErrorDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        Me.ControlBox = True
        ' Trimming first means whitespace-only text counts as empty, so that box is hidden too.
        If Me.Error_Txt.Text.Trim.Length = 0 Then
            Me.Error_Txt.Visible = False
        Else
            Me.Error_Txt.Visible = True
        End If
        If Me.Error_Txt2.Text.Trim.Length = 0 Then
            Me.Error_Txt2.Visible = False
        Else
            Me.Error_Txt2.Visible = True
        End If
    End Sub
End Class
