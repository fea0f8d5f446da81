<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Qty_Color_Cfg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Qty_Color_Cfg))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Clr_1 = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Clr_2 = New System.Windows.Forms.Button()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Clr_3 = New System.Windows.Forms.Button()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Clr_4 = New System.Windows.Forms.Button()
        Me.Clr_7 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.XXXX_Txt = New System.Windows.Forms.Label()
        Me.Button_Blink = New System.Windows.Forms.Button()
        Me.Pct_1 = New System.Windows.Forms.Label()
        Me.Total_Coverage = New System.Windows.Forms.Label()
        Me.Pct_2 = New System.Windows.Forms.Label()
        Me.Pct_3 = New System.Windows.Forms.Label()
        Me.Pct_4 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Pct_7 = New System.Windows.Forms.Label()
        Me.Error_Text = New System.Windows.Forms.Label()
        Me.Pct_5 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.Clr_5 = New System.Windows.Forms.Button()
        Me.PCt_6 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.Clr_6 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB_Nothing = New System.Windows.Forms.RadioButton()
        Me.RB_C = New System.Windows.Forms.RadioButton()
        Me.RB_Q = New System.Windows.Forms.RadioButton()
        Me.RB_QC = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(508, 544)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Clr_1
        '
        Me.Clr_1.BackColor = System.Drawing.Color.Red
        Me.Clr_1.Enabled = False
        Me.Clr_1.Location = New System.Drawing.Point(226, 35)
        Me.Clr_1.Name = "Clr_1"
        Me.Clr_1.Size = New System.Drawing.Size(29, 26)
        Me.Clr_1.TabIndex = 1
        Me.Clr_1.UseVisualStyleBackColor = False
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 2
        Me.NumericUpDown1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown1.Location = New System.Drawing.Point(20, 35)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(56, 26)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 2
        Me.NumericUpDown2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown2.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown2.Location = New System.Drawing.Point(20, 67)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(56, 26)
        Me.NumericUpDown2.TabIndex = 4
        Me.NumericUpDown2.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'Clr_2
        '
        Me.Clr_2.BackColor = System.Drawing.Color.Chartreuse
        Me.Clr_2.Enabled = False
        Me.Clr_2.Location = New System.Drawing.Point(226, 67)
        Me.Clr_2.Name = "Clr_2"
        Me.Clr_2.Size = New System.Drawing.Size(29, 26)
        Me.Clr_2.TabIndex = 3
        Me.Clr_2.UseVisualStyleBackColor = False
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 2
        Me.NumericUpDown3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown3.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown3.Location = New System.Drawing.Point(20, 99)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(56, 26)
        Me.NumericUpDown3.TabIndex = 6
        Me.NumericUpDown3.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'Clr_3
        '
        Me.Clr_3.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Clr_3.Enabled = False
        Me.Clr_3.Location = New System.Drawing.Point(226, 99)
        Me.Clr_3.Name = "Clr_3"
        Me.Clr_3.Size = New System.Drawing.Size(29, 26)
        Me.Clr_3.TabIndex = 5
        Me.Clr_3.UseVisualStyleBackColor = False
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.DecimalPlaces = 2
        Me.NumericUpDown4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown4.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown4.Location = New System.Drawing.Point(20, 131)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(56, 26)
        Me.NumericUpDown4.TabIndex = 8
        Me.NumericUpDown4.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'Clr_4
        '
        Me.Clr_4.BackColor = System.Drawing.Color.Yellow
        Me.Clr_4.Enabled = False
        Me.Clr_4.Location = New System.Drawing.Point(226, 131)
        Me.Clr_4.Name = "Clr_4"
        Me.Clr_4.Size = New System.Drawing.Size(29, 26)
        Me.Clr_4.TabIndex = 7
        Me.Clr_4.UseVisualStyleBackColor = False
        '
        'Clr_7
        '
        Me.Clr_7.BackColor = System.Drawing.Color.White
        Me.Clr_7.Enabled = False
        Me.Clr_7.Location = New System.Drawing.Point(226, 228)
        Me.Clr_7.Name = "Clr_7"
        Me.Clr_7.Size = New System.Drawing.Size(29, 26)
        Me.Clr_7.TabIndex = 13
        Me.Clr_7.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button7.Location = New System.Drawing.Point(513, 35)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(102, 56)
        Me.Button7.TabIndex = 16
        Me.Button7.Text = "Scan Database and Propose Color "
        Me.Button7.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White", "Not Used"})
        Me.ComboBox1.Location = New System.Drawing.Point(82, 36)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox1.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 230)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 20)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Other"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White", "Not Used"})
        Me.ComboBox2.Location = New System.Drawing.Point(82, 68)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox2.TabIndex = 19
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White", "Not Used"})
        Me.ComboBox3.Location = New System.Drawing.Point(82, 100)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox3.TabIndex = 20
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White", "Not Used"})
        Me.ComboBox4.Location = New System.Drawing.Point(82, 132)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox4.TabIndex = 21
        '
        'XXXX_Txt
        '
        Me.XXXX_Txt.AutoSize = True
        Me.XXXX_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XXXX_Txt.Location = New System.Drawing.Point(55, 264)
        Me.XXXX_Txt.Name = "XXXX_Txt"
        Me.XXXX_Txt.Size = New System.Drawing.Size(148, 20)
        Me.XXXX_Txt.TabIndex = 26
        Me.XXXX_Txt.Text = "Special Instructions"
        '
        'Button_Blink
        '
        Me.Button_Blink.BackColor = System.Drawing.Color.Transparent
        Me.Button_Blink.BackgroundImage = CType(resources.GetObject("Button_Blink.BackgroundImage"), System.Drawing.Image)
        Me.Button_Blink.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Blink.Enabled = False
        Me.Button_Blink.Location = New System.Drawing.Point(226, 262)
        Me.Button_Blink.Name = "Button_Blink"
        Me.Button_Blink.Size = New System.Drawing.Size(29, 26)
        Me.Button_Blink.TabIndex = 25
        Me.Button_Blink.UseVisualStyleBackColor = False
        '
        'Pct_1
        '
        Me.Pct_1.AutoSize = True
        Me.Pct_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pct_1.Location = New System.Drawing.Point(276, 37)
        Me.Pct_1.Name = "Pct_1"
        Me.Pct_1.Size = New System.Drawing.Size(49, 20)
        Me.Pct_1.TabIndex = 27
        Me.Pct_1.Text = "Other"
        '
        'Total_Coverage
        '
        Me.Total_Coverage.AutoSize = True
        Me.Total_Coverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Total_Coverage.Location = New System.Drawing.Point(276, 268)
        Me.Total_Coverage.Name = "Total_Coverage"
        Me.Total_Coverage.Size = New System.Drawing.Size(49, 20)
        Me.Total_Coverage.TabIndex = 28
        Me.Total_Coverage.Text = "Other"
        '
        'Pct_2
        '
        Me.Pct_2.AutoSize = True
        Me.Pct_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pct_2.Location = New System.Drawing.Point(276, 73)
        Me.Pct_2.Name = "Pct_2"
        Me.Pct_2.Size = New System.Drawing.Size(49, 20)
        Me.Pct_2.TabIndex = 29
        Me.Pct_2.Text = "Other"
        '
        'Pct_3
        '
        Me.Pct_3.AutoSize = True
        Me.Pct_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pct_3.Location = New System.Drawing.Point(276, 105)
        Me.Pct_3.Name = "Pct_3"
        Me.Pct_3.Size = New System.Drawing.Size(49, 20)
        Me.Pct_3.TabIndex = 30
        Me.Pct_3.Text = "Other"
        '
        'Pct_4
        '
        Me.Pct_4.AutoSize = True
        Me.Pct_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pct_4.Location = New System.Drawing.Point(276, 137)
        Me.Pct_4.Name = "Pct_4"
        Me.Pct_4.Size = New System.Drawing.Size(49, 20)
        Me.Pct_4.TabIndex = 31
        Me.Pct_4.Text = "Other"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White"})
        Me.ComboBox7.Location = New System.Drawing.Point(82, 230)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox7.TabIndex = 24
        '
        'Pct_7
        '
        Me.Pct_7.AutoSize = True
        Me.Pct_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pct_7.Location = New System.Drawing.Point(276, 234)
        Me.Pct_7.Name = "Pct_7"
        Me.Pct_7.Size = New System.Drawing.Size(49, 20)
        Me.Pct_7.TabIndex = 34
        Me.Pct_7.Text = "Other"
        '
        'Error_Text
        '
        Me.Error_Text.AutoSize = True
        Me.Error_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Text.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Error_Text.Location = New System.Drawing.Point(16, 324)
        Me.Error_Text.Name = "Error_Text"
        Me.Error_Text.Size = New System.Drawing.Size(227, 20)
        Me.Error_Text.TabIndex = 35
        Me.Error_Text.Text = "Special Instructions = Blink"
        '
        'Pct_5
        '
        Me.Pct_5.AutoSize = True
        Me.Pct_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pct_5.Location = New System.Drawing.Point(276, 170)
        Me.Pct_5.Name = "Pct_5"
        Me.Pct_5.Size = New System.Drawing.Size(49, 20)
        Me.Pct_5.TabIndex = 39
        Me.Pct_5.Text = "Other"
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White", "Not Used"})
        Me.ComboBox5.Location = New System.Drawing.Point(82, 165)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox5.TabIndex = 38
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.DecimalPlaces = 2
        Me.NumericUpDown5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown5.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown5.Location = New System.Drawing.Point(20, 164)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(56, 26)
        Me.NumericUpDown5.TabIndex = 37
        Me.NumericUpDown5.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'Clr_5
        '
        Me.Clr_5.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.Clr_5.Enabled = False
        Me.Clr_5.Location = New System.Drawing.Point(226, 164)
        Me.Clr_5.Name = "Clr_5"
        Me.Clr_5.Size = New System.Drawing.Size(29, 26)
        Me.Clr_5.TabIndex = 36
        Me.Clr_5.UseVisualStyleBackColor = False
        '
        'PCt_6
        '
        Me.PCt_6.AutoSize = True
        Me.PCt_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PCt_6.Location = New System.Drawing.Point(276, 202)
        Me.PCt_6.Name = "PCt_6"
        Me.PCt_6.Size = New System.Drawing.Size(49, 20)
        Me.PCt_6.TabIndex = 43
        Me.PCt_6.Text = "Other"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"-- Make Selection --", "Red", "Green", "Blue", "Yellow", "Magenta", "Khaki", "Pink", "White", "Not Used"})
        Me.ComboBox6.Location = New System.Drawing.Point(82, 197)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox6.TabIndex = 42
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.DecimalPlaces = 2
        Me.NumericUpDown6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown6.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.NumericUpDown6.Location = New System.Drawing.Point(20, 196)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(56, 26)
        Me.NumericUpDown6.TabIndex = 41
        Me.NumericUpDown6.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'Clr_6
        '
        Me.Clr_6.BackColor = System.Drawing.Color.Pink
        Me.Clr_6.Enabled = False
        Me.Clr_6.Location = New System.Drawing.Point(226, 196)
        Me.Clr_6.Name = "Clr_6"
        Me.Clr_6.Size = New System.Drawing.Size(29, 26)
        Me.Clr_6.TabIndex = 40
        Me.Clr_6.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.PCt_6)
        Me.GroupBox1.Controls.Add(Me.Clr_1)
        Me.GroupBox1.Controls.Add(Me.ComboBox6)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown6)
        Me.GroupBox1.Controls.Add(Me.Clr_2)
        Me.GroupBox1.Controls.Add(Me.Clr_6)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox1.Controls.Add(Me.Pct_5)
        Me.GroupBox1.Controls.Add(Me.Clr_3)
        Me.GroupBox1.Controls.Add(Me.ComboBox5)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown5)
        Me.GroupBox1.Controls.Add(Me.Clr_4)
        Me.GroupBox1.Controls.Add(Me.Clr_5)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox1.Controls.Add(Me.Error_Text)
        Me.GroupBox1.Controls.Add(Me.Clr_7)
        Me.GroupBox1.Controls.Add(Me.Pct_7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Pct_4)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Pct_3)
        Me.GroupBox1.Controls.Add(Me.ComboBox3)
        Me.GroupBox1.Controls.Add(Me.Pct_2)
        Me.GroupBox1.Controls.Add(Me.ComboBox4)
        Me.GroupBox1.Controls.Add(Me.Total_Coverage)
        Me.GroupBox1.Controls.Add(Me.ComboBox7)
        Me.GroupBox1.Controls.Add(Me.Pct_1)
        Me.GroupBox1.Controls.Add(Me.Button_Blink)
        Me.GroupBox1.Controls.Add(Me.XXXX_Txt)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(13, 103)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(634, 423)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Qty To Color Setup"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_Nothing)
        Me.GroupBox2.Controls.Add(Me.RB_C)
        Me.GroupBox2.Controls.Add(Me.RB_Q)
        Me.GroupBox2.Controls.Add(Me.RB_QC)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(13, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(634, 70)
        Me.GroupBox2.TabIndex = 46
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Select Blister Identification"
        '
        'RB_Nothing
        '
        Me.RB_Nothing.AutoSize = True
        Me.RB_Nothing.Location = New System.Drawing.Point(449, 33)
        Me.RB_Nothing.Name = "RB_Nothing"
        Me.RB_Nothing.Size = New System.Drawing.Size(177, 20)
        Me.RB_Nothing.TabIndex = 3
        Me.RB_Nothing.TabStop = True
        Me.RB_Nothing.Text = "No Color and No Quantity"
        Me.RB_Nothing.UseVisualStyleBackColor = True
        '
        'RB_C
        '
        Me.RB_C.AutoSize = True
        Me.RB_C.Location = New System.Drawing.Point(323, 33)
        Me.RB_C.Name = "RB_C"
        Me.RB_C.Size = New System.Drawing.Size(88, 20)
        Me.RB_C.TabIndex = 2
        Me.RB_C.TabStop = True
        Me.RB_C.Text = "Color Only"
        Me.RB_C.UseVisualStyleBackColor = True
        '
        'RB_Q
        '
        Me.RB_Q.AutoSize = True
        Me.RB_Q.Location = New System.Drawing.Point(181, 33)
        Me.RB_Q.Name = "RB_Q"
        Me.RB_Q.Size = New System.Drawing.Size(104, 20)
        Me.RB_Q.TabIndex = 1
        Me.RB_Q.TabStop = True
        Me.RB_Q.Text = "Quantity Only"
        Me.RB_Q.UseVisualStyleBackColor = True
        '
        'RB_QC
        '
        Me.RB_QC.AutoSize = True
        Me.RB_QC.Location = New System.Drawing.Point(20, 33)
        Me.RB_QC.Name = "RB_QC"
        Me.RB_QC.Size = New System.Drawing.Size(135, 20)
        Me.RB_QC.TabIndex = 0
        Me.RB_QC.TabStop = True
        Me.RB_QC.Text = "Quantity and Color"
        Me.RB_QC.UseVisualStyleBackColor = True
        '
        'Qty_Color_Cfg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(666, 585)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Qty_Color_Cfg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Qty Color Configuration"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Clr_1 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Clr_2 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Clr_3 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Clr_4 As System.Windows.Forms.Button
    Friend WithEvents Clr_7 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents XXXX_Txt As System.Windows.Forms.Label
    Friend WithEvents Button_Blink As System.Windows.Forms.Button
    Friend WithEvents Pct_1 As System.Windows.Forms.Label
    Friend WithEvents Total_Coverage As System.Windows.Forms.Label
    Friend WithEvents Pct_2 As System.Windows.Forms.Label
    Friend WithEvents Pct_3 As System.Windows.Forms.Label
    Friend WithEvents Pct_4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Pct_7 As System.Windows.Forms.Label
    Friend WithEvents Error_Text As System.Windows.Forms.Label
    Friend WithEvents Pct_5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Clr_5 As System.Windows.Forms.Button
    Friend WithEvents PCt_6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Clr_6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Nothing As System.Windows.Forms.RadioButton
    Friend WithEvents RB_C As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Q As System.Windows.Forms.RadioButton
    Friend WithEvents RB_QC As System.Windows.Forms.RadioButton

End Class
