<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecurityCenter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SecurityCenter))
        Me.Main_TabContol = New System.Windows.Forms.TabControl()
        Me.OPTIONS = New System.Windows.Forms.TabPage()
        Me.PW_GroupBox = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Num_Consec = New System.Windows.Forms.NumericUpDown()
        Me.Allow_Multiple_Logon = New System.Windows.Forms.CheckBox()
        Me.Req_Number = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Num_Change = New System.Windows.Forms.NumericUpDown()
        Me.Num_Chars = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Num_Lock_Fail = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Num_Previous = New System.Windows.Forms.NumericUpDown()
        Me.Req_Special = New System.Windows.Forms.CheckBox()
        Me.Req_Upper = New System.Windows.Forms.CheckBox()
        Me.PW_Rules_Lbl = New System.Windows.Forms.Label()
        Me.Auto_Logoff_GB = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Auto_Logoff_Delay = New System.Windows.Forms.NumericUpDown()
        Me.Use_Security = New System.Windows.Forms.CheckBox()
        Me.USERS = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Userid2_TB = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Mod_User_Btn = New System.Windows.Forms.Button()
        Me.Delete_User_BTN = New System.Windows.Forms.Button()
        Me.Reset_Pw_BTN = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UserName_TB = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Create_User_Btn = New System.Windows.Forms.Button()
        Me.Email_TB = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.USER_ROLE = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Remove_BTN = New System.Windows.Forms.Button()
        Me.Add_Role_Btn = New System.Windows.Forms.Button()
        Me.Role1_LB = New System.Windows.Forms.ListBox()
        Me.User_TV = New System.Windows.Forms.TreeView()
        Me.ROLES = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.New_Role_TB = New System.Windows.Forms.TextBox()
        Me.Remove_Role_Btn = New System.Windows.Forms.Button()
        Me.New_Role_Btn = New System.Windows.Forms.Button()
        Me.Role_LB = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Restore_CB = New System.Windows.Forms.CheckBox()
        Me.Report_CB = New System.Windows.Forms.CheckBox()
        Me.Custom_Set_CB = New System.Windows.Forms.CheckBox()
        Me.Role_Mod_Btn = New System.Windows.Forms.Button()
        Me.Security_CB = New System.Windows.Forms.CheckBox()
        Me.Cfg_CB = New System.Windows.Forms.CheckBox()
        Me.Med_Info_CB = New System.Windows.Forms.CheckBox()
        Me.MI_CB = New System.Windows.Forms.CheckBox()
        Me.Reprint_CB = New System.Windows.Forms.CheckBox()
        Me.Logon_CB = New System.Windows.Forms.CheckBox()
        Me.Close_Btn = New System.Windows.Forms.Button()
        Me.Msg_TB = New System.Windows.Forms.TextBox()
        Me.Video_Security = New System.Windows.Forms.PictureBox()
        Me.Main_TabContol.SuspendLayout()
        Me.OPTIONS.SuspendLayout()
        Me.PW_GroupBox.SuspendLayout()
        CType(Me.Num_Consec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Change, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Chars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Lock_Fail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Num_Previous, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Auto_Logoff_GB.SuspendLayout()
        CType(Me.Auto_Logoff_Delay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.USERS.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.USER_ROLE.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.ROLES.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Video_Security, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Main_TabContol
        '
        Me.Main_TabContol.Controls.Add(Me.OPTIONS)
        Me.Main_TabContol.Controls.Add(Me.USERS)
        Me.Main_TabContol.Controls.Add(Me.USER_ROLE)
        Me.Main_TabContol.Controls.Add(Me.ROLES)
        Me.Main_TabContol.Location = New System.Drawing.Point(18, 27)
        Me.Main_TabContol.Name = "Main_TabContol"
        Me.Main_TabContol.SelectedIndex = 0
        Me.Main_TabContol.Size = New System.Drawing.Size(787, 508)
        Me.Main_TabContol.TabIndex = 1
        '
        'OPTIONS
        '
        Me.OPTIONS.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OPTIONS.Controls.Add(Me.PW_GroupBox)
        Me.OPTIONS.Controls.Add(Me.Auto_Logoff_GB)
        Me.OPTIONS.Controls.Add(Me.Use_Security)
        Me.OPTIONS.Location = New System.Drawing.Point(4, 23)
        Me.OPTIONS.Name = "OPTIONS"
        Me.OPTIONS.Padding = New System.Windows.Forms.Padding(3)
        Me.OPTIONS.Size = New System.Drawing.Size(779, 481)
        Me.OPTIONS.TabIndex = 3
        Me.OPTIONS.Text = "Security Options"
        '
        'PW_GroupBox
        '
        Me.PW_GroupBox.BackColor = System.Drawing.Color.AliceBlue
        Me.PW_GroupBox.Controls.Add(Me.Label20)
        Me.PW_GroupBox.Controls.Add(Me.Label21)
        Me.PW_GroupBox.Controls.Add(Me.Num_Consec)
        Me.PW_GroupBox.Controls.Add(Me.Allow_Multiple_Logon)
        Me.PW_GroupBox.Controls.Add(Me.Req_Number)
        Me.PW_GroupBox.Controls.Add(Me.Label18)
        Me.PW_GroupBox.Controls.Add(Me.Label19)
        Me.PW_GroupBox.Controls.Add(Me.Num_Change)
        Me.PW_GroupBox.Controls.Add(Me.Num_Chars)
        Me.PW_GroupBox.Controls.Add(Me.Label16)
        Me.PW_GroupBox.Controls.Add(Me.Label17)
        Me.PW_GroupBox.Controls.Add(Me.Num_Lock_Fail)
        Me.PW_GroupBox.Controls.Add(Me.Label15)
        Me.PW_GroupBox.Controls.Add(Me.Label14)
        Me.PW_GroupBox.Controls.Add(Me.Num_Previous)
        Me.PW_GroupBox.Controls.Add(Me.Req_Special)
        Me.PW_GroupBox.Controls.Add(Me.Req_Upper)
        Me.PW_GroupBox.Controls.Add(Me.PW_Rules_Lbl)
        Me.PW_GroupBox.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PW_GroupBox.Location = New System.Drawing.Point(21, 137)
        Me.PW_GroupBox.Name = "PW_GroupBox"
        Me.PW_GroupBox.Size = New System.Drawing.Size(673, 319)
        Me.PW_GroupBox.TabIndex = 11
        Me.PW_GroupBox.TabStop = False
        Me.PW_GroupBox.Text = "Password Rules"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(195, 219)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(179, 18)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "same consecutive Character"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(16, 219)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(130, 18)
        Me.Label21.TabIndex = 24
        Me.Label21.Text = "Allow no more than"
        '
        'Num_Consec
        '
        Me.Num_Consec.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num_Consec.Location = New System.Drawing.Point(148, 216)
        Me.Num_Consec.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.Num_Consec.Name = "Num_Consec"
        Me.Num_Consec.Size = New System.Drawing.Size(41, 27)
        Me.Num_Consec.TabIndex = 25
        Me.Num_Consec.Value = New Decimal(New Integer() {14, 0, 0, 0})
        '
        'Allow_Multiple_Logon
        '
        Me.Allow_Multiple_Logon.AutoSize = True
        Me.Allow_Multiple_Logon.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Allow_Multiple_Logon.Location = New System.Drawing.Point(18, 280)
        Me.Allow_Multiple_Logon.Name = "Allow_Multiple_Logon"
        Me.Allow_Multiple_Logon.Size = New System.Drawing.Size(349, 23)
        Me.Allow_Multiple_Logon.TabIndex = 23
        Me.Allow_Multiple_Logon.Text = "Allow User to be logged on different workstations"
        Me.Allow_Multiple_Logon.UseVisualStyleBackColor = True
        '
        'Req_Number
        '
        Me.Req_Number.AutoSize = True
        Me.Req_Number.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Req_Number.Location = New System.Drawing.Point(382, 92)
        Me.Req_Number.Name = "Req_Number"
        Me.Req_Number.Size = New System.Drawing.Size(205, 23)
        Me.Req_Number.TabIndex = 22
        Me.Req_Number.Text = "Requires at least 1 Number"
        Me.Req_Number.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(219, 174)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 18)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "days"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(16, 174)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(146, 18)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Password change after"
        '
        'Num_Change
        '
        Me.Num_Change.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num_Change.Location = New System.Drawing.Point(164, 171)
        Me.Num_Change.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.Num_Change.Name = "Num_Change"
        Me.Num_Change.Size = New System.Drawing.Size(49, 27)
        Me.Num_Change.TabIndex = 20
        Me.Num_Change.Value = New Decimal(New Integer() {14, 0, 0, 0})
        '
        'Num_Chars
        '
        Me.Num_Chars.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num_Chars.Location = New System.Drawing.Point(231, 35)
        Me.Num_Chars.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.Num_Chars.Name = "Num_Chars"
        Me.Num_Chars.Size = New System.Drawing.Size(51, 27)
        Me.Num_Chars.TabIndex = 18
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(178, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(141, 18)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "failed logon attempts"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 128)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(117, 18)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "User Locked after "
        '
        'Num_Lock_Fail
        '
        Me.Num_Lock_Fail.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num_Lock_Fail.Location = New System.Drawing.Point(134, 125)
        Me.Num_Lock_Fail.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Num_Lock_Fail.Name = "Num_Lock_Fail"
        Me.Num_Lock_Fail.Size = New System.Drawing.Size(38, 27)
        Me.Num_Lock_Fail.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(123, 85)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(183, 18)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Passwords cannot be reused"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(15, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 18)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Previous "
        '
        'Num_Previous
        '
        Me.Num_Previous.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num_Previous.Location = New System.Drawing.Point(81, 81)
        Me.Num_Previous.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Num_Previous.Name = "Num_Previous"
        Me.Num_Previous.Size = New System.Drawing.Size(35, 27)
        Me.Num_Previous.TabIndex = 9
        '
        'Req_Special
        '
        Me.Req_Special.AutoSize = True
        Me.Req_Special.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Req_Special.Location = New System.Drawing.Point(382, 62)
        Me.Req_Special.Name = "Req_Special"
        Me.Req_Special.Size = New System.Drawing.Size(267, 23)
        Me.Req_Special.TabIndex = 13
        Me.Req_Special.Text = "Requires at least 1 Special Character"
        Me.Req_Special.UseVisualStyleBackColor = True
        '
        'Req_Upper
        '
        Me.Req_Upper.AutoSize = True
        Me.Req_Upper.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Req_Upper.Location = New System.Drawing.Point(382, 33)
        Me.Req_Upper.Name = "Req_Upper"
        Me.Req_Upper.Size = New System.Drawing.Size(245, 23)
        Me.Req_Upper.TabIndex = 11
        Me.Req_Upper.Text = "Requires UpperCase / LowerCase"
        Me.Req_Upper.UseVisualStyleBackColor = True
        '
        'PW_Rules_Lbl
        '
        Me.PW_Rules_Lbl.AutoSize = True
        Me.PW_Rules_Lbl.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PW_Rules_Lbl.Location = New System.Drawing.Point(15, 38)
        Me.PW_Rules_Lbl.Name = "PW_Rules_Lbl"
        Me.PW_Rules_Lbl.Size = New System.Drawing.Size(213, 18)
        Me.PW_Rules_Lbl.TabIndex = 9
        Me.PW_Rules_Lbl.Text = "Number of Characters Minimum :"
        '
        'Auto_Logoff_GB
        '
        Me.Auto_Logoff_GB.Controls.Add(Me.Label13)
        Me.Auto_Logoff_GB.Controls.Add(Me.Label12)
        Me.Auto_Logoff_GB.Controls.Add(Me.Label11)
        Me.Auto_Logoff_GB.Controls.Add(Me.Auto_Logoff_Delay)
        Me.Auto_Logoff_GB.Location = New System.Drawing.Point(327, 26)
        Me.Auto_Logoff_GB.Name = "Auto_Logoff_GB"
        Me.Auto_Logoff_GB.Size = New System.Drawing.Size(301, 86)
        Me.Auto_Logoff_GB.TabIndex = 8
        Me.Auto_Logoff_GB.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Tomato
        Me.Label13.Location = New System.Drawing.Point(12, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(197, 14)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "** Set value to 0 to disable feature"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(196, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 18)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "minutes"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 18)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Auto Logoff after"
        '
        'Auto_Logoff_Delay
        '
        Me.Auto_Logoff_Delay.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Auto_Logoff_Delay.Location = New System.Drawing.Point(129, 18)
        Me.Auto_Logoff_Delay.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.Auto_Logoff_Delay.Name = "Auto_Logoff_Delay"
        Me.Auto_Logoff_Delay.Size = New System.Drawing.Size(61, 27)
        Me.Auto_Logoff_Delay.TabIndex = 5
        '
        'Use_Security
        '
        Me.Use_Security.AutoSize = True
        Me.Use_Security.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Use_Security.Location = New System.Drawing.Point(21, 44)
        Me.Use_Security.Name = "Use_Security"
        Me.Use_Security.Size = New System.Drawing.Size(160, 22)
        Me.Use_Security.TabIndex = 4
        Me.Use_Security.Text = "Use Security Features"
        Me.Use_Security.UseVisualStyleBackColor = True
        '
        'USERS
        '
        Me.USERS.BackColor = System.Drawing.Color.LightSteelBlue
        Me.USERS.Controls.Add(Me.GroupBox3)
        Me.USERS.Location = New System.Drawing.Point(4, 23)
        Me.USERS.Name = "USERS"
        Me.USERS.Padding = New System.Windows.Forms.Padding(3)
        Me.USERS.Size = New System.Drawing.Size(779, 481)
        Me.USERS.TabIndex = 0
        Me.USERS.Text = "Users"
        Me.USERS.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Userid2_TB)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Mod_User_Btn)
        Me.GroupBox3.Controls.Add(Me.Delete_User_BTN)
        Me.GroupBox3.Controls.Add(Me.Reset_Pw_BTN)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.UserName_TB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Create_User_Btn)
        Me.GroupBox3.Controls.Add(Me.Email_TB)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(763, 347)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "User Id Administration"
        '
        'Userid2_TB
        '
        Me.Userid2_TB.Location = New System.Drawing.Point(160, 96)
        Me.Userid2_TB.Name = "Userid2_TB"
        Me.Userid2_TB.Size = New System.Drawing.Size(229, 22)
        Me.Userid2_TB.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(31, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 14)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "OR"
        '
        'Mod_User_Btn
        '
        Me.Mod_User_Btn.BackColor = System.Drawing.SystemColors.Control
        Me.Mod_User_Btn.Location = New System.Drawing.Point(160, 218)
        Me.Mod_User_Btn.Name = "Mod_User_Btn"
        Me.Mod_User_Btn.Size = New System.Drawing.Size(75, 39)
        Me.Mod_User_Btn.TabIndex = 9
        Me.Mod_User_Btn.Text = "Save Changes"
        Me.Mod_User_Btn.UseVisualStyleBackColor = False
        '
        'Delete_User_BTN
        '
        Me.Delete_User_BTN.BackColor = System.Drawing.SystemColors.Control
        Me.Delete_User_BTN.Location = New System.Drawing.Point(347, 218)
        Me.Delete_User_BTN.Name = "Delete_User_BTN"
        Me.Delete_User_BTN.Size = New System.Drawing.Size(75, 39)
        Me.Delete_User_BTN.TabIndex = 12
        Me.Delete_User_BTN.Text = "Delete User"
        Me.Delete_User_BTN.UseVisualStyleBackColor = False
        '
        'Reset_Pw_BTN
        '
        Me.Reset_Pw_BTN.BackColor = System.Drawing.SystemColors.Control
        Me.Reset_Pw_BTN.Location = New System.Drawing.Point(253, 218)
        Me.Reset_Pw_BTN.Name = "Reset_Pw_BTN"
        Me.Reset_Pw_BTN.Size = New System.Drawing.Size(75, 39)
        Me.Reset_Pw_BTN.TabIndex = 7
        Me.Reset_Pw_BTN.Text = "Reset Password"
        Me.Reset_Pw_BTN.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(160, 35)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(229, 22)
        Me.ComboBox1.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(405, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 19)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "*"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(405, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "*"
        '
        'UserName_TB
        '
        Me.UserName_TB.Location = New System.Drawing.Point(160, 128)
        Me.UserName_TB.MaxLength = 50
        Me.UserName_TB.Name = "UserName_TB"
        Me.UserName_TB.Size = New System.Drawing.Size(229, 22)
        Me.UserName_TB.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 14)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Select a User Id: "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 14)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Full name:"
        '
        'Create_User_Btn
        '
        Me.Create_User_Btn.BackColor = System.Drawing.SystemColors.Control
        Me.Create_User_Btn.Location = New System.Drawing.Point(509, 140)
        Me.Create_User_Btn.Name = "Create_User_Btn"
        Me.Create_User_Btn.Size = New System.Drawing.Size(75, 38)
        Me.Create_User_Btn.TabIndex = 5
        Me.Create_User_Btn.Text = "Create User Id"
        Me.Create_User_Btn.UseVisualStyleBackColor = False
        '
        'Email_TB
        '
        Me.Email_TB.Location = New System.Drawing.Point(160, 156)
        Me.Email_TB.MaxLength = 200
        Me.Email_TB.Name = "Email_TB"
        Me.Email_TB.Size = New System.Drawing.Size(312, 22)
        Me.Email_TB.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Email address:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Create a New Logon Id: "
        '
        'USER_ROLE
        '
        Me.USER_ROLE.Controls.Add(Me.GroupBox5)
        Me.USER_ROLE.Location = New System.Drawing.Point(4, 23)
        Me.USER_ROLE.Name = "USER_ROLE"
        Me.USER_ROLE.Size = New System.Drawing.Size(779, 481)
        Me.USER_ROLE.TabIndex = 2
        Me.USER_ROLE.Text = "Users / Roles"
        Me.USER_ROLE.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Remove_BTN)
        Me.GroupBox5.Controls.Add(Me.Add_Role_Btn)
        Me.GroupBox5.Controls.Add(Me.Role1_LB)
        Me.GroupBox5.Controls.Add(Me.User_TV)
        Me.GroupBox5.Location = New System.Drawing.Point(21, 16)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(742, 447)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Users Administration"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(19, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 18)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "UserId / Roles :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(465, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 18)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Roles :"
        '
        'Remove_BTN
        '
        Me.Remove_BTN.BackColor = System.Drawing.SystemColors.Control
        Me.Remove_BTN.Location = New System.Drawing.Point(349, 135)
        Me.Remove_BTN.Name = "Remove_BTN"
        Me.Remove_BTN.Size = New System.Drawing.Size(75, 40)
        Me.Remove_BTN.TabIndex = 3
        Me.Remove_BTN.Text = "Remove Role"
        Me.Remove_BTN.UseVisualStyleBackColor = False
        '
        'Add_Role_Btn
        '
        Me.Add_Role_Btn.BackColor = System.Drawing.SystemColors.Control
        Me.Add_Role_Btn.Location = New System.Drawing.Point(349, 91)
        Me.Add_Role_Btn.Name = "Add_Role_Btn"
        Me.Add_Role_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Add_Role_Btn.TabIndex = 2
        Me.Add_Role_Btn.Text = "Add Role"
        Me.Add_Role_Btn.UseVisualStyleBackColor = False
        '
        'Role1_LB
        '
        Me.Role1_LB.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Role1_LB.FormattingEnabled = True
        Me.Role1_LB.ItemHeight = 14
        Me.Role1_LB.Location = New System.Drawing.Point(465, 45)
        Me.Role1_LB.Name = "Role1_LB"
        Me.Role1_LB.Size = New System.Drawing.Size(250, 382)
        Me.Role1_LB.TabIndex = 1
        '
        'User_TV
        '
        Me.User_TV.FullRowSelect = True
        Me.User_TV.Location = New System.Drawing.Point(19, 45)
        Me.User_TV.Name = "User_TV"
        Me.User_TV.Size = New System.Drawing.Size(297, 382)
        Me.User_TV.TabIndex = 0
        '
        'ROLES
        '
        Me.ROLES.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ROLES.Controls.Add(Me.GroupBox2)
        Me.ROLES.Controls.Add(Me.GroupBox1)
        Me.ROLES.Location = New System.Drawing.Point(4, 23)
        Me.ROLES.Name = "ROLES"
        Me.ROLES.Padding = New System.Windows.Forms.Padding(3)
        Me.ROLES.Size = New System.Drawing.Size(779, 481)
        Me.ROLES.TabIndex = 1
        Me.ROLES.Text = "Roles"
        Me.ROLES.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.New_Role_TB)
        Me.GroupBox2.Controls.Add(Me.Remove_Role_Btn)
        Me.GroupBox2.Controls.Add(Me.New_Role_Btn)
        Me.GroupBox2.Controls.Add(Me.Role_LB)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 26)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(741, 242)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Roles"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(363, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 14)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Create a New Role: "
        '
        'New_Role_TB
        '
        Me.New_Role_TB.Location = New System.Drawing.Point(476, 26)
        Me.New_Role_TB.Name = "New_Role_TB"
        Me.New_Role_TB.Size = New System.Drawing.Size(254, 22)
        Me.New_Role_TB.TabIndex = 1
        '
        'Remove_Role_Btn
        '
        Me.Remove_Role_Btn.BackColor = System.Drawing.SystemColors.Control
        Me.Remove_Role_Btn.Location = New System.Drawing.Point(353, 174)
        Me.Remove_Role_Btn.Name = "Remove_Role_Btn"
        Me.Remove_Role_Btn.Size = New System.Drawing.Size(85, 40)
        Me.Remove_Role_Btn.TabIndex = 4
        Me.Remove_Role_Btn.Text = "Remove Role"
        Me.Remove_Role_Btn.UseVisualStyleBackColor = False
        '
        'New_Role_Btn
        '
        Me.New_Role_Btn.BackColor = System.Drawing.SystemColors.Control
        Me.New_Role_Btn.Location = New System.Drawing.Point(476, 68)
        Me.New_Role_Btn.Name = "New_Role_Btn"
        Me.New_Role_Btn.Size = New System.Drawing.Size(85, 25)
        Me.New_Role_Btn.TabIndex = 2
        Me.New_Role_Btn.Text = "Create Role"
        Me.New_Role_Btn.UseVisualStyleBackColor = False
        '
        'Role_LB
        '
        Me.Role_LB.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Role_LB.FormattingEnabled = True
        Me.Role_LB.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Role_LB.ItemHeight = 14
        Me.Role_LB.Location = New System.Drawing.Point(31, 22)
        Me.Role_LB.Name = "Role_LB"
        Me.Role_LB.Size = New System.Drawing.Size(304, 214)
        Me.Role_LB.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Restore_CB)
        Me.GroupBox1.Controls.Add(Me.Report_CB)
        Me.GroupBox1.Controls.Add(Me.Custom_Set_CB)
        Me.GroupBox1.Controls.Add(Me.Role_Mod_Btn)
        Me.GroupBox1.Controls.Add(Me.Security_CB)
        Me.GroupBox1.Controls.Add(Me.Cfg_CB)
        Me.GroupBox1.Controls.Add(Me.Med_Info_CB)
        Me.GroupBox1.Controls.Add(Me.MI_CB)
        Me.GroupBox1.Controls.Add(Me.Reprint_CB)
        Me.GroupBox1.Controls.Add(Me.Logon_CB)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(21, 274)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(741, 180)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Role Authorization"
        '
        'Restore_CB
        '
        Me.Restore_CB.AutoSize = True
        Me.Restore_CB.Location = New System.Drawing.Point(31, 92)
        Me.Restore_CB.Name = "Restore_CB"
        Me.Restore_CB.Size = New System.Drawing.Size(110, 18)
        Me.Restore_CB.TabIndex = 24
        Me.Restore_CB.Tag = "4"
        Me.Restore_CB.Text = "Restore Backup"
        Me.Restore_CB.UseVisualStyleBackColor = True
        '
        'Report_CB
        '
        Me.Report_CB.AutoSize = True
        Me.Report_CB.Location = New System.Drawing.Point(220, 92)
        Me.Report_CB.Name = "Report_CB"
        Me.Report_CB.Size = New System.Drawing.Size(107, 18)
        Me.Report_CB.TabIndex = 23
        Me.Report_CB.Tag = "5"
        Me.Report_CB.Text = "Report Settings"
        Me.Report_CB.UseVisualStyleBackColor = True
        '
        'Custom_Set_CB
        '
        Me.Custom_Set_CB.AutoSize = True
        Me.Custom_Set_CB.BackColor = System.Drawing.Color.LightSlateGray
        Me.Custom_Set_CB.Enabled = False
        Me.Custom_Set_CB.Location = New System.Drawing.Point(482, 138)
        Me.Custom_Set_CB.Name = "Custom_Set_CB"
        Me.Custom_Set_CB.Size = New System.Drawing.Size(123, 18)
        Me.Custom_Set_CB.TabIndex = 22
        Me.Custom_Set_CB.Tag = "6"
        Me.Custom_Set_CB.Text = "Custom Set Maker"
        Me.Custom_Set_CB.UseVisualStyleBackColor = False
        Me.Custom_Set_CB.Visible = False
        '
        'Role_Mod_Btn
        '
        Me.Role_Mod_Btn.BackColor = System.Drawing.SystemColors.Control
        Me.Role_Mod_Btn.Location = New System.Drawing.Point(640, 107)
        Me.Role_Mod_Btn.Name = "Role_Mod_Btn"
        Me.Role_Mod_Btn.Size = New System.Drawing.Size(75, 39)
        Me.Role_Mod_Btn.TabIndex = 21
        Me.Role_Mod_Btn.Text = "Save Changes"
        Me.Role_Mod_Btn.UseVisualStyleBackColor = False
        '
        'Security_CB
        '
        Me.Security_CB.AutoSize = True
        Me.Security_CB.Location = New System.Drawing.Point(482, 66)
        Me.Security_CB.Name = "Security_CB"
        Me.Security_CB.Size = New System.Drawing.Size(115, 18)
        Me.Security_CB.TabIndex = 20
        Me.Security_CB.Tag = "6"
        Me.Security_CB.Text = "Manage Security"
        Me.Security_CB.UseVisualStyleBackColor = True
        '
        'Cfg_CB
        '
        Me.Cfg_CB.AutoSize = True
        Me.Cfg_CB.Location = New System.Drawing.Point(482, 41)
        Me.Cfg_CB.Name = "Cfg_CB"
        Me.Cfg_CB.Size = New System.Drawing.Size(97, 18)
        Me.Cfg_CB.TabIndex = 19
        Me.Cfg_CB.Tag = "5"
        Me.Cfg_CB.Text = "Configuration"
        Me.Cfg_CB.UseVisualStyleBackColor = True
        '
        'Med_Info_CB
        '
        Me.Med_Info_CB.AutoSize = True
        Me.Med_Info_CB.Location = New System.Drawing.Point(220, 66)
        Me.Med_Info_CB.Name = "Med_Info_CB"
        Me.Med_Info_CB.Size = New System.Drawing.Size(107, 18)
        Me.Med_Info_CB.TabIndex = 13
        Me.Med_Info_CB.Tag = "4"
        Me.Med_Info_CB.Text = "Drug Database"
        Me.Med_Info_CB.UseVisualStyleBackColor = True
        '
        'MI_CB
        '
        Me.MI_CB.AutoSize = True
        Me.MI_CB.Location = New System.Drawing.Point(220, 41)
        Me.MI_CB.Name = "MI_CB"
        Me.MI_CB.Size = New System.Drawing.Size(101, 18)
        Me.MI_CB.TabIndex = 12
        Me.MI_CB.Tag = "3"
        Me.MI_CB.Text = "Patient Profile"
        Me.MI_CB.UseVisualStyleBackColor = True
        '
        'Reprint_CB
        '
        Me.Reprint_CB.AutoSize = True
        Me.Reprint_CB.Location = New System.Drawing.Point(31, 66)
        Me.Reprint_CB.Name = "Reprint_CB"
        Me.Reprint_CB.Size = New System.Drawing.Size(66, 18)
        Me.Reprint_CB.TabIndex = 11
        Me.Reprint_CB.Tag = "2"
        Me.Reprint_CB.Text = "Reprint"
        Me.Reprint_CB.UseVisualStyleBackColor = True
        '
        'Logon_CB
        '
        Me.Logon_CB.AutoSize = True
        Me.Logon_CB.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Logon_CB.Location = New System.Drawing.Point(31, 41)
        Me.Logon_CB.Name = "Logon_CB"
        Me.Logon_CB.Size = New System.Drawing.Size(58, 18)
        Me.Logon_CB.TabIndex = 10
        Me.Logon_CB.Tag = "1"
        Me.Logon_CB.Text = "Logon"
        Me.Logon_CB.UseVisualStyleBackColor = False
        '
        'Close_Btn
        '
        Me.Close_Btn.Location = New System.Drawing.Point(726, 541)
        Me.Close_Btn.Name = "Close_Btn"
        Me.Close_Btn.Size = New System.Drawing.Size(75, 25)
        Me.Close_Btn.TabIndex = 3
        Me.Close_Btn.Text = "Close"
        Me.Close_Btn.UseVisualStyleBackColor = True
        '
        'Msg_TB
        '
        Me.Msg_TB.BackColor = System.Drawing.SystemColors.Control
        Me.Msg_TB.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msg_TB.Location = New System.Drawing.Point(22, 545)
        Me.Msg_TB.Name = "Msg_TB"
        Me.Msg_TB.ReadOnly = True
        Me.Msg_TB.Size = New System.Drawing.Size(670, 22)
        Me.Msg_TB.TabIndex = 4
        '
        'Video_Security
        '
        Me.Video_Security.BackColor = System.Drawing.Color.LightYellow
        Me.Video_Security.BackgroundImage = CType(resources.GetObject("Video_Security.BackgroundImage"), System.Drawing.Image)
        Me.Video_Security.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Video_Security.ErrorImage = Nothing
        Me.Video_Security.InitialImage = Nothing
        Me.Video_Security.Location = New System.Drawing.Point(780, 8)
        Me.Video_Security.Name = "Video_Security"
        Me.Video_Security.Size = New System.Drawing.Size(34, 32)
        Me.Video_Security.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Video_Security.TabIndex = 39
        Me.Video_Security.TabStop = False
        '
        'SecurityCenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(823, 578)
        Me.Controls.Add(Me.Video_Security)
        Me.Controls.Add(Me.Msg_TB)
        Me.Controls.Add(Me.Close_Btn)
        Me.Controls.Add(Me.Main_TabContol)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "SecurityCenter"
        Me.Text = "Zentaza Security Center"
        Me.Main_TabContol.ResumeLayout(False)
        Me.OPTIONS.ResumeLayout(False)
        Me.OPTIONS.PerformLayout()
        Me.PW_GroupBox.ResumeLayout(False)
        Me.PW_GroupBox.PerformLayout()
        CType(Me.Num_Consec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Change, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Chars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Lock_Fail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Num_Previous, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Auto_Logoff_GB.ResumeLayout(False)
        Me.Auto_Logoff_GB.PerformLayout()
        CType(Me.Auto_Logoff_Delay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.USERS.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.USER_ROLE.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ROLES.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Video_Security, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Main_TabContol As System.Windows.Forms.TabControl
    Friend WithEvents USERS As System.Windows.Forms.TabPage
    Friend WithEvents ROLES As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Med_Info_CB As System.Windows.Forms.CheckBox
    Friend WithEvents MI_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Reprint_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Logon_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Security_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Cfg_CB As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Close_Btn As System.Windows.Forms.Button
    Friend WithEvents Role_LB As System.Windows.Forms.ListBox
    Friend WithEvents Remove_Role_Btn As System.Windows.Forms.Button
    Friend WithEvents New_Role_Btn As System.Windows.Forms.Button
    Friend WithEvents New_Role_TB As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Reset_Pw_BTN As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Create_User_Btn As System.Windows.Forms.Button
    Friend WithEvents Email_TB As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Delete_User_BTN As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UserName_TB As System.Windows.Forms.TextBox
    Friend WithEvents Msg_TB As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents USER_ROLE As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Remove_BTN As System.Windows.Forms.Button
    Friend WithEvents Add_Role_Btn As System.Windows.Forms.Button
    Friend WithEvents Role1_LB As System.Windows.Forms.ListBox
    Friend WithEvents User_TV As System.Windows.Forms.TreeView
    Friend WithEvents Mod_User_Btn As System.Windows.Forms.Button
    Friend WithEvents Role_Mod_Btn As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Userid2_TB As System.Windows.Forms.TextBox
    Friend WithEvents OPTIONS As System.Windows.Forms.TabPage
    Friend WithEvents Auto_Logoff_GB As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Auto_Logoff_Delay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Use_Security As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PW_Rules_Lbl As System.Windows.Forms.Label
    Friend WithEvents PW_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Req_Special As System.Windows.Forms.CheckBox
    Friend WithEvents Req_Upper As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Num_Lock_Fail As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Num_Previous As System.Windows.Forms.NumericUpDown
    Friend WithEvents Num_Chars As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Num_Change As System.Windows.Forms.NumericUpDown
    Friend WithEvents Req_Number As System.Windows.Forms.CheckBox
    Friend WithEvents Allow_Multiple_Logon As System.Windows.Forms.CheckBox
    Friend WithEvents Custom_Set_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Report_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Num_Consec As System.Windows.Forms.NumericUpDown
    Friend WithEvents Restore_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Video_Security As System.Windows.Forms.PictureBox
End Class
