Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.MAR_Brand.TabIndex = 39
        Me.MAR_Brand.Text = "Print Brand Name"
        Me.MAR_Brand.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Brand.UseVisualStyleBackColor = True
        '
        'QM_MAR_Start_END_Dates
        '
        Me.QM_MAR_Start_END_Dates.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Start_END_Dates.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Start_END_Dates.ErrorImage = Nothing
        Me.QM_MAR_Start_END_Dates.Image = My.Resources.Resources.info
        Me.QM_MAR_Start_END_Dates.InitialImage = Nothing
        Me.QM_MAR_Start_END_Dates.Location = New System.Drawing.Point(222, 135)
        Me.QM_MAR_Start_END_Dates.Name = "QM_MAR_Start_END_Dates"
        Me.QM_MAR_Start_END_Dates.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Start_END_Dates.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Start_END_Dates.TabIndex = 38
        Me.QM_MAR_Start_END_Dates.TabStop = False
        '
        'MAR_Start_ENd_Dates
        '
        Me.MAR_Start_ENd_Dates.AutoSize = True
        Me.MAR_Start_ENd_Dates.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Start_ENd_Dates.Location = New System.Drawing.Point(9, 110)
        Me.MAR_Start_ENd_Dates.Name = "MAR_Start_ENd_Dates"
        Me.MAR_Start_ENd_Dates.Size = New System.Drawing.Size(144, 17)
        Me.MAR_Start_ENd_Dates.TabIndex = 37
        Me.MAR_Start_ENd_Dates.Text = "Print Start and End dates"
        Me.MAR_Start_ENd_Dates.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Start_ENd_Dates.UseVisualStyleBackColor = True
        '
        'QM_MAR_Prescriber
        '
        Me.QM_MAR_Prescriber.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Prescriber.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Prescriber.ErrorImage = Nothing
        Me.QM_MAR_Prescriber.Image = My.Resources.Resources.info
        Me.QM_MAR_Prescriber.InitialImage = Nothing
        Me.QM_MAR_Prescriber.Location = New System.Drawing.Point(222, 112)
        Me.QM_MAR_Prescriber.Name = "QM_MAR_Prescriber"
        Me.QM_MAR_Prescriber.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Prescriber.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Prescriber.TabIndex = 36
        Me.QM_MAR_Prescriber.TabStop = False
        '
        'MAR_Prescriber
        '
        Me.MAR_Prescriber.AutoSize = True
        Me.MAR_Prescriber.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Prescriber.Location = New System.Drawing.Point(9, 85)
        Me.MAR_Prescriber.Name = "MAR_Prescriber"
        Me.MAR_Prescriber.Size = New System.Drawing.Size(128, 17)
        Me.MAR_Prescriber.TabIndex = 35
        Me.MAR_Prescriber.Text = "Print Prescriber Name"
        Me.MAR_Prescriber.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Prescriber.UseVisualStyleBackColor = True
        '
        'Text_MAR_Unused
        '
        Me.Text_MAR_Unused.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text_MAR_Unused.Location = New System.Drawing.Point(317, 107)
        Me.Text_MAR_Unused.Margin = New System.Windows.Forms.Padding(1)
        Me.Text_MAR_Unused.MaxLength = 2
        Me.Text_MAR_Unused.Name = "Text_MAR_Unused"
        Me.Text_MAR_Unused.Size = New System.Drawing.Size(37, 21)
        Me.Text_MAR_Unused.TabIndex = 33
        '
        'QM_MAR_Side_Effects
        '
        Me.QM_MAR_Side_Effects.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Side_Effects.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Side_Effects.ErrorImage = Nothing
        Me.QM_MAR_Side_Effects.Image = My.Resources.Resources.info
        Me.QM_MAR_Side_Effects.InitialImage = Nothing
        Me.QM_MAR_Side_Effects.Location = New System.Drawing.Point(705, 72)
        Me.QM_MAR_Side_Effects.Name = "QM_MAR_Side_Effects"
        Me.QM_MAR_Side_Effects.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Side_Effects.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Side_Effects.TabIndex = 32
        Me.QM_MAR_Side_Effects.TabStop = False
        '
        'MAR_Side_effects
        '
        Me.MAR_Side_effects.AutoSize = True
        Me.MAR_Side_effects.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Side_effects.Location = New System.Drawing.Point(528, 61)
        Me.MAR_Side_effects.Name = "MAR_Side_effects"
        Me.MAR_Side_effects.Size = New System.Drawing.Size(136, 17)
        Me.MAR_Side_effects.TabIndex = 31
        Me.MAR_Side_effects.Text = "Print Meds Side Effects"
        Me.MAR_Side_effects.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Side_effects.UseVisualStyleBackColor = True
        '
        'QM_MAR_Nb_USed_Boxes
        '
        Me.QM_MAR_Nb_USed_Boxes.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Nb_USed_Boxes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Nb_USed_Boxes.ErrorImage = Nothing
        Me.QM_MAR_Nb_USed_Boxes.Image = My.Resources.Resources.info
        Me.QM_MAR_Nb_USed_Boxes.InitialImage = Nothing
        Me.QM_MAR_Nb_USed_Boxes.Location = New System.Drawing.Point(222, 87)
        Me.QM_MAR_Nb_USed_Boxes.Name = "QM_MAR_Nb_USed_Boxes"
        Me.QM_MAR_Nb_USed_Boxes.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Nb_USed_Boxes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Nb_USed_Boxes.TabIndex = 28
        Me.QM_MAR_Nb_USed_Boxes.TabStop = False
        '
        'QM_MAR_Instr_ASIS
        '
        Me.QM_MAR_Instr_ASIS.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Instr_ASIS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Instr_ASIS.ErrorImage = Nothing
        Me.QM_MAR_Instr_ASIS.Image = My.Resources.Resources.info
        Me.QM_MAR_Instr_ASIS.InitialImage = Nothing
        Me.QM_MAR_Instr_ASIS.Location = New System.Drawing.Point(466, 42)
        Me.QM_MAR_Instr_ASIS.Name = "QM_MAR_Instr_ASIS"
        Me.QM_MAR_Instr_ASIS.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Instr_ASIS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Instr_ASIS.TabIndex = 26
        Me.QM_MAR_Instr_ASIS.TabStop = False
        '
        'MAR_Instr_ASIS
        '
        Me.MAR_Instr_ASIS.AutoSize = True
        Me.MAR_Instr_ASIS.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Instr_ASIS.Location = New System.Drawing.Point(289, 40)
        Me.MAR_Instr_ASIS.Name = "MAR_Instr_ASIS"
        Me.MAR_Instr_ASIS.Size = New System.Drawing.Size(171, 17)
        Me.MAR_Instr_ASIS.TabIndex = 25
        Me.MAR_Instr_ASIS.Text = "Leave Instructions as received"
        Me.MAR_Instr_ASIS.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Instr_ASIS.UseVisualStyleBackColor = True
        '
        'QM_MAR_Drug_Desc
        '
        Me.QM_MAR_Drug_Desc.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Drug_Desc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Drug_Desc.ErrorImage = Nothing
        Me.QM_MAR_Drug_Desc.Image = My.Resources.Resources.info
        Me.QM_MAR_Drug_Desc.InitialImage = Nothing
        Me.QM_MAR_Drug_Desc.Location = New System.Drawing.Point(466, 19)
        Me.QM_MAR_Drug_Desc.Name = "QM_MAR_Drug_Desc"
        Me.QM_MAR_Drug_Desc.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Drug_Desc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Drug_Desc.TabIndex = 24
        Me.QM_MAR_Drug_Desc.TabStop = False
        '
        'MAR_Drug_Desc
        '
        Me.MAR_Drug_Desc.AutoSize = True
        Me.MAR_Drug_Desc.Location = New System.Drawing.Point(289, 17)
        Me.MAR_Drug_Desc.Name = "MAR_Drug_Desc"
        Me.MAR_Drug_Desc.Size = New System.Drawing.Size(129, 17)
        Me.MAR_Drug_Desc.TabIndex = 23
        Me.MAR_Drug_Desc.Text = "Print Drug Description"
        Me.MAR_Drug_Desc.UseVisualStyleBackColor = True
        '
        'QM_MAR_Text_Unused_Box
        '
        Me.QM_MAR_Text_Unused_Box.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Text_Unused_Box.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Text_Unused_Box.ErrorImage = Nothing
        Me.QM_MAR_Text_Unused_Box.Image = My.Resources.Resources.info
        Me.QM_MAR_Text_Unused_Box.InitialImage = Nothing
        Me.QM_MAR_Text_Unused_Box.Location = New System.Drawing.Point(466, 112)
        Me.QM_MAR_Text_Unused_Box.Name = "QM_MAR_Text_Unused_Box"
        Me.QM_MAR_Text_Unused_Box.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Text_Unused_Box.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Text_Unused_Box.TabIndex = 17
        Me.QM_MAR_Text_Unused_Box.TabStop = False
        '
        'QM_MAR_Empty_Sections
        '
        Me.QM_MAR_Empty_Sections.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Empty_Sections.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Empty_Sections.ErrorImage = Nothing
        Me.QM_MAR_Empty_Sections.Image = My.Resources.Resources.info
        Me.QM_MAR_Empty_Sections.InitialImage = Nothing
        Me.QM_MAR_Empty_Sections.Location = New System.Drawing.Point(222, 65)
        Me.QM_MAR_Empty_Sections.Name = "QM_MAR_Empty_Sections"
        Me.QM_MAR_Empty_Sections.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Empty_Sections.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Empty_Sections.TabIndex = 16
        Me.QM_MAR_Empty_Sections.TabStop = False
        '
        'QM_MAR_All_Meds
        '
        Me.QM_MAR_All_Meds.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_All_Meds.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_All_Meds.ErrorImage = Nothing
        Me.QM_MAR_All_Meds.Image = My.Resources.Resources.info
        Me.QM_MAR_All_Meds.InitialImage = Nothing
        Me.QM_MAR_All_Meds.Location = New System.Drawing.Point(222, 16)
        Me.QM_MAR_All_Meds.Name = "QM_MAR_All_Meds"
        Me.QM_MAR_All_Meds.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_All_Meds.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_All_Meds.TabIndex = 14
        Me.QM_MAR_All_Meds.TabStop = False
        '
        'MAR_All_Meds
        '
        Me.MAR_All_Meds.AutoSize = True
        Me.MAR_All_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_All_Meds.Location = New System.Drawing.Point(9, 17)
        Me.MAR_All_Meds.Name = "MAR_All_Meds"
        Me.MAR_All_Meds.Size = New System.Drawing.Size(142, 17)
        Me.MAR_All_Meds.TabIndex = 13
        Me.MAR_All_Meds.Text = "Print ALL meds available"
        Me.MAR_All_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_All_Meds.UseVisualStyleBackColor = True
        '
        'MAR_Empty_Section_ChkBox
        '
        Me.MAR_Empty_Section_ChkBox.AutoSize = True
        Me.MAR_Empty_Section_ChkBox.Location = New System.Drawing.Point(9, 63)
        Me.MAR_Empty_Section_ChkBox.Name = "MAR_Empty_Section_ChkBox"
        Me.MAR_Empty_Section_ChkBox.Size = New System.Drawing.Size(202, 17)
        Me.MAR_Empty_Section_ChkBox.TabIndex = 12
        Me.MAR_Empty_Section_ChkBox.Text = "Print Empty Sections for manual Input"
        Me.MAR_Empty_Section_ChkBox.UseVisualStyleBackColor = True
        '
        'TabPage96
        '
        Me.TabPage96.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage96.Controls.Add(Me.GroupBox30)
        Me.TabPage96.Location = New System.Drawing.Point(4, 24)
        Me.TabPage96.Name = "TabPage96"
        Me.TabPage96.Size = New System.Drawing.Size(762, 400)
        Me.TabPage96.TabIndex = 6
        Me.TabPage96.Text = "Print Seq"
        '
        'GroupBox30
        '
        Me.GroupBox30.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox30.Controls.Add(Me.MAR_Split_Month)
        Me.GroupBox30.Controls.Add(Me.MAR_Sort_Sequence)
        Me.GroupBox30.Controls.Add(Me.Label247)
        Me.GroupBox30.Controls.Add(Me.Tab_MAR_Grouping)
        Me.GroupBox30.Controls.Add(Me.MAR_Seq_Oth)
        Me.GroupBox30.Controls.Add(Me.Label117)
        Me.GroupBox30.Controls.Add(Me.MAR_Seq_Trt)
        Me.GroupBox30.Controls.Add(Me.Label116)
        Me.GroupBox30.Controls.Add(Me.MAR_Seq_PRN)
        Me.GroupBox30.Controls.Add(Me.Label115)
        Me.GroupBox30.Controls.Add(Me.MAR_Seq_Meds)
        Me.GroupBox30.Controls.Add(Me.Label7)
        Me.GroupBox30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox30.Location = New System.Drawing.Point(4, 11)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(755, 224)
        Me.GroupBox30.TabIndex = 61
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "MAR Print Sequence"
        '
        'MAR_Split_Month
        '
        Me.MAR_Split_Month.AutoSize = True
        Me.MAR_Split_Month.Location = New System.Drawing.Point(12, 201)
        Me.MAR_Split_Month.Name = "MAR_Split_Month"
        Me.MAR_Split_Month.Size = New System.Drawing.Size(200, 17)
        Me.MAR_Split_Month.TabIndex = 75
        Me.MAR_Split_Month.Text = "Split Each Month on a different Page"
        Me.MAR_Split_Month.UseVisualStyleBackColor = True
        '
        'MAR_Sort_Sequence
        '
        Me.MAR_Sort_Sequence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MAR_Sort_Sequence.FormattingEnabled = True
        Me.MAR_Sort_Sequence.Items.AddRange(New Object() {"None (Default)", "Rx Number", "Drug Name", "NDC Number", "Intake Times"})
        Me.MAR_Sort_Sequence.Location = New System.Drawing.Point(221, 168)
        Me.MAR_Sort_Sequence.Name = "MAR_Sort_Sequence"
        Me.MAR_Sort_Sequence.Size = New System.Drawing.Size(124, 21)
        Me.MAR_Sort_Sequence.TabIndex = 73
        '
        'Label247
        '
        Me.Label247.AutoSize = True
        Me.Label247.Location = New System.Drawing.Point(6, 171)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(209, 13)
        Me.Label247.TabIndex = 74
        Me.Label247.Text = "Medication Sort Sequence within Grouping"
        '
        'Tab_MAR_Grouping
        '
        Me.Tab_MAR_Grouping.Controls.Add(Me.MAR_PRN_Grouping_Tab)
        Me.Tab_MAR_Grouping.Controls.Add(Me.TabPage24)
        Me.Tab_MAR_Grouping.Controls.Add(Me.NB_Grouping)
        Me.Tab_MAR_Grouping.Location = New System.Drawing.Point(165, 19)
        Me.Tab_MAR_Grouping.Name = "Tab_MAR_Grouping"
        Me.Tab_MAR_Grouping.SelectedIndex = 0
        Me.Tab_MAR_Grouping.Size = New System.Drawing.Size(584, 141)
        Me.Tab_MAR_Grouping.TabIndex = 72
        '
        'MAR_PRN_Grouping_Tab
        '
        Me.MAR_PRN_Grouping_Tab.BackColor = System.Drawing.Color.LightYellow
        Me.MAR_PRN_Grouping_Tab.Controls.Add(Me.PRN_Group_Title_Lbl)
        Me.MAR_PRN_Grouping_Tab.Controls.Add(Me.MAR_PRN_Group_Title)
        Me.MAR_PRN_Grouping_Tab.Controls.Add(Me.MAR_All_PRN_Separate_Page)
        Me.MAR_PRN_Grouping_Tab.Controls.Add(Me.MAR_Each_PRN_SeparatePage)
        Me.MAR_PRN_Grouping_Tab.Controls.Add(Me.MAR_PRN_With_Others)
        Me.MAR_PRN_Grouping_Tab.Location = New System.Drawing.Point(4, 22)
        Me.MAR_PRN_Grouping_Tab.Name = "MAR_PRN_Grouping_Tab"
        Me.MAR_PRN_Grouping_Tab.Padding = New System.Windows.Forms.Padding(3)
        Me.MAR_PRN_Grouping_Tab.Size = New System.Drawing.Size(576, 115)
        Me.MAR_PRN_Grouping_Tab.TabIndex = 0
        Me.MAR_PRN_Grouping_Tab.Text = "PRN Grouping"
        '
        'PRN_Group_Title_Lbl
        '
        Me.PRN_Group_Title_Lbl.AutoSize = True
        Me.PRN_Group_Title_Lbl.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRN_Group_Title_Lbl.Location = New System.Drawing.Point(208, 22)
        Me.PRN_Group_Title_Lbl.Name = "PRN_Group_Title_Lbl"
        Me.PRN_Group_Title_Lbl.Size = New System.Drawing.Size(65, 16)
        Me.PRN_Group_Title_Lbl.TabIndex = 72
        Me.PRN_Group_Title_Lbl.Text = "Specific Title"
        '
        'MAR_PRN_Group_Title
        '
        Me.MAR_PRN_Group_Title.Location = New System.Drawing.Point(275, 20)
        Me.MAR_PRN_Group_Title.MaxLength = 60
        Me.MAR_PRN_Group_Title.Name = "MAR_PRN_Group_Title"
        Me.MAR_PRN_Group_Title.Size = New System.Drawing.Size(263, 20)
        Me.MAR_PRN_Group_Title.TabIndex = 71
        '
        'MAR_All_PRN_Separate_Page
        '
        Me.MAR_All_PRN_Separate_Page.AutoSize = True
        Me.MAR_All_PRN_Separate_Page.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_All_PRN_Separate_Page.Location = New System.Drawing.Point(6, 6)
        Me.MAR_All_PRN_Separate_Page.Name = "MAR_All_PRN_Separate_Page"
        Me.MAR_All_PRN_Separate_Page.Size = New System.Drawing.Size(161, 20)
        Me.MAR_All_PRN_Separate_Page.TabIndex = 68
        Me.MAR_All_PRN_Separate_Page.TabStop = True
        Me.MAR_All_PRN_Separate_Page.Text = "All PRN on a Separate Page"
        Me.MAR_All_PRN_Separate_Page.UseVisualStyleBackColor = True
        '
        'MAR_Each_PRN_SeparatePage
        '
        Me.MAR_Each_PRN_SeparatePage.AutoSize = True
        Me.MAR_Each_PRN_SeparatePage.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Each_PRN_SeparatePage.Location = New System.Drawing.Point(6, 26)
        Me.MAR_Each_PRN_SeparatePage.Name = "MAR_Each_PRN_SeparatePage"
        Me.MAR_Each_PRN_SeparatePage.Size = New System.Drawing.Size(174, 20)
        Me.MAR_Each_PRN_SeparatePage.TabIndex = 69
        Me.MAR_Each_PRN_SeparatePage.TabStop = True
        Me.MAR_Each_PRN_SeparatePage.Text = "Each PRN on a Separate Page"
        Me.MAR_Each_PRN_SeparatePage.UseVisualStyleBackColor = True
        '
        'MAR_PRN_With_Others
        '
        Me.MAR_PRN_With_Others.AutoSize = True
        Me.MAR_PRN_With_Others.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_PRN_With_Others.Location = New System.Drawing.Point(6, 47)
        Me.MAR_PRN_With_Others.Name = "MAR_PRN_With_Others"
        Me.MAR_PRN_With_Others.Size = New System.Drawing.Size(133, 20)
        Me.MAR_PRN_With_Others.TabIndex = 70
        Me.MAR_PRN_With_Others.TabStop = True
        Me.MAR_PRN_With_Others.Text = "PRN's with other Meds"
        Me.MAR_PRN_With_Others.UseVisualStyleBackColor = True
        '
        'TabPage24
        '
        Me.TabPage24.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage24.Controls.Add(Me.MAR_Med_Grouping)
        Me.TabPage24.Location = New System.Drawing.Point(4, 22)
        Me.TabPage24.Name = "TabPage24"
        Me.TabPage24.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage24.Size = New System.Drawing.Size(576, 115)
        Me.TabPage24.TabIndex = 1
        Me.TabPage24.Text = "SPC Process"
        '
        'MAR_Med_Grouping
        '
        Me.MAR_Med_Grouping.AutoSize = True
        Me.MAR_Med_Grouping.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Med_Grouping.Location = New System.Drawing.Point(10, 18)
        Me.MAR_Med_Grouping.Name = "MAR_Med_Grouping"
        Me.MAR_Med_Grouping.Size = New System.Drawing.Size(273, 19)
        Me.MAR_Med_Grouping.TabIndex = 71
        Me.MAR_Med_Grouping.Text = "Use Med Grouping to Print on different Pages"
        Me.MAR_Med_Grouping.UseVisualStyleBackColor = True
        '
        'NB_Grouping
        '
        Me.NB_Grouping.BackColor = System.Drawing.Color.LightYellow
        Me.NB_Grouping.Controls.Add(Me.NB_Group_title_Lbl)
        Me.NB_Grouping.Controls.Add(Me.MAR_NB_Group_Title)
        Me.NB_Grouping.Controls.Add(Me.MAR_non_Blister_Apply_PRN)
        Me.NB_Grouping.Controls.Add(Me.MAR_Non_Blister_Together)
        Me.NB_Grouping.Controls.Add(Me.MAR_Non_Blister_Each_Separate)
        Me.NB_Grouping.Controls.Add(Me.MAR_Non_Blister_ALL_Separate)
        Me.NB_Grouping.Location = New System.Drawing.Point(4, 22)
        Me.NB_Grouping.Name = "NB_Grouping"
        Me.NB_Grouping.Padding = New System.Windows.Forms.Padding(3)
        Me.NB_Grouping.Size = New System.Drawing.Size(576, 115)
        Me.NB_Grouping.TabIndex = 2
        Me.NB_Grouping.Text = "Non-Blister Meds Grouping"
        '
        'NB_Group_title_Lbl
        '
        Me.NB_Group_title_Lbl.AutoSize = True
        Me.NB_Group_title_Lbl.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NB_Group_title_Lbl.Location = New System.Drawing.Point(250, 23)
        Me.NB_Group_title_Lbl.Name = "NB_Group_title_Lbl"
        Me.NB_Group_title_Lbl.Size = New System.Drawing.Size(65, 16)
        Me.NB_Group_title_Lbl.TabIndex = 74
        Me.NB_Group_title_Lbl.Text = "Specific Title"
        '
        'MAR_NB_Group_Title
        '
        Me.MAR_NB_Group_Title.Location = New System.Drawing.Point(317, 21)
        Me.MAR_NB_Group_Title.MaxLength = 60
        Me.MAR_NB_Group_Title.Name = "MAR_NB_Group_Title"
        Me.MAR_NB_Group_Title.Size = New System.Drawing.Size(253, 20)
        Me.MAR_NB_Group_Title.TabIndex = 73
        '
        'MAR_non_Blister_Apply_PRN
        '
        Me.MAR_non_Blister_Apply_PRN.AutoSize = True
        Me.MAR_non_Blister_Apply_PRN.Location = New System.Drawing.Point(7, 75)
        Me.MAR_non_Blister_Apply_PRN.Name = "MAR_non_Blister_Apply_PRN"
        Me.MAR_non_Blister_Apply_PRN.Size = New System.Drawing.Size(191, 17)
        Me.MAR_non_Blister_Apply_PRN.TabIndex = 72
        Me.MAR_non_Blister_Apply_PRN.Text = "Apply above settings to PRN Meds"
        Me.MAR_non_Blister_Apply_PRN.UseVisualStyleBackColor = True
        '
        'MAR_Non_Blister_Together
        '
        Me.MAR_Non_Blister_Together.AutoSize = True
        Me.MAR_Non_Blister_Together.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Non_Blister_Together.Location = New System.Drawing.Point(6, 48)
        Me.MAR_Non_Blister_Together.Name = "MAR_Non_Blister_Together"
        Me.MAR_Non_Blister_Together.Size = New System.Drawing.Size(212, 20)
        Me.MAR_Non_Blister_Together.TabIndex = 71
        Me.MAR_Non_Blister_Together.TabStop = True
        Me.MAR_Non_Blister_Together.Text = "Keep Non-Blister Meds with other Meds"
        Me.MAR_Non_Blister_Together.UseVisualStyleBackColor = True
        '
        'MAR_Non_Blister_Each_Separate
        '
        Me.MAR_Non_Blister_Each_Separate.AutoSize = True
        Me.MAR_Non_Blister_Each_Separate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Non_Blister_Each_Separate.Location = New System.Drawing.Point(6, 27)
        Me.MAR_Non_Blister_Each_Separate.Name = "MAR_Non_Blister_Each_Separate"
        Me.MAR_Non_Blister_Each_Separate.Size = New System.Drawing.Size(232, 20)
        Me.MAR_Non_Blister_Each_Separate.TabIndex = 70
        Me.MAR_Non_Blister_Each_Separate.TabStop = True
        Me.MAR_Non_Blister_Each_Separate.Text = "Each Non-Blister Meds on a Separate Page"
        Me.MAR_Non_Blister_Each_Separate.UseVisualStyleBackColor = True
        '
        'MAR_Non_Blister_ALL_Separate
        '
        Me.MAR_Non_Blister_ALL_Separate.AutoSize = True
        Me.MAR_Non_Blister_ALL_Separate.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Non_Blister_ALL_Separate.Location = New System.Drawing.Point(6, 6)
        Me.MAR_Non_Blister_ALL_Separate.Name = "MAR_Non_Blister_ALL_Separate"
        Me.MAR_Non_Blister_ALL_Separate.Size = New System.Drawing.Size(219, 20)
        Me.MAR_Non_Blister_ALL_Separate.TabIndex = 69
        Me.MAR_Non_Blister_ALL_Separate.TabStop = True
        Me.MAR_Non_Blister_ALL_Separate.Text = "All Non-Blister Meds on a Separate Page"
        Me.MAR_Non_Blister_ALL_Separate.UseVisualStyleBackColor = True
        '
        'MAR_Seq_Oth
        '
        Me.MAR_Seq_Oth.Location = New System.Drawing.Point(107, 116)
        Me.MAR_Seq_Oth.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.MAR_Seq_Oth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MAR_Seq_Oth.Name = "MAR_Seq_Oth"
        Me.MAR_Seq_Oth.Size = New System.Drawing.Size(33, 20)
        Me.MAR_Seq_Oth.TabIndex = 66
        Me.MAR_Seq_Oth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(8, 118)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(84, 13)
        Me.Label117.TabIndex = 65
        Me.Label117.Text = "MAR Only Meds"
        '
        'MAR_Seq_Trt
        '
        Me.MAR_Seq_Trt.Location = New System.Drawing.Point(107, 91)
        Me.MAR_Seq_Trt.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.MAR_Seq_Trt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MAR_Seq_Trt.Name = "MAR_Seq_Trt"
        Me.MAR_Seq_Trt.Size = New System.Drawing.Size(33, 20)
        Me.MAR_Seq_Trt.TabIndex = 64
        Me.MAR_Seq_Trt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(8, 93)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(95, 13)
        Me.Label116.TabIndex = 63
        Me.Label116.Text = "Treatments / Diets"
        '
        'MAR_Seq_PRN
        '
        Me.MAR_Seq_PRN.Location = New System.Drawing.Point(107, 66)
        Me.MAR_Seq_PRN.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.MAR_Seq_PRN.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MAR_Seq_PRN.Name = "MAR_Seq_PRN"
        Me.MAR_Seq_PRN.Size = New System.Drawing.Size(33, 20)
        Me.MAR_Seq_PRN.TabIndex = 62
        Me.MAR_Seq_PRN.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(8, 68)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(66, 13)
        Me.Label115.TabIndex = 61
        Me.Label115.Text = "PRN's Meds"
        '
        'MAR_Seq_Meds
        '
        Me.MAR_Seq_Meds.Location = New System.Drawing.Point(107, 41)
        Me.MAR_Seq_Meds.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.MAR_Seq_Meds.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MAR_Seq_Meds.Name = "MAR_Seq_Meds"
        Me.MAR_Seq_Meds.Size = New System.Drawing.Size(33, 20)
        Me.MAR_Seq_Meds.TabIndex = 60
        Me.MAR_Seq_Meds.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "Standard Meds"
        '
        'TabPage20
        '
        Me.TabPage20.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage20.Controls.Add(Me.MAR_Top2_Font)
        Me.TabPage20.Controls.Add(Me.MAR_Top2_Text)
        Me.TabPage20.Controls.Add(Me.MAR_Top2_Image_Clear)
        Me.TabPage20.Controls.Add(Me.Label127)
        Me.TabPage20.Controls.Add(Me.MAR_Top2_Image)
        Me.TabPage20.Controls.Add(Me.MAR_Top2_Image_Choose)
        Me.TabPage20.Controls.Add(Me.MAR_Top_Font)
        Me.TabPage20.Controls.Add(Me.MAR_Top_Text)
        Me.TabPage20.Controls.Add(Me.MAR_Top_Image_Clear)
        Me.TabPage20.Controls.Add(Me.Label114)
        Me.TabPage20.Controls.Add(Me.MAR_Top_Image)
        Me.TabPage20.Controls.Add(Me.MAr_Top_Image_Choose)
        Me.TabPage20.Location = New System.Drawing.Point(4, 24)
        Me.TabPage20.Name = "TabPage20"
        Me.TabPage20.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage20.Size = New System.Drawing.Size(762, 400)
        Me.TabPage20.TabIndex = 0
        Me.TabPage20.Text = "Top Section"
        '
        'MAR_Top2_Font
        '
        Me.MAR_Top2_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Top2_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MAR_Top2_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Top2_Font.Location = New System.Drawing.Point(702, 243)
        Me.MAR_Top2_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MAR_Top2_Font.Name = "MAR_Top2_Font"
        Me.MAR_Top2_Font.Size = New System.Drawing.Size(40, 25)
        Me.MAR_Top2_Font.TabIndex = 93
        Me.MAR_Top2_Font.TabStop = False
        Me.MAR_Top2_Font.Text = "Aa"
        Me.MAR_Top2_Font.UseVisualStyleBackColor = False
        '
        'MAR_Top2_Text
        '
        Me.MAR_Top2_Text.AllowUserToResizeColumns = False
        Me.MAR_Top2_Text.AllowUserToResizeRows = False
        Me.MAR_Top2_Text.BackgroundColor = System.Drawing.Color.Silver
        Me.MAR_Top2_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MAR_Top2_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3})
        Me.MAR_Top2_Text.Location = New System.Drawing.Point(8, 231)
        Me.MAR_Top2_Text.Name = "MAR_Top2_Text"
        Me.MAR_Top2_Text.Size = New System.Drawing.Size(678, 115)
        Me.MAR_Top2_Text.TabIndex = 92
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MAR_Top2_Image_Clear
        '
        Me.MAR_Top2_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Top2_Image_Clear.Location = New System.Drawing.Point(621, 200)
        Me.MAR_Top2_Image_Clear.Name = "MAR_Top2_Image_Clear"
        Me.MAR_Top2_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MAR_Top2_Image_Clear.TabIndex = 88
        Me.MAR_Top2_Image_Clear.Text = "Clear"
        Me.MAR_Top2_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(6, 203)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(48, 15)
        Me.Label127.TabIndex = 90
        Me.Label127.Text = "Image :"
        '
        'MAR_Top2_Image
        '
        Me.MAR_Top2_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MAR_Top2_Image.Enabled = False
        Me.MAR_Top2_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Top2_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MAR_Top2_Image.Location = New System.Drawing.Point(56, 200)
        Me.MAR_Top2_Image.Name = "MAR_Top2_Image"
        Me.MAR_Top2_Image.Size = New System.Drawing.Size(525, 21)
        Me.MAR_Top2_Image.TabIndex = 89
        '
        'MAR_Top2_Image_Choose
        '
        Me.MAR_Top2_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Top2_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Top2_Image_Choose.Location = New System.Drawing.Point(586, 200)
        Me.MAR_Top2_Image_Choose.Name = "MAR_Top2_Image_Choose"
        Me.MAR_Top2_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MAR_Top2_Image_Choose.TabIndex = 91
        Me.MAR_Top2_Image_Choose.TabStop = False
        Me.MAR_Top2_Image_Choose.Text = "..."
        Me.MAR_Top2_Image_Choose.UseVisualStyleBackColor = False
        '
        'MAR_Top_Font
        '
        Me.MAR_Top_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Top_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MAR_Top_Font.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.MAR_Top_Font.FlatAppearance.BorderSize = 2
        Me.MAR_Top_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Top_Font.Location = New System.Drawing.Point(702, 65)
        Me.MAR_Top_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MAR_Top_Font.Name = "MAR_Top_Font"
        Me.MAR_Top_Font.Size = New System.Drawing.Size(40, 25)
        Me.MAR_Top_Font.TabIndex = 87
        Me.MAR_Top_Font.TabStop = False
        Me.MAR_Top_Font.Text = "Aa"
        Me.MAR_Top_Font.UseVisualStyleBackColor = False
        '
        'MAR_Top_Text
        '
        Me.MAR_Top_Text.AllowUserToResizeColumns = False
        Me.MAR_Top_Text.AllowUserToResizeRows = False
        Me.MAR_Top_Text.BackgroundColor = System.Drawing.Color.Silver
        Me.MAR_Top_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MAR_Top_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4})
        Me.MAR_Top_Text.Location = New System.Drawing.Point(8, 53)
        Me.MAR_Top_Text.Name = "MAR_Top_Text"
        Me.MAR_Top_Text.Size = New System.Drawing.Size(678, 116)
        Me.MAR_Top_Text.TabIndex = 86
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MAR_Top_Image_Clear
        '
        Me.MAR_Top_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Top_Image_Clear.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.MAR_Top_Image_Clear.FlatAppearance.BorderSize = 2
        Me.MAR_Top_Image_Clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Top_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MAR_Top_Image_Clear.Name = "MAR_Top_Image_Clear"
        Me.MAR_Top_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MAR_Top_Image_Clear.TabIndex = 25
        Me.MAR_Top_Image_Clear.Text = "Clear"
        Me.MAR_Top_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(6, 25)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(48, 15)
        Me.Label114.TabIndex = 72
        Me.Label114.Text = "Image :"
        '
        'MAR_Top_Image
        '
        Me.MAR_Top_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MAR_Top_Image.Enabled = False
        Me.MAR_Top_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Top_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MAR_Top_Image.Location = New System.Drawing.Point(56, 22)
        Me.MAR_Top_Image.Name = "MAR_Top_Image"
        Me.MAR_Top_Image.Size = New System.Drawing.Size(525, 21)
        Me.MAR_Top_Image.TabIndex = 71
        '
        'MAr_Top_Image_Choose
        '
        Me.MAr_Top_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAr_Top_Image_Choose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MAr_Top_Image_Choose.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.MAr_Top_Image_Choose.FlatAppearance.BorderSize = 2
        Me.MAr_Top_Image_Choose.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAr_Top_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MAr_Top_Image_Choose.Name = "MAr_Top_Image_Choose"
        Me.MAr_Top_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MAr_Top_Image_Choose.TabIndex = 73
        Me.MAr_Top_Image_Choose.TabStop = False
        Me.MAr_Top_Image_Choose.Text = "..."
        Me.MAr_Top_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage21
        '
        Me.TabPage21.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage21.Controls.Add(Me.MAR_Sig_Font)
        Me.TabPage21.Controls.Add(Me.MAR_Sig_Text)
        Me.TabPage21.Controls.Add(Me.MAR_Sig_Image_Clear)
        Me.TabPage21.Controls.Add(Me.Label121)
        Me.TabPage21.Controls.Add(Me.MAR_Sig_Image)
        Me.TabPage21.Controls.Add(Me.MAR_Sig_Image_Choose)
        Me.TabPage21.Location = New System.Drawing.Point(4, 24)
        Me.TabPage21.Name = "TabPage21"
        Me.TabPage21.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage21.Size = New System.Drawing.Size(762, 400)
        Me.TabPage21.TabIndex = 1
        Me.TabPage21.Text = "Signatures"
        '
        'MAR_Sig_Font
        '
        Me.MAR_Sig_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Sig_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MAR_Sig_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Sig_Font.Location = New System.Drawing.Point(702, 65)
        Me.MAR_Sig_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MAR_Sig_Font.Name = "MAR_Sig_Font"
        Me.MAR_Sig_Font.Size = New System.Drawing.Size(40, 25)
        Me.MAR_Sig_Font.TabIndex = 88
        Me.MAR_Sig_Font.TabStop = False
        Me.MAR_Sig_Font.Text = "Aa"
        Me.MAR_Sig_Font.UseVisualStyleBackColor = False
        '
        'MAR_Sig_Text
        '
        Me.MAR_Sig_Text.AllowUserToResizeColumns = False
        Me.MAR_Sig_Text.AllowUserToResizeRows = False
        Me.MAR_Sig_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MAR_Sig_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5})
        Me.MAR_Sig_Text.Location = New System.Drawing.Point(8, 53)
        Me.MAR_Sig_Text.Name = "MAR_Sig_Text"
        Me.MAR_Sig_Text.Size = New System.Drawing.Size(678, 115)
        Me.MAR_Sig_Text.TabIndex = 87
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MAR_Sig_Image_Clear
        '
        Me.MAR_Sig_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Sig_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MAR_Sig_Image_Clear.Name = "MAR_Sig_Image_Clear"
        Me.MAR_Sig_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MAR_Sig_Image_Clear.TabIndex = 74
        Me.MAR_Sig_Image_Clear.Text = "Clear"
        Me.MAR_Sig_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(6, 25)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(48, 15)
        Me.Label121.TabIndex = 76
        Me.Label121.Text = "Image :"
        '
        'MAR_Sig_Image
        '
        Me.MAR_Sig_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MAR_Sig_Image.Enabled = False
        Me.MAR_Sig_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Sig_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MAR_Sig_Image.Location = New System.Drawing.Point(56, 22)
        Me.MAR_Sig_Image.Name = "MAR_Sig_Image"
        Me.MAR_Sig_Image.Size = New System.Drawing.Size(525, 21)
        Me.MAR_Sig_Image.TabIndex = 75
        '
        'MAR_Sig_Image_Choose
        '
        Me.MAR_Sig_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Sig_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Sig_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MAR_Sig_Image_Choose.Name = "MAR_Sig_Image_Choose"
        Me.MAR_Sig_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MAR_Sig_Image_Choose.TabIndex = 77
        Me.MAR_Sig_Image_Choose.TabStop = False
        Me.MAR_Sig_Image_Choose.Text = "..."
        Me.MAR_Sig_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage22
        '
        Me.TabPage22.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage22.Controls.Add(Me.Allergy_Section)
        Me.TabPage22.Controls.Add(Me.Label111)
        Me.TabPage22.Controls.Add(Me.Label112)
        Me.TabPage22.Controls.Add(Me.Label113)
        Me.TabPage22.Controls.Add(Me.Allergies_3)
        Me.TabPage22.Controls.Add(Me.Allergies_2)
        Me.TabPage22.Controls.Add(Me.Allergies_1)
        Me.TabPage22.Controls.Add(Me.QM_MAR_Allergies_Usage)
        Me.TabPage22.Location = New System.Drawing.Point(4, 24)
        Me.TabPage22.Name = "TabPage22"
        Me.TabPage22.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage22.Size = New System.Drawing.Size(762, 400)
        Me.TabPage22.TabIndex = 2
        Me.TabPage22.Text = "Allergies / Diag / Other"
        '
        'Allergy_Section
        '
        Me.Allergy_Section.AutoSize = True
        Me.Allergy_Section.Location = New System.Drawing.Point(80, 16)
        Me.Allergy_Section.Name = "Allergy_Section"
        Me.Allergy_Section.Size = New System.Drawing.Size(493, 19)
        Me.Allergy_Section.TabIndex = 71
        Me.Allergy_Section.Text = "Include Allergy Section with Patient Data if available or Default Values below ot" &
    "herwise"
        Me.Allergy_Section.UseVisualStyleBackColor = True
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(13, 101)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(61, 16)
        Me.Label111.TabIndex = 69
        Me.Label111.Text = "Diet / Other"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(13, 75)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(54, 16)
        Me.Label112.TabIndex = 68
        Me.Label112.Text = "Diagnosis"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(13, 49)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(54, 16)
        Me.Label113.TabIndex = 67
        Me.Label113.Text = "Allergies :"
        '
        'Allergies_3
        '
        Me.Allergies_3.Location = New System.Drawing.Point(80, 100)
        Me.Allergies_3.MaxLength = 200
        Me.Allergies_3.Name = "Allergies_3"
        Me.Allergies_3.Size = New System.Drawing.Size(664, 21)
        Me.Allergies_3.TabIndex = 66
        '
        'Allergies_2
        '
        Me.Allergies_2.Location = New System.Drawing.Point(80, 74)
        Me.Allergies_2.MaxLength = 200
        Me.Allergies_2.Name = "Allergies_2"
        Me.Allergies_2.Size = New System.Drawing.Size(664, 21)
        Me.Allergies_2.TabIndex = 65
        '
        'Allergies_1
        '
        Me.Allergies_1.Location = New System.Drawing.Point(80, 48)
        Me.Allergies_1.MaxLength = 200
        Me.Allergies_1.Name = "Allergies_1"
        Me.Allergies_1.Size = New System.Drawing.Size(664, 21)
        Me.Allergies_1.TabIndex = 64
        '
        'QM_MAR_Allergies_Usage
        '
        Me.QM_MAR_Allergies_Usage.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Allergies_Usage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Allergies_Usage.ErrorImage = Nothing
        Me.QM_MAR_Allergies_Usage.Image = My.Resources.Resources.info
        Me.QM_MAR_Allergies_Usage.InitialImage = Nothing
        Me.QM_MAR_Allergies_Usage.Location = New System.Drawing.Point(519, 16)
        Me.QM_MAR_Allergies_Usage.Name = "QM_MAR_Allergies_Usage"
        Me.QM_MAR_Allergies_Usage.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Allergies_Usage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Allergies_Usage.TabIndex = 15
        Me.QM_MAR_Allergies_Usage.TabStop = False
        '
        'MAR_Tabpage
        '
        Me.MAR_Tabpage.BackColor = System.Drawing.Color.LightYellow
        Me.MAR_Tabpage.Controls.Add(Me.MAR_Bot_Font)
        Me.MAR_Tabpage.Controls.Add(Me.MAR_Bot_Text)
        Me.MAR_Tabpage.Controls.Add(Me.MAR_Bot_Image_Clear)
        Me.MAR_Tabpage.Controls.Add(Me.Label123)
        Me.MAR_Tabpage.Controls.Add(Me.MAR_Bot_Image)
        Me.MAR_Tabpage.Controls.Add(Me.MAR_Bot_Image_Choose)
        Me.MAR_Tabpage.Location = New System.Drawing.Point(4, 24)
        Me.MAR_Tabpage.Name = "MAR_Tabpage"
        Me.MAR_Tabpage.Padding = New System.Windows.Forms.Padding(3)
        Me.MAR_Tabpage.Size = New System.Drawing.Size(762, 400)
        Me.MAR_Tabpage.TabIndex = 4
        Me.MAR_Tabpage.Text = "Bottom Section"
        '
        'MAR_Bot_Font
        '
        Me.MAR_Bot_Font.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Bot_Font.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MAR_Bot_Font.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Bot_Font.Location = New System.Drawing.Point(702, 65)
        Me.MAR_Bot_Font.Margin = New System.Windows.Forms.Padding(0)
        Me.MAR_Bot_Font.Name = "MAR_Bot_Font"
        Me.MAR_Bot_Font.Size = New System.Drawing.Size(40, 25)
        Me.MAR_Bot_Font.TabIndex = 86
        Me.MAR_Bot_Font.TabStop = False
        Me.MAR_Bot_Font.Text = "Aa"
        Me.MAR_Bot_Font.UseVisualStyleBackColor = False
        '
        'MAR_Bot_Text
        '
        Me.MAR_Bot_Text.AllowUserToResizeColumns = False
        Me.MAR_Bot_Text.AllowUserToResizeRows = False
        Me.MAR_Bot_Text.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MAR_Bot_Text.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2})
        Me.MAR_Bot_Text.Location = New System.Drawing.Point(8, 53)
        Me.MAR_Bot_Text.Name = "MAR_Bot_Text"
        Me.MAR_Bot_Text.Size = New System.Drawing.Size(678, 115)
        Me.MAR_Bot_Text.TabIndex = 85
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Report Line"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MAR_Bot_Image_Clear
        '
        Me.MAR_Bot_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Bot_Image_Clear.Location = New System.Drawing.Point(621, 22)
        Me.MAR_Bot_Image_Clear.Name = "MAR_Bot_Image_Clear"
        Me.MAR_Bot_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.MAR_Bot_Image_Clear.TabIndex = 74
        Me.MAR_Bot_Image_Clear.Text = "Clear"
        Me.MAR_Bot_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(6, 25)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(48, 15)
        Me.Label123.TabIndex = 82
        Me.Label123.Text = "Image :"
        '
        'MAR_Bot_Image
        '
        Me.MAR_Bot_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MAR_Bot_Image.Enabled = False
        Me.MAR_Bot_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Bot_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.MAR_Bot_Image.Location = New System.Drawing.Point(56, 22)
        Me.MAR_Bot_Image.Name = "MAR_Bot_Image"
        Me.MAR_Bot_Image.Size = New System.Drawing.Size(525, 21)
        Me.MAR_Bot_Image.TabIndex = 81
        '
        'MAR_Bot_Image_Choose
        '
        Me.MAR_Bot_Image_Choose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MAR_Bot_Image_Choose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Bot_Image_Choose.Location = New System.Drawing.Point(586, 22)
        Me.MAR_Bot_Image_Choose.Name = "MAR_Bot_Image_Choose"
        Me.MAR_Bot_Image_Choose.Size = New System.Drawing.Size(29, 23)
        Me.MAR_Bot_Image_Choose.TabIndex = 83
        Me.MAR_Bot_Image_Choose.TabStop = False
        Me.MAR_Bot_Image_Choose.Text = "..."
        Me.MAR_Bot_Image_Choose.UseVisualStyleBackColor = False
        '
        'TabPage41
        '
        Me.TabPage41.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage41.Controls.Add(Me.Final_Image_Height_Lbl)
        Me.TabPage41.Controls.Add(Me.MAR_Final_ImageHeight)
        Me.TabPage41.Controls.Add(Me.MAR_Final_PRN_Only)
        Me.TabPage41.Controls.Add(Me.Final_Next_Page)
        Me.TabPage41.Controls.Add(Me.Final_Txt_Cnt3)
        Me.TabPage41.Controls.Add(Me.Final_Txt_Cnt2)
        Me.TabPage41.Controls.Add(Me.Final_Txt_Cnt1)
        Me.TabPage41.Controls.Add(Me.Final_Image_Clear)
        Me.TabPage41.Controls.Add(Me.Label181)
        Me.TabPage41.Controls.Add(Me.Final_Image)
        Me.TabPage41.Controls.Add(Me.Final_Image_select)
        Me.TabPage41.Controls.Add(Me.Label182)
        Me.TabPage41.Controls.Add(Me.Label183)
        Me.TabPage41.Controls.Add(Me.Label184)
        Me.TabPage41.Controls.Add(Me.Final_Text3)
        Me.TabPage41.Controls.Add(Me.Final_Text2)
        Me.TabPage41.Controls.Add(Me.Final_Text1)
        Me.TabPage41.Location = New System.Drawing.Point(4, 24)
        Me.TabPage41.Name = "TabPage41"
        Me.TabPage41.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage41.Size = New System.Drawing.Size(762, 400)
        Me.TabPage41.TabIndex = 5
        Me.TabPage41.Text = "Final Page"
        '
        'Final_Image_Height_Lbl
        '
        Me.Final_Image_Height_Lbl.AutoSize = True
        Me.Final_Image_Height_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Final_Image_Height_Lbl.Location = New System.Drawing.Point(263, 120)
        Me.Final_Image_Height_Lbl.Name = "Final_Image_Height_Lbl"
        Me.Final_Image_Height_Lbl.Size = New System.Drawing.Size(183, 15)
        Me.Final_Image_Height_Lbl.TabIndex = 100
        Me.Final_Image_Height_Lbl.Text = "Image Height ( 100ths if inches )"
        '
        'MAR_Final_ImageHeight
        '
        Me.MAR_Final_ImageHeight.Location = New System.Drawing.Point(452, 120)
        Me.MAR_Final_ImageHeight.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.MAR_Final_ImageHeight.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MAR_Final_ImageHeight.Name = "MAR_Final_ImageHeight"
        Me.MAR_Final_ImageHeight.Size = New System.Drawing.Size(45, 21)
        Me.MAR_Final_ImageHeight.TabIndex = 99
        Me.MAR_Final_ImageHeight.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'MAR_Final_PRN_Only
        '
        Me.MAR_Final_PRN_Only.AutoSize = True
        Me.MAR_Final_PRN_Only.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Final_PRN_Only.Location = New System.Drawing.Point(6, 141)
        Me.MAR_Final_PRN_Only.Name = "MAR_Final_PRN_Only"
        Me.MAR_Final_PRN_Only.Size = New System.Drawing.Size(190, 19)
        Me.MAR_Final_PRN_Only.TabIndex = 98
        Me.MAR_Final_PRN_Only.Text = "Print Only if PRN's are present"
        Me.MAR_Final_PRN_Only.UseVisualStyleBackColor = True
        '
        'Final_Next_Page
        '
        Me.Final_Next_Page.AutoSize = True
        Me.Final_Next_Page.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Final_Next_Page.Location = New System.Drawing.Point(6, 120)
        Me.Final_Next_Page.Name = "Final_Next_Page"
        Me.Final_Next_Page.Size = New System.Drawing.Size(174, 19)
        Me.Final_Next_Page.TabIndex = 97
        Me.Final_Next_Page.Text = "Always Print on Blank Page"
        Me.Final_Next_Page.UseVisualStyleBackColor = True
        '
        'Final_Txt_Cnt3
        '
        Me.Final_Txt_Cnt3.Location = New System.Drawing.Point(622, 89)
        Me.Final_Txt_Cnt3.Name = "Final_Txt_Cnt3"
        Me.Final_Txt_Cnt3.Size = New System.Drawing.Size(45, 21)
        Me.Final_Txt_Cnt3.TabIndex = 96
        '
        'Final_Txt_Cnt2
        '
        Me.Final_Txt_Cnt2.Location = New System.Drawing.Point(622, 64)
        Me.Final_Txt_Cnt2.Name = "Final_Txt_Cnt2"
        Me.Final_Txt_Cnt2.Size = New System.Drawing.Size(45, 21)
        Me.Final_Txt_Cnt2.TabIndex = 95
        '
        'Final_Txt_Cnt1
        '
        Me.Final_Txt_Cnt1.Location = New System.Drawing.Point(623, 40)
        Me.Final_Txt_Cnt1.Name = "Final_Txt_Cnt1"
        Me.Final_Txt_Cnt1.Size = New System.Drawing.Size(45, 21)
        Me.Final_Txt_Cnt1.TabIndex = 94
        '
        'Final_Image_Clear
        '
        Me.Final_Image_Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Final_Image_Clear.Location = New System.Drawing.Point(659, 11)
        Me.Final_Image_Clear.Name = "Final_Image_Clear"
        Me.Final_Image_Clear.Size = New System.Drawing.Size(66, 23)
        Me.Final_Image_Clear.TabIndex = 84
        Me.Final_Image_Clear.Text = "Clear"
        Me.Final_Image_Clear.UseVisualStyleBackColor = False
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label181.Location = New System.Drawing.Point(1, 16)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(52, 16)
        Me.Label181.TabIndex = 92
        Me.Label181.Text = "Image :"
        '
        'Final_Image
        '
        Me.Final_Image.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Final_Image.Enabled = False
        Me.Final_Image.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Final_Image.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.Final_Image.Location = New System.Drawing.Point(54, 11)
        Me.Final_Image.Name = "Final_Image"
        Me.Final_Image.Size = New System.Drawing.Size(561, 21)
        Me.Final_Image.TabIndex = 91
        '
        'Final_Image_select
        '
        Me.Final_Image_select.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Final_Image_select.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Final_Image_select.Location = New System.Drawing.Point(623, 11)
        Me.Final_Image_select.Name = "Final_Image_select"
        Me.Final_Image_select.Size = New System.Drawing.Size(29, 23)
        Me.Final_Image_select.TabIndex = 93
        Me.Final_Image_select.TabStop = False
        Me.Final_Image_select.Text = "..."
        Me.Final_Image_select.UseVisualStyleBackColor = False
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label182.Location = New System.Drawing.Point(3, 91)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(43, 16)
        Me.Label182.TabIndex = 90
        Me.Label182.Text = "Line 3"
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label183.Location = New System.Drawing.Point(3, 67)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(43, 16)
        Me.Label183.TabIndex = 89
        Me.Label183.Text = "Line 2"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label184.Location = New System.Drawing.Point(3, 42)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(43, 16)
        Me.Label184.TabIndex = 88
        Me.Label184.Text = "Line 1"
        '
        'Final_Text3
        '
        Me.Final_Text3.Location = New System.Drawing.Point(54, 89)
        Me.Final_Text3.MaxLength = 200
        Me.Final_Text3.Name = "Final_Text3"
        Me.Final_Text3.Size = New System.Drawing.Size(561, 21)
        Me.Final_Text3.TabIndex = 87
        '
        'Final_Text2
        '
        Me.Final_Text2.Location = New System.Drawing.Point(54, 64)
        Me.Final_Text2.MaxLength = 200
        Me.Final_Text2.Name = "Final_Text2"
        Me.Final_Text2.Size = New System.Drawing.Size(561, 21)
        Me.Final_Text2.TabIndex = 86
        '
        'Final_Text1
        '
        Me.Final_Text1.Location = New System.Drawing.Point(54, 40)
        Me.Final_Text1.MaxLength = 200
        Me.Final_Text1.Name = "Final_Text1"
        Me.Final_Text1.Size = New System.Drawing.Size(561, 21)
        Me.Final_Text1.TabIndex = 85
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabControl1.Controls.Add(Me.TabPage31)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage39)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage28)
    End Sub

End Class
