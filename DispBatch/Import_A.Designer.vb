<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Import_A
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Import_A))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Patient_DGV = New System.Windows.Forms.DataGridView()
        Me.Patient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Action = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Result = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frozen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Meds_DGV = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Drug_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Desc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Action2 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Result2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frozen2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PILL_NO2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Med_In_Import_Lbl = New System.Windows.Forms.Label()
        Me.Warning_Lst = New System.Windows.Forms.ComboBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Close_Button = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Meds_Not_in_Import_Lbl = New System.Windows.Forms.Label()
        Me.Other_Meds_DGV = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Action3 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Result3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PILL_NO3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Patient_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Meds_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Other_Meds_DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(12, 651)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(119, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Start Import !"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(929, 656)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Patient_DGV
        '
        Me.Patient_DGV.AllowUserToAddRows = False
        Me.Patient_DGV.AllowUserToDeleteRows = False
        Me.Patient_DGV.AllowUserToResizeColumns = False
        Me.Patient_DGV.AllowUserToResizeRows = False
        Me.Patient_DGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Patient_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Patient_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Patient, Me.Action, Me.Result, Me.Frozen, Me.IDNO})
        Me.Patient_DGV.Location = New System.Drawing.Point(12, 32)
        Me.Patient_DGV.MultiSelect = False
        Me.Patient_DGV.Name = "Patient_DGV"
        Me.Patient_DGV.ReadOnly = True
        Me.Patient_DGV.RowHeadersVisible = False
        Me.Patient_DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.Patient_DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Patient_DGV.ShowCellErrors = False
        Me.Patient_DGV.ShowEditingIcon = False
        Me.Patient_DGV.ShowRowErrors = False
        Me.Patient_DGV.Size = New System.Drawing.Size(346, 521)
        Me.Patient_DGV.TabIndex = 36
        Me.Patient_DGV.TabStop = False
        '
        'Patient
        '
        Me.Patient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Patient.Frozen = True
        Me.Patient.HeaderText = "Name"
        Me.Patient.Name = "Patient"
        Me.Patient.ReadOnly = True
        Me.Patient.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Patient.Width = 60
        '
        'Action
        '
        Me.Action.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Action.HeaderText = "Action"
        Me.Action.Name = "Action"
        Me.Action.ReadOnly = True
        Me.Action.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Action.Width = 43
        '
        'Result
        '
        Me.Result.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Result.HeaderText = "Result"
        Me.Result.Name = "Result"
        Me.Result.ReadOnly = True
        Me.Result.Width = 62
        '
        'Frozen
        '
        Me.Frozen.HeaderText = "Frozen"
        Me.Frozen.Name = "Frozen"
        Me.Frozen.ReadOnly = True
        Me.Frozen.Visible = False
        Me.Frozen.Width = 64
        '
        'IDNO
        '
        Me.IDNO.HeaderText = "IDNO"
        Me.IDNO.Name = "IDNO"
        Me.IDNO.ReadOnly = True
        Me.IDNO.Visible = False
        Me.IDNO.Width = 59
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Patient Information"
        '
        'Meds_DGV
        '
        Me.Meds_DGV.AllowUserToAddRows = False
        Me.Meds_DGV.AllowUserToDeleteRows = False
        Me.Meds_DGV.AllowUserToResizeColumns = False
        Me.Meds_DGV.AllowUserToResizeRows = False
        Me.Meds_DGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Meds_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Meds_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Drug_Name, Me.Desc, Me.Action2, Me.Result2, Me.Frozen2, Me.PILL_NO2})
        Me.Meds_DGV.Location = New System.Drawing.Point(399, 32)
        Me.Meds_DGV.MultiSelect = False
        Me.Meds_DGV.Name = "Meds_DGV"
        Me.Meds_DGV.ReadOnly = True
        Me.Meds_DGV.RowHeadersVisible = False
        Me.Meds_DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.Meds_DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Meds_DGV.ShowCellErrors = False
        Me.Meds_DGV.ShowEditingIcon = False
        Me.Meds_DGV.ShowRowErrors = False
        Me.Meds_DGV.Size = New System.Drawing.Size(597, 262)
        Me.Meds_DGV.TabIndex = 37
        Me.Meds_DGV.TabStop = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "RxNo"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 59
        '
        'Drug_Name
        '
        Me.Drug_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Drug_Name.HeaderText = "Drug Name"
        Me.Drug_Name.Name = "Drug_Name"
        Me.Drug_Name.ReadOnly = True
        Me.Drug_Name.Width = 86
        '
        'Desc
        '
        Me.Desc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Desc.HeaderText = "Description"
        Me.Desc.Name = "Desc"
        Me.Desc.ReadOnly = True
        '
        'Action2
        '
        Me.Action2.HeaderText = "Action"
        Me.Action2.Name = "Action2"
        Me.Action2.ReadOnly = True
        Me.Action2.ToolTipText = "Learn More...."
        Me.Action2.Width = 43
        '
        'Result2
        '
        Me.Result2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Result2.HeaderText = "Result"
        Me.Result2.Name = "Result2"
        Me.Result2.ReadOnly = True
        Me.Result2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Result2.Width = 62
        '
        'Frozen2
        '
        Me.Frozen2.HeaderText = "Frozen"
        Me.Frozen2.Name = "Frozen2"
        Me.Frozen2.ReadOnly = True
        Me.Frozen2.Visible = False
        Me.Frozen2.Width = 64
        '
        'PILL_NO2
        '
        Me.PILL_NO2.HeaderText = "PILL_NO"
        Me.PILL_NO2.Name = "PILL_NO2"
        Me.PILL_NO2.ReadOnly = True
        Me.PILL_NO2.Visible = False
        Me.PILL_NO2.Width = 76
        '
        'Med_In_Import_Lbl
        '
        Me.Med_In_Import_Lbl.AutoSize = True
        Me.Med_In_Import_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_In_Import_Lbl.Location = New System.Drawing.Point(396, 9)
        Me.Med_In_Import_Lbl.Name = "Med_In_Import_Lbl"
        Me.Med_In_Import_Lbl.Size = New System.Drawing.Size(139, 16)
        Me.Med_In_Import_Lbl.TabIndex = 38
        Me.Med_In_Import_Lbl.Text = "Meds in Import File"
        '
        'Warning_Lst
        '
        Me.Warning_Lst.FormattingEnabled = True
        Me.Warning_Lst.Location = New System.Drawing.Point(15, 600)
        Me.Warning_Lst.Name = "Warning_Lst"
        Me.Warning_Lst.Size = New System.Drawing.Size(981, 21)
        Me.Warning_Lst.TabIndex = 39
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 571)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(981, 23)
        Me.ProgressBar1.TabIndex = 40
        '
        'Close_Button
        '
        Me.Close_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Close_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Close_Button.Location = New System.Drawing.Point(461, 651)
        Me.Close_Button.Name = "Close_Button"
        Me.Close_Button.Size = New System.Drawing.Size(77, 32)
        Me.Close_Button.TabIndex = 41
        Me.Close_Button.Text = "Close"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(757, 639)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(108, 43)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 42
        Me.PictureBox2.TabStop = False
        '
        'Meds_Not_in_Import_Lbl
        '
        Me.Meds_Not_in_Import_Lbl.AutoSize = True
        Me.Meds_Not_in_Import_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Meds_Not_in_Import_Lbl.Location = New System.Drawing.Point(396, 319)
        Me.Meds_Not_in_Import_Lbl.Name = "Meds_Not_in_Import_Lbl"
        Me.Meds_Not_in_Import_Lbl.Size = New System.Drawing.Size(281, 16)
        Me.Meds_Not_in_Import_Lbl.TabIndex = 44
        Me.Meds_Not_in_Import_Lbl.Text = "Meds in Patient Profile not in Import File"
        '
        'Other_Meds_DGV
        '
        Me.Other_Meds_DGV.AllowUserToAddRows = False
        Me.Other_Meds_DGV.AllowUserToDeleteRows = False
        Me.Other_Meds_DGV.AllowUserToResizeColumns = False
        Me.Other_Meds_DGV.AllowUserToResizeRows = False
        Me.Other_Meds_DGV.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.Other_Meds_DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Other_Meds_DGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.Action3, Me.Result3, Me.DataGridViewTextBoxColumn6, Me.PILL_NO3})
        Me.Other_Meds_DGV.Location = New System.Drawing.Point(399, 342)
        Me.Other_Meds_DGV.MultiSelect = False
        Me.Other_Meds_DGV.Name = "Other_Meds_DGV"
        Me.Other_Meds_DGV.ReadOnly = True
        Me.Other_Meds_DGV.RowHeadersVisible = False
        Me.Other_Meds_DGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.Other_Meds_DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Other_Meds_DGV.ShowCellErrors = False
        Me.Other_Meds_DGV.ShowCellToolTips = False
        Me.Other_Meds_DGV.ShowEditingIcon = False
        Me.Other_Meds_DGV.ShowRowErrors = False
        Me.Other_Meds_DGV.Size = New System.Drawing.Size(597, 211)
        Me.Other_Meds_DGV.TabIndex = 43
        Me.Other_Meds_DGV.TabStop = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "RxNo"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.Width = 59
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Drug Name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 86
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'Action3
        '
        Me.Action3.HeaderText = "Action"
        Me.Action3.Name = "Action3"
        Me.Action3.ReadOnly = True
        Me.Action3.ToolTipText = "Learn More...."
        Me.Action3.Width = 43
        '
        'Result3
        '
        Me.Result3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Result3.HeaderText = "Result"
        Me.Result3.Name = "Result3"
        Me.Result3.ReadOnly = True
        Me.Result3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Result3.Width = 62
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Frozen"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn6.Width = 64
        '
        'PILL_NO3
        '
        Me.PILL_NO3.HeaderText = "PILL_NO"
        Me.PILL_NO3.Name = "PILL_NO3"
        Me.PILL_NO3.ReadOnly = True
        Me.PILL_NO3.Visible = False
        Me.PILL_NO3.Width = 76
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.UseFading = False
        '
        'Import_A
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1008, 691)
        Me.Controls.Add(Me.Meds_Not_in_Import_Lbl)
        Me.Controls.Add(Me.Other_Meds_DGV)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Close_Button)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Warning_Lst)
        Me.Controls.Add(Me.Med_In_Import_Lbl)
        Me.Controls.Add(Me.Meds_DGV)
        Me.Controls.Add(Me.Patient_DGV)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import_A"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import_A"
        Me.TopMost = True
        CType(Me.Patient_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Meds_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Other_Meds_DGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Patient_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Meds_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Med_In_Import_Lbl As System.Windows.Forms.Label
    Friend WithEvents Warning_Lst As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Close_Button As System.Windows.Forms.Button
    Friend WithEvents Patient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Action As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Result As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Frozen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Meds_Not_in_Import_Lbl As System.Windows.Forms.Label
    Friend WithEvents Other_Meds_DGV As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Action3 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Result3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PILL_NO3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Drug_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Desc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Action2 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Result2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Frozen2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PILL_NO2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
