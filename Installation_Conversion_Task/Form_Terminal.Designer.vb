<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Terminal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Terminal))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Error_Box = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Access_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Access_DB_Txt = New System.Windows.Forms.Label()
        Me.ServiceController1 = New System.ServiceProcess.ServiceController()
        Me.Reformat_Label = New System.Windows.Forms.Label()
        Me.Backup_Copy_txt = New System.Windows.Forms.Label()
        Me.Backup_Copy_Icon = New System.Windows.Forms.PictureBox()
        Me.Security_Icon = New System.Windows.Forms.PictureBox()
        Me.Security_Txt = New System.Windows.Forms.Label()
        Me.Firewall_Icon = New System.Windows.Forms.PictureBox()
        Me.Firewall_Txt = New System.Windows.Forms.Label()
        Me.Config_DB_Txt = New System.Windows.Forms.Label()
        Me.Config_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Local_DB_Txt = New System.Windows.Forms.Label()
        Me.Local_DB_Icon = New System.Windows.Forms.PictureBox()
        CType(Me.Access_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Backup_Copy_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Security_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Firewall_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Config_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Local_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(302, 333)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Ok !"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 267)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 19)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Errors :"
        '
        'Error_Box
        '
        Me.Error_Box.FormattingEnabled = True
        Me.Error_Box.Location = New System.Drawing.Point(22, 291)
        Me.Error_Box.Name = "Error_Box"
        Me.Error_Box.Size = New System.Drawing.Size(574, 21)
        Me.Error_Box.TabIndex = 30
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(22, 291)
        Me.ProgressBar1.MarqueeAnimationSpeed = 1
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(659, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 35
        '
        'Access_DB_Icon
        '
        Me.Access_DB_Icon.ErrorImage = CType(resources.GetObject("Access_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Access_DB_Icon.InitialImage = CType(resources.GetObject("Access_DB_Icon.InitialImage"), System.Drawing.Image)
        Me.Access_DB_Icon.Location = New System.Drawing.Point(22, 99)
        Me.Access_DB_Icon.Name = "Access_DB_Icon"
        Me.Access_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Access_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Access_DB_Icon.TabIndex = 43
        Me.Access_DB_Icon.TabStop = False
        '
        'Access_DB_Txt
        '
        Me.Access_DB_Txt.AutoSize = True
        Me.Access_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Access_DB_Txt.Location = New System.Drawing.Point(56, 101)
        Me.Access_DB_Txt.Name = "Access_DB_Txt"
        Me.Access_DB_Txt.Size = New System.Drawing.Size(221, 19)
        Me.Access_DB_Txt.TabIndex = 42
        Me.Access_DB_Txt.Text = "Validating DataBase Access"
        '
        'ServiceController1
        '
        If Type.GetType("Mono.Runtime") Is Nothing Then Me.ServiceController1.ServiceName = "DotNetMQService"
        '
        'Reformat_Label
        '
        Me.Reformat_Label.AutoSize = True
        Me.Reformat_Label.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reformat_Label.Location = New System.Drawing.Point(177, 267)
        Me.Reformat_Label.Name = "Reformat_Label"
        Me.Reformat_Label.Size = New System.Drawing.Size(79, 19)
        Me.Reformat_Label.TabIndex = 49
        Me.Reformat_Label.Text = "Reformat"
        Me.Reformat_Label.Visible = False
        '
        'Backup_Copy_txt
        '
        Me.Backup_Copy_txt.AutoSize = True
        Me.Backup_Copy_txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Copy_txt.Location = New System.Drawing.Point(56, 33)
        Me.Backup_Copy_txt.Name = "Backup_Copy_txt"
        Me.Backup_Copy_txt.Size = New System.Drawing.Size(168, 19)
        Me.Backup_Copy_txt.TabIndex = 71
        Me.Backup_Copy_txt.Text = "Taking Backup Copy"
        '
        'Backup_Copy_Icon
        '
        Me.Backup_Copy_Icon.ErrorImage = CType(resources.GetObject("Backup_Copy_Icon.ErrorImage"), System.Drawing.Image)
        Me.Backup_Copy_Icon.InitialImage = Nothing
        Me.Backup_Copy_Icon.Location = New System.Drawing.Point(22, 31)
        Me.Backup_Copy_Icon.Name = "Backup_Copy_Icon"
        Me.Backup_Copy_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Backup_Copy_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Backup_Copy_Icon.TabIndex = 70
        Me.Backup_Copy_Icon.TabStop = False
        '
        'Security_Icon
        '
        Me.Security_Icon.ErrorImage = CType(resources.GetObject("Security_Icon.ErrorImage"), System.Drawing.Image)
        Me.Security_Icon.InitialImage = CType(resources.GetObject("Security_Icon.InitialImage"), System.Drawing.Image)
        Me.Security_Icon.Location = New System.Drawing.Point(22, 167)
        Me.Security_Icon.Name = "Security_Icon"
        Me.Security_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Security_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Security_Icon.TabIndex = 61
        Me.Security_Icon.TabStop = False
        '
        'Security_Txt
        '
        Me.Security_Txt.AutoSize = True
        Me.Security_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Security_Txt.Location = New System.Drawing.Point(56, 169)
        Me.Security_Txt.Name = "Security_Txt"
        Me.Security_Txt.Size = New System.Drawing.Size(221, 19)
        Me.Security_Txt.TabIndex = 60
        Me.Security_Txt.Text = "Granting Security Privileges"
        '
        'Firewall_Icon
        '
        Me.Firewall_Icon.ErrorImage = CType(resources.GetObject("Firewall_Icon.ErrorImage"), System.Drawing.Image)
        Me.Firewall_Icon.InitialImage = CType(resources.GetObject("Firewall_Icon.InitialImage"), System.Drawing.Image)
        Me.Firewall_Icon.Location = New System.Drawing.Point(22, 201)
        Me.Firewall_Icon.Name = "Firewall_Icon"
        Me.Firewall_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Firewall_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Firewall_Icon.TabIndex = 77
        Me.Firewall_Icon.TabStop = False
        '
        'Firewall_Txt
        '
        Me.Firewall_Txt.AutoSize = True
        Me.Firewall_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Firewall_Txt.Location = New System.Drawing.Point(56, 203)
        Me.Firewall_Txt.Name = "Firewall_Txt"
        Me.Firewall_Txt.Size = New System.Drawing.Size(206, 19)
        Me.Firewall_Txt.TabIndex = 76
        Me.Firewall_Txt.Text = "Verifying Firewall Settings"
        '
        'Config_DB_Txt
        '
        Me.Config_DB_Txt.AutoSize = True
        Me.Config_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Config_DB_Txt.Location = New System.Drawing.Point(56, 67)
        Me.Config_DB_Txt.Name = "Config_DB_Txt"
        Me.Config_DB_Txt.Size = New System.Drawing.Size(256, 19)
        Me.Config_DB_Txt.TabIndex = 79
        Me.Config_DB_Txt.Text = "Validate Configuration DataBase"
        '
        'Config_DB_Icon
        '
        Me.Config_DB_Icon.ErrorImage = CType(resources.GetObject("Config_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Config_DB_Icon.InitialImage = Nothing
        Me.Config_DB_Icon.Location = New System.Drawing.Point(22, 65)
        Me.Config_DB_Icon.Name = "Config_DB_Icon"
        Me.Config_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Config_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Config_DB_Icon.TabIndex = 78
        Me.Config_DB_Icon.TabStop = False
        '
        'Local_DB_Txt
        '
        Me.Local_DB_Txt.AutoSize = True
        Me.Local_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Local_DB_Txt.Location = New System.Drawing.Point(56, 135)
        Me.Local_DB_Txt.Name = "Local_DB_Txt"
        Me.Local_DB_Txt.Size = New System.Drawing.Size(207, 19)
        Me.Local_DB_Txt.TabIndex = 81
        Me.Local_DB_Txt.Text = "Creating Local DataBases"
        '
        'Local_DB_Icon
        '
        Me.Local_DB_Icon.ErrorImage = CType(resources.GetObject("Local_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Local_DB_Icon.InitialImage = Nothing
        Me.Local_DB_Icon.Location = New System.Drawing.Point(22, 133)
        Me.Local_DB_Icon.Name = "Local_DB_Icon"
        Me.Local_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Local_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Local_DB_Icon.TabIndex = 80
        Me.Local_DB_Icon.TabStop = False
        '
        'Form_Terminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(697, 366)
        Me.Controls.Add(Me.Local_DB_Txt)
        Me.Controls.Add(Me.Local_DB_Icon)
        Me.Controls.Add(Me.Config_DB_Txt)
        Me.Controls.Add(Me.Config_DB_Icon)
        Me.Controls.Add(Me.Firewall_Icon)
        Me.Controls.Add(Me.Firewall_Txt)
        Me.Controls.Add(Me.Backup_Copy_txt)
        Me.Controls.Add(Me.Backup_Copy_Icon)
        Me.Controls.Add(Me.Security_Icon)
        Me.Controls.Add(Me.Security_Txt)
        Me.Controls.Add(Me.Reformat_Label)
        Me.Controls.Add(Me.Access_DB_Icon)
        Me.Controls.Add(Me.Access_DB_Txt)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Error_Box)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Terminal"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zentaza Installation - Conversion Task"
        Me.TopMost = True
        CType(Me.Access_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Backup_Copy_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Security_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Firewall_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Config_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Local_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Error_Box As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Access_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Access_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents ServiceController1 As System.ServiceProcess.ServiceController
    Friend WithEvents Reformat_Label As System.Windows.Forms.Label
    Friend WithEvents Backup_Copy_txt As System.Windows.Forms.Label
    Friend WithEvents Backup_Copy_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Security_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Security_Txt As System.Windows.Forms.Label
    Friend WithEvents Firewall_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Firewall_Txt As System.Windows.Forms.Label
    Friend WithEvents Config_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Config_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Local_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Local_DB_Icon As System.Windows.Forms.PictureBox
End Class
