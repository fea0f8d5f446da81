Partial Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.LastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatientID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Facility = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Print_Label = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label_MenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MOR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Print_MAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.POS = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.POC = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.MDC = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.MVR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.RxLst = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Profile = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PRN_Sheet = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.MFR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CDR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Num_Days = New System.Windows.Forms.NumericUpDown()
        Me.Start_Date = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SelectAll_Btn = New System.Windows.Forms.Button()
        Me.Clear_Btn = New System.Windows.Forms.Button()
        Me.Print_SElect_Btn = New System.Windows.Forms.Button()
        Me.Gen_Empty_MAR = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Chk_Fac_Label = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_POS = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_MAR = New System.Windows.Forms.CheckBox()
        Me.FacilityCListBox = New System.Windows.Forms.CheckedListBox()
        Me.Chk_Fac_MDC = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_MVR = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_RxList = New System.Windows.Forms.CheckBox()
        Me.Prt_Sel_Menu = New System.Windows.Forms.MenuStrip()
        Me.SelectReportsToShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedAdminReportMARToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MOR_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhysORderSheetPOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.POC_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedDeliveryChecklistMDCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedVerifReportMVRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RxListRxLstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfileReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRNSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MedicationForecastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlledDrugReportCDRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Chk_Fac_Profile = New System.Windows.Forms.CheckBox()
        Me.Fill_Date = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Chk_Fac_PRN_Sheet = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_Med_ForeCast = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_Ctrl_Drug = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_MOR = New System.Windows.Forms.CheckBox()
        Me.Chk_Fac_POC = New System.Windows.Forms.CheckBox()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Label_MenuStrip1.SuspendLayout()
        CType(Me.Num_Days, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Prt_Sel_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(924, 501)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 36)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OK_Button.ImageKey = "(none)"
        Me.OK_Button.Location = New System.Drawing.Point(826, 501)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(76, 36)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Print all Meds !"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LastName, Me.FirstName, Me.PatientID, Me.BirthDate, Me.IDNO, Me.Facility, Me.Print_Label, Me.MOR, Me.Print_MAR, Me.POS, Me.POC, Me.MDC, Me.MVR, Me.RxLst, Me.Profile, Me.PRN_Sheet, Me.MFR, Me.CDR})
        Me.DataGridView2.ContextMenuStrip = Me.Label_MenuStrip1
        Me.DataGridView2.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.Location = New System.Drawing.Point(0, 27)
        Me.DataGridView2.MinimumSize = New System.Drawing.Size(500, 300)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersWidth = 40
        Me.DataGridView2.RowTemplate.ReadOnly = True
        Me.DataGridView2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(772, 466)
        Me.DataGridView2.TabIndex = 45
        '
        'LastName
        '
        Me.LastName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LastName.Frozen = True
        Me.LastName.HeaderText = "Last Name"
        Me.LastName.Name = "LastName"
        Me.LastName.ReadOnly = True
        Me.LastName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.LastName.Width = 83
        '
        'FirstName
        '
        Me.FirstName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FirstName.Frozen = True
        Me.FirstName.HeaderText = "First Name"
        Me.FirstName.Name = "FirstName"
        Me.FirstName.ReadOnly = True
        Me.FirstName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.FirstName.Width = 82
        '
        'PatientID
        '
        Me.PatientID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PatientID.Frozen = True
        Me.PatientID.HeaderText = "ID#"
        Me.PatientID.Name = "PatientID"
        Me.PatientID.ReadOnly = True
        Me.PatientID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.PatientID.Width = 50
        '
        'BirthDate
        '
        Me.BirthDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BirthDate.Frozen = True
        Me.BirthDate.HeaderText = "Birth Dt"
        Me.BirthDate.Name = "BirthDate"
        Me.BirthDate.ReadOnly = True
        Me.BirthDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.BirthDate.Width = 67
        '
        'IDNO
        '
        Me.IDNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.IDNO.HeaderText = "IDNO"
        Me.IDNO.Name = "IDNO"
        Me.IDNO.ReadOnly = True
        Me.IDNO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.IDNO.Visible = False
        '
        'Facility
        '
        Me.Facility.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Facility.HeaderText = "Facility"
        Me.Facility.MaxInputLength = 20
        Me.Facility.Name = "Facility"
        Me.Facility.ReadOnly = True
        Me.Facility.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Print_Label
        '
        Me.Print_Label.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Print_Label.ContextMenuStrip = Me.Label_MenuStrip1
        Me.Print_Label.HeaderText = "Label"
        Me.Print_Label.Name = "Print_Label"
        Me.Print_Label.ReadOnly = True
        Me.Print_Label.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Print_Label.Width = 39
        '
        'Label_MenuStrip1
        '
        Me.Label_MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.ClearAllToolStripMenuItem})
        Me.Label_MenuStrip1.Name = "Label_MenuStrip1"
        Me.Label_MenuStrip1.Size = New System.Drawing.Size(123, 48)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.CheckOnClick = True
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'MOR
        '
        Me.MOR.HeaderText = "MOR"
        Me.MOR.Name = "MOR"
        Me.MOR.ReadOnly = True
        '
        'Print_MAR
        '
        Me.Print_MAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Print_MAR.HeaderText = "MAR"
        Me.Print_MAR.Name = "Print_MAR"
        Me.Print_MAR.ReadOnly = True
        Me.Print_MAR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Print_MAR.Width = 39
        '
        'POS
        '
        Me.POS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.POS.HeaderText = "POS"
        Me.POS.Name = "POS"
        Me.POS.ReadOnly = True
        Me.POS.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.POS.Width = 39
        '
        'POC
        '
        Me.POC.HeaderText = "POC"
        Me.POC.Name = "POC"
        Me.POC.ReadOnly = True
        '
        'MDC
        '
        Me.MDC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MDC.HeaderText = "MDC"
        Me.MDC.Name = "MDC"
        Me.MDC.ReadOnly = True
        Me.MDC.Width = 39
        '
        'MVR
        '
        Me.MVR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.MVR.HeaderText = "MVR"
        Me.MVR.Name = "MVR"
        Me.MVR.ReadOnly = True
        Me.MVR.Width = 39
        '
        'RxLst
        '
        Me.RxLst.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.RxLst.HeaderText = "RxLst"
        Me.RxLst.Name = "RxLst"
        Me.RxLst.ReadOnly = True
        Me.RxLst.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RxLst.Width = 40
        '
        'Profile
        '
        Me.Profile.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Profile.HeaderText = "Profile"
        Me.Profile.Name = "Profile"
        Me.Profile.ReadOnly = True
        Me.Profile.Width = 42
        '
        'PRN_Sheet
        '
        Me.PRN_Sheet.HeaderText = "PRN_Sheet"
        Me.PRN_Sheet.Name = "PRN_Sheet"
        Me.PRN_Sheet.ReadOnly = True
        '
        'MFR
        '
        Me.MFR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.MFR.HeaderText = "MFR"
        Me.MFR.Name = "MFR"
        Me.MFR.ReadOnly = True
        Me.MFR.Width = 36
        '
        'CDR
        '
        Me.CDR.HeaderText = "CDR"
        Me.CDR.Name = "CDR"
        Me.CDR.ReadOnly = True
        '
        'Num_Days
        '
        Me.Num_Days.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Num_Days.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Num_Days.Location = New System.Drawing.Point(908, 146)
        Me.Num_Days.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.Num_Days.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Num_Days.Name = "Num_Days"
        Me.Num_Days.Size = New System.Drawing.Size(56, 22)
        Me.Num_Days.TabIndex = 49
        Me.Num_Days.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Start_Date
        '
        Me.Start_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Start_Date.CustomFormat = "ddd, MMM dd yyyy"
        Me.Start_Date.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Start_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Start_Date.Location = New System.Drawing.Point(791, 54)
        Me.Start_Date.Name = "Start_Date"
        Me.Start_Date.Size = New System.Drawing.Size(200, 22)
        Me.Start_Date.TabIndex = 48
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(796, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 16)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Number of Days :"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(788, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Start Date :"
        '
        'SelectAll_Btn
        '
        Me.SelectAll_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectAll_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SelectAll_Btn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectAll_Btn.Location = New System.Drawing.Point(616, 514)
        Me.SelectAll_Btn.Name = "SelectAll_Btn"
        Me.SelectAll_Btn.Size = New System.Drawing.Size(75, 23)
        Me.SelectAll_Btn.TabIndex = 50
        Me.SelectAll_Btn.Text = "Select All"
        Me.SelectAll_Btn.UseVisualStyleBackColor = False
        '
        'Clear_Btn
        '
        Me.Clear_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clear_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Clear_Btn.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clear_Btn.Location = New System.Drawing.Point(697, 514)
        Me.Clear_Btn.Name = "Clear_Btn"
        Me.Clear_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Clear_Btn.TabIndex = 51
        Me.Clear_Btn.Text = "Clear"
        Me.Clear_Btn.UseVisualStyleBackColor = False
        '
        'Print_SElect_Btn
        '
        Me.Print_SElect_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Print_SElect_Btn.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Print_SElect_Btn.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Print_SElect_Btn.ImageKey = "(none)"
        Me.Print_SElect_Btn.Location = New System.Drawing.Point(826, 457)
        Me.Print_SElect_Btn.Name = "Print_SElect_Btn"
        Me.Print_SElect_Btn.Size = New System.Drawing.Size(76, 36)
        Me.Print_SElect_Btn.TabIndex = 54
        Me.Print_SElect_Btn.Text = "Select Meds to Print !"
        Me.Print_SElect_Btn.UseVisualStyleBackColor = False
        '
        'Gen_Empty_MAR
        '
        Me.Gen_Empty_MAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Gen_Empty_MAR.AutoSize = True
        Me.Gen_Empty_MAR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Gen_Empty_MAR.Location = New System.Drawing.Point(795, 189)
        Me.Gen_Empty_MAR.Name = "Gen_Empty_MAR"
        Me.Gen_Empty_MAR.Size = New System.Drawing.Size(164, 20)
        Me.Gen_Empty_MAR.TabIndex = 55
        Me.Gen_Empty_MAR.Text = "Generate Empty MAR's"
        Me.Gen_Empty_MAR.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(792, 217)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Facility :"
        '
        'Chk_Fac_Label
        '
        Me.Chk_Fac_Label.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_Label.AutoSize = True
        Me.Chk_Fac_Label.Location = New System.Drawing.Point(795, 345)
        Me.Chk_Fac_Label.Name = "Chk_Fac_Label"
        Me.Chk_Fac_Label.Size = New System.Drawing.Size(52, 17)
        Me.Chk_Fac_Label.TabIndex = 61
        Me.Chk_Fac_Label.Text = "Label"
        Me.Chk_Fac_Label.UseVisualStyleBackColor = True
        '
        'Chk_Fac_POS
        '
        Me.Chk_Fac_POS.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_POS.AutoSize = True
        Me.Chk_Fac_POS.Location = New System.Drawing.Point(795, 368)
        Me.Chk_Fac_POS.Name = "Chk_Fac_POS"
        Me.Chk_Fac_POS.Size = New System.Drawing.Size(48, 17)
        Me.Chk_Fac_POS.TabIndex = 60
        Me.Chk_Fac_POS.Text = "POS"
        Me.Chk_Fac_POS.UseVisualStyleBackColor = True
        '
        'Chk_Fac_MAR
        '
        Me.Chk_Fac_MAR.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_MAR.AutoSize = True
        Me.Chk_Fac_MAR.Location = New System.Drawing.Point(852, 345)
        Me.Chk_Fac_MAR.Name = "Chk_Fac_MAR"
        Me.Chk_Fac_MAR.Size = New System.Drawing.Size(50, 17)
        Me.Chk_Fac_MAR.TabIndex = 59
        Me.Chk_Fac_MAR.Text = "MAR"
        Me.Chk_Fac_MAR.UseVisualStyleBackColor = True
        '
        'FacilityCListBox
        '
        Me.FacilityCListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FacilityCListBox.CheckOnClick = True
        Me.FacilityCListBox.FormattingEnabled = True
        Me.FacilityCListBox.Location = New System.Drawing.Point(793, 236)
        Me.FacilityCListBox.Name = "FacilityCListBox"
        Me.FacilityCListBox.Size = New System.Drawing.Size(198, 94)
        Me.FacilityCListBox.TabIndex = 62
        '
        'Chk_Fac_MDC
        '
        Me.Chk_Fac_MDC.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_MDC.AutoSize = True
        Me.Chk_Fac_MDC.Location = New System.Drawing.Point(795, 390)
        Me.Chk_Fac_MDC.Name = "Chk_Fac_MDC"
        Me.Chk_Fac_MDC.Size = New System.Drawing.Size(50, 17)
        Me.Chk_Fac_MDC.TabIndex = 65
        Me.Chk_Fac_MDC.Text = "MDC"
        Me.Chk_Fac_MDC.UseVisualStyleBackColor = True
        '
        'Chk_Fac_MVR
        '
        Me.Chk_Fac_MVR.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_MVR.AutoSize = True
        Me.Chk_Fac_MVR.Location = New System.Drawing.Point(852, 390)
        Me.Chk_Fac_MVR.Name = "Chk_Fac_MVR"
        Me.Chk_Fac_MVR.Size = New System.Drawing.Size(50, 17)
        Me.Chk_Fac_MVR.TabIndex = 66
        Me.Chk_Fac_MVR.Text = "MVR"
        Me.Chk_Fac_MVR.UseVisualStyleBackColor = True
        '
        'Chk_Fac_RxList
        '
        Me.Chk_Fac_RxList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_RxList.AutoSize = True
        Me.Chk_Fac_RxList.Location = New System.Drawing.Point(908, 367)
        Me.Chk_Fac_RxList.Name = "Chk_Fac_RxList"
        Me.Chk_Fac_RxList.Size = New System.Drawing.Size(55, 17)
        Me.Chk_Fac_RxList.TabIndex = 68
        Me.Chk_Fac_RxList.Text = "RxList"
        Me.Chk_Fac_RxList.UseVisualStyleBackColor = True
        '
        'Prt_Sel_Menu
        '
        Me.Prt_Sel_Menu.BackColor = System.Drawing.Color.Tan
        Me.Prt_Sel_Menu.Dock = System.Windows.Forms.DockStyle.None
        Me.Prt_Sel_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectReportsToShowToolStripMenuItem})
        Me.Prt_Sel_Menu.Location = New System.Drawing.Point(0, 0)
        Me.Prt_Sel_Menu.Name = "Prt_Sel_Menu"
        Me.Prt_Sel_Menu.Size = New System.Drawing.Size(147, 24)
        Me.Prt_Sel_Menu.TabIndex = 69
        Me.Prt_Sel_Menu.Text = "MenuStrip1"
        '
        'SelectReportsToShowToolStripMenuItem
        '
        Me.SelectReportsToShowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MedAdminReportMARToolStripMenuItem, Me.MOR_ToolStripMenuItem, Me.PhysORderSheetPOSToolStripMenuItem, Me.POC_ToolStripMenuItem, Me.MedDeliveryChecklistMDCToolStripMenuItem, Me.MedVerifReportMVRToolStripMenuItem, Me.RxListRxLstToolStripMenuItem, Me.ProfileReportToolStripMenuItem, Me.PRNSheetToolStripMenuItem, Me.MedicationForecastToolStripMenuItem, Me.ControlledDrugReportCDRToolStripMenuItem})
        Me.SelectReportsToShowToolStripMenuItem.Name = "SelectReportsToShowToolStripMenuItem"
        Me.SelectReportsToShowToolStripMenuItem.Size = New System.Drawing.Size(139, 20)
        Me.SelectReportsToShowToolStripMenuItem.Text = "Select Reports to Show"
        '
        'MedAdminReportMARToolStripMenuItem
        '
        Me.MedAdminReportMARToolStripMenuItem.CheckOnClick = True
        Me.MedAdminReportMARToolStripMenuItem.Name = "MedAdminReportMARToolStripMenuItem"
        Me.MedAdminReportMARToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.MedAdminReportMARToolStripMenuItem.Text = "Med Admin Report ( MAR )"
        '
        'MOR_ToolStripMenuItem
        '
        Me.MOR_ToolStripMenuItem.CheckOnClick = True
        Me.MOR_ToolStripMenuItem.Name = "MOR_ToolStripMenuItem"
        Me.MOR_ToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.MOR_ToolStripMenuItem.Text = "Med Observation Record ( MOR )"
        '
        'PhysORderSheetPOSToolStripMenuItem
        '
        Me.PhysORderSheetPOSToolStripMenuItem.CheckOnClick = True
        Me.PhysORderSheetPOSToolStripMenuItem.Name = "PhysORderSheetPOSToolStripMenuItem"
        Me.PhysORderSheetPOSToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.PhysORderSheetPOSToolStripMenuItem.Text = "Phys. Order Sheet ( POS )"
        '
        'POC_ToolStripMenuItem
        '
        Me.POC_ToolStripMenuItem.CheckOnClick = True
        Me.POC_ToolStripMenuItem.Name = "POC_ToolStripMenuItem"
        Me.POC_ToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.POC_ToolStripMenuItem.Text = "Phys. Order Checklist ( POC )"
        '
        'MedDeliveryChecklistMDCToolStripMenuItem
        '
        Me.MedDeliveryChecklistMDCToolStripMenuItem.CheckOnClick = True
        Me.MedDeliveryChecklistMDCToolStripMenuItem.Name = "MedDeliveryChecklistMDCToolStripMenuItem"
        Me.MedDeliveryChecklistMDCToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.MedDeliveryChecklistMDCToolStripMenuItem.Text = "Med Delivery Checklist ( MDC )"
        '
        'MedVerifReportMVRToolStripMenuItem
        '
        Me.MedVerifReportMVRToolStripMenuItem.CheckOnClick = True
        Me.MedVerifReportMVRToolStripMenuItem.Name = "MedVerifReportMVRToolStripMenuItem"
        Me.MedVerifReportMVRToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.MedVerifReportMVRToolStripMenuItem.Text = "Med Verif.  report ( MVR )"
        '
        'RxListRxLstToolStripMenuItem
        '
        Me.RxListRxLstToolStripMenuItem.CheckOnClick = True
        Me.RxListRxLstToolStripMenuItem.Name = "RxListRxLstToolStripMenuItem"
        Me.RxListRxLstToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.RxListRxLstToolStripMenuItem.Text = "Rx List ( RxLst )"
        '
        'ProfileReportToolStripMenuItem
        '
        Me.ProfileReportToolStripMenuItem.CheckOnClick = True
        Me.ProfileReportToolStripMenuItem.Name = "ProfileReportToolStripMenuItem"
        Me.ProfileReportToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ProfileReportToolStripMenuItem.Text = "Profile Report"
        '
        'PRNSheetToolStripMenuItem
        '
        Me.PRNSheetToolStripMenuItem.CheckOnClick = True
        Me.PRNSheetToolStripMenuItem.Name = "PRNSheetToolStripMenuItem"
        Me.PRNSheetToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.PRNSheetToolStripMenuItem.Text = "PRN Sheet"
        '
        'MedicationForecastToolStripMenuItem
        '
        Me.MedicationForecastToolStripMenuItem.CheckOnClick = True
        Me.MedicationForecastToolStripMenuItem.Name = "MedicationForecastToolStripMenuItem"
        Me.MedicationForecastToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.MedicationForecastToolStripMenuItem.Text = "Medication Forecast Report ( MFR )"
        '
        'ControlledDrugReportCDRToolStripMenuItem
        '
        Me.ControlledDrugReportCDRToolStripMenuItem.CheckOnClick = True
        Me.ControlledDrugReportCDRToolStripMenuItem.Name = "ControlledDrugReportCDRToolStripMenuItem"
        Me.ControlledDrugReportCDRToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ControlledDrugReportCDRToolStripMenuItem.Text = "Controlled Drug Report ( CDR )"
        '
        'Chk_Fac_Profile
        '
        Me.Chk_Fac_Profile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_Profile.AutoSize = True
        Me.Chk_Fac_Profile.Location = New System.Drawing.Point(795, 413)
        Me.Chk_Fac_Profile.Name = "Chk_Fac_Profile"
        Me.Chk_Fac_Profile.Size = New System.Drawing.Size(55, 17)
        Me.Chk_Fac_Profile.TabIndex = 71
        Me.Chk_Fac_Profile.Text = "Profile"
        Me.Chk_Fac_Profile.UseVisualStyleBackColor = True
        '
        'Fill_Date
        '
        Me.Fill_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fill_Date.CustomFormat = "ddd, MMM dd yyyy"
        Me.Fill_Date.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fill_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Fill_Date.Location = New System.Drawing.Point(795, 108)
        Me.Fill_Date.Name = "Fill_Date"
        Me.Fill_Date.Size = New System.Drawing.Size(200, 22)
        Me.Fill_Date.TabIndex = 73
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(792, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "Fill Date :"
        '
        'Chk_Fac_PRN_Sheet
        '
        Me.Chk_Fac_PRN_Sheet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_PRN_Sheet.AutoSize = True
        Me.Chk_Fac_PRN_Sheet.Location = New System.Drawing.Point(908, 390)
        Me.Chk_Fac_PRN_Sheet.Name = "Chk_Fac_PRN_Sheet"
        Me.Chk_Fac_PRN_Sheet.Size = New System.Drawing.Size(80, 17)
        Me.Chk_Fac_PRN_Sheet.TabIndex = 74
        Me.Chk_Fac_PRN_Sheet.Text = "PRN Sheet"
        Me.Chk_Fac_PRN_Sheet.UseVisualStyleBackColor = True
        '
        'Chk_Fac_Med_ForeCast
        '
        Me.Chk_Fac_Med_ForeCast.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_Med_ForeCast.AutoSize = True
        Me.Chk_Fac_Med_ForeCast.Location = New System.Drawing.Point(852, 413)
        Me.Chk_Fac_Med_ForeCast.Name = "Chk_Fac_Med_ForeCast"
        Me.Chk_Fac_Med_ForeCast.Size = New System.Drawing.Size(49, 17)
        Me.Chk_Fac_Med_ForeCast.TabIndex = 75
        Me.Chk_Fac_Med_ForeCast.Text = "MFR"
        Me.Chk_Fac_Med_ForeCast.UseVisualStyleBackColor = True
        '
        'Chk_Fac_Ctrl_Drug
        '
        Me.Chk_Fac_Ctrl_Drug.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_Ctrl_Drug.AutoSize = True
        Me.Chk_Fac_Ctrl_Drug.Location = New System.Drawing.Point(908, 413)
        Me.Chk_Fac_Ctrl_Drug.Name = "Chk_Fac_Ctrl_Drug"
        Me.Chk_Fac_Ctrl_Drug.Size = New System.Drawing.Size(67, 17)
        Me.Chk_Fac_Ctrl_Drug.TabIndex = 76
        Me.Chk_Fac_Ctrl_Drug.Text = "Ctrl Drug"
        Me.Chk_Fac_Ctrl_Drug.UseVisualStyleBackColor = True
        '
        'Chk_Fac_MOR
        '
        Me.Chk_Fac_MOR.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_MOR.AutoSize = True
        Me.Chk_Fac_MOR.Location = New System.Drawing.Point(908, 345)
        Me.Chk_Fac_MOR.Name = "Chk_Fac_MOR"
        Me.Chk_Fac_MOR.Size = New System.Drawing.Size(51, 17)
        Me.Chk_Fac_MOR.TabIndex = 77
        Me.Chk_Fac_MOR.Text = "MOR"
        Me.Chk_Fac_MOR.UseVisualStyleBackColor = True
        '
        'Chk_Fac_POC
        '
        Me.Chk_Fac_POC.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Chk_Fac_POC.AutoSize = True
        Me.Chk_Fac_POC.Location = New System.Drawing.Point(852, 367)
        Me.Chk_Fac_POC.Name = "Chk_Fac_POC"
        Me.Chk_Fac_POC.Size = New System.Drawing.Size(48, 17)
        Me.Chk_Fac_POC.TabIndex = 78
        Me.Chk_Fac_POC.Text = "POC"
        Me.Chk_Fac_POC.UseVisualStyleBackColor = True
        '
        'PrintAll_Dialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(168, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1007, 549)
        Me.Controls.Add(Me.Chk_Fac_POC)
        Me.Controls.Add(Me.Chk_Fac_MOR)
        Me.Controls.Add(Me.Chk_Fac_Ctrl_Drug)
        Me.Controls.Add(Me.Chk_Fac_Med_ForeCast)
        Me.Controls.Add(Me.Chk_Fac_PRN_Sheet)
        Me.Controls.Add(Me.Fill_Date)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Chk_Fac_Profile)
        Me.Controls.Add(Me.Chk_Fac_RxList)
        Me.Controls.Add(Me.Prt_Sel_Menu)
        Me.Controls.Add(Me.Chk_Fac_MVR)
        Me.Controls.Add(Me.Chk_Fac_MDC)
        Me.Controls.Add(Me.FacilityCListBox)
        Me.Controls.Add(Me.Chk_Fac_Label)
        Me.Controls.Add(Me.Chk_Fac_POS)
        Me.Controls.Add(Me.Chk_Fac_MAR)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Gen_Empty_MAR)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Print_SElect_Btn)
        Me.Controls.Add(Me.Clear_Btn)
        Me.Controls.Add(Me.SelectAll_Btn)
        Me.Controls.Add(Me.Start_Date)
        Me.Controls.Add(Me.Num_Days)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView2)
        Me.MainMenuStrip = Me.Prt_Sel_Menu
        Me.MinimumSize = New System.Drawing.Size(800, 468)
        Me.Name = "PrintAll_Dialog"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Selection"
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Label_MenuStrip1.ResumeLayout(False)
        CType(Me.Num_Days, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Prt_Sel_Menu.ResumeLayout(False)
        Me.Prt_Sel_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
