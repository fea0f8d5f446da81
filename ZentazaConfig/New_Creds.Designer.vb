<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class New_Creds
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Mail_Userid = New TextBox With {.Name = "Mail_Userid", .Location = New Point(110, 15), .Width = 220}
        Me.Mail_Password = New TextBox With {.Name = "Mail_Password", .Location = New Point(110, 45), .Width = 220, .UseSystemPasswordChar = True}
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(174, 80)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(255, 80), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Mail Userid", .Location = New Point(12, 18), .AutoSize = True}, Me.Mail_Userid,
            New Label With {.Text = "Password", .Location = New Point(12, 48), .AutoSize = True}, Me.Mail_Password, Me.OK_Button, Me.Cancel_Button})
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(345, 115)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "New_Creds"
        Me.Text = "Manual Credentials"
    End Sub
    Friend WithEvents Mail_Userid As TextBox
    Friend WithEvents Mail_Password As TextBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
