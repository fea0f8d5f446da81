<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Secure_Access
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.User_Id = New TextBox With {.Name = "User_Id", .Location = New Point(110, 15), .Width = 160}
        Me.Password = New TextBox With {.Name = "Password", .Location = New Point(110, 45), .Width = 160, .UseSystemPasswordChar = True}
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(110, 80)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(195, 80), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Userid", .Location = New Point(12, 18), .AutoSize = True}, Me.User_Id,
            New Label With {.Text = "Password", .Location = New Point(12, 48), .AutoSize = True}, Me.Password, Me.OK_Button, Me.Cancel_Button})
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(290, 120)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Secure_Access"
        Me.Text = "Secure Access"
    End Sub
    Friend WithEvents User_Id As TextBox
    Friend WithEvents Password As TextBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
