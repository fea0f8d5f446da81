''' <summary>
''' Archive settings asked for when the reprint retention is above 93 days (Form1 presets 93 days and
''' an archive period of 2 years). OK saves both into CMN_CONFIG as ZentazaConfig does
''' (RETENTION PERIOD in VALUEINT, ARCHIVE PERIOD as the list index).
''' </summary>
Public Class UAC_Archive
    Inherits Form
    ''' <summary>
    ''' Reprint retention in whole days, limited by the control to 7 through 370 and opening at 45.
    ''' </summary>
    Friend WithEvents Reprint_Retention As NumericUpDown
    Friend WithEvents Archive_Period As ComboBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Reprint_Retention = New NumericUpDown With {.Location = New Point(180, 20), .Minimum = 7, .Maximum = 370, .Value = 45}
        Archive_Period = New ComboBox With {.Location = New Point(180, 55), .Width = 100, .DropDownStyle = ComboBoxStyle.DropDownList}
        Archive_Period.Items.AddRange(New Object() {"6 Months", "1 Year", "2 Years", "3 Years", "4 Years", "5 Years", "10 Years"})
        OK_Button = New Button With {.Text = "OK", .Location = New Point(120, 100)}
        Cancel_Button = New Button With {.Text = "Cancel", .Location = New Point(205, 100)}
        Controls.Add(New Label With {.Text = "Reprint Retention (days)", .Location = New Point(15, 22), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Archive Period", .Location = New Point(15, 58), .AutoSize = True})
        Controls.AddRange(New Control() {Reprint_Retention, Archive_Period, OK_Button, Cancel_Button})
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 140)
        Text = "Archive Settings"
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Common.Save_Common_Config_Element("RETENTION PERIOD", "", CInt(Reprint_Retention.Value), "N")
        ' ARCHIVE PERIOD is stored as the list position, so "6 Months" saves 0 and "2 Years" saves
        ' 2; with nothing picked it saves -1.
        Common.Save_Common_Config_Element("ARCHIVE PERIOD", "", Archive_Period.SelectedIndex, "N")
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
