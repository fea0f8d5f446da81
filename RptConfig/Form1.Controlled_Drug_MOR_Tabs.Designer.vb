Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))

        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage27)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage18)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage34)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TabControl1.ItemSize = New System.Drawing.Size(30, 130)
        Me.TabControl1.Location = New System.Drawing.Point(20, 25)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(921, 520)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 20
        Me.TabControl1.TabStop = False
        '
        'TabPage31
        '
        Me.TabPage31.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage31.Controls.Add(Me.Video_CDR)
        Me.TabPage31.Controls.Add(Me.CDR_Labels_Doses)
        Me.TabPage31.Controls.Add(Me.CDR_Box_Height)
        Me.TabPage31.Controls.Add(Me.Label98)
        Me.TabPage31.Controls.Add(Me.CDR_Nb_Box)
        Me.TabPage31.Controls.Add(Me.Label97)
        Me.TabPage31.Controls.Add(Me.Label16)
        Me.TabPage31.Controls.Add(Me.CtrlDrug_Automatic)
        Me.TabPage31.Controls.Add(Me.CtrlDrug_CSA_Level)
        Me.TabPage31.Controls.Add(Me.Label204)
        Me.TabPage31.Controls.Add(Me.CtrlDrug_All_Meds)
        Me.TabPage31.Location = New System.Drawing.Point(134, 4)
        Me.TabPage31.Name = "TabPage31"
        Me.TabPage31.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage31.Size = New System.Drawing.Size(783, 512)
        Me.TabPage31.TabIndex = 21
        Me.TabPage31.Text = "Controlled Drug"
        '
        'Video_CDR
        '
        Me.Video_CDR.BackColor = System.Drawing.Color.LightYellow
        Me.Video_CDR.BackgroundImage = CType(resources.GetObject("Video_CDR.BackgroundImage"), System.Drawing.Image)
        Me.Video_CDR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Video_CDR.ErrorImage = Nothing
        Me.Video_CDR.InitialImage = Nothing
        Me.Video_CDR.Location = New System.Drawing.Point(743, 9)
        Me.Video_CDR.Name = "Video_CDR"
        Me.Video_CDR.Size = New System.Drawing.Size(34, 32)
        Me.Video_CDR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Video_CDR.TabIndex = 98
        Me.Video_CDR.TabStop = False
        '
        'CDR_Labels_Doses
        '
        Me.CDR_Labels_Doses.AutoSize = True
        Me.CDR_Labels_Doses.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CDR_Labels_Doses.Location = New System.Drawing.Point(279, 199)
        Me.CDR_Labels_Doses.Name = "CDR_Labels_Doses"
        Me.CDR_Labels_Doses.Size = New System.Drawing.Size(247, 19)
        Me.CDR_Labels_Doses.TabIndex = 97
        Me.CDR_Labels_Doses.Text = "Print the Number of Doses on the Labels"
        Me.CDR_Labels_Doses.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CDR_Labels_Doses.UseVisualStyleBackColor = True
        '
        'CDR_Box_Height
        '
        Me.CDR_Box_Height.Location = New System.Drawing.Point(175, 245)
        Me.CDR_Box_Height.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.CDR_Box_Height.Name = "CDR_Box_Height"
        Me.CDR_Box_Height.Size = New System.Drawing.Size(68, 21)
        Me.CDR_Box_Height.TabIndex = 96
        Me.CDR_Box_Height.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(73, 247)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(89, 15)
        Me.Label98.TabIndex = 95
        Me.Label98.Text = "Boxes Height : "
        '
        'CDR_Nb_Box
        '
        Me.CDR_Nb_Box.Location = New System.Drawing.Point(175, 195)
        Me.CDR_Nb_Box.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.CDR_Nb_Box.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CDR_Nb_Box.Name = "CDR_Nb_Box"
        Me.CDR_Nb_Box.Size = New System.Drawing.Size(68, 21)
        Me.CDR_Nb_Box.TabIndex = 94
        Me.CDR_Nb_Box.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(13, 198)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(149, 15)
        Me.Label97.TabIndex = 93
        Me.Label97.Text = "Number of Boxes to Print :"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(12, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(153, 20)
        Me.Label16.TabIndex = 92
        Me.Label16.Text = "Controlled Drug Report"
        '
        'CtrlDrug_Automatic
        '
        Me.CtrlDrug_Automatic.AutoSize = True
        Me.CtrlDrug_Automatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CtrlDrug_Automatic.Location = New System.Drawing.Point(17, 68)
        Me.CtrlDrug_Automatic.Name = "CtrlDrug_Automatic"
        Me.CtrlDrug_Automatic.Size = New System.Drawing.Size(193, 19)
        Me.CtrlDrug_Automatic.TabIndex = 26
        Me.CtrlDrug_Automatic.Text = "Automatically Print after Labels"
        Me.CtrlDrug_Automatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CtrlDrug_Automatic.UseVisualStyleBackColor = True
        '
        'CtrlDrug_CSA_Level
        '
        Me.CtrlDrug_CSA_Level.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CtrlDrug_CSA_Level.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlDrug_CSA_Level.FormattingEnabled = True
        Me.CtrlDrug_CSA_Level.Items.AddRange(New Object() {"Level 1 Only", "Level 1 and 2", "Level 1,2,3", "Level 1 to 4", "Level 1 to 5"})
        Me.CtrlDrug_CSA_Level.Location = New System.Drawing.Point(148, 138)
        Me.CtrlDrug_CSA_Level.Name = "CtrlDrug_CSA_Level"
        Me.CtrlDrug_CSA_Level.Size = New System.Drawing.Size(155, 24)
        Me.CtrlDrug_CSA_Level.TabIndex = 24
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(17, 140)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(127, 15)
        Me.Label204.TabIndex = 25
        Me.Label204.Text = "CSA Level to include : "
        '
        'CtrlDrug_All_Meds
        '
        Me.CtrlDrug_All_Meds.AutoSize = True
        Me.CtrlDrug_All_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CtrlDrug_All_Meds.Location = New System.Drawing.Point(17, 101)
        Me.CtrlDrug_All_Meds.Name = "CtrlDrug_All_Meds"
        Me.CtrlDrug_All_Meds.Size = New System.Drawing.Size(161, 19)
        Me.CtrlDrug_All_Meds.TabIndex = 23
        Me.CtrlDrug_All_Meds.Text = "Print ALL meds available"
        Me.CtrlDrug_All_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CtrlDrug_All_Meds.UseVisualStyleBackColor = True
        '
        'TabPage39
        '
        Me.TabPage39.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage39.Controls.Add(Me.Label33)
        Me.TabPage39.Controls.Add(Me.MOR_Preview)
        Me.TabPage39.Controls.Add(Me.TabControl8)
        Me.TabPage39.Location = New System.Drawing.Point(134, 4)
        Me.TabPage39.Name = "TabPage39"
        Me.TabPage39.Size = New System.Drawing.Size(783, 512)
        Me.TabPage39.TabIndex = 23
        Me.TabPage39.Text = "MOR - Observ. Rcd"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(11, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(94, 20)
        Me.Label33.TabIndex = 86
        Me.Label33.Text = "MOR Settings"
        '
        'MOR_Preview
        '
        Me.MOR_Preview.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MOR_Preview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Preview.Location = New System.Drawing.Point(683, 10)
        Me.MOR_Preview.Name = "MOR_Preview"
        Me.MOR_Preview.Size = New System.Drawing.Size(94, 23)
        Me.MOR_Preview.TabIndex = 85
        Me.MOR_Preview.Text = "Show Preview"
        Me.MOR_Preview.UseVisualStyleBackColor = False
        '
        'TabControl8
        '
        Me.TabControl8.Controls.Add(Me.TabPage50)
        Me.TabControl8.Controls.Add(Me.TabPage94)
        Me.TabControl8.Controls.Add(Me.TabPage95)
        Me.TabControl8.Controls.Add(Me.TabPage92)
        Me.TabControl8.Controls.Add(Me.TabPage49)
        Me.TabControl8.Controls.Add(Me.TabPage51)
        Me.TabControl8.Controls.Add(Me.TabPage64)
        Me.TabControl8.Controls.Add(Me.TabPage83)
        Me.TabControl8.Controls.Add(Me.TabPage88)
        Me.TabControl8.Location = New System.Drawing.Point(7, 43)
        Me.TabControl8.Name = "TabControl8"
        Me.TabControl8.SelectedIndex = 0
        Me.TabControl8.Size = New System.Drawing.Size(770, 463)
        Me.TabControl8.TabIndex = 62
        '
        'TabPage50
        '
        Me.TabPage50.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage50.Controls.Add(Me.GroupBox5)
        Me.TabPage50.Controls.Add(Me.GroupBox7)
        Me.TabPage50.Location = New System.Drawing.Point(4, 24)
        Me.TabPage50.Name = "TabPage50"
        Me.TabPage50.Size = New System.Drawing.Size(762, 435)
        Me.TabPage50.TabIndex = 7
        Me.TabPage50.Text = "Basic info"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox5.Controls.Add(Me.MOR_Small_Font)
        Me.GroupBox5.Controls.Add(Me.MOR_Orientation)
        Me.GroupBox5.Controls.Add(Me.MOR_Automatic)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 24)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(754, 91)
        Me.GroupBox5.TabIndex = 61
        Me.GroupBox5.TabStop = False
        '
        'MOR_Small_Font
        '
        Me.MOR_Small_Font.AutoSize = True
        Me.MOR_Small_Font.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Small_Font.Location = New System.Drawing.Point(9, 64)
        Me.MOR_Small_Font.Name = "MOR_Small_Font"
        Me.MOR_Small_Font.Size = New System.Drawing.Size(277, 19)
        Me.MOR_Small_Font.TabIndex = 76
        Me.MOR_Small_Font.Text = "Use Small Font to allow more Meds per Sheet"
        Me.MOR_Small_Font.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Small_Font.UseVisualStyleBackColor = True
        '
        'MOR_Orientation
        '
        Me.MOR_Orientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MOR_Orientation.FormattingEnabled = True
        Me.MOR_Orientation.Items.AddRange(New Object() {"Portrait", "Landscape"})
        Me.MOR_Orientation.Location = New System.Drawing.Point(88, 13)
        Me.MOR_Orientation.Name = "MOR_Orientation"
        Me.MOR_Orientation.Size = New System.Drawing.Size(121, 23)
        Me.MOR_Orientation.TabIndex = 75
        '
        'MOR_Automatic
        '
        Me.MOR_Automatic.AutoSize = True
        Me.MOR_Automatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Automatic.Location = New System.Drawing.Point(9, 41)
        Me.MOR_Automatic.Name = "MOR_Automatic"
        Me.MOR_Automatic.Size = New System.Drawing.Size(193, 19)
        Me.MOR_Automatic.TabIndex = 74
        Me.MOR_Automatic.Text = "Automatically Print after Labels"
        Me.MOR_Automatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Automatic.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(9, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(64, 16)
        Me.Label38.TabIndex = 52
        Me.Label38.Text = "Orientation :"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.Label40)
        Me.GroupBox7.Controls.Add(Me.Label41)
        Me.GroupBox7.Controls.Add(Me.MOR_Title)
        Me.GroupBox7.Controls.Add(Me.MOR_Bedtime)
        Me.GroupBox7.Controls.Add(Me.Label42)
        Me.GroupBox7.Controls.Add(Me.Label43)
        Me.GroupBox7.Controls.Add(Me.Label44)
        Me.GroupBox7.Controls.Add(Me.Label45)
        Me.GroupBox7.Controls.Add(Me.MOR_Morning)
        Me.GroupBox7.Controls.Add(Me.MOR_Noon)
        Me.GroupBox7.Controls.Add(Me.MOR_Evening)
        Me.GroupBox7.Location = New System.Drawing.Point(4, 121)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(754, 219)
        Me.GroupBox7.TabIndex = 60
        Me.GroupBox7.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.MOR_Time_Format_Txt)
        Me.GroupBox8.Controls.Add(Me.MOR_Time_Format)
        Me.GroupBox8.Controls.Add(Me.MOR_Intake_Other)
        Me.GroupBox8.Controls.Add(Me.MOR_Intake_Desc)
        Me.GroupBox8.Controls.Add(Me.MOR_Intake_Hour_Desc)
        Me.GroupBox8.Controls.Add(Me.MOR_Intake_Hour)
        Me.GroupBox8.Location = New System.Drawing.Point(11, 67)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(737, 38)
        Me.GroupBox8.TabIndex = 71
        Me.GroupBox8.TabStop = False
        '
        'MOR_Time_Format_Txt
        '
        Me.MOR_Time_Format_Txt.AutoSize = True
        Me.MOR_Time_Format_Txt.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Time_Format_Txt.Location = New System.Drawing.Point(514, 14)
        Me.MOR_Time_Format_Txt.Name = "MOR_Time_Format_Txt"
        Me.MOR_Time_Format_Txt.Size = New System.Drawing.Size(73, 16)
        Me.MOR_Time_Format_Txt.TabIndex = 78
        Me.MOR_Time_Format_Txt.Text = "Time Format :"
        '
        'MOR_Time_Format
        '
        Me.MOR_Time_Format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MOR_Time_Format.FormattingEnabled = True
        Me.MOR_Time_Format.Items.AddRange(New Object() {"1:00 PM", "1 PM", "1300", "13:00", "13"})
        Me.MOR_Time_Format.Location = New System.Drawing.Point(594, 10)
        Me.MOR_Time_Format.Name = "MOR_Time_Format"
        Me.MOR_Time_Format.Size = New System.Drawing.Size(121, 23)
        Me.MOR_Time_Format.TabIndex = 77
        '
        'MOR_Intake_Other
        '
        Me.MOR_Intake_Other.AutoSize = True
        Me.MOR_Intake_Other.Location = New System.Drawing.Point(312, 14)
        Me.MOR_Intake_Other.Name = "MOR_Intake_Other"
        Me.MOR_Intake_Other.Size = New System.Drawing.Size(55, 19)
        Me.MOR_Intake_Other.TabIndex = 73
        Me.MOR_Intake_Other.TabStop = True
        Me.MOR_Intake_Other.Text = "Other"
        Me.MOR_Intake_Other.UseVisualStyleBackColor = True
        '
        'MOR_Intake_Desc
        '
        Me.MOR_Intake_Desc.AutoSize = True
        Me.MOR_Intake_Desc.Location = New System.Drawing.Point(211, 13)
        Me.MOR_Intake_Desc.Name = "MOR_Intake_Desc"
        Me.MOR_Intake_Desc.Size = New System.Drawing.Size(84, 19)
        Me.MOR_Intake_Desc.TabIndex = 72
        Me.MOR_Intake_Desc.TabStop = True
        Me.MOR_Intake_Desc.Text = "Long Desc"
        Me.MOR_Intake_Desc.UseVisualStyleBackColor = True
        '
        'MOR_Intake_Hour_Desc
        '
        Me.MOR_Intake_Hour_Desc.AutoSize = True
        Me.MOR_Intake_Hour_Desc.Location = New System.Drawing.Point(82, 13)
        Me.MOR_Intake_Hour_Desc.Name = "MOR_Intake_Hour_Desc"
        Me.MOR_Intake_Hour_Desc.Size = New System.Drawing.Size(124, 19)
        Me.MOR_Intake_Hour_Desc.TabIndex = 71
        Me.MOR_Intake_Hour_Desc.TabStop = True
        Me.MOR_Intake_Hour_Desc.Text = "Hour + Long Desc"
        Me.MOR_Intake_Hour_Desc.UseVisualStyleBackColor = True
        '
        'MOR_Intake_Hour
        '
        Me.MOR_Intake_Hour.AutoSize = True
        Me.MOR_Intake_Hour.Location = New System.Drawing.Point(15, 13)
        Me.MOR_Intake_Hour.Name = "MOR_Intake_Hour"
        Me.MOR_Intake_Hour.Size = New System.Drawing.Size(52, 19)
        Me.MOR_Intake_Hour.TabIndex = 70
        Me.MOR_Intake_Hour.TabStop = True
        Me.MOR_Intake_Hour.Text = "Hour"
        Me.MOR_Intake_Hour.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(7, 46)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(180, 16)
        Me.Label40.TabIndex = 58
        Me.Label40.Text = "Intake Time Descriptions"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(6, 13)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(90, 16)
        Me.Label41.TabIndex = 57
        Me.Label41.Text = "MOR Report Title"
        '
        'MOR_Title
        '
        Me.MOR_Title.Location = New System.Drawing.Point(106, 12)
        Me.MOR_Title.MaxLength = 60
        Me.MOR_Title.Name = "MOR_Title"
        Me.MOR_Title.Size = New System.Drawing.Size(263, 21)
        Me.MOR_Title.TabIndex = 56
        '
        'MOR_Bedtime
        '
        Me.MOR_Bedtime.Location = New System.Drawing.Point(323, 138)
        Me.MOR_Bedtime.MaxLength = 15
        Me.MOR_Bedtime.Name = "MOR_Bedtime"
        Me.MOR_Bedtime.Size = New System.Drawing.Size(144, 21)
        Me.MOR_Bedtime.TabIndex = 55
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(259, 141)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(50, 16)
        Me.Label42.TabIndex = 54
        Me.Label42.Text = "BedTime"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(6, 141)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(47, 16)
        Me.Label43.TabIndex = 53
        Me.Label43.Text = "Evening"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(275, 112)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(34, 16)
        Me.Label44.TabIndex = 52
        Me.Label44.Text = "Noon"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(7, 113)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(47, 16)
        Me.Label45.TabIndex = 51
        Me.Label45.Text = "Morning"
        '
        'MOR_Morning
        '
        Me.MOR_Morning.Location = New System.Drawing.Point(60, 111)
        Me.MOR_Morning.MaxLength = 15
        Me.MOR_Morning.Name = "MOR_Morning"
        Me.MOR_Morning.Size = New System.Drawing.Size(144, 21)
        Me.MOR_Morning.TabIndex = 47
        '
        'MOR_Noon
        '
        Me.MOR_Noon.Location = New System.Drawing.Point(323, 108)
        Me.MOR_Noon.MaxLength = 15
        Me.MOR_Noon.Name = "MOR_Noon"
        Me.MOR_Noon.Size = New System.Drawing.Size(144, 21)
        Me.MOR_Noon.TabIndex = 49
        '
        'MOR_Evening
        '
        Me.MOR_Evening.Location = New System.Drawing.Point(60, 140)
        Me.MOR_Evening.MaxLength = 15
        Me.MOR_Evening.Name = "MOR_Evening"
        Me.MOR_Evening.Size = New System.Drawing.Size(144, 21)
        Me.MOR_Evening.TabIndex = 50
        '
        'TabPage94
        '
        Me.TabPage94.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage94.Controls.Add(Me.GroupBox53)
        Me.TabPage94.Location = New System.Drawing.Point(4, 24)
        Me.TabPage94.Name = "TabPage94"
        Me.TabPage94.Size = New System.Drawing.Size(762, 435)
        Me.TabPage94.TabIndex = 8
        Me.TabPage94.Text = "Header"
        '
        'GroupBox53
        '
        Me.GroupBox53.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox53.Controls.Add(Me.MOR_Logo)
        Me.GroupBox53.Controls.Add(Me.MOR_Patient_Adress)
        Me.GroupBox53.Controls.Add(Me.MOR_Gender)
        Me.GroupBox53.Controls.Add(Me.MOR_Comments)
        Me.GroupBox53.Controls.Add(Me.MOR_Initials)
        Me.GroupBox53.Controls.Add(Me.QM_MOR_Treating_Doctor)
        Me.GroupBox53.Controls.Add(Me.MOR_Doctor)
        Me.GroupBox53.Controls.Add(Me.QM_MOR_Pharmacy_Adress)
        Me.GroupBox53.Controls.Add(Me.MOR_Pharm_Adress)
        Me.GroupBox53.Controls.Add(Me.QM_MOR_Facility)
        Me.GroupBox53.Controls.Add(Me.QM_MOR_PAtient_Birth)
        Me.GroupBox53.Controls.Add(Me.QM_MOR_Patient_Photo)
        Me.GroupBox53.Controls.Add(Me.MOR_Facility)
        Me.GroupBox53.Controls.Add(Me.MOR_Birth)
        Me.GroupBox53.Controls.Add(Me.MOR_photo)
        Me.GroupBox53.Location = New System.Drawing.Point(10, 13)
        Me.GroupBox53.Name = "GroupBox53"
        Me.GroupBox53.Size = New System.Drawing.Size(749, 214)
        Me.GroupBox53.TabIndex = 63
        Me.GroupBox53.TabStop = False
        '
        'MOR_Logo
        '
        Me.MOR_Logo.AutoSize = True
        Me.MOR_Logo.Location = New System.Drawing.Point(6, 42)
        Me.MOR_Logo.Name = "MOR_Logo"
        Me.MOR_Logo.Size = New System.Drawing.Size(201, 19)
        Me.MOR_Logo.TabIndex = 49
        Me.MOR_Logo.Text = "Print Pharmacy Logo on Header"
        Me.MOR_Logo.UseVisualStyleBackColor = True
        '
        'MOR_Patient_Adress
        '
        Me.MOR_Patient_Adress.AutoSize = True
        Me.MOR_Patient_Adress.Location = New System.Drawing.Point(6, 115)
        Me.MOR_Patient_Adress.Name = "MOR_Patient_Adress"
        Me.MOR_Patient_Adress.Size = New System.Drawing.Size(139, 19)
        Me.MOR_Patient_Adress.TabIndex = 48
        Me.MOR_Patient_Adress.Text = "Print Patient Address"
        Me.MOR_Patient_Adress.UseVisualStyleBackColor = True
        '
        'MOR_Gender
        '
        Me.MOR_Gender.AutoSize = True
        Me.MOR_Gender.Location = New System.Drawing.Point(303, 92)
        Me.MOR_Gender.Name = "MOR_Gender"
        Me.MOR_Gender.Size = New System.Drawing.Size(136, 19)
        Me.MOR_Gender.TabIndex = 47
        Me.MOR_Gender.Text = "Print Patient Gender"
        Me.MOR_Gender.UseVisualStyleBackColor = True
        '
        'MOR_Comments
        '
        Me.MOR_Comments.AutoSize = True
        Me.MOR_Comments.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Comments.Location = New System.Drawing.Point(303, 67)
        Me.MOR_Comments.Name = "MOR_Comments"
        Me.MOR_Comments.Size = New System.Drawing.Size(155, 19)
        Me.MOR_Comments.TabIndex = 46
        Me.MOR_Comments.Text = "Print Patient Comments"
        Me.MOR_Comments.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Comments.UseVisualStyleBackColor = True
        '
        'MOR_Initials
        '
        Me.MOR_Initials.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MOR_Initials.FormattingEnabled = True
        Me.MOR_Initials.Items.AddRange(New Object() {"Always Print Initials Lines", "Print Initials Line on 1st Page only", "Do NOT Print Initials Lines"})
        Me.MOR_Initials.Location = New System.Drawing.Point(6, 185)
        Me.MOR_Initials.Name = "MOR_Initials"
        Me.MOR_Initials.Size = New System.Drawing.Size(223, 23)
        Me.MOR_Initials.TabIndex = 45
        '
        'QM_MOR_Treating_Doctor
        '
        Me.QM_MOR_Treating_Doctor.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Treating_Doctor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Treating_Doctor.ErrorImage = Nothing
        Me.QM_MOR_Treating_Doctor.Image = My.Resources.Resources.info
        Me.QM_MOR_Treating_Doctor.InitialImage = Nothing
        Me.QM_MOR_Treating_Doctor.Location = New System.Drawing.Point(253, 90)
        Me.QM_MOR_Treating_Doctor.Name = "QM_MOR_Treating_Doctor"
        Me.QM_MOR_Treating_Doctor.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Treating_Doctor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Treating_Doctor.TabIndex = 44
        Me.QM_MOR_Treating_Doctor.TabStop = False
        '
        'MOR_Doctor
        '
        Me.MOR_Doctor.AutoSize = True
        Me.MOR_Doctor.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Doctor.Location = New System.Drawing.Point(6, 91)
        Me.MOR_Doctor.Name = "MOR_Doctor"
        Me.MOR_Doctor.Size = New System.Drawing.Size(199, 19)
        Me.MOR_Doctor.TabIndex = 43
        Me.MOR_Doctor.Text = "Print Treating Doctor if available"
        Me.MOR_Doctor.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Doctor.UseVisualStyleBackColor = True
        '
        'QM_MOR_Pharmacy_Adress
        '
        Me.QM_MOR_Pharmacy_Adress.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Pharmacy_Adress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Pharmacy_Adress.ErrorImage = Nothing
        Me.QM_MOR_Pharmacy_Adress.Image = My.Resources.Resources.info
        Me.QM_MOR_Pharmacy_Adress.InitialImage = Nothing
        Me.QM_MOR_Pharmacy_Adress.Location = New System.Drawing.Point(253, 67)
        Me.QM_MOR_Pharmacy_Adress.Name = "QM_MOR_Pharmacy_Adress"
        Me.QM_MOR_Pharmacy_Adress.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Pharmacy_Adress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Pharmacy_Adress.TabIndex = 42
        Me.QM_MOR_Pharmacy_Adress.TabStop = False
        '
        'MOR_Pharm_Adress
        '
        Me.MOR_Pharm_Adress.AutoSize = True
        Me.MOR_Pharm_Adress.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Pharm_Adress.Location = New System.Drawing.Point(6, 67)
        Me.MOR_Pharm_Adress.Name = "MOR_Pharm_Adress"
        Me.MOR_Pharm_Adress.Size = New System.Drawing.Size(156, 19)
        Me.MOR_Pharm_Adress.TabIndex = 41
        Me.MOR_Pharm_Adress.Text = "Print Pharmacy Address"
        Me.MOR_Pharm_Adress.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Pharm_Adress.UseVisualStyleBackColor = True
        '
        'QM_MOR_Facility
        '
        Me.QM_MOR_Facility.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Facility.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Facility.ErrorImage = Nothing
        Me.QM_MOR_Facility.Image = My.Resources.Resources.info
        Me.QM_MOR_Facility.InitialImage = Nothing
        Me.QM_MOR_Facility.Location = New System.Drawing.Point(480, 19)
        Me.QM_MOR_Facility.Name = "QM_MOR_Facility"
        Me.QM_MOR_Facility.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Facility.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Facility.TabIndex = 36
        Me.QM_MOR_Facility.TabStop = False
        '
        'QM_MOR_PAtient_Birth
        '
        Me.QM_MOR_PAtient_Birth.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_PAtient_Birth.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_PAtient_Birth.ErrorImage = Nothing
        Me.QM_MOR_PAtient_Birth.Image = My.Resources.Resources.info
        Me.QM_MOR_PAtient_Birth.InitialImage = Nothing
        Me.QM_MOR_PAtient_Birth.Location = New System.Drawing.Point(480, 41)
        Me.QM_MOR_PAtient_Birth.Name = "QM_MOR_PAtient_Birth"
        Me.QM_MOR_PAtient_Birth.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_PAtient_Birth.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_PAtient_Birth.TabIndex = 35
        Me.QM_MOR_PAtient_Birth.TabStop = False
        '
        'QM_MOR_Patient_Photo
        '
        Me.QM_MOR_Patient_Photo.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Patient_Photo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Patient_Photo.ErrorImage = Nothing
        Me.QM_MOR_Patient_Photo.Image = My.Resources.Resources.info
        Me.QM_MOR_Patient_Photo.InitialImage = Nothing
        Me.QM_MOR_Patient_Photo.Location = New System.Drawing.Point(253, 19)
        Me.QM_MOR_Patient_Photo.Name = "QM_MOR_Patient_Photo"
        Me.QM_MOR_Patient_Photo.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Patient_Photo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Patient_Photo.TabIndex = 37
        Me.QM_MOR_Patient_Photo.TabStop = False
        '
        'MOR_Facility
        '
        Me.MOR_Facility.AutoSize = True
        Me.MOR_Facility.Location = New System.Drawing.Point(303, 18)
        Me.MOR_Facility.Name = "MOR_Facility"
        Me.MOR_Facility.Size = New System.Drawing.Size(114, 19)
        Me.MOR_Facility.TabIndex = 33
        Me.MOR_Facility.Text = "Print Facility Info"
        Me.MOR_Facility.UseVisualStyleBackColor = True
        '
        'MOR_Birth
        '
        Me.MOR_Birth.AutoSize = True
        Me.MOR_Birth.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Birth.Location = New System.Drawing.Point(303, 42)
        Me.MOR_Birth.Name = "MOR_Birth"
        Me.MOR_Birth.Size = New System.Drawing.Size(149, 19)
        Me.MOR_Birth.TabIndex = 34
        Me.MOR_Birth.Text = "Print Patient Birth Date"
        Me.MOR_Birth.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Birth.UseVisualStyleBackColor = True
        '
        'MOR_photo
        '
        Me.MOR_photo.AutoSize = True
        Me.MOR_photo.Location = New System.Drawing.Point(6, 19)
        Me.MOR_photo.Name = "MOR_photo"
        Me.MOR_photo.Size = New System.Drawing.Size(245, 19)
        Me.MOR_photo.TabIndex = 32
        Me.MOR_photo.Text = "Print Patient Photo in Header if available"
        Me.MOR_photo.UseVisualStyleBackColor = True
        '
        'TabPage95
        '
        Me.TabPage95.Controls.Add(Me.GroupBox54)
        Me.TabPage95.Location = New System.Drawing.Point(4, 24)
        Me.TabPage95.Name = "TabPage95"
        Me.TabPage95.Size = New System.Drawing.Size(762, 435)
        Me.TabPage95.TabIndex = 9
        Me.TabPage95.Text = "Body"
        Me.TabPage95.UseVisualStyleBackColor = True
        '
        'GroupBox54
        '
        Me.GroupBox54.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox54.Controls.Add(Me.MOR_Unused_Text_Lbl)
        Me.GroupBox54.Controls.Add(Me.MOR_Unused_Text)
        Me.GroupBox54.Controls.Add(Me.MOR_CSA_Color_Lbl)
        Me.GroupBox54.Controls.Add(Me.MOR_CSA_Color)
        Me.GroupBox54.Controls.Add(Me.MOR_Ctrl_Subst)
        Me.GroupBox54.Controls.Add(Me.Label46)
        Me.GroupBox54.Controls.Add(Me.MOR_Expiry)
        Me.GroupBox54.Controls.Add(Me.MOR_NDC)
        Me.GroupBox54.Controls.Add(Me.MOR_Main_Ind)
        Me.GroupBox54.Controls.Add(Me.GroupBox3)
        Me.GroupBox54.Controls.Add(Me.MOR_Caution)
        Me.GroupBox54.Controls.Add(Me.MOR_Med_Photos)
        Me.GroupBox54.Controls.Add(Me.MOR_No_PRN)
        Me.GroupBox54.Controls.Add(Me.MOR_DrugNAme_As_Recv)
        Me.GroupBox54.Controls.Add(Me.MOR_RxNo)
        Me.GroupBox54.Controls.Add(Me.MOR_Split_By_Time)
        Me.GroupBox54.Controls.Add(Me.MOR_X_Date_Block)
        Me.GroupBox54.Controls.Add(Me.MOR_Clock)
        Me.GroupBox54.Controls.Add(Me.QM_MOR_Start_END_Dates)
        Me.GroupBox54.Controls.Add(Me.MOR_Start_End_Dates)
        Me.GroupBox54.Controls.Add(Me.QM_MOR_Prescriber)
        Me.GroupBox54.Controls.Add(Me.MOR_Prescriber)
        Me.GroupBox54.Controls.Add(Me.QM_MOR_Side_Effects)
        Me.GroupBox54.Controls.Add(Me.MOR_Side_Effects)
        Me.GroupBox54.Controls.Add(Me.QM_MOR_Instr_ASIS)
        Me.GroupBox54.Controls.Add(Me.MOR_Instr_As_Received)
        Me.GroupBox54.Controls.Add(Me.QM_MOR_Drug_Desc)
        Me.GroupBox54.Controls.Add(Me.MOR_Drug_Desc)
        Me.GroupBox54.Controls.Add(Me.QM_MOR_ALL_Meds)
        Me.GroupBox54.Controls.Add(Me.MOR_All_Meds)
        Me.GroupBox54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox54.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox54.Name = "GroupBox54"
        Me.GroupBox54.Size = New System.Drawing.Size(751, 431)
        Me.GroupBox54.TabIndex = 61
        Me.GroupBox54.TabStop = False
        '
        'MOR_Unused_Text_Lbl
        '
        Me.MOR_Unused_Text_Lbl.AutoSize = True
        Me.MOR_Unused_Text_Lbl.Location = New System.Drawing.Point(39, 156)
        Me.MOR_Unused_Text_Lbl.Name = "MOR_Unused_Text_Lbl"
        Me.MOR_Unused_Text_Lbl.Size = New System.Drawing.Size(34, 13)
        Me.MOR_Unused_Text_Lbl.TabIndex = 78
        Me.MOR_Unused_Text_Lbl.Text = "Text :"
        '
        'MOR_Unused_Text
        '
        Me.MOR_Unused_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Unused_Text.Location = New System.Drawing.Point(79, 154)
        Me.MOR_Unused_Text.MaxLength = 2
        Me.MOR_Unused_Text.Name = "MOR_Unused_Text"
        Me.MOR_Unused_Text.Size = New System.Drawing.Size(43, 21)
        Me.MOR_Unused_Text.TabIndex = 77
        '
        'MOR_CSA_Color_Lbl
        '
        Me.MOR_CSA_Color_Lbl.AutoSize = True
        Me.MOR_CSA_Color_Lbl.Location = New System.Drawing.Point(323, 397)
        Me.MOR_CSA_Color_Lbl.Name = "MOR_CSA_Color_Lbl"
        Me.MOR_CSA_Color_Lbl.Size = New System.Drawing.Size(31, 13)
        Me.MOR_CSA_Color_Lbl.TabIndex = 75
        Me.MOR_CSA_Color_Lbl.Text = "Color"
        '
        'MOR_CSA_Color
        '
        Me.MOR_CSA_Color.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MOR_CSA_Color.FormattingEnabled = True
        Me.MOR_CSA_Color.Items.AddRange(New Object() {"White", "Yellow", "Orange", "Blue", "LightRed", "Magenta", "Green", "Gray"})
        Me.MOR_CSA_Color.Location = New System.Drawing.Point(360, 394)
        Me.MOR_CSA_Color.Name = "MOR_CSA_Color"
        Me.MOR_CSA_Color.Size = New System.Drawing.Size(124, 21)
        Me.MOR_CSA_Color.TabIndex = 74
        '
        'MOR_Ctrl_Subst
        '
        Me.MOR_Ctrl_Subst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MOR_Ctrl_Subst.FormattingEnabled = True
        Me.MOR_Ctrl_Subst.Items.AddRange(New Object() {"Do not Highlight", "Level 1 Only", "Level 1 and 2", "Level 1,2,3", "Level 1 to 4", "Level 1 to 5"})
        Me.MOR_Ctrl_Subst.Location = New System.Drawing.Point(178, 394)
        Me.MOR_Ctrl_Subst.Name = "MOR_Ctrl_Subst"
        Me.MOR_Ctrl_Subst.Size = New System.Drawing.Size(124, 21)
        Me.MOR_Ctrl_Subst.TabIndex = 72
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(9, 397)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(157, 13)
        Me.Label46.TabIndex = 73
        Me.Label46.Text = "Highlight Controlled Substances"
        '
        'MOR_Expiry
        '
        Me.MOR_Expiry.AutoSize = True
        Me.MOR_Expiry.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Expiry.Location = New System.Drawing.Point(318, 178)
        Me.MOR_Expiry.Name = "MOR_Expiry"
        Me.MOR_Expiry.Size = New System.Drawing.Size(148, 17)
        Me.MOR_Expiry.TabIndex = 71
        Me.MOR_Expiry.Text = "Print Drug Expiration Date"
        Me.MOR_Expiry.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Expiry.UseVisualStyleBackColor = True
        '
        'MOR_NDC
        '
        Me.MOR_NDC.AutoSize = True
        Me.MOR_NDC.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_NDC.Location = New System.Drawing.Point(9, 108)
        Me.MOR_NDC.Name = "MOR_NDC"
        Me.MOR_NDC.Size = New System.Drawing.Size(99, 17)
        Me.MOR_NDC.TabIndex = 70
        Me.MOR_NDC.Text = "Print Drug NDC"
        Me.MOR_NDC.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_NDC.UseVisualStyleBackColor = True
        '
        'MOR_Main_Ind
        '
        Me.MOR_Main_Ind.AutoSize = True
        Me.MOR_Main_Ind.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Main_Ind.Location = New System.Drawing.Point(318, 155)
        Me.MOR_Main_Ind.Name = "MOR_Main_Ind"
        Me.MOR_Main_Ind.Size = New System.Drawing.Size(127, 17)
        Me.MOR_Main_Ind.TabIndex = 69
        Me.MOR_Main_Ind.Text = "Print Main Indications"
        Me.MOR_Main_Ind.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Main_Ind.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.MOR_Med_Qty)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.MOR_Date_Outside)
        Me.GroupBox3.Controls.Add(Me.MOR_Med_Date_Block_Qty)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.MOR_Int_Time_Date_Block_Qty)
        Me.GroupBox3.Controls.Add(Me.MOR_PRN_Date_Block)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(9, 226)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(485, 105)
        Me.GroupBox3.TabIndex = 68
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Date Blocks"
        '
        'MOR_Med_Qty
        '
        Me.MOR_Med_Qty.AutoSize = True
        Me.MOR_Med_Qty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Med_Qty.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Med_Qty.Location = New System.Drawing.Point(55, 79)
        Me.MOR_Med_Qty.Name = "MOR_Med_Qty"
        Me.MOR_Med_Qty.Size = New System.Drawing.Size(133, 17)
        Me.MOR_Med_Qty.TabIndex = 68
        Me.MOR_Med_Qty.Text = "Print Med Qty in Boxes"
        Me.MOR_Med_Qty.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Med_Qty.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(292, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(169, 13)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Date Blocks for Every Intake Time"
        '
        'MOR_Date_Outside
        '
        Me.MOR_Date_Outside.AutoSize = True
        Me.MOR_Date_Outside.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Date_Outside.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Date_Outside.Location = New System.Drawing.Point(216, 27)
        Me.MOR_Date_Outside.Name = "MOR_Date_Outside"
        Me.MOR_Date_Outside.Size = New System.Drawing.Size(165, 17)
        Me.MOR_Date_Outside.TabIndex = 67
        Me.MOR_Date_Outside.Text = "Print Dates outside the Boxes"
        Me.MOR_Date_Outside.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Date_Outside.UseVisualStyleBackColor = True
        '
        'MOR_Med_Date_Block_Qty
        '
        Me.MOR_Med_Date_Block_Qty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Med_Date_Block_Qty.ForeColor = System.Drawing.Color.Black
        Me.MOR_Med_Date_Block_Qty.Location = New System.Drawing.Point(11, 58)
        Me.MOR_Med_Date_Block_Qty.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MOR_Med_Date_Block_Qty.Name = "MOR_Med_Date_Block_Qty"
        Me.MOR_Med_Date_Block_Qty.Size = New System.Drawing.Size(33, 20)
        Me.MOR_Med_Date_Block_Qty.TabIndex = 43
        Me.MOR_Med_Date_Block_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(50, 60)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(165, 13)
        Me.Label24.TabIndex = 44
        Me.Label24.Text = "Date Blocks for Every Medication"
        '
        'MOR_Int_Time_Date_Block_Qty
        '
        Me.MOR_Int_Time_Date_Block_Qty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Int_Time_Date_Block_Qty.ForeColor = System.Drawing.Color.Black
        Me.MOR_Int_Time_Date_Block_Qty.Location = New System.Drawing.Point(252, 59)
        Me.MOR_Int_Time_Date_Block_Qty.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MOR_Int_Time_Date_Block_Qty.Name = "MOR_Int_Time_Date_Block_Qty"
        Me.MOR_Int_Time_Date_Block_Qty.Size = New System.Drawing.Size(33, 20)
        Me.MOR_Int_Time_Date_Block_Qty.TabIndex = 65
        Me.MOR_Int_Time_Date_Block_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MOR_PRN_Date_Block
        '
        Me.MOR_PRN_Date_Block.AutoSize = True
        Me.MOR_PRN_Date_Block.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_PRN_Date_Block.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_PRN_Date_Block.Location = New System.Drawing.Point(10, 27)
        Me.MOR_PRN_Date_Block.Name = "MOR_PRN_Date_Block"
        Me.MOR_PRN_Date_Block.Size = New System.Drawing.Size(153, 17)
        Me.MOR_PRN_Date_Block.TabIndex = 40
        Me.MOR_PRN_Date_Block.Text = "Print Date Block for PRN'S"
        Me.MOR_PRN_Date_Block.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_PRN_Date_Block.UseVisualStyleBackColor = True
        '
        'MOR_Caution
        '
        Me.MOR_Caution.AutoSize = True
        Me.MOR_Caution.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Caution.Location = New System.Drawing.Point(565, 16)
        Me.MOR_Caution.Name = "MOR_Caution"
        Me.MOR_Caution.Size = New System.Drawing.Size(180, 17)
        Me.MOR_Caution.TabIndex = 64
        Me.MOR_Caution.Text = "Print Meds Cautionary Statement"
        Me.MOR_Caution.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Caution.UseVisualStyleBackColor = True
        '
        'MOR_Med_Photos
        '
        Me.MOR_Med_Photos.AutoSize = True
        Me.MOR_Med_Photos.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Med_Photos.Location = New System.Drawing.Point(565, 39)
        Me.MOR_Med_Photos.Name = "MOR_Med_Photos"
        Me.MOR_Med_Photos.Size = New System.Drawing.Size(121, 17)
        Me.MOR_Med_Photos.TabIndex = 57
        Me.MOR_Med_Photos.Text = "Include Med Photos"
        Me.MOR_Med_Photos.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Med_Photos.UseVisualStyleBackColor = True
        '
        'MOR_No_PRN
        '
        Me.MOR_No_PRN.AutoSize = True
        Me.MOR_No_PRN.Location = New System.Drawing.Point(9, 39)
        Me.MOR_No_PRN.Name = "MOR_No_PRN"
        Me.MOR_No_PRN.Size = New System.Drawing.Size(164, 17)
        Me.MOR_No_PRN.TabIndex = 56
        Me.MOR_No_PRN.Text = "Do NOT Print PRNs on MOR"
        Me.MOR_No_PRN.UseVisualStyleBackColor = True
        '
        'MOR_DrugNAme_As_Recv
        '
        Me.MOR_DrugNAme_As_Recv.AutoSize = True
        Me.MOR_DrugNAme_As_Recv.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_DrugNAme_As_Recv.Location = New System.Drawing.Point(318, 63)
        Me.MOR_DrugNAme_As_Recv.Name = "MOR_DrugNAme_As_Recv"
        Me.MOR_DrugNAme_As_Recv.Size = New System.Drawing.Size(176, 17)
        Me.MOR_DrugNAme_As_Recv.TabIndex = 47
        Me.MOR_DrugNAme_As_Recv.Text = "Leave Drug Name as Received"
        Me.MOR_DrugNAme_As_Recv.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_DrugNAme_As_Recv.UseVisualStyleBackColor = True
        '
        'MOR_RxNo
        '
        Me.MOR_RxNo.AutoSize = True
        Me.MOR_RxNo.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_RxNo.Location = New System.Drawing.Point(318, 132)
        Me.MOR_RxNo.Name = "MOR_RxNo"
        Me.MOR_RxNo.Size = New System.Drawing.Size(100, 17)
        Me.MOR_RxNo.TabIndex = 46
        Me.MOR_RxNo.Text = "Print RxNumber"
        Me.MOR_RxNo.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_RxNo.UseVisualStyleBackColor = True
        '
        'MOR_Split_By_Time
        '
        Me.MOR_Split_By_Time.AutoSize = True
        Me.MOR_Split_By_Time.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Split_By_Time.Location = New System.Drawing.Point(9, 352)
        Me.MOR_Split_By_Time.Name = "MOR_Split_By_Time"
        Me.MOR_Split_By_Time.Size = New System.Drawing.Size(152, 17)
        Me.MOR_Split_By_Time.TabIndex = 45
        Me.MOR_Split_By_Time.Text = "Split Pages by Intake Time"
        Me.MOR_Split_By_Time.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Split_By_Time.UseVisualStyleBackColor = True
        '
        'MOR_X_Date_Block
        '
        Me.MOR_X_Date_Block.AutoSize = True
        Me.MOR_X_Date_Block.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_X_Date_Block.Location = New System.Drawing.Point(9, 131)
        Me.MOR_X_Date_Block.Name = "MOR_X_Date_Block"
        Me.MOR_X_Date_Block.Size = New System.Drawing.Size(224, 17)
        Me.MOR_X_Date_Block.TabIndex = 41
        Me.MOR_X_Date_Block.Text = "Print Text for Unused Dates in Date Block"
        Me.MOR_X_Date_Block.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_X_Date_Block.UseVisualStyleBackColor = True
        '
        'MOR_Clock
        '
        Me.MOR_Clock.AutoSize = True
        Me.MOR_Clock.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Clock.Location = New System.Drawing.Point(318, 109)
        Me.MOR_Clock.Name = "MOR_Clock"
        Me.MOR_Clock.Size = New System.Drawing.Size(77, 17)
        Me.MOR_Clock.TabIndex = 39
        Me.MOR_Clock.Text = "Print Clock"
        Me.MOR_Clock.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Clock.UseVisualStyleBackColor = True
        '
        'QM_MOR_Start_END_Dates
        '
        Me.QM_MOR_Start_END_Dates.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Start_END_Dates.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Start_END_Dates.ErrorImage = Nothing
        Me.QM_MOR_Start_END_Dates.Image = My.Resources.Resources.info
        Me.QM_MOR_Start_END_Dates.InitialImage = Nothing
        Me.QM_MOR_Start_END_Dates.Location = New System.Drawing.Point(222, 86)
        Me.QM_MOR_Start_END_Dates.Name = "QM_MOR_Start_END_Dates"
        Me.QM_MOR_Start_END_Dates.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Start_END_Dates.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Start_END_Dates.TabIndex = 38
        Me.QM_MOR_Start_END_Dates.TabStop = False
        '
        'MOR_Start_End_Dates
        '
        Me.MOR_Start_End_Dates.AutoSize = True
        Me.MOR_Start_End_Dates.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Start_End_Dates.Location = New System.Drawing.Point(9, 86)
        Me.MOR_Start_End_Dates.Name = "MOR_Start_End_Dates"
        Me.MOR_Start_End_Dates.Size = New System.Drawing.Size(144, 17)
        Me.MOR_Start_End_Dates.TabIndex = 37
        Me.MOR_Start_End_Dates.Text = "Print Start and End dates"
        Me.MOR_Start_End_Dates.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Start_End_Dates.UseVisualStyleBackColor = True
        '
        'QM_MOR_Prescriber
        '
        Me.QM_MOR_Prescriber.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Prescriber.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Prescriber.ErrorImage = Nothing
        Me.QM_MOR_Prescriber.Image = My.Resources.Resources.info
        Me.QM_MOR_Prescriber.InitialImage = Nothing
        Me.QM_MOR_Prescriber.Location = New System.Drawing.Point(222, 63)
        Me.QM_MOR_Prescriber.Name = "QM_MOR_Prescriber"
        Me.QM_MOR_Prescriber.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Prescriber.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Prescriber.TabIndex = 36
        Me.QM_MOR_Prescriber.TabStop = False
        '
        'MOR_Prescriber
        '
        Me.MOR_Prescriber.AutoSize = True
        Me.MOR_Prescriber.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Prescriber.Location = New System.Drawing.Point(9, 63)
        Me.MOR_Prescriber.Name = "MOR_Prescriber"
        Me.MOR_Prescriber.Size = New System.Drawing.Size(97, 17)
        Me.MOR_Prescriber.TabIndex = 35
        Me.MOR_Prescriber.Text = "Print Prescriber"
        Me.MOR_Prescriber.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Prescriber.UseVisualStyleBackColor = True
        '
        'QM_MOR_Side_Effects
        '
        Me.QM_MOR_Side_Effects.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Side_Effects.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Side_Effects.ErrorImage = Nothing
        Me.QM_MOR_Side_Effects.Image = My.Resources.Resources.info
        Me.QM_MOR_Side_Effects.InitialImage = Nothing
        Me.QM_MOR_Side_Effects.Location = New System.Drawing.Point(501, 83)
        Me.QM_MOR_Side_Effects.Name = "QM_MOR_Side_Effects"
        Me.QM_MOR_Side_Effects.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Side_Effects.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Side_Effects.TabIndex = 32
        Me.QM_MOR_Side_Effects.TabStop = False
        '
        'MOR_Side_Effects
        '
        Me.MOR_Side_Effects.AutoSize = True
        Me.MOR_Side_Effects.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Side_Effects.Location = New System.Drawing.Point(318, 86)
        Me.MOR_Side_Effects.Name = "MOR_Side_Effects"
        Me.MOR_Side_Effects.Size = New System.Drawing.Size(136, 17)
        Me.MOR_Side_Effects.TabIndex = 31
        Me.MOR_Side_Effects.Text = "Print Meds Side Effects"
        Me.MOR_Side_Effects.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Side_Effects.UseVisualStyleBackColor = True
        '
        'QM_MOR_Instr_ASIS
        '
        Me.QM_MOR_Instr_ASIS.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Instr_ASIS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Instr_ASIS.ErrorImage = Nothing
        Me.QM_MOR_Instr_ASIS.Image = My.Resources.Resources.info
        Me.QM_MOR_Instr_ASIS.InitialImage = Nothing
        Me.QM_MOR_Instr_ASIS.Location = New System.Drawing.Point(501, 40)
        Me.QM_MOR_Instr_ASIS.Name = "QM_MOR_Instr_ASIS"
        Me.QM_MOR_Instr_ASIS.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Instr_ASIS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Instr_ASIS.TabIndex = 26
        Me.QM_MOR_Instr_ASIS.TabStop = False
        '
        'MOR_Instr_As_Received
        '
        Me.MOR_Instr_As_Received.AutoSize = True
        Me.MOR_Instr_As_Received.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_Instr_As_Received.Location = New System.Drawing.Point(318, 40)
        Me.MOR_Instr_As_Received.Name = "MOR_Instr_As_Received"
        Me.MOR_Instr_As_Received.Size = New System.Drawing.Size(171, 17)
        Me.MOR_Instr_As_Received.TabIndex = 25
        Me.MOR_Instr_As_Received.Text = "Leave Instructions as received"
        Me.MOR_Instr_As_Received.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_Instr_As_Received.UseVisualStyleBackColor = True
        '
        'QM_MOR_Drug_Desc
        '
        Me.QM_MOR_Drug_Desc.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_Drug_Desc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_Drug_Desc.ErrorImage = Nothing
        Me.QM_MOR_Drug_Desc.Image = My.Resources.Resources.info
        Me.QM_MOR_Drug_Desc.InitialImage = Nothing
        Me.QM_MOR_Drug_Desc.Location = New System.Drawing.Point(501, 17)
        Me.QM_MOR_Drug_Desc.Name = "QM_MOR_Drug_Desc"
        Me.QM_MOR_Drug_Desc.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_Drug_Desc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_Drug_Desc.TabIndex = 24
        Me.QM_MOR_Drug_Desc.TabStop = False
        '
        'MOR_Drug_Desc
        '
        Me.MOR_Drug_Desc.AutoSize = True
        Me.MOR_Drug_Desc.Location = New System.Drawing.Point(318, 17)
        Me.MOR_Drug_Desc.Name = "MOR_Drug_Desc"
        Me.MOR_Drug_Desc.Size = New System.Drawing.Size(129, 17)
        Me.MOR_Drug_Desc.TabIndex = 23
        Me.MOR_Drug_Desc.Text = "Print Drug Description"
        Me.MOR_Drug_Desc.UseVisualStyleBackColor = True
        '
        'QM_MOR_ALL_Meds
        '
        Me.QM_MOR_ALL_Meds.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MOR_ALL_Meds.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MOR_ALL_Meds.ErrorImage = Nothing
        Me.QM_MOR_ALL_Meds.Image = My.Resources.Resources.info
        Me.QM_MOR_ALL_Meds.InitialImage = Nothing
        Me.QM_MOR_ALL_Meds.Location = New System.Drawing.Point(222, 17)
        Me.QM_MOR_ALL_Meds.Name = "QM_MOR_ALL_Meds"
        Me.QM_MOR_ALL_Meds.Size = New System.Drawing.Size(16, 16)
        Me.QM_MOR_ALL_Meds.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MOR_ALL_Meds.TabIndex = 14
        Me.QM_MOR_ALL_Meds.TabStop = False
        '
        'MOR_All_Meds
        '
        Me.MOR_All_Meds.AutoSize = True
        Me.MOR_All_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MOR_All_Meds.Location = New System.Drawing.Point(9, 17)
        Me.MOR_All_Meds.Name = "MOR_All_Meds"
        Me.MOR_All_Meds.Size = New System.Drawing.Size(142, 17)
        Me.MOR_All_Meds.TabIndex = 13
        Me.MOR_All_Meds.Text = "Print ALL meds available"
        Me.MOR_All_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MOR_All_Meds.UseVisualStyleBackColor = True
        '
        'TabPage92
        '
        Me.TabPage92.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage92.Controls.Add(Me.GroupBox4)
        Me.TabPage92.Location = New System.Drawing.Point(4, 24)
        Me.TabPage92.Name = "TabPage92"
        Me.TabPage92.Size = New System.Drawing.Size(762, 435)
        Me.TabPage92.TabIndex = 6
        Me.TabPage92.Text = "Print Seq"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox4.Controls.Add(Me.MOR_Sort_Sequence)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Tab_MOR_Grouping)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(752, 202)
        Me.GroupBox4.TabIndex = 63
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "MOR Print Sequence"
        '
        'MOR_Sort_Sequence
        '
        Me.MOR_Sort_Sequence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MOR_Sort_Sequence.FormattingEnabled = True
        Me.MOR_Sort_Sequence.Items.AddRange(New Object() {"None (Default)", "Rx Number", "Drug Name", "NDC Number"})
        Me.MOR_Sort_Sequence.Location = New System.Drawing.Point(234, 167)
        Me.MOR_Sort_Sequence.Name = "MOR_Sort_Sequence"
        Me.MOR_Sort_Sequence.Size = New System.Drawing.Size(130, 21)
        Me.MOR_Sort_Sequence.TabIndex = 73
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 171)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(222, 13)
        Me.Label18.TabIndex = 74
        Me.Label18.Text = "Medication Sort Sequence within Intake Time"
        '
        'Tab_MOR_Grouping
        '
        Me.Tab_MOR_Grouping.Controls.Add(Me.MOR_PRN_Grouping_Tab)
        Me.Tab_MOR_Grouping.Controls.Add(Me.TabPage44)
        Me.Tab_MOR_Grouping.Controls.Add(Me.MOR_Nb_Grouping)
        Me.Tab_MOR_Grouping.Location = New System.Drawing.Point(167, 18)
        Me.Tab_MOR_Grouping.Name = "Tab_MOR_Grouping"
        Me.Tab_MOR_Grouping.SelectedIndex = 0
    End Sub

End Class
