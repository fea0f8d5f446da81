<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Int_Time
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ' One row per intake period (Morning, Noon, Evening, Bedtime): start time, short and long
    ' descriptions, custom short and custom long descriptions.
    Private Sub InitializeComponent()
        Me.Int_Name = New TextBox With {.Name = "Int_Name", .Location = New Point(110, 12), .Width = 200}
        Me.Int_Color_Set = New ComboBox With {.Name = "Int_Color_Set", .Location = New Point(110, 40), .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Int_Default = New CheckBox With {.Name = "Int_Default", .Text = "Default", .Location = New Point(330, 12), .AutoSize = True}
        Dim Grid As New TableLayoutPanel With {.Location = New Point(12, 75), .AutoSize = True, .ColumnCount = 6}
        For Each H In {"", "Start", "Short", "Long", "Custom Short", "Custom Long"}
            Grid.Controls.Add(New Label With {.Text = H, .AutoSize = True})
        Next
        Dim Periods = {"Morning", "Noon", "Evening", "Bedtime"}
        For P = 0 To 3
            Start_Time(P) = New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "HH:mm", .ShowUpDown = True, .Width = 70}
            Short_Desc(P) = New TextBox With {.Width = 60}
            Long_Desc(P) = New TextBox With {.Width = 120}
            Custom_Short(P) = New TextBox With {.Width = 60}
            Custom_Desc(P) = New TextBox With {.Width = 120}
            Grid.Controls.AddRange(New Control() {New Label With {.Text = Periods(P), .AutoSize = True}, Start_Time(P), Short_Desc(P), Long_Desc(P), Custom_Short(P), Custom_Desc(P)})
        Next
        Me.OK_Button = New Button With {.Name = "OK_Button", .Text = "OK", .Location = New Point(420, 230)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(500, 230), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Name", .Location = New Point(12, 15), .AutoSize = True}, Me.Int_Name, Me.Int_Default,
            New Label With {.Text = "Color Set", .Location = New Point(12, 43), .AutoSize = True}, Me.Int_Color_Set, Grid, Me.OK_Button, Me.Cancel_Button})
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New Size(590, 265)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "Int_Time"
        Me.Text = "Intake Times"
    End Sub
    Friend WithEvents Int_Name As TextBox
    Friend WithEvents Int_Color_Set As ComboBox
    Friend WithEvents Int_Default As CheckBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend Start_Time(3) As DateTimePicker
    Friend Short_Desc(3) As TextBox
    Friend Long_Desc(3) As TextBox
    Friend Custom_Short(3) As TextBox
    Friend Custom_Desc(3) As TextBox
End Class
