Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Tab_MOR_Grouping.Size = New System.Drawing.Size(579, 141)
        Me.Tab_MOR_Grouping.TabIndex = 72
        '
        'MOR_PRN_Grouping_Tab
        '
        Me.MOR_PRN_Grouping_Tab.BackColor = System.Drawing.Color.LightYellow
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.Label6)
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.MOR_PRN_Text)
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.Label19)
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.MOR_PRN_Group_Title)
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.MOR_All_PRN_Separate)
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.MOR_Each_PRN_Separate)
        Me.MOR_PRN_Grouping_Tab.Controls.Add(Me.MOR_PRN_With_Others)
        Me.MOR_PRN_Grouping_Tab.Location = New System.Drawing.Point(4, 22)
        Me.MOR_PRN_Grouping_Tab.Name = "MOR_PRN_Grouping_Tab"
        Me.MOR_PRN_Grouping_Tab.Padding = New System.Windows.Forms.Padding(3)
        Me.MOR_PRN_Grouping_Tab.Size = New System.Drawing.Size(571, 115)
        Me.MOR_PRN_Grouping_Tab.TabIndex = 0
        Me.MOR_PRN_Grouping_Tab.Text = "PRN Grouping"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(118, 13)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "PRN Intake Times Text"
        '
        'MOR_PRN_Text
        '
        Me.MOR_PRN_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_PRN_Text.Location = New System.Drawing.Point(140, 88)
        Me.MOR_PRN_Text.MaxLength = 25
        Me.MOR_PRN_Text.Name = "MOR_PRN_Text"
        Me.MOR_PRN_Text.Size = New System.Drawing.Size(133, 21)
        Me.MOR_PRN_Text.TabIndex = 73
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(208, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(65, 16)
        Me.Label19.TabIndex = 72
        Me.Label19.Text = "Specific Title"
        '
        'MOR_PRN_Group_Title
        '
        Me.MOR_PRN_Group_Title.Location = New System.Drawing.Point(275, 20)
        Me.MOR_PRN_Group_Title.MaxLength = 60
        Me.MOR_PRN_Group_Title.Name = "MOR_PRN_Group_Title"
        Me.MOR_PRN_Group_Title.Size = New System.Drawing.Size(263, 20)
        Me.MOR_PRN_Group_Title.TabIndex = 71
        '
        'MOR_All_PRN_Separate
        '
        Me.MOR_All_PRN_Separate.AutoSize = True
        Me.MOR_All_PRN_Separate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_All_PRN_Separate.Location = New System.Drawing.Point(6, 6)
        Me.MOR_All_PRN_Separate.Name = "MOR_All_PRN_Separate"
        Me.MOR_All_PRN_Separate.Size = New System.Drawing.Size(161, 20)
        Me.MOR_All_PRN_Separate.TabIndex = 68
        Me.MOR_All_PRN_Separate.TabStop = True
        Me.MOR_All_PRN_Separate.Text = "All PRN on a Separate Page"
        Me.MOR_All_PRN_Separate.UseVisualStyleBackColor = True
        '
        'MOR_Each_PRN_Separate
        '
        Me.MOR_Each_PRN_Separate.AutoSize = True
        Me.MOR_Each_PRN_Separate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Each_PRN_Separate.Location = New System.Drawing.Point(6, 26)
        Me.MOR_Each_PRN_Separate.Name = "MOR_Each_PRN_Separate"
        Me.MOR_Each_PRN_Separate.Size = New System.Drawing.Size(174, 20)
        Me.MOR_Each_PRN_Separate.TabIndex = 69
        Me.MOR_Each_PRN_Separate.TabStop = True
        Me.MOR_Each_PRN_Separate.Text = "Each PRN on a Separate Page"
        Me.MOR_Each_PRN_Separate.UseVisualStyleBackColor = True
        '
        'MOR_PRN_With_Others
        '
        Me.MOR_PRN_With_Others.AutoSize = True
        Me.MOR_PRN_With_Others.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_PRN_With_Others.Location = New System.Drawing.Point(6, 47)
        Me.MOR_PRN_With_Others.Name = "MOR_PRN_With_Others"
        Me.MOR_PRN_With_Others.Size = New System.Drawing.Size(133, 20)
        Me.MOR_PRN_With_Others.TabIndex = 70
        Me.MOR_PRN_With_Others.TabStop = True
        Me.MOR_PRN_With_Others.Text = "PRN's with other Meds"
        Me.MOR_PRN_With_Others.UseVisualStyleBackColor = True
        '
        'TabPage44
        '
        Me.TabPage44.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage44.Controls.Add(Me.MOR_Med_Grouping)
        Me.TabPage44.Location = New System.Drawing.Point(4, 22)
        Me.TabPage44.Name = "TabPage44"
        Me.TabPage44.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage44.Size = New System.Drawing.Size(571, 115)
        Me.TabPage44.TabIndex = 1
        Me.TabPage44.Text = "SPC Process"
        '
        'MOR_Med_Grouping
        '
        Me.MOR_Med_Grouping.AutoSize = True
        Me.MOR_Med_Grouping.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Med_Grouping.Location = New System.Drawing.Point(10, 18)
        Me.MOR_Med_Grouping.Name = "MOR_Med_Grouping"
        Me.MOR_Med_Grouping.Size = New System.Drawing.Size(273, 19)
        Me.MOR_Med_Grouping.TabIndex = 71
        Me.MOR_Med_Grouping.Text = "Use Med Grouping to Print on different Pages"
        Me.MOR_Med_Grouping.UseVisualStyleBackColor = True
        '
        'MOR_Nb_Grouping
        '
        Me.MOR_Nb_Grouping.BackColor = System.Drawing.Color.LightYellow
        Me.MOR_Nb_Grouping.Controls.Add(Me.Label20)
        Me.MOR_Nb_Grouping.Controls.Add(Me.MOR_Nb_Group_Title)
        Me.MOR_Nb_Grouping.Controls.Add(Me.MOR_Non_Blister_Apply_PRN)
        Me.MOR_Nb_Grouping.Controls.Add(Me.MOR_Non_Blister_Together)
        Me.MOR_Nb_Grouping.Controls.Add(Me.MOR_Non_Blister_Each_Separate)
        Me.MOR_Nb_Grouping.Controls.Add(Me.MOR_Non_Blister_All_Separate)
        Me.MOR_Nb_Grouping.Location = New System.Drawing.Point(4, 22)
        Me.MOR_Nb_Grouping.Name = "MOR_Nb_Grouping"
        Me.MOR_Nb_Grouping.Padding = New System.Windows.Forms.Padding(3)
        Me.MOR_Nb_Grouping.Size = New System.Drawing.Size(571, 115)
        Me.MOR_Nb_Grouping.TabIndex = 2
        Me.MOR_Nb_Grouping.Text = "Non-Blister Meds Grouping"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(250, 28)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 16)
        Me.Label20.TabIndex = 74
        Me.Label20.Text = "Specific Title"
        '
        'MOR_Nb_Group_Title
        '
        Me.MOR_Nb_Group_Title.Location = New System.Drawing.Point(317, 26)
        Me.MOR_Nb_Group_Title.MaxLength = 60
        Me.MOR_Nb_Group_Title.Name = "MOR_Nb_Group_Title"
        Me.MOR_Nb_Group_Title.Size = New System.Drawing.Size(248, 20)
        Me.MOR_Nb_Group_Title.TabIndex = 73
        '
        'MOR_Non_Blister_Apply_PRN
        '
        Me.MOR_Non_Blister_Apply_PRN.AutoSize = True
        Me.MOR_Non_Blister_Apply_PRN.Location = New System.Drawing.Point(7, 75)
        Me.MOR_Non_Blister_Apply_PRN.Name = "MOR_Non_Blister_Apply_PRN"
        Me.MOR_Non_Blister_Apply_PRN.Size = New System.Drawing.Size(191, 17)
        Me.MOR_Non_Blister_Apply_PRN.TabIndex = 72
        Me.MOR_Non_Blister_Apply_PRN.Text = "Apply above settings to PRN Meds"
        Me.MOR_Non_Blister_Apply_PRN.UseVisualStyleBackColor = True
        '
        'MOR_Non_Blister_Together
        '
        Me.MOR_Non_Blister_Together.AutoSize = True
        Me.MOR_Non_Blister_Together.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Non_Blister_Together.Location = New System.Drawing.Point(6, 48)
        Me.MOR_Non_Blister_Together.Name = "MOR_Non_Blister_Together"
        Me.MOR_Non_Blister_Together.Size = New System.Drawing.Size(212, 20)
        Me.MOR_Non_Blister_Together.TabIndex = 71
        Me.MOR_Non_Blister_Together.TabStop = True
        Me.MOR_Non_Blister_Together.Text = "Keep Non-Blister Meds with other Meds"
        Me.MOR_Non_Blister_Together.UseVisualStyleBackColor = True
        '
        'MOR_Non_Blister_Each_Separate
        '
        Me.MOR_Non_Blister_Each_Separate.AutoSize = True
        Me.MOR_Non_Blister_Each_Separate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Non_Blister_Each_Separate.Location = New System.Drawing.Point(6, 27)
        Me.MOR_Non_Blister_Each_Separate.Name = "MOR_Non_Blister_Each_Separate"
        Me.MOR_Non_Blister_Each_Separate.Size = New System.Drawing.Size(232, 20)
        Me.MOR_Non_Blister_Each_Separate.TabIndex = 70
        Me.MOR_Non_Blister_Each_Separate.TabStop = True
        Me.MOR_Non_Blister_Each_Separate.Text = "Each Non-Blister Meds on a Separate Page"
        Me.MOR_Non_Blister_Each_Separate.UseVisualStyleBackColor = True
        '
        'MOR_Non_Blister_All_Separate
        '
        Me.MOR_Non_Blister_All_Separate.AutoSize = True
        Me.MOR_Non_Blister_All_Separate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Non_Blister_All_Separate.Location = New System.Drawing.Point(6, 6)
        Me.MOR_Non_Blister_All_Separate.Name = "MOR_Non_Blister_All_Separate"
        Me.MOR_Non_Blister_All_Separate.Size = New System.Drawing.Size(219, 20)
        Me.MOR_Non_Blister_All_Separate.TabIndex = 69
        Me.MOR_Non_Blister_All_Separate.TabStop = True
        Me.MOR_Non_Blister_All_Separate.Text = "All Non-Blister Meds on a Separate Page"
        Me.MOR_Non_Blister_All_Separate.UseVisualStyleBackColor = True
        '
        'TabPage49
        '
        Me.TabPage49.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage49.Controls.Add(Me.MOR_Top2_Font)
        Me.TabPage49.Controls.Add(Me.MOR_Top2_Text)
        Me.TabPage49.Controls.Add(Me.MOR_Top2_Image_Clear)
        Me.TabPage49.Controls.Add(Me.Label27)
        Me.TabPage49.Controls.Add(Me.MOR_Top2_Image)
        Me.TabPage49.Controls.Add(Me.MOR_Top2_Image_Choose)
        Me.TabPage49.Controls.Add(Me.MOR_Top_Font)
        Me.TabPage49.Controls.Add(Me.MOR_Top_Text)
        Me.TabPage49.Controls.Add(Me.MOR_Top_Image_Clear)
        Me.TabPage49.Controls.Add(Me.Label26)
        Me.TabPage49.Controls.Add(Me.MOR_Top_Image)
        Me.TabPage49.Controls.Add(Me.MOR_Top_Image_Choose)
        Me.TabPage49.Location = New System.Drawing.Point(4, 24)
        Me.TabPage49.Name = "TabPage49"
        Me.TabPage49.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage49.Size = New System.Drawing.Size(762, 435)
        Me.TabPage49.TabIndex = 0
        Me.TabPage49.Text = "Top Section"
        '
        'MOR_Top2_Font
        '
        Me.MOR_Top2_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Top2_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MOR_Top2_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top2_Font.Location = New System.Drawing.Point(709, 233)
        Me.MOR_Top2_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MOR_Top2_Font.Name = "MOR_Top2_Font"
        Me.MOR_Top2_Font.Size = New System.Drawing.Size(40, 25)
        Me.MOR_Top2_Font.TabIndex = 93
        Me.MOR_Top2_Font.TabStop = False
        Me.MOR_Top2_Font.Text = "Aa"
        Me.MOR_Top2_Font.UseVisualStyleBackColor = False
        '
        'MOR_Top2_Text
        '
        Me.MOR_Top2_Text.AllowUserToResizeColumns = False
        Me.MOR_Top2_Text.AllowUserToResizeRows = False
        Me.MOR_Top2_Text.BackgroundColor = System.Drawing.Color.Silver
        Me.MOR_Top2_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MOR_Top2_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn36})
        Me.MOR_Top2_Text.Location = New System.Drawing.Point(15, 221)
        Me.MOR_Top2_Text.Name = "MOR_Top2_Text"
        Me.MOR_Top2_Text.Size = New System.Drawing.Size(678, 115)
        Me.MOR_Top2_Text.TabIndex = 92
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn36.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn36.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MOR_Top2_Image_Clear
        '
        Me.MOR_Top2_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Top2_Image_Clear.Location = New System.Drawing.Point(628, 190)
        Me.MOR_Top2_Image_Clear.Name = "MOR_Top2_Image_Clear"
        Me.MOR_Top2_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MOR_Top2_Image_Clear.TabIndex = 88
        Me.MOR_Top2_Image_Clear.Text = "Clear"
        Me.MOR_Top2_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 193)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(48, 15)
        Me.Label27.TabIndex = 90
        Me.Label27.Text = "Image :"
        '
        'MOR_Top2_Image
        '
        Me.MOR_Top2_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MOR_Top2_Image.Enabled = False
        Me.MOR_Top2_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top2_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MOR_Top2_Image.Location = New System.Drawing.Point(63, 190)
        Me.MOR_Top2_Image.Name = "MOR_Top2_Image"
        Me.MOR_Top2_Image.Size = New System.Drawing.Size(525, 21)
        Me.MOR_Top2_Image.TabIndex = 89
        '
        'MOR_Top2_Image_Choose
        '
        Me.MOR_Top2_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Top2_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top2_Image_Choose.Location = New System.Drawing.Point(593, 190)
        Me.MOR_Top2_Image_Choose.Name = "MOR_Top2_Image_Choose"
        Me.MOR_Top2_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MOR_Top2_Image_Choose.TabIndex = 91
        Me.MOR_Top2_Image_Choose.TabStop = False
        Me.MOR_Top2_Image_Choose.Text = "..."
        Me.MOR_Top2_Image_Choose.UseVisualStyleBackColor = False
        '
        'MOR_Top_Font
        '
        Me.MOR_Top_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Top_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MOR_Top_Font.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.MOR_Top_Font.FlatAppearance.BorderSize = 2
        Me.MOR_Top_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top_Font.Location = New System.Drawing.Point(702, 65)
        Me.MOR_Top_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MOR_Top_Font.Name = "MOR_Top_Font"
        Me.MOR_Top_Font.Size = New System.Drawing.Size(40, 25)
        Me.MOR_Top_Font.TabIndex = 87
        Me.MOR_Top_Font.TabStop = False
        Me.MOR_Top_Font.Text = "Aa"
        Me.MOR_Top_Font.UseVisualStyleBackColor = False
        '
        'MOR_Top_Text
        '
        Me.MOR_Top_Text.AllowUserToResizeColumns = False
        Me.MOR_Top_Text.AllowUserToResizeRows = False
        Me.MOR_Top_Text.BackgroundColor = System.Drawing.Color.Silver
        Me.MOR_Top_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MOR_Top_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn35})
        Me.MOR_Top_Text.Location = New System.Drawing.Point(8, 53)
        Me.MOR_Top_Text.Name = "MOR_Top_Text"
        Me.MOR_Top_Text.Size = New System.Drawing.Size(678, 116)
        Me.MOR_Top_Text.TabIndex = 86
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn35.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn35.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MOR_Top_Image_Clear
        '
        Me.MOR_Top_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Top_Image_Clear.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.MOR_Top_Image_Clear.FlatAppearance.BorderSize = 2
        Me.MOR_Top_Image_Clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MOR_Top_Image_Clear.Name = "MOR_Top_Image_Clear"
        Me.MOR_Top_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MOR_Top_Image_Clear.TabIndex = 25
        Me.MOR_Top_Image_Clear.Text = "Clear"
        Me.MOR_Top_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 15)
        Me.Label26.TabIndex = 72
        Me.Label26.Text = "Image :"
        '
        'MOR_Top_Image
        '
        Me.MOR_Top_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MOR_Top_Image.Enabled = False
        Me.MOR_Top_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MOR_Top_Image.Location = New System.Drawing.Point(56, 22)
        Me.MOR_Top_Image.Name = "MOR_Top_Image"
        Me.MOR_Top_Image.Size = New System.Drawing.Size(525, 21)
        Me.MOR_Top_Image.TabIndex = 71
        '
        'MOR_Top_Image_Choose
        '
        Me.MOR_Top_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Top_Image_Choose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MOR_Top_Image_Choose.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.MOR_Top_Image_Choose.FlatAppearance.BorderSize = 2
        Me.MOR_Top_Image_Choose.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Top_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MOR_Top_Image_Choose.Name = "MOR_Top_Image_Choose"
        Me.MOR_Top_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MOR_Top_Image_Choose.TabIndex = 73
        Me.MOR_Top_Image_Choose.TabStop = False
        Me.MOR_Top_Image_Choose.Text = "..."
        Me.MOR_Top_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage51
        '
        Me.TabPage51.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage51.Controls.Add(Me.MOR_Sig_Font)
        Me.TabPage51.Controls.Add(Me.MOR_Sig_Text)
        Me.TabPage51.Controls.Add(Me.MOR_Sig_Image_Clear)
        Me.TabPage51.Controls.Add(Me.Label28)
        Me.TabPage51.Controls.Add(Me.MOR_Sig_Image)
        Me.TabPage51.Controls.Add(Me.MOR_Sig_Image_Choose)
        Me.TabPage51.Location = New System.Drawing.Point(4, 24)
        Me.TabPage51.Name = "TabPage51"
        Me.TabPage51.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage51.Size = New System.Drawing.Size(762, 435)
        Me.TabPage51.TabIndex = 1
        Me.TabPage51.Text = "Signatures"
        '
        'MOR_Sig_Font
        '
        Me.MOR_Sig_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Sig_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MOR_Sig_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Sig_Font.Location = New System.Drawing.Point(702, 65)
        Me.MOR_Sig_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MOR_Sig_Font.Name = "MOR_Sig_Font"
        Me.MOR_Sig_Font.Size = New System.Drawing.Size(40, 25)
        Me.MOR_Sig_Font.TabIndex = 88
        Me.MOR_Sig_Font.TabStop = False
        Me.MOR_Sig_Font.Text = "Aa"
        Me.MOR_Sig_Font.UseVisualStyleBackColor = False
        '
        'MOR_Sig_Text
        '
        Me.MOR_Sig_Text.AllowUserToResizeColumns = False
        Me.MOR_Sig_Text.AllowUserToResizeRows = False
        Me.MOR_Sig_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MOR_Sig_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn37})
        Me.MOR_Sig_Text.Location = New System.Drawing.Point(8, 53)
        Me.MOR_Sig_Text.Name = "MOR_Sig_Text"
        Me.MOR_Sig_Text.Size = New System.Drawing.Size(678, 115)
        Me.MOR_Sig_Text.TabIndex = 87
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn37.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn37.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MOR_Sig_Image_Clear
        '
        Me.MOR_Sig_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Sig_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MOR_Sig_Image_Clear.Name = "MOR_Sig_Image_Clear"
        Me.MOR_Sig_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MOR_Sig_Image_Clear.TabIndex = 74
        Me.MOR_Sig_Image_Clear.Text = "Clear"
        Me.MOR_Sig_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 25)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(48, 15)
        Me.Label28.TabIndex = 76
        Me.Label28.Text = "Image :"
        '
        'MOR_Sig_Image
        '
        Me.MOR_Sig_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MOR_Sig_Image.Enabled = False
        Me.MOR_Sig_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Sig_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MOR_Sig_Image.Location = New System.Drawing.Point(56, 22)
        Me.MOR_Sig_Image.Name = "MOR_Sig_Image"
        Me.MOR_Sig_Image.Size = New System.Drawing.Size(525, 21)
        Me.MOR_Sig_Image.TabIndex = 75
        '
        'MOR_Sig_Image_Choose
        '
        Me.MOR_Sig_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Sig_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Sig_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MOR_Sig_Image_Choose.Name = "MOR_Sig_Image_Choose"
        Me.MOR_Sig_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MOR_Sig_Image_Choose.TabIndex = 77
        Me.MOR_Sig_Image_Choose.TabStop = False
        Me.MOR_Sig_Image_Choose.Text = "..."
        Me.MOR_Sig_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage64
        '
        Me.TabPage64.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage64.Controls.Add(Me.MOR_Allergy_Section)
        Me.TabPage64.Controls.Add(Me.Label29)
        Me.TabPage64.Controls.Add(Me.Label30)
        Me.TabPage64.Controls.Add(Me.Label31)
        Me.TabPage64.Controls.Add(Me.MOR_Allergies_3)
        Me.TabPage64.Controls.Add(Me.MOR_Allergies_2)
        Me.TabPage64.Controls.Add(Me.MOR_Allergies_1)
        Me.TabPage64.Controls.Add(Me.PictureBox8)
        Me.TabPage64.Location = New System.Drawing.Point(4, 24)
        Me.TabPage64.Name = "TabPage64"
        Me.TabPage64.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage64.Size = New System.Drawing.Size(762, 435)
        Me.TabPage64.TabIndex = 2
        Me.TabPage64.Text = "Allergies / Diag / Other"
        '
        'MOR_Allergy_Section
        '
        Me.MOR_Allergy_Section.AutoSize = True
        Me.MOR_Allergy_Section.Location = New System.Drawing.Point(80, 16)
        Me.MOR_Allergy_Section.Name = "MOR_Allergy_Section"
        Me.MOR_Allergy_Section.Size = New System.Drawing.Size(493, 19)
        Me.MOR_Allergy_Section.TabIndex = 71
        Me.MOR_Allergy_Section.Text = "Include Allergy Section with Patient Data if available or Default Values below ot" &
    "herwise"
        Me.MOR_Allergy_Section.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(13, 101)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(61, 16)
        Me.Label29.TabIndex = 69
        Me.Label29.Text = "Diet / Other"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(13, 75)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 16)
        Me.Label30.TabIndex = 68
        Me.Label30.Text = "Diagnosis"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(13, 49)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(54, 16)
        Me.Label31.TabIndex = 67
        Me.Label31.Text = "Allergies :"
        '
        'MOR_Allergies_3
        '
        Me.MOR_Allergies_3.Location = New System.Drawing.Point(80, 100)
        Me.MOR_Allergies_3.MaxLength = 200
        Me.MOR_Allergies_3.Name = "MOR_Allergies_3"
        Me.MOR_Allergies_3.Size = New System.Drawing.Size(664, 21)
        Me.MOR_Allergies_3.TabIndex = 66
        '
        'MOR_Allergies_2
        '
        Me.MOR_Allergies_2.Location = New System.Drawing.Point(80, 74)
        Me.MOR_Allergies_2.MaxLength = 200
        Me.MOR_Allergies_2.Name = "MOR_Allergies_2"
        Me.MOR_Allergies_2.Size = New System.Drawing.Size(664, 21)
        Me.MOR_Allergies_2.TabIndex = 65
        '
        'MOR_Allergies_1
        '
        Me.MOR_Allergies_1.Location = New System.Drawing.Point(80, 48)
        Me.MOR_Allergies_1.MaxLength = 200
        Me.MOR_Allergies_1.Name = "MOR_Allergies_1"
        Me.MOR_Allergies_1.Size = New System.Drawing.Size(664, 21)
        Me.MOR_Allergies_1.TabIndex = 64
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.LightYellow
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox8.ErrorImage = Nothing
        Me.PictureBox8.Image = My.Resources.Resources.info
        Me.PictureBox8.InitialImage = Nothing
        Me.PictureBox8.Location = New System.Drawing.Point(519, 16)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 15
        Me.PictureBox8.TabStop = False
        '
        'TabPage83
        '
        Me.TabPage83.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage83.Controls.Add(Me.MOR_Bot_Font)
        Me.TabPage83.Controls.Add(Me.MOR_Bot_Text)
        Me.TabPage83.Controls.Add(Me.MOR_Bot_Image_Clear)
        Me.TabPage83.Controls.Add(Me.Label32)
        Me.TabPage83.Controls.Add(Me.MOR_Bot_Image)
        Me.TabPage83.Controls.Add(Me.MOR_Bot_Image_Choose)
        Me.TabPage83.Location = New System.Drawing.Point(4, 24)
        Me.TabPage83.Name = "TabPage83"
        Me.TabPage83.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage83.Size = New System.Drawing.Size(762, 435)
        Me.TabPage83.TabIndex = 4
        Me.TabPage83.Text = "Bottom Section"
        '
        'MOR_Bot_Font
        '
        Me.MOR_Bot_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Bot_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MOR_Bot_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Bot_Font.Location = New System.Drawing.Point(702, 65)
        Me.MOR_Bot_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MOR_Bot_Font.Name = "MOR_Bot_Font"
        Me.MOR_Bot_Font.Size = New System.Drawing.Size(40, 25)
        Me.MOR_Bot_Font.TabIndex = 86
        Me.MOR_Bot_Font.TabStop = False
        Me.MOR_Bot_Font.Text = "Aa"
        Me.MOR_Bot_Font.UseVisualStyleBackColor = False
        '
        'MOR_Bot_Text
        '
        Me.MOR_Bot_Text.AllowUserToResizeColumns = False
        Me.MOR_Bot_Text.AllowUserToResizeRows = False
        Me.MOR_Bot_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MOR_Bot_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn38})
        Me.MOR_Bot_Text.Location = New System.Drawing.Point(8, 53)
        Me.MOR_Bot_Text.Name = "MOR_Bot_Text"
        Me.MOR_Bot_Text.Size = New System.Drawing.Size(678, 115)
        Me.MOR_Bot_Text.TabIndex = 85
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn38.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn38.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MOR_Bot_Image_Clear
        '
        Me.MOR_Bot_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Bot_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MOR_Bot_Image_Clear.Name = "MOR_Bot_Image_Clear"
        Me.MOR_Bot_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MOR_Bot_Image_Clear.TabIndex = 74
        Me.MOR_Bot_Image_Clear.Text = "Clear"
        Me.MOR_Bot_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 25)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(48, 15)
        Me.Label32.TabIndex = 82
        Me.Label32.Text = "Image :"
        '
        'MOR_Bot_Image
        '
        Me.MOR_Bot_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MOR_Bot_Image.Enabled = False
        Me.MOR_Bot_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Bot_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MOR_Bot_Image.Location = New System.Drawing.Point(56, 22)
        Me.MOR_Bot_Image.Name = "MOR_Bot_Image"
        Me.MOR_Bot_Image.Size = New System.Drawing.Size(525, 21)
        Me.MOR_Bot_Image.TabIndex = 81
        '
        'MOR_Bot_Image_Choose
        '
        Me.MOR_Bot_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Bot_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Bot_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MOR_Bot_Image_Choose.Name = "MOR_Bot_Image_Choose"
        Me.MOR_Bot_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MOR_Bot_Image_Choose.TabIndex = 83
        Me.MOR_Bot_Image_Choose.TabStop = False
        Me.MOR_Bot_Image_Choose.Text = "..."
        Me.MOR_Bot_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage88
        '
        Me.TabPage88.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage88.Controls.Add(Me.MOR_Final_ImageHeight_Lbl)
        Me.TabPage88.Controls.Add(Me.MOR_Final_ImageHeight)
        Me.TabPage88.Controls.Add(Me.MOR_Final_PRN_Only)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Next_Page)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Cnt3)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Cnt2)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Cnt1)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Image_Clear)
        Me.TabPage88.Controls.Add(Me.Label34)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Image)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Image_Choose)
        Me.TabPage88.Controls.Add(Me.Label35)
        Me.TabPage88.Controls.Add(Me.Label36)
        Me.TabPage88.Controls.Add(Me.Label37)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Text3)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Text2)
        Me.TabPage88.Controls.Add(Me.MOR_Final_Text1)
        Me.TabPage88.Location = New System.Drawing.Point(4, 24)
        Me.TabPage88.Name = "TabPage88"
        Me.TabPage88.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage88.Size = New System.Drawing.Size(762, 435)
        Me.TabPage88.TabIndex = 5
        Me.TabPage88.Text = "Final Page"
        '
        'MOR_Final_ImageHeight_Lbl
        '
        Me.MOR_Final_ImageHeight_Lbl.AutoSize = True
        Me.MOR_Final_ImageHeight_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Final_ImageHeight_Lbl.Location = New System.Drawing.Point(263, 120)
        Me.MOR_Final_ImageHeight_Lbl.Name = "MOR_Final_ImageHeight_Lbl"
        Me.MOR_Final_ImageHeight_Lbl.Size = New System.Drawing.Size(183, 15)
        Me.MOR_Final_ImageHeight_Lbl.TabIndex = 100
        Me.MOR_Final_ImageHeight_Lbl.Text = "Image Height ( 100ths if inches )"
        '
        'MOR_Final_ImageHeight
        '
        Me.MOR_Final_ImageHeight.Location = New System.Drawing.Point(452, 120)
        Me.MOR_Final_ImageHeight.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.MOR_Final_ImageHeight.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MOR_Final_ImageHeight.Name = "MOR_Final_ImageHeight"
        Me.MOR_Final_ImageHeight.Size = New System.Drawing.Size(45, 21)
        Me.MOR_Final_ImageHeight.TabIndex = 99
        Me.MOR_Final_ImageHeight.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'MOR_Final_PRN_Only
        '
        Me.MOR_Final_PRN_Only.AutoSize = True
        Me.MOR_Final_PRN_Only.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Final_PRN_Only.Location = New System.Drawing.Point(6, 141)
        Me.MOR_Final_PRN_Only.Name = "MOR_Final_PRN_Only"
        Me.MOR_Final_PRN_Only.Size = New System.Drawing.Size(190, 19)
        Me.MOR_Final_PRN_Only.TabIndex = 98
        Me.MOR_Final_PRN_Only.Text = "Print Only if PRN's are present"
        Me.MOR_Final_PRN_Only.UseVisualStyleBackColor = True
        '
        'MOR_Final_Next_Page
        '
        Me.MOR_Final_Next_Page.AutoSize = True
        Me.MOR_Final_Next_Page.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Final_Next_Page.Location = New System.Drawing.Point(6, 120)
        Me.MOR_Final_Next_Page.Name = "MOR_Final_Next_Page"
        Me.MOR_Final_Next_Page.Size = New System.Drawing.Size(174, 19)
        Me.MOR_Final_Next_Page.TabIndex = 97
        Me.MOR_Final_Next_Page.Text = "Always Print on Blank Page"
        Me.MOR_Final_Next_Page.UseVisualStyleBackColor = True
        '
        'MOR_Final_Cnt3
        '
        Me.MOR_Final_Cnt3.Location = New System.Drawing.Point(622, 89)
        Me.MOR_Final_Cnt3.Name = "MOR_Final_Cnt3"
        Me.MOR_Final_Cnt3.Size = New System.Drawing.Size(45, 21)
        Me.MOR_Final_Cnt3.TabIndex = 96
        '
        'MOR_Final_Cnt2
        '
        Me.MOR_Final_Cnt2.Location = New System.Drawing.Point(622, 64)
        Me.MOR_Final_Cnt2.Name = "MOR_Final_Cnt2"
        Me.MOR_Final_Cnt2.Size = New System.Drawing.Size(45, 21)
        Me.MOR_Final_Cnt2.TabIndex = 95
        '
        'MOR_Final_Cnt1
        '
        Me.MOR_Final_Cnt1.Location = New System.Drawing.Point(623, 40)
        Me.MOR_Final_Cnt1.Name = "MOR_Final_Cnt1"
        Me.MOR_Final_Cnt1.Size = New System.Drawing.Size(45, 21)
        Me.MOR_Final_Cnt1.TabIndex = 94
        '
        'MOR_Final_Image_Clear
        '
        Me.MOR_Final_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Final_Image_Clear.Location = New System.Drawing.Point(659, 11)
        Me.MOR_Final_Image_Clear.Name = "MOR_Final_Image_Clear"
        Me.MOR_Final_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MOR_Final_Image_Clear.TabIndex = 84
        Me.MOR_Final_Image_Clear.Text = "Clear"
        Me.MOR_Final_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(1, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(52, 16)
        Me.Label34.TabIndex = 92
        Me.Label34.Text = "Image :"
        '
        'MOR_Final_Image
        '
        Me.MOR_Final_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MOR_Final_Image.Enabled = False
        Me.MOR_Final_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Final_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MOR_Final_Image.Location = New System.Drawing.Point(54, 11)
        Me.MOR_Final_Image.Name = "MOR_Final_Image"
        Me.MOR_Final_Image.Size = New System.Drawing.Size(561, 21)
        Me.MOR_Final_Image.TabIndex = 91
        '
        'MOR_Final_Image_Choose
        '
        Me.MOR_Final_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MOR_Final_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MOR_Final_Image_Choose.Location = New System.Drawing.Point(623, 11)
        Me.MOR_Final_Image_Choose.Name = "MOR_Final_Image_Choose"
        Me.MOR_Final_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MOR_Final_Image_Choose.TabIndex = 93
        Me.MOR_Final_Image_Choose.TabStop = False
        Me.MOR_Final_Image_Choose.Text = "..."
        Me.MOR_Final_Image_Choose.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(3, 91)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(43, 16)
        Me.Label35.TabIndex = 90
        Me.Label35.Text = "Line 3"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(3, 67)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(43, 16)
        Me.Label36.TabIndex = 89
        Me.Label36.Text = "Line 2"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(3, 42)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(43, 16)
        Me.Label37.TabIndex = 88
        Me.Label37.Text = "Line 1"
        '
        'MOR_Final_Text3
        '
        Me.MOR_Final_Text3.Location = New System.Drawing.Point(54, 89)
        Me.MOR_Final_Text3.MaxLength = 200
        Me.MOR_Final_Text3.Name = "MOR_Final_Text3"
        Me.MOR_Final_Text3.Size = New System.Drawing.Size(561, 21)
        Me.MOR_Final_Text3.TabIndex = 87
        '
        'MOR_Final_Text2
        '
        Me.MOR_Final_Text2.Location = New System.Drawing.Point(54, 64)
        Me.MOR_Final_Text2.MaxLength = 200
        Me.MOR_Final_Text2.Name = "MOR_Final_Text2"
        Me.MOR_Final_Text2.Size = New System.Drawing.Size(561, 21)
        Me.MOR_Final_Text2.TabIndex = 86
        '
        'MOR_Final_Text1
        '
        Me.MOR_Final_Text1.Location = New System.Drawing.Point(54, 40)
        Me.MOR_Final_Text1.MaxLength = 200
        Me.MOR_Final_Text1.Name = "MOR_Final_Text1"
        Me.MOR_Final_Text1.Size = New System.Drawing.Size(561, 21)
        Me.MOR_Final_Text1.TabIndex = 85
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.TabControl11)
        Me.TabPage3.Controls.Add(Me.MDC_Preview_Button)
        Me.TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage3.Location = New System.Drawing.Point(134, 4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(783, 512)
        Me.TabPage3.TabIndex = 13
        Me.TabPage3.Text = "Delivery Checklist"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(192, 20)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "Medication Delivery Checklist"
        '
        'TabControl11
        '
        Me.TabControl11.Controls.Add(Me.TabPage61)
        Me.TabControl11.Controls.Add(Me.TabPage62)
        Me.TabControl11.Controls.Add(Me.TabPage63)
        Me.TabControl11.Location = New System.Drawing.Point(5, 51)
        Me.TabControl11.Name = "TabControl11"
        Me.TabControl11.SelectedIndex = 0
        Me.TabControl11.Size = New System.Drawing.Size(770, 333)
        Me.TabControl11.TabIndex = 82
        '
        'TabPage61
        '
        Me.TabPage61.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage61.Controls.Add(Me.Label249)
        Me.TabPage61.Controls.Add(Me.MDC_Report_Width)
        Me.TabPage61.Controls.Add(Me.Label243)
        Me.TabPage61.Controls.Add(Me.MDC_In_Fields)
        Me.TabPage61.Controls.Add(Me.MDC_Avail_Fields)
        Me.TabPage61.Controls.Add(Me.Label244)
        Me.TabPage61.Controls.Add(Me.Label245)
        Me.TabPage61.Controls.Add(Me.MDC_Field_down)
        Me.TabPage61.Controls.Add(Me.MDC_Field_Up)
        Me.TabPage61.Controls.Add(Me.MDC_Field_Remove)
        Me.TabPage61.Controls.Add(Me.MDC_Field_Insert)
        Me.TabPage61.Controls.Add(Me.MDC_Patient_Address)
        Me.TabPage61.Controls.Add(Me.MDC_Split_Patient)
        Me.TabPage61.Controls.Add(Me.MDC_Automatic)
        Me.TabPage61.Location = New System.Drawing.Point(4, 22)
        Me.TabPage61.Name = "TabPage61"
        Me.TabPage61.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage61.Size = New System.Drawing.Size(762, 307)
        Me.TabPage61.TabIndex = 5
        Me.TabPage61.Text = "Report Options"
        '
        'Label249
        '
        Me.Label249.AutoSize = True
        Me.Label249.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label249.Location = New System.Drawing.Point(318, 71)
        Me.Label249.Name = "Label249"
        Me.Label249.Size = New System.Drawing.Size(151, 13)
        Me.Label249.TabIndex = 118
        Me.Label249.Text = "( Max Width Suggested : 800 )"
        '
        'MDC_Report_Width
        '
        Me.MDC_Report_Width.AutoSize = True
        Me.MDC_Report_Width.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Report_Width.Location = New System.Drawing.Point(408, 87)
        Me.MDC_Report_Width.Name = "MDC_Report_Width"
        Me.MDC_Report_Width.Size = New System.Drawing.Size(92, 16)
        Me.MDC_Report_Width.TabIndex = 117
        Me.MDC_Report_Width.Text = "Report Fields"
        '
        'Label243
        '
        Me.Label243.AutoSize = True
        Me.Label243.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label243.Location = New System.Drawing.Point(321, 87)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(88, 16)
        Me.Label243.TabIndex = 116
        Me.Label243.Text = "Total Width :"
        '
        'MDC_In_Fields
        '
        Me.MDC_In_Fields.AllowUserToAddRows = False
        Me.MDC_In_Fields.AllowUserToDeleteRows = False
        Me.MDC_In_Fields.AllowUserToResizeColumns = False
        Me.MDC_In_Fields.AllowUserToResizeRows = False
        Me.MDC_In_Fields.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.MDC_In_Fields.BackgroundColor = System.Drawing.Color.White
        Me.MDC_In_Fields.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MDC_In_Fields.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.MDC_In_Fields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MDC_In_Fields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MDC_In_Fields.DefaultCellStyle = DataGridViewCellStyle2
        Me.MDC_In_Fields.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.MDC_In_Fields.Location = New System.Drawing.Point(65, 107)
        Me.MDC_In_Fields.MultiSelect = False
        Me.MDC_In_Fields.Name = "MDC_In_Fields"
        Me.MDC_In_Fields.RowHeadersVisible = False
        Me.MDC_In_Fields.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MDC_In_Fields.Size = New System.Drawing.Size(434, 189)
        Me.MDC_In_Fields.TabIndex = 115
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "Ordre"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.Visible = False
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn27.HeaderText = "Field Name"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.Width = 85
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn28.HeaderText = "Width"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.Width = 60
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn29.HeaderText = "Font"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.Width = 53
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn30.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.Width = 52
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn31.HeaderText = "Style"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        '
        'MDC_Avail_Fields
        '
        Me.MDC_Avail_Fields.AllowUserToAddRows = False
        Me.MDC_Avail_Fields.AllowUserToDeleteRows = False
        Me.MDC_Avail_Fields.AllowUserToResizeColumns = False
        Me.MDC_Avail_Fields.AllowUserToResizeRows = False
        Me.MDC_Avail_Fields.BackgroundColor = System.Drawing.Color.White
        Me.MDC_Avail_Fields.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.MDC_Avail_Fields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.MDC_Avail_Fields.ColumnHeadersVisible = False
        Me.MDC_Avail_Fields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn32})
        Me.MDC_Avail_Fields.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.MDC_Avail_Fields.GridColor = System.Drawing.Color.White
        Me.MDC_Avail_Fields.Location = New System.Drawing.Point(568, 107)
        Me.MDC_Avail_Fields.MultiSelect = False
        Me.MDC_Avail_Fields.Name = "MDC_Avail_Fields"
        Me.MDC_Avail_Fields.RowHeadersVisible = False
        Me.MDC_Avail_Fields.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MDC_Avail_Fields.Size = New System.Drawing.Size(159, 189)
        Me.MDC_Avail_Fields.TabIndex = 114
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn32.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn32.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Label244
        '
        Me.Label244.AutoSize = True
        Me.Label244.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label244.Location = New System.Drawing.Point(64, 88)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(125, 16)
        Me.Label244.TabIndex = 113
        Me.Label244.Text = "Medication Details"
        '
        'Label245
        '
        Me.Label245.AutoSize = True
        Me.Label245.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label245.Location = New System.Drawing.Point(565, 88)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(110, 16)
        Me.Label245.TabIndex = 112
        Me.Label245.Text = "Available Fields"
        '
        'MDC_Field_down
        '
        Me.MDC_Field_down.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Field_down.Location = New System.Drawing.Point(6, 197)
        Me.MDC_Field_down.Name = "MDC_Field_down"
        Me.MDC_Field_down.Size = New System.Drawing.Size(51, 23)
        Me.MDC_Field_down.TabIndex = 111
        Me.MDC_Field_down.Text = "Down"
        Me.MDC_Field_down.UseVisualStyleBackColor = False
        '
        'MDC_Field_Up
        '
        Me.MDC_Field_Up.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Field_Up.Location = New System.Drawing.Point(6, 168)
        Me.MDC_Field_Up.Name = "MDC_Field_Up"
        Me.MDC_Field_Up.Size = New System.Drawing.Size(51, 23)
        Me.MDC_Field_Up.TabIndex = 110
        Me.MDC_Field_Up.Text = "Up"
        Me.MDC_Field_Up.UseVisualStyleBackColor = False
        '
        'MDC_Field_Remove
        '
        Me.MDC_Field_Remove.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Field_Remove.Location = New System.Drawing.Point(505, 164)
        Me.MDC_Field_Remove.Name = "MDC_Field_Remove"
        Me.MDC_Field_Remove.Size = New System.Drawing.Size(54, 23)
        Me.MDC_Field_Remove.TabIndex = 109
        Me.MDC_Field_Remove.Text = "==>"
        Me.MDC_Field_Remove.UseVisualStyleBackColor = False
        '
        'MDC_Field_Insert
        '
        Me.MDC_Field_Insert.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Field_Insert.Location = New System.Drawing.Point(505, 193)
        Me.MDC_Field_Insert.Name = "MDC_Field_Insert"
        Me.MDC_Field_Insert.Size = New System.Drawing.Size(54, 23)
        Me.MDC_Field_Insert.TabIndex = 108
        Me.MDC_Field_Insert.Text = "<=="
        Me.MDC_Field_Insert.UseVisualStyleBackColor = False
        '
        'MDC_Patient_Address
        '
        Me.MDC_Patient_Address.AutoSize = True
        Me.MDC_Patient_Address.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MDC_Patient_Address.Location = New System.Drawing.Point(254, 15)
        Me.MDC_Patient_Address.Name = "MDC_Patient_Address"
        Me.MDC_Patient_Address.Size = New System.Drawing.Size(118, 17)
        Me.MDC_Patient_Address.TabIndex = 80
        Me.MDC_Patient_Address.Text = "Print Patient Adress"
        Me.MDC_Patient_Address.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MDC_Patient_Address.UseVisualStyleBackColor = True
        '
        'MDC_Split_Patient
        '
        Me.MDC_Split_Patient.AutoSize = True
        Me.MDC_Split_Patient.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MDC_Split_Patient.Location = New System.Drawing.Point(6, 38)
        Me.MDC_Split_Patient.Name = "MDC_Split_Patient"
        Me.MDC_Split_Patient.Size = New System.Drawing.Size(154, 17)
        Me.MDC_Split_Patient.TabIndex = 79
        Me.MDC_Split_Patient.Text = "Split page for Every Patient"
        Me.MDC_Split_Patient.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MDC_Split_Patient.UseVisualStyleBackColor = True
        '
        'MDC_Automatic
        '
        Me.MDC_Automatic.AutoSize = True
        Me.MDC_Automatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MDC_Automatic.Location = New System.Drawing.Point(6, 15)
        Me.MDC_Automatic.Name = "MDC_Automatic"
        Me.MDC_Automatic.Size = New System.Drawing.Size(170, 17)
        Me.MDC_Automatic.TabIndex = 16
        Me.MDC_Automatic.Text = "Automatically Print after Labels"
        Me.MDC_Automatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MDC_Automatic.UseVisualStyleBackColor = True
        '
        'TabPage62
        '
        Me.TabPage62.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage62.Controls.Add(Me.MDC_Top_Font_Choose)
        Me.TabPage62.Controls.Add(Me.MDC_Top_Text)
        Me.TabPage62.Controls.Add(Me.MDC_Top_Image_Clear)
        Me.TabPage62.Controls.Add(Me.Label109)
        Me.TabPage62.Controls.Add(Me.MDC_Top_Image)
        Me.TabPage62.Controls.Add(Me.MDC_Top_Image_Choose)
        Me.TabPage62.Location = New System.Drawing.Point(4, 22)
        Me.TabPage62.Name = "TabPage62"
        Me.TabPage62.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage62.Size = New System.Drawing.Size(762, 307)
        Me.TabPage62.TabIndex = 0
        Me.TabPage62.Text = "Top Section"
        '
        'MDC_Top_Font_Choose
        '
        Me.MDC_Top_Font_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Top_Font_Choose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MDC_Top_Font_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Top_Font_Choose.Location = New System.Drawing.Point(702, 65)
        Me.MDC_Top_Font_Choose.Margin = New System.Windows.Forms.Padding(0)
        Me.MDC_Top_Font_Choose.Name = "MDC_Top_Font_Choose"
        Me.MDC_Top_Font_Choose.Size = New System.Drawing.Size(40, 25)
        Me.MDC_Top_Font_Choose.TabIndex = 92
        Me.MDC_Top_Font_Choose.TabStop = False
        Me.MDC_Top_Font_Choose.Text = "Aa"
        Me.MDC_Top_Font_Choose.UseVisualStyleBackColor = False
        '
        'MDC_Top_Text
        '
        Me.MDC_Top_Text.AllowUserToResizeColumns = False
        Me.MDC_Top_Text.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MDC_Top_Text.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
    End Sub

End Class
