<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Conversion_Zentaza_Error_Dlg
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.P_Line = New System.Windows.Forms.DataGridView()
        Me.Field = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.ErrNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Severity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Error_Msg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Field_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.F_Line = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.M_Line = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.View_Mode = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Prt_Report = New System.Windows.Forms.Button()
        CType(Me.P_Line, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.F_Line, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.M_Line, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Location = New System.Drawing.Point(493, 532)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'P_Line
        '
        Me.P_Line.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.P_Line.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Field})
        Me.P_Line.Location = New System.Drawing.Point(12, 240)
        Me.P_Line.Name = "P_Line"
        Me.P_Line.Size = New System.Drawing.Size(1032, 44)
        Me.P_Line.TabIndex = 1
        '
        'Field
        '
        Me.Field.HeaderText = "Field_Name"
        Me.Field.Name = "Field"
        Me.Field.ReadOnly = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ErrNo, Me.Severity, Me.Error_Msg, Me.Field_Name})
        Me.DataGridView2.Location = New System.Drawing.Point(12, 40)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(1032, 175)
        Me.DataGridView2.TabIndex = 2
        '
        'ErrNo
        '
        Me.ErrNo.HeaderText = "ErrNo"
        Me.ErrNo.Name = "ErrNo"
        Me.ErrNo.Visible = False
        '
        'Severity
        '
        Me.Severity.HeaderText = "Severity"
        Me.Severity.Name = "Severity"
        '
        'Error_Msg
        '
        Me.Error_Msg.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Error_Msg.HeaderText = "Message"
        Me.Error_Msg.Name = "Error_Msg"
        Me.Error_Msg.ReadOnly = True
        Me.Error_Msg.Width = 75
        '
        'Field_Name
        '
        Me.Field_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Field_Name.HeaderText = "Field_Name"
        Me.Field_Name.Name = "Field_Name"
        Me.Field_Name.ReadOnly = True
        Me.Field_Name.Width = 88
        '
        'F_Line
        '
        Me.F_Line.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.F_Line.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.F_Line.Location = New System.Drawing.Point(12, 327)
        Me.F_Line.Name = "F_Line"
        Me.F_Line.Size = New System.Drawing.Size(1032, 66)
        Me.F_Line.TabIndex = 3
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Field_Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'M_Line
        '
        Me.M_Line.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.M_Line.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2})
        Me.M_Line.Location = New System.Drawing.Point(15, 438)
        Me.M_Line.Name = "M_Line"
        Me.M_Line.Size = New System.Drawing.Size(1032, 66)
        Me.M_Line.TabIndex = 4
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Field_Name"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 218)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Pharmacy Information"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 304)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Patient Information"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 415)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 20)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Medication Information"
        '
        'View_Mode
        '
        Me.View_Mode.FormattingEnabled = True
        Me.View_Mode.Items.AddRange(New Object() {"Show Errors only", "Show Warning and Errors", "Show All Messages"})
        Me.View_Mode.Location = New System.Drawing.Point(906, 7)
        Me.View_Mode.Name = "View_Mode"
        Me.View_Mode.Size = New System.Drawing.Size(138, 21)
        Me.View_Mode.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(859, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "View :"
        '
        'Prt_Report
        '
        Me.Prt_Report.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Prt_Report.Location = New System.Drawing.Point(673, 7)
        Me.Prt_Report.Name = "Prt_Report"
        Me.Prt_Report.Size = New System.Drawing.Size(116, 23)
        Me.Prt_Report.TabIndex = 10
        Me.Prt_Report.Text = "Print_Report"
        Me.Prt_Report.UseVisualStyleBackColor = False
        '
        'Conversion_Zentaza_Error_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1059, 567)
        Me.Controls.Add(Me.Prt_Report)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.View_Mode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.M_Line)
        Me.Controls.Add(Me.F_Line)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.P_Line)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Conversion_Zentaza_Error_Dlg"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Conversion Error"
        CType(Me.P_Line, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.F_Line, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.M_Line, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents P_Line As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Field As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents F_Line As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents M_Line As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents View_Mode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Prt_Report As System.Windows.Forms.Button
    Friend WithEvents ErrNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Severity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Error_Msg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Field_Name As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
