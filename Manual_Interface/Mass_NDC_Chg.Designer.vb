<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mass_NDC_Chg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mass_NDC_Chg))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Check = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IDNO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Process = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CSA_Schedule = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Med_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DESC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Clear = New System.Windows.Forms.Button
        Me.Select_All = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Apply = New System.Windows.Forms.Button
        Me.Lookup = New System.Windows.Forms.Button
        Me.Search_Button = New System.Windows.Forms.Button
        Me.Clr_Search = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Check, Me.IDNO, Me.Process, Me.CSA_Schedule, Me.Med_Name, Me.DESC})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(12, 2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(703, 443)
        Me.DataGridView1.TabIndex = 1
        '
        'Check
        '
        Me.Check.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Check.FillWeight = 200.0!
        Me.Check.HeaderText = ""
        Me.Check.Name = "Check"
        Me.Check.ReadOnly = True
        Me.Check.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Check.Width = 5
        '
        'IDNO
        '
        Me.IDNO.HeaderText = "IDNO"
        Me.IDNO.Name = "IDNO"
        Me.IDNO.ReadOnly = True
        Me.IDNO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.IDNO.Visible = False
        Me.IDNO.Width = 40
        '
        'Process
        '
        Me.Process.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Process.HeaderText = "Patient"
        Me.Process.Name = "Process"
        Me.Process.ReadOnly = True
        Me.Process.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Process.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Process.Width = 46
        '
        'CSA_Schedule
        '
        Me.CSA_Schedule.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CSA_Schedule.HeaderText = "Rx No"
        Me.CSA_Schedule.MinimumWidth = 15
        Me.CSA_Schedule.Name = "CSA_Schedule"
        Me.CSA_Schedule.ReadOnly = True
        Me.CSA_Schedule.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CSA_Schedule.Width = 62
        '
        'Med_Name
        '
        Me.Med_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Med_Name.FillWeight = 300.0!
        Me.Med_Name.HeaderText = "Med Name"
        Me.Med_Name.Name = "Med_Name"
        Me.Med_Name.ReadOnly = True
        Me.Med_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Med_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Med_Name.Width = 65
        '
        'DESC
        '
        Me.DESC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DESC.HeaderText = "Description"
        Me.DESC.Name = "DESC"
        Me.DESC.ReadOnly = True
        Me.DESC.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Clear
        '
        Me.Clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clear.Location = New System.Drawing.Point(817, 12)
        Me.Clear.Name = "Clear"
        Me.Clear.Size = New System.Drawing.Size(75, 23)
        Me.Clear.TabIndex = 2
        Me.Clear.Text = "Clear"
        Me.Clear.UseVisualStyleBackColor = True
        '
        'Select_All
        '
        Me.Select_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Select_All.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Select_All.Location = New System.Drawing.Point(817, 51)
        Me.Select_All.Name = "Select_All"
        Me.Select_All.Size = New System.Drawing.Size(75, 23)
        Me.Select_All.TabIndex = 3
        Me.Select_All.Text = "Select All"
        Me.Select_All.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(825, 469)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.BackColor = System.Drawing.Color.Moccasin
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 465)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(705, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 51
        '
        'Apply
        '
        Me.Apply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Apply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Apply.Location = New System.Drawing.Point(817, 421)
        Me.Apply.Name = "Apply"
        Me.Apply.Size = New System.Drawing.Size(75, 34)
        Me.Apply.TabIndex = 52
        Me.Apply.Text = "Apply Update"
        Me.Apply.UseVisualStyleBackColor = True
        '
        'Lookup
        '
        Me.Lookup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lookup.Location = New System.Drawing.Point(809, 336)
        Me.Lookup.Name = "Lookup"
        Me.Lookup.Size = New System.Drawing.Size(83, 52)
        Me.Lookup.TabIndex = 54
        Me.Lookup.Text = "Select Replacement Med"
        '
        'Search_Button
        '
        Me.Search_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Search_Button.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Search_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Search_Button.Image = CType(resources.GetObject("Search_Button.Image"), System.Drawing.Image)
        Me.Search_Button.Location = New System.Drawing.Point(759, 122)
        Me.Search_Button.Name = "Search_Button"
        Me.Search_Button.Size = New System.Drawing.Size(133, 107)
        Me.Search_Button.TabIndex = 47
        Me.Search_Button.Text = "NDC Search"
        Me.Search_Button.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Search_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.Search_Button.UseVisualStyleBackColor = True
        '
        'Clr_Search
        '
        Me.Clr_Search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clr_Search.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Clr_Search.Location = New System.Drawing.Point(801, 235)
        Me.Clr_Search.Name = "Clr_Search"
        Me.Clr_Search.Size = New System.Drawing.Size(91, 37)
        Me.Clr_Search.TabIndex = 55
        Me.Clr_Search.Text = "Clear Search Results"
        Me.Clr_Search.UseVisualStyleBackColor = True
        '
        'Mass_NDC_Chg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(904, 504)
        Me.Controls.Add(Me.Clr_Search)
        Me.Controls.Add(Me.Lookup)
        Me.Controls.Add(Me.Apply)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Search_Button)
        Me.Controls.Add(Me.Select_All)
        Me.Controls.Add(Me.Clear)
        Me.Controls.Add(Me.DataGridView1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(920, 542)
        Me.Name = "Mass_NDC_Chg"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NDC Massive Change"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Clear As System.Windows.Forms.Button
    Friend WithEvents Select_All As System.Windows.Forms.Button
    Friend WithEvents Search_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Apply As System.Windows.Forms.Button
    Friend WithEvents Lookup As System.Windows.Forms.Button
    Friend WithEvents Check As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IDNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Process As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CSA_Schedule As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Med_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Clr_Search As System.Windows.Forms.Button
End Class
