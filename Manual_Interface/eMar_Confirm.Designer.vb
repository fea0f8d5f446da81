<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class eMAR_Confirm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(eMAR_Confirm))
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Delete_Clr_Button = New System.Windows.Forms.Button
        Me.Delete_Select_All_Button = New System.Windows.Forms.Button
        Me.DataGridView3 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sts = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PACK_ID2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Edn_Date3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FacID3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Delete_Pack_Search_TextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Delete_Execute = New System.Windows.Forms.Button
        Me.Delete_Msg = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Cancel_Clr_Btn = New System.Windows.Forms.Button
        Me.Cancel_Select_Btn = New System.Windows.Forms.Button
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.LTC2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Stats = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PACK_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.End_Date2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FacID2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Cancel_Pack_Search_TextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Dlv_Cancel_Btn = New System.Windows.Forms.Button
        Me.Cancel_Msg = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Clear = New System.Windows.Forms.Button
        Me.Select_All = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.LTC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.End_Date = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Start_Date = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Prt_Type = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Prt_Date = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Patient_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FacID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Guid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Check = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Confirm_Dlv_Btn = New System.Windows.Forms.Button
        Me.Confirm_Msg = New System.Windows.Forms.Label
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(878, 477)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 30)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.BackColor = System.Drawing.Color.Moccasin
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 477)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(797, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 51
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage1.Controls.Add(Me.Delete_Msg)
        Me.TabPage1.Controls.Add(Me.Delete_Execute)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Delete_Pack_Search_TextBox)
        Me.TabPage1.Controls.Add(Me.DataGridView3)
        Me.TabPage1.Controls.Add(Me.Delete_Select_All_Button)
        Me.TabPage1.Controls.Add(Me.Delete_Clr_Button)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1005, 443)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Delete Pack"
        '
        'Delete_Clr_Button
        '
        Me.Delete_Clr_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delete_Clr_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Delete_Clr_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_Clr_Button.Location = New System.Drawing.Point(806, 13)
        Me.Delete_Clr_Button.Name = "Delete_Clr_Button"
        Me.Delete_Clr_Button.Size = New System.Drawing.Size(75, 23)
        Me.Delete_Clr_Button.TabIndex = 14
        Me.Delete_Clr_Button.Text = "Clear"
        Me.Delete_Clr_Button.UseVisualStyleBackColor = False
        '
        'Delete_Select_All_Button
        '
        Me.Delete_Select_All_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delete_Select_All_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Delete_Select_All_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_Select_All_Button.Location = New System.Drawing.Point(806, 42)
        Me.Delete_Select_All_Button.Name = "Delete_Select_All_Button"
        Me.Delete_Select_All_Button.Size = New System.Drawing.Size(75, 23)
        Me.Delete_Select_All_Button.TabIndex = 15
        Me.Delete_Select_All_Button.Text = "Select All"
        Me.Delete_Select_All_Button.UseVisualStyleBackColor = False
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AllowUserToResizeColumns = False
        Me.DataGridView3.AllowUserToResizeRows = False
        Me.DataGridView3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn9, Me.FacID3, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn11, Me.Edn_Date3, Me.PACK_ID2, Me.Sts, Me.DataGridViewTextBoxColumn4})
        Me.DataGridView3.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Left
        Me.DataGridView3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.RowHeadersWidth = 25
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.ShowCellErrors = False
        Me.DataGridView3.ShowCellToolTips = False
        Me.DataGridView3.ShowEditingIcon = False
        Me.DataGridView3.ShowRowErrors = False
        Me.DataGridView3.Size = New System.Drawing.Size(783, 443)
        Me.DataGridView3.TabIndex = 13
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "LTC"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 52
        '
        'Sts
        '
        Me.Sts.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Sts.HeaderText = "Status"
        Me.Sts.Name = "Sts"
        Me.Sts.ReadOnly = True
        '
        'PACK_ID2
        '
        Me.PACK_ID2.HeaderText = "ID"
        Me.PACK_ID2.Name = "PACK_ID2"
        Me.PACK_ID2.ReadOnly = True
        Me.PACK_ID2.Width = 43
        '
        'Edn_Date3
        '
        Me.Edn_Date3.HeaderText = "End Date"
        Me.Edn_Date3.Name = "Edn_Date3"
        Me.Edn_Date3.ReadOnly = True
        Me.Edn_Date3.Width = 77
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Start Date"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.Width = 80
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 56
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Print_Date"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 82
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn10.FillWeight = 300.0!
        Me.DataGridViewTextBoxColumn10.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn10.Width = 60
        '
        'FacID3
        '
        Me.FacID3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FacID3.HeaderText = "Facility"
        Me.FacID3.Name = "FacID3"
        Me.FacID3.ReadOnly = True
        Me.FacID3.Width = 64
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = "Guid"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn2.FillWeight = 200.0!
        Me.DataGridViewCheckBoxColumn2.Frozen = True
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Select..."
        Me.DataGridViewCheckBoxColumn2.MinimumWidth = 15
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.ReadOnly = True
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn2.Width = 52
        '
        'Delete_Pack_Search_TextBox
        '
        Me.Delete_Pack_Search_TextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delete_Pack_Search_TextBox.Location = New System.Drawing.Point(806, 159)
        Me.Delete_Pack_Search_TextBox.Name = "Delete_Pack_Search_TextBox"
        Me.Delete_Pack_Search_TextBox.Size = New System.Drawing.Size(169, 20)
        Me.Delete_Pack_Search_TextBox.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(806, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Pack Search"
        '
        'Delete_Execute
        '
        Me.Delete_Execute.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delete_Execute.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Delete_Execute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_Execute.Location = New System.Drawing.Point(850, 237)
        Me.Delete_Execute.Name = "Delete_Execute"
        Me.Delete_Execute.Size = New System.Drawing.Size(100, 69)
        Me.Delete_Execute.TabIndex = 17
        Me.Delete_Execute.Text = "Delete Packs Permanently"
        Me.Delete_Execute.UseVisualStyleBackColor = False
        '
        'Delete_Msg
        '
        Me.Delete_Msg.AutoSize = True
        Me.Delete_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_Msg.Location = New System.Drawing.Point(800, 202)
        Me.Delete_Msg.Name = "Delete_Msg"
        Me.Delete_Msg.Size = New System.Drawing.Size(0, 15)
        Me.Delete_Msg.TabIndex = 18
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage4.Controls.Add(Me.Cancel_Msg)
        Me.TabPage4.Controls.Add(Me.Dlv_Cancel_Btn)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.Cancel_Pack_Search_TextBox)
        Me.TabPage4.Controls.Add(Me.DataGridView2)
        Me.TabPage4.Controls.Add(Me.Cancel_Select_Btn)
        Me.TabPage4.Controls.Add(Me.Cancel_Clr_Btn)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1005, 443)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Cancel Delivery"
        '
        'Cancel_Clr_Btn
        '
        Me.Cancel_Clr_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Clr_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Cancel_Clr_Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Clr_Btn.Location = New System.Drawing.Point(806, 13)
        Me.Cancel_Clr_Btn.Name = "Cancel_Clr_Btn"
        Me.Cancel_Clr_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Clr_Btn.TabIndex = 8
        Me.Cancel_Clr_Btn.Text = "Clear"
        Me.Cancel_Clr_Btn.UseVisualStyleBackColor = False
        '
        'Cancel_Select_Btn
        '
        Me.Cancel_Select_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Select_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Cancel_Select_Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Select_Btn.Location = New System.Drawing.Point(806, 42)
        Me.Cancel_Select_Btn.Name = "Cancel_Select_Btn"
        Me.Cancel_Select_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Select_Btn.TabIndex = 9
        Me.Cancel_Select_Btn.Text = "Select All"
        Me.Cancel_Select_Btn.UseVisualStyleBackColor = False
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.FacID2, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn3, Me.End_Date2, Me.PACK_ID, Me.Stats, Me.LTC2})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Left
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersWidth = 25
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.ShowCellErrors = False
        Me.DataGridView2.ShowCellToolTips = False
        Me.DataGridView2.ShowEditingIcon = False
        Me.DataGridView2.ShowRowErrors = False
        Me.DataGridView2.Size = New System.Drawing.Size(783, 437)
        Me.DataGridView2.TabIndex = 7
        '
        'LTC2
        '
        Me.LTC2.HeaderText = "LTC"
        Me.LTC2.Name = "LTC2"
        Me.LTC2.ReadOnly = True
        Me.LTC2.Visible = False
        Me.LTC2.Width = 52
        '
        'Stats
        '
        Me.Stats.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Stats.HeaderText = "Status"
        Me.Stats.Name = "Stats"
        Me.Stats.ReadOnly = True
        '
        'PACK_ID
        '
        Me.PACK_ID.HeaderText = "ID"
        Me.PACK_ID.Name = "PACK_ID"
        Me.PACK_ID.ReadOnly = True
        Me.PACK_ID.Width = 43
        '
        'End_Date2
        '
        Me.End_Date2.HeaderText = "End Date"
        Me.End_Date2.Name = "End_Date2"
        Me.End_Date2.ReadOnly = True
        Me.End_Date2.Width = 77
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Start Date"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 56
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Print_Date"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 82
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn2.FillWeight = 300.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.Width = 60
        '
        'FacID2
        '
        Me.FacID2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FacID2.HeaderText = "Facility"
        Me.FacID2.Name = "FacID2"
        Me.FacID2.ReadOnly = True
        Me.FacID2.Width = 64
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Guid"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.FillWeight = 200.0!
        Me.DataGridViewCheckBoxColumn1.Frozen = True
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Select..."
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 15
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn1.Width = 52
        '
        'Cancel_Pack_Search_TextBox
        '
        Me.Cancel_Pack_Search_TextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Pack_Search_TextBox.Location = New System.Drawing.Point(806, 159)
        Me.Cancel_Pack_Search_TextBox.Name = "Cancel_Pack_Search_TextBox"
        Me.Cancel_Pack_Search_TextBox.Size = New System.Drawing.Size(169, 20)
        Me.Cancel_Pack_Search_TextBox.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(806, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Pack Search"
        '
        'Dlv_Cancel_Btn
        '
        Me.Dlv_Cancel_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Dlv_Cancel_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Dlv_Cancel_Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dlv_Cancel_Btn.Location = New System.Drawing.Point(850, 237)
        Me.Dlv_Cancel_Btn.Name = "Dlv_Cancel_Btn"
        Me.Dlv_Cancel_Btn.Size = New System.Drawing.Size(100, 69)
        Me.Dlv_Cancel_Btn.TabIndex = 11
        Me.Dlv_Cancel_Btn.Text = "Cancel Delivery of Packs !"
        Me.Dlv_Cancel_Btn.UseVisualStyleBackColor = False
        '
        'Cancel_Msg
        '
        Me.Cancel_Msg.AutoSize = True
        Me.Cancel_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Msg.Location = New System.Drawing.Point(802, 195)
        Me.Cancel_Msg.Name = "Cancel_Msg"
        Me.Cancel_Msg.Size = New System.Drawing.Size(0, 15)
        Me.Cancel_Msg.TabIndex = 19
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightYellow
        Me.TabPage3.Controls.Add(Me.Confirm_Msg)
        Me.TabPage3.Controls.Add(Me.Confirm_Dlv_Btn)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.DataGridView1)
        Me.TabPage3.Controls.Add(Me.Select_All)
        Me.TabPage3.Controls.Add(Me.Clear)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1005, 443)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Packs to Confirm"
        '
        'Clear
        '
        Me.Clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clear.Location = New System.Drawing.Point(820, 13)
        Me.Clear.Name = "Clear"
        Me.Clear.Size = New System.Drawing.Size(75, 23)
        Me.Clear.TabIndex = 2
        Me.Clear.Text = "Clear"
        Me.Clear.UseVisualStyleBackColor = False
        '
        'Select_All
        '
        Me.Select_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Select_All.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Select_All.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Select_All.Location = New System.Drawing.Point(820, 42)
        Me.Select_All.Name = "Select_All"
        Me.Select_All.Size = New System.Drawing.Size(75, 23)
        Me.Select_All.TabIndex = 3
        Me.Select_All.Text = "Select All"
        Me.Select_All.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Check, Me.Guid, Me.FacID, Me.Patient_Name, Me.Prt_Date, Me.Prt_Type, Me.Start_Date, Me.End_Date, Me.ID, Me.Status, Me.LTC})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 25
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(783, 437)
        Me.DataGridView1.TabIndex = 1
        '
        'LTC
        '
        Me.LTC.HeaderText = "LTC"
        Me.LTC.Name = "LTC"
        Me.LTC.ReadOnly = True
        Me.LTC.Visible = False
        Me.LTC.Width = 52
        '
        'Status
        '
        Me.Status.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Width = 43
        '
        'End_Date
        '
        Me.End_Date.HeaderText = "End Date"
        Me.End_Date.Name = "End_Date"
        Me.End_Date.ReadOnly = True
        Me.End_Date.Width = 77
        '
        'Start_Date
        '
        Me.Start_Date.HeaderText = "Start Date"
        Me.Start_Date.Name = "Start_Date"
        Me.Start_Date.ReadOnly = True
        Me.Start_Date.Width = 80
        '
        'Prt_Type
        '
        Me.Prt_Type.HeaderText = "Type"
        Me.Prt_Type.Name = "Prt_Type"
        Me.Prt_Type.ReadOnly = True
        Me.Prt_Type.Width = 56
        '
        'Prt_Date
        '
        Me.Prt_Date.HeaderText = "Print_Date"
        Me.Prt_Date.Name = "Prt_Date"
        Me.Prt_Date.ReadOnly = True
        Me.Prt_Date.Width = 82
        '
        'Patient_Name
        '
        Me.Patient_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Patient_Name.FillWeight = 300.0!
        Me.Patient_Name.HeaderText = "Name"
        Me.Patient_Name.Name = "Patient_Name"
        Me.Patient_Name.ReadOnly = True
        Me.Patient_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Patient_Name.Width = 60
        '
        'FacID
        '
        Me.FacID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FacID.HeaderText = "Facility"
        Me.FacID.Name = "FacID"
        Me.FacID.ReadOnly = True
        Me.FacID.Width = 64
        '
        'Guid
        '
        Me.Guid.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Guid.HeaderText = "Guid"
        Me.Guid.Name = "Guid"
        Me.Guid.ReadOnly = True
        Me.Guid.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Guid.Visible = False
        '
        'Check
        '
        Me.Check.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Check.FillWeight = 200.0!
        Me.Check.Frozen = True
        Me.Check.HeaderText = "Select..."
        Me.Check.MinimumWidth = 15
        Me.Check.Name = "Check"
        Me.Check.ReadOnly = True
        Me.Check.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Check.Width = 52
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(820, 134)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(169, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(820, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Pack Search"
        '
        'Confirm_Dlv_Btn
        '
        Me.Confirm_Dlv_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Confirm_Dlv_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Confirm_Dlv_Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Confirm_Dlv_Btn.Location = New System.Drawing.Point(856, 237)
        Me.Confirm_Dlv_Btn.Name = "Confirm_Dlv_Btn"
        Me.Confirm_Dlv_Btn.Size = New System.Drawing.Size(100, 69)
        Me.Confirm_Dlv_Btn.TabIndex = 5
        Me.Confirm_Dlv_Btn.Text = "Confirm Delivery of Packs !"
        Me.Confirm_Dlv_Btn.UseVisualStyleBackColor = False
        '
        'Confirm_Msg
        '
        Me.Confirm_Msg.AutoSize = True
        Me.Confirm_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Confirm_Msg.Location = New System.Drawing.Point(817, 157)
        Me.Confirm_Msg.Name = "Confirm_Msg"
        Me.Confirm_Msg.Size = New System.Drawing.Size(0, 15)
        Me.Confirm_Msg.TabIndex = 20
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.Controls.Add(Me.TabPage4)
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(1013, 469)
        Me.TabControl.TabIndex = 68
        '
        'eMAR_Confirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1013, 526)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(880, 542)
        Me.Name = "eMAR_Confirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Packs Process"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Delete_Msg As System.Windows.Forms.Label
    Friend WithEvents Delete_Execute As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Delete_Pack_Search_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FacID3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Edn_Date3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PACK_ID2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Delete_Select_All_Button As System.Windows.Forms.Button
    Friend WithEvents Delete_Clr_Button As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Cancel_Msg As System.Windows.Forms.Label
    Friend WithEvents Dlv_Cancel_Btn As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Cancel_Pack_Search_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FacID2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents End_Date2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PACK_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Stats As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LTC2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cancel_Select_Btn As System.Windows.Forms.Button
    Friend WithEvents Cancel_Clr_Btn As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Confirm_Msg As System.Windows.Forms.Label
    Friend WithEvents Confirm_Dlv_Btn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Guid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FacID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Patient_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Prt_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Prt_Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Start_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents End_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LTC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Select_All As System.Windows.Forms.Button
    Friend WithEvents Clear As System.Windows.Forms.Button
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
End Class
