''' <summary>
''' Shown by Reset_BirthDates_1950 when patients carry the birth date 1950-01-01: tells the user
''' so, that those profiles need their real birth dates.
''' </summary>
Public Class Reset_BirthDate
    Inherits Form
    Friend WithEvents OK_Button As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        OK_Button = New Button With {.Text = "OK", .Location = New Point(155, 75), .DialogResult = DialogResult.OK}
        Controls.Add(New Label With {.Text = "Some patients have the birth date 01/01/1950." & vbCrLf &
                                     "Please enter their real birth date in the Patient Profile.",
                                     .Location = New Point(15, 15), .Size = New Size(360, 50)})
        Controls.Add(OK_Button)
        AcceptButton = OK_Button
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(385, 110)
        Text = "Patient Birth Dates"
    End Sub
End Class
