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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zentaza.DrugInfo))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Med_Combo = New System.Windows.Forms.ComboBox
        Me.Lookup_NDC = New System.Windows.Forms.Button
        Me.NDC_COde = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Drug_Name = New System.Windows.Forms.TextBox
        Me.NAme_Lookup = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Drug_Desc = New System.Windows.Forms.TextBox
        Me.Drug_Mfg = New System.Windows.Forms.TextBox
        Me.Instructions = New System.Windows.Forms.TextBox
        Me.Choose_Button = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Rx_No = New System.Windows.Forms.TextBox
        Me.AM_ListBox = New System.Windows.Forms.CheckedListBox
        Me.Noon_ListBox = New System.Windows.Forms.CheckedListBox
        Me.Ev_ListBox = New System.Windows.Forms.CheckedListBox
        Me.Bed_ListBox = New System.Windows.Forms.CheckedListBox
        Me.PRN_Check = New System.Windows.Forms.CheckBox
        Me.Special_Instr_Check = New System.Windows.Forms.CheckBox
        Me.Refills = New System.Windows.Forms.NumericUpDown
        Me.Error_Info = New System.Windows.Forms.Label
        Me.DT_Am = New System.Windows.Forms.DateTimePicker
        Me.DT_Noon = New System.Windows.Forms.DateTimePicker
        Me.DT_Ev = New System.Windows.Forms.DateTimePicker
        Me.DT_Bed = New System.Windows.Forms.DateTimePicker
        Me.Mth_Am = New System.Windows.Forms.Label
        Me.Mth_Noon = New System.Windows.Forms.Label
        Me.Mth_Ev = New System.Windows.Forms.Label
        Me.Mth_Bed = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Drug_Form_List = New System.Windows.Forms.ComboBox
        Me.Rx_Batch = New System.Windows.Forms.TextBox
        Me.Batch_Label = New System.Windows.Forms.Label
        Me.Rx_Expiry = New System.Windows.Forms.TextBox
        Me.Expiry_Label = New System.Windows.Forms.Label
        Me.Side_effects = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.PRN_Days = New System.Windows.Forms.NumericUpDown
        Me.PRN_Qty_Lbl = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.QM_Man_Inp = New System.Windows.Forms.PictureBox
        Me.QM_Profile = New System.Windows.Forms.PictureBox
        Me.PRN_Qty_Icon = New System.Windows.Forms.PictureBox
        Me.PM_xxdays = New System.Windows.Forms.NumericUpDown
        Me.SP_xxdays = New System.Windows.Forms.NumericUpDown
        Me.HS_xxdays = New System.Windows.Forms.NumericUpDown
        Me.PRN_Qty = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.AM_Qty = New System.Windows.Forms.NumericUpDown
        Me.Noon_Qty = New System.Windows.Forms.NumericUpDown
        Me.Ev_Qty = New System.Windows.Forms.NumericUpDown
        Me.Bed_Qty = New System.Windows.Forms.NumericUpDown
        Me.ZZT_chk = New System.Windows.Forms.CheckBox
        Me.MonthCalendar_HS = New Pabo.Calendar.MonthCalendar
        Me.MonthCalendar_SP = New Pabo.Calendar.MonthCalendar
        Me.MonthCalendar_PM = New Pabo.Calendar.MonthCalendar
        Me.MonthCalendar_AM = New Pabo.Calendar.MonthCalendar
        Me.On_Hold_CB = New System.Windows.Forms.CheckBox
        Me.Brand_Name = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Morning_Txt = New System.Windows.Forms.TextBox
        Me.Noon_Txt = New System.Windows.Forms.TextBox
        Me.Evening_Txt = New System.Windows.Forms.TextBox
        Me.BedTime_Txt = New System.Windows.Forms.TextBox
        Me.Drug_Imprint = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Generic_Name = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Drug_Main_Ind = New System.Windows.Forms.TextBox
        Me.New_Time = New System.Windows.Forms.Button
        Me.Previous_Time = New System.Windows.Forms.Button
        Me.Next_Time = New System.Windows.Forms.Button
        Me.Delete_Current = New System.Windows.Forms.Button
        Me.DataGrid1 = New System.Windows.Forms.DataGridView
        Me.AM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ev = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Bd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Instr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Bed_Time = New Opulos.Core.UI.TimePicker(0, True, False, True, True)
        Me.Noon_Time = New Opulos.Core.UI.TimePicker(0, True, False, True, True)
        Me.Evening_Time = New Opulos.Core.UI.TimePicker(0, True, False, True, True)
        Me.Morning_Time = New Opulos.Core.UI.TimePicker(0, True, False, True, True)
        Me.Bed_Time_Lbl = New System.Windows.Forms.Label
        Me.Noon_Time_Lbl = New System.Windows.Forms.Label
        Me.Evening_Time_Lbl = New System.Windows.Forms.Label
        Me.Morning_Time_Lbl = New System.Windows.Forms.Label
        Me.Med_Edit = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Start_Date = New System.Windows.Forms.DateTimePicker
        Me.End_Date = New System.Windows.Forms.DateTimePicker
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Notes_Lbl = New System.Windows.Forms.Label
        Me.NDC_SPC_Process = New System.Windows.Forms.Label
        Me.Spc_Process = New System.Windows.Forms.ComboBox
        Me.PROFILE_ONLY = New System.Windows.Forms.CheckBox
        Me.On_Hold_Date = New System.Windows.Forms.DateTimePicker
        Me.Manual_Input = New System.Windows.Forms.CheckBox
        Me.Orig_Rx_Date = New System.Windows.Forms.DateTimePicker
        Me.Label12 = New System.Windows.Forms.Label
        Me.instruc_SIG = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Prescriber = New System.Windows.Forms.ComboBox
        Me.Presc_ID = New System.Windows.Forms.Label
        Me.AM_xxdays = New System.Windows.Forms.NumericUpDown
        Me.Caution = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Med_Photo = New System.Windows.Forms.PictureBox
        Me.Note_Btn = New System.Windows.Forms.Button
        Me.Instr_TC = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.FL_Instr = New System.Windows.Forms.TextBox
        Me.Translate_Btn = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Custom_Info = New System.Windows.Forms.Button
        Me.Yandex_Lbl = New System.Windows.Forms.Label
        Me.Yandex_Lbl2 = New System.Windows.Forms.LinkLabel
        CType(Me.Refills, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Days, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_Man_Inp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QM_Profile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Qty_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SP_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HS_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AM_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Noon_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ev_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bed_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Med_Photo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Instr_TC.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.OK_Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.OK_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(25, 686)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(61, 23)
        Me.OK_Button.TabIndex = 12
        Me.OK_Button.TabStop = False
        Me.OK_Button.Text = "&Save"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Cancel_Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cancel_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(106, 686)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(61, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Text = "&Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "NDC Number"
        '
        'Med_Combo
        '
        Me.Med_Combo.FormattingEnabled = True
        Me.Med_Combo.Location = New System.Drawing.Point(326, 9)
        Me.Med_Combo.MaxDropDownItems = 10
        Me.Med_Combo.Name = "Med_Combo"
        Me.Med_Combo.Size = New System.Drawing.Size(390, 21)
        Me.Med_Combo.TabIndex = 0
        Me.Med_Combo.TabStop = False
        '
        'Lookup_NDC
        '
        Me.Lookup_NDC.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Lookup_NDC.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Lookup_NDC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lookup_NDC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lookup_NDC.Location = New System.Drawing.Point(189, 9)
        Me.Lookup_NDC.Name = "Lookup_NDC"
        Me.Lookup_NDC.Size = New System.Drawing.Size(68, 23)
        Me.Lookup_NDC.TabIndex = 0
        Me.Lookup_NDC.TabStop = False
        Me.Lookup_NDC.Text = "Lookup..."
        Me.Lookup_NDC.UseVisualStyleBackColor = False
        '
        'NDC_COde
        '
        Me.NDC_COde.Location = New System.Drawing.Point(108, 10)
        Me.NDC_COde.Name = "NDC_COde"
        Me.NDC_COde.Size = New System.Drawing.Size(76, 20)
        Me.NDC_COde.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Drug Name "
        '
        'Drug_Name
        '
        Me.Drug_Name.Location = New System.Drawing.Point(108, 35)
        Me.Drug_Name.MaxLength = 50
        Me.Drug_Name.Name = "Drug_Name"
        Me.Drug_Name.Size = New System.Drawing.Size(316, 20)
        Me.Drug_Name.TabIndex = 1
        '
        'NAme_Lookup
        '
        Me.NAme_Lookup.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NAme_Lookup.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.NAme_Lookup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NAme_Lookup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NAme_Lookup.Location = New System.Drawing.Point(431, 34)
        Me.NAme_Lookup.Name = "NAme_Lookup"
        Me.NAme_Lookup.Size = New System.Drawing.Size(68, 23)
        Me.NAme_Lookup.TabIndex = 0
        Me.NAme_Lookup.TabStop = False
        Me.NAme_Lookup.Text = "Lookup..."
        Me.NAme_Lookup.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Prescriber"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 214)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Manufacturer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Drug Descr"
        '
        'Drug_Desc
        '
        Me.Drug_Desc.Location = New System.Drawing.Point(108, 61)
        Me.Drug_Desc.MaxLength = 100
        Me.Drug_Desc.Name = "Drug_Desc"
        Me.Drug_Desc.Size = New System.Drawing.Size(316, 20)
        Me.Drug_Desc.TabIndex = 2
        '
        'Drug_Mfg
        '
        Me.Drug_Mfg.Location = New System.Drawing.Point(108, 213)
        Me.Drug_Mfg.MaxLength = 25
        Me.Drug_Mfg.Name = "Drug_Mfg"
        Me.Drug_Mfg.Size = New System.Drawing.Size(197, 20)
        Me.Drug_Mfg.TabIndex = 8
        '
        'Instructions
        '
        Me.Instructions.AutoCompleteCustomSource.AddRange(New String() {"Alex", "Jordan", "bid|Take twice a day"})
        Me.Instructions.BackColor = System.Drawing.Color.White
        Me.Instructions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Instructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Instructions.Location = New System.Drawing.Point(3, 3)
        Me.Instructions.MaxLength = 500
        Me.Instructions.Multiline = True
        Me.Instructions.Name = "Instructions"
        Me.Instructions.Size = New System.Drawing.Size(250, 54)
        Me.Instructions.TabIndex = 12
        '
        'Choose_Button
        '
        Me.Choose_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Choose_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Choose_Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Choose_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Choose_Button.Location = New System.Drawing.Point(721, 8)
        Me.Choose_Button.Name = "Choose_Button"
        Me.Choose_Button.Size = New System.Drawing.Size(68, 23)
        Me.Choose_Button.TabIndex = 0
        Me.Choose_Button.TabStop = False
        Me.Choose_Button.Text = "Choose"
        Me.Choose_Button.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 333)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 16)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Refills"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 16)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Rx Number"
        '
        'Rx_No
        '
        Me.Rx_No.CausesValidation = False
        Me.Rx_No.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Rx_No.Location = New System.Drawing.Point(108, 137)
        Me.Rx_No.MaxLength = 20
        Me.Rx_No.Name = "Rx_No"
        Me.Rx_No.Size = New System.Drawing.Size(129, 20)
        Me.Rx_No.TabIndex = 5
        '
        'AM_ListBox
        '
        Me.AM_ListBox.BackColor = System.Drawing.Color.LemonChiffon
        Me.AM_ListBox.CausesValidation = False
        Me.AM_ListBox.CheckOnClick = True
        Me.AM_ListBox.FormattingEnabled = True
        Me.AM_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days ==>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Custom - Choose days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.AM_ListBox.Location = New System.Drawing.Point(363, 262)
        Me.AM_ListBox.Name = "AM_ListBox"
        Me.AM_ListBox.Size = New System.Drawing.Size(136, 229)
        Me.AM_ListBox.TabIndex = 8
        Me.AM_ListBox.TabStop = False
        '
        'Noon_ListBox
        '
        Me.Noon_ListBox.CausesValidation = False
        Me.Noon_ListBox.CheckOnClick = True
        Me.Noon_ListBox.FormattingEnabled = True
        Me.Noon_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days ==>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Custom - Choose days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.Noon_ListBox.Location = New System.Drawing.Point(515, 262)
        Me.Noon_ListBox.Name = "Noon_ListBox"
        Me.Noon_ListBox.Size = New System.Drawing.Size(136, 229)
        Me.Noon_ListBox.TabIndex = 9
        Me.Noon_ListBox.TabStop = False
        '
        'Ev_ListBox
        '
        Me.Ev_ListBox.CausesValidation = False
        Me.Ev_ListBox.CheckOnClick = True
        Me.Ev_ListBox.FormattingEnabled = True
        Me.Ev_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days ==>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Custom - Choose days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.Ev_ListBox.Location = New System.Drawing.Point(671, 262)
        Me.Ev_ListBox.Name = "Ev_ListBox"
        Me.Ev_ListBox.Size = New System.Drawing.Size(136, 229)
        Me.Ev_ListBox.TabIndex = 10
        Me.Ev_ListBox.TabStop = False
        '
        'Bed_ListBox
        '
        Me.Bed_ListBox.CausesValidation = False
        Me.Bed_ListBox.CheckOnClick = True
        Me.Bed_ListBox.FormattingEnabled = True
        Me.Bed_ListBox.Items.AddRange(New Object() {"Every Day", "Every Other Day", "Every xx Days ==>", "Monthly - Date", "Monthly - Day", "Odd Days", "Even Days", "Custom - Choose days", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.Bed_ListBox.Location = New System.Drawing.Point(473, 86)
        Me.Bed_ListBox.Name = "Bed_ListBox"
        Me.Bed_ListBox.Size = New System.Drawing.Size(136, 229)
        Me.Bed_ListBox.TabIndex = 11
        Me.Bed_ListBox.TabStop = False
        Me.Bed_ListBox.ThreeDCheckBoxes = True
        '
        'PRN_Check
        '
        Me.PRN_Check.AutoSize = True
        Me.PRN_Check.Location = New System.Drawing.Point(10, 16)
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
        Me.Special_Instr_Check.Location = New System.Drawing.Point(826, 185)
        Me.Special_Instr_Check.Name = "Special_Instr_Check"
        Me.Special_Instr_Check.Size = New System.Drawing.Size(118, 17)
        Me.Special_Instr_Check.TabIndex = 34
        Me.Special_Instr_Check.TabStop = False
        Me.Special_Instr_Check.Text = "Special Instructions"
        Me.Special_Instr_Check.UseVisualStyleBackColor = True
        '
        'Refills
        '
        Me.Refills.Location = New System.Drawing.Point(108, 332)
        Me.Refills.Name = "Refills"
        Me.Refills.Size = New System.Drawing.Size(44, 20)
        Me.Refills.TabIndex = 9
        '
        'Error_Info
        '
        Me.Error_Info.AutoSize = True
        Me.Error_Info.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Info.ForeColor = System.Drawing.Color.Red
        Me.Error_Info.Location = New System.Drawing.Point(313, 687)
        Me.Error_Info.Name = "Error_Info"
        Me.Error_Info.Size = New System.Drawing.Size(58, 16)
        Me.Error_Info.TabIndex = 36
        Me.Error_Info.Text = "Label13"
        '
        'DT_Am
        '
        Me.DT_Am.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Am.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Am.Location = New System.Drawing.Point(358, 623)
        Me.DT_Am.Margin = New System.Windows.Forms.Padding(2)
        Me.DT_Am.Name = "DT_Am"
        Me.DT_Am.Size = New System.Drawing.Size(111, 20)
        Me.DT_Am.TabIndex = 8
        Me.DT_Am.TabStop = False
        '
        'DT_Noon
        '
        Me.DT_Noon.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Noon.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Noon.Location = New System.Drawing.Point(524, 623)
        Me.DT_Noon.Name = "DT_Noon"
        Me.DT_Noon.Size = New System.Drawing.Size(111, 20)
        Me.DT_Noon.TabIndex = 9
        Me.DT_Noon.TabStop = False
        '
        'DT_Ev
        '
        Me.DT_Ev.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Ev.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Ev.Location = New System.Drawing.Point(688, 623)
        Me.DT_Ev.Name = "DT_Ev"
        Me.DT_Ev.Size = New System.Drawing.Size(111, 20)
        Me.DT_Ev.TabIndex = 10
        Me.DT_Ev.TabStop = False
        '
        'DT_Bed
        '
        Me.DT_Bed.CustomFormat = "ddd,MM/dd/yy"
        Me.DT_Bed.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Bed.Location = New System.Drawing.Point(850, 623)
        Me.DT_Bed.Name = "DT_Bed"
        Me.DT_Bed.Size = New System.Drawing.Size(111, 20)
        Me.DT_Bed.TabIndex = 11
        Me.DT_Bed.TabStop = False
        '
        'Mth_Am
        '
        Me.Mth_Am.AutoSize = True
        Me.Mth_Am.Location = New System.Drawing.Point(356, 603)
        Me.Mth_Am.Name = "Mth_Am"
        Me.Mth_Am.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Am.TabIndex = 37
        Me.Mth_Am.Text = "Label13"
        '
        'Mth_Noon
        '
        Me.Mth_Noon.AutoSize = True
        Me.Mth_Noon.Location = New System.Drawing.Point(508, 603)
        Me.Mth_Noon.Name = "Mth_Noon"
        Me.Mth_Noon.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Noon.TabIndex = 38
        Me.Mth_Noon.Text = "Label14"
        '
        'Mth_Ev
        '
        Me.Mth_Ev.AutoSize = True
        Me.Mth_Ev.Location = New System.Drawing.Point(672, 603)
        Me.Mth_Ev.Name = "Mth_Ev"
        Me.Mth_Ev.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Ev.TabIndex = 39
        Me.Mth_Ev.Text = "Label15"
        '
        'Mth_Bed
        '
        Me.Mth_Bed.AutoSize = True
        Me.Mth_Bed.Location = New System.Drawing.Point(834, 603)
        Me.Mth_Bed.Name = "Mth_Bed"
        Me.Mth_Bed.Size = New System.Drawing.Size(45, 13)
        Me.Mth_Bed.TabIndex = 40
        Me.Mth_Bed.Text = "Label16"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 360)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 16)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "Form"
        '
        'Drug_Form_List
        '
        Me.Drug_Form_List.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Drug_Form_List.FormattingEnabled = True
        Me.Drug_Form_List.Location = New System.Drawing.Point(108, 358)
        Me.Drug_Form_List.Name = "Drug_Form_List"
        Me.Drug_Form_List.Size = New System.Drawing.Size(110, 21)
        Me.Drug_Form_List.Sorted = True
        Me.Drug_Form_List.TabIndex = 10
        '
        'Rx_Batch
        '
        Me.Rx_Batch.Location = New System.Drawing.Point(108, 162)
        Me.Rx_Batch.MaxLength = 20
        Me.Rx_Batch.Name = "Rx_Batch"
        Me.Rx_Batch.Size = New System.Drawing.Size(197, 20)
        Me.Rx_Batch.TabIndex = 6
        '
        'Batch_Label
        '
        Me.Batch_Label.AutoSize = True
        Me.Batch_Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Batch_Label.Location = New System.Drawing.Point(15, 163)
        Me.Batch_Label.Name = "Batch_Label"
        Me.Batch_Label.Size = New System.Drawing.Size(72, 16)
        Me.Batch_Label.TabIndex = 45
        Me.Batch_Label.Text = "Lot / Batch"
        '
        'Rx_Expiry
        '
        Me.Rx_Expiry.Location = New System.Drawing.Point(108, 187)
        Me.Rx_Expiry.MaxLength = 20
        Me.Rx_Expiry.Name = "Rx_Expiry"
        Me.Rx_Expiry.Size = New System.Drawing.Size(197, 20)
        Me.Rx_Expiry.TabIndex = 7
        '
        'Expiry_Label
        '
        Me.Expiry_Label.AutoSize = True
        Me.Expiry_Label.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Expiry_Label.Location = New System.Drawing.Point(16, 188)
        Me.Expiry_Label.Name = "Expiry_Label"
        Me.Expiry_Label.Size = New System.Drawing.Size(45, 16)
        Me.Expiry_Label.TabIndex = 47
        Me.Expiry_Label.Text = "Expiry"
        '
        'Side_effects
        '
        Me.Side_effects.Location = New System.Drawing.Point(108, 86)
        Me.Side_effects.MaxLength = 400
        Me.Side_effects.Name = "Side_effects"
        Me.Side_effects.Size = New System.Drawing.Size(413, 20)
        Me.Side_effects.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(16, 87)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(78, 16)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "Side Effects"
        '
        'PRN_Days
        '
        Me.PRN_Days.Location = New System.Drawing.Point(617, 188)
        Me.PRN_Days.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.PRN_Days.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PRN_Days.Name = "PRN_Days"
        Me.PRN_Days.Size = New System.Drawing.Size(42, 20)
        Me.PRN_Days.TabIndex = 51
        Me.PRN_Days.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PRN_Qty_Lbl
        '
        Me.PRN_Qty_Lbl.AutoSize = True
        Me.PRN_Qty_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRN_Qty_Lbl.Location = New System.Drawing.Point(565, 191)
        Me.PRN_Qty_Lbl.Name = "PRN_Qty_Lbl"
        Me.PRN_Qty_Lbl.Size = New System.Drawing.Size(50, 15)
        Me.PRN_Qty_Lbl.TabIndex = 52
        Me.PRN_Qty_Lbl.Text = "PRN for"
        '
        'QM_Man_Inp
        '
        Me.QM_Man_Inp.BackColor = System.Drawing.Color.LightYellow
        Me.QM_Man_Inp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_Man_Inp.ErrorImage = Nothing
        Me.QM_Man_Inp.Image = My.Resources.Resources.info
        Me.QM_Man_Inp.InitialImage = Nothing
        Me.QM_Man_Inp.Location = New System.Drawing.Point(327, 392)
        Me.QM_Man_Inp.Name = "QM_Man_Inp"
        Me.QM_Man_Inp.Size = New System.Drawing.Size(14, 14)
        Me.QM_Man_Inp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_Man_Inp.TabIndex = 112
        Me.QM_Man_Inp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.QM_Man_Inp, "What is this ?")
        '
        'QM_Profile
        '
        Me.QM_Profile.BackColor = System.Drawing.Color.LightYellow
        Me.QM_Profile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.QM_Profile.ErrorImage = Nothing
        Me.QM_Profile.Image = My.Resources.Resources.info
        Me.QM_Profile.InitialImage = Nothing
        Me.QM_Profile.Location = New System.Drawing.Point(327, 360)
        Me.QM_Profile.Name = "QM_Profile"
        Me.QM_Profile.Size = New System.Drawing.Size(14, 14)
        Me.QM_Profile.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.QM_Profile.TabIndex = 109
        Me.QM_Profile.TabStop = False
        Me.ToolTip1.SetToolTip(Me.QM_Profile, "What is this ?")
        '
        'PRN_Qty_Icon
        '
        Me.PRN_Qty_Icon.BackColor = System.Drawing.Color.LightYellow
        Me.PRN_Qty_Icon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PRN_Qty_Icon.ErrorImage = Nothing
        Me.PRN_Qty_Icon.Image = My.Resources.Resources.info
        Me.PRN_Qty_Icon.InitialImage = Nothing
        Me.PRN_Qty_Icon.Location = New System.Drawing.Point(702, 190)
        Me.PRN_Qty_Icon.Name = "PRN_Qty_Icon"
        Me.PRN_Qty_Icon.Size = New System.Drawing.Size(14, 14)
        Me.PRN_Qty_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PRN_Qty_Icon.TabIndex = 53
        Me.PRN_Qty_Icon.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PRN_Qty_Icon, "What is this ?")
        '
        'PM_xxdays
        '
        Me.PM_xxdays.Location = New System.Drawing.Point(616, 289)
        Me.PM_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.PM_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.PM_xxdays.Name = "PM_xxdays"
        Me.PM_xxdays.Size = New System.Drawing.Size(34, 20)
        Me.PM_xxdays.TabIndex = 60
        Me.PM_xxdays.TabStop = False
        Me.PM_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'SP_xxdays
        '
        Me.SP_xxdays.Location = New System.Drawing.Point(773, 289)
        Me.SP_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SP_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.SP_xxdays.Name = "SP_xxdays"
        Me.SP_xxdays.Size = New System.Drawing.Size(34, 20)
        Me.SP_xxdays.TabIndex = 61
        Me.SP_xxdays.TabStop = False
        Me.SP_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'HS_xxdays
        '
        Me.HS_xxdays.Location = New System.Drawing.Point(574, 115)
        Me.HS_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.HS_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HS_xxdays.Name = "HS_xxdays"
        Me.HS_xxdays.Size = New System.Drawing.Size(34, 20)
        Me.HS_xxdays.TabIndex = 62
        Me.HS_xxdays.TabStop = False
        Me.HS_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'PRN_Qty
        '
        Me.PRN_Qty.DecimalPlaces = 2
        Me.PRN_Qty.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.PRN_Qty.Location = New System.Drawing.Point(516, 188)
        Me.PRN_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.PRN_Qty.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.PRN_Qty.Name = "PRN_Qty"
        Me.PRN_Qty.Size = New System.Drawing.Size(46, 20)
        Me.PRN_Qty.TabIndex = 63
        Me.PRN_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(662, 191)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 15)
        Me.Label17.TabIndex = 64
        Me.Label17.Text = "cells"
        '
        'AM_Qty
        '
        Me.AM_Qty.DecimalPlaces = 2
        Me.AM_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.AM_Qty.Location = New System.Drawing.Point(450, 239)
        Me.AM_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.AM_Qty.Name = "AM_Qty"
        Me.AM_Qty.Size = New System.Drawing.Size(48, 20)
        Me.AM_Qty.TabIndex = 13
        Me.AM_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Noon_Qty
        '
        Me.Noon_Qty.DecimalPlaces = 2
        Me.Noon_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Noon_Qty.Location = New System.Drawing.Point(602, 238)
        Me.Noon_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.Noon_Qty.Name = "Noon_Qty"
        Me.Noon_Qty.Size = New System.Drawing.Size(48, 20)
        Me.Noon_Qty.TabIndex = 14
        Me.Noon_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Ev_Qty
        '
        Me.Ev_Qty.DecimalPlaces = 2
        Me.Ev_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Ev_Qty.Location = New System.Drawing.Point(759, 239)
        Me.Ev_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.Ev_Qty.Name = "Ev_Qty"
        Me.Ev_Qty.Size = New System.Drawing.Size(48, 20)
        Me.Ev_Qty.TabIndex = 15
        Me.Ev_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Bed_Qty
        '
        Me.Bed_Qty.DecimalPlaces = 2
        Me.Bed_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Bed_Qty.Location = New System.Drawing.Point(560, 62)
        Me.Bed_Qty.Maximum = New Decimal(New Integer() {9975, 0, 0, 131072})
        Me.Bed_Qty.Name = "Bed_Qty"
        Me.Bed_Qty.Size = New System.Drawing.Size(48, 20)
        Me.Bed_Qty.TabIndex = 16
        Me.Bed_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ZZT_chk
        '
        Me.ZZT_chk.AutoSize = True
        Me.ZZT_chk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZZT_chk.Location = New System.Drawing.Point(225, 334)
        Me.ZZT_chk.Name = "ZZT_chk"
        Me.ZZT_chk.Size = New System.Drawing.Size(120, 20)
        Me.ZZT_chk.TabIndex = 11
        Me.ZZT_chk.Text = "Treatment / Diet"
        Me.ZZT_chk.UseVisualStyleBackColor = True
        '
        'MonthCalendar_HS
        '
        Me.MonthCalendar_HS.ActiveMonth.Month = 1
        Me.MonthCalendar_HS.ActiveMonth.Year = 2011
        Me.MonthCalendar_HS.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_HS.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_HS.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_HS.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_HS.ImageList = Nothing
        Me.MonthCalendar_HS.Location = New System.Drawing.Point(821, 545)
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
        Me.MonthCalendar_HS.Size = New System.Drawing.Size(143, 129)
        Me.MonthCalendar_HS.TabIndex = 59
        Me.MonthCalendar_HS.Tag = "HS"
        Me.MonthCalendar_HS.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.MonthCalendar_HS.Weekdays.Format = Pabo.Calendar.mcDayFormat.DDD
        Me.MonthCalendar_HS.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_SP
        '
        Me.MonthCalendar_SP.ActiveMonth.Month = 1
        Me.MonthCalendar_SP.ActiveMonth.Year = 2011
        Me.MonthCalendar_SP.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_SP.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_SP.Footer.ShowToday = False
        Me.MonthCalendar_SP.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_SP.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_SP.ImageList = Nothing
        Me.MonthCalendar_SP.Location = New System.Drawing.Point(666, 545)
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
        Me.MonthCalendar_SP.Size = New System.Drawing.Size(143, 129)
        Me.MonthCalendar_SP.TabIndex = 58
        Me.MonthCalendar_SP.Tag = "SP"
        Me.MonthCalendar_SP.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.MonthCalendar_SP.Weekdays.Format = Pabo.Calendar.mcDayFormat.DDD
        Me.MonthCalendar_SP.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_PM
        '
        Me.MonthCalendar_PM.ActiveMonth.Month = 4
        Me.MonthCalendar_PM.ActiveMonth.Year = 2011
        Me.MonthCalendar_PM.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_PM.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_PM.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_PM.Header.MonthContextMenu = False
        Me.MonthCalendar_PM.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_PM.ImageList = Nothing
        Me.MonthCalendar_PM.Location = New System.Drawing.Point(510, 546)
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
        Me.MonthCalendar_PM.Size = New System.Drawing.Size(143, 129)
        Me.MonthCalendar_PM.TabIndex = 57
        Me.MonthCalendar_PM.Tag = "PM"
        Me.MonthCalendar_PM.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.MonthCalendar_PM.Weekdays.Format = Pabo.Calendar.mcDayFormat.DDD
        Me.MonthCalendar_PM.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_AM
        '
        Me.MonthCalendar_AM.ActiveMonth.Month = 4
        Me.MonthCalendar_AM.ActiveMonth.Year = 2011
        Me.MonthCalendar_AM.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_AM.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_AM.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar_AM.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_AM.ImageList = Nothing
        Me.MonthCalendar_AM.Location = New System.Drawing.Point(356, 545)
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
        Me.MonthCalendar_AM.Size = New System.Drawing.Size(143, 129)
        Me.MonthCalendar_AM.TabIndex = 70
        Me.MonthCalendar_AM.Tag = "AM"
        Me.MonthCalendar_AM.Weekdays.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthCalendar_AM.Weekdays.Format = Pabo.Calendar.mcDayFormat.DDD
        Me.MonthCalendar_AM.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'On_Hold_CB
        '
        Me.On_Hold_CB.AutoSize = True
        Me.On_Hold_CB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.On_Hold_CB.Location = New System.Drawing.Point(18, 650)
        Me.On_Hold_CB.Name = "On_Hold_CB"
        Me.On_Hold_CB.Size = New System.Drawing.Size(165, 19)
        Me.On_Hold_CB.TabIndex = 71
        Me.On_Hold_CB.Text = "On Hold and released On"
        Me.On_Hold_CB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.On_Hold_CB.UseVisualStyleBackColor = True
        '
        'Brand_Name
        '
        Me.Brand_Name.Location = New System.Drawing.Point(108, 236)
        Me.Brand_Name.MaxLength = 30
        Me.Brand_Name.Name = "Brand_Name"
        Me.Brand_Name.Size = New System.Drawing.Size(226, 20)
        Me.Brand_Name.TabIndex = 74
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(16, 239)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 16)
        Me.Label18.TabIndex = 73
        Me.Label18.Text = "Brand Name"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(15, 612)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 16)
        Me.Label19.TabIndex = 78
        Me.Label19.Text = "Start"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(190, 612)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 16)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "End"
        '
        'Morning_Txt
        '
        Me.Morning_Txt.Location = New System.Drawing.Point(10, 64)
        Me.Morning_Txt.MaxLength = 21
        Me.Morning_Txt.Multiline = True
        Me.Morning_Txt.Name = "Morning_Txt"
        Me.Morning_Txt.Size = New System.Drawing.Size(81, 20)
        Me.Morning_Txt.TabIndex = 81
        '
        'Noon_Txt
        '
        Me.Noon_Txt.Location = New System.Drawing.Point(162, 63)
        Me.Noon_Txt.MaxLength = 21
        Me.Noon_Txt.Multiline = True
        Me.Noon_Txt.Name = "Noon_Txt"
        Me.Noon_Txt.Size = New System.Drawing.Size(78, 20)
        Me.Noon_Txt.TabIndex = 83
        '
        'Evening_Txt
        '
        Me.Evening_Txt.Location = New System.Drawing.Point(318, 64)
        Me.Evening_Txt.MaxLength = 21
        Me.Evening_Txt.Multiline = True
        Me.Evening_Txt.Name = "Evening_Txt"
        Me.Evening_Txt.Size = New System.Drawing.Size(78, 20)
        Me.Evening_Txt.TabIndex = 84
        '
        'BedTime_Txt
        '
        Me.BedTime_Txt.Location = New System.Drawing.Point(473, 62)
        Me.BedTime_Txt.MaxLength = 21
        Me.BedTime_Txt.Multiline = True
        Me.BedTime_Txt.Name = "BedTime_Txt"
        Me.BedTime_Txt.Size = New System.Drawing.Size(78, 20)
        Me.BedTime_Txt.TabIndex = 85
        '
        'Drug_Imprint
        '
        Me.Drug_Imprint.Location = New System.Drawing.Point(108, 284)
        Me.Drug_Imprint.MaxLength = 50
        Me.Drug_Imprint.Name = "Drug_Imprint"
        Me.Drug_Imprint.Size = New System.Drawing.Size(159, 20)
        Me.Drug_Imprint.TabIndex = 86
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 285)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 87
        Me.Label9.Text = "Drug Imprint"
        '
        'Generic_Name
        '
        Me.Generic_Name.Location = New System.Drawing.Point(108, 260)
        Me.Generic_Name.MaxLength = 30
        Me.Generic_Name.Name = "Generic_Name"
        Me.Generic_Name.Size = New System.Drawing.Size(226, 20)
        Me.Generic_Name.TabIndex = 89
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(15, 307)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 16)
        Me.Label11.TabIndex = 90
        Me.Label11.Text = "Main Indication"
        '
        'Drug_Main_Ind
        '
        Me.Drug_Main_Ind.Location = New System.Drawing.Point(108, 306)
        Me.Drug_Main_Ind.MaxLength = 50
        Me.Drug_Main_Ind.Name = "Drug_Main_Ind"
        Me.Drug_Main_Ind.Size = New System.Drawing.Size(200, 20)
        Me.Drug_Main_Ind.TabIndex = 91
        '
        'New_Time
        '
        Me.New_Time.Location = New System.Drawing.Point(556, 500)
        Me.New_Time.Name = "New_Time"
        Me.New_Time.Size = New System.Drawing.Size(94, 22)
        Me.New_Time.TabIndex = 92
        Me.New_Time.Text = "New Intake Time"
        Me.New_Time.UseVisualStyleBackColor = True
        '
        'Previous_Time
        '
        Me.Previous_Time.Location = New System.Drawing.Point(419, 500)
        Me.Previous_Time.Name = "Previous_Time"
        Me.Previous_Time.Size = New System.Drawing.Size(80, 22)
        Me.Previous_Time.TabIndex = 93
        Me.Previous_Time.Text = "<== Previous"
        Me.Previous_Time.UseVisualStyleBackColor = True
        '
        'Next_Time
        '
        Me.Next_Time.Location = New System.Drawing.Point(473, 325)
        Me.Next_Time.Name = "Next_Time"
        Me.Next_Time.Size = New System.Drawing.Size(72, 22)
        Me.Next_Time.TabIndex = 94
        Me.Next_Time.Text = "Next ==>"
        Me.Next_Time.UseVisualStyleBackColor = True
        '
        'Delete_Current
        '
        Me.Delete_Current.Location = New System.Drawing.Point(671, 500)
        Me.Delete_Current.Name = "Delete_Current"
        Me.Delete_Current.Size = New System.Drawing.Size(93, 22)
        Me.Delete_Current.TabIndex = 95
        Me.Delete_Current.Text = "Delete Current"
        Me.Delete_Current.UseVisualStyleBackColor = True
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.AllowUserToResizeColumns = False
        Me.DataGrid1.AllowUserToResizeRows = False
        Me.DataGrid1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AM, Me.PM, Me.Ev, Me.Bd, Me.Instr})
        Me.DataGrid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGrid1.Location = New System.Drawing.Point(527, 67)
        Me.DataGrid1.MultiSelect = False
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.RowHeadersVisible = False
        Me.DataGrid1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid1.ShowCellErrors = False
        Me.DataGrid1.ShowCellToolTips = False
        Me.DataGrid1.ShowEditingIcon = False
        Me.DataGrid1.ShowRowErrors = False
        Me.DataGrid1.Size = New System.Drawing.Size(409, 100)
        Me.DataGrid1.TabIndex = 96
        Me.DataGrid1.TabStop = False
        Me.DataGrid1.Visible = False
        '
        'AM
        '
        Me.AM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.AM.HeaderText = "Mo"
        Me.AM.Name = "AM"
        Me.AM.ReadOnly = True
        Me.AM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AM.Width = 47
        '
        'PM
        '
        Me.PM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PM.HeaderText = "Nn"
        Me.PM.Name = "PM"
        Me.PM.ReadOnly = True
        Me.PM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PM.Width = 46
        '
        'Ev
        '
        Me.Ev.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Ev.HeaderText = "Ev"
        Me.Ev.Name = "Ev"
        Me.Ev.ReadOnly = True
        Me.Ev.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Ev.Width = 45
        '
        'Bd
        '
        Me.Bd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Bd.HeaderText = "Bd"
        Me.Bd.Name = "Bd"
        Me.Bd.ReadOnly = True
        Me.Bd.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Bd.Width = 45
        '
        'Instr
        '
        Me.Instr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Instr.HeaderText = "Instr"
        Me.Instr.Name = "Instr"
        Me.Instr.ReadOnly = True
        Me.Instr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.GroupBox1.Controls.Add(Me.Morning_Txt)
        Me.GroupBox1.Controls.Add(Me.Morning_Time)
        Me.GroupBox1.Controls.Add(Me.Noon_Time)
        Me.GroupBox1.Controls.Add(Me.Evening_Time)
        Me.GroupBox1.Controls.Add(Me.Bed_Time)
        Me.GroupBox1.Controls.Add(Me.Bed_Time_Lbl)
        Me.GroupBox1.Controls.Add(Me.Noon_Time_Lbl)
        Me.GroupBox1.Controls.Add(Me.Evening_Time_Lbl)
        Me.GroupBox1.Controls.Add(Me.Morning_Time_Lbl)
        Me.GroupBox1.Controls.Add(Me.Bed_Qty)
        Me.GroupBox1.Controls.Add(Me.HS_xxdays)
        Me.GroupBox1.Controls.Add(Me.Bed_ListBox)
        Me.GroupBox1.Controls.Add(Me.Next_Time)
        Me.GroupBox1.Controls.Add(Me.PRN_Check)
        Me.GroupBox1.Controls.Add(Me.Noon_Txt)
        Me.GroupBox1.Controls.Add(Me.Evening_Txt)
        Me.GroupBox1.Controls.Add(Me.BedTime_Txt)
        Me.GroupBox1.Location = New System.Drawing.Point(353, 174)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(616, 363)
        Me.GroupBox1.TabIndex = 97
        Me.GroupBox1.TabStop = False
        '
        'Bed_Time
        '
        Me.Bed_Time.BackColor = System.Drawing.Color.White
        Me.Bed_Time.ByDigit = False
        Me.Bed_Time.CaretVisible = False
        Me.Bed_Time.CaretWrapsAround = True
        Me.Bed_Time.ChopRunningText = True
        Me.Bed_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bed_Time.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Bed_Time.DateTimeFormat = "HH:mm"
        Me.Bed_Time.DeleteKeyShiftsTextLeft = True
        Me.Bed_Time.EscapeKeyRevertsValue = False
        Me.Bed_Time.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bed_Time.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.Bed_Time.KeepSelectedIncludesWhitespace = False
        Me.Bed_Time.KeepTokenSelected = True
        Me.Bed_Time.Location = New System.Drawing.Point(510, 61)
        Me.Bed_Time.Mask = "00:00"
        Me.Bed_Time.Name = "Bed_Time"
        Me.Bed_Time.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.Bed_Time.Size = New System.Drawing.Size(42, 21)
        Me.Bed_Time.Spinner = Nothing
        Me.Bed_Time.SplitChars = Nothing
        Me.Bed_Time.TabIndex = 118
        Me.Bed_Time.Text = "144"
        Me.Bed_Time.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Bed_Time.UseMaxValueIfTooLarge = False
        Me.Bed_Time.Value = New Date(2017, 11, 10, 14, 40, 0, 0)
        Me.Bed_Time.ValuesCarryOver = False
        Me.Bed_Time.ValuesWrapAround = True
        Me.Bed_Time.ValuesWrapIfNoCarryRoom = True
        Me.Bed_Time.ValueTooLargeFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        Me.Bed_Time.ValueTooSmallFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        '
        'Noon_Time
        '
        Me.Noon_Time.BackColor = System.Drawing.Color.White
        Me.Noon_Time.ByDigit = False
        Me.Noon_Time.CaretVisible = False
        Me.Noon_Time.CaretWrapsAround = True
        Me.Noon_Time.ChopRunningText = True
        Me.Noon_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.Noon_Time.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Noon_Time.DateTimeFormat = "HH:mm"
        Me.Noon_Time.DeleteKeyShiftsTextLeft = True
        Me.Noon_Time.EscapeKeyRevertsValue = False
        Me.Noon_Time.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Noon_Time.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.Noon_Time.KeepSelectedIncludesWhitespace = False
        Me.Noon_Time.KeepTokenSelected = True
        Me.Noon_Time.Location = New System.Drawing.Point(198, 62)
        Me.Noon_Time.Mask = "00:00"
        Me.Noon_Time.Name = "Noon_Time"
        Me.Noon_Time.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.Noon_Time.Size = New System.Drawing.Size(42, 21)
        Me.Noon_Time.Spinner = Nothing
        Me.Noon_Time.SplitChars = Nothing
        Me.Noon_Time.TabIndex = 119
        Me.Noon_Time.Text = "144"
        Me.Noon_Time.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Noon_Time.UseMaxValueIfTooLarge = False
        Me.Noon_Time.Value = New Date(2017, 11, 10, 14, 40, 0, 0)
        Me.Noon_Time.ValuesCarryOver = False
        Me.Noon_Time.ValuesWrapAround = True
        Me.Noon_Time.ValuesWrapIfNoCarryRoom = True
        Me.Noon_Time.ValueTooLargeFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        Me.Noon_Time.ValueTooSmallFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        '
        'Evening_Time
        '
        Me.Evening_Time.BackColor = System.Drawing.Color.White
        Me.Evening_Time.ByDigit = False
        Me.Evening_Time.CaretVisible = False
        Me.Evening_Time.CaretWrapsAround = True
        Me.Evening_Time.ChopRunningText = True
        Me.Evening_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.Evening_Time.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Evening_Time.DateTimeFormat = "HH:mm"
        Me.Evening_Time.DeleteKeyShiftsTextLeft = True
        Me.Evening_Time.EscapeKeyRevertsValue = False
        Me.Evening_Time.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Evening_Time.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.Evening_Time.KeepSelectedIncludesWhitespace = False
        Me.Evening_Time.KeepTokenSelected = True
        Me.Evening_Time.Location = New System.Drawing.Point(354, 62)
        Me.Evening_Time.Mask = "00:00"
        Me.Evening_Time.Name = "Evening_Time"
        Me.Evening_Time.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.Evening_Time.Size = New System.Drawing.Size(42, 21)
        Me.Evening_Time.Spinner = Nothing
        Me.Evening_Time.SplitChars = Nothing
        Me.Evening_Time.TabIndex = 118
        Me.Evening_Time.Text = "144"
        Me.Evening_Time.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Evening_Time.UseMaxValueIfTooLarge = False
        Me.Evening_Time.Value = New Date(2017, 11, 10, 14, 40, 0, 0)
        Me.Evening_Time.ValuesCarryOver = False
        Me.Evening_Time.ValuesWrapAround = True
        Me.Evening_Time.ValuesWrapIfNoCarryRoom = True
        Me.Evening_Time.ValueTooLargeFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        Me.Evening_Time.ValueTooSmallFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        '
        'Morning_Time
        '
        Me.Morning_Time.BackColor = System.Drawing.Color.White
        Me.Morning_Time.ByDigit = False
        Me.Morning_Time.CaretVisible = False
        Me.Morning_Time.CaretWrapsAround = True
        Me.Morning_Time.ChopRunningText = True
        Me.Morning_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.Morning_Time.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Morning_Time.DateTimeFormat = "HH:mm"
        Me.Morning_Time.DeleteKeyShiftsTextLeft = True
        Me.Morning_Time.EscapeKeyRevertsValue = False
        Me.Morning_Time.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Morning_Time.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.Morning_Time.KeepSelectedIncludesWhitespace = False
        Me.Morning_Time.KeepTokenSelected = True
        Me.Morning_Time.Location = New System.Drawing.Point(48, 63)
        Me.Morning_Time.Mask = "00:00"
        Me.Morning_Time.Name = "Morning_Time"
        Me.Morning_Time.PromptChar = Global.Microsoft.VisualBasic.ChrW(48)
        Me.Morning_Time.Size = New System.Drawing.Size(42, 21)
        Me.Morning_Time.Spinner = Nothing
        Me.Morning_Time.SplitChars = Nothing
        Me.Morning_Time.TabIndex = 120
        Me.Morning_Time.Text = "144"
        Me.Morning_Time.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.Morning_Time.UseMaxValueIfTooLarge = False
        Me.Morning_Time.Value = New Date(2017, 11, 10, 14, 40, 0, 0)
        Me.Morning_Time.ValuesCarryOver = False
        Me.Morning_Time.ValuesWrapAround = True
        Me.Morning_Time.ValuesWrapIfNoCarryRoom = True
        Me.Morning_Time.ValueTooLargeFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        Me.Morning_Time.ValueTooSmallFixMode = Opulos.Core.UI.ValueFixMode.TceroMin
        '
        'Bed_Time_Lbl
        '
        Me.Bed_Time_Lbl.AutoSize = True
        Me.Bed_Time_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bed_Time_Lbl.Location = New System.Drawing.Point(474, 64)
        Me.Bed_Time_Lbl.Name = "Bed_Time_Lbl"
        Me.Bed_Time_Lbl.Size = New System.Drawing.Size(35, 15)
        Me.Bed_Time_Lbl.TabIndex = 117
        Me.Bed_Time_Lbl.Text = "HOA:"
        '
        'Noon_Time_Lbl
        '
        Me.Noon_Time_Lbl.AutoSize = True
        Me.Noon_Time_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Noon_Time_Lbl.Location = New System.Drawing.Point(162, 65)
        Me.Noon_Time_Lbl.Name = "Noon_Time_Lbl"
        Me.Noon_Time_Lbl.Size = New System.Drawing.Size(35, 15)
        Me.Noon_Time_Lbl.TabIndex = 116
        Me.Noon_Time_Lbl.Text = "HOA:"
        '
        'Evening_Time_Lbl
        '
        Me.Evening_Time_Lbl.AutoSize = True
        Me.Evening_Time_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Evening_Time_Lbl.Location = New System.Drawing.Point(318, 65)
        Me.Evening_Time_Lbl.Name = "Evening_Time_Lbl"
        Me.Evening_Time_Lbl.Size = New System.Drawing.Size(35, 15)
        Me.Evening_Time_Lbl.TabIndex = 115
        Me.Evening_Time_Lbl.Text = "HOA:"
        '
        'Morning_Time_Lbl
        '
        Me.Morning_Time_Lbl.AutoSize = True
        Me.Morning_Time_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Morning_Time_Lbl.Location = New System.Drawing.Point(12, 66)
        Me.Morning_Time_Lbl.Name = "Morning_Time_Lbl"
        Me.Morning_Time_Lbl.Size = New System.Drawing.Size(35, 15)
        Me.Morning_Time_Lbl.TabIndex = 113
        Me.Morning_Time_Lbl.Text = "HOA:"
        '
        'Med_Edit
        '
        Me.Med_Edit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Med_Edit.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Med_Edit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Med_Edit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_Edit.Location = New System.Drawing.Point(306, 168)
        Me.Med_Edit.Name = "Med_Edit"
        Me.Med_Edit.Size = New System.Drawing.Size(41, 34)
        Me.Med_Edit.TabIndex = 98
        Me.Med_Edit.Text = "Edit"
        Me.Med_Edit.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1500
        '
        'Start_Date
        '
        Me.Start_Date.CustomFormat = "MM/dd/yyyy"
        Me.Start_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Start_Date.Location = New System.Drawing.Point(53, 610)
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
        Me.End_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.End_Date.Location = New System.Drawing.Point(226, 610)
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
        Me.Notes_Lbl.Location = New System.Drawing.Point(892, 43)
        Me.Notes_Lbl.Name = "Notes_Lbl"
        Me.Notes_Lbl.Size = New System.Drawing.Size(0, 13)
        Me.Notes_Lbl.TabIndex = 103
        Me.Notes_Lbl.Visible = False
        '
        'NDC_SPC_Process
        '
        Me.NDC_SPC_Process.AutoSize = True
        Me.NDC_SPC_Process.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NDC_SPC_Process.Location = New System.Drawing.Point(790, 36)
        Me.NDC_SPC_Process.Name = "NDC_SPC_Process"
        Me.NDC_SPC_Process.Size = New System.Drawing.Size(81, 15)
        Me.NDC_SPC_Process.TabIndex = 107
        Me.NDC_SPC_Process.Text = "NDC SPC Prc"
        Me.NDC_SPC_Process.Visible = False
        '
        'Spc_Process
        '
        Me.Spc_Process.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Spc_Process.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Spc_Process.FormattingEnabled = True
        Me.Spc_Process.Items.AddRange(New Object() {"Standard Processing", "Never Print in Blisters", "Always Print alone on a Separate Page", "Print on a Separate Page in Group 1", "Print on a Separate Page in Group 2", "Print on a Separate Page in Group 3", "Print on a Separate Page in Group 4", "Print on a Separate Page in Group 5", "Print on a Separate Page in Group 6", "Print on a Separate Page in Group 7", "Print on a Separate Page in Group 8", "Print on a Separate Page in Group 9 "})
        Me.Spc_Process.Location = New System.Drawing.Point(531, 34)
        Me.Spc_Process.Name = "Spc_Process"
        Me.Spc_Process.Size = New System.Drawing.Size(257, 23)
        Me.Spc_Process.TabIndex = 106
        '
        'PROFILE_ONLY
        '
        Me.PROFILE_ONLY.AutoSize = True
        Me.PROFILE_ONLY.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PROFILE_ONLY.Location = New System.Drawing.Point(225, 359)
        Me.PROFILE_ONLY.Name = "PROFILE_ONLY"
        Me.PROFILE_ONLY.Size = New System.Drawing.Size(91, 20)
        Me.PROFILE_ONLY.TabIndex = 108
        Me.PROFILE_ONLY.Text = "Profile only"
        Me.PROFILE_ONLY.UseVisualStyleBackColor = True
        '
        'On_Hold_Date
        '
        Me.On_Hold_Date.CustomFormat = "MM/dd/yyyy"
        Me.On_Hold_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.On_Hold_Date.Location = New System.Drawing.Point(183, 649)
        Me.On_Hold_Date.Margin = New System.Windows.Forms.Padding(2)
        Me.On_Hold_Date.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.On_Hold_Date.MinDate = New Date(1901, 1, 1, 0, 0, 0, 0)
        Me.On_Hold_Date.Name = "On_Hold_Date"
        Me.On_Hold_Date.Size = New System.Drawing.Size(100, 20)
        Me.On_Hold_Date.TabIndex = 110
        Me.On_Hold_Date.TabStop = False
        '
        'Manual_Input
        '
        Me.Manual_Input.AutoSize = True
        Me.Manual_Input.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Manual_Input.Location = New System.Drawing.Point(225, 386)
        Me.Manual_Input.Name = "Manual_Input"
        Me.Manual_Input.Size = New System.Drawing.Size(101, 20)
        Me.Manual_Input.TabIndex = 111
        Me.Manual_Input.Text = "Manual Input"
        Me.Manual_Input.UseVisualStyleBackColor = True
        '
        'Orig_Rx_Date
        '
        Me.Orig_Rx_Date.CustomFormat = "MM/dd/yyyy"
        Me.Orig_Rx_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Orig_Rx_Date.Location = New System.Drawing.Point(350, 137)
        Me.Orig_Rx_Date.Margin = New System.Windows.Forms.Padding(2)
        Me.Orig_Rx_Date.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.Orig_Rx_Date.MinDate = New Date(1901, 1, 1, 0, 0, 0, 0)
        Me.Orig_Rx_Date.Name = "Orig_Rx_Date"
        Me.Orig_Rx_Date.Size = New System.Drawing.Size(100, 20)
        Me.Orig_Rx_Date.TabIndex = 114
        Me.Orig_Rx_Date.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(261, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 16)
        Me.Label12.TabIndex = 113
        Me.Label12.Text = "Orig Rx Date"
        '
        'instruc_SIG
        '
        Me.instruc_SIG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.instruc_SIG.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.instruc_SIG.Location = New System.Drawing.Point(99, 407)
        Me.instruc_SIG.MaxLength = 50
        Me.instruc_SIG.Name = "instruc_SIG"
        Me.instruc_SIG.Size = New System.Drawing.Size(209, 20)
        Me.instruc_SIG.TabIndex = 115
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(15, 407)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 16)
        Me.Label14.TabIndex = 116
        Me.Label14.Text = "Quick Sig :"
        '
        'Prescriber
        '
        Me.Prescriber.FormattingEnabled = True
        Me.Prescriber.Location = New System.Drawing.Point(108, 112)
        Me.Prescriber.Name = "Prescriber"
        Me.Prescriber.Size = New System.Drawing.Size(159, 21)
        Me.Prescriber.Sorted = True
        Me.Prescriber.TabIndex = 117
        '
        'Presc_ID
        '
        Me.Presc_ID.AutoSize = True
        Me.Presc_ID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Presc_ID.Location = New System.Drawing.Point(273, 113)
        Me.Presc_ID.Name = "Presc_ID"
        Me.Presc_ID.Size = New System.Drawing.Size(61, 16)
        Me.Presc_ID.TabIndex = 118
        Me.Presc_ID.Text = "Presc_ID"
        Me.Presc_ID.Visible = False
        '
        'AM_xxdays
        '
        Me.AM_xxdays.Location = New System.Drawing.Point(464, 290)
        Me.AM_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.AM_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.AM_xxdays.Name = "AM_xxdays"
        Me.AM_xxdays.Size = New System.Drawing.Size(34, 20)
        Me.AM_xxdays.TabIndex = 54
        Me.AM_xxdays.TabStop = False
        Me.AM_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Caution
        '
        Me.Caution.AutoCompleteCustomSource.AddRange(New String() {"Alex", "Jordan", "bid|Take twice a day"})
        Me.Caution.BackColor = System.Drawing.Color.White
        Me.Caution.Location = New System.Drawing.Point(99, 550)
        Me.Caution.MaxLength = 500
        Me.Caution.Multiline = True
        Me.Caution.Name = "Caution"
        Me.Caution.Size = New System.Drawing.Size(226, 47)
        Me.Caution.TabIndex = 120
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(15, 550)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 37)
        Me.Label15.TabIndex = 119
        Me.Label15.Text = "Cautionary Statement :"
        '
        'Med_Photo
        '
        Me.Med_Photo.Location = New System.Drawing.Point(653, 67)
        Me.Med_Photo.Name = "Med_Photo"
        Me.Med_Photo.Size = New System.Drawing.Size(111, 101)
        Me.Med_Photo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Med_Photo.TabIndex = 121
        Me.Med_Photo.TabStop = False
        '
        'Note_Btn
        '
        Me.Note_Btn.BackColor = System.Drawing.Color.White
        Me.Note_Btn.BackgroundImage = CType(resources.GetObject("Note_Btn.BackgroundImage"), System.Drawing.Image)
        Me.Note_Btn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Note_Btn.ForeColor = System.Drawing.Color.DarkGray
        Me.Note_Btn.Location = New System.Drawing.Point(939, 9)
        Me.Note_Btn.Name = "Note_Btn"
        Me.Note_Btn.Size = New System.Drawing.Size(54, 52)
        Me.Note_Btn.TabIndex = 102
        Me.Note_Btn.Text = "Notes"
        Me.Note_Btn.UseVisualStyleBackColor = False
        '
        'Instr_TC
        '
        Me.Instr_TC.Controls.Add(Me.TabPage1)
        Me.Instr_TC.Controls.Add(Me.TabPage2)
        Me.Instr_TC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Instr_TC.Location = New System.Drawing.Point(19, 433)
        Me.Instr_TC.Name = "Instr_TC"
        Me.Instr_TC.SelectedIndex = 0
        Me.Instr_TC.Size = New System.Drawing.Size(264, 89)
        Me.Instr_TC.TabIndex = 122
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Instructions)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(256, 60)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Instructions"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.FL_Instr)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(256, 60)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'FL_Instr
        '
        Me.FL_Instr.AutoCompleteCustomSource.AddRange(New String() {"Alex", "Jordan", "bid|Take twice a day"})
        Me.FL_Instr.BackColor = System.Drawing.Color.White
        Me.FL_Instr.Dock = System.Windows.Forms.DockStyle.Top
        Me.FL_Instr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FL_Instr.Location = New System.Drawing.Point(3, 3)
        Me.FL_Instr.MaxLength = 500
        Me.FL_Instr.Multiline = True
        Me.FL_Instr.Name = "FL_Instr"
        Me.FL_Instr.Size = New System.Drawing.Size(250, 57)
        Me.FL_Instr.TabIndex = 13
        '
        'Translate_Btn
        '
        Me.Translate_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Translate_Btn.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Translate_Btn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Translate_Btn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Translate_Btn.Location = New System.Drawing.Point(282, 458)
        Me.Translate_Btn.Name = "Translate_Btn"
        Me.Translate_Btn.Size = New System.Drawing.Size(68, 23)
        Me.Translate_Btn.TabIndex = 123
        Me.Translate_Btn.TabStop = False
        Me.Translate_Btn.Text = "Translate"
        Me.Translate_Btn.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 263)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 16)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "Generic Name"
        '
        'Custom_Info
        '
        Me.Custom_Info.BackColor = System.Drawing.Color.White
        Me.Custom_Info.BackgroundImage = CType(resources.GetObject("Custom_Info.BackgroundImage"), System.Drawing.Image)
        Me.Custom_Info.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Custom_Info.ForeColor = System.Drawing.Color.DarkGray
        Me.Custom_Info.Location = New System.Drawing.Point(877, 9)
        Me.Custom_Info.Name = "Custom_Info"
        Me.Custom_Info.Size = New System.Drawing.Size(55, 52)
        Me.Custom_Info.TabIndex = 125
        Me.Custom_Info.UseVisualStyleBackColor = False
        '
        'Yandex_Lbl
        '
        Me.Yandex_Lbl.AutoSize = True
        Me.Yandex_Lbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Yandex_Lbl.Location = New System.Drawing.Point(21, 521)
        Me.Yandex_Lbl.Name = "Yandex_Lbl"
        Me.Yandex_Lbl.Size = New System.Drawing.Size(123, 16)
        Me.Yandex_Lbl.TabIndex = 126
        Me.Yandex_Lbl.Text = "Powered by Yandex"
        '
        'Yandex_Lbl2
        '
        Me.Yandex_Lbl2.AutoSize = True
        Me.Yandex_Lbl2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Yandex_Lbl2.Location = New System.Drawing.Point(149, 521)
        Me.Yandex_Lbl2.Name = "Yandex_Lbl2"
        Me.Yandex_Lbl2.Size = New System.Drawing.Size(167, 16)
        Me.Yandex_Lbl2.TabIndex = 128
        Me.Yandex_Lbl2.TabStop = True
        Me.Yandex_Lbl2.Text = "http://translate.yandex.com"
        '
        'DrugInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(994, 713)
        Me.Controls.Add(Me.Yandex_Lbl2)
        Me.Controls.Add(Me.Yandex_Lbl)
        Me.Controls.Add(Me.Custom_Info)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Translate_Btn)
        Me.Controls.Add(Me.Instr_TC)
        Me.Controls.Add(Me.Caution)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Presc_ID)
        Me.Controls.Add(Me.Prescriber)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.instruc_SIG)
        Me.Controls.Add(Me.Orig_Rx_Date)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.QM_Man_Inp)
        Me.Controls.Add(Me.Manual_Input)
        Me.Controls.Add(Me.On_Hold_Date)
        Me.Controls.Add(Me.MonthCalendar_HS)
        Me.Controls.Add(Me.MonthCalendar_PM)
        Me.Controls.Add(Me.QM_Profile)
        Me.Controls.Add(Me.MonthCalendar_SP)
        Me.Controls.Add(Me.PROFILE_ONLY)
        Me.Controls.Add(Me.MonthCalendar_AM)
        Me.Controls.Add(Me.NDC_SPC_Process)
        Me.Controls.Add(Me.Spc_Process)
        Me.Controls.Add(Me.Notes_Lbl)
        Me.Controls.Add(Me.Note_Btn)
        Me.Controls.Add(Me.End_Date)
        Me.Controls.Add(Me.Start_Date)
        Me.Controls.Add(Me.Med_Edit)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.Delete_Current)
        Me.Controls.Add(Me.Previous_Time)
        Me.Controls.Add(Me.New_Time)
        Me.Controls.Add(Me.Drug_Main_Ind)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Generic_Name)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Drug_Imprint)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Brand_Name)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.On_Hold_CB)
        Me.Controls.Add(Me.ZZT_chk)
        Me.Controls.Add(Me.Ev_Qty)
        Me.Controls.Add(Me.Noon_Qty)
        Me.Controls.Add(Me.AM_Qty)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.PRN_Qty)
        Me.Controls.Add(Me.SP_xxdays)
        Me.Controls.Add(Me.PM_xxdays)
        Me.Controls.Add(Me.AM_xxdays)
        Me.Controls.Add(Me.PRN_Qty_Icon)
        Me.Controls.Add(Me.PRN_Qty_Lbl)
        Me.Controls.Add(Me.PRN_Days)
        Me.Controls.Add(Me.Side_effects)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Rx_Expiry)
        Me.Controls.Add(Me.Expiry_Label)
        Me.Controls.Add(Me.Rx_Batch)
        Me.Controls.Add(Me.Batch_Label)
        Me.Controls.Add(Me.Drug_Form_List)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Mth_Bed)
        Me.Controls.Add(Me.Mth_Ev)
        Me.Controls.Add(Me.Mth_Noon)
        Me.Controls.Add(Me.Mth_Am)
        Me.Controls.Add(Me.DT_Bed)
        Me.Controls.Add(Me.DT_Ev)
        Me.Controls.Add(Me.DT_Noon)
        Me.Controls.Add(Me.DT_Am)
        Me.Controls.Add(Me.Error_Info)
        Me.Controls.Add(Me.Refills)
        Me.Controls.Add(Me.Special_Instr_Check)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Ev_ListBox)
        Me.Controls.Add(Me.Noon_ListBox)
        Me.Controls.Add(Me.AM_ListBox)
        Me.Controls.Add(Me.Rx_No)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Choose_Button)
        Me.Controls.Add(Me.Drug_Mfg)
        Me.Controls.Add(Me.Drug_Desc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NAme_Lookup)
        Me.Controls.Add(Me.Drug_Name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NDC_COde)
        Me.Controls.Add(Me.Lookup_NDC)
        Me.Controls.Add(Me.Med_Combo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Med_Photo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "DrugInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drug Information"
        CType(Me.Refills, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Days, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_Man_Inp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QM_Profile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Qty_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SP_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HS_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AM_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Noon_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ev_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bed_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Med_Photo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Instr_TC.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Lookup_NDC As System.Windows.Forms.Button
    Friend WithEvents NDC_COde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Drug_Name As System.Windows.Forms.TextBox
    Friend WithEvents NAme_Lookup As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Drug_Desc As System.Windows.Forms.TextBox
    Friend WithEvents Drug_Mfg As System.Windows.Forms.TextBox
    Friend WithEvents Instructions As System.Windows.Forms.TextBox
    Friend WithEvents Choose_Button As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Rx_No As System.Windows.Forms.TextBox
    Friend WithEvents AM_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Noon_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Ev_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Bed_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents PRN_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Special_Instr_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Refills As System.Windows.Forms.NumericUpDown
    Friend WithEvents Error_Info As System.Windows.Forms.Label
    Friend WithEvents DT_Am As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Noon As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Ev As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Bed As System.Windows.Forms.DateTimePicker
    Friend WithEvents Med_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents Mth_Am As System.Windows.Forms.Label
    Friend WithEvents Mth_Noon As System.Windows.Forms.Label
    Friend WithEvents Mth_Ev As System.Windows.Forms.Label
    Friend WithEvents Mth_Bed As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Drug_Form_List As System.Windows.Forms.ComboBox
    Friend WithEvents Rx_Batch As System.Windows.Forms.TextBox
    Friend WithEvents Batch_Label As System.Windows.Forms.Label
    Friend WithEvents Rx_Expiry As System.Windows.Forms.TextBox
    Friend WithEvents Expiry_Label As System.Windows.Forms.Label
    Friend WithEvents Side_effects As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents PRN_Days As System.Windows.Forms.NumericUpDown
    Friend WithEvents PRN_Qty_Lbl As System.Windows.Forms.Label
    Friend WithEvents PRN_Qty_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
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
    Friend WithEvents Brand_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Morning_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Noon_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Evening_Txt As System.Windows.Forms.TextBox
    Friend WithEvents BedTime_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Drug_Imprint As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Generic_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Drug_Main_Ind As System.Windows.Forms.TextBox
    Friend WithEvents New_Time As System.Windows.Forms.Button
    Friend WithEvents Previous_Time As System.Windows.Forms.Button
    Friend WithEvents Next_Time As System.Windows.Forms.Button
    Friend WithEvents Delete_Current As System.Windows.Forms.Button
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents AM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Bd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Instr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Med_Edit As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Start_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents End_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Note_Btn As System.Windows.Forms.Button
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Notes_Lbl As System.Windows.Forms.Label
    Friend WithEvents NDC_SPC_Process As System.Windows.Forms.Label
    Friend WithEvents Spc_Process As System.Windows.Forms.ComboBox
    Friend WithEvents PROFILE_ONLY As System.Windows.Forms.CheckBox
    Friend WithEvents QM_Profile As System.Windows.Forms.PictureBox
    Friend WithEvents On_Hold_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents QM_Man_Inp As System.Windows.Forms.PictureBox
    Friend WithEvents Manual_Input As System.Windows.Forms.CheckBox
    Friend WithEvents Morning_Time_Lbl As System.Windows.Forms.Label
    Friend WithEvents Bed_Time_Lbl As System.Windows.Forms.Label
    Friend WithEvents Noon_Time_Lbl As System.Windows.Forms.Label
    Friend WithEvents Evening_Time_Lbl As System.Windows.Forms.Label
    Friend WithEvents Orig_Rx_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents instruc_SIG As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Prescriber As System.Windows.Forms.ComboBox
    Friend WithEvents Presc_ID As System.Windows.Forms.Label
    Friend WithEvents AM_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents Caution As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Med_Photo As System.Windows.Forms.PictureBox
    Friend WithEvents Instr_TC As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Translate_Btn As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FL_Instr As System.Windows.Forms.TextBox
    Friend WithEvents Custom_Info As System.Windows.Forms.Button
    Friend WithEvents Evening_Time As Opulos.Core.UI.TimePicker
    Friend WithEvents Noon_Time As Opulos.Core.UI.TimePicker
    Friend WithEvents Morning_Time As Opulos.Core.UI.TimePicker
    Friend WithEvents Bed_Time As Opulos.Core.UI.TimePicker
    Friend WithEvents Yandex_Lbl As System.Windows.Forms.Label
    Friend WithEvents Yandex_Lbl2 As System.Windows.Forms.LinkLabel
End Class
