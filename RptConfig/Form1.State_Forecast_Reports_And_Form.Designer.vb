Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart12()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button46.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button46.Location = New System.Drawing.Point(523, 13)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(66, 23)
        Me.Button46.TabIndex = 74
        Me.Button46.Text = "Clear"
        Me.Button46.UseVisualStyleBackColor = False
        '
        'Label216
        '
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(6, 20)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(42, 13)
        Me.Label216.TabIndex = 82
        Me.Label216.Text = "Image :"
        '
        'TextBox64
        '
        Me.TextBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TextBox64.Enabled = False
        Me.TextBox64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox64.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.TextBox64.Location = New System.Drawing.Point(49, 15)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(433, 21)
        Me.TextBox64.TabIndex = 81
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button47.Location = New System.Drawing.Point(488, 13)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(29, 23)
        Me.Button47.TabIndex = 83
        Me.Button47.TabStop = False
        Me.Button47.Text = "..."
        Me.Button47.UseVisualStyleBackColor = False
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button48.Location = New System.Drawing.Point(652, 37)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(94, 23)
        Me.Button48.TabIndex = 78
        Me.Button48.Text = "Show Preview"
        Me.Button48.UseVisualStyleBackColor = False
        '
        'TabPage81
        '
        Me.TabPage81.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage81.Controls.Add(Me.CheckBox36)
        Me.TabPage81.Location = New System.Drawing.Point(4, 22)
        Me.TabPage81.Name = "TabPage81"
        Me.TabPage81.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage81.Size = New System.Drawing.Size(758, 351)
        Me.TabPage81.TabIndex = 4
        Me.TabPage81.Text = "State Compliance Reports"
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckBox36.Location = New System.Drawing.Point(16, 19)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(304, 17)
        Me.CheckBox36.TabIndex = 17
        Me.CheckBox36.Text = "CALIFORNIA : Automatically Print Drug Report After Labels"
        Me.CheckBox36.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'TabPage82
        '
        Me.TabPage82.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage82.Controls.Add(Me.ComboBox7)
        Me.TabPage82.Controls.Add(Me.CheckBox37)
        Me.TabPage82.Location = New System.Drawing.Point(4, 22)
        Me.TabPage82.Name = "TabPage82"
        Me.TabPage82.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage82.Size = New System.Drawing.Size(758, 351)
        Me.TabPage82.TabIndex = 5
        Me.TabPage82.Text = "Med Forecast Report"
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"Print Detail Section Only", "Print Summary Section Only", "Print Both Detail and Summary Sections"})
        Me.ComboBox7.Location = New System.Drawing.Point(17, 47)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(198, 21)
        Me.ComboBox7.TabIndex = 21
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckBox37.Location = New System.Drawing.Point(17, 15)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(142, 17)
        Me.CheckBox37.TabIndex = 20
        Me.CheckBox37.Text = "Print ALL meds available"
        Me.CheckBox37.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'Save_Btn
        '
        Me.Save_Btn.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Save_Btn.Location = New System.Drawing.Point(1033, 477)
        Me.Save_Btn.Name = "Save_Btn"
        Me.Save_Btn.Size = New System.Drawing.Size(75, 30)
        Me.Save_Btn.TabIndex = 29
        Me.Save_Btn.Text = "&Save"
        Me.Save_Btn.UseVisualStyleBackColor = False
        '
        'Why_OK_Not_Enabled
        '
        Me.Why_OK_Not_Enabled.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Why_OK_Not_Enabled.Image = My.Resources.Resources.why
        Me.Why_OK_Not_Enabled.Location = New System.Drawing.Point(1040, 409)
        Me.Why_OK_Not_Enabled.Name = "Why_OK_Not_Enabled"
        Me.Why_OK_Not_Enabled.Size = New System.Drawing.Size(59, 50)
        Me.Why_OK_Not_Enabled.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Why_OK_Not_Enabled.TabIndex = 26
        Me.Why_OK_Not_Enabled.TabStop = False
        '
        'Config_List
        '
        Me.Config_List.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Config_List.FormattingEnabled = True
        Me.Config_List.Location = New System.Drawing.Point(954, 95)
        Me.Config_List.Name = "Config_List"
        Me.Config_List.Size = New System.Drawing.Size(154, 21)
        Me.Config_List.TabIndex = 30
        '
        'Dflt_Config_Lbl
        '
        Me.Dflt_Config_Lbl.AutoSize = True
        Me.Dflt_Config_Lbl.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dflt_Config_Lbl.ForeColor = System.Drawing.Color.White
        Me.Dflt_Config_Lbl.Location = New System.Drawing.Point(979, 123)
        Me.Dflt_Config_Lbl.Name = "Dflt_Config_Lbl"
        Me.Dflt_Config_Lbl.Size = New System.Drawing.Size(106, 20)
        Me.Dflt_Config_Lbl.TabIndex = 32
        Me.Dflt_Config_Lbl.Text = "(Standard Config)"
        '
        'Video_Reporting
        '
        Me.Video_Reporting.BackColor = System.Drawing.Color.LightYellow
        Me.Video_Reporting.BackgroundImage = CType(resources.GetObject("Video_Reporting.BackgroundImage"), System.Drawing.Image)
        Me.Video_Reporting.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Video_Reporting.ErrorImage = Nothing
        Me.Video_Reporting.InitialImage = Nothing
        Me.Video_Reporting.Location = New System.Drawing.Point(1089, 4)
        Me.Video_Reporting.Name = "Video_Reporting"
        Me.Video_Reporting.Size = New System.Drawing.Size(34, 32)
        Me.Video_Reporting.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Video_Reporting.TabIndex = 99
        Me.Video_Reporting.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1126, 575)
        Me.ControlBox = False
        Me.Controls.Add(Me.Video_Reporting)
        Me.Controls.Add(Me.Dflt_Config_Lbl)
        Me.Controls.Add(Me.Config_List)
        Me.Controls.Add(Me.Save_Btn)
        Me.Controls.Add(Me.Label126)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Why_OK_Not_Enabled)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zentaza-USA Reporting Configuration"
        Me.TabPage11.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage15.PerformLayout()
        Me.TabPage16.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.TabPage17.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        CType(Me.Video_MAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage25.ResumeLayout(False)
        Me.GroupBox37.ResumeLayout(False)
        Me.GroupBox37.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.QM_MAR_Intake_times_Empty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox41.ResumeLayout(False)
        Me.GroupBox41.PerformLayout()
        Me.TabPage97.ResumeLayout(False)
        Me.GroupBox45.ResumeLayout(False)
        Me.GroupBox45.PerformLayout()
        CType(Me.QM_MAR_Treating_Doctor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Pharm_Adress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Patient_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Facility_Info, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAr_PAtient_Adress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Patient_birth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Patient_Photo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage98.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        CType(Me.QM_MAR_Repeat_Date_Block, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_MEd_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Brand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Start_END_Dates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Prescriber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Side_Effects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Nb_USed_Boxes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Instr_ASIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Drug_Desc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Text_Unused_Box, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_Empty_Sections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MAR_All_Meds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage96.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.Tab_MAR_Grouping.ResumeLayout(False)
        Me.MAR_PRN_Grouping_Tab.ResumeLayout(False)
        Me.MAR_PRN_Grouping_Tab.PerformLayout()
        Me.TabPage24.ResumeLayout(False)
        Me.TabPage24.PerformLayout()
        Me.NB_Grouping.ResumeLayout(False)
        Me.NB_Grouping.PerformLayout()
        CType(Me.MAR_Seq_Oth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAR_Seq_Trt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAR_Seq_PRN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAR_Seq_Meds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage20.ResumeLayout(False)
        Me.TabPage20.PerformLayout()
        CType(Me.MAR_Top2_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MAR_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage21.ResumeLayout(False)
        Me.TabPage21.PerformLayout()
        CType(Me.MAR_Sig_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage22.ResumeLayout(False)
        Me.TabPage22.PerformLayout()
        CType(Me.QM_MAR_Allergies_Usage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MAR_Tabpage.ResumeLayout(False)
        Me.MAR_Tabpage.PerformLayout()
        CType(Me.MAR_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage41.ResumeLayout(False)
        Me.TabPage41.PerformLayout()
        CType(Me.MAR_Final_ImageHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Final_Txt_Cnt3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Final_Txt_Cnt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Final_Txt_Cnt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage31.ResumeLayout(False)
        Me.TabPage31.PerformLayout()
        CType(Me.Video_CDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CDR_Box_Height, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CDR_Nb_Box, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage39.ResumeLayout(False)
        Me.TabPage39.PerformLayout()
        Me.TabControl8.ResumeLayout(False)
        Me.TabPage50.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabPage94.ResumeLayout(False)
        Me.GroupBox53.ResumeLayout(False)
        Me.GroupBox53.PerformLayout()
        CType(Me.QM_MOR_Treating_Doctor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Pharmacy_Adress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Facility, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_PAtient_Birth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Patient_Photo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage95.ResumeLayout(False)
        Me.GroupBox54.ResumeLayout(False)
        Me.GroupBox54.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.MOR_Med_Date_Block_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOR_Int_Time_Date_Block_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Start_END_Dates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Prescriber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Side_Effects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Instr_ASIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_Drug_Desc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_MOR_ALL_Meds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage92.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Tab_MOR_Grouping.ResumeLayout(False)
        Me.MOR_PRN_Grouping_Tab.ResumeLayout(False)
        Me.MOR_PRN_Grouping_Tab.PerformLayout()
        Me.TabPage44.ResumeLayout(False)
        Me.TabPage44.PerformLayout()
        Me.MOR_Nb_Grouping.ResumeLayout(False)
        Me.MOR_Nb_Grouping.PerformLayout()
        Me.TabPage49.ResumeLayout(False)
        Me.TabPage49.PerformLayout()
        CType(Me.MOR_Top2_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOR_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage51.ResumeLayout(False)
        Me.TabPage51.PerformLayout()
        CType(Me.MOR_Sig_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage64.ResumeLayout(False)
        Me.TabPage64.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage83.ResumeLayout(False)
        Me.TabPage83.PerformLayout()
        CType(Me.MOR_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage88.ResumeLayout(False)
        Me.TabPage88.PerformLayout()
        CType(Me.MOR_Final_ImageHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOR_Final_Cnt3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOR_Final_Cnt2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOR_Final_Cnt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabControl11.ResumeLayout(False)
        Me.TabPage61.ResumeLayout(False)
        Me.TabPage61.PerformLayout()
        CType(Me.MDC_In_Fields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MDC_Avail_Fields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage62.ResumeLayout(False)
        Me.TabPage62.PerformLayout()
        CType(Me.MDC_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage63.ResumeLayout(False)
        Me.TabPage63.PerformLayout()
        CType(Me.MDC_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage54.ResumeLayout(False)
        Me.TabPage54.PerformLayout()
        CType(Me.QM_MVR_ALL_Meds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage52.ResumeLayout(False)
        Me.TabPage52.PerformLayout()
        CType(Me.MVR_TOP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage53.ResumeLayout(False)
        Me.TabPage53.PerformLayout()
        CType(Me.MVR_BOT_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage28.ResumeLayout(False)
        Me.TabPage28.PerformLayout()
        Me.TabControl6.ResumeLayout(False)
        Me.TabPage43.ResumeLayout(False)
        Me.TabPage43.PerformLayout()
        CType(Me.POS_Top, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage47.ResumeLayout(False)
        Me.TabPage47.PerformLayout()
        CType(Me.Pos_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage93.ResumeLayout(False)
        Me.TabPage93.PerformLayout()
        CType(Me.QM_POS_Allergies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Patient_Photo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Facility, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Birth_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Patient_Adress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.QM_POS_Split_Presc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Instr_ASIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Refills, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Rx_TYpe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox51.ResumeLayout(False)
        Me.GroupBox51.PerformLayout()
        CType(Me.QM_POS_Presc_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Disp_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_NDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_All_Meds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_POS_Side_Effects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage27.ResumeLayout(False)
        Me.TabPage27.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage30.ResumeLayout(False)
        Me.TabPage30.PerformLayout()
        CType(Me.POC_Top, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage42.ResumeLayout(False)
        Me.TabPage42.PerformLayout()
        CType(Me.POC_Bot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage48.ResumeLayout(False)
        Me.TabPage48.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage99.ResumeLayout(False)
        Me.TabPage99.PerformLayout()
        CType(Me.QM_Poc_Split_Presc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabControl12.ResumeLayout(False)
        Me.TabPage84.ResumeLayout(False)
        Me.TabPage84.PerformLayout()
        Me.TabPage85.ResumeLayout(False)
        Me.TabPage85.PerformLayout()
        CType(Me.PRN_Med_Sheet_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage86.ResumeLayout(False)
        Me.TabPage86.PerformLayout()
        CType(Me.PRN_Med_Sheet_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage87.ResumeLayout(False)
        Me.TabPage87.PerformLayout()
        CType(Me.PRN_Med_Sheet_Cols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabControl9.ResumeLayout(False)
        Me.TabPage55.ResumeLayout(False)
        Me.TabPage55.PerformLayout()
        CType(Me.QM_Profile_Grouping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage19.ResumeLayout(False)
        Me.TabPage19.PerformLayout()
        Me.TabPage56.ResumeLayout(False)
        Me.TabPage56.PerformLayout()
        CType(Me.Profile_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage57.ResumeLayout(False)
        Me.TabPage57.PerformLayout()
        CType(Me.Profile_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.Video_RxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl10.ResumeLayout(False)
        Me.TabPage58.ResumeLayout(False)
        Me.TabPage58.PerformLayout()
        CType(Me.QM_RxList_Grouping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_RXlist_Pharm_Adress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_Rxlist_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_Rxlist_Facility, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_Rxlist_Patient_Adress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_Rxlist_Birth_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_RXList_Patient_Photo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage26.ResumeLayout(False)
        Me.TabPage26.PerformLayout()
        CType(Me.RxList_In_Fields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RxList_Avail_Fields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage59.ResumeLayout(False)
        Me.TabPage59.PerformLayout()
        CType(Me.RXList_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu_MetaData.ResumeLayout(False)
        Me.TabPage60.ResumeLayout(False)
        Me.TabPage60.PerformLayout()
        CType(Me.RxList_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage18.ResumeLayout(False)
        Me.TabPage18.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabControl17.ResumeLayout(False)
        Me.TabPage89.ResumeLayout(False)
        Me.TabPage89.PerformLayout()
        Me.TabPage90.ResumeLayout(False)
        Me.TabPage90.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.HDR2_Top_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage91.ResumeLayout(False)
        Me.TabPage91.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.HDR2_Bot_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage34.ResumeLayout(False)
        Me.TabPage34.PerformLayout()
        Me.TabPage29.ResumeLayout(False)
        Me.TabPage29.PerformLayout()
        Me.TabPage32.ResumeLayout(False)
        Me.TabPage32.PerformLayout()
        Me.TabPage33.ResumeLayout(False)
        Me.TabPage33.PerformLayout()
        Me.TabPage35.ResumeLayout(False)
        Me.TabPage35.PerformLayout()
        Me.TabPage36.ResumeLayout(False)
        Me.TabPage36.PerformLayout()
        Me.TabPage37.ResumeLayout(False)
        Me.TabPage37.PerformLayout()
        Me.TabPage38.ResumeLayout(False)
        Me.TabPage38.PerformLayout()
        Me.TabPage40.ResumeLayout(False)
        Me.TabPage40.PerformLayout()
        Me.TabPage23.ResumeLayout(False)
        Me.TabControl13.ResumeLayout(False)
        Me.TabPage65.ResumeLayout(False)
        Me.TabPage65.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage66.ResumeLayout(False)
        Me.TabPage66.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage67.ResumeLayout(False)
        Me.TabPage67.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage68.ResumeLayout(False)
        Me.TabControl14.ResumeLayout(False)
        Me.TabPage69.ResumeLayout(False)
        Me.TabPage69.PerformLayout()
        Me.TabPage70.ResumeLayout(False)
        Me.TabPage70.PerformLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage71.ResumeLayout(False)
        Me.TabPage71.PerformLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage72.ResumeLayout(False)
        Me.TabControl15.ResumeLayout(False)
        Me.TabPage73.ResumeLayout(False)
        Me.TabPage73.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage74.ResumeLayout(False)
        Me.TabPage74.PerformLayout()
        Me.TabPage75.ResumeLayout(False)
        Me.TabPage75.PerformLayout()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage76.ResumeLayout(False)
        Me.TabPage76.PerformLayout()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage77.ResumeLayout(False)
        Me.TabControl16.ResumeLayout(False)
        Me.TabPage78.ResumeLayout(False)
        Me.TabPage78.PerformLayout()
        Me.TabPage79.ResumeLayout(False)
        Me.TabPage79.PerformLayout()
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage80.ResumeLayout(False)
        Me.TabPage80.PerformLayout()
        CType(Me.DataGridView9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage81.ResumeLayout(False)
        Me.TabPage81.PerformLayout()
        Me.TabPage82.ResumeLayout(False)
        Me.TabPage82.PerformLayout()
        CType(Me.Why_OK_Not_Enabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Video_Reporting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
