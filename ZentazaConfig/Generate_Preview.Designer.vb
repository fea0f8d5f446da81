<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Generate_Preview
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Controls.Add(New Label With {.Text = "Generating Preview ...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Me.ClientSize = New Size(300, 80)
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Name = "Generate_Preview"
        Me.Text = "Preview"
    End Sub
End Class
