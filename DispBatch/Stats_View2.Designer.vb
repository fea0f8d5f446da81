<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Stats_View2
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Stats_DGV = New DataGridView With {.Name = "Stats_DGV", .Location = New Point(12, 12), .Size = New Size(560, 300),
            .AllowUserToAddRows = False, .ReadOnly = True, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Me.Stats_DGV.Columns.Add("MOIS", "Month")
        Me.Stats_DGV.Columns.Add("PRINT_TYPE", "Print Type")
        Me.Stats_DGV.Columns.Add("AUTO", "Auto")
        Me.Stats_DGV.Columns.Add("MANUAL", "Manual")
        Me.Stats_DGV.Columns.Add("REPRINT", "Reprint")
        Me.Stats_DGV.Columns.Add("LAST_TSTMP", "Last Print")
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "Close", .Location = New Point(497, 320), .DialogResult = DialogResult.OK}
        Me.Controls.AddRange(New Control() {Me.Stats_DGV, Me.OK_Button})
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New Size(584, 355)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Name = "Stats_View2"
        Me.Text = "Print Statistics"
    End Sub
    Friend WithEvents Stats_DGV As DataGridView
    Friend WithEvents OK_Button As Button
End Class
