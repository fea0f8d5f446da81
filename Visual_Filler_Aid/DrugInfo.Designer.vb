<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrugInfo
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
        Me.components = New System.ComponentModel.Container()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Drug_Name = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Drug_Desc = New System.Windows.Forms.TextBox()
        Me.Instructions = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Rx_No = New System.Windows.Forms.TextBox()
        Me.Noon_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Noon_Label = New System.Windows.Forms.Label()
        Me.Ev_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.BedTime_Label = New System.Windows.Forms.Label()
        Me.Bed_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Evening_Label = New System.Windows.Forms.Label()
        Me.PRN_Check = New System.Windows.Forms.CheckBox()
        Me.Special_Instr_Check = New System.Windows.Forms.CheckBox()
        Me.DT_Am = New System.Windows.Forms.DateTimePicker()
        Me.DT_Noon = New System.Windows.Forms.DateTimePicker()
        Me.DT_Ev = New System.Windows.Forms.DateTimePicker()
        Me.DT_Bed = New System.Windows.Forms.DateTimePicker()
        Me.Mth_Am = New System.Windows.Forms.Label()
        Me.Mth_Noon = New System.Windows.Forms.Label()
        Me.Mth_Ev = New System.Windows.Forms.Label()
        Me.Mth_Bed = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PRN_Days = New System.Windows.Forms.NumericUpDown()
        Me.PRN_Qty_Lbl = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PRN_Qty_Icon = New System.Windows.Forms.PictureBox()
        Me.AM_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.PM_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.SP_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.HS_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.PRN_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.AM_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Noon_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Ev_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Bed_Qty = New System.Windows.Forms.NumericUpDown()
        Me.ZZT_chk = New System.Windows.Forms.CheckBox()
        Me.MonthCalendar_HS = New Pabo.Calendar.MonthCalendar()
        Me.MonthCalendar_SP = New Pabo.Calendar.MonthCalendar()
        Me.MonthCalendar_PM = New Pabo.Calendar.MonthCalendar()
        Me.MonthCalendar_AM = New Pabo.Calendar.MonthCalendar()
        Me.On_Hold_CB = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Morning_Lbl = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AM_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Prev_Btn = New System.Windows.Forms.Button()
        Me.Next_Btn = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Start_Date = New System.Windows.Forms.DateTimePicker()
        Me.End_Date = New System.Windows.Forms.DateTimePicker()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Notes_Lbl = New System.Windows.Forms.Label()
        Me.PROFILE_ONLY = New System.Windows.Forms.CheckBox()
        Me.On_Hold_Date = New System.Windows.Forms.DateTimePicker()
        Me.NDC_COde = New System.Windows.Forms.TextBox()
        Me.Drug_Form = New System.Windows.Forms.TextBox()
        CType(Me.PRN_Days, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Qty_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SP_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HS_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AM_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Noon_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ev_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bed_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(14, 481)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Text = "Close"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "NDC Number :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Drug Name  :"
        '
        'Drug_Name
        '
        Me.Drug_Name.Location = New System.Drawing.Point(93, 39)
        Me.Drug_Name.MaxLength = 50
        Me.Drug_Name.Name = "Drug_Name"
        Me.Drug_Name.ReadOnly = True
        Me.Drug_Name.Size = New System.Drawing.Size(249, 20)
        Me.Drug_Name.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Instructions  :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Drug Descr  :"
        '
        'Drug_Desc
        '
        Me.Drug_Desc.Location = New System.Drawing.Point(93, 67)
        Me.Drug_Desc.MaxLength = 100
        Me.Drug_Desc.Name = "Drug_Desc"
        Me.Drug_Desc.ReadOnly = True
        Me.Drug_Desc.Size = New System.Drawing.Size(249, 20)
        Me.Drug_Desc.TabIndex = 2
        '
        'Instructions
        '
        Me.Instructions.BackColor = System.Drawing.Color.White
        Me.Instructions.Location = New System.Drawing.Point(93, 152)
        Me.Instructions.MaxLength = 500
        Me.Instructions.Multiline = True
        Me.Instructions.Name = "Instructions"
        Me.Instructions.ReadOnly = True
        Me.Instructions.Size = New System.Drawing.Size(249, 52)
        Me.Instructions.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 94)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 15)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Rx Number  :"
        '
        'Rx_No
        '
        Me.Rx_No.CausesValidation = False
        Me.Rx_No.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Rx_No.Location = New System.Drawing.Point(93, 93)
        Me.Rx_No.MaxLength = 10
        Me.Rx_No.Name = "Rx_No"
        Me.Rx_No.ReadOnly = True
        Me.Rx_No.Size = New System.Drawing.Size(142, 20)
        Me.Rx_No.TabIndex = 5
        '
        'Noon_ListBox
        '
        Me.Noon_ListBox.CausesValidation = False
        Me.Noon_ListBox.CheckOnClick = True
        Me.Noon_ListBox.Enabled = False
        Me.Noon_ListBox.FormattingEnabled = True
        Me.Noon_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days  =>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Custom - Choose days"})
        Me.Noon_ListBox.Location = New System.Drawing.Point(176, 83)
        Me.Noon_ListBox.Name = "Noon_ListBox"
        Me.Noon_ListBox.Size = New System.Drawing.Size(150, 229)
        Me.Noon_ListBox.TabIndex = 9
        Me.Noon_ListBox.TabStop = False
        '
        'Noon_Label
        '
        Me.Noon_Label.AutoSize = True
        Me.Noon_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Noon_Label.Location = New System.Drawing.Point(173, 62)
        Me.Noon_Label.Name = "Noon_Label"
        Me.Noon_Label.Size = New System.Drawing.Size(37, 15)
        Me.Noon_Label.TabIndex = 24
        Me.Noon_Label.Text = "Noon"
        '
        'Ev_ListBox
        '
        Me.Ev_ListBox.CausesValidation = False
        Me.Ev_ListBox.CheckOnClick = True
        Me.Ev_ListBox.Enabled = False
        Me.Ev_ListBox.FormattingEnabled = True
        Me.Ev_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days  =>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Custom - Choose days"})
        Me.Ev_ListBox.Location = New System.Drawing.Point(348, 83)
        Me.Ev_ListBox.Name = "Ev_ListBox"
        Me.Ev_ListBox.Size = New System.Drawing.Size(150, 229)
        Me.Ev_ListBox.TabIndex = 10
        Me.Ev_ListBox.TabStop = False
        '
        'BedTime_Label
        '
        Me.BedTime_Label.AutoSize = True
        Me.BedTime_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BedTime_Label.Location = New System.Drawing.Point(515, 63)
        Me.BedTime_Label.Name = "BedTime_Label"
        Me.BedTime_Label.Size = New System.Drawing.Size(57, 15)
        Me.BedTime_Label.TabIndex = 30
        Me.BedTime_Label.Text = "BedTime"
        '
        'Bed_ListBox
        '
        Me.Bed_ListBox.CausesValidation = False
        Me.Bed_ListBox.CheckOnClick = True
        Me.Bed_ListBox.Enabled = False
        Me.Bed_ListBox.FormattingEnabled = True
        Me.Bed_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days  =>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Custom - Choose days"})
        Me.Bed_ListBox.Location = New System.Drawing.Point(515, 85)
        Me.Bed_ListBox.Name = "Bed_ListBox"
        Me.Bed_ListBox.Size = New System.Drawing.Size(150, 229)
        Me.Bed_ListBox.TabIndex = 11
        Me.Bed_ListBox.TabStop = False
        Me.Bed_ListBox.ThreeDCheckBoxes = True
        '
        'Evening_Label
        '
        Me.Evening_Label.AutoSize = True
        Me.Evening_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Evening_Label.Location = New System.Drawing.Point(348, 62)
        Me.Evening_Label.Name = "Evening_Label"
        Me.Evening_Label.Size = New System.Drawing.Size(51, 15)
        Me.Evening_Label.TabIndex = 32
        Me.Evening_Label.Text = "Evening"
        '
        'PRN_Check
        '
        Me.PRN_Check.AutoSize = True
        Me.PRN_Check.Enabled = False
        Me.PRN_Check.Location = New System.Drawing.Point(347, 8)
        Me.PRN_Check.Name = "PRN_Check"
        Me.PRN_Check.Size = New System.Drawing.Size(144, 17)
        Me.PRN_Check.TabIndex = 33
        Me.PRN_Check.TabStop = False
        Me.PRN_Check.Text = "Take as Needed ( PRN )"
        Me.PRN_Check.UseVisualStyleBackColor = True
        '
        'Special_Instr_Check
        '
        Me.Special_Instr_Check.AutoSize = True
        Me.Special_Instr_Check.Enabled = False
        Me.Special_Instr_Check.Location = New System.Drawing.Point(519, 8)
        Me.Special_Instr_Check.Name = "Special_Instr_Check"
        Me.Special_Instr_Check.Size = New System.Drawing.Size(118, 17)
        Me.Special_Instr_Check.TabIndex = 34
        Me.Special_Instr_Check.TabStop = False
        Me.Special_Instr_Check.Text = "Special Instructions"
        Me.Special_Instr_Check.UseVisualStyleBackColor = True
        '
        'DT_Am
        '
        Me.DT_Am.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Am.Enabled = False
        Me.DT_Am.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Am.Location = New System.Drawing.Point(347, 416)
        Me.DT_Am.Margin = New System.Windows.Forms.Padding(2)
        Me.DT_Am.Name = "DT_Am"
        Me.DT_Am.Size = New System.Drawing.Size(122, 20)
        Me.DT_Am.TabIndex = 8
        Me.DT_Am.TabStop = False
        '
        'DT_Noon
        '
        Me.DT_Noon.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Noon.Enabled = False
        Me.DT_Noon.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Noon.Location = New System.Drawing.Point(530, 416)
        Me.DT_Noon.Name = "DT_Noon"
        Me.DT_Noon.Size = New System.Drawing.Size(122, 20)
        Me.DT_Noon.TabIndex = 9
        Me.DT_Noon.TabStop = False
        '
        'DT_Ev
        '
        Me.DT_Ev.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Ev.Enabled = False
        Me.DT_Ev.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Ev.Location = New System.Drawing.Point(711, 416)
        Me.DT_Ev.Name = "DT_Ev"
        Me.DT_Ev.Size = New System.Drawing.Size(122, 20)
        Me.DT_Ev.TabIndex = 10
        Me.DT_Ev.TabStop = False
        '
        'DT_Bed
        '
        Me.DT_Bed.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Bed.Enabled = False
        Me.DT_Bed.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Bed.Location = New System.Drawing.Point(890, 416)
        Me.DT_Bed.Name = "DT_Bed"
        Me.DT_Bed.Size = New System.Drawing.Size(122, 20)
        Me.DT_Bed.TabIndex = 11
        Me.DT_Bed.TabStop = False
        '
        'Mth_Am
        '
        Me.Mth_Am.AutoSize = True
        Me.Mth_Am.Enabled = False
        Me.Mth_Am.Location = New System.Drawing.Point(359, 388)
        Me.Mth_Am.Name = "Mth_Am"
        Me.Mth_Am.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Am.TabIndex = 37
        Me.Mth_Am.Text = "Label13"
        '
        'Mth_Noon
        '
        Me.Mth_Noon.AutoSize = True
        Me.Mth_Noon.Enabled = False
        Me.Mth_Noon.Location = New System.Drawing.Point(527, 388)
        Me.Mth_Noon.Name = "Mth_Noon"
        Me.Mth_Noon.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Noon.TabIndex = 38
        Me.Mth_Noon.Text = "Label14"
        '
        'Mth_Ev
        '
        Me.Mth_Ev.AutoSize = True
        Me.Mth_Ev.Enabled = False
        Me.Mth_Ev.Location = New System.Drawing.Point(708, 388)
        Me.Mth_Ev.Name = "Mth_Ev"
        Me.Mth_Ev.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Ev.TabIndex = 39
        Me.Mth_Ev.Text = "Label15"
        '
        'Mth_Bed
        '
        Me.Mth_Bed.AutoSize = True
        Me.Mth_Bed.Enabled = False
        Me.Mth_Bed.Location = New System.Drawing.Point(887, 388)
        Me.Mth_Bed.Name = "Mth_Bed"
        Me.Mth_Bed.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Bed.TabIndex = 40
        Me.Mth_Bed.Text = "Label16"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(1, 121)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 15)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "Form :"
        '
        'PRN_Days
        '
        Me.PRN_Days.Enabled = False
        Me.PRN_Days.Location = New System.Drawing.Point(455, 26)
        Me.PRN_Days.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.PRN_Days.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PRN_Days.Name = "PRN_Days"
        Me.PRN_Days.Size = New System.Drawing.Size(46, 20)
        Me.PRN_Days.TabIndex = 51
        Me.PRN_Days.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PRN_Qty_Lbl
        '
        Me.PRN_Qty_Lbl.AutoSize = True
        Me.PRN_Qty_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRN_Qty_Lbl.Location = New System.Drawing.Point(403, 30)
        Me.PRN_Qty_Lbl.Name = "PRN_Qty_Lbl"
        Me.PRN_Qty_Lbl.Size = New System.Drawing.Size(50, 15)
        Me.PRN_Qty_Lbl.TabIndex = 52
        Me.PRN_Qty_Lbl.Text = "PRN for"
        '
        'PRN_Qty_Icon
        '
        Me.PRN_Qty_Icon.BackColor = System.Drawing.Color.OldLace
        Me.PRN_Qty_Icon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PRN_Qty_Icon.ErrorImage = Nothing
        Me.PRN_Qty_Icon.InitialImage = Nothing
        Me.PRN_Qty_Icon.Location = New System.Drawing.Point(551, 28)
        Me.PRN_Qty_Icon.Name = "PRN_Qty_Icon"
        Me.PRN_Qty_Icon.Size = New System.Drawing.Size(16, 16)
        Me.PRN_Qty_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PRN_Qty_Icon.TabIndex = 53
        Me.PRN_Qty_Icon.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PRN_Qty_Icon, "What is this ?")
        '
        'AM_xxdays
        '
        Me.AM_xxdays.Enabled = False
        Me.AM_xxdays.Location = New System.Drawing.Point(122, 114)
        Me.AM_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.AM_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.AM_xxdays.Name = "AM_xxdays"
        Me.AM_xxdays.Size = New System.Drawing.Size(35, 20)
        Me.AM_xxdays.TabIndex = 54
        Me.AM_xxdays.TabStop = False
        Me.AM_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'PM_xxdays
        '
        Me.PM_xxdays.Enabled = False
        Me.PM_xxdays.Location = New System.Drawing.Point(287, 114)
        Me.PM_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.PM_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.PM_xxdays.Name = "PM_xxdays"
        Me.PM_xxdays.Size = New System.Drawing.Size(38, 20)
        Me.PM_xxdays.TabIndex = 60
        Me.PM_xxdays.TabStop = False
        Me.PM_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'SP_xxdays
        '
        Me.SP_xxdays.Enabled = False
        Me.SP_xxdays.Location = New System.Drawing.Point(460, 114)
        Me.SP_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SP_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.SP_xxdays.Name = "SP_xxdays"
        Me.SP_xxdays.Size = New System.Drawing.Size(38, 20)
        Me.SP_xxdays.TabIndex = 61
        Me.SP_xxdays.TabStop = False
        Me.SP_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'HS_xxdays
        '
        Me.HS_xxdays.Enabled = False
        Me.HS_xxdays.Location = New System.Drawing.Point(627, 114)
        Me.HS_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.HS_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HS_xxdays.Name = "HS_xxdays"
        Me.HS_xxdays.Size = New System.Drawing.Size(38, 20)
        Me.HS_xxdays.TabIndex = 62
        Me.HS_xxdays.TabStop = False
        Me.HS_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'PRN_Qty
        '
        Me.PRN_Qty.DecimalPlaces = 2
        Me.PRN_Qty.Enabled = False
        Me.PRN_Qty.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.PRN_Qty.Location = New System.Drawing.Point(346, 26)
        Me.PRN_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.PRN_Qty.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.PRN_Qty.Name = "PRN_Qty"
        Me.PRN_Qty.Size = New System.Drawing.Size(51, 20)
        Me.PRN_Qty.TabIndex = 63
        Me.PRN_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(507, 29)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 15)
        Me.Label17.TabIndex = 64
        Me.Label17.Text = "cells"
        '
        'AM_Qty
        '
        Me.AM_Qty.DecimalPlaces = 2
        Me.AM_Qty.Enabled = False
        Me.AM_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.AM_Qty.Location = New System.Drawing.Point(104, 60)
        Me.AM_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.AM_Qty.Name = "AM_Qty"
        Me.AM_Qty.Size = New System.Drawing.Size(53, 20)
        Me.AM_Qty.TabIndex = 13
        Me.AM_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Noon_Qty
        '
        Me.Noon_Qty.DecimalPlaces = 2
        Me.Noon_Qty.Enabled = False
        Me.Noon_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Noon_Qty.Location = New System.Drawing.Point(272, 57)
        Me.Noon_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.Noon_Qty.Name = "Noon_Qty"
        Me.Noon_Qty.Size = New System.Drawing.Size(53, 20)
        Me.Noon_Qty.TabIndex = 14
        Me.Noon_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Ev_Qty
        '
        Me.Ev_Qty.DecimalPlaces = 2
        Me.Ev_Qty.Enabled = False
        Me.Ev_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Ev_Qty.Location = New System.Drawing.Point(445, 60)
        Me.Ev_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.Ev_Qty.Name = "Ev_Qty"
        Me.Ev_Qty.Size = New System.Drawing.Size(53, 20)
        Me.Ev_Qty.TabIndex = 15
        Me.Ev_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Bed_Qty
        '
        Me.Bed_Qty.DecimalPlaces = 2
        Me.Bed_Qty.Enabled = False
        Me.Bed_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Bed_Qty.Location = New System.Drawing.Point(610, 64)
        Me.Bed_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.Bed_Qty.Name = "Bed_Qty"
        Me.Bed_Qty.Size = New System.Drawing.Size(53, 20)
        Me.Bed_Qty.TabIndex = 16
        Me.Bed_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ZZT_chk
        '
        Me.ZZT_chk.AutoSize = True
        Me.ZZT_chk.Enabled = False
        Me.ZZT_chk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZZT_chk.Location = New System.Drawing.Point(11, 259)
        Me.ZZT_chk.Name = "ZZT_chk"
        Me.ZZT_chk.Size = New System.Drawing.Size(113, 19)
        Me.ZZT_chk.TabIndex = 11
        Me.ZZT_chk.Text = "Treatment / Diet"
        Me.ZZT_chk.UseVisualStyleBackColor = True
        '
        'MonthCalendar_HS
        '
        Me.MonthCalendar_HS.ActiveMonth.Month = 1
        Me.MonthCalendar_HS.ActiveMonth.Year = 2011
        Me.MonthCalendar_HS.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_HS.Enabled = False
        Me.MonthCalendar_HS.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_HS.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_HS.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_HS.ImageList = Nothing
        Me.MonthCalendar_HS.Location = New System.Drawing.Point(857, 364)
        Me.MonthCalendar_HS.Margin = New System.Windows.Forms.Padding(1)
        Me.MonthCalendar_HS.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_HS.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_HS.Month.BackgroundImage = Nothing
        Me.MonthCalendar_HS.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_HS.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_HS.Name = "MonthCalendar_HS"
        Me.MonthCalendar_HS.SelectTrailingDates = False
        Me.MonthCalendar_HS.ShowFocus = False
        Me.MonthCalendar_HS.ShowFooter = False
        Me.MonthCalendar_HS.ShowTrailingDates = False
        Me.MonthCalendar_HS.Size = New System.Drawing.Size(154, 142)
        Me.MonthCalendar_HS.TabIndex = 59
        Me.MonthCalendar_HS.Tag = "HS"
        Me.MonthCalendar_HS.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.MonthCalendar_HS.Weekdays.Format = Pabo.Calendar.mcDayFormat.Short
        Me.MonthCalendar_HS.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_SP
        '
        Me.MonthCalendar_SP.ActiveMonth.Month = 1
        Me.MonthCalendar_SP.ActiveMonth.Year = 2011
        Me.MonthCalendar_SP.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_SP.Enabled = False
        Me.MonthCalendar_SP.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_SP.Footer.ShowToday = False
        Me.MonthCalendar_SP.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_SP.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_SP.ImageList = Nothing
        Me.MonthCalendar_SP.Location = New System.Drawing.Point(687, 364)
        Me.MonthCalendar_SP.Margin = New System.Windows.Forms.Padding(1)
        Me.MonthCalendar_SP.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_SP.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_SP.Month.BackgroundImage = Nothing
        Me.MonthCalendar_SP.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_SP.Month.Padding.Horizontal = 0
        Me.MonthCalendar_SP.Month.Padding.Vertical = 0
        Me.MonthCalendar_SP.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_SP.Name = "MonthCalendar_SP"
        Me.MonthCalendar_SP.SelectTrailingDates = False
        Me.MonthCalendar_SP.ShowFocus = False
        Me.MonthCalendar_SP.ShowFooter = False
        Me.MonthCalendar_SP.ShowToday = False
        Me.MonthCalendar_SP.ShowTrailingDates = False
        Me.MonthCalendar_SP.Size = New System.Drawing.Size(150, 142)
        Me.MonthCalendar_SP.TabIndex = 58
        Me.MonthCalendar_SP.Tag = "SP"
        Me.MonthCalendar_SP.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.MonthCalendar_SP.Weekdays.Format = Pabo.Calendar.mcDayFormat.Short
        Me.MonthCalendar_SP.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_PM
        '
        Me.MonthCalendar_PM.ActiveMonth.Month = 4
        Me.MonthCalendar_PM.ActiveMonth.Year = 2011
        Me.MonthCalendar_PM.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_PM.Enabled = False
        Me.MonthCalendar_PM.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_PM.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_PM.Header.MonthContextMenu = False
        Me.MonthCalendar_PM.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_PM.ImageList = Nothing
        Me.MonthCalendar_PM.Location = New System.Drawing.Point(519, 364)
        Me.MonthCalendar_PM.Margin = New System.Windows.Forms.Padding(1)
        Me.MonthCalendar_PM.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_PM.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_PM.Month.BackgroundImage = Nothing
        Me.MonthCalendar_PM.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_PM.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_PM.Name = "MonthCalendar_PM"
        Me.MonthCalendar_PM.SelectTrailingDates = False
        Me.MonthCalendar_PM.ShowFocus = False
        Me.MonthCalendar_PM.ShowFooter = False
        Me.MonthCalendar_PM.ShowTrailingDates = False
        Me.MonthCalendar_PM.Size = New System.Drawing.Size(150, 142)
        Me.MonthCalendar_PM.TabIndex = 57
        Me.MonthCalendar_PM.Tag = "PM"
        Me.MonthCalendar_PM.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.MonthCalendar_PM.Weekdays.Format = Pabo.Calendar.mcDayFormat.Short
        Me.MonthCalendar_PM.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_AM
        '
        Me.MonthCalendar_AM.ActiveMonth.Month = 4
        Me.MonthCalendar_AM.ActiveMonth.Year = 2011
        Me.MonthCalendar_AM.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_AM.Enabled = False
        Me.MonthCalendar_AM.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_AM.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar_AM.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_AM.ImageList = Nothing
        Me.MonthCalendar_AM.Location = New System.Drawing.Point(345, 364)
        Me.MonthCalendar_AM.Margin = New System.Windows.Forms.Padding(1)
        Me.MonthCalendar_AM.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_AM.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_AM.Month.BackgroundImage = Nothing
        Me.MonthCalendar_AM.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_AM.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_AM.Name = "MonthCalendar_AM"
        Me.MonthCalendar_AM.SelectTrailingDates = False
        Me.MonthCalendar_AM.ShowFocus = False
        Me.MonthCalendar_AM.ShowFooter = False
        Me.MonthCalendar_AM.ShowTrailingDates = False
        Me.MonthCalendar_AM.Size = New System.Drawing.Size(154, 142)
        Me.MonthCalendar_AM.TabIndex = 70
        Me.MonthCalendar_AM.Tag = "AM"
        Me.MonthCalendar_AM.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar_AM.Weekdays.Format = Pabo.Calendar.mcDayFormat.Short
        Me.MonthCalendar_AM.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'On_Hold_CB
        '
        Me.On_Hold_CB.AutoSize = True
        Me.On_Hold_CB.Enabled = False
        Me.On_Hold_CB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.On_Hold_CB.Location = New System.Drawing.Point(11, 312)
        Me.On_Hold_CB.Name = "On_Hold_CB"
        Me.On_Hold_CB.Size = New System.Drawing.Size(114, 19)
        Me.On_Hold_CB.TabIndex = 71
        Me.On_Hold_CB.Text = "Hold Med Until :"
        Me.On_Hold_CB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.On_Hold_CB.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 215)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 15)
        Me.Label19.TabIndex = 78
        Me.Label19.Text = "Start:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(180, 215)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 15)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "End:"
        '
        'Morning_Lbl
        '
        Me.Morning_Lbl.AutoSize = True
        Me.Morning_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Morning_Lbl.Location = New System.Drawing.Point(8, 61)
        Me.Morning_Lbl.Name = "Morning_Lbl"
        Me.Morning_Lbl.Size = New System.Drawing.Size(53, 15)
        Me.Morning_Lbl.TabIndex = 82
        Me.Morning_Lbl.Text = "Morning"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.GroupBox1.Controls.Add(Me.AM_xxdays)
        Me.GroupBox1.Controls.Add(Me.AM_ListBox)
        Me.GroupBox1.Controls.Add(Me.Prev_Btn)
        Me.GroupBox1.Controls.Add(Me.Next_Btn)
        Me.GroupBox1.Controls.Add(Me.Bed_Qty)
        Me.GroupBox1.Controls.Add(Me.HS_xxdays)
        Me.GroupBox1.Controls.Add(Me.Bed_ListBox)
        Me.GroupBox1.Controls.Add(Me.Noon_Label)
        Me.GroupBox1.Controls.Add(Me.Morning_Lbl)
        Me.GroupBox1.Controls.Add(Me.BedTime_Label)
        Me.GroupBox1.Controls.Add(Me.SP_xxdays)
        Me.GroupBox1.Controls.Add(Me.Evening_Label)
        Me.GroupBox1.Controls.Add(Me.PM_xxdays)
        Me.GroupBox1.Controls.Add(Me.PRN_Check)
        Me.GroupBox1.Controls.Add(Me.Ev_Qty)
        Me.GroupBox1.Controls.Add(Me.Special_Instr_Check)
        Me.GroupBox1.Controls.Add(Me.Noon_Qty)
        Me.GroupBox1.Controls.Add(Me.PRN_Days)
        Me.GroupBox1.Controls.Add(Me.AM_Qty)
        Me.GroupBox1.Controls.Add(Me.PRN_Qty_Lbl)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.PRN_Qty_Icon)
        Me.GroupBox1.Controls.Add(Me.PRN_Qty)
        Me.GroupBox1.Controls.Add(Me.Noon_ListBox)
        Me.GroupBox1.Controls.Add(Me.Ev_ListBox)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(343, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(670, 360)
        Me.GroupBox1.TabIndex = 97
        Me.GroupBox1.TabStop = False
        '
        'AM_ListBox
        '
        Me.AM_ListBox.BackColor = System.Drawing.Color.LemonChiffon
        Me.AM_ListBox.CausesValidation = False
        Me.AM_ListBox.CheckOnClick = True
        Me.AM_ListBox.FormattingEnabled = True
        Me.AM_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days ==>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Custom - Choose days"})
        Me.AM_ListBox.Location = New System.Drawing.Point(11, 83)
        Me.AM_ListBox.Name = "AM_ListBox"
        Me.AM_ListBox.Size = New System.Drawing.Size(146, 229)
        Me.AM_ListBox.TabIndex = 83
        Me.AM_ListBox.TabStop = False
        '
        'Prev_Btn
        '
        Me.Prev_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Prev_Btn.Location = New System.Drawing.Point(271, 332)
        Me.Prev_Btn.Name = "Prev_Btn"
        Me.Prev_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Prev_Btn.TabIndex = 64
        Me.Prev_Btn.Text = "Previous"
        Me.Prev_Btn.UseVisualStyleBackColor = False
        '
        'Next_Btn
        '
        Me.Next_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Next_Btn.Location = New System.Drawing.Point(368, 332)
        Me.Next_Btn.Name = "Next_Btn"
        Me.Next_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Next_Btn.TabIndex = 63
        Me.Next_Btn.Text = "Next"
        Me.Next_Btn.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1500
        '
        'Start_Date
        '
        Me.Start_Date.CustomFormat = "MM/dd/yyyy"
        Me.Start_Date.Enabled = False
        Me.Start_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Start_Date.Location = New System.Drawing.Point(42, 213)
        Me.Start_Date.Margin = New System.Windows.Forms.Padding(2)
        Me.Start_Date.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.Start_Date.MinDate = New Date(1901, 1, 1, 0, 0, 0, 0)
        Me.Start_Date.Name = "Start_Date"
        Me.Start_Date.Size = New System.Drawing.Size(100, 20)
        Me.Start_Date.TabIndex = 100
        Me.Start_Date.TabStop = False
        '
        'End_Date
        '
        Me.End_Date.CustomFormat = "MM/dd/yyyy"
        Me.End_Date.Enabled = False
        Me.End_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.End_Date.Location = New System.Drawing.Point(217, 214)
        Me.End_Date.Margin = New System.Windows.Forms.Padding(2)
        Me.End_Date.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.End_Date.MinDate = New Date(1901, 1, 1, 0, 0, 0, 0)
        Me.End_Date.Name = "End_Date"
        Me.End_Date.Size = New System.Drawing.Size(100, 20)
        Me.End_Date.TabIndex = 101
        Me.End_Date.TabStop = False
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 5000
        Me.ToolTip2.InitialDelay = 300
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ReshowDelay = 100
        '
        'Notes_Lbl
        '
        Me.Notes_Lbl.AutoSize = True
        Me.Notes_Lbl.Location = New System.Drawing.Point(968, 47)
        Me.Notes_Lbl.Name = "Notes_Lbl"
        Me.Notes_Lbl.Size = New System.Drawing.Size(0, 13)
        Me.Notes_Lbl.TabIndex = 103
        Me.Notes_Lbl.Visible = False
        '
        'PROFILE_ONLY
        '
        Me.PROFILE_ONLY.AutoSize = True
        Me.PROFILE_ONLY.Enabled = False
        Me.PROFILE_ONLY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PROFILE_ONLY.Location = New System.Drawing.Point(11, 286)
        Me.PROFILE_ONLY.Name = "PROFILE_ONLY"
        Me.PROFILE_ONLY.Size = New System.Drawing.Size(86, 19)
        Me.PROFILE_ONLY.TabIndex = 108
        Me.PROFILE_ONLY.Text = "Profile only"
        Me.PROFILE_ONLY.UseVisualStyleBackColor = True
        '
        'On_Hold_Date
        '
        Me.On_Hold_Date.CustomFormat = "MM/dd/yyyy"
        Me.On_Hold_Date.Enabled = False
        Me.On_Hold_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.On_Hold_Date.Location = New System.Drawing.Point(130, 312)
        Me.On_Hold_Date.Margin = New System.Windows.Forms.Padding(2)
        Me.On_Hold_Date.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.On_Hold_Date.MinDate = New Date(1901, 1, 1, 0, 0, 0, 0)
        Me.On_Hold_Date.Name = "On_Hold_Date"
        Me.On_Hold_Date.Size = New System.Drawing.Size(100, 20)
        Me.On_Hold_Date.TabIndex = 110
        Me.On_Hold_Date.TabStop = False
        '
        'NDC_COde
        '
        Me.NDC_COde.Location = New System.Drawing.Point(93, 11)
        Me.NDC_COde.Name = "NDC_COde"
        Me.NDC_COde.ReadOnly = True
        Me.NDC_COde.Size = New System.Drawing.Size(84, 20)
        Me.NDC_COde.TabIndex = 0
        '
        'Drug_Form
        '
        Me.Drug_Form.Location = New System.Drawing.Point(93, 120)
        Me.Drug_Form.Name = "Drug_Form"
        Me.Drug_Form.ReadOnly = True
        Me.Drug_Form.Size = New System.Drawing.Size(84, 20)
        Me.Drug_Form.TabIndex = 111
        '
        'DrugInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1018, 516)
        Me.Controls.Add(Me.Drug_Form)
        Me.Controls.Add(Me.On_Hold_Date)
        Me.Controls.Add(Me.PROFILE_ONLY)
        Me.Controls.Add(Me.Notes_Lbl)
        Me.Controls.Add(Me.End_Date)
        Me.Controls.Add(Me.Start_Date)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.On_Hold_CB)
        Me.Controls.Add(Me.MonthCalendar_AM)
        Me.Controls.Add(Me.ZZT_chk)
        Me.Controls.Add(Me.MonthCalendar_HS)
        Me.Controls.Add(Me.MonthCalendar_SP)
        Me.Controls.Add(Me.MonthCalendar_PM)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Mth_Bed)
        Me.Controls.Add(Me.Mth_Ev)
        Me.Controls.Add(Me.Mth_Noon)
        Me.Controls.Add(Me.Mth_Am)
        Me.Controls.Add(Me.DT_Bed)
        Me.Controls.Add(Me.DT_Ev)
        Me.Controls.Add(Me.DT_Noon)
        Me.Controls.Add(Me.DT_Am)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Rx_No)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Instructions)
        Me.Controls.Add(Me.Drug_Desc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Drug_Name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NDC_COde)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "DrugInfo"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drug Information"
        CType(Me.PRN_Days, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Qty_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SP_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HS_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AM_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Noon_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ev_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bed_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Drug_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Drug_Desc As System.Windows.Forms.TextBox
    Friend WithEvents Instructions As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Rx_No As System.Windows.Forms.TextBox
    Friend WithEvents Noon_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Noon_Label As System.Windows.Forms.Label
    Friend WithEvents Ev_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents BedTime_Label As System.Windows.Forms.Label
    Friend WithEvents Bed_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Evening_Label As System.Windows.Forms.Label
    Friend WithEvents PRN_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Special_Instr_Check As System.Windows.Forms.CheckBox
    Friend WithEvents DT_Am As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Noon As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Ev As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Bed As System.Windows.Forms.DateTimePicker
    Friend WithEvents Mth_Am As System.Windows.Forms.Label
    Friend WithEvents Mth_Noon As System.Windows.Forms.Label
    Friend WithEvents Mth_Ev As System.Windows.Forms.Label
    Friend WithEvents Mth_Bed As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PRN_Days As System.Windows.Forms.NumericUpDown
    Friend WithEvents PRN_Qty_Lbl As System.Windows.Forms.Label
    Friend WithEvents PRN_Qty_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents AM_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents MonthCalendar_PM As Pabo.Calendar.MonthCalendar
    Friend WithEvents MonthCalendar_SP As Pabo.Calendar.MonthCalendar
    Friend WithEvents MonthCalendar_HS As Pabo.Calendar.MonthCalendar
    Friend WithEvents PM_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents SP_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents HS_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents PRN_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents AM_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Noon_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Ev_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Bed_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZZT_chk As System.Windows.Forms.CheckBox
    Friend WithEvents MonthCalendar_AM As Pabo.Calendar.MonthCalendar
    Friend WithEvents On_Hold_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Morning_Lbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Start_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents End_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Notes_Lbl As System.Windows.Forms.Label
    Friend WithEvents PROFILE_ONLY As System.Windows.Forms.CheckBox
    Friend WithEvents On_Hold_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents NDC_COde As System.Windows.Forms.TextBox
    Friend WithEvents Drug_Form As System.Windows.Forms.TextBox
    Friend WithEvents Prev_Btn As System.Windows.Forms.Button
    Friend WithEvents Next_Btn As System.Windows.Forms.Button
    Friend WithEvents AM_ListBox As System.Windows.Forms.CheckedListBox
End Class
