<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AboutBox
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.LogoPictureBox = New PictureBox With {.Name = "LogoPictureBox", .Location = New Point(12, 12), .Size = New Size(64, 64), .SizeMode = PictureBoxSizeMode.Zoom}
        Me.LabelProductName = New Label With {.Name = "LabelProductName", .Location = New Point(90, 12), .AutoSize = True}
        Me.LabelVersion = New Label With {.Name = "LabelVersion", .Location = New Point(90, 34), .AutoSize = True}
        Me.LabelCopyright = New Label With {.Name = "LabelCopyright", .Location = New Point(90, 56), .AutoSize = True}
        Me.LabelLicense = New Label With {.Name = "LabelLicense", .Location = New Point(90, 78), .AutoSize = True}
        Me.Checking_Version = New Label With {.Name = "Checking_Version", .Location = New Point(90, 100), .AutoSize = True, .Visible = False}
        Me.License_Btn = New Button With {.Name = "License_Btn", .Text = "License Details", .Location = New Point(12, 130), .Size = New Size(130, 26)}
        Me.EULA_Btn = New Button With {.Name = "EULA_Btn", .Text = "License Agreement", .Location = New Point(148, 130), .Size = New Size(130, 26)}
        Me.BAA_Btn = New Button With {.Name = "BAA_Btn", .Text = "BAA Agreement", .Location = New Point(284, 130), .Size = New Size(130, 26)}
        Me.OKButton = New Button With {.Name = "OKButton", .Text = "OK", .Location = New Point(339, 166), .DialogResult = DialogResult.OK}
        Me.Controls.AddRange(New Control() {Me.LogoPictureBox, Me.LabelProductName, Me.LabelVersion, Me.LabelCopyright,
            Me.LabelLicense, Me.Checking_Version, Me.License_Btn, Me.EULA_Btn, Me.BAA_Btn, Me.OKButton})
        Me.AcceptButton = Me.OKButton
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New Size(426, 200)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Name = "AboutBox"
        Me.Text = "About"
    End Sub
    Friend WithEvents LogoPictureBox As PictureBox
    Friend WithEvents LabelProductName As Label
    Friend WithEvents LabelVersion As Label
    Friend WithEvents LabelCopyright As Label
    Friend WithEvents LabelLicense As Label
    Friend WithEvents Checking_Version As Label
    Friend WithEvents License_Btn As Button
    Friend WithEvents EULA_Btn As Button
    Friend WithEvents BAA_Btn As Button
    Friend WithEvents OKButton As Button
End Class
