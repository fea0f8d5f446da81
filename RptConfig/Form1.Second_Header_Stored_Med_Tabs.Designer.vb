Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Me.TabPage8.Controls.Add(Me.Label13)
        Me.TabPage8.Controls.Add(Me.TabControl17)
        Me.TabPage8.Location = New System.Drawing.Point(134, 4)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(783, 512)
        Me.TabPage8.TabIndex = 18
        Me.TabPage8.Text = " 2nd Header"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 20)
        Me.Label13.TabIndex = 90
        Me.Label13.Text = "2nd Header Report"
        '
        'TabControl17
        '
        Me.TabControl17.Controls.Add(Me.TabPage89)
        Me.TabControl17.Controls.Add(Me.TabPage90)
        Me.TabControl17.Controls.Add(Me.TabPage91)
        Me.TabControl17.Location = New System.Drawing.Point(5, 51)
        Me.TabControl17.Name = "TabControl17"
        Me.TabControl17.SelectedIndex = 0
        Me.TabControl17.Size = New System.Drawing.Size(770, 382)
        Me.TabControl17.TabIndex = 81
        '
        'TabPage89
        '
        Me.TabPage89.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage89.Controls.Add(Me.Hdr_2_Auomatic)
        Me.TabPage89.Controls.Add(Me.Hdr_2_Copies)
        Me.TabPage89.Controls.Add(Me.Label192)
        Me.TabPage89.Location = New System.Drawing.Point(4, 24)
        Me.TabPage89.Name = "TabPage89"
        Me.TabPage89.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage89.Size = New System.Drawing.Size(762, 354)
        Me.TabPage89.TabIndex = 5
        Me.TabPage89.Text = "Report Options"
        '
        'Hdr_2_Auomatic
        '
        Me.Hdr_2_Auomatic.AutoSize = True
        Me.Hdr_2_Auomatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Hdr_2_Auomatic.Location = New System.Drawing.Point(17, 18)
        Me.Hdr_2_Auomatic.Name = "Hdr_2_Auomatic"
        Me.Hdr_2_Auomatic.Size = New System.Drawing.Size(193, 19)
        Me.Hdr_2_Auomatic.TabIndex = 75
        Me.Hdr_2_Auomatic.Text = "Automatically Print after Labels"
        Me.Hdr_2_Auomatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.Hdr_2_Auomatic.UseVisualStyleBackColor = True
        '
        'Hdr_2_Copies
        '
        Me.Hdr_2_Copies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Hdr_2_Copies.FormattingEnabled = True
        Me.Hdr_2_Copies.Items.AddRange(New Object() {"Exact Replica of Header", "Replica condensed on single page", "Replica on single page Split by Patient", "Single Page Split by Patient and STD/PRN"})
        Me.Hdr_2_Copies.Location = New System.Drawing.Point(167, 47)
        Me.Hdr_2_Copies.Name = "Hdr_2_Copies"
        Me.Hdr_2_Copies.Size = New System.Drawing.Size(315, 23)
        Me.Hdr_2_Copies.TabIndex = 13
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(17, 50)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(144, 15)
        Me.Label192.TabIndex = 14
        Me.Label192.Text = "Header 2nd Copy Format"
        '
        'TabPage90
        '
        Me.TabPage90.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage90.Controls.Add(Me.GroupBox1)
        Me.TabPage90.Controls.Add(Me.HDR2_Top_Font)
        Me.TabPage90.Controls.Add(Me.HDR2_Top_Text)
        Me.TabPage90.Controls.Add(Me.Hdr2_Top_Clear)
        Me.TabPage90.Controls.Add(Me.Label252)
        Me.TabPage90.Controls.Add(Me.HDR2_Top_Image)
        Me.TabPage90.Controls.Add(Me.HDR2_Top_Choose)
        Me.TabPage90.Location = New System.Drawing.Point(4, 24)
        Me.TabPage90.Name = "TabPage90"
        Me.TabPage90.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage90.Size = New System.Drawing.Size(762, 354)
        Me.TabPage90.TabIndex = 0
        Me.TabPage90.Text = "Top Section"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.HDR2_Top_Section)
        Me.GroupBox1.Controls.Add(Me.HDR2_Top_Page)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 291)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 48)
        Me.GroupBox1.TabIndex = 96
        Me.GroupBox1.TabStop = False
        '
        'HDR2_Top_Section
        '
        Me.HDR2_Top_Section.AutoSize = True
        Me.HDR2_Top_Section.Location = New System.Drawing.Point(167, 19)
        Me.HDR2_Top_Section.Name = "HDR2_Top_Section"
        Me.HDR2_Top_Section.Size = New System.Drawing.Size(163, 19)
        Me.HDR2_Top_Section.TabIndex = 95
        Me.HDR2_Top_Section.TabStop = True
        Me.HDR2_Top_Section.Text = "Print before every Header"
        Me.HDR2_Top_Section.UseVisualStyleBackColor = True
        '
        'HDR2_Top_Page
        '
        Me.HDR2_Top_Page.AutoSize = True
        Me.HDR2_Top_Page.Location = New System.Drawing.Point(19, 19)
        Me.HDR2_Top_Page.Name = "HDR2_Top_Page"
        Me.HDR2_Top_Page.Size = New System.Drawing.Size(133, 19)
        Me.HDR2_Top_Page.TabIndex = 94
        Me.HDR2_Top_Page.TabStop = True
        Me.HDR2_Top_Page.Text = "Print once per Page"
        Me.HDR2_Top_Page.UseVisualStyleBackColor = True
        '
        'HDR2_Top_Font
        '
        Me.HDR2_Top_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.HDR2_Top_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HDR2_Top_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDR2_Top_Font.Location = New System.Drawing.Point(702, 65)
        Me.HDR2_Top_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.HDR2_Top_Font.Name = "HDR2_Top_Font"
        Me.HDR2_Top_Font.Size = New System.Drawing.Size(40, 25)
        Me.HDR2_Top_Font.TabIndex = 93
        Me.HDR2_Top_Font.TabStop = False
        Me.HDR2_Top_Font.Text = "Aa"
        Me.HDR2_Top_Font.UseVisualStyleBackColor = False
        '
        'HDR2_Top_Text
        '
        Me.HDR2_Top_Text.AllowUserToResizeColumns = False
        Me.HDR2_Top_Text.AllowUserToResizeRows = False
        Me.HDR2_Top_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HDR2_Top_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn33})
        Me.HDR2_Top_Text.Location = New System.Drawing.Point(8, 53)
        Me.HDR2_Top_Text.Name = "HDR2_Top_Text"
        Me.HDR2_Top_Text.Size = New System.Drawing.Size(678, 223)
        Me.HDR2_Top_Text.TabIndex = 75
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn33.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn33.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Hdr2_Top_Clear
        '
        Me.Hdr2_Top_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Hdr2_Top_Clear.Location = New System.Drawing.Point(621, 22)
        Me.Hdr2_Top_Clear.Name = "Hdr2_Top_Clear"
        Me.Hdr2_Top_Clear.Size = New System.Drawing.Size(66, 23)
        Me.Hdr2_Top_Clear.TabIndex = 25
        Me.Hdr2_Top_Clear.Text = "Clear"
        Me.Hdr2_Top_Clear.UseVisualStyleBackColor = False
        '
        'Label252
        '
        Me.Label252.AutoSize = True
        Me.Label252.Location = New System.Drawing.Point(6, 25)
        Me.Label252.Name = "Label252"
        Me.Label252.Size = New System.Drawing.Size(48, 15)
        Me.Label252.TabIndex = 72
        Me.Label252.Text = "Image :"
        '
        'HDR2_Top_Image
        '
        Me.HDR2_Top_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HDR2_Top_Image.Enabled = False
        Me.HDR2_Top_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDR2_Top_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.HDR2_Top_Image.Location = New System.Drawing.Point(56, 22)
        Me.HDR2_Top_Image.Name = "HDR2_Top_Image"
        Me.HDR2_Top_Image.Size = New System.Drawing.Size(525, 21)
        Me.HDR2_Top_Image.TabIndex = 71
        '
        'HDR2_Top_Choose
        '
        Me.HDR2_Top_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.HDR2_Top_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDR2_Top_Choose.Location = New System.Drawing.Point(586, 22)
        Me.HDR2_Top_Choose.Name = "HDR2_Top_Choose"
        Me.HDR2_Top_Choose.Size = New System.Drawing.Size(29, 23)
        Me.HDR2_Top_Choose.TabIndex = 73
        Me.HDR2_Top_Choose.TabStop = False
        Me.HDR2_Top_Choose.Text = "..."
        Me.HDR2_Top_Choose.UseVisualStyleBackColor = False
        '
        'TabPage91
        '
        Me.TabPage91.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage91.Controls.Add(Me.GroupBox2)
        Me.TabPage91.Controls.Add(Me.HDR2_Bot_Font)
        Me.TabPage91.Controls.Add(Me.HDR2_Bot_Text)
        Me.TabPage91.Controls.Add(Me.HDR2_Bot_Clear)
        Me.TabPage91.Controls.Add(Me.Label253)
        Me.TabPage91.Controls.Add(Me.HDR2_Bot_Image)
        Me.TabPage91.Controls.Add(Me.HDR2_Bot_Choose)
        Me.TabPage91.Location = New System.Drawing.Point(4, 24)
        Me.TabPage91.Name = "TabPage91"
        Me.TabPage91.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage91.Size = New System.Drawing.Size(762, 354)
        Me.TabPage91.TabIndex = 4
        Me.TabPage91.Text = "Bottom Section"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.HDR2_Bot_Section)
        Me.GroupBox2.Controls.Add(Me.HDR2_Bot_Page)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 291)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 48)
        Me.GroupBox2.TabIndex = 97
        Me.GroupBox2.TabStop = False
        '
        'HDR2_Bot_Section
        '
        Me.HDR2_Bot_Section.AutoSize = True
        Me.HDR2_Bot_Section.Location = New System.Drawing.Point(167, 19)
        Me.HDR2_Bot_Section.Name = "HDR2_Bot_Section"
        Me.HDR2_Bot_Section.Size = New System.Drawing.Size(152, 19)
        Me.HDR2_Bot_Section.TabIndex = 95
        Me.HDR2_Bot_Section.TabStop = True
        Me.HDR2_Bot_Section.Text = "Print after every Header"
        Me.HDR2_Bot_Section.UseVisualStyleBackColor = True
        '
        'HDR2_Bot_Page
        '
        Me.HDR2_Bot_Page.AutoSize = True
        Me.HDR2_Bot_Page.Location = New System.Drawing.Point(19, 19)
        Me.HDR2_Bot_Page.Name = "HDR2_Bot_Page"
        Me.HDR2_Bot_Page.Size = New System.Drawing.Size(133, 19)
        Me.HDR2_Bot_Page.TabIndex = 94
        Me.HDR2_Bot_Page.TabStop = True
        Me.HDR2_Bot_Page.Text = "Print once per Page"
        Me.HDR2_Bot_Page.UseVisualStyleBackColor = True
        '
        'HDR2_Bot_Font
        '
        Me.HDR2_Bot_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.HDR2_Bot_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HDR2_Bot_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDR2_Bot_Font.Location = New System.Drawing.Point(702, 65)
        Me.HDR2_Bot_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.HDR2_Bot_Font.Name = "HDR2_Bot_Font"
        Me.HDR2_Bot_Font.Size = New System.Drawing.Size(40, 25)
        Me.HDR2_Bot_Font.TabIndex = 93
        Me.HDR2_Bot_Font.TabStop = False
        Me.HDR2_Bot_Font.Text = "Aa"
        Me.HDR2_Bot_Font.UseVisualStyleBackColor = False
        '
        'HDR2_Bot_Text
        '
        Me.HDR2_Bot_Text.AllowUserToResizeColumns = False
        Me.HDR2_Bot_Text.AllowUserToResizeRows = False
        Me.HDR2_Bot_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HDR2_Bot_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn34})
        Me.HDR2_Bot_Text.Location = New System.Drawing.Point(8, 53)
        Me.HDR2_Bot_Text.Name = "HDR2_Bot_Text"
        Me.HDR2_Bot_Text.Size = New System.Drawing.Size(678, 223)
        Me.HDR2_Bot_Text.TabIndex = 84
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn34.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn34.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HDR2_Bot_Clear
        '
        Me.HDR2_Bot_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.HDR2_Bot_Clear.Location = New System.Drawing.Point(621, 22)
        Me.HDR2_Bot_Clear.Name = "HDR2_Bot_Clear"
        Me.HDR2_Bot_Clear.Size = New System.Drawing.Size(66, 23)
        Me.HDR2_Bot_Clear.TabIndex = 74
        Me.HDR2_Bot_Clear.Text = "Clear"
        Me.HDR2_Bot_Clear.UseVisualStyleBackColor = False
        '
        'Label253
        '
        Me.Label253.AutoSize = True
        Me.Label253.Location = New System.Drawing.Point(6, 25)
        Me.Label253.Name = "Label253"
        Me.Label253.Size = New System.Drawing.Size(48, 15)
        Me.Label253.TabIndex = 82
        Me.Label253.Text = "Image :"
        '
        'HDR2_Bot_Image
        '
        Me.HDR2_Bot_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.HDR2_Bot_Image.Enabled = False
        Me.HDR2_Bot_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDR2_Bot_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.HDR2_Bot_Image.Location = New System.Drawing.Point(56, 22)
        Me.HDR2_Bot_Image.Name = "HDR2_Bot_Image"
        Me.HDR2_Bot_Image.Size = New System.Drawing.Size(525, 21)
        Me.HDR2_Bot_Image.TabIndex = 81
        '
        'HDR2_Bot_Choose
        '
        Me.HDR2_Bot_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.HDR2_Bot_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDR2_Bot_Choose.Location = New System.Drawing.Point(586, 22)
        Me.HDR2_Bot_Choose.Name = "HDR2_Bot_Choose"
        Me.HDR2_Bot_Choose.Size = New System.Drawing.Size(29, 23)
        Me.HDR2_Bot_Choose.TabIndex = 83
        Me.HDR2_Bot_Choose.TabStop = False
        Me.HDR2_Bot_Choose.Text = "..."
        Me.HDR2_Bot_Choose.UseVisualStyleBackColor = False
        '
        'TabPage34
        '
        Me.TabPage34.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage34.Controls.Add(Me.Label17)
        Me.TabPage34.Controls.Add(Me.CSM_Automatic)
        Me.TabPage34.Controls.Add(Me.CSM_All_Meds)
        Me.TabPage34.Location = New System.Drawing.Point(134, 4)
        Me.TabPage34.Name = "TabPage34"
        Me.TabPage34.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage34.Size = New System.Drawing.Size(783, 512)
        Me.TabPage34.TabIndex = 22
        Me.TabPage34.Text = "Stored Med"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(226, 20)
        Me.Label17.TabIndex = 97
        Me.Label17.Text = "Centrally Stored Medication Report"
        '
        'CSM_Automatic
        '
        Me.CSM_Automatic.AutoSize = True
        Me.CSM_Automatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CSM_Automatic.Location = New System.Drawing.Point(21, 71)
        Me.CSM_Automatic.Name = "CSM_Automatic"
        Me.CSM_Automatic.Size = New System.Drawing.Size(193, 19)
        Me.CSM_Automatic.TabIndex = 96
        Me.CSM_Automatic.Text = "Automatically Print after Labels"
        Me.CSM_Automatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CSM_Automatic.UseVisualStyleBackColor = True
        '
        'CSM_All_Meds
        '
        Me.CSM_All_Meds.AutoSize = True
        Me.CSM_All_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CSM_All_Meds.Location = New System.Drawing.Point(21, 104)
        Me.CSM_All_Meds.Name = "CSM_All_Meds"
        Me.CSM_All_Meds.Size = New System.Drawing.Size(161, 19)
        Me.CSM_All_Meds.TabIndex = 93
        Me.CSM_All_Meds.Text = "Print ALL meds available"
        Me.CSM_All_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CSM_All_Meds.UseVisualStyleBackColor = True
        '
        'TabPage29
        '
        Me.TabPage29.Controls.Add(Me.Button4)
        Me.TabPage29.Controls.Add(Me.Label141)
        Me.TabPage29.Controls.Add(Me.TextBox19)
        Me.TabPage29.Controls.Add(Me.Button5)
        Me.TabPage29.Controls.Add(Me.Label142)
        Me.TabPage29.Controls.Add(Me.Label143)
        Me.TabPage29.Controls.Add(Me.Label144)
        Me.TabPage29.Controls.Add(Me.TextBox20)
        Me.TabPage29.Controls.Add(Me.TextBox21)
        Me.TabPage29.Controls.Add(Me.TextBox22)
        Me.TabPage29.Location = New System.Drawing.Point(4, 22)
        Me.TabPage29.Name = "TabPage29"
        Me.TabPage29.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage29.Size = New System.Drawing.Size(511, 162)
        Me.TabPage29.TabIndex = 0
        Me.TabPage29.Text = "Top - #1"
        Me.TabPage29.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(437, 14)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(66, 23)
        Me.Button4.TabIndex = 25
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(5, 19)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(42, 13)
        Me.Label141.TabIndex = 72
        Me.Label141.Text = "Image :"
        '
        'TextBox19
        '
        Me.TextBox19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox19.Enabled = False
        Me.TextBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox19.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox19.Location = New System.Drawing.Point(48, 14)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(348, 21)
        Me.TextBox19.TabIndex = 71
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(402, 14)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(29, 23)
        Me.Button5.TabIndex = 73
        Me.Button5.TabStop = False
        Me.Button5.Text = "..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.Location = New System.Drawing.Point(8, 103)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(37, 16)
        Me.Label142.TabIndex = 69
        Me.Label142.Text = "Line 3"
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label143.Location = New System.Drawing.Point(8, 77)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(37, 16)
        Me.Label143.TabIndex = 68
        Me.Label143.Text = "Line 2"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.Location = New System.Drawing.Point(8, 51)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(37, 16)
        Me.Label144.TabIndex = 67
        Me.Label144.Text = "Line 1"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(48, 102)
        Me.TextBox20.MaxLength = 200
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(426, 20)
        Me.TextBox20.TabIndex = 66
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(48, 76)
        Me.TextBox21.MaxLength = 200
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(426, 20)
        Me.TextBox21.TabIndex = 65
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(48, 50)
        Me.TextBox22.MaxLength = 200
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(426, 20)
        Me.TextBox22.TabIndex = 64
        '
        'TabPage32
        '
        Me.TabPage32.Controls.Add(Me.Button6)
        Me.TabPage32.Controls.Add(Me.Label145)
        Me.TabPage32.Controls.Add(Me.TextBox23)
        Me.TabPage32.Controls.Add(Me.Button7)
        Me.TabPage32.Controls.Add(Me.Label146)
        Me.TabPage32.Controls.Add(Me.Label147)
        Me.TabPage32.Controls.Add(Me.Label148)
        Me.TabPage32.Controls.Add(Me.TextBox24)
        Me.TabPage32.Controls.Add(Me.TextBox25)
        Me.TabPage32.Controls.Add(Me.TextBox26)
        Me.TabPage32.Location = New System.Drawing.Point(4, 22)
        Me.TabPage32.Name = "TabPage32"
        Me.TabPage32.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage32.Size = New System.Drawing.Size(511, 162)
        Me.TabPage32.TabIndex = 3
        Me.TabPage32.Text = "Top - #2"
        Me.TabPage32.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(438, 13)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(66, 23)
        Me.Button6.TabIndex = 74
        Me.Button6.Text = "Clear"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(6, 18)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(42, 13)
        Me.Label145.TabIndex = 82
        Me.Label145.Text = "Image :"
        '
        'TextBox23
        '
        Me.TextBox23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox23.Enabled = False
        Me.TextBox23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox23.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox23.Location = New System.Drawing.Point(49, 13)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(348, 21)
        Me.TextBox23.TabIndex = 81
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(403, 13)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(29, 23)
        Me.Button7.TabIndex = 83
        Me.Button7.TabStop = False
        Me.Button7.Text = "..."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.Location = New System.Drawing.Point(9, 101)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(37, 16)
        Me.Label146.TabIndex = 80
        Me.Label146.Text = "Line 3"
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label147.Location = New System.Drawing.Point(9, 75)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(37, 16)
        Me.Label147.TabIndex = 79
        Me.Label147.Text = "Line 2"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.Location = New System.Drawing.Point(9, 49)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(37, 16)
        Me.Label148.TabIndex = 78
        Me.Label148.Text = "Line 1"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(49, 100)
        Me.TextBox24.MaxLength = 200
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(426, 20)
        Me.TextBox24.TabIndex = 77
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(49, 74)
        Me.TextBox25.MaxLength = 200
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(426, 20)
        Me.TextBox25.TabIndex = 76
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(49, 48)
        Me.TextBox26.MaxLength = 200
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(426, 20)
        Me.TextBox26.TabIndex = 75
        '
        'TabPage33
        '
        Me.TabPage33.Controls.Add(Me.Button8)
        Me.TabPage33.Controls.Add(Me.Label149)
        Me.TabPage33.Controls.Add(Me.TextBox27)
        Me.TabPage33.Controls.Add(Me.Button9)
        Me.TabPage33.Controls.Add(Me.Label150)
        Me.TabPage33.Controls.Add(Me.Label151)
        Me.TabPage33.Controls.Add(Me.Label152)
        Me.TabPage33.Controls.Add(Me.TextBox28)
        Me.TabPage33.Controls.Add(Me.TextBox29)
        Me.TabPage33.Controls.Add(Me.TextBox30)
        Me.TabPage33.Location = New System.Drawing.Point(4, 22)
        Me.TabPage33.Name = "TabPage33"
        Me.TabPage33.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage33.Size = New System.Drawing.Size(511, 162)
        Me.TabPage33.TabIndex = 1
        Me.TabPage33.Text = "Signatures"
        Me.TabPage33.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(443, 17)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(66, 23)
        Me.Button8.TabIndex = 74
        Me.Button8.Text = "Clear"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(1, 22)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(42, 13)
        Me.Label149.TabIndex = 76
        Me.Label149.Text = "Image :"
        '
        'TextBox27
        '
        Me.TextBox27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox27.Enabled = False
        Me.TextBox27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox27.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox27.Location = New System.Drawing.Point(54, 17)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(348, 21)
        Me.TextBox27.TabIndex = 75
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(408, 17)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(29, 23)
        Me.Button9.TabIndex = 77
        Me.Button9.TabStop = False
        Me.Button9.Text = "..."
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label150.Location = New System.Drawing.Point(6, 97)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(37, 16)
        Me.Label150.TabIndex = 62
        Me.Label150.Text = "Line 3"
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label151.Location = New System.Drawing.Point(6, 71)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(37, 16)
        Me.Label151.TabIndex = 61
        Me.Label151.Text = "Line 2"
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label152.Location = New System.Drawing.Point(6, 45)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(37, 16)
        Me.Label152.TabIndex = 60
        Me.Label152.Text = "Line 1"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(54, 96)
        Me.TextBox28.MaxLength = 200
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(451, 20)
        Me.TextBox28.TabIndex = 59
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(54, 70)
        Me.TextBox29.MaxLength = 200
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(451, 20)
        Me.TextBox29.TabIndex = 58
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(54, 44)
        Me.TextBox30.MaxLength = 200
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(451, 20)
        Me.TextBox30.TabIndex = 57
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(66, 31)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(434, 17)
        Me.CheckBox9.TabIndex = 71
        Me.CheckBox9.Text = "Include Allergy Section with Patient Data if available or Default Values below o" & _
            "therwise"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(84, 9)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(106, 13)
        Me.Label153.TabIndex = 70
        Me.Label153.Text = "Information on usage"
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label154.Location = New System.Drawing.Point(13, 116)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(61, 16)
        Me.Label154.TabIndex = 69
        Me.Label154.Text = "Diet / Other"
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.Location = New System.Drawing.Point(13, 90)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(54, 16)
        Me.Label155.TabIndex = 68
        Me.Label155.Text = "Diagnosis"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.Location = New System.Drawing.Point(13, 64)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(54, 16)
        Me.Label156.TabIndex = 67
        Me.Label156.Text = "Allergies :"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(80, 115)
        Me.TextBox31.MaxLength = 200
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(425, 20)
        Me.TextBox31.TabIndex = 66
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(80, 89)
        Me.TextBox32.MaxLength = 200
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(425, 20)
        Me.TextBox32.TabIndex = 65
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(80, 63)
        Me.TextBox33.MaxLength = 200
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(425, 20)
        Me.TextBox33.TabIndex = 64
        '
        'TabPage35
        '
        Me.TabPage35.Controls.Add(Me.Button10)
        Me.TabPage35.Controls.Add(Me.Label157)
        Me.TabPage35.Controls.Add(Me.TextBox34)
        Me.TabPage35.Controls.Add(Me.Button11)
        Me.TabPage35.Controls.Add(Me.Label158)
        Me.TabPage35.Controls.Add(Me.Label159)
        Me.TabPage35.Controls.Add(Me.Label160)
        Me.TabPage35.Controls.Add(Me.TextBox35)
        Me.TabPage35.Controls.Add(Me.TextBox36)
        Me.TabPage35.Controls.Add(Me.TextBox37)
        Me.TabPage35.Location = New System.Drawing.Point(4, 22)
        Me.TabPage35.Name = "TabPage35"
        Me.TabPage35.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage35.Size = New System.Drawing.Size(511, 162)
        Me.TabPage35.TabIndex = 4
        Me.TabPage35.Text = "Bottom Section"
        Me.TabPage35.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(438, 15)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(66, 23)
        Me.Button10.TabIndex = 74
        Me.Button10.Text = "Clear"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(6, 20)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(42, 13)
        Me.Label157.TabIndex = 82
        Me.Label157.Text = "Image :"
        '
        'TextBox34
        '
        Me.TextBox34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox34.Enabled = False
        Me.TextBox34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox34.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox34.Location = New System.Drawing.Point(49, 15)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(348, 21)
        Me.TextBox34.TabIndex = 81
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(403, 15)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(29, 23)
        Me.Button11.TabIndex = 83
        Me.Button11.TabStop = False
        Me.Button11.Text = "..."
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.Location = New System.Drawing.Point(9, 94)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(37, 16)
        Me.Label158.TabIndex = 80
        Me.Label158.Text = "Line 3"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.Location = New System.Drawing.Point(9, 68)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(37, 16)
        Me.Label159.TabIndex = 79
        Me.Label159.Text = "Line 2"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.Location = New System.Drawing.Point(9, 42)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(37, 16)
        Me.Label160.TabIndex = 78
        Me.Label160.Text = "Line 1"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(49, 93)
        Me.TextBox35.MaxLength = 200
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(426, 20)
        Me.TextBox35.TabIndex = 77
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(49, 67)
        Me.TextBox36.MaxLength = 200
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(426, 20)
        Me.TextBox36.TabIndex = 76
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(49, 41)
        Me.TextBox37.MaxLength = 200
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(426, 20)
        Me.TextBox37.TabIndex = 75
        '
        'TabPage36
        '
        Me.TabPage36.Controls.Add(Me.Button12)
        Me.TabPage36.Controls.Add(Me.Label161)
        Me.TabPage36.Controls.Add(Me.TextBox38)
        Me.TabPage36.Controls.Add(Me.Button13)
        Me.TabPage36.Controls.Add(Me.Label162)
        Me.TabPage36.Controls.Add(Me.Label163)
        Me.TabPage36.Controls.Add(Me.Label164)
        Me.TabPage36.Controls.Add(Me.TextBox39)
        Me.TabPage36.Controls.Add(Me.TextBox40)
        Me.TabPage36.Controls.Add(Me.TextBox41)
        Me.TabPage36.Location = New System.Drawing.Point(4, 22)
        Me.TabPage36.Name = "TabPage36"
        Me.TabPage36.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage36.Size = New System.Drawing.Size(511, 162)
        Me.TabPage36.TabIndex = 0
        Me.TabPage36.Text = "Top - #1"
        Me.TabPage36.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(437, 14)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(66, 23)
        Me.Button12.TabIndex = 25
        Me.Button12.Text = "Clear"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(5, 19)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(42, 13)
        Me.Label161.TabIndex = 72
        Me.Label161.Text = "Image :"
        '
        'TextBox38
        '
        Me.TextBox38.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox38.Enabled = False
        Me.TextBox38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox38.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox38.Location = New System.Drawing.Point(48, 14)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(348, 21)
        Me.TextBox38.TabIndex = 71
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(402, 14)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(29, 23)
        Me.Button13.TabIndex = 73
        Me.Button13.TabStop = False
        Me.Button13.Text = "..."
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.Location = New System.Drawing.Point(8, 103)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(37, 16)
        Me.Label162.TabIndex = 69
        Me.Label162.Text = "Line 3"
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.Location = New System.Drawing.Point(8, 77)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(37, 16)
        Me.Label163.TabIndex = 68
        Me.Label163.Text = "Line 2"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.Location = New System.Drawing.Point(8, 51)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(37, 16)
        Me.Label164.TabIndex = 67
        Me.Label164.Text = "Line 1"
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(48, 102)
        Me.TextBox39.MaxLength = 200
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(426, 20)
        Me.TextBox39.TabIndex = 66
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(48, 76)
        Me.TextBox40.MaxLength = 200
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(426, 20)
        Me.TextBox40.TabIndex = 65
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(48, 50)
        Me.TextBox41.MaxLength = 200
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(426, 20)
        Me.TextBox41.TabIndex = 64
        '
        'TabPage37
        '
        Me.TabPage37.Controls.Add(Me.Button14)
        Me.TabPage37.Controls.Add(Me.Label165)
        Me.TabPage37.Controls.Add(Me.TextBox42)
        Me.TabPage37.Controls.Add(Me.Button15)
        Me.TabPage37.Controls.Add(Me.Label166)
        Me.TabPage37.Controls.Add(Me.Label167)
        Me.TabPage37.Controls.Add(Me.Label168)
        Me.TabPage37.Controls.Add(Me.TextBox43)
        Me.TabPage37.Controls.Add(Me.TextBox44)
        Me.TabPage37.Controls.Add(Me.TextBox45)
        Me.TabPage37.Location = New System.Drawing.Point(4, 22)
        Me.TabPage37.Name = "TabPage37"
        Me.TabPage37.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage37.Size = New System.Drawing.Size(511, 162)
        Me.TabPage37.TabIndex = 3
        Me.TabPage37.Text = "Top - #2"
        Me.TabPage37.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(438, 13)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(66, 23)
        Me.Button14.TabIndex = 74
        Me.Button14.Text = "Clear"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(6, 18)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(42, 13)
        Me.Label165.TabIndex = 82
        Me.Label165.Text = "Image :"
        '
        'TextBox42
        '
        Me.TextBox42.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox42.Enabled = False
        Me.TextBox42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox42.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox42.Location = New System.Drawing.Point(49, 13)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(348, 21)
        Me.TextBox42.TabIndex = 81
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(403, 13)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(29, 23)
        Me.Button15.TabIndex = 83
        Me.Button15.TabStop = False
        Me.Button15.Text = "..."
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.Location = New System.Drawing.Point(9, 101)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(37, 16)
        Me.Label166.TabIndex = 80
        Me.Label166.Text = "Line 3"
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.Location = New System.Drawing.Point(9, 75)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(37, 16)
        Me.Label167.TabIndex = 79
        Me.Label167.Text = "Line 2"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label168.Location = New System.Drawing.Point(9, 49)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(37, 16)
        Me.Label168.TabIndex = 78
        Me.Label168.Text = "Line 1"
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(49, 100)
        Me.TextBox43.MaxLength = 200
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(426, 20)
        Me.TextBox43.TabIndex = 77
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(49, 74)
        Me.TextBox44.MaxLength = 200
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(426, 20)
        Me.TextBox44.TabIndex = 76
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(49, 48)
        Me.TextBox45.MaxLength = 200
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(426, 20)
        Me.TextBox45.TabIndex = 75
        '
        'TabPage38
        '
        Me.TabPage38.Controls.Add(Me.Button16)
        Me.TabPage38.Controls.Add(Me.Label169)
        Me.TabPage38.Controls.Add(Me.TextBox46)
        Me.TabPage38.Controls.Add(Me.Button17)
        Me.TabPage38.Controls.Add(Me.Label170)
        Me.TabPage38.Controls.Add(Me.Label171)
        Me.TabPage38.Controls.Add(Me.Label172)
        Me.TabPage38.Controls.Add(Me.TextBox47)
        Me.TabPage38.Controls.Add(Me.TextBox48)
        Me.TabPage38.Controls.Add(Me.TextBox49)
        Me.TabPage38.Location = New System.Drawing.Point(4, 22)
        Me.TabPage38.Name = "TabPage38"
        Me.TabPage38.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage38.Size = New System.Drawing.Size(511, 162)
        Me.TabPage38.TabIndex = 1
        Me.TabPage38.Text = "Signatures"
        Me.TabPage38.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(443, 17)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(66, 23)
        Me.Button16.TabIndex = 74
        Me.Button16.Text = "Clear"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(1, 22)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(42, 13)
        Me.Label169.TabIndex = 76
        Me.Label169.Text = "Image :"
        '
        'TextBox46
        '
        Me.TextBox46.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox46.Enabled = False
        Me.TextBox46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox46.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox46.Location = New System.Drawing.Point(54, 17)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(348, 21)
        Me.TextBox46.TabIndex = 75
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(408, 17)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(29, 23)
        Me.Button17.TabIndex = 77
        Me.Button17.TabStop = False
        Me.Button17.Text = "..."
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label170.Location = New System.Drawing.Point(6, 97)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(37, 16)
        Me.Label170.TabIndex = 62
        Me.Label170.Text = "Line 3"
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label171.Location = New System.Drawing.Point(6, 71)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(37, 16)
        Me.Label171.TabIndex = 61
        Me.Label171.Text = "Line 2"
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label172.Location = New System.Drawing.Point(6, 45)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(37, 16)
        Me.Label172.TabIndex = 60
        Me.Label172.Text = "Line 1"
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(54, 96)
        Me.TextBox47.MaxLength = 200
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(451, 20)
        Me.TextBox47.TabIndex = 59
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(54, 70)
        Me.TextBox48.MaxLength = 200
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(451, 20)
        Me.TextBox48.TabIndex = 58
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(54, 44)
        Me.TextBox49.MaxLength = 200
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(451, 20)
        Me.TextBox49.TabIndex = 57
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(66, 31)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(434, 17)
        Me.CheckBox10.TabIndex = 71
        Me.CheckBox10.Text = "Include Allergy Section with Patient Data if available or Default Values below o" & _
            "therwise"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(84, 9)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(106, 13)
        Me.Label173.TabIndex = 70
        Me.Label173.Text = "Information on usage"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label174.Location = New System.Drawing.Point(13, 116)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(61, 16)
        Me.Label174.TabIndex = 69
        Me.Label174.Text = "Diet / Other"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label175.Location = New System.Drawing.Point(13, 90)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(54, 16)
        Me.Label175.TabIndex = 68
        Me.Label175.Text = "Diagnosis"
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label176.Location = New System.Drawing.Point(13, 64)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(54, 16)
        Me.Label176.TabIndex = 67
        Me.Label176.Text = "Allergies :"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(80, 115)
        Me.TextBox50.MaxLength = 200
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(425, 20)
        Me.TextBox50.TabIndex = 66
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(80, 89)
        Me.TextBox51.MaxLength = 200
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(425, 20)
        Me.TextBox51.TabIndex = 65
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(80, 63)
        Me.TextBox52.MaxLength = 200
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(425, 20)
        Me.TextBox52.TabIndex = 64
        '
        'TabPage40
        '
        Me.TabPage40.Controls.Add(Me.Button18)
        Me.TabPage40.Controls.Add(Me.Label177)
        Me.TabPage40.Controls.Add(Me.TextBox53)
        Me.TabPage40.Controls.Add(Me.Button19)
        Me.TabPage40.Controls.Add(Me.Label178)
        Me.TabPage40.Controls.Add(Me.Label179)
        Me.TabPage40.Controls.Add(Me.Label180)
        Me.TabPage40.Controls.Add(Me.TextBox54)
        Me.TabPage40.Controls.Add(Me.TextBox55)
        Me.TabPage40.Controls.Add(Me.TextBox56)
        Me.TabPage40.Location = New System.Drawing.Point(4, 22)
        Me.TabPage40.Name = "TabPage40"
        Me.TabPage40.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage40.Size = New System.Drawing.Size(511, 162)
        Me.TabPage40.TabIndex = 4
        Me.TabPage40.Text = "Bottom Section"
        Me.TabPage40.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(438, 15)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(66, 23)
        Me.Button18.TabIndex = 74
        Me.Button18.Text = "Clear"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(6, 20)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(42, 13)
        Me.Label177.TabIndex = 82
        Me.Label177.Text = "Image :"
        '
        'TextBox53
        '
        Me.TextBox53.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox53.Enabled = False
        Me.TextBox53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox53.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox53.Location = New System.Drawing.Point(49, 15)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(348, 21)
        Me.TextBox53.TabIndex = 81
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(403, 15)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(29, 23)
        Me.Button19.TabIndex = 83
        Me.Button19.TabStop = False
        Me.Button19.Text = "..."
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label178.Location = New System.Drawing.Point(9, 94)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(37, 16)
        Me.Label178.TabIndex = 80
        Me.Label178.Text = "Line 3"
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label179.Location = New System.Drawing.Point(9, 68)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(37, 16)
        Me.Label179.TabIndex = 79
        Me.Label179.Text = "Line 2"
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.Location = New System.Drawing.Point(9, 42)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(37, 16)
        Me.Label180.TabIndex = 78
        Me.Label180.Text = "Line 1"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(49, 93)
        Me.TextBox54.MaxLength = 200
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(426, 20)
        Me.TextBox54.TabIndex = 77
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(49, 67)
        Me.TextBox55.MaxLength = 200
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(426, 20)
        Me.TextBox55.TabIndex = 76
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(49, 41)
        Me.TextBox56.MaxLength = 200
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(426, 20)
        Me.TextBox56.TabIndex = 75
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 10000
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.BackColor = System.Drawing.Color.Transparent
        Me.Label126.Font = New System.Drawing.Font("Arial Narrow", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.ForeColor = System.Drawing.SystemColors.Window
        Me.Label126.Location = New System.Drawing.Point(961, 62)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(136, 20)
        Me.Label126.TabIndex = 27
        Me.Label126.Text = "Active Configuration"
        '
        'TabPage23
        '
        Me.TabPage23.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage23.Controls.Add(Me.TabControl13)
        Me.TabPage23.Controls.Add(Me.Button26)
    End Sub

End Class
