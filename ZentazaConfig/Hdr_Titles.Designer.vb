<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Hdr_Titles
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Titles_DGV = New DataGridView With {.Name = "Titles_DGV", .Location = New Point(12, 12), .Size = New Size(860, 380), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Field_Name", .HeaderText = "Field", .ReadOnly = True})
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Show_Name", .HeaderText = "Shown As"})
        Me.Titles_DGV.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Avail", .HeaderText = "Available"})
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Label_Title", .HeaderText = "Label"})
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "MAR_MOR_Title", .HeaderText = "MAR / MOR"})
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "POS_Title", .HeaderText = "POS"})
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "MDC_MVR_Title", .HeaderText = "MDC / MVR"})
        Me.Titles_DGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "RXLIST_Profile_Title", .HeaderText = "Rx List / Profile"})
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(716, 400)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(797, 400), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {Me.Titles_DGV, Me.OK_Button, Me.Cancel_Button})
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(884, 435)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Hdr_Titles"
        Me.Text = "Header Titles"
    End Sub
    Friend WithEvents Titles_DGV As DataGridView
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
