<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Choose_DB_Image
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Image_List = New ListBox With {.Name = "Image_List", .Location = New Point(12, 12), .Size = New Size(400, 200)}
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(256, 220)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(337, 220), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {Me.Image_List, Me.OK_Button, Me.Cancel_Button})
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(424, 255)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Choose_DB_Image"
        Me.Text = "Logo from Database"
    End Sub
    Friend WithEvents Image_List As ListBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
