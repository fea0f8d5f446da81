<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Invalid_MySQL
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cur_Version = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Installer_Version = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(19, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "The installed MySQL version is too old for this installer."
        Me.Controls.Add(Me.Label1)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(19, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "MySQL Version Installed :"
        Me.Controls.Add(Me.Label2)
        Me.Cur_Version.AutoSize = True
        Me.Cur_Version.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Cur_Version.ForeColor = System.Drawing.Color.Blue
        Me.Cur_Version.Location = New System.Drawing.Point(232, 70)
        Me.Cur_Version.Name = "Cur_Version"
        Me.Cur_Version.Text = ""
        Me.Controls.Add(Me.Cur_Version)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(19, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Required MySQL Version :"
        Me.Controls.Add(Me.Label3)
        Me.Installer_Version.AutoSize = True
        Me.Installer_Version.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Installer_Version.ForeColor = System.Drawing.Color.Blue
        Me.Installer_Version.Location = New System.Drawing.Point(232, 105)
        Me.Installer_Version.Name = "Installer_Version"
        Me.Installer_Version.Text = ""
        Me.Controls.Add(Me.Installer_Version)
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.OK_Button.Location = New System.Drawing.Point(62, 150)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(149, 31)
        Me.OK_Button.Text = "OK"
        Me.Controls.Add(Me.OK_Button)
        Me.AcceptButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(480, 200)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Invalid_MySQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BelviNix"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Cur_Version As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Installer_Version As Label
    Friend WithEvents OK_Button As Button
End Class
