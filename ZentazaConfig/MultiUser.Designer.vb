<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MultiUser
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Multi_Kind = New ComboBox With {.Name = "Multi_Kind", .Location = New Point(110, 15), .Width = 120, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Multi_Kind.Items.AddRange(New Object() {"", "FILE", "DIRECTORY"})
        Me.Multi_Path = New TextBox With {.Name = "Multi_Path", .Location = New Point(110, 45), .Width = 300}
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(254, 80)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(335, 80), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Allowed when", .Location = New Point(12, 18), .AutoSize = True}, Me.Multi_Kind,
            New Label With {.Text = "exists", .Location = New Point(12, 48), .AutoSize = True}, Me.Multi_Path, Me.OK_Button, Me.Cancel_Button})
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(425, 115)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "MultiUser"
        Me.Text = "Multi User"
    End Sub
    Friend WithEvents Multi_Kind As ComboBox
    Friend WithEvents Multi_Path As TextBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
