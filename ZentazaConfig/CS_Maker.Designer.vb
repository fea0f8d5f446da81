<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CS_Maker
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Controls.Add(New Label With {.Text = "Custom Set Maker is running ...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Me.ClientSize = New Size(300, 80)
        Me.ControlBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "CS_Maker"
        Me.Text = "Custom Set Maker"
    End Sub
End Class
