Imports Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Import_Data = New System.Windows.Forms.ToolStripMenuItem()
        Me.Export_Data = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomExport_MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalendarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPatientListToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetSharingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PostImportMaintenanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NDCMassiveChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefineAdditionInfoTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Column_Selection = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainScreen_ColSelect_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PatientInfo_ColSelect_ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSelectionScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EMARToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfirmDeliveryOfBlisterPacksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManageBeaconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.PrintCurrent_Btn = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.LastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatientID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Facility = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Suspend_Patient = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuspendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Showall_button = New System.Windows.Forms.Button()
        Me.Exit_Button = New System.Windows.Forms.Button()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Refresh_Btn = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.eMAR_Pending_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Auto_Logoff_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.FileSystemWatcher2 = New System.IO.FileSystemWatcher()
        Me.Show_Active_Only = New System.Windows.Forms.CheckBox()
        Me.Nb_Patients = New System.Windows.Forms.Label()
        Me.HL7_Button = New System.Windows.Forms.Button()
        Me.PrintCurrent_Btn2 = New System.Windows.Forms.Button()
        Me.Printall_Btn = New System.Windows.Forms.Button()
        Me.Search_Button = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Suspend_Patient.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EditButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.EditButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.EditButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EditButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditButton.Location = New System.Drawing.Point(99, 513)
        Me.EditButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(79, 25)
        Me.EditButton.TabIndex = 13
        Me.EditButton.Text = "Edit"
        Me.EditButton.UseVisualStyleBackColor = False
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DeleteButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.DeleteButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DeleteButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteButton.Location = New System.Drawing.Point(183, 513)
        Me.DeleteButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(79, 25)
        Me.DeleteButton.TabIndex = 14
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = False
        '
        'NewButton
        '
        Me.NewButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NewButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.NewButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.NewButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NewButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NewButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewButton.Location = New System.Drawing.Point(13, 513)
        Me.NewButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(79, 25)
        Me.NewButton.TabIndex = 12
        Me.NewButton.Text = "New"
        Me.NewButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Menu
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.SearchToolStripMenuItem, Me.CalendarToolStripMenuItem, Me.ToolStripMenuItem2, Me.OtherToolStripMenuItem, Me.Column_Selection, Me.ViewLogsToolStripMenuItem, Me.EMARToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(529, 24)
        Me.MenuStrip1.TabIndex = 36
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem3, Me.PrintToolStripMenuItem, Me.ToolStripSeparator2, Me.Import_Data, Me.Export_Data, Me.CustomExport_MenuItem, Me.ToolStripMenuItem4, Me.ExitToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeyDisplayString = "F"
        Me.ToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(37, 20)
        Me.ToolStripMenuItem1.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(150, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Enabled = False
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(150, 6)
        '
        'Import_Data
        '
        Me.Import_Data.Name = "Import_Data"
        Me.Import_Data.Size = New System.Drawing.Size(153, 22)
        Me.Import_Data.Text = "Import Data"
        '
        'Export_Data
        '
        Me.Export_Data.Name = "Export_Data"
        Me.Export_Data.Size = New System.Drawing.Size(153, 22)
        Me.Export_Data.Text = "Export Data"
        '
        'CustomExport_MenuItem
        '
        Me.CustomExport_MenuItem.Name = "CustomExport_MenuItem"
        Me.CustomExport_MenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CustomExport_MenuItem.Text = "Custom Export"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(150, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.SearchToolStripMenuItem.Text = "Search"
        '
        'CalendarToolStripMenuItem
        '
        Me.CalendarToolStripMenuItem.Name = "CalendarToolStripMenuItem"
        Me.CalendarToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.CalendarToolStripMenuItem.Text = "Calendar"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintPatientListToolStripMenuItem1})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(71, 20)
        Me.ToolStripMenuItem2.Text = "Reporting"
        '
        'PrintPatientListToolStripMenuItem1
        '
        Me.PrintPatientListToolStripMenuItem1.Name = "PrintPatientListToolStripMenuItem1"
        Me.PrintPatientListToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.PrintPatientListToolStripMenuItem1.Text = "Print Patient List"
        '
        'OtherToolStripMenuItem
        '
        Me.OtherToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetSharingToolStripMenuItem, Me.PostImportMaintenanceToolStripMenuItem, Me.NDCMassiveChangeToolStripMenuItem, Me.DefineAdditionInfoTemplateToolStripMenuItem})
        Me.OtherToolStripMenuItem.Name = "OtherToolStripMenuItem"
        Me.OtherToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.OtherToolStripMenuItem.Text = "Other..."
        '
        'ResetSharingToolStripMenuItem
        '
        Me.ResetSharingToolStripMenuItem.Name = "ResetSharingToolStripMenuItem"
        Me.ResetSharingToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.ResetSharingToolStripMenuItem.Text = "Reset Sharing"
        '
        'PostImportMaintenanceToolStripMenuItem
        '
        Me.PostImportMaintenanceToolStripMenuItem.Name = "PostImportMaintenanceToolStripMenuItem"
        Me.PostImportMaintenanceToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PostImportMaintenanceToolStripMenuItem.Text = "Post Import Maintenance"
        '
        'NDCMassiveChangeToolStripMenuItem
        '
        Me.NDCMassiveChangeToolStripMenuItem.Name = "NDCMassiveChangeToolStripMenuItem"
        Me.NDCMassiveChangeToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.NDCMassiveChangeToolStripMenuItem.Text = "NDC Massive Change"
        '
        'DefineAdditionInfoTemplateToolStripMenuItem
        '
        Me.DefineAdditionInfoTemplateToolStripMenuItem.Name = "DefineAdditionInfoTemplateToolStripMenuItem"
        Me.DefineAdditionInfoTemplateToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.DefineAdditionInfoTemplateToolStripMenuItem.Text = "Define Additional Info Template"
        '
        'Column_Selection
        '
        Me.Column_Selection.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainScreen_ColSelect_ToolStripMenuItem, Me.PatientInfo_ColSelect_ToolStripMenuItem, Me.PrintSelectionScreenToolStripMenuItem})
        Me.Column_Selection.Name = "Column_Selection"
        Me.Column_Selection.Size = New System.Drawing.Size(113, 20)
        Me.Column_Selection.Text = "Column Selection"
        '
        'MainScreen_ColSelect_ToolStripMenuItem
        '
        Me.MainScreen_ColSelect_ToolStripMenuItem.Name = "MainScreen_ColSelect_ToolStripMenuItem"
        Me.MainScreen_ColSelect_ToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.MainScreen_ColSelect_ToolStripMenuItem.Text = "Main Screen"
        '
        'PatientInfo_ColSelect_ToolStripMenuItem
        '
        Me.PatientInfo_ColSelect_ToolStripMenuItem.Name = "PatientInfo_ColSelect_ToolStripMenuItem"
        Me.PatientInfo_ColSelect_ToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.PatientInfo_ColSelect_ToolStripMenuItem.Text = "Patient Info"
        '
        'PrintSelectionScreenToolStripMenuItem
        '
        Me.PrintSelectionScreenToolStripMenuItem.Name = "PrintSelectionScreenToolStripMenuItem"
        Me.PrintSelectionScreenToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.PrintSelectionScreenToolStripMenuItem.Text = "Print Selection Screen"
        '
        'ViewLogsToolStripMenuItem
        '
        Me.ViewLogsToolStripMenuItem.Name = "ViewLogsToolStripMenuItem"
        Me.ViewLogsToolStripMenuItem.Size = New System.Drawing.Size(72, 20)
        Me.ViewLogsToolStripMenuItem.Text = "View Logs"
        '
        'EMARToolStripMenuItem
        '
        Me.EMARToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfirmDeliveryOfBlisterPacksToolStripMenuItem, Me.ManageBeaconsToolStripMenuItem})
        Me.EMARToolStripMenuItem.Name = "EMARToolStripMenuItem"
        Me.EMARToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.EMARToolStripMenuItem.Text = "eMAR"
        '
        'ConfirmDeliveryOfBlisterPacksToolStripMenuItem
        '
        Me.ConfirmDeliveryOfBlisterPacksToolStripMenuItem.Name = "ConfirmDeliveryOfBlisterPacksToolStripMenuItem"
        Me.ConfirmDeliveryOfBlisterPacksToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ConfirmDeliveryOfBlisterPacksToolStripMenuItem.Text = "Confirm Delivery of Blister Packs"
        '
        'ManageBeaconsToolStripMenuItem
        '
        Me.ManageBeaconsToolStripMenuItem.Name = "ManageBeaconsToolStripMenuItem"
        Me.ManageBeaconsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ManageBeaconsToolStripMenuItem.Text = "Manage Beacons"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintCurrent_Btn})
        Me.ToolStrip1.Location = New System.Drawing.Point(539, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(36, 27)
        Me.ToolStrip1.TabIndex = 37
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'PrintCurrent_Btn
        '
        Me.PrintCurrent_Btn.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.PrintCurrent_Btn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintCurrent_Btn.Image = CType(resources.GetObject("PrintCurrent_Btn.Image"), System.Drawing.Image)
        Me.PrintCurrent_Btn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintCurrent_Btn.Name = "PrintCurrent_Btn"
        Me.PrintCurrent_Btn.Size = New System.Drawing.Size(24, 24)
        Me.PrintCurrent_Btn.Text = "Print Current"
        Me.PrintCurrent_Btn.ToolTipText = "Print Current"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.LightYellow
        Me.DataGridView2.CausesValidation = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LastName, Me.FirstName, Me.PatientID, Me.BirthDate, Me.IDNO, Me.Facility})
        Me.DataGridView2.ContextMenuStrip = Me.Suspend_Patient
        Me.DataGridView2.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.Location = New System.Drawing.Point(1, 26)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView2.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.RowTemplate.ReadOnly = True
        Me.DataGridView2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(702, 432)
        Me.DataGridView2.TabIndex = 44
        '
        'LastName
        '
        Me.LastName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LastName.FillWeight = 150.0!
        Me.LastName.Frozen = True
        Me.LastName.HeaderText = "Last Name"
        Me.LastName.Name = "LastName"
        Me.LastName.ReadOnly = True
        Me.LastName.Width = 96
        '
        'FirstName
        '
        Me.FirstName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FirstName.Frozen = True
        Me.FirstName.HeaderText = "First Name"
        Me.FirstName.Name = "FirstName"
        Me.FirstName.ReadOnly = True
        Me.FirstName.Width = 97
        '
        'PatientID
        '
        Me.PatientID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PatientID.Frozen = True
        Me.PatientID.HeaderText = "ID #"
        Me.PatientID.Name = "PatientID"
        Me.PatientID.ReadOnly = True
        Me.PatientID.Width = 56
        '
        'BirthDate
        '
        Me.BirthDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BirthDate.Frozen = True
        Me.BirthDate.HeaderText = "Birth Dt"
        Me.BirthDate.Name = "BirthDate"
        Me.BirthDate.ReadOnly = True
        Me.BirthDate.Width = 77
        '
        'IDNO
        '
        Me.IDNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.IDNO.Frozen = True
        Me.IDNO.HeaderText = "IDNO"
        Me.IDNO.Name = "IDNO"
        Me.IDNO.ReadOnly = True
        Me.IDNO.Visible = False
        '
        'Facility
        '
        Me.Facility.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Facility.Frozen = True
        Me.Facility.HeaderText = "Facility"
        Me.Facility.Name = "Facility"
        Me.Facility.ReadOnly = True
        Me.Facility.Width = 75
        '
        'Suspend_Patient
        '
        Me.Suspend_Patient.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.Suspend_Patient.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuspendToolStripMenuItem})
        Me.Suspend_Patient.Name = "Suspend_Patient"
        Me.Suspend_Patient.ShowCheckMargin = True
        Me.Suspend_Patient.Size = New System.Drawing.Size(142, 26)
        Me.Suspend_Patient.Text = "Suspend Patient"
        '
        'SuspendToolStripMenuItem
        '
        Me.SuspendToolStripMenuItem.Name = "SuspendToolStripMenuItem"
        Me.SuspendToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SuspendToolStripMenuItem.Text = "Suspend"
        '
        'Showall_button
        '
        Me.Showall_button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Showall_button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Showall_button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Showall_button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Showall_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Showall_button.Location = New System.Drawing.Point(624, 473)
        Me.Showall_button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Showall_button.Name = "Showall_button"
        Me.Showall_button.Size = New System.Drawing.Size(79, 25)
        Me.Showall_button.TabIndex = 45
        Me.Showall_button.Text = "Show all"
        Me.Showall_button.UseVisualStyleBackColor = False
        '
        'Exit_Button
        '
        Me.Exit_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Exit_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Exit_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Exit_Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Exit_Button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Exit_Button.Location = New System.Drawing.Point(751, 506)
        Me.Exit_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Exit_Button.Name = "Exit_Button"
        Me.Exit_Button.Size = New System.Drawing.Size(79, 25)
        Me.Exit_Button.TabIndex = 47
        Me.Exit_Button.Text = "Exit"
        Me.Exit_Button.UseVisualStyleBackColor = False
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'Refresh_Btn
        '
        Me.Refresh_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Refresh_Btn.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Refresh_Btn.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Refresh_Btn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Refresh_Btn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Refresh_Btn.Location = New System.Drawing.Point(530, 473)
        Me.Refresh_Btn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Refresh_Btn.Name = "Refresh_Btn"
        Me.Refresh_Btn.Size = New System.Drawing.Size(79, 25)
        Me.Refresh_Btn.TabIndex = 49
        Me.Refresh_Btn.Text = "Refresh"
        Me.Refresh_Btn.UseVisualStyleBackColor = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'eMAR_Pending_Timer
        '
        Me.eMAR_Pending_Timer.Interval = 5000
        '
        'Auto_Logoff_Timer
        '
        Me.Auto_Logoff_Timer.Interval = 1000
        '
        'FileSystemWatcher2
        '
        Me.FileSystemWatcher2.EnableRaisingEvents = True
        Me.FileSystemWatcher2.SynchronizingObject = Me
        '
        'Show_Active_Only
        '
        Me.Show_Active_Only.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Show_Active_Only.AutoSize = True
        Me.Show_Active_Only.ForeColor = System.Drawing.Color.White
        Me.Show_Active_Only.Location = New System.Drawing.Point(526, 508)
        Me.Show_Active_Only.Name = "Show_Active_Only"
        Me.Show_Active_Only.Size = New System.Drawing.Size(177, 20)
        Me.Show_Active_Only.TabIndex = 51
        Me.Show_Active_Only.Text = "Show only Active Patients"
        Me.Show_Active_Only.UseVisualStyleBackColor = True
        '
        'Nb_Patients
        '
        Me.Nb_Patients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Nb_Patients.AutoSize = True
        Me.Nb_Patients.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Nb_Patients.ForeColor = System.Drawing.Color.White
        Me.Nb_Patients.Location = New System.Drawing.Point(4, 473)
        Me.Nb_Patients.Name = "Nb_Patients"
        Me.Nb_Patients.Size = New System.Drawing.Size(84, 16)
        Me.Nb_Patients.TabIndex = 53
        Me.Nb_Patients.Text = "100 Patients"
        '
        'HL7_Button
        '
        Me.HL7_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HL7_Button.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HL7_Button.BackColor = System.Drawing.Color.Red
        Me.HL7_Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HL7_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.HL7_Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.HL7_Button.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HL7_Button.Location = New System.Drawing.Point(738, 374)
        Me.HL7_Button.Name = "HL7_Button"
        Me.HL7_Button.Size = New System.Drawing.Size(110, 60)
        Me.HL7_Button.TabIndex = 54
        Me.HL7_Button.Text = "HL7 Errors"
        Me.HL7_Button.UseVisualStyleBackColor = False
        '
        'PrintCurrent_Btn2
        '
        Me.PrintCurrent_Btn2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintCurrent_Btn2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrintCurrent_Btn2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PrintCurrent_Btn2.BackgroundImage = CType(resources.GetObject("PrintCurrent_Btn2.BackgroundImage"), System.Drawing.Image)
        Me.PrintCurrent_Btn2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PrintCurrent_Btn2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PrintCurrent_Btn2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PrintCurrent_Btn2.Location = New System.Drawing.Point(738, 246)
        Me.PrintCurrent_Btn2.Name = "PrintCurrent_Btn2"
        Me.PrintCurrent_Btn2.Size = New System.Drawing.Size(110, 60)
        Me.PrintCurrent_Btn2.TabIndex = 50
        Me.PrintCurrent_Btn2.UseVisualStyleBackColor = False
        '
        'Printall_Btn
        '
        Me.Printall_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Printall_Btn.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Printall_Btn.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Printall_Btn.BackgroundImage = My.Resources.Resources.checklist
        Me.Printall_Btn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Printall_Btn.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Printall_Btn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Printall_Btn.Location = New System.Drawing.Point(738, 161)
        Me.Printall_Btn.Name = "Printall_Btn"
        Me.Printall_Btn.Size = New System.Drawing.Size(110, 60)
        Me.Printall_Btn.TabIndex = 48
        Me.Printall_Btn.UseVisualStyleBackColor = False
        '
        'Search_Button
        '
        Me.Search_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Search_Button.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Search_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Search_Button.BackgroundImage = CType(resources.GetObject("Search_Button.BackgroundImage"), System.Drawing.Image)
        Me.Search_Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Search_Button.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Search_Button.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Search_Button.Location = New System.Drawing.Point(738, 75)
        Me.Search_Button.Name = "Search_Button"
        Me.Search_Button.Size = New System.Drawing.Size(110, 60)
        Me.Search_Button.TabIndex = 46
        Me.Search_Button.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(707, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(157, 38)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(864, 544)
        Me.Controls.Add(Me.HL7_Button)
        Me.Controls.Add(Me.Nb_Patients)
        Me.Controls.Add(Me.Show_Active_Only)
        Me.Controls.Add(Me.PrintCurrent_Btn2)
        Me.Controls.Add(Me.Refresh_Btn)
        Me.Controls.Add(Me.Printall_Btn)
        Me.Controls.Add(Me.Exit_Button)
        Me.Controls.Add(Me.Search_Button)
        Me.Controls.Add(Me.Showall_button)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(880, 466)
        Me.Name = "Main"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zentaza Manual Print"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Suspend_Patient.ResumeLayout(False)
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EditButton As Button
    Friend WithEvents DeleteButton As Button
    Friend WithEvents NewButton As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents PrintCurrent_Btn As ToolStripButton
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents NewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Showall_button As Button
    Friend WithEvents SearchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Search_Button As Button
    Friend WithEvents Exit_Button As Button
    Friend WithEvents Printall_Btn As Button
    Friend WithEvents CalendarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Import_Data As ToolStripMenuItem
    Friend WithEvents Export_Data As ToolStripMenuItem
    Friend WithEvents FileSystemWatcher1 As IO.FileSystemWatcher
    Friend WithEvents OtherToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetSharingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LastName As DataGridViewTextBoxColumn
    Friend WithEvents FirstName As DataGridViewTextBoxColumn
    Friend WithEvents PatientID As DataGridViewTextBoxColumn
    Friend WithEvents BirthDate As DataGridViewTextBoxColumn
    Friend WithEvents IDNO As DataGridViewTextBoxColumn
    Friend WithEvents Facility As DataGridViewTextBoxColumn
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents Refresh_Btn As Button
    Friend WithEvents PostImportMaintenanceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents Suspend_Patient As ContextMenuStrip
    Friend WithEvents SuspendToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Column_Selection As ToolStripMenuItem
    Friend WithEvents MainScreen_ColSelect_ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PatientInfo_ColSelect_ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintSelectionScreenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NDCMassiveChangeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewLogsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EMARToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents PrintPatientListToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ConfirmDeliveryOfBlisterPacksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents eMAR_Pending_Timer As Timer
    Friend WithEvents DefineAdditionInfoTemplateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Auto_Logoff_Timer As Timer
    Friend WithEvents FileSystemWatcher2 As IO.FileSystemWatcher
    Friend WithEvents PrintCurrent_Btn2 As Button
    Friend WithEvents CustomExport_MenuItem As ToolStripMenuItem
    Friend WithEvents Show_Active_Only As CheckBox
    Friend WithEvents Nb_Patients As Label
    Friend WithEvents HL7_Button As Button
    Friend WithEvents ManageBeaconsToolStripMenuItem As ToolStripMenuItem
End Class
