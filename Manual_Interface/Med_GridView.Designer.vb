<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Med_GridView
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.OK_Button = New System.Windows.Forms.Button
        Me.DataGrid1 = New System.Windows.Forms.DataGridView
        Me.RxNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Med_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Med_Desc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Instr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PM = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ev = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Bd = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Location = New System.Drawing.Point(401, 280)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(90, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Close"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.AllowUserToResizeColumns = False
        Me.DataGrid1.AllowUserToResizeRows = False
        Me.DataGrid1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RxNo, Me.Med_Name, Me.Med_Desc, Me.Instr, Me.AM, Me.PM, Me.Ev, Me.Bd})
        Me.DataGrid1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGrid1.Location = New System.Drawing.Point(0, 0)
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
        Me.DataGrid1.Size = New System.Drawing.Size(912, 260)
        Me.DataGrid1.TabIndex = 97
        Me.DataGrid1.TabStop = False
        '
        'RxNo
        '
        Me.RxNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.RxNo.HeaderText = "RxNo"
        Me.RxNo.Name = "RxNo"
        Me.RxNo.ReadOnly = True
        Me.RxNo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RxNo.Width = 63
        '
        'Med_Name
        '
        Me.Med_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Med_Name.DefaultCellStyle = DataGridViewCellStyle2
        Me.Med_Name.HeaderText = "Name                      "
        Me.Med_Name.Name = "Med_Name"
        Me.Med_Name.ReadOnly = True
        Me.Med_Name.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Med_Name.Width = 152
        '
        'Med_Desc
        '
        Me.Med_Desc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Med_Desc.DefaultCellStyle = DataGridViewCellStyle3
        Me.Med_Desc.HeaderText = "Description                       "
        Me.Med_Desc.Name = "Med_Desc"
        Me.Med_Desc.ReadOnly = True
        Me.Med_Desc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Med_Desc.Width = 188
        '
        'Instr
        '
        Me.Instr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Instr.DefaultCellStyle = DataGridViewCellStyle4
        Me.Instr.HeaderText = "Instr"
        Me.Instr.Name = "Instr"
        Me.Instr.ReadOnly = True
        Me.Instr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'AM
        '
        Me.AM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.AM.DefaultCellStyle = DataGridViewCellStyle5
        Me.AM.HeaderText = "Mo"
        Me.AM.Name = "AM"
        Me.AM.ReadOnly = True
        Me.AM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AM.Width = 49
        '
        'PM
        '
        Me.PM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.PM.DefaultCellStyle = DataGridViewCellStyle6
        Me.PM.HeaderText = "Nn"
        Me.PM.Name = "PM"
        Me.PM.ReadOnly = True
        Me.PM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PM.Width = 48
        '
        'Ev
        '
        Me.Ev.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Ev.DefaultCellStyle = DataGridViewCellStyle7
        Me.Ev.HeaderText = "Ev"
        Me.Ev.Name = "Ev"
        Me.Ev.ReadOnly = True
        Me.Ev.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Ev.Width = 47
        '
        'Bd
        '
        Me.Bd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Bd.DefaultCellStyle = DataGridViewCellStyle8
        Me.Bd.HeaderText = "Bd"
        Me.Bd.Name = "Bd"
        Me.Bd.ReadOnly = True
        Me.Bd.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Bd.Width = 47
        '
        'Med_GridView
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(912, 315)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Med_GridView"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Medication Grid View"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents RxNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Med_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Med_Desc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Instr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Bd As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
