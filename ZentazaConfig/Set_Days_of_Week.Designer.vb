<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Set_Days_of_Week
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Short", .Location = New Point(110, 15), .AutoSize = True},
            New Label With {.Text = "Long", .Location = New Point(200, 15), .AutoSize = True}})
        Me.Mon_1 = New TextBox With {.Name = "Mon_1", .Location = New Point(110, 40), .Width = 80}
        Me.Mon_2 = New TextBox With {.Name = "Mon_2", .Location = New Point(200, 40), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Monday", .Location = New Point(12, 43), .AutoSize = True}, Me.Mon_1, Me.Mon_2})
        Me.Tue_1 = New TextBox With {.Name = "Tue_1", .Location = New Point(110, 68), .Width = 80}
        Me.Tue_2 = New TextBox With {.Name = "Tue_2", .Location = New Point(200, 68), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Tuesday", .Location = New Point(12, 71), .AutoSize = True}, Me.Tue_1, Me.Tue_2})
        Me.Wed_1 = New TextBox With {.Name = "Wed_1", .Location = New Point(110, 96), .Width = 80}
        Me.Wed_2 = New TextBox With {.Name = "Wed_2", .Location = New Point(200, 96), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Wednesday", .Location = New Point(12, 99), .AutoSize = True}, Me.Wed_1, Me.Wed_2})
        Me.Thu_1 = New TextBox With {.Name = "Thu_1", .Location = New Point(110, 124), .Width = 80}
        Me.Thu_2 = New TextBox With {.Name = "Thu_2", .Location = New Point(200, 124), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Thursday", .Location = New Point(12, 127), .AutoSize = True}, Me.Thu_1, Me.Thu_2})
        Me.Fri_1 = New TextBox With {.Name = "Fri_1", .Location = New Point(110, 152), .Width = 80}
        Me.Fri_2 = New TextBox With {.Name = "Fri_2", .Location = New Point(200, 152), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Friday", .Location = New Point(12, 155), .AutoSize = True}, Me.Fri_1, Me.Fri_2})
        Me.Sat_1 = New TextBox With {.Name = "Sat_1", .Location = New Point(110, 180), .Width = 80}
        Me.Sat_2 = New TextBox With {.Name = "Sat_2", .Location = New Point(200, 180), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Saturday", .Location = New Point(12, 183), .AutoSize = True}, Me.Sat_1, Me.Sat_2})
        Me.Sun_1 = New TextBox With {.Name = "Sun_1", .Location = New Point(110, 208), .Width = 80}
        Me.Sun_2 = New TextBox With {.Name = "Sun_2", .Location = New Point(200, 208), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Sunday", .Location = New Point(12, 211), .AutoSize = True}, Me.Sun_1, Me.Sun_2})
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(204, 246), .DialogResult = DialogResult.OK}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(285, 246), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {Me.OK_Button, Me.Cancel_Button})
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(375, 281)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Set_Days_of_Week"
        Me.Text = "Days of the Week"
    End Sub
    Friend WithEvents Mon_1 As TextBox
    Friend WithEvents Mon_2 As TextBox
    Friend WithEvents Tue_1 As TextBox
    Friend WithEvents Tue_2 As TextBox
    Friend WithEvents Wed_1 As TextBox
    Friend WithEvents Wed_2 As TextBox
    Friend WithEvents Thu_1 As TextBox
    Friend WithEvents Thu_2 As TextBox
    Friend WithEvents Fri_1 As TextBox
    Friend WithEvents Fri_2 As TextBox
    Friend WithEvents Sat_1 As TextBox
    Friend WithEvents Sat_2 As TextBox
    Friend WithEvents Sun_1 As TextBox
    Friend WithEvents Sun_2 As TextBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
