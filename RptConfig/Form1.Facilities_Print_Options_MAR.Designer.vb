Partial Class Form1
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(316, 14)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 25
        Me.Button3.TabStop = False
        Me.Button3.Text = "New"
        Me.Button3.UseVisualStyleBackColor = True
        Me.TextBox12.Location = New System.Drawing.Point(123, 58)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(168, 20)
        Me.TextBox12.TabIndex = 52
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(19, 24)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(53, 13)
        Me.Label81.TabIndex = 51
        Me.Label81.Text = "Facility ID"
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(123, 21)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(168, 21)
        Me.ComboBox2.TabIndex = 50
        Me.TextBox13.Location = New System.Drawing.Point(123, 227)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(168, 20)
        Me.TextBox13.TabIndex = 58
        Me.TextBox14.Location = New System.Drawing.Point(123, 197)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(168, 20)
        Me.TextBox14.TabIndex = 57
        Me.TextBox15.Location = New System.Drawing.Point(123, 168)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(168, 20)
        Me.TextBox15.TabIndex = 56
        Me.TextBox16.Location = New System.Drawing.Point(123, 139)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(168, 20)
        Me.TextBox16.TabIndex = 55
        Me.TextBox17.Location = New System.Drawing.Point(123, 113)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(168, 20)
        Me.TextBox17.TabIndex = 54
        Me.TextBox18.Location = New System.Drawing.Point(123, 85)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(168, 20)
        Me.TextBox18.TabIndex = 53
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(17, 234)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(75, 13)
        Me.Label82.TabIndex = 48
        Me.Label82.Text = "Telephone No"
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(19, 204)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(49, 13)
        Me.Label83.TabIndex = 42
        Me.Label83.Text = "Zip code"
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(19, 175)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(32, 13)
        Me.Label84.TabIndex = 41
        Me.Label84.Text = "State"
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(19, 146)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(24, 13)
        Me.Label85.TabIndex = 40
        Me.Label85.Text = "City"
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(19, 120)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(55, 13)
        Me.Label86.TabIndex = 39
        Me.Label86.Text = "Adress #2"
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(19, 92)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(55, 13)
        Me.Label87.TabIndex = 38
        Me.Label87.Text = "Adress #1"
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(19, 65)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(70, 13)
        Me.Label88.TabIndex = 36
        Me.Label88.Text = "Facility Name"
        Me.TabPage16.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage16.Controls.Add(Me.GroupBox26)
        Me.TabPage16.Controls.Add(Me.GroupBox27)
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(414, 308)
        Me.TabPage16.TabIndex = 3
        Me.TabPage16.Text = "Print Options"
        Me.TabPage16.UseVisualStyleBackColor = True
        Me.GroupBox26.Controls.Add(Me.Label89)
        Me.GroupBox26.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox26.Controls.Add(Me.Label90)
        Me.GroupBox26.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox26.Controls.Add(Me.Label91)
        Me.GroupBox26.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox26.Controls.Add(Me.Label92)
        Me.GroupBox26.Location = New System.Drawing.Point(7, 178)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(315, 94)
        Me.GroupBox26.TabIndex = 28
        Me.GroupBox26.TabStop = False
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(5, 71)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(100, 13)
        Me.Label89.TabIndex = 28
        Me.Label89.Text = "MAR Printing Offset"
        Me.NumericUpDown2.Location = New System.Drawing.Point(160, 69)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown2.TabIndex = 29
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(5, 15)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(121, 13)
        Me.Label90.TabIndex = 23
        Me.Label90.Text = "Cell Printing Offset Right"
        Me.NumericUpDown3.Location = New System.Drawing.Point(160, 41)
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown3.TabIndex = 26
        Me.NumericUpDown3.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(209, 38)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(100, 13)
        Me.Label91.TabIndex = 25
        Me.Label91.Text = " ( 100ths of inches )"
        Me.NumericUpDown4.Location = New System.Drawing.Point(160, 13)
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(43, 20)
        Me.NumericUpDown4.TabIndex = 24
        Me.NumericUpDown4.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(5, 43)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(124, 13)
        Me.Label92.TabIndex = 27
        Me.Label92.Text = "Cell Printing Offset Down"
        Me.GroupBox27.Controls.Add(Me.CheckBox4)
        Me.GroupBox27.Controls.Add(Me.ComboBox3)
        Me.GroupBox27.Controls.Add(Me.Label93)
        Me.GroupBox27.Controls.Add(Me.CheckBox5)
        Me.GroupBox27.Controls.Add(Me.ComboBox4)
        Me.GroupBox27.Controls.Add(Me.ComboBox5)
        Me.GroupBox27.Controls.Add(Me.Label94)
        Me.GroupBox27.Controls.Add(Me.Label95)
        Me.GroupBox27.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(316, 156)
        Me.GroupBox27.TabIndex = 9
        Me.GroupBox27.TabStop = False
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(9, 120)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(297, 17)
        Me.CheckBox4.TabIndex = 13
        Me.CheckBox4.Text = "Use Color Cartridge if  available  ( for MAR + Compressed)"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"1", "2", "3", "4", "Manual"})
        Me.ComboBox3.Location = New System.Drawing.Point(224, 69)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(63, 21)
        Me.ComboBox3.TabIndex = 12
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(6, 69)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(200, 13)
        Me.Label93.TabIndex = 11
        Me.Label93.Text = "Printer Tray :  Med Admin Record ( MAR)"
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(9, 97)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(133, 17)
        Me.CheckBox5.TabIndex = 5
        Me.CheckBox5.Text = "Show Printer Selection"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"1", "2", "3", "4", "Manual"})
        Me.ComboBox4.Location = New System.Drawing.Point(224, 43)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(63, 21)
        Me.ComboBox4.TabIndex = 10
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"1", "2", "3", "4", "Manual"})
        Me.ComboBox5.Location = New System.Drawing.Point(224, 16)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(63, 21)
        Me.ComboBox5.TabIndex = 9
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(6, 43)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(198, 13)
        Me.Label94.TabIndex = 8
        Me.Label94.Text = "Printer Tray : 8.5 x 11 - PRN + Compress"
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(6, 16)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(141, 13)
        Me.Label95.TabIndex = 7
        Me.Label95.Text = "Printer Tray : 8.5 x 11 - Color"
        Me.TabPage17.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage17.Controls.Add(Me.GroupBox28)
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(414, 308)
        Me.TabPage17.TabIndex = 1
        Me.TabPage17.Text = "Error Handling"
        Me.TabPage17.UseVisualStyleBackColor = True
        Me.GroupBox28.Controls.Add(Me.CheckBox6)
        Me.GroupBox28.Controls.Add(Me.CheckBox7)
        Me.GroupBox28.Controls.Add(Me.CheckBox8)
        Me.GroupBox28.Location = New System.Drawing.Point(8, 18)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(239, 89)
        Me.GroupBox28.TabIndex = 3
        Me.GroupBox28.TabStop = False
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(17, 60)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(110, 17)
        Me.CheckBox6.TabIndex = 6
        Me.CheckBox6.Text = "Print Informational"
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(17, 37)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(95, 17)
        Me.CheckBox7.TabIndex = 5
        Me.CheckBox7.Text = "Print Warnings"
        Me.CheckBox7.UseVisualStyleBackColor = True
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(17, 14)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(181, 17)
        Me.CheckBox8.TabIndex = 4
        Me.CheckBox8.Text = "Automatically Print Error Report ?"
        Me.CheckBox8.UseVisualStyleBackColor = True
        Me.TabPage10.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage10.Controls.Add(Me.Video_MAR)
        Me.TabPage10.Controls.Add(Me.Label5)
        Me.TabPage10.Controls.Add(Me.MAR_Preview)
        Me.TabPage10.Controls.Add(Me.TabControl3)
        Me.TabPage10.Location = New System.Drawing.Point(134, 4)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(783, 512)
        Me.TabPage10.TabIndex = 6
        Me.TabPage10.Text = "MAR - Administr. Rcd"
        Me.Video_MAR.BackColor = System.Drawing.Color.LightYellow
        Me.Video_MAR.BackgroundImage = CType(resources.GetObject("Video_MAR.BackgroundImage"), System.Drawing.Image)
        Me.Video_MAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Video_MAR.ErrorImage = Nothing
        Me.Video_MAR.InitialImage = Nothing
        Me.Video_MAR.Location = New System.Drawing.Point(742, 3)
        Me.Video_MAR.Name = "Video_MAR"
        Me.Video_MAR.Size = New System.Drawing.Size(34, 32)
        Me.Video_MAR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Video_MAR.TabIndex = 85
        Me.Video_MAR.TabStop = False
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 20)
        Me.Label5.TabIndex = 84
        Me.Label5.Text = "MAR Settings"
        Me.MAR_Preview.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MAR_Preview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_Preview.Location = New System.Drawing.Point(606, 14)
        Me.MAR_Preview.Name = "MAR_Preview"
        Me.MAR_Preview.Size = New System.Drawing.Size(94, 23)
        Me.MAR_Preview.TabIndex = 74
        Me.MAR_Preview.Text = "Show Preview"
        Me.MAR_Preview.UseVisualStyleBackColor = False
        Me.TabControl3.Controls.Add(Me.TabPage25)
        Me.TabControl3.Controls.Add(Me.TabPage97)
        Me.TabControl3.Controls.Add(Me.TabPage98)
        Me.TabControl3.Controls.Add(Me.TabPage96)
        Me.TabControl3.Controls.Add(Me.TabPage20)
        Me.TabControl3.Controls.Add(Me.TabPage21)
        Me.TabControl3.Controls.Add(Me.TabPage22)
        Me.TabControl3.Controls.Add(Me.MAR_Tabpage)
        Me.TabControl3.Controls.Add(Me.TabPage41)
        Me.TabControl3.Location = New System.Drawing.Point(6, 50)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(770, 428)
        Me.TabControl3.TabIndex = 58
        Me.TabPage25.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage25.Controls.Add(Me.GroupBox37)
        Me.TabPage25.Controls.Add(Me.GroupBox6)
        Me.TabPage25.Location = New System.Drawing.Point(4, 24)
        Me.TabPage25.Name = "TabPage25"
        Me.TabPage25.Size = New System.Drawing.Size(762, 400)
        Me.TabPage25.TabIndex = 7
        Me.TabPage25.Text = "Basic"
        Me.GroupBox37.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox37.Controls.Add(Me.MAR_Small_Font)
        Me.GroupBox37.Controls.Add(Me.MAR_Orientation)
        Me.GroupBox37.Controls.Add(Me.MAR_Automatic)
        Me.GroupBox37.Controls.Add(Me.Label118)
        Me.GroupBox37.Location = New System.Drawing.Point(4, 10)
        Me.GroupBox37.Name = "GroupBox37"
        Me.GroupBox37.Size = New System.Drawing.Size(516, 91)
        Me.GroupBox37.TabIndex = 61
        Me.GroupBox37.TabStop = False
        Me.MAR_Small_Font.AutoSize = True
        Me.MAR_Small_Font.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Small_Font.Location = New System.Drawing.Point(9, 64)
        Me.MAR_Small_Font.Name = "MAR_Small_Font"
        Me.MAR_Small_Font.Size = New System.Drawing.Size(277, 19)
        Me.MAR_Small_Font.TabIndex = 76
        Me.MAR_Small_Font.Text = "Use Small Font to allow more Meds per Sheet"
        Me.MAR_Small_Font.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Small_Font.UseVisualStyleBackColor = True
        Me.MAR_Orientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MAR_Orientation.FormattingEnabled = True
        Me.MAR_Orientation.Items.AddRange(New Object() {"Portrait", "Landscape"})
        Me.MAR_Orientation.Location = New System.Drawing.Point(88, 13)
        Me.MAR_Orientation.Name = "MAR_Orientation"
        Me.MAR_Orientation.Size = New System.Drawing.Size(121, 23)
        Me.MAR_Orientation.TabIndex = 75
        Me.MAR_Automatic.AutoSize = True
        Me.MAR_Automatic.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Automatic.Location = New System.Drawing.Point(9, 41)
        Me.MAR_Automatic.Name = "MAR_Automatic"
        Me.MAR_Automatic.Size = New System.Drawing.Size(193, 19)
        Me.MAR_Automatic.TabIndex = 74
        Me.MAR_Automatic.Text = "Automatically Print after Labels"
        Me.MAR_Automatic.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Automatic.UseVisualStyleBackColor = True
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(9, 16)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(64, 16)
        Me.Label118.TabIndex = 52
        Me.Label118.Text = "Orientation :"
        Me.GroupBox6.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox6.Controls.Add(Me.QM_MAR_Intake_times_Empty)
        Me.GroupBox6.Controls.Add(Me.MAR_Times_Empty_No_Meds)
        Me.GroupBox6.Controls.Add(Me.GroupBox41)
        Me.GroupBox6.Controls.Add(Me.Label49)
        Me.GroupBox6.Controls.Add(Me.Label103)
        Me.GroupBox6.Controls.Add(Me.Mar_Title)
        Me.GroupBox6.Controls.Add(Me.MAR_Bedtime)
        Me.GroupBox6.Controls.Add(Me.Label53)
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.Label51)
        Me.GroupBox6.Controls.Add(Me.Label50)
        Me.GroupBox6.Controls.Add(Me.MAR_Morning)
        Me.GroupBox6.Controls.Add(Me.Mar_Noon)
        Me.GroupBox6.Controls.Add(Me.MAR_Evening)
        Me.GroupBox6.Location = New System.Drawing.Point(4, 107)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(754, 219)
        Me.GroupBox6.TabIndex = 60
        Me.GroupBox6.TabStop = False
        Me.QM_MAR_Intake_times_Empty.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Intake_times_Empty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Intake_times_Empty.ErrorImage = Nothing
        Me.QM_MAR_Intake_times_Empty.Image = My.Resources.Resources.info
        Me.QM_MAR_Intake_times_Empty.InitialImage = Nothing
        Me.QM_MAR_Intake_times_Empty.Location = New System.Drawing.Point(239, 176)
        Me.QM_MAR_Intake_times_Empty.Name = "QM_MAR_Intake_times_Empty"
        Me.QM_MAR_Intake_times_Empty.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Intake_times_Empty.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Intake_times_Empty.TabIndex = 73
        Me.QM_MAR_Intake_times_Empty.TabStop = False
        Me.MAR_Times_Empty_No_Meds.AutoSize = True
        Me.MAR_Times_Empty_No_Meds.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Times_Empty_No_Meds.Location = New System.Drawing.Point(9, 176)
        Me.MAR_Times_Empty_No_Meds.Name = "MAR_Times_Empty_No_Meds"
        Me.MAR_Times_Empty_No_Meds.Size = New System.Drawing.Size(229, 19)
        Me.MAR_Times_Empty_No_Meds.TabIndex = 72
        Me.MAR_Times_Empty_No_Meds.Text = "Leave Intake Times Empty if no Meds"
        Me.MAR_Times_Empty_No_Meds.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Times_Empty_No_Meds.UseVisualStyleBackColor = True
        Me.GroupBox41.Controls.Add(Me.MAR_time_Format_Txt)
        Me.GroupBox41.Controls.Add(Me.MAR_Time_Format)
        Me.GroupBox41.Controls.Add(Me.MAR_Intake_Other)
        Me.GroupBox41.Controls.Add(Me.MAR_Intake_Desc)
        Me.GroupBox41.Controls.Add(Me.MAR_Intake_Hour_Desc)
        Me.GroupBox41.Controls.Add(Me.MAR_Intake_Hour)
        Me.GroupBox41.Location = New System.Drawing.Point(11, 67)
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.Size = New System.Drawing.Size(737, 38)
        Me.GroupBox41.TabIndex = 71
        Me.GroupBox41.TabStop = False
        Me.MAR_time_Format_Txt.AutoSize = True
        Me.MAR_time_Format_Txt.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_time_Format_Txt.Location = New System.Drawing.Point(514, 15)
        Me.MAR_time_Format_Txt.Name = "MAR_time_Format_Txt"
        Me.MAR_time_Format_Txt.Size = New System.Drawing.Size(73, 16)
        Me.MAR_time_Format_Txt.TabIndex = 78
        Me.MAR_time_Format_Txt.Text = "Time Format :"
        Me.MAR_Time_Format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MAR_Time_Format.FormattingEnabled = True
        Me.MAR_Time_Format.Items.AddRange(New Object() {"1:00 PM", "1 PM", "1300", "13:00", "13"})
        Me.MAR_Time_Format.Location = New System.Drawing.Point(594, 9)
        Me.MAR_Time_Format.Name = "MAR_Time_Format"
        Me.MAR_Time_Format.Size = New System.Drawing.Size(121, 23)
        Me.MAR_Time_Format.TabIndex = 77
        Me.MAR_Intake_Other.AutoSize = True
        Me.MAR_Intake_Other.Location = New System.Drawing.Point(312, 14)
        Me.MAR_Intake_Other.Name = "MAR_Intake_Other"
        Me.MAR_Intake_Other.Size = New System.Drawing.Size(55, 19)
        Me.MAR_Intake_Other.TabIndex = 73
        Me.MAR_Intake_Other.TabStop = True
        Me.MAR_Intake_Other.Text = "Other"
        Me.MAR_Intake_Other.UseVisualStyleBackColor = True
        Me.MAR_Intake_Desc.AutoSize = True
        Me.MAR_Intake_Desc.Location = New System.Drawing.Point(211, 13)
        Me.MAR_Intake_Desc.Name = "MAR_Intake_Desc"
        Me.MAR_Intake_Desc.Size = New System.Drawing.Size(84, 19)
        Me.MAR_Intake_Desc.TabIndex = 72
        Me.MAR_Intake_Desc.TabStop = True
        Me.MAR_Intake_Desc.Text = "Long Desc"
        Me.MAR_Intake_Desc.UseVisualStyleBackColor = True
        Me.MAR_Intake_Hour_Desc.AutoSize = True
        Me.MAR_Intake_Hour_Desc.Location = New System.Drawing.Point(82, 13)
        Me.MAR_Intake_Hour_Desc.Name = "MAR_Intake_Hour_Desc"
        Me.MAR_Intake_Hour_Desc.Size = New System.Drawing.Size(124, 19)
        Me.MAR_Intake_Hour_Desc.TabIndex = 71
        Me.MAR_Intake_Hour_Desc.TabStop = True
        Me.MAR_Intake_Hour_Desc.Text = "Hour + Long Desc"
        Me.MAR_Intake_Hour_Desc.UseVisualStyleBackColor = True
        Me.MAR_Intake_Hour.AutoSize = True
        Me.MAR_Intake_Hour.Location = New System.Drawing.Point(15, 13)
        Me.MAR_Intake_Hour.Name = "MAR_Intake_Hour"
        Me.MAR_Intake_Hour.Size = New System.Drawing.Size(52, 19)
        Me.MAR_Intake_Hour.TabIndex = 70
        Me.MAR_Intake_Hour.TabStop = True
        Me.MAR_Intake_Hour.Text = "Hour"
        Me.MAR_Intake_Hour.UseVisualStyleBackColor = True
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(7, 46)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(180, 16)
        Me.Label49.TabIndex = 58
        Me.Label49.Text = "Intake Time Descriptions"
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(6, 13)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(89, 16)
        Me.Label103.TabIndex = 57
        Me.Label103.Text = "MAR Report Title"
        Me.Mar_Title.Location = New System.Drawing.Point(106, 12)
        Me.Mar_Title.MaxLength = 60
        Me.Mar_Title.Name = "Mar_Title"
        Me.Mar_Title.Size = New System.Drawing.Size(263, 21)
        Me.Mar_Title.TabIndex = 56
        Me.MAR_Bedtime.Location = New System.Drawing.Point(323, 138)
        Me.MAR_Bedtime.MaxLength = 15
        Me.MAR_Bedtime.Name = "MAR_Bedtime"
        Me.MAR_Bedtime.Size = New System.Drawing.Size(144, 21)
        Me.MAR_Bedtime.TabIndex = 55
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(259, 141)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(50, 16)
        Me.Label53.TabIndex = 54
        Me.Label53.Text = "BedTime"
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(6, 141)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(47, 16)
        Me.Label52.TabIndex = 53
        Me.Label52.Text = "Evening"
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(275, 112)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(34, 16)
        Me.Label51.TabIndex = 52
        Me.Label51.Text = "Noon"
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(7, 113)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(47, 16)
        Me.Label50.TabIndex = 51
        Me.Label50.Text = "Morning"
        Me.MAR_Morning.Location = New System.Drawing.Point(60, 111)
        Me.MAR_Morning.MaxLength = 15
        Me.MAR_Morning.Name = "MAR_Morning"
        Me.MAR_Morning.Size = New System.Drawing.Size(144, 21)
        Me.MAR_Morning.TabIndex = 47
        Me.Mar_Noon.Location = New System.Drawing.Point(323, 108)
        Me.Mar_Noon.MaxLength = 15
        Me.Mar_Noon.Name = "Mar_Noon"
        Me.Mar_Noon.Size = New System.Drawing.Size(144, 21)
        Me.Mar_Noon.TabIndex = 49
        Me.MAR_Evening.Location = New System.Drawing.Point(60, 140)
        Me.MAR_Evening.MaxLength = 15
        Me.MAR_Evening.Name = "MAR_Evening"
        Me.MAR_Evening.Size = New System.Drawing.Size(144, 21)
        Me.MAR_Evening.TabIndex = 50
        Me.TabPage97.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage97.Controls.Add(Me.GroupBox45)
        Me.TabPage97.Location = New System.Drawing.Point(4, 24)
        Me.TabPage97.Name = "TabPage97"
        Me.TabPage97.Size = New System.Drawing.Size(762, 400)
        Me.TabPage97.TabIndex = 8
        Me.TabPage97.Text = "Header"
        Me.GroupBox45.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox45.Controls.Add(Me.MAR_Logo)
        Me.GroupBox45.Controls.Add(Me.MAR_Comments)
        Me.GroupBox45.Controls.Add(Me.QM_MAR_Treating_Doctor)
        Me.GroupBox45.Controls.Add(Me.MAR_Doctor)
        Me.GroupBox45.Controls.Add(Me.QM_MAR_Pharm_Adress)
        Me.GroupBox45.Controls.Add(Me.MAR_Pharm_Address)
        Me.GroupBox45.Controls.Add(Me.QM_MAR_Patient_Gender)
        Me.GroupBox45.Controls.Add(Me.MAR_Gender)
        Me.GroupBox45.Controls.Add(Me.QM_MAR_Facility_Info)
        Me.GroupBox45.Controls.Add(Me.QM_MAr_PAtient_Adress)
        Me.GroupBox45.Controls.Add(Me.QM_MAR_Patient_birth)
        Me.GroupBox45.Controls.Add(Me.QM_MAR_Patient_Photo)
        Me.GroupBox45.Controls.Add(Me.MAR_Facility)
        Me.GroupBox45.Controls.Add(Me.MAR_Birth)
        Me.GroupBox45.Controls.Add(Me.MAR_Patient_Adress)
        Me.GroupBox45.Controls.Add(Me.MAR_Patient_Photo)
        Me.GroupBox45.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox45.Name = "GroupBox45"
        Me.GroupBox45.Size = New System.Drawing.Size(752, 174)
        Me.GroupBox45.TabIndex = 62
        Me.GroupBox45.TabStop = False
        Me.MAR_Logo.AutoSize = True
        Me.MAR_Logo.Location = New System.Drawing.Point(6, 42)
        Me.MAR_Logo.Name = "MAR_Logo"
        Me.MAR_Logo.Size = New System.Drawing.Size(201, 19)
        Me.MAR_Logo.TabIndex = 46
        Me.MAR_Logo.Text = "Print Pharmacy Logo on Header"
        Me.MAR_Logo.UseVisualStyleBackColor = True
        Me.MAR_Comments.AutoSize = True
        Me.MAR_Comments.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Comments.Location = New System.Drawing.Point(304, 88)
        Me.MAR_Comments.Name = "MAR_Comments"
        Me.MAR_Comments.Size = New System.Drawing.Size(155, 19)
        Me.MAR_Comments.TabIndex = 45
        Me.MAR_Comments.Text = "Print Patient Comments"
        Me.MAR_Comments.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Comments.UseVisualStyleBackColor = True
        Me.QM_MAR_Treating_Doctor.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Treating_Doctor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Treating_Doctor.ErrorImage = Nothing
        Me.QM_MAR_Treating_Doctor.Image = My.Resources.Resources.info
        Me.QM_MAR_Treating_Doctor.InitialImage = Nothing
        Me.QM_MAR_Treating_Doctor.Location = New System.Drawing.Point(254, 115)
        Me.QM_MAR_Treating_Doctor.Name = "QM_MAR_Treating_Doctor"
        Me.QM_MAR_Treating_Doctor.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Treating_Doctor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Treating_Doctor.TabIndex = 44
        Me.QM_MAR_Treating_Doctor.TabStop = False
        Me.MAR_Doctor.AutoSize = True
        Me.MAR_Doctor.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Doctor.Location = New System.Drawing.Point(7, 114)
        Me.MAR_Doctor.Name = "MAR_Doctor"
        Me.MAR_Doctor.Size = New System.Drawing.Size(199, 19)
        Me.MAR_Doctor.TabIndex = 43
        Me.MAR_Doctor.Text = "Print Treating Doctor if available"
        Me.MAR_Doctor.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Doctor.UseVisualStyleBackColor = True
        Me.QM_MAR_Pharm_Adress.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Pharm_Adress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Pharm_Adress.ErrorImage = Nothing
        Me.QM_MAR_Pharm_Adress.Image = My.Resources.Resources.info
        Me.QM_MAR_Pharm_Adress.InitialImage = Nothing
        Me.QM_MAR_Pharm_Adress.Location = New System.Drawing.Point(255, 91)
        Me.QM_MAR_Pharm_Adress.Name = "QM_MAR_Pharm_Adress"
        Me.QM_MAR_Pharm_Adress.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Pharm_Adress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Pharm_Adress.TabIndex = 42
        Me.QM_MAR_Pharm_Adress.TabStop = False
        Me.MAR_Pharm_Address.AutoSize = True
        Me.MAR_Pharm_Address.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Pharm_Address.Location = New System.Drawing.Point(7, 91)
        Me.MAR_Pharm_Address.Name = "MAR_Pharm_Address"
        Me.MAR_Pharm_Address.Size = New System.Drawing.Size(156, 19)
        Me.MAR_Pharm_Address.TabIndex = 41
        Me.MAR_Pharm_Address.Text = "Print Pharmacy Address"
        Me.MAR_Pharm_Address.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Pharm_Address.UseVisualStyleBackColor = True
        Me.QM_MAR_Patient_Gender.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Patient_Gender.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Patient_Gender.ErrorImage = Nothing
        Me.QM_MAR_Patient_Gender.Image = My.Resources.Resources.info
        Me.QM_MAR_Patient_Gender.InitialImage = Nothing
        Me.QM_MAR_Patient_Gender.Location = New System.Drawing.Point(481, 67)
        Me.QM_MAR_Patient_Gender.Name = "QM_MAR_Patient_Gender"
        Me.QM_MAR_Patient_Gender.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Patient_Gender.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Patient_Gender.TabIndex = 40
        Me.QM_MAR_Patient_Gender.TabStop = False
        Me.MAR_Gender.AutoSize = True
        Me.MAR_Gender.Location = New System.Drawing.Point(304, 66)
        Me.MAR_Gender.Name = "MAR_Gender"
        Me.MAR_Gender.Size = New System.Drawing.Size(136, 19)
        Me.MAR_Gender.TabIndex = 39
        Me.MAR_Gender.Text = "Print Patient Gender"
        Me.MAR_Gender.UseVisualStyleBackColor = True
        Me.QM_MAR_Facility_Info.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Facility_Info.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Facility_Info.ErrorImage = Nothing
        Me.QM_MAR_Facility_Info.Image = My.Resources.Resources.info
        Me.QM_MAR_Facility_Info.InitialImage = Nothing
        Me.QM_MAR_Facility_Info.Location = New System.Drawing.Point(255, 67)
        Me.QM_MAR_Facility_Info.Name = "QM_MAR_Facility_Info"
        Me.QM_MAR_Facility_Info.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Facility_Info.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Facility_Info.TabIndex = 36
        Me.QM_MAR_Facility_Info.TabStop = False
        Me.QM_MAr_PAtient_Adress.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAr_PAtient_Adress.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAr_PAtient_Adress.ErrorImage = Nothing
        Me.QM_MAr_PAtient_Adress.Image = My.Resources.Resources.info
        Me.QM_MAr_PAtient_Adress.InitialImage = Nothing
        Me.QM_MAr_PAtient_Adress.Location = New System.Drawing.Point(481, 18)
        Me.QM_MAr_PAtient_Adress.Name = "QM_MAr_PAtient_Adress"
        Me.QM_MAr_PAtient_Adress.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAr_PAtient_Adress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAr_PAtient_Adress.TabIndex = 38
        Me.QM_MAr_PAtient_Adress.TabStop = False
        Me.QM_MAR_Patient_birth.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Patient_birth.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Patient_birth.ErrorImage = Nothing
        Me.QM_MAR_Patient_birth.Image = My.Resources.Resources.info
        Me.QM_MAR_Patient_birth.InitialImage = Nothing
        Me.QM_MAR_Patient_birth.Location = New System.Drawing.Point(481, 41)
        Me.QM_MAR_Patient_birth.Name = "QM_MAR_Patient_birth"
        Me.QM_MAR_Patient_birth.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Patient_birth.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Patient_birth.TabIndex = 35
        Me.QM_MAR_Patient_birth.TabStop = False
        Me.QM_MAR_Patient_Photo.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Patient_Photo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Patient_Photo.ErrorImage = Nothing
        Me.QM_MAR_Patient_Photo.Image = My.Resources.Resources.info
        Me.QM_MAR_Patient_Photo.InitialImage = Nothing
        Me.QM_MAR_Patient_Photo.Location = New System.Drawing.Point(254, 19)
        Me.QM_MAR_Patient_Photo.Name = "QM_MAR_Patient_Photo"
        Me.QM_MAR_Patient_Photo.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Patient_Photo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Patient_Photo.TabIndex = 37
        Me.QM_MAR_Patient_Photo.TabStop = False
        Me.MAR_Facility.AutoSize = True
        Me.MAR_Facility.Location = New System.Drawing.Point(7, 66)
        Me.MAR_Facility.Name = "MAR_Facility"
        Me.MAR_Facility.Size = New System.Drawing.Size(114, 19)
        Me.MAR_Facility.TabIndex = 33
        Me.MAR_Facility.Text = "Print Facility Info"
        Me.MAR_Facility.UseVisualStyleBackColor = True
        Me.MAR_Birth.AutoSize = True
        Me.MAR_Birth.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Birth.Location = New System.Drawing.Point(304, 42)
        Me.MAR_Birth.Name = "MAR_Birth"
        Me.MAR_Birth.Size = New System.Drawing.Size(149, 19)
        Me.MAR_Birth.TabIndex = 34
        Me.MAR_Birth.Text = "Print Patient Birth Date"
        Me.MAR_Birth.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Birth.UseVisualStyleBackColor = True
        Me.MAR_Patient_Adress.AutoSize = True
        Me.MAR_Patient_Adress.Location = New System.Drawing.Point(304, 18)
        Me.MAR_Patient_Adress.Name = "MAR_Patient_Adress"
        Me.MAR_Patient_Adress.Size = New System.Drawing.Size(139, 19)
        Me.MAR_Patient_Adress.TabIndex = 31
        Me.MAR_Patient_Adress.Text = "Print Patient Address"
        Me.MAR_Patient_Adress.UseVisualStyleBackColor = True
        Me.MAR_Patient_Photo.AutoSize = True
        Me.MAR_Patient_Photo.Location = New System.Drawing.Point(6, 19)
        Me.MAR_Patient_Photo.Name = "MAR_Patient_Photo"
        Me.MAR_Patient_Photo.Size = New System.Drawing.Size(245, 19)
        Me.MAR_Patient_Photo.TabIndex = 32
        Me.MAR_Patient_Photo.Text = "Print Patient Photo in Header if available"
        Me.MAR_Patient_Photo.UseVisualStyleBackColor = True
        Me.TabPage98.Controls.Add(Me.GroupBox32)
        Me.TabPage98.Location = New System.Drawing.Point(4, 24)
        Me.TabPage98.Name = "TabPage98"
        Me.TabPage98.Size = New System.Drawing.Size(762, 400)
        Me.TabPage98.TabIndex = 9
        Me.TabPage98.Text = "Body"
        Me.TabPage98.UseVisualStyleBackColor = True
        Me.GroupBox32.BackColor = System.Drawing.Color.LightYellow
        Me.GroupBox32.Controls.Add(Me.Label25)
        Me.GroupBox32.Controls.Add(Me.Label23)
        Me.GroupBox32.Controls.Add(Me.Label22)
        Me.GroupBox32.Controls.Add(Me.MAR_USed_No)
        Me.GroupBox32.Controls.Add(Me.Label21)
        Me.GroupBox32.Controls.Add(Me.MAR_Refills)
        Me.GroupBox32.Controls.Add(Me.MAR_Caution)
        Me.GroupBox32.Controls.Add(Me.MAR_Med_Photos)
        Me.GroupBox32.Controls.Add(Me.Label207)
        Me.GroupBox32.Controls.Add(Me.MAR_CSA_Color)
        Me.GroupBox32.Controls.Add(Me.MAR_CSA_Text)
        Me.GroupBox32.Controls.Add(Me.MAR_CSA_Text_CB)
        Me.GroupBox32.Controls.Add(Me.MAR_Ctrl_Subst)
        Me.GroupBox32.Controls.Add(Me.Label206)
        Me.GroupBox32.Controls.Add(Me.MAR_No_PRN)
        Me.GroupBox32.Controls.Add(Me.MAR_Expiry)
        Me.GroupBox32.Controls.Add(Me.MAR_NDC)
        Me.GroupBox32.Controls.Add(Me.MAR_Drug_NAme_As_Recv)
        Me.GroupBox32.Controls.Add(Me.MAR_Main_Ind)
        Me.GroupBox32.Controls.Add(Me.Label124)
        Me.GroupBox32.Controls.Add(Me.MAR_PRN_Text)
        Me.GroupBox32.Controls.Add(Me.MAR_RxNumber)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Repeat_Date_Block)
        Me.GroupBox32.Controls.Add(Me.MAR_Repeat_Date_Block)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_MEd_Qty)
        Me.GroupBox32.Controls.Add(Me.MAR_Med_Qty)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Brand)
        Me.GroupBox32.Controls.Add(Me.MAR_Brand)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Start_END_Dates)
        Me.GroupBox32.Controls.Add(Me.MAR_Start_ENd_Dates)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Prescriber)
        Me.GroupBox32.Controls.Add(Me.MAR_Prescriber)
        Me.GroupBox32.Controls.Add(Me.Text_MAR_Unused)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Side_Effects)
        Me.GroupBox32.Controls.Add(Me.MAR_Side_effects)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Nb_USed_Boxes)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Instr_ASIS)
        Me.GroupBox32.Controls.Add(Me.MAR_Instr_ASIS)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Drug_Desc)
        Me.GroupBox32.Controls.Add(Me.MAR_Drug_Desc)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Text_Unused_Box)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_Empty_Sections)
        Me.GroupBox32.Controls.Add(Me.QM_MAR_All_Meds)
        Me.GroupBox32.Controls.Add(Me.MAR_All_Meds)
        Me.GroupBox32.Controls.Add(Me.MAR_Empty_Section_ChkBox)
        Me.GroupBox32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox32.Location = New System.Drawing.Point(4, 5)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(754, 388)
        Me.GroupBox32.TabIndex = 60
        Me.GroupBox32.TabStop = False
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(286, 135)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(28, 13)
        Me.Label25.TabIndex = 69
        Me.Label25.Text = "Print"
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(286, 112)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(28, 13)
        Me.Label23.TabIndex = 68
        Me.Label23.Text = "Print"
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(407, 136)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(75, 13)
        Me.Label22.TabIndex = 67
        Me.Label22.Text = "in Used Boxes"
        Me.MAR_USed_No.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MAR_USed_No.FormattingEnabled = True
        Me.MAR_USed_No.Items.AddRange(New Object() {"Nothing", "Numbers", "Quantity"})
        Me.MAR_USed_No.Location = New System.Drawing.Point(318, 132)
        Me.MAR_USed_No.Name = "MAR_USed_No"
        Me.MAR_USed_No.Size = New System.Drawing.Size(85, 21)
        Me.MAR_USed_No.TabIndex = 66
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(356, 110)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(87, 13)
        Me.Label21.TabIndex = 65
        Me.Label21.Text = "in Unused Boxes"
        Me.MAR_Refills.AutoSize = True
        Me.MAR_Refills.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Refills.Location = New System.Drawing.Point(528, 84)
        Me.MAR_Refills.Name = "MAR_Refills"
        Me.MAR_Refills.Size = New System.Drawing.Size(78, 17)
        Me.MAR_Refills.TabIndex = 64
        Me.MAR_Refills.Text = "Print Refills"
        Me.MAR_Refills.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Refills.UseVisualStyleBackColor = True
        Me.MAR_Caution.AutoSize = True
        Me.MAR_Caution.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Caution.Location = New System.Drawing.Point(528, 38)
        Me.MAR_Caution.Name = "MAR_Caution"
        Me.MAR_Caution.Size = New System.Drawing.Size(180, 17)
        Me.MAR_Caution.TabIndex = 63
        Me.MAR_Caution.Text = "Print Meds Cautionary Statement"
        Me.MAR_Caution.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Caution.UseVisualStyleBackColor = True
        Me.MAR_Med_Photos.AutoSize = True
        Me.MAR_Med_Photos.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Med_Photos.Location = New System.Drawing.Point(528, 108)
        Me.MAR_Med_Photos.Name = "MAR_Med_Photos"
        Me.MAR_Med_Photos.Size = New System.Drawing.Size(121, 17)
        Me.MAR_Med_Photos.TabIndex = 62
        Me.MAR_Med_Photos.Text = "Include Med Photos"
        Me.MAR_Med_Photos.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Med_Photos.UseVisualStyleBackColor = True
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(321, 291)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(31, 13)
        Me.Label207.TabIndex = 61
        Me.Label207.Text = "Color"
        Me.MAR_CSA_Color.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MAR_CSA_Color.FormattingEnabled = True
        Me.MAR_CSA_Color.Items.AddRange(New Object() {"White", "Yellow", "Orange", "Blue", "LightRed", "Magenta", "Green", "Gray"})
        Me.MAR_CSA_Color.Location = New System.Drawing.Point(358, 288)
        Me.MAR_CSA_Color.Name = "MAR_CSA_Color"
        Me.MAR_CSA_Color.Size = New System.Drawing.Size(124, 21)
        Me.MAR_CSA_Color.TabIndex = 60
        Me.MAR_CSA_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_CSA_Text.Location = New System.Drawing.Point(323, 330)
        Me.MAR_CSA_Text.MaxLength = 25
        Me.MAR_CSA_Text.Name = "MAR_CSA_Text"
        Me.MAR_CSA_Text.Size = New System.Drawing.Size(133, 21)
        Me.MAR_CSA_Text.TabIndex = 59
        Me.MAR_CSA_Text_CB.AutoSize = True
        Me.MAR_CSA_Text_CB.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_CSA_Text_CB.Location = New System.Drawing.Point(8, 334)
        Me.MAR_CSA_Text_CB.Name = "MAR_CSA_Text_CB"
        Me.MAR_CSA_Text_CB.Size = New System.Drawing.Size(312, 17)
        Me.MAR_CSA_Text_CB.TabIndex = 58
        Me.MAR_CSA_Text_CB.Text = "Add Row of Boxes for Controlled Substances with this Text  :"
        Me.MAR_CSA_Text_CB.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_CSA_Text_CB.UseVisualStyleBackColor = True
        Me.MAR_Ctrl_Subst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MAR_Ctrl_Subst.FormattingEnabled = True
        Me.MAR_Ctrl_Subst.Items.AddRange(New Object() {"Do not Highlight", "Level 1 Only", "Level 1 and 2", "Level 1,2,3", "Level 1 to 4", "Level 1 to 5"})
        Me.MAR_Ctrl_Subst.Location = New System.Drawing.Point(176, 288)
        Me.MAR_Ctrl_Subst.Name = "MAR_Ctrl_Subst"
        Me.MAR_Ctrl_Subst.Size = New System.Drawing.Size(124, 21)
        Me.MAR_Ctrl_Subst.TabIndex = 56
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(7, 291)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(157, 13)
        Me.Label206.TabIndex = 57
        Me.Label206.Text = "Highlight Controlled Substances"
        Me.MAR_No_PRN.AutoSize = True
        Me.MAR_No_PRN.Location = New System.Drawing.Point(9, 39)
        Me.MAR_No_PRN.Name = "MAR_No_PRN"
        Me.MAR_No_PRN.Size = New System.Drawing.Size(165, 17)
        Me.MAR_No_PRN.TabIndex = 55
        Me.MAR_No_PRN.Text = "Do NOT Print PRN's on MAR"
        Me.MAR_No_PRN.UseVisualStyleBackColor = True
        Me.MAR_Expiry.AutoSize = True
        Me.MAR_Expiry.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Expiry.Location = New System.Drawing.Point(528, 17)
        Me.MAR_Expiry.Name = "MAR_Expiry"
        Me.MAR_Expiry.Size = New System.Drawing.Size(148, 17)
        Me.MAR_Expiry.TabIndex = 54
        Me.MAR_Expiry.Text = "Print Drug Expiration Date"
        Me.MAR_Expiry.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Expiry.UseVisualStyleBackColor = True
        Me.MAR_NDC.AutoSize = True
        Me.MAR_NDC.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_NDC.Location = New System.Drawing.Point(9, 179)
        Me.MAR_NDC.Name = "MAR_NDC"
        Me.MAR_NDC.Size = New System.Drawing.Size(99, 17)
        Me.MAR_NDC.TabIndex = 53
        Me.MAR_NDC.Text = "Print Drug NDC"
        Me.MAR_NDC.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_NDC.UseVisualStyleBackColor = True
        Me.MAR_Drug_NAme_As_Recv.AutoSize = True
        Me.MAR_Drug_NAme_As_Recv.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Drug_NAme_As_Recv.Location = New System.Drawing.Point(289, 63)
        Me.MAR_Drug_NAme_As_Recv.Name = "MAR_Drug_NAme_As_Recv"
        Me.MAR_Drug_NAme_As_Recv.Size = New System.Drawing.Size(176, 17)
        Me.MAR_Drug_NAme_As_Recv.TabIndex = 52
        Me.MAR_Drug_NAme_As_Recv.Text = "Leave Drug Name as Received"
        Me.MAR_Drug_NAme_As_Recv.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Drug_NAme_As_Recv.UseVisualStyleBackColor = True
        Me.MAR_Main_Ind.AutoSize = True
        Me.MAR_Main_Ind.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Main_Ind.Location = New System.Drawing.Point(289, 178)
        Me.MAR_Main_Ind.Name = "MAR_Main_Ind"
        Me.MAR_Main_Ind.Size = New System.Drawing.Size(127, 17)
        Me.MAR_Main_Ind.TabIndex = 51
        Me.MAR_Main_Ind.Text = "Print Main Indications"
        Me.MAR_Main_Ind.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Main_Ind.UseVisualStyleBackColor = True
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(7, 259)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(118, 13)
        Me.Label124.TabIndex = 49
        Me.Label124.Text = "PRN Intake Times Text"
        Me.MAR_PRN_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAR_PRN_Text.Location = New System.Drawing.Point(137, 257)
        Me.MAR_PRN_Text.MaxLength = 25
        Me.MAR_PRN_Text.Name = "MAR_PRN_Text"
        Me.MAR_PRN_Text.Size = New System.Drawing.Size(133, 21)
        Me.MAR_PRN_Text.TabIndex = 48
        Me.MAR_RxNumber.AutoSize = True
        Me.MAR_RxNumber.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_RxNumber.Location = New System.Drawing.Point(289, 155)
        Me.MAR_RxNumber.Name = "MAR_RxNumber"
        Me.MAR_RxNumber.Size = New System.Drawing.Size(100, 17)
        Me.MAR_RxNumber.TabIndex = 47
        Me.MAR_RxNumber.Text = "Print RxNumber"
        Me.MAR_RxNumber.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_RxNumber.UseVisualStyleBackColor = True
        Me.QM_MAR_Repeat_Date_Block.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Repeat_Date_Block.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Repeat_Date_Block.ErrorImage = Nothing
        Me.QM_MAR_Repeat_Date_Block.Image = My.Resources.Resources.info
        Me.QM_MAR_Repeat_Date_Block.InitialImage = Nothing
        Me.QM_MAR_Repeat_Date_Block.Location = New System.Drawing.Point(222, 182)
        Me.QM_MAR_Repeat_Date_Block.Name = "QM_MAR_Repeat_Date_Block"
        Me.QM_MAR_Repeat_Date_Block.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Repeat_Date_Block.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Repeat_Date_Block.TabIndex = 44
        Me.QM_MAR_Repeat_Date_Block.TabStop = False
        Me.MAR_Repeat_Date_Block.AutoSize = True
        Me.MAR_Repeat_Date_Block.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Repeat_Date_Block.Location = New System.Drawing.Point(9, 156)
        Me.MAR_Repeat_Date_Block.Name = "MAR_Repeat_Date_Block"
        Me.MAR_Repeat_Date_Block.Size = New System.Drawing.Size(186, 17)
        Me.MAR_Repeat_Date_Block.TabIndex = 43
        Me.MAR_Repeat_Date_Block.Text = "Repeat Date Block for Every Med"
        Me.MAR_Repeat_Date_Block.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Repeat_Date_Block.UseVisualStyleBackColor = True
        Me.QM_MAR_MEd_Qty.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_MEd_Qty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_MEd_Qty.ErrorImage = Nothing
        Me.QM_MAR_MEd_Qty.Image = My.Resources.Resources.info
        Me.QM_MAR_MEd_Qty.InitialImage = Nothing
        Me.QM_MAR_MEd_Qty.Location = New System.Drawing.Point(222, 159)
        Me.QM_MAR_MEd_Qty.Name = "QM_MAR_MEd_Qty"
        Me.QM_MAR_MEd_Qty.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_MEd_Qty.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_MEd_Qty.TabIndex = 42
        Me.QM_MAR_MEd_Qty.TabStop = False
        Me.MAR_Med_Qty.AutoSize = True
        Me.MAR_Med_Qty.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Med_Qty.Location = New System.Drawing.Point(9, 133)
        Me.MAR_Med_Qty.Name = "MAR_Med_Qty"
        Me.MAR_Med_Qty.Size = New System.Drawing.Size(90, 17)
        Me.MAR_Med_Qty.TabIndex = 41
        Me.MAR_Med_Qty.Text = "Print Med Qty"
        Me.MAR_Med_Qty.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.MAR_Med_Qty.UseVisualStyleBackColor = True
        Me.QM_MAR_Brand.BackColor = System.Drawing.Color.LightYellow
        Me.QM_MAR_Brand.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_MAR_Brand.ErrorImage = Nothing
        Me.QM_MAR_Brand.Image = My.Resources.Resources.info
        Me.QM_MAR_Brand.InitialImage = Nothing
        Me.QM_MAR_Brand.Location = New System.Drawing.Point(466, 88)
        Me.QM_MAR_Brand.Name = "QM_MAR_Brand"
        Me.QM_MAR_Brand.Size = New System.Drawing.Size(16, 16)
        Me.QM_MAR_Brand.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_MAR_Brand.TabIndex = 40
        Me.QM_MAR_Brand.TabStop = False
        Me.MAR_Brand.AutoSize = True
        Me.MAR_Brand.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.MAR_Brand.Location = New System.Drawing.Point(289, 86)
        Me.MAR_Brand.Name = "MAR_Brand"
        Me.MAR_Brand.Size = New System.Drawing.Size(109, 17)
    End Sub

End Class
