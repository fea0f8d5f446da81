<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Restore_Backup
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Controls.Add(New Label With {.Text = "Zentaza Restore is running ...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Me.ClientSize = New Size(300, 80)
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Restore_Backup"
        Me.Text = "Zentaza Restore"
    End Sub
End Class
