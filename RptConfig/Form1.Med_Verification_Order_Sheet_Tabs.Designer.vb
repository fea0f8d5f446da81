Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim DataGridViewCellStyle73 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle74 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MDC_Top_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MDC_Top_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn12})
        DataGridViewCellStyle73.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle73.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle73.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle73.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle73.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle73.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MDC_Top_Text.DefaultCellStyle = DataGridViewCellStyle73
        Me.MDC_Top_Text.Location = New System.Drawing.Point(8, 53)
        Me.MDC_Top_Text.Name = "MDC_Top_Text"
        Me.MDC_Top_Text.Size = New System.Drawing.Size(678, 223)
        Me.MDC_Top_Text.TabIndex = 75
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MDC_Top_Image_Clear
        '
        Me.MDC_Top_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Top_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MDC_Top_Image_Clear.Name = "MDC_Top_Image_Clear"
        Me.MDC_Top_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MDC_Top_Image_Clear.TabIndex = 25
        Me.MDC_Top_Image_Clear.Text = "Clear"
        Me.MDC_Top_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(6, 25)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(42, 13)
        Me.Label109.TabIndex = 72
        Me.Label109.Text = "Image :"
        '
        'MDC_Top_Image
        '
        Me.MDC_Top_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MDC_Top_Image.Enabled = False
        Me.MDC_Top_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Top_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MDC_Top_Image.Location = New System.Drawing.Point(56, 22)
        Me.MDC_Top_Image.Name = "MDC_Top_Image"
        Me.MDC_Top_Image.Size = New System.Drawing.Size(525, 21)
        Me.MDC_Top_Image.TabIndex = 71
        '
        'MDC_Top_Image_Choose
        '
        Me.MDC_Top_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Top_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Top_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MDC_Top_Image_Choose.Name = "MDC_Top_Image_Choose"
        Me.MDC_Top_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MDC_Top_Image_Choose.TabIndex = 73
        Me.MDC_Top_Image_Choose.TabStop = False
        Me.MDC_Top_Image_Choose.Text = "..."
        Me.MDC_Top_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage63
        '
        Me.TabPage63.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage63.Controls.Add(Me.MDC_Bot_Font_Choose)
        Me.TabPage63.Controls.Add(Me.MDC_Bot_Text)
        Me.TabPage63.Controls.Add(Me.MDC_Bot_Image_Clear)
        Me.TabPage63.Controls.Add(Me.Label110)
        Me.TabPage63.Controls.Add(Me.MDC_Bot_Image)
        Me.TabPage63.Controls.Add(Me.MDC_Bot_Image_Choose)
        Me.TabPage63.Location = New System.Drawing.Point(4, 22)
        Me.TabPage63.Name = "TabPage63"
        Me.TabPage63.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage63.Size = New System.Drawing.Size(762, 307)
        Me.TabPage63.TabIndex = 4
        Me.TabPage63.Text = "Bottom Section"
        '
        'MDC_Bot_Font_Choose
        '
        Me.MDC_Bot_Font_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Bot_Font_Choose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MDC_Bot_Font_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Bot_Font_Choose.Location = New System.Drawing.Point(702, 65)
        Me.MDC_Bot_Font_Choose.Margin = New System.Windows.Forms.Padding(0)
        Me.MDC_Bot_Font_Choose.Name = "MDC_Bot_Font_Choose"
        Me.MDC_Bot_Font_Choose.Size = New System.Drawing.Size(40, 25)
        Me.MDC_Bot_Font_Choose.TabIndex = 92
        Me.MDC_Bot_Font_Choose.TabStop = False
        Me.MDC_Bot_Font_Choose.Text = "Aa"
        Me.MDC_Bot_Font_Choose.UseVisualStyleBackColor = False
        '
        'MDC_Bot_Text
        '
        Me.MDC_Bot_Text.AllowUserToResizeColumns = False
        Me.MDC_Bot_Text.AllowUserToResizeRows = False
        DataGridViewCellStyle74.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle74.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle74.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle74.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle74.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle74.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MDC_Bot_Text.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle74
        Me.MDC_Bot_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MDC_Bot_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13})
        DataGridViewCellStyle75.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle75.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle75.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle75.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle75.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle75.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle75.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MDC_Bot_Text.DefaultCellStyle = DataGridViewCellStyle75
        Me.MDC_Bot_Text.Location = New System.Drawing.Point(8, 53)
        Me.MDC_Bot_Text.Name = "MDC_Bot_Text"
        Me.MDC_Bot_Text.Size = New System.Drawing.Size(678, 223)
        Me.MDC_Bot_Text.TabIndex = 84
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn13.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MDC_Bot_Image_Clear
        '
        Me.MDC_Bot_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Bot_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MDC_Bot_Image_Clear.Name = "MDC_Bot_Image_Clear"
        Me.MDC_Bot_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MDC_Bot_Image_Clear.TabIndex = 74
        Me.MDC_Bot_Image_Clear.Text = "Clear"
        Me.MDC_Bot_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(6, 25)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(42, 13)
        Me.Label110.TabIndex = 82
        Me.Label110.Text = "Image :"
        '
        'MDC_Bot_Image
        '
        Me.MDC_Bot_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MDC_Bot_Image.Enabled = False
        Me.MDC_Bot_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Bot_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MDC_Bot_Image.Location = New System.Drawing.Point(56, 22)
        Me.MDC_Bot_Image.Name = "MDC_Bot_Image"
        Me.MDC_Bot_Image.Size = New System.Drawing.Size(525, 21)
        Me.MDC_Bot_Image.TabIndex = 81
        '
        'MDC_Bot_Image_Choose
        '
        Me.MDC_Bot_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MDC_Bot_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MDC_Bot_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MDC_Bot_Image_Choose.Name = "MDC_Bot_Image_Choose"
        Me.MDC_Bot_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MDC_Bot_Image_Choose.TabIndex = 83
        Me.MDC_Bot_Image_Choose.TabStop = False
        Me.MDC_Bot_Image_Choose.Text = "..."
        Me.MDC_Bot_Image_Choose.UseVisualStyleBackColor = False
        '
        'MDC_Preview_Button
        '
        Me.MDC_Preview_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MDC_Preview_Button.Location = New System.Drawing.Point(677, 20)
        Me.MDC_Preview_Button.Name = "MDC_Preview_Button"
        Me.MDC_Preview_Button.Size = New System.Drawing.Size(94, 23)
        Me.MDC_Preview_Button.TabIndex = 81
        Me.MDC_Preview_Button.Text = "Show Preview"
        Me.MDC_Preview_Button.UseVisualStyleBackColor = False
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage6.Controls.Add(Me.Label11)
        Me.TabPage6.Controls.Add(Me.MFR_Sections)
        Me.TabPage6.Controls.Add(Me.MFR_All_Meds)
        Me.TabPage6.Location = New System.Drawing.Point(134, 4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(783, 512)
        Me.TabPage6.TabIndex = 16
        Me.TabPage6.Text = "Med. Forecast"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(179, 20)
        Me.Label11.TabIndex = 88
        Me.Label11.Text = "Medication Forecast Report"
        '
        'MFR_Sections
        '
        Me.MFR_Sections.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MFR_Sections.FormattingEnabled = True
        Me.MFR_Sections.Items.AddRange(New Object() {"Print Detail Section Only", "Print Summary Section Only", "Print Both Detail and Summary Sections"})
        Me.MFR_Sections.Location = New System.Drawing.Point(14, 100)
        Me.MFR_Sections.Name = "MFR_Sections"
        Me.MFR_Sections.Size = New System.Drawing.Size(248, 23)
        Me.MFR_Sections.TabIndex = 23
        '
        'MFR_All_Meds
        '
        Me.MFR_All_Meds.AutoSize = True
        Me.MFR_All_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MFR_All_Meds.Location = New System.Drawing.Point(14, 68)
        Me.MFR_All_Meds.Name = "MFR_All_Meds"
        Me.MFR_All_Meds.Size = New System.Drawing.Size(161, 19)
        Me.MFR_All_Meds.TabIndex = 22
        Me.MFR_All_Meds.Text = "Print ALL meds available"
        Me.MFR_All_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MFR_All_Meds.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.TabControl4)
        Me.TabPage2.Location = New System.Drawing.Point(134, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(783, 512)
        Me.TabPage2.TabIndex = 12
        Me.TabPage2.Text = "Med. Verification"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(197, 20)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Medication Verification Report"
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage54)
        Me.TabControl4.Controls.Add(Me.TabPage52)
        Me.TabControl4.Controls.Add(Me.TabPage53)
        Me.TabControl4.Location = New System.Drawing.Point(5, 51)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(770, 344)
        Me.TabControl4.TabIndex = 81
        '
        'TabPage54
        '
        Me.TabPage54.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage54.Controls.Add(Me.MVR_Sort)
        Me.TabPage54.Controls.Add(Me.Label225)
        Me.TabPage54.Controls.Add(Me.MVR_All_Meds)
        Me.TabPage54.Controls.Add(Me.MVR_Split_Patient)
        Me.TabPage54.Controls.Add(Me.QM_MVR_ALL_Meds)
        Me.TabPage54.Controls.Add(Me.MVR_Automatic)
        Me.TabPage54.Location = New System.Drawing.Point(4, 24)
        Me.TabPage54.Name = "TabPage54"
        Me.TabPage54.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage54.Size = New System.Drawing.Size(762, 316)
        Me.TabPage54.TabIndex = 5
        Me.TabPage54.Text = "Report Options"
        '
        'MVR_Sort
        '
        Me.MVR_Sort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MVR_Sort.FormattingEnabled = True
        Me.MVR_Sort.Items.AddRange(New Object() {"None (Default)", "Rx Number", "Drug Name", "NDC Number"})
        Me.MVR_Sort.Location = New System.Drawing.Point(449, 15)
        Me.MVR_Sort.Name = "MVR_Sort"
        Me.MVR_Sort.Size = New System.Drawing.Size(124, 23)
        Me.MVR_Sort.TabIndex = 98
        '
        'Label225
        '
        Me.Label225.AutoSize = True
        Me.Label225.Location = New System.Drawing.Point(285, 18)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(152, 15)
        Me.Label225.TabIndex = 99
        Me.Label225.Text = "Medication Sort Sequence"
        '
        'MVR_All_Meds
        '
        Me.MVR_All_Meds.AutoSize = True
        Me.MVR_All_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MVR_All_Meds.Location = New System.Drawing.Point(6, 17)
        Me.MVR_All_Meds.Name = "MVR_All_Meds"
        Me.MVR_All_Meds.Size = New System.Drawing.Size(161, 19)
        Me.MVR_All_Meds.TabIndex = 13
        Me.MVR_All_Meds.Text = "Print ALL meds available"
        Me.MVR_All_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MVR_All_Meds.UseVisualStyleBackColor = True
        '
        'MVR_Split_Patient
        '
        Me.MVR_Split_Patient.AutoSize = True
        Me.MVR_Split_Patient.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MVR_Split_Patient.Location = New System.Drawing.Point(6, 63)
        Me.MVR_Split_Patient.Name = "MVR_Split_Patient"
        Me.MVR_Split_Patient.Size = New System.Drawing.Size(171, 19)
        Me.MVR_Split_Patient.TabIndex = 78
        Me.MVR_Split_Patient.Text = "Split page for Every Patient"
        Me.MVR_Split_Patient.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MVR_Split_Patient.UseVisualStyleBackColor = True
        '
        'QM_MVR_ALL_Meds
        '
        Me.QM_MVR_ALL_Meds.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MVR_ALL_Meds.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MVR_ALL_Meds.ErrorImage = Nothing
        Me.QM_MVR_ALL_Meds.Image = My.Resources.Resources.info
        Me.QM_MVR_ALL_Meds.InitialImage = Nothing
        Me.QM_MVR_ALL_Meds.Location = New System.Drawing.Point(219, 16)
        Me.QM_MVR_ALL_Meds.Name = "QM_MVR_ALL_Meds"
        Me.QM_MVR_ALL_Meds.Size = New System.Drawing.Size(16, 16)
        Me.QM_MVR_ALL_Meds.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MVR_ALL_Meds.TabIndex = 14
        Me.QM_MVR_ALL_Meds.TabStop = False
        '
        'MVR_Automatic
        '
        Me.MVR_Automatic.AutoSize = True
        Me.MVR_Automatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MVR_Automatic.Location = New System.Drawing.Point(6, 40)
        Me.MVR_Automatic.Name = "MVR_Automatic"
        Me.MVR_Automatic.Size = New System.Drawing.Size(193, 19)
        Me.MVR_Automatic.TabIndex = 15
        Me.MVR_Automatic.Text = "Automatically Print after Labels"
        Me.MVR_Automatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MVR_Automatic.UseVisualStyleBackColor = True
        '
        'TabPage52
        '
        Me.TabPage52.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage52.Controls.Add(Me.MVR_top_Font_Choose)
        Me.TabPage52.Controls.Add(Me.MVR_TOP)
        Me.TabPage52.Controls.Add(Me.MVR_Top_Image_Clear)
        Me.TabPage52.Controls.Add(Me.Label139)
        Me.TabPage52.Controls.Add(Me.MVR_Top_Image)
        Me.TabPage52.Controls.Add(Me.MVR_Top_Image_Choose)
        Me.TabPage52.Location = New System.Drawing.Point(4, 24)
        Me.TabPage52.Name = "TabPage52"
        Me.TabPage52.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage52.Size = New System.Drawing.Size(762, 316)
        Me.TabPage52.TabIndex = 0
        Me.TabPage52.Text = "Top Section"
        '
        'MVR_top_Font_Choose
        '
        Me.MVR_top_Font_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MVR_top_Font_Choose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MVR_top_Font_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MVR_top_Font_Choose.Location = New System.Drawing.Point(702, 65)
        Me.MVR_top_Font_Choose.Margin = New System.Windows.Forms.Padding(0)
        Me.MVR_top_Font_Choose.Name = "MVR_top_Font_Choose"
        Me.MVR_top_Font_Choose.Size = New System.Drawing.Size(40, 25)
        Me.MVR_top_Font_Choose.TabIndex = 93
        Me.MVR_top_Font_Choose.TabStop = False
        Me.MVR_top_Font_Choose.Text = "Aa"
        Me.MVR_top_Font_Choose.UseVisualStyleBackColor = False
        '
        'MVR_TOP
        '
        Me.MVR_TOP.AllowUserToResizeColumns = False
        Me.MVR_TOP.AllowUserToResizeRows = False
        Me.MVR_TOP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MVR_TOP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Line})
        Me.MVR_TOP.Location = New System.Drawing.Point(8, 53)
        Me.MVR_TOP.Name = "MVR_TOP"
        Me.MVR_TOP.Size = New System.Drawing.Size(678, 223)
        Me.MVR_TOP.TabIndex = 75
        '
        'Line
        '
        Me.Line.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Line.HeaderText = "Report Line"
        Me.Line.Name = "Line"
        Me.Line.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Line.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MVR_Top_Image_Clear
        '
        Me.MVR_Top_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MVR_Top_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MVR_Top_Image_Clear.Name = "MVR_Top_Image_Clear"
        Me.MVR_Top_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MVR_Top_Image_Clear.TabIndex = 25
        Me.MVR_Top_Image_Clear.Text = "Clear"
        Me.MVR_Top_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(6, 25)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(48, 15)
        Me.Label139.TabIndex = 72
        Me.Label139.Text = "Image :"
        '
        'MVR_Top_Image
        '
        Me.MVR_Top_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MVR_Top_Image.Enabled = False
        Me.MVR_Top_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MVR_Top_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MVR_Top_Image.Location = New System.Drawing.Point(56, 22)
        Me.MVR_Top_Image.Name = "MVR_Top_Image"
        Me.MVR_Top_Image.Size = New System.Drawing.Size(524, 21)
        Me.MVR_Top_Image.TabIndex = 71
        '
        'MVR_Top_Image_Choose
        '
        Me.MVR_Top_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MVR_Top_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MVR_Top_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MVR_Top_Image_Choose.Name = "MVR_Top_Image_Choose"
        Me.MVR_Top_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MVR_Top_Image_Choose.TabIndex = 73
        Me.MVR_Top_Image_Choose.TabStop = False
        Me.MVR_Top_Image_Choose.Text = "..."
        Me.MVR_Top_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage53
        '
        Me.TabPage53.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage53.Controls.Add(Me.MVR_Bot_Font_Choose)
        Me.TabPage53.Controls.Add(Me.MVR_BOT_Text)
        Me.TabPage53.Controls.Add(Me.MVR_Bot_Image_Clear)
        Me.TabPage53.Controls.Add(Me.Label197)
        Me.TabPage53.Controls.Add(Me.MVR_Bot_Image)
        Me.TabPage53.Controls.Add(Me.MVR_Bot_Image_Choose)
        Me.TabPage53.Location = New System.Drawing.Point(4, 24)
        Me.TabPage53.Name = "TabPage53"
        Me.TabPage53.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage53.Size = New System.Drawing.Size(762, 316)
        Me.TabPage53.TabIndex = 4
        Me.TabPage53.Text = "Bottom Section"
        '
        'MVR_Bot_Font_Choose
        '
        Me.MVR_Bot_Font_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MVR_Bot_Font_Choose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MVR_Bot_Font_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MVR_Bot_Font_Choose.Location = New System.Drawing.Point(702, 65)
        Me.MVR_Bot_Font_Choose.Margin = New System.Windows.Forms.Padding(0)
        Me.MVR_Bot_Font_Choose.Name = "MVR_Bot_Font_Choose"
        Me.MVR_Bot_Font_Choose.Size = New System.Drawing.Size(40, 25)
        Me.MVR_Bot_Font_Choose.TabIndex = 93
        Me.MVR_Bot_Font_Choose.TabStop = False
        Me.MVR_Bot_Font_Choose.Text = "Aa"
        Me.MVR_Bot_Font_Choose.UseVisualStyleBackColor = False
        '
        'MVR_BOT_Text
        '
        Me.MVR_BOT_Text.AllowUserToResizeColumns = False
        Me.MVR_BOT_Text.AllowUserToResizeRows = False
        Me.MVR_BOT_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MVR_BOT_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.MVR_BOT_Text.Location = New System.Drawing.Point(8, 53)
        Me.MVR_BOT_Text.Name = "MVR_BOT_Text"
        Me.MVR_BOT_Text.Size = New System.Drawing.Size(678, 223)
        Me.MVR_BOT_Text.TabIndex = 84
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MVR_Bot_Image_Clear
        '
        Me.MVR_Bot_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MVR_Bot_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MVR_Bot_Image_Clear.Name = "MVR_Bot_Image_Clear"
        Me.MVR_Bot_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MVR_Bot_Image_Clear.TabIndex = 74
        Me.MVR_Bot_Image_Clear.Text = "Clear"
        Me.MVR_Bot_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(6, 25)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(48, 15)
        Me.Label197.TabIndex = 82
        Me.Label197.Text = "Image :"
        '
        'MVR_Bot_Image
        '
        Me.MVR_Bot_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MVR_Bot_Image.Enabled = False
        Me.MVR_Bot_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MVR_Bot_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MVR_Bot_Image.Location = New System.Drawing.Point(56, 22)
        Me.MVR_Bot_Image.Name = "MVR_Bot_Image"
        Me.MVR_Bot_Image.Size = New System.Drawing.Size(524, 21)
        Me.MVR_Bot_Image.TabIndex = 81
        '
        'MVR_Bot_Image_Choose
        '
        Me.MVR_Bot_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MVR_Bot_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MVR_Bot_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MVR_Bot_Image_Choose.Name = "MVR_Bot_Image_Choose"
        Me.MVR_Bot_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MVR_Bot_Image_Choose.TabIndex = 83
        Me.MVR_Bot_Image_Choose.TabStop = False
        Me.MVR_Bot_Image_Choose.Text = "..."
        Me.MVR_Bot_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage28
        '
        Me.TabPage28.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage28.Controls.Add(Me.Label9)
        Me.TabPage28.Controls.Add(Me.TabControl6)
        Me.TabPage28.Controls.Add(Me.POS_Preview_Button)
        Me.TabPage28.Location = New System.Drawing.Point(134, 4)
        Me.TabPage28.Name = "TabPage28"
        Me.TabPage28.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage28.Size = New System.Drawing.Size(783, 512)
        Me.TabPage28.TabIndex = 9
        Me.TabPage28.Text = "Phys. Order Sheet"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(148, 20)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Physician Order Sheet"
        '
        'TabControl6
        '
        Me.TabControl6.Controls.Add(Me.TabPage43)
        Me.TabControl6.Controls.Add(Me.TabPage47)
        Me.TabControl6.Controls.Add(Me.TabPage93)
        Me.TabControl6.Controls.Add(Me.TabPage1)
        Me.TabControl6.Location = New System.Drawing.Point(5, 51)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.SelectedIndex = 0
        Me.TabControl6.Size = New System.Drawing.Size(770, 379)
        Me.TabControl6.TabIndex = 77
        '
        'TabPage43
        '
        Me.TabPage43.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage43.Controls.Add(Me.Pos_Top_Font)
        Me.TabPage43.Controls.Add(Me.POS_Top)
        Me.TabPage43.Controls.Add(Me.POS_Top_Img_Clr)
        Me.TabPage43.Controls.Add(Me.Label185)
        Me.TabPage43.Controls.Add(Me.POS_Top_Image)
        Me.TabPage43.Controls.Add(Me.POS_Top_Img_Choose)
        Me.TabPage43.Location = New System.Drawing.Point(4, 24)
        Me.TabPage43.Name = "TabPage43"
        Me.TabPage43.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage43.Size = New System.Drawing.Size(762, 351)
        Me.TabPage43.TabIndex = 0
        Me.TabPage43.Text = "Top Section"
        '
        'Pos_Top_Font
        '
        Me.Pos_Top_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Pos_Top_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Pos_Top_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pos_Top_Font.Location = New System.Drawing.Point(702, 62)
        Me.Pos_Top_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.Pos_Top_Font.Name = "Pos_Top_Font"
        Me.Pos_Top_Font.Size = New System.Drawing.Size(40, 25)
        Me.Pos_Top_Font.TabIndex = 89
        Me.Pos_Top_Font.TabStop = False
        Me.Pos_Top_Font.Text = "Aa"
        Me.Pos_Top_Font.UseVisualStyleBackColor = False
        '
        'POS_Top
        '
        Me.POS_Top.AllowUserToResizeColumns = False
        Me.POS_Top.AllowUserToResizeRows = False
        Me.POS_Top.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.POS_Top.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6})
        Me.POS_Top.Location = New System.Drawing.Point(8, 53)
        Me.POS_Top.Name = "POS_Top"
        Me.POS_Top.Size = New System.Drawing.Size(678, 223)
        Me.POS_Top.TabIndex = 87
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'POS_Top_Img_Clr
        '
        Me.POS_Top_Img_Clr.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.POS_Top_Img_Clr.Location = New System.Drawing.Point(621, 22)
        Me.POS_Top_Img_Clr.Name = "POS_Top_Img_Clr"
        Me.POS_Top_Img_Clr.Size = New System.Drawing.Size(66, 23)
        Me.POS_Top_Img_Clr.TabIndex = 25
        Me.POS_Top_Img_Clr.Text = "Clear"
        Me.POS_Top_Img_Clr.UseVisualStyleBackColor = False
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(6, 25)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(48, 15)
        Me.Label185.TabIndex = 72
        Me.Label185.Text = "Image :"
        '
        'POS_Top_Image
        '
        Me.POS_Top_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.POS_Top_Image.Enabled = False
        Me.POS_Top_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_Top_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.POS_Top_Image.Location = New System.Drawing.Point(56, 22)
        Me.POS_Top_Image.Name = "POS_Top_Image"
        Me.POS_Top_Image.Size = New System.Drawing.Size(525, 21)
        Me.POS_Top_Image.TabIndex = 71
        '
        'POS_Top_Img_Choose
        '
        Me.POS_Top_Img_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.POS_Top_Img_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_Top_Img_Choose.Location = New System.Drawing.Point(586, 22)
        Me.POS_Top_Img_Choose.Name = "POS_Top_Img_Choose"
        Me.POS_Top_Img_Choose.Size = New System.Drawing.Size(29, 23)
        Me.POS_Top_Img_Choose.TabIndex = 73
        Me.POS_Top_Img_Choose.TabStop = False
        Me.POS_Top_Img_Choose.Text = "..."
        Me.POS_Top_Img_Choose.UseVisualStyleBackColor = False
        '
        'TabPage47
        '
        Me.TabPage47.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage47.Controls.Add(Me.Pos_Bot_Font)
        Me.TabPage47.Controls.Add(Me.Pos_Bot_Text)
        Me.TabPage47.Controls.Add(Me.POS_bOT_Img_CleAR)
        Me.TabPage47.Controls.Add(Me.Label202)
        Me.TabPage47.Controls.Add(Me.POS_Bot_Image)
        Me.TabPage47.Controls.Add(Me.POS_Bot_Img_Choose)
        Me.TabPage47.Location = New System.Drawing.Point(4, 24)
        Me.TabPage47.Name = "TabPage47"
        Me.TabPage47.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage47.Size = New System.Drawing.Size(762, 351)
        Me.TabPage47.TabIndex = 4
        Me.TabPage47.Text = "Bottom Section"
        '
        'Pos_Bot_Font
        '
        Me.Pos_Bot_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Pos_Bot_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Pos_Bot_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pos_Bot_Font.Location = New System.Drawing.Point(702, 65)
        Me.Pos_Bot_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.Pos_Bot_Font.Name = "Pos_Bot_Font"
        Me.Pos_Bot_Font.Size = New System.Drawing.Size(40, 25)
        Me.Pos_Bot_Font.TabIndex = 89
        Me.Pos_Bot_Font.TabStop = False
        Me.Pos_Bot_Font.Text = "Aa"
        Me.Pos_Bot_Font.UseVisualStyleBackColor = False
        '
        'Pos_Bot_Text
        '
        Me.Pos_Bot_Text.AllowUserToResizeColumns = False
        Me.Pos_Bot_Text.AllowUserToResizeRows = False
        Me.Pos_Bot_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Pos_Bot_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7})
        Me.Pos_Bot_Text.Location = New System.Drawing.Point(8, 53)
        Me.Pos_Bot_Text.Name = "Pos_Bot_Text"
        Me.Pos_Bot_Text.Size = New System.Drawing.Size(678, 223)
        Me.Pos_Bot_Text.TabIndex = 87
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'POS_bOT_Img_CleAR
        '
        Me.POS_bOT_Img_CleAR.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.POS_bOT_Img_CleAR.Location = New System.Drawing.Point(621, 22)
        Me.POS_bOT_Img_CleAR.Name = "POS_bOT_Img_CleAR"
        Me.POS_bOT_Img_CleAR.Size = New System.Drawing.Size(66, 23)
        Me.POS_bOT_Img_CleAR.TabIndex = 74
        Me.POS_bOT_Img_CleAR.Text = "Clear"
        Me.POS_bOT_Img_CleAR.UseVisualStyleBackColor = False
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(6, 25)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(48, 15)
        Me.Label202.TabIndex = 82
        Me.Label202.Text = "Image :"
        '
        'POS_Bot_Image
        '
        Me.POS_Bot_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.POS_Bot_Image.Enabled = False
        Me.POS_Bot_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_Bot_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.POS_Bot_Image.Location = New System.Drawing.Point(56, 22)
        Me.POS_Bot_Image.Name = "POS_Bot_Image"
        Me.POS_Bot_Image.Size = New System.Drawing.Size(525, 21)
        Me.POS_Bot_Image.TabIndex = 81
        '
        'POS_Bot_Img_Choose
        '
        Me.POS_Bot_Img_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.POS_Bot_Img_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_Bot_Img_Choose.Location = New System.Drawing.Point(586, 22)
        Me.POS_Bot_Img_Choose.Name = "POS_Bot_Img_Choose"
        Me.POS_Bot_Img_Choose.Size = New System.Drawing.Size(29, 23)
        Me.POS_Bot_Img_Choose.TabIndex = 83
        Me.POS_Bot_Img_Choose.TabStop = False
        Me.POS_Bot_Img_Choose.Text = "..."
        Me.POS_Bot_Img_Choose.UseVisualStyleBackColor = False
        '
        'TabPage93
        '
        Me.TabPage93.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage93.Controls.Add(Me.POS_logo)
        Me.TabPage93.Controls.Add(Me.POS_Fill_Date)
        Me.TabPage93.Controls.Add(Me.POS_Automatic)
        Me.TabPage93.Controls.Add(Me.QM_POS_Allergies)
        Me.TabPage93.Controls.Add(Me.POS_Title)
        Me.TabPage93.Controls.Add(Me.POS_Allergies)
        Me.TabPage93.Controls.Add(Me.POS_Photo)
        Me.TabPage93.Controls.Add(Me.Label119)
        Me.TabPage93.Controls.Add(Me.POS_Addr)
        Me.TabPage93.Controls.Add(Me.POS_Birth_Date)
        Me.TabPage93.Controls.Add(Me.QM_POS_Gender)
        Me.TabPage93.Controls.Add(Me.POS_Facility)
        Me.TabPage93.Controls.Add(Me.POS_Gender)
        Me.TabPage93.Controls.Add(Me.QM_POS_Patient_Photo)
        Me.TabPage93.Controls.Add(Me.QM_POS_Facility)
        Me.TabPage93.Controls.Add(Me.QM_POS_Birth_Date)
        Me.TabPage93.Controls.Add(Me.QM_POS_Patient_Adress)
        Me.TabPage93.Location = New System.Drawing.Point(4, 24)
        Me.TabPage93.Name = "TabPage93"
        Me.TabPage93.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage93.Size = New System.Drawing.Size(762, 351)
        Me.TabPage93.TabIndex = 5
        Me.TabPage93.Text = "Header"
        '
        'POS_logo
        '
        Me.POS_logo.AutoSize = True
        Me.POS_logo.Location = New System.Drawing.Point(25, 176)
        Me.POS_logo.Name = "POS_logo"
        Me.POS_logo.Size = New System.Drawing.Size(201, 19)
        Me.POS_logo.TabIndex = 89
        Me.POS_logo.Text = "Print Pharmacy Logo on Header"
        Me.POS_logo.UseVisualStyleBackColor = True
        '
        'POS_Fill_Date
        '
        Me.POS_Fill_Date.AutoSize = True
        Me.POS_Fill_Date.Location = New System.Drawing.Point(25, 151)
        Me.POS_Fill_Date.Name = "POS_Fill_Date"
        Me.POS_Fill_Date.Size = New System.Drawing.Size(99, 19)
        Me.POS_Fill_Date.TabIndex = 88
        Me.POS_Fill_Date.Text = "Print Fill Date"
        Me.POS_Fill_Date.UseVisualStyleBackColor = True
        '
        'POS_Automatic
        '
        Me.POS_Automatic.AutoSize = True
        Me.POS_Automatic.Location = New System.Drawing.Point(25, 54)
        Me.POS_Automatic.Name = "POS_Automatic"
        Me.POS_Automatic.Size = New System.Drawing.Size(193, 19)
        Me.POS_Automatic.TabIndex = 68
        Me.POS_Automatic.Text = "Automatically Print after Labels"
        Me.POS_Automatic.UseVisualStyleBackColor = True
        '
        'QM_POS_Allergies
        '
        Me.QM_POS_Allergies.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Allergies.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Allergies.ErrorImage = Nothing
        Me.QM_POS_Allergies.Image = My.Resources.Resources.info
        Me.QM_POS_Allergies.InitialImage = Nothing
        Me.QM_POS_Allergies.Location = New System.Drawing.Point(238, 106)
        Me.QM_POS_Allergies.Name = "QM_POS_Allergies"
        Me.QM_POS_Allergies.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Allergies.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Allergies.TabIndex = 67
        Me.QM_POS_Allergies.TabStop = False
        '
        'POS_Title
        '
        Me.POS_Title.Location = New System.Drawing.Point(138, 19)
        Me.POS_Title.MaxLength = 60
        Me.POS_Title.Name = "POS_Title"
        Me.POS_Title.Size = New System.Drawing.Size(263, 21)
        Me.POS_Title.TabIndex = 56
        '
        'POS_Allergies
        '
        Me.POS_Allergies.AutoSize = True
        Me.POS_Allergies.Location = New System.Drawing.Point(25, 105)
        Me.POS_Allergies.Name = "POS_Allergies"
        Me.POS_Allergies.Size = New System.Drawing.Size(204, 19)
        Me.POS_Allergies.TabIndex = 64
        Me.POS_Allergies.Text = "Print Allergies / Diagnosis / Other"
        Me.POS_Allergies.UseVisualStyleBackColor = True
        '
        'POS_Photo
        '
        Me.POS_Photo.AutoSize = True
        Me.POS_Photo.Location = New System.Drawing.Point(25, 83)
        Me.POS_Photo.Name = "POS_Photo"
        Me.POS_Photo.Size = New System.Drawing.Size(245, 19)
        Me.POS_Photo.TabIndex = 11
        Me.POS_Photo.Text = "Print Patient Photo in Header if available"
        Me.POS_Photo.UseVisualStyleBackColor = True
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(25, 21)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(109, 16)
        Me.Label119.TabIndex = 57
        Me.Label119.Text = "POS Report Title"
        '
        'POS_Addr
        '
        Me.POS_Addr.AutoSize = True
        Me.POS_Addr.Location = New System.Drawing.Point(305, 82)
        Me.POS_Addr.Name = "POS_Addr"
        Me.POS_Addr.Size = New System.Drawing.Size(139, 19)
        Me.POS_Addr.TabIndex = 11
        Me.POS_Addr.Text = "Print Patient Address"
        Me.POS_Addr.UseVisualStyleBackColor = True
        '
        'POS_Birth_Date
        '
        Me.POS_Birth_Date.AutoSize = True
        Me.POS_Birth_Date.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_Birth_Date.Location = New System.Drawing.Point(305, 107)
        Me.POS_Birth_Date.Name = "POS_Birth_Date"
        Me.POS_Birth_Date.Size = New System.Drawing.Size(149, 19)
        Me.POS_Birth_Date.TabIndex = 13
        Me.POS_Birth_Date.Text = "Print Patient Birth Date"
        Me.POS_Birth_Date.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_Birth_Date.UseVisualStyleBackColor = True
        '
        'QM_POS_Gender
        '
        Me.QM_POS_Gender.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Gender.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Gender.ErrorImage = Nothing
        Me.QM_POS_Gender.Image = My.Resources.Resources.info
        Me.QM_POS_Gender.InitialImage = Nothing
        Me.QM_POS_Gender.Location = New System.Drawing.Point(455, 132)
        Me.QM_POS_Gender.Name = "QM_POS_Gender"
        Me.QM_POS_Gender.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Gender.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Gender.TabIndex = 20
        Me.QM_POS_Gender.TabStop = False
        '
        'POS_Facility
        '
        Me.POS_Facility.AutoSize = True
        Me.POS_Facility.Location = New System.Drawing.Point(25, 128)
        Me.POS_Facility.Name = "POS_Facility"
        Me.POS_Facility.Size = New System.Drawing.Size(114, 19)
        Me.POS_Facility.TabIndex = 12
        Me.POS_Facility.Text = "Print Facility Info"
        Me.POS_Facility.UseVisualStyleBackColor = True
        '
        'POS_Gender
        '
        Me.POS_Gender.AutoSize = True
        Me.POS_Gender.Location = New System.Drawing.Point(305, 131)
        Me.POS_Gender.Name = "POS_Gender"
        Me.POS_Gender.Size = New System.Drawing.Size(136, 19)
        Me.POS_Gender.TabIndex = 19
        Me.POS_Gender.Text = "Print Patient Gender"
        Me.POS_Gender.UseVisualStyleBackColor = True
        '
        'QM_POS_Patient_Photo
        '
        Me.QM_POS_Patient_Photo.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Patient_Photo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Patient_Photo.ErrorImage = Nothing
        Me.QM_POS_Patient_Photo.Image = My.Resources.Resources.info
        Me.QM_POS_Patient_Photo.InitialImage = Nothing
        Me.QM_POS_Patient_Photo.Location = New System.Drawing.Point(238, 83)
        Me.QM_POS_Patient_Photo.Name = "QM_POS_Patient_Photo"
        Me.QM_POS_Patient_Photo.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Patient_Photo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Patient_Photo.TabIndex = 18
        Me.QM_POS_Patient_Photo.TabStop = False
        '
        'QM_POS_Facility
        '
        Me.QM_POS_Facility.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Facility.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Facility.ErrorImage = Nothing
        Me.QM_POS_Facility.Image = My.Resources.Resources.info
        Me.QM_POS_Facility.InitialImage = Nothing
        Me.QM_POS_Facility.Location = New System.Drawing.Point(238, 131)
        Me.QM_POS_Facility.Name = "QM_POS_Facility"
        Me.QM_POS_Facility.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Facility.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Facility.TabIndex = 16
        Me.QM_POS_Facility.TabStop = False
        '
        'QM_POS_Birth_Date
        '
        Me.QM_POS_Birth_Date.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Birth_Date.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Birth_Date.ErrorImage = Nothing
        Me.QM_POS_Birth_Date.Image = My.Resources.Resources.info
        Me.QM_POS_Birth_Date.InitialImage = Nothing
        Me.QM_POS_Birth_Date.Location = New System.Drawing.Point(455, 106)
        Me.QM_POS_Birth_Date.Name = "QM_POS_Birth_Date"
        Me.QM_POS_Birth_Date.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Birth_Date.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Birth_Date.TabIndex = 14
        Me.QM_POS_Birth_Date.TabStop = False
        '
        'QM_POS_Patient_Adress
        '
        Me.QM_POS_Patient_Adress.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Patient_Adress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Patient_Adress.ErrorImage = Nothing
        Me.QM_POS_Patient_Adress.Image = My.Resources.Resources.info
        Me.QM_POS_Patient_Adress.InitialImage = Nothing
        Me.QM_POS_Patient_Adress.Location = New System.Drawing.Point(455, 83)
        Me.QM_POS_Patient_Adress.Name = "QM_POS_Patient_Adress"
        Me.QM_POS_Patient_Adress.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Patient_Adress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Patient_Adress.TabIndex = 18
        Me.QM_POS_Patient_Adress.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage1.Controls.Add(Me.QM_POS_Split_Presc)
        Me.TabPage1.Controls.Add(Me.POS_Split_By_Presc)
        Me.TabPage1.Controls.Add(Me.POS_Refills)
        Me.TabPage1.Controls.Add(Me.POS_Sort)
        Me.TabPage1.Controls.Add(Me.QM_POS_Instr_ASIS)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.POS_Instr_ASIS)
        Me.TabPage1.Controls.Add(Me.POS_Batch_EXp)
        Me.TabPage1.Controls.Add(Me.POS_RxType)
        Me.TabPage1.Controls.Add(Me.POS_Med_Photos)
        Me.TabPage1.Controls.Add(Me.POS_NDC)
        Me.TabPage1.Controls.Add(Me.POS_Main_Ind)
        Me.TabPage1.Controls.Add(Me.QM_POS_Refills)
        Me.TabPage1.Controls.Add(Me.POS_Start_ENd_DAtes)
        Me.TabPage1.Controls.Add(Me.QM_POS_Rx_TYpe)
        Me.TabPage1.Controls.Add(Me.GroupBox51)
        Me.TabPage1.Controls.Add(Me.QM_POS_NDC)
        Me.TabPage1.Controls.Add(Me.QM_POS_All_Meds)
        Me.TabPage1.Controls.Add(Me.POS_Side_Effects)
        Me.TabPage1.Controls.Add(Me.POS_All_Meds)
        Me.TabPage1.Controls.Add(Me.QM_POS_Side_Effects)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(762, 351)
        Me.TabPage1.TabIndex = 6
        Me.TabPage1.Text = "Body Options"
        '
        'QM_POS_Split_Presc
        '
        Me.QM_POS_Split_Presc.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Split_Presc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Split_Presc.ErrorImage = Nothing
        Me.QM_POS_Split_Presc.Image = My.Resources.Resources.info
        Me.QM_POS_Split_Presc.InitialImage = Nothing
        Me.QM_POS_Split_Presc.Location = New System.Drawing.Point(232, 247)
        Me.QM_POS_Split_Presc.Name = "QM_POS_Split_Presc"
        Me.QM_POS_Split_Presc.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Split_Presc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Split_Presc.TabIndex = 92
        Me.QM_POS_Split_Presc.TabStop = False
        '
        'POS_Split_By_Presc
        '
        Me.POS_Split_By_Presc.AutoSize = True
        Me.POS_Split_By_Presc.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_Split_By_Presc.Location = New System.Drawing.Point(19, 246)
        Me.POS_Split_By_Presc.Name = "POS_Split_By_Presc"
        Me.POS_Split_By_Presc.Size = New System.Drawing.Size(152, 19)
        Me.POS_Split_By_Presc.TabIndex = 91
        Me.POS_Split_By_Presc.Text = "Split POS by Prescriber"
        Me.POS_Split_By_Presc.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_Split_By_Presc.UseVisualStyleBackColor = True
        '
        'POS_Refills
        '
        Me.POS_Refills.AutoSize = True
        Me.POS_Refills.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_Refills.Location = New System.Drawing.Point(21, 18)
        Me.POS_Refills.Name = "POS_Refills"
        Me.POS_Refills.Size = New System.Drawing.Size(149, 19)
        Me.POS_Refills.TabIndex = 67
        Me.POS_Refills.Text = "Print Refills if available"
        Me.POS_Refills.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_Refills.UseVisualStyleBackColor = True
        '
        'POS_Sort
        '
        Me.POS_Sort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.POS_Sort.FormattingEnabled = True
        Me.POS_Sort.Items.AddRange(New Object() {"None (Default)", "Rx Number", "Drug Name", "NDC Number", "Intake Times"})
        Me.POS_Sort.Location = New System.Drawing.Point(172, 199)
        Me.POS_Sort.Name = "POS_Sort"
        Me.POS_Sort.Size = New System.Drawing.Size(166, 23)
        Me.POS_Sort.TabIndex = 89
        '
        'QM_POS_Instr_ASIS
        '
        Me.QM_POS_Instr_ASIS.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Instr_ASIS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Instr_ASIS.ErrorImage = Nothing
        Me.QM_POS_Instr_ASIS.Image = My.Resources.Resources.info
        Me.QM_POS_Instr_ASIS.InitialImage = Nothing
        Me.QM_POS_Instr_ASIS.Location = New System.Drawing.Point(220, 68)
        Me.QM_POS_Instr_ASIS.Name = "QM_POS_Instr_ASIS"
        Me.QM_POS_Instr_ASIS.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Instr_ASIS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Instr_ASIS.TabIndex = 71
        Me.QM_POS_Instr_ASIS.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 202)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 15)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Medication Sort Sequence "
        '
        'POS_Instr_ASIS
        '
        Me.POS_Instr_ASIS.AutoSize = True
        Me.POS_Instr_ASIS.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_Instr_ASIS.Location = New System.Drawing.Point(21, 65)
        Me.POS_Instr_ASIS.Name = "POS_Instr_ASIS"
        Me.POS_Instr_ASIS.Size = New System.Drawing.Size(189, 19)
        Me.POS_Instr_ASIS.TabIndex = 70
        Me.POS_Instr_ASIS.Text = "Leave Instructions as received"
        Me.POS_Instr_ASIS.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_Instr_ASIS.UseVisualStyleBackColor = True
        '
        'POS_Batch_EXp
        '
        Me.POS_Batch_EXp.AutoSize = True
        Me.POS_Batch_EXp.Location = New System.Drawing.Point(277, 135)
        Me.POS_Batch_EXp.Name = "POS_Batch_EXp"
        Me.POS_Batch_EXp.Size = New System.Drawing.Size(155, 19)
        Me.POS_Batch_EXp.TabIndex = 88
        Me.POS_Batch_EXp.Text = "Print Batch # and Expiry"
        Me.POS_Batch_EXp.UseVisualStyleBackColor = True
        '
        'POS_RxType
        '
        Me.POS_RxType.AutoSize = True
        Me.POS_RxType.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_RxType.Location = New System.Drawing.Point(21, 41)
        Me.POS_RxType.Name = "POS_RxType"
        Me.POS_RxType.Size = New System.Drawing.Size(95, 19)
        Me.POS_RxType.TabIndex = 75
        Me.POS_RxType.Text = "Print RxType"
        Me.POS_RxType.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_RxType.UseVisualStyleBackColor = True
        '
        'POS_Med_Photos
        '
        Me.POS_Med_Photos.AutoSize = True
        Me.POS_Med_Photos.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_Med_Photos.Location = New System.Drawing.Point(277, 159)
        Me.POS_Med_Photos.Name = "POS_Med_Photos"
        Me.POS_Med_Photos.Size = New System.Drawing.Size(135, 19)
        Me.POS_Med_Photos.TabIndex = 86
        Me.POS_Med_Photos.Text = "Include Med Photos"
        Me.POS_Med_Photos.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_Med_Photos.UseVisualStyleBackColor = True
        '
        'POS_NDC
        '
        Me.POS_NDC.AutoSize = True
        Me.POS_NDC.Location = New System.Drawing.Point(277, 41)
        Me.POS_NDC.Name = "POS_NDC"
        Me.POS_NDC.Size = New System.Drawing.Size(128, 19)
        Me.POS_NDC.TabIndex = 72
        Me.POS_NDC.Text = "Print NDC Number"
        Me.POS_NDC.UseVisualStyleBackColor = True
        '
        'POS_Main_Ind
        '
        Me.POS_Main_Ind.AutoSize = True
        Me.POS_Main_Ind.Location = New System.Drawing.Point(277, 110)
        Me.POS_Main_Ind.Name = "POS_Main_Ind"
        Me.POS_Main_Ind.Size = New System.Drawing.Size(144, 19)
        Me.POS_Main_Ind.TabIndex = 85
        Me.POS_Main_Ind.Text = "Print Main Indications"
        Me.POS_Main_Ind.UseVisualStyleBackColor = True
        '
        'QM_POS_Refills
        '
        Me.QM_POS_Refills.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Refills.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Refills.ErrorImage = Nothing
        Me.QM_POS_Refills.Image = My.Resources.Resources.info
        Me.QM_POS_Refills.InitialImage = Nothing
        Me.QM_POS_Refills.Location = New System.Drawing.Point(220, 19)
        Me.QM_POS_Refills.Name = "QM_POS_Refills"
        Me.QM_POS_Refills.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Refills.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Refills.TabIndex = 68
        Me.QM_POS_Refills.TabStop = False
        '
        'POS_Start_ENd_DAtes
        '
        Me.POS_Start_ENd_DAtes.AutoSize = True
        Me.POS_Start_ENd_DAtes.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.POS_Start_ENd_DAtes.Location = New System.Drawing.Point(277, 87)
        Me.POS_Start_ENd_DAtes.Name = "POS_Start_ENd_DAtes"
        Me.POS_Start_ENd_DAtes.Size = New System.Drawing.Size(161, 19)
        Me.POS_Start_ENd_DAtes.TabIndex = 84
        Me.POS_Start_ENd_DAtes.Text = "Print Start and End dates"
        Me.POS_Start_ENd_DAtes.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.POS_Start_ENd_DAtes.UseVisualStyleBackColor = True
        '
        'QM_POS_Rx_TYpe
        '
        Me.QM_POS_Rx_TYpe.BackColor = System.Drawing.Color.LightYellow
        Me.QM_POS_Rx_TYpe.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_POS_Rx_TYpe.ErrorImage = Nothing
        Me.QM_POS_Rx_TYpe.Image = My.Resources.Resources.info
        Me.QM_POS_Rx_TYpe.InitialImage = Nothing
        Me.QM_POS_Rx_TYpe.Location = New System.Drawing.Point(220, 44)
        Me.QM_POS_Rx_TYpe.Name = "QM_POS_Rx_TYpe"
        Me.QM_POS_Rx_TYpe.Size = New System.Drawing.Size(16, 16)
        Me.QM_POS_Rx_TYpe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_POS_Rx_TYpe.TabIndex = 76
        Me.QM_POS_Rx_TYpe.TabStop = False
        '
        'GroupBox51
        '
        Me.GroupBox51.Controls.Add(Me.POS_No_Qty)
        Me.GroupBox51.Controls.Add(Me.POS_Prescribed_Qty)
        Me.GroupBox51.Controls.Add(Me.POS_Qty)
        Me.GroupBox51.Controls.Add(Me.QM_POS_Presc_Qty)
        Me.GroupBox51.Controls.Add(Me.QM_POS_Disp_Qty)
        Me.GroupBox51.Location = New System.Drawing.Point(14, 85)
        Me.GroupBox51.Name = "GroupBox51"
        Me.GroupBox51.Size = New System.Drawing.Size(233, 91)
        Me.GroupBox51.TabIndex = 83
        Me.GroupBox51.TabStop = False
        '
        'POS_No_Qty
        '
        Me.POS_No_Qty.AutoSize = True
        Me.POS_No_Qty.Location = New System.Drawing.Point(7, 56)
        Me.POS_No_Qty.Name = "POS_No_Qty"
        Me.POS_No_Qty.Size = New System.Drawing.Size(106, 19)
        Me.POS_No_Qty.TabIndex = 84
        Me.POS_No_Qty.TabStop = True
        Me.POS_No_Qty.Text = "No Qty on POS"
        Me.POS_No_Qty.UseVisualStyleBackColor = True
        '
        'POS_Prescribed_Qty
        '
        Me.POS_Prescribed_Qty.AutoSize = True
        Me.POS_Prescribed_Qty.Location = New System.Drawing.Point(6, 33)
        Me.POS_Prescribed_Qty.Name = "POS_Prescribed_Qty"
        Me.POS_Prescribed_Qty.Size = New System.Drawing.Size(132, 19)
        Me.POS_Prescribed_Qty.TabIndex = 83
        Me.POS_Prescribed_Qty.TabStop = True
        Me.POS_Prescribed_Qty.Text = "Print Prescribed Qty"
        Me.POS_Prescribed_Qty.UseVisualStyleBackColor = True
    End Sub

End Class
