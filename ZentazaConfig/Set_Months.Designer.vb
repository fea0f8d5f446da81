<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Set_Months
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Short", .Location = New Point(110, 15), .AutoSize = True},
            New Label With {.Text = "Long", .Location = New Point(200, 15), .AutoSize = True}})
        Me.Jan_1 = New TextBox With {.Name = "Jan_1", .Location = New Point(110, 40), .Width = 80}
        Me.Jan_2 = New TextBox With {.Name = "Jan_2", .Location = New Point(200, 40), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "January", .Location = New Point(12, 43), .AutoSize = True}, Me.Jan_1, Me.Jan_2})
        Me.Feb_1 = New TextBox With {.Name = "Feb_1", .Location = New Point(110, 68), .Width = 80}
        Me.Feb_2 = New TextBox With {.Name = "Feb_2", .Location = New Point(200, 68), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "February", .Location = New Point(12, 71), .AutoSize = True}, Me.Feb_1, Me.Feb_2})
        Me.Mar_1 = New TextBox With {.Name = "Mar_1", .Location = New Point(110, 96), .Width = 80}
        Me.Mar_2 = New TextBox With {.Name = "Mar_2", .Location = New Point(200, 96), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "March", .Location = New Point(12, 99), .AutoSize = True}, Me.Mar_1, Me.Mar_2})
        Me.Apr_1 = New TextBox With {.Name = "Apr_1", .Location = New Point(110, 124), .Width = 80}
        Me.Apr_2 = New TextBox With {.Name = "Apr_2", .Location = New Point(200, 124), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "April", .Location = New Point(12, 127), .AutoSize = True}, Me.Apr_1, Me.Apr_2})
        Me.May_1 = New TextBox With {.Name = "May_1", .Location = New Point(110, 152), .Width = 80}
        Me.May_2 = New TextBox With {.Name = "May_2", .Location = New Point(200, 152), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "May", .Location = New Point(12, 155), .AutoSize = True}, Me.May_1, Me.May_2})
        Me.Jun_1 = New TextBox With {.Name = "Jun_1", .Location = New Point(110, 180), .Width = 80}
        Me.Jun_2 = New TextBox With {.Name = "Jun_2", .Location = New Point(200, 180), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "June", .Location = New Point(12, 183), .AutoSize = True}, Me.Jun_1, Me.Jun_2})
        Me.Jul_1 = New TextBox With {.Name = "Jul_1", .Location = New Point(110, 208), .Width = 80}
        Me.Jul_2 = New TextBox With {.Name = "Jul_2", .Location = New Point(200, 208), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "July", .Location = New Point(12, 211), .AutoSize = True}, Me.Jul_1, Me.Jul_2})
        Me.Aug_1 = New TextBox With {.Name = "Aug_1", .Location = New Point(110, 236), .Width = 80}
        Me.Aug_2 = New TextBox With {.Name = "Aug_2", .Location = New Point(200, 236), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "August", .Location = New Point(12, 239), .AutoSize = True}, Me.Aug_1, Me.Aug_2})
        Me.Sep_1 = New TextBox With {.Name = "Sep_1", .Location = New Point(110, 264), .Width = 80}
        Me.Sep_2 = New TextBox With {.Name = "Sep_2", .Location = New Point(200, 264), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "September", .Location = New Point(12, 267), .AutoSize = True}, Me.Sep_1, Me.Sep_2})
        Me.Oct_1 = New TextBox With {.Name = "Oct_1", .Location = New Point(110, 292), .Width = 80}
        Me.Oct_2 = New TextBox With {.Name = "Oct_2", .Location = New Point(200, 292), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "October", .Location = New Point(12, 295), .AutoSize = True}, Me.Oct_1, Me.Oct_2})
        Me.Nov_1 = New TextBox With {.Name = "Nov_1", .Location = New Point(110, 320), .Width = 80}
        Me.Nov_2 = New TextBox With {.Name = "Nov_2", .Location = New Point(200, 320), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "November", .Location = New Point(12, 323), .AutoSize = True}, Me.Nov_1, Me.Nov_2})
        Me.Dec_1 = New TextBox With {.Name = "Dec_1", .Location = New Point(110, 348), .Width = 80}
        Me.Dec_2 = New TextBox With {.Name = "Dec_2", .Location = New Point(200, 348), .Width = 160}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "December", .Location = New Point(12, 351), .AutoSize = True}, Me.Dec_1, Me.Dec_2})
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(204, 386), .DialogResult = DialogResult.OK}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(285, 386), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {Me.OK_Button, Me.Cancel_Button})
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(375, 421)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Set_Months"
        Me.Text = "Months"
    End Sub
    Friend WithEvents Jan_1 As TextBox
    Friend WithEvents Jan_2 As TextBox
    Friend WithEvents Feb_1 As TextBox
    Friend WithEvents Feb_2 As TextBox
    Friend WithEvents Mar_1 As TextBox
    Friend WithEvents Mar_2 As TextBox
    Friend WithEvents Apr_1 As TextBox
    Friend WithEvents Apr_2 As TextBox
    Friend WithEvents May_1 As TextBox
    Friend WithEvents May_2 As TextBox
    Friend WithEvents Jun_1 As TextBox
    Friend WithEvents Jun_2 As TextBox
    Friend WithEvents Jul_1 As TextBox
    Friend WithEvents Jul_2 As TextBox
    Friend WithEvents Aug_1 As TextBox
    Friend WithEvents Aug_2 As TextBox
    Friend WithEvents Sep_1 As TextBox
    Friend WithEvents Sep_2 As TextBox
    Friend WithEvents Oct_1 As TextBox
    Friend WithEvents Oct_2 As TextBox
    Friend WithEvents Nov_1 As TextBox
    Friend WithEvents Nov_2 As TextBox
    Friend WithEvents Dec_1 As TextBox
    Friend WithEvents Dec_2 As TextBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
