<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class License_Details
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.License_No = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Validation = New System.Windows.Forms.Label()
        Me.Duration = New System.Windows.Forms.Label()
        Me.License_Status = New System.Windows.Forms.Label()
        Me.Acquired_Date = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Date_Range = New System.Windows.Forms.Label()
        Me.WS_ID = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Events = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Signoff_EULA = New System.Windows.Forms.Button()
        Me.Signoff_BAA = New System.Windows.Forms.Button()
        Me.BAA_Signature = New System.Windows.Forms.Label()
        Me.BAA_Accepted_From = New System.Windows.Forms.Label()
        Me.BAA_Accepted = New System.Windows.Forms.Label()
        Me.BAA_Signature_Lbl = New System.Windows.Forms.Label()
        Me.BAA_Accepted_From_Lbl = New System.Windows.Forms.Label()
        Me.BAA_Accepted_Txt = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Signature = New System.Windows.Forms.Label()
        Me.Accepted_From = New System.Windows.Forms.Label()
        Me.Accepted = New System.Windows.Forms.Label()
        Me.Signature_Lbl = New System.Windows.Forms.Label()
        Me.Accepted_From_lbl = New System.Windows.Forms.Label()
        Me.Accepted_Lbl = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Reset_EULA = New System.Windows.Forms.Button()
        Me.Reset_BAA = New System.Windows.Forms.Button()
        Me.Send_New_Request = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(467, 590)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        '
        'License_No
        '
        Me.License_No.AutoSize = True
        Me.License_No.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.License_No.ForeColor = System.Drawing.Color.Blue
        Me.License_No.Location = New System.Drawing.Point(12, 544)
        Me.License_No.Name = "License_No"
        Me.License_No.Size = New System.Drawing.Size(128, 16)
        Me.License_No.TabIndex = 76
        Me.License_No.Text = "Not Yet Assigned"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(12, 513)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 16)
        Me.Label19.TabIndex = 75
        Me.Label19.Text = "License No :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Duration"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Validation"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 16)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Status"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 16)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Acquired Date"
        '
        'Validation
        '
        Me.Validation.AutoSize = True
        Me.Validation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Validation.ForeColor = System.Drawing.Color.Blue
        Me.Validation.Location = New System.Drawing.Point(137, 76)
        Me.Validation.Name = "Validation"
        Me.Validation.Size = New System.Drawing.Size(128, 16)
        Me.Validation.TabIndex = 89
        Me.Validation.Text = "Not Yet Assigned"
        '
        'Duration
        '
        Me.Duration.AutoSize = True
        Me.Duration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Duration.ForeColor = System.Drawing.Color.Blue
        Me.Duration.Location = New System.Drawing.Point(137, 102)
        Me.Duration.Name = "Duration"
        Me.Duration.Size = New System.Drawing.Size(128, 16)
        Me.Duration.TabIndex = 90
        Me.Duration.Text = "Not Yet Assigned"
        '
        'License_Status
        '
        Me.License_Status.AutoSize = True
        Me.License_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.License_Status.ForeColor = System.Drawing.Color.Blue
        Me.License_Status.Location = New System.Drawing.Point(137, 129)
        Me.License_Status.Name = "License_Status"
        Me.License_Status.Size = New System.Drawing.Size(128, 16)
        Me.License_Status.TabIndex = 91
        Me.License_Status.Text = "Not Yet Assigned"
        '
        'Acquired_Date
        '
        Me.Acquired_Date.AutoSize = True
        Me.Acquired_Date.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Acquired_Date.ForeColor = System.Drawing.Color.Blue
        Me.Acquired_Date.Location = New System.Drawing.Point(137, 154)
        Me.Acquired_Date.Name = "Acquired_Date"
        Me.Acquired_Date.Size = New System.Drawing.Size(128, 16)
        Me.Acquired_Date.TabIndex = 92
        Me.Acquired_Date.Text = "Not Yet Assigned"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 16)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Date Range"
        '
        'Date_Range
        '
        Me.Date_Range.AutoSize = True
        Me.Date_Range.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date_Range.ForeColor = System.Drawing.Color.Blue
        Me.Date_Range.Location = New System.Drawing.Point(137, 48)
        Me.Date_Range.Name = "Date_Range"
        Me.Date_Range.Size = New System.Drawing.Size(128, 16)
        Me.Date_Range.TabIndex = 94
        Me.Date_Range.Text = "Not Yet Assigned"
        '
        'WS_ID
        '
        Me.WS_ID.AutoSize = True
        Me.WS_ID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WS_ID.ForeColor = System.Drawing.Color.Blue
        Me.WS_ID.Location = New System.Drawing.Point(137, 23)
        Me.WS_ID.Name = "WS_ID"
        Me.WS_ID.Size = New System.Drawing.Size(119, 16)
        Me.WS_ID.TabIndex = 96
        Me.WS_ID.Text = "WorkStation ID :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 16)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "WorkStation ID :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(568, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 16)
        Me.Label7.TabIndex = 97
        Me.Label7.Text = "License Validation Path :"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time, Me.Events})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(571, 28)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(537, 588)
        Me.DataGridView1.TabIndex = 98
        '
        'Time
        '
        Me.Time.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.Width = 55
        '
        'Events
        '
        Me.Events.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Events.HeaderText = "Events"
        Me.Events.Name = "Events"
        '
        'Signoff_EULA
        '
        Me.Signoff_EULA.Location = New System.Drawing.Point(263, 197)
        Me.Signoff_EULA.Name = "Signoff_EULA"
        Me.Signoff_EULA.Size = New System.Drawing.Size(110, 31)
        Me.Signoff_EULA.TabIndex = 132
        Me.Signoff_EULA.Text = "Confirm Sign-off"
        Me.Signoff_EULA.UseVisualStyleBackColor = True
        '
        'Signoff_BAA
        '
        Me.Signoff_BAA.Location = New System.Drawing.Point(263, 328)
        Me.Signoff_BAA.Name = "Signoff_BAA"
        Me.Signoff_BAA.Size = New System.Drawing.Size(110, 31)
        Me.Signoff_BAA.TabIndex = 131
        Me.Signoff_BAA.Text = "Confirm Sign-off"
        Me.Signoff_BAA.UseVisualStyleBackColor = True
        '
        'BAA_Signature
        '
        Me.BAA_Signature.AutoSize = True
        Me.BAA_Signature.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAA_Signature.ForeColor = System.Drawing.Color.Blue
        Me.BAA_Signature.Location = New System.Drawing.Point(137, 413)
        Me.BAA_Signature.Name = "BAA_Signature"
        Me.BAA_Signature.Size = New System.Drawing.Size(128, 16)
        Me.BAA_Signature.TabIndex = 130
        Me.BAA_Signature.Text = "Not Yet Assigned"
        '
        'BAA_Accepted_From
        '
        Me.BAA_Accepted_From.AutoSize = True
        Me.BAA_Accepted_From.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAA_Accepted_From.ForeColor = System.Drawing.Color.Blue
        Me.BAA_Accepted_From.Location = New System.Drawing.Point(137, 388)
        Me.BAA_Accepted_From.Name = "BAA_Accepted_From"
        Me.BAA_Accepted_From.Size = New System.Drawing.Size(128, 16)
        Me.BAA_Accepted_From.TabIndex = 129
        Me.BAA_Accepted_From.Text = "Not Yet Assigned"
        '
        'BAA_Accepted
        '
        Me.BAA_Accepted.AutoSize = True
        Me.BAA_Accepted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAA_Accepted.ForeColor = System.Drawing.Color.Blue
        Me.BAA_Accepted.Location = New System.Drawing.Point(137, 363)
        Me.BAA_Accepted.Name = "BAA_Accepted"
        Me.BAA_Accepted.Size = New System.Drawing.Size(128, 16)
        Me.BAA_Accepted.TabIndex = 128
        Me.BAA_Accepted.Text = "Not Yet Assigned"
        '
        'BAA_Signature_Lbl
        '
        Me.BAA_Signature_Lbl.AutoSize = True
        Me.BAA_Signature_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAA_Signature_Lbl.Location = New System.Drawing.Point(12, 413)
        Me.BAA_Signature_Lbl.Name = "BAA_Signature_Lbl"
        Me.BAA_Signature_Lbl.Size = New System.Drawing.Size(71, 16)
        Me.BAA_Signature_Lbl.TabIndex = 127
        Me.BAA_Signature_Lbl.Text = "Signature :"
        '
        'BAA_Accepted_From_Lbl
        '
        Me.BAA_Accepted_From_Lbl.AutoSize = True
        Me.BAA_Accepted_From_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAA_Accepted_From_Lbl.Location = New System.Drawing.Point(12, 388)
        Me.BAA_Accepted_From_Lbl.Name = "BAA_Accepted_From_Lbl"
        Me.BAA_Accepted_From_Lbl.Size = New System.Drawing.Size(119, 16)
        Me.BAA_Accepted_From_Lbl.TabIndex = 126
        Me.BAA_Accepted_From_Lbl.Text = "From Workstation :"
        '
        'BAA_Accepted_Txt
        '
        Me.BAA_Accepted_Txt.AutoSize = True
        Me.BAA_Accepted_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAA_Accepted_Txt.Location = New System.Drawing.Point(12, 363)
        Me.BAA_Accepted_Txt.Name = "BAA_Accepted_Txt"
        Me.BAA_Accepted_Txt.Size = New System.Drawing.Size(76, 16)
        Me.BAA_Accepted_Txt.TabIndex = 125
        Me.BAA_Accepted_Txt.Text = "Accepted ?"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(12, 335)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(231, 16)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "Business Associate Agreement :"
        '
        'Signature
        '
        Me.Signature.AutoSize = True
        Me.Signature.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Signature.ForeColor = System.Drawing.Color.Blue
        Me.Signature.Location = New System.Drawing.Point(137, 282)
        Me.Signature.Name = "Signature"
        Me.Signature.Size = New System.Drawing.Size(128, 16)
        Me.Signature.TabIndex = 123
        Me.Signature.Text = "Not Yet Assigned"
        '
        'Accepted_From
        '
        Me.Accepted_From.AutoSize = True
        Me.Accepted_From.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accepted_From.ForeColor = System.Drawing.Color.Blue
        Me.Accepted_From.Location = New System.Drawing.Point(137, 257)
        Me.Accepted_From.Name = "Accepted_From"
        Me.Accepted_From.Size = New System.Drawing.Size(128, 16)
        Me.Accepted_From.TabIndex = 122
        Me.Accepted_From.Text = "Not Yet Assigned"
        '
        'Accepted
        '
        Me.Accepted.AutoSize = True
        Me.Accepted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accepted.ForeColor = System.Drawing.Color.Blue
        Me.Accepted.Location = New System.Drawing.Point(137, 232)
        Me.Accepted.Name = "Accepted"
        Me.Accepted.Size = New System.Drawing.Size(128, 16)
        Me.Accepted.TabIndex = 121
        Me.Accepted.Text = "Not Yet Assigned"
        '
        'Signature_Lbl
        '
        Me.Signature_Lbl.AutoSize = True
        Me.Signature_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Signature_Lbl.Location = New System.Drawing.Point(12, 282)
        Me.Signature_Lbl.Name = "Signature_Lbl"
        Me.Signature_Lbl.Size = New System.Drawing.Size(71, 16)
        Me.Signature_Lbl.TabIndex = 120
        Me.Signature_Lbl.Text = "Signature :"
        '
        'Accepted_From_lbl
        '
        Me.Accepted_From_lbl.AutoSize = True
        Me.Accepted_From_lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accepted_From_lbl.Location = New System.Drawing.Point(12, 257)
        Me.Accepted_From_lbl.Name = "Accepted_From_lbl"
        Me.Accepted_From_lbl.Size = New System.Drawing.Size(119, 16)
        Me.Accepted_From_lbl.TabIndex = 119
        Me.Accepted_From_lbl.Text = "From Workstation :"
        '
        'Accepted_Lbl
        '
        Me.Accepted_Lbl.AutoSize = True
        Me.Accepted_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accepted_Lbl.Location = New System.Drawing.Point(12, 232)
        Me.Accepted_Lbl.Name = "Accepted_Lbl"
        Me.Accepted_Lbl.Size = New System.Drawing.Size(76, 16)
        Me.Accepted_Lbl.TabIndex = 118
        Me.Accepted_Lbl.Text = "Accepted ?"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(218, 16)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "End-User License Agreement :"
        '
        'Reset_EULA
        '
        Me.Reset_EULA.Location = New System.Drawing.Point(455, 197)
        Me.Reset_EULA.Name = "Reset_EULA"
        Me.Reset_EULA.Size = New System.Drawing.Size(110, 31)
        Me.Reset_EULA.TabIndex = 133
        Me.Reset_EULA.Text = "Reset Sign-off"
        Me.Reset_EULA.UseVisualStyleBackColor = True
        '
        'Reset_BAA
        '
        Me.Reset_BAA.Location = New System.Drawing.Point(455, 328)
        Me.Reset_BAA.Name = "Reset_BAA"
        Me.Reset_BAA.Size = New System.Drawing.Size(110, 31)
        Me.Reset_BAA.TabIndex = 134
        Me.Reset_BAA.Text = "Reset Sign-off"
        Me.Reset_BAA.UseVisualStyleBackColor = True
        '
        'Send_New_Request
        '
        Me.Send_New_Request.Location = New System.Drawing.Point(226, 498)
        Me.Send_New_Request.Name = "Send_New_Request"
        Me.Send_New_Request.Size = New System.Drawing.Size(161, 31)
        Me.Send_New_Request.TabIndex = 135
        Me.Send_New_Request.Text = "Send New License Request"
        Me.Send_New_Request.UseVisualStyleBackColor = True
        '
        'License_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1120, 628)
        Me.Controls.Add(Me.Send_New_Request)
        Me.Controls.Add(Me.Reset_BAA)
        Me.Controls.Add(Me.Reset_EULA)
        Me.Controls.Add(Me.Signoff_EULA)
        Me.Controls.Add(Me.Signoff_BAA)
        Me.Controls.Add(Me.BAA_Signature)
        Me.Controls.Add(Me.BAA_Accepted_From)
        Me.Controls.Add(Me.BAA_Accepted)
        Me.Controls.Add(Me.BAA_Signature_Lbl)
        Me.Controls.Add(Me.BAA_Accepted_From_Lbl)
        Me.Controls.Add(Me.BAA_Accepted_Txt)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Signature)
        Me.Controls.Add(Me.Accepted_From)
        Me.Controls.Add(Me.Accepted)
        Me.Controls.Add(Me.Signature_Lbl)
        Me.Controls.Add(Me.Accepted_From_lbl)
        Me.Controls.Add(Me.Accepted_Lbl)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.WS_ID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Date_Range)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Acquired_Date)
        Me.Controls.Add(Me.License_Status)
        Me.Controls.Add(Me.Duration)
        Me.Controls.Add(Me.Validation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.License_No)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label19)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "License_Details"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "License Details"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents License_No As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Validation As System.Windows.Forms.Label
    Friend WithEvents License_Status As System.Windows.Forms.Label
    Friend WithEvents Duration As System.Windows.Forms.Label
    Friend WithEvents Acquired_Date As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Date_Range As System.Windows.Forms.Label
    Friend WithEvents WS_ID As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Events As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Signoff_EULA As System.Windows.Forms.Button
    Friend WithEvents Signoff_BAA As System.Windows.Forms.Button
    Friend WithEvents BAA_Signature As System.Windows.Forms.Label
    Friend WithEvents BAA_Accepted_From As System.Windows.Forms.Label
    Friend WithEvents BAA_Accepted As System.Windows.Forms.Label
    Friend WithEvents BAA_Signature_Lbl As System.Windows.Forms.Label
    Friend WithEvents BAA_Accepted_From_Lbl As System.Windows.Forms.Label
    Friend WithEvents BAA_Accepted_Txt As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Accepted_Lbl As System.Windows.Forms.Label
    Friend WithEvents Accepted_From_lbl As System.Windows.Forms.Label
    Friend WithEvents Signature_Lbl As System.Windows.Forms.Label
    Friend WithEvents Accepted As System.Windows.Forms.Label
    Friend WithEvents Accepted_From As System.Windows.Forms.Label
    Friend WithEvents Signature As System.Windows.Forms.Label
    Friend WithEvents Reset_EULA As System.Windows.Forms.Button
    Friend WithEvents Reset_BAA As System.Windows.Forms.Button
    Friend WithEvents Send_New_Request As System.Windows.Forms.Button
End Class
