<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Error_Box = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Migrate_Txt = New System.Windows.Forms.Label()
        Me.Migrate_Icon = New System.Windows.Forms.PictureBox()
        Me.Access_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Access_DB_Txt = New System.Windows.Forms.Label()
        Me.Skip_Btn = New System.Windows.Forms.Button()
        Me.ServiceController1 = New System.ServiceProcess.ServiceController()
        Me.Reformat_Label = New System.Windows.Forms.Label()
        Me.Std_DB_Dates_Text = New System.Windows.Forms.Label()
        Me.Std_DB_Dates_Icon = New System.Windows.Forms.PictureBox()
        Me.Perf_DB_Text = New System.Windows.Forms.Label()
        Me.Perf_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Drug_DB_Text = New System.Windows.Forms.Label()
        Me.Drug_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Archive_Text = New System.Windows.Forms.Label()
        Me.Archive_Icon = New System.Windows.Forms.PictureBox()
        Me.Manual_DB_Txt = New System.Windows.Forms.Label()
        Me.Manual_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Backup_Copy_txt = New System.Windows.Forms.Label()
        Me.Backup_Copy_Icon = New System.Windows.Forms.PictureBox()
        Me.History_DB_txt = New System.Windows.Forms.Label()
        Me.History_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Base_Config_Txt = New System.Windows.Forms.Label()
        Me.Base_Config_Icon = New System.Windows.Forms.PictureBox()
        Me.Config_DB_Txt = New System.Windows.Forms.Label()
        Me.Config_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Security_Icon = New System.Windows.Forms.PictureBox()
        Me.Security_Txt = New System.Windows.Forms.Label()
        Me.Copy_Master_Drug_DB_Txt = New System.Windows.Forms.Label()
        Me.Master_Drug_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Firewall_Icon = New System.Windows.Forms.PictureBox()
        Me.Firewall_Txt = New System.Windows.Forms.Label()
        Me.eMAR_Icon = New System.Windows.Forms.PictureBox()
        Me.eMAR_Text = New System.Windows.Forms.Label()
        Me.Auto_Backup_Txt = New System.Windows.Forms.Label()
        Me.Auto_Backup_Icon = New System.Windows.Forms.PictureBox()
        Me.Cloud_DB_Txt = New System.Windows.Forms.Label()
        Me.Cloud_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.UTF8_Txt = New System.Windows.Forms.Label()
        Me.UTF8_Icon = New System.Windows.Forms.PictureBox()
        CType(Me.Migrate_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Access_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Std_DB_Dates_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Perf_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Drug_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Archive_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Manual_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Backup_Copy_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.History_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Base_Config_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Config_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Security_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Master_Drug_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Firewall_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eMAR_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Auto_Backup_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cloud_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UTF8_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(302, 443)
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
        Me.Label1.Location = New System.Drawing.Point(21, 377)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 19)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Errors :"
        '
        'Error_Box
        '
        Me.Error_Box.FormattingEnabled = True
        Me.Error_Box.Location = New System.Drawing.Point(22, 401)
        Me.Error_Box.Name = "Error_Box"
        Me.Error_Box.Size = New System.Drawing.Size(574, 21)
        Me.Error_Box.TabIndex = 30
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(22, 401)
        Me.ProgressBar1.MarqueeAnimationSpeed = 1
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(659, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 35
        '
        'Migrate_Txt
        '
        Me.Migrate_Txt.AutoSize = True
        Me.Migrate_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Migrate_Txt.Location = New System.Drawing.Point(406, 138)
        Me.Migrate_Txt.Name = "Migrate_Txt"
        Me.Migrate_Txt.Size = New System.Drawing.Size(141, 19)
        Me.Migrate_Txt.TabIndex = 41
        Me.Migrate_Txt.Text = "Migrate Database"
        '
        'Migrate_Icon
        '
        Me.Migrate_Icon.ErrorImage = CType(resources.GetObject("Migrate_Icon.ErrorImage"), System.Drawing.Image)
        Me.Migrate_Icon.InitialImage = CType(resources.GetObject("Migrate_Icon.InitialImage"), System.Drawing.Image)
        Me.Migrate_Icon.Location = New System.Drawing.Point(371, 135)
        Me.Migrate_Icon.Name = "Migrate_Icon"
        Me.Migrate_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Migrate_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Migrate_Icon.TabIndex = 40
        Me.Migrate_Icon.TabStop = False
        '
        'Access_DB_Icon
        '
        Me.Access_DB_Icon.ErrorImage = CType(resources.GetObject("Access_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Access_DB_Icon.InitialImage = CType(resources.GetObject("Access_DB_Icon.InitialImage"), System.Drawing.Image)
        Me.Access_DB_Icon.Location = New System.Drawing.Point(22, 68)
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
        Me.Access_DB_Txt.Location = New System.Drawing.Point(56, 68)
        Me.Access_DB_Txt.Name = "Access_DB_Txt"
        Me.Access_DB_Txt.Size = New System.Drawing.Size(221, 19)
        Me.Access_DB_Txt.TabIndex = 42
        Me.Access_DB_Txt.Text = "Validating DataBase Access"
        '
        'Skip_Btn
        '
        Me.Skip_Btn.Location = New System.Drawing.Point(619, 372)
        Me.Skip_Btn.Name = "Skip_Btn"
        Me.Skip_Btn.Size = New System.Drawing.Size(62, 23)
        Me.Skip_Btn.TabIndex = 46
        Me.Skip_Btn.Text = "Skip !"
        Me.Skip_Btn.UseVisualStyleBackColor = True
        '
        'ServiceController1
        '
        If Type.GetType("Mono.Runtime") Is Nothing Then Me.ServiceController1.ServiceName = "DotNetMQService"
        '
        'Reformat_Label
        '
        Me.Reformat_Label.AutoSize = True
        Me.Reformat_Label.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reformat_Label.Location = New System.Drawing.Point(177, 377)
        Me.Reformat_Label.Name = "Reformat_Label"
        Me.Reformat_Label.Size = New System.Drawing.Size(79, 19)
        Me.Reformat_Label.TabIndex = 49
        Me.Reformat_Label.Text = "Reformat"
        Me.Reformat_Label.Visible = False
        '
        'Std_DB_Dates_Text
        '
        Me.Std_DB_Dates_Text.AutoSize = True
        Me.Std_DB_Dates_Text.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Std_DB_Dates_Text.Location = New System.Drawing.Point(405, 173)
        Me.Std_DB_Dates_Text.Name = "Std_DB_Dates_Text"
        Me.Std_DB_Dates_Text.Size = New System.Drawing.Size(240, 19)
        Me.Std_DB_Dates_Text.TabIndex = 59
        Me.Std_DB_Dates_Text.Text = "Standardizing Database Dates"
        '
        'Std_DB_Dates_Icon
        '
        Me.Std_DB_Dates_Icon.ErrorImage = CType(resources.GetObject("Std_DB_Dates_Icon.ErrorImage"), System.Drawing.Image)
        Me.Std_DB_Dates_Icon.InitialImage = Nothing
        Me.Std_DB_Dates_Icon.Location = New System.Drawing.Point(371, 170)
        Me.Std_DB_Dates_Icon.Name = "Std_DB_Dates_Icon"
        Me.Std_DB_Dates_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Std_DB_Dates_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Std_DB_Dates_Icon.TabIndex = 58
        Me.Std_DB_Dates_Icon.TabStop = False
        '
        'Perf_DB_Text
        '
        Me.Perf_DB_Text.AutoSize = True
        Me.Perf_DB_Text.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Perf_DB_Text.Location = New System.Drawing.Point(56, 243)
        Me.Perf_DB_Text.Name = "Perf_DB_Text"
        Me.Perf_DB_Text.Size = New System.Drawing.Size(247, 19)
        Me.Perf_DB_Text.TabIndex = 57
        Me.Perf_DB_Text.Text = "Validate Performance Database"
        '
        'Perf_DB_Icon
        '
        Me.Perf_DB_Icon.ErrorImage = CType(resources.GetObject("Perf_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Perf_DB_Icon.InitialImage = Nothing
        Me.Perf_DB_Icon.Location = New System.Drawing.Point(21, 244)
        Me.Perf_DB_Icon.Name = "Perf_DB_Icon"
        Me.Perf_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Perf_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Perf_DB_Icon.TabIndex = 56
        Me.Perf_DB_Icon.TabStop = False
        '
        'Drug_DB_Text
        '
        Me.Drug_DB_Text.AutoSize = True
        Me.Drug_DB_Text.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drug_DB_Text.Location = New System.Drawing.Point(406, 33)
        Me.Drug_DB_Text.Name = "Drug_DB_Text"
        Me.Drug_DB_Text.Size = New System.Drawing.Size(187, 19)
        Me.Drug_DB_Text.TabIndex = 55
        Me.Drug_DB_Text.Text = "Validate Drug Database"
        '
        'Drug_DB_Icon
        '
        Me.Drug_DB_Icon.ErrorImage = CType(resources.GetObject("Drug_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Drug_DB_Icon.InitialImage = Nothing
        Me.Drug_DB_Icon.Location = New System.Drawing.Point(371, 31)
        Me.Drug_DB_Icon.Name = "Drug_DB_Icon"
        Me.Drug_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Drug_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Drug_DB_Icon.TabIndex = 54
        Me.Drug_DB_Icon.TabStop = False
        '
        'Archive_Text
        '
        Me.Archive_Text.AutoSize = True
        Me.Archive_Text.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Archive_Text.Location = New System.Drawing.Point(406, 68)
        Me.Archive_Text.Name = "Archive_Text"
        Me.Archive_Text.Size = New System.Drawing.Size(215, 19)
        Me.Archive_Text.TabIndex = 53
        Me.Archive_Text.Text = "Validate Archive Databases"
        '
        'Archive_Icon
        '
        Me.Archive_Icon.ErrorImage = CType(resources.GetObject("Archive_Icon.ErrorImage"), System.Drawing.Image)
        Me.Archive_Icon.InitialImage = Nothing
        Me.Archive_Icon.Location = New System.Drawing.Point(371, 65)
        Me.Archive_Icon.Name = "Archive_Icon"
        Me.Archive_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Archive_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Archive_Icon.TabIndex = 52
        Me.Archive_Icon.TabStop = False
        '
        'Manual_DB_Txt
        '
        Me.Manual_DB_Txt.AutoSize = True
        Me.Manual_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Manual_DB_Txt.Location = New System.Drawing.Point(56, 313)
        Me.Manual_DB_Txt.Name = "Manual_DB_Txt"
        Me.Manual_DB_Txt.Size = New System.Drawing.Size(204, 19)
        Me.Manual_DB_Txt.TabIndex = 51
        Me.Manual_DB_Txt.Text = "Validate Manual Database"
        '
        'Manual_DB_Icon
        '
        Me.Manual_DB_Icon.ErrorImage = CType(resources.GetObject("Manual_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Manual_DB_Icon.InitialImage = Nothing
        Me.Manual_DB_Icon.Location = New System.Drawing.Point(22, 314)
        Me.Manual_DB_Icon.Name = "Manual_DB_Icon"
        Me.Manual_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Manual_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Manual_DB_Icon.TabIndex = 50
        Me.Manual_DB_Icon.TabStop = False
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
        Me.Backup_Copy_Icon.Location = New System.Drawing.Point(22, 33)
        Me.Backup_Copy_Icon.Name = "Backup_Copy_Icon"
        Me.Backup_Copy_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Backup_Copy_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Backup_Copy_Icon.TabIndex = 70
        Me.Backup_Copy_Icon.TabStop = False
        '
        'History_DB_txt
        '
        Me.History_DB_txt.AutoSize = True
        Me.History_DB_txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.History_DB_txt.Location = New System.Drawing.Point(56, 278)
        Me.History_DB_txt.Name = "History_DB_txt"
        Me.History_DB_txt.Size = New System.Drawing.Size(204, 19)
        Me.History_DB_txt.TabIndex = 67
        Me.History_DB_txt.Text = "Validate History Database"
        '
        'History_DB_Icon
        '
        Me.History_DB_Icon.ErrorImage = CType(resources.GetObject("History_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.History_DB_Icon.InitialImage = Nothing
        Me.History_DB_Icon.Location = New System.Drawing.Point(22, 278)
        Me.History_DB_Icon.Name = "History_DB_Icon"
        Me.History_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.History_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.History_DB_Icon.TabIndex = 66
        Me.History_DB_Icon.TabStop = False
        '
        'Base_Config_Txt
        '
        Me.Base_Config_Txt.AutoSize = True
        Me.Base_Config_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Base_Config_Txt.Location = New System.Drawing.Point(56, 208)
        Me.Base_Config_Txt.Name = "Base_Config_Txt"
        Me.Base_Config_Txt.Size = New System.Drawing.Size(208, 19)
        Me.Base_Config_Txt.TabIndex = 65
        Me.Base_Config_Txt.Text = "Verify Basic Configuration"
        '
        'Base_Config_Icon
        '
        Me.Base_Config_Icon.ErrorImage = CType(resources.GetObject("Base_Config_Icon.ErrorImage"), System.Drawing.Image)
        Me.Base_Config_Icon.InitialImage = Nothing
        Me.Base_Config_Icon.Location = New System.Drawing.Point(22, 207)
        Me.Base_Config_Icon.Name = "Base_Config_Icon"
        Me.Base_Config_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Base_Config_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Base_Config_Icon.TabIndex = 64
        Me.Base_Config_Icon.TabStop = False
        '
        'Config_DB_Txt
        '
        Me.Config_DB_Txt.AutoSize = True
        Me.Config_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Config_DB_Txt.Location = New System.Drawing.Point(56, 173)
        Me.Config_DB_Txt.Name = "Config_DB_Txt"
        Me.Config_DB_Txt.Size = New System.Drawing.Size(256, 19)
        Me.Config_DB_Txt.TabIndex = 63
        Me.Config_DB_Txt.Text = "Validate Configuration DataBase"
        '
        'Config_DB_Icon
        '
        Me.Config_DB_Icon.ErrorImage = CType(resources.GetObject("Config_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Config_DB_Icon.InitialImage = Nothing
        Me.Config_DB_Icon.Location = New System.Drawing.Point(22, 172)
        Me.Config_DB_Icon.Name = "Config_DB_Icon"
        Me.Config_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Config_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Config_DB_Icon.TabIndex = 62
        Me.Config_DB_Icon.TabStop = False
        '
        'Security_Icon
        '
        Me.Security_Icon.ErrorImage = CType(resources.GetObject("Security_Icon.ErrorImage"), System.Drawing.Image)
        Me.Security_Icon.InitialImage = CType(resources.GetObject("Security_Icon.InitialImage"), System.Drawing.Image)
        Me.Security_Icon.Location = New System.Drawing.Point(22, 103)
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
        Me.Security_Txt.Location = New System.Drawing.Point(56, 103)
        Me.Security_Txt.Name = "Security_Txt"
        Me.Security_Txt.Size = New System.Drawing.Size(221, 19)
        Me.Security_Txt.TabIndex = 60
        Me.Security_Txt.Text = "Granting Security Privileges"
        '
        'Copy_Master_Drug_DB_Txt
        '
        Me.Copy_Master_Drug_DB_Txt.AutoSize = True
        Me.Copy_Master_Drug_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copy_Master_Drug_DB_Txt.Location = New System.Drawing.Point(404, 313)
        Me.Copy_Master_Drug_DB_Txt.Name = "Copy_Master_Drug_DB_Txt"
        Me.Copy_Master_Drug_DB_Txt.Size = New System.Drawing.Size(256, 19)
        Me.Copy_Master_Drug_DB_Txt.TabIndex = 73
        Me.Copy_Master_Drug_DB_Txt.Text = "Replicating with Master Drug DB"
        '
        'Master_Drug_DB_Icon
        '
        Me.Master_Drug_DB_Icon.ErrorImage = CType(resources.GetObject("Master_Drug_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Master_Drug_DB_Icon.InitialImage = Nothing
        Me.Master_Drug_DB_Icon.Location = New System.Drawing.Point(370, 308)
        Me.Master_Drug_DB_Icon.Name = "Master_Drug_DB_Icon"
        Me.Master_Drug_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Master_Drug_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Master_Drug_DB_Icon.TabIndex = 72
        Me.Master_Drug_DB_Icon.TabStop = False
        '
        'Firewall_Icon
        '
        Me.Firewall_Icon.ErrorImage = CType(resources.GetObject("Firewall_Icon.ErrorImage"), System.Drawing.Image)
        Me.Firewall_Icon.InitialImage = CType(resources.GetObject("Firewall_Icon.InitialImage"), System.Drawing.Image)
        Me.Firewall_Icon.Location = New System.Drawing.Point(22, 139)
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
        Me.Firewall_Txt.Location = New System.Drawing.Point(56, 138)
        Me.Firewall_Txt.Name = "Firewall_Txt"
        Me.Firewall_Txt.Size = New System.Drawing.Size(206, 19)
        Me.Firewall_Txt.TabIndex = 76
        Me.Firewall_Txt.Text = "Verifying Firewall Settings"
        '
        'eMAR_Icon
        '
        Me.eMAR_Icon.ErrorImage = CType(resources.GetObject("eMAR_Icon.ErrorImage"), System.Drawing.Image)
        Me.eMAR_Icon.InitialImage = Nothing
        Me.eMAR_Icon.Location = New System.Drawing.Point(371, 100)
        Me.eMAR_Icon.Name = "eMAR_Icon"
        Me.eMAR_Icon.Size = New System.Drawing.Size(22, 22)
        Me.eMAR_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.eMAR_Icon.TabIndex = 80
        Me.eMAR_Icon.TabStop = False
        '
        'eMAR_Text
        '
        Me.eMAR_Text.AutoSize = True
        Me.eMAR_Text.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMAR_Text.Location = New System.Drawing.Point(406, 103)
        Me.eMAR_Text.Name = "eMAR_Text"
        Me.eMAR_Text.Size = New System.Drawing.Size(194, 19)
        Me.eMAR_Text.TabIndex = 81
        Me.eMAR_Text.Text = "Validate eMAR Database"
        '
        'Auto_Backup_Txt
        '
        Me.Auto_Backup_Txt.AutoSize = True
        Me.Auto_Backup_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Auto_Backup_Txt.Location = New System.Drawing.Point(405, 210)
        Me.Auto_Backup_Txt.Name = "Auto_Backup_Txt"
        Me.Auto_Backup_Txt.Size = New System.Drawing.Size(188, 19)
        Me.Auto_Backup_Txt.TabIndex = 83
        Me.Auto_Backup_Txt.Text = "Configure Auto-Backup"
        '
        'Auto_Backup_Icon
        '
        Me.Auto_Backup_Icon.ErrorImage = CType(resources.GetObject("Auto_Backup_Icon.ErrorImage"), System.Drawing.Image)
        Me.Auto_Backup_Icon.InitialImage = Nothing
        Me.Auto_Backup_Icon.Location = New System.Drawing.Point(371, 205)
        Me.Auto_Backup_Icon.Name = "Auto_Backup_Icon"
        Me.Auto_Backup_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Auto_Backup_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Auto_Backup_Icon.TabIndex = 82
        Me.Auto_Backup_Icon.TabStop = False
        '
        'Cloud_DB_Txt
        '
        Me.Cloud_DB_Txt.AutoSize = True
        Me.Cloud_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cloud_DB_Txt.Location = New System.Drawing.Point(406, 278)
        Me.Cloud_DB_Txt.Name = "Cloud_DB_Txt"
        Me.Cloud_DB_Txt.Size = New System.Drawing.Size(211, 19)
        Me.Cloud_DB_Txt.TabIndex = 85
        Me.Cloud_DB_Txt.Text = "Validate eMAR Connection"
        '
        'Cloud_DB_Icon
        '
        Me.Cloud_DB_Icon.ErrorImage = CType(resources.GetObject("Cloud_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Cloud_DB_Icon.InitialImage = Nothing
        Me.Cloud_DB_Icon.Location = New System.Drawing.Point(370, 273)
        Me.Cloud_DB_Icon.Name = "Cloud_DB_Icon"
        Me.Cloud_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Cloud_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Cloud_DB_Icon.TabIndex = 84
        Me.Cloud_DB_Icon.TabStop = False
        '
        'UTF8_Txt
        '
        Me.UTF8_Txt.AutoSize = True
        Me.UTF8_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UTF8_Txt.Location = New System.Drawing.Point(404, 243)
        Me.UTF8_Txt.Name = "UTF8_Txt"
        Me.UTF8_Txt.Size = New System.Drawing.Size(268, 19)
        Me.UTF8_Txt.TabIndex = 87
        Me.UTF8_Txt.Text = "Standardize MySQL Character Set"
        '
        'UTF8_Icon
        '
        Me.UTF8_Icon.ErrorImage = CType(resources.GetObject("UTF8_Icon.ErrorImage"), System.Drawing.Image)
        Me.UTF8_Icon.InitialImage = Nothing
        Me.UTF8_Icon.Location = New System.Drawing.Point(370, 238)
        Me.UTF8_Icon.Name = "UTF8_Icon"
        Me.UTF8_Icon.Size = New System.Drawing.Size(22, 22)
        Me.UTF8_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.UTF8_Icon.TabIndex = 86
        Me.UTF8_Icon.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(697, 482)
        Me.Controls.Add(Me.UTF8_Txt)
        Me.Controls.Add(Me.UTF8_Icon)
        Me.Controls.Add(Me.Cloud_DB_Txt)
        Me.Controls.Add(Me.Cloud_DB_Icon)
        Me.Controls.Add(Me.Auto_Backup_Txt)
        Me.Controls.Add(Me.Auto_Backup_Icon)
        Me.Controls.Add(Me.eMAR_Text)
        Me.Controls.Add(Me.eMAR_Icon)
        Me.Controls.Add(Me.Firewall_Icon)
        Me.Controls.Add(Me.Firewall_Txt)
        Me.Controls.Add(Me.Copy_Master_Drug_DB_Txt)
        Me.Controls.Add(Me.Master_Drug_DB_Icon)
        Me.Controls.Add(Me.Backup_Copy_txt)
        Me.Controls.Add(Me.Backup_Copy_Icon)
        Me.Controls.Add(Me.History_DB_txt)
        Me.Controls.Add(Me.History_DB_Icon)
        Me.Controls.Add(Me.Base_Config_Txt)
        Me.Controls.Add(Me.Base_Config_Icon)
        Me.Controls.Add(Me.Config_DB_Txt)
        Me.Controls.Add(Me.Config_DB_Icon)
        Me.Controls.Add(Me.Security_Icon)
        Me.Controls.Add(Me.Security_Txt)
        Me.Controls.Add(Me.Std_DB_Dates_Text)
        Me.Controls.Add(Me.Std_DB_Dates_Icon)
        Me.Controls.Add(Me.Perf_DB_Text)
        Me.Controls.Add(Me.Perf_DB_Icon)
        Me.Controls.Add(Me.Drug_DB_Text)
        Me.Controls.Add(Me.Drug_DB_Icon)
        Me.Controls.Add(Me.Archive_Text)
        Me.Controls.Add(Me.Archive_Icon)
        Me.Controls.Add(Me.Manual_DB_Txt)
        Me.Controls.Add(Me.Manual_DB_Icon)
        Me.Controls.Add(Me.Reformat_Label)
        Me.Controls.Add(Me.Skip_Btn)
        Me.Controls.Add(Me.Access_DB_Icon)
        Me.Controls.Add(Me.Access_DB_Txt)
        Me.Controls.Add(Me.Migrate_Txt)
        Me.Controls.Add(Me.Migrate_Icon)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Error_Box)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zentaza Installation - Conversion Task"
        Me.TopMost = True
        CType(Me.Migrate_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Access_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Std_DB_Dates_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Perf_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Drug_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Archive_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Manual_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Backup_Copy_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.History_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Base_Config_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Config_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Security_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Master_Drug_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Firewall_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMAR_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Auto_Backup_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cloud_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UTF8_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Error_Box As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Migrate_Txt As System.Windows.Forms.Label
    Friend WithEvents Migrate_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Access_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Access_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Skip_Btn As System.Windows.Forms.Button
    Friend WithEvents ServiceController1 As System.ServiceProcess.ServiceController
    Friend WithEvents Reformat_Label As System.Windows.Forms.Label
    Friend WithEvents Std_DB_Dates_Text As System.Windows.Forms.Label
    Friend WithEvents Std_DB_Dates_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Perf_DB_Text As System.Windows.Forms.Label
    Friend WithEvents Perf_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Drug_DB_Text As System.Windows.Forms.Label
    Friend WithEvents Drug_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Archive_Text As System.Windows.Forms.Label
    Friend WithEvents Archive_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Manual_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Manual_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Backup_Copy_txt As System.Windows.Forms.Label
    Friend WithEvents Backup_Copy_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents History_DB_txt As System.Windows.Forms.Label
    Friend WithEvents History_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Base_Config_Txt As System.Windows.Forms.Label
    Friend WithEvents Base_Config_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Config_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Config_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Security_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Security_Txt As System.Windows.Forms.Label
    Friend WithEvents Copy_Master_Drug_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Master_Drug_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Firewall_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Firewall_Txt As System.Windows.Forms.Label
    Friend WithEvents eMAR_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents eMAR_Text As System.Windows.Forms.Label
    Friend WithEvents Auto_Backup_Txt As System.Windows.Forms.Label
    Friend WithEvents Auto_Backup_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Cloud_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Cloud_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents UTF8_Txt As System.Windows.Forms.Label
    Friend WithEvents UTF8_Icon As PictureBox
End Class
