<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class View_Logs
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.IDNOS = New System.Windows.Forms.Label()
        Me.Font_Less = New System.Windows.Forms.Button()
        Me.Font_Plus = New System.Windows.Forms.Button()
        Me.Filter_Clear = New System.Windows.Forms.Button()
        Me.Filter_Box = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.LASTNAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FIRSTNAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BIRTHDATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FACILITY_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ADRESS1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ADRESS2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(927, 570)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Close"
        '
        'IDNOS
        '
        Me.IDNOS.AutoSize = True
        Me.IDNOS.Location = New System.Drawing.Point(931, 586)
        Me.IDNOS.Name = "IDNOS"
        Me.IDNOS.Size = New System.Drawing.Size(41, 13)
        Me.IDNOS.TabIndex = 79
        Me.IDNOS.Text = "IDNOS"
        Me.IDNOS.Visible = False
        '
        'Font_Less
        '
        Me.Font_Less.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Font_Less.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Font_Less.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Font_Less.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Font_Less.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Font_Less.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Font_Less.Location = New System.Drawing.Point(971, 1)
        Me.Font_Less.Name = "Font_Less"
        Me.Font_Less.Size = New System.Drawing.Size(23, 39)
        Me.Font_Less.TabIndex = 109
        Me.Font_Less.Text = "A"
        Me.Font_Less.UseVisualStyleBackColor = False
        '
        'Font_Plus
        '
        Me.Font_Plus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Font_Plus.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Font_Plus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Font_Plus.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Font_Plus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Font_Plus.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Font_Plus.Location = New System.Drawing.Point(936, 1)
        Me.Font_Plus.Name = "Font_Plus"
        Me.Font_Plus.Size = New System.Drawing.Size(29, 39)
        Me.Font_Plus.TabIndex = 108
        Me.Font_Plus.Text = "A"
        Me.Font_Plus.UseVisualStyleBackColor = False
        '
        'Filter_Clear
        '
        Me.Filter_Clear.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Filter_Clear.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Filter_Clear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Filter_Clear.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Filter_Clear.Location = New System.Drawing.Point(325, 11)
        Me.Filter_Clear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Filter_Clear.Name = "Filter_Clear"
        Me.Filter_Clear.Size = New System.Drawing.Size(65, 25)
        Me.Filter_Clear.TabIndex = 107
        Me.Filter_Clear.Text = "Clear"
        Me.Filter_Clear.UseVisualStyleBackColor = False
        Me.Filter_Clear.Visible = False
        '
        'Filter_Box
        '
        Me.Filter_Box.Location = New System.Drawing.Point(59, 12)
        Me.Filter_Box.Name = "Filter_Box"
        Me.Filter_Box.Size = New System.Drawing.Size(250, 20)
        Me.Filter_Box.TabIndex = 106
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 105
        Me.Label1.Text = "Filter :"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.LightYellow
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LASTNAME, Me.FIRSTNAME, Me.PID, Me.BIRTHDATE, Me.IDNO, Me.FACILITY_ID, Me.ADRESS1, Me.ADRESS2})
        Me.DataGridView2.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.Location = New System.Drawing.Point(3, 40)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView2.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView2.RowTemplate.ReadOnly = True
        Me.DataGridView2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(1002, 514)
        Me.DataGridView2.TabIndex = 103
        Me.DataGridView2.Tag = ""
        '
        'LASTNAME
        '
        Me.LASTNAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LASTNAME.DataPropertyName = "LASTNAME"
        Me.LASTNAME.FillWeight = 150.0!
        Me.LASTNAME.HeaderText = "Date / Time"
        Me.LASTNAME.Name = "LASTNAME"
        Me.LASTNAME.ReadOnly = True
        Me.LASTNAME.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LASTNAME.Width = 89
        '
        'FIRSTNAME
        '
        Me.FIRSTNAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FIRSTNAME.DataPropertyName = "FIRSTNAME"
        Me.FIRSTNAME.HeaderText = "Config "
        Me.FIRSTNAME.Name = "FIRSTNAME"
        Me.FIRSTNAME.ReadOnly = True
        Me.FIRSTNAME.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FIRSTNAME.Width = 65
        '
        'PID
        '
        Me.PID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PID.DataPropertyName = "PID"
        Me.PID.HeaderText = "User ID"
        Me.PID.Name = "PID"
        Me.PID.ReadOnly = True
        Me.PID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PID.Width = 68
        '
        'BIRTHDATE
        '
        Me.BIRTHDATE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.BIRTHDATE.DataPropertyName = "BIRTHDATE"
        Me.BIRTHDATE.HeaderText = "Component"
        Me.BIRTHDATE.Name = "BIRTHDATE"
        Me.BIRTHDATE.ReadOnly = True
        Me.BIRTHDATE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.BIRTHDATE.Width = 86
        '
        'IDNO
        '
        Me.IDNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.IDNO.DataPropertyName = "IDNO"
        Me.IDNO.HeaderText = "Sub Component"
        Me.IDNO.Name = "IDNO"
        Me.IDNO.ReadOnly = True
        Me.IDNO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.IDNO.Width = 99
        '
        'FACILITY_ID
        '
        Me.FACILITY_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FACILITY_ID.DataPropertyName = "FACILITY_ID"
        Me.FACILITY_ID.HeaderText = "Field Name"
        Me.FACILITY_ID.Name = "FACILITY_ID"
        Me.FACILITY_ID.ReadOnly = True
        Me.FACILITY_ID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FACILITY_ID.Width = 78
        '
        'ADRESS1
        '
        Me.ADRESS1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ADRESS1.DataPropertyName = "ADRESS1"
        Me.ADRESS1.HeaderText = "Old Value"
        Me.ADRESS1.Name = "ADRESS1"
        Me.ADRESS1.ReadOnly = True
        Me.ADRESS1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ADRESS1.Width = 72
        '
        'ADRESS2
        '
        Me.ADRESS2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ADRESS2.DataPropertyName = "ADRESS2"
        Me.ADRESS2.HeaderText = "New Value"
        Me.ADRESS2.Name = "ADRESS2"
        Me.ADRESS2.ReadOnly = True
        Me.ADRESS2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ADRESS2.Width = 78
        '
        'View_Logs
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 605)
        Me.Controls.Add(Me.Font_Less)
        Me.Controls.Add(Me.Font_Plus)
        Me.Controls.Add(Me.Filter_Clear)
        Me.Controls.Add(Me.Filter_Box)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.IDNOS)
        Me.Controls.Add(Me.OK_Button)
        Me.MinimizeBox = False
        Me.Name = "View_Logs"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Logs"
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents IDNOS As System.Windows.Forms.Label
    Friend WithEvents Font_Less As System.Windows.Forms.Button
    Friend WithEvents Font_Plus As System.Windows.Forms.Button
    Friend WithEvents Filter_Clear As System.Windows.Forms.Button
    Friend WithEvents Filter_Box As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents LASTNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FIRSTNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BIRTHDATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FACILITY_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ADRESS1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ADRESS2 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
