<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Pharmacist_Dlg
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Pharmacist_List = New ListBox With {.Name = "Pharmacist_List", .Location = New Point(12, 12), .Size = New Size(250, 150)}
        Me.Pharmacist_Name = New TextBox With {.Name = "Pharmacist_Name", .Location = New Point(12, 170), .Width = 250}
        Me.Add_Btn = New Button With {.Name = "Add_Btn", .Text = "Add", .Location = New Point(270, 168)}
        Me.Remove_Btn = New Button With {.Name = "Remove_Btn", .Text = "Remove", .Location = New Point(270, 12)}
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(190, 205)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(270, 205), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {Me.Pharmacist_List, Me.Pharmacist_Name, Me.Add_Btn, Me.Remove_Btn, Me.OK_Button, Me.Cancel_Button})
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(360, 240)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Pharmacist_Dlg"
        Me.Text = "Pharmacists"
    End Sub
    Friend WithEvents Pharmacist_List As ListBox
    Friend WithEvents Pharmacist_Name As TextBox
    Friend WithEvents Add_Btn As Button
    Friend WithEvents Remove_Btn As Button
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
