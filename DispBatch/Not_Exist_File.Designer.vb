<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Not_Exist_File
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Filename = New Label With {.Name = "Filename", .Location = New Point(12, 40), .AutoSize = True}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Waiting for the file :", .Location = New Point(12, 12), .AutoSize = True}, Me.Filename})
        Me.ClientSize = New Size(420, 80)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Name = "Not_Exist_File"
        Me.Text = "File not found"
    End Sub
    Friend WithEvents Filename As Label
End Class
