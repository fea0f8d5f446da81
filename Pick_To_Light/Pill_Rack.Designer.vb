<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pill_Rack
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Lbl_Drawer = New System.Windows.Forms.Label()
        Me.Lbl_NDC = New System.Windows.Forms.Label()
        Me.Lbl_Name = New System.Windows.Forms.Label()
        Me.Lbl_Vacuum = New System.Windows.Forms.Label()
        Me.Lbl_Unit = New System.Windows.Forms.Label()
        Me.Lbl_Barcode = New System.Windows.Forms.Label()
        Me.Lbl_Batch = New System.Windows.Forms.Label()
        Me.Lbl_Expiry = New System.Windows.Forms.Label()
        Me.Lbl_Bottle = New System.Windows.Forms.Label()
        Me.Drawer_No = New System.Windows.Forms.ComboBox()
        Me.View_Btn = New System.Windows.Forms.Button()
        Me.NDC = New System.Windows.Forms.TextBox()
        Me.Med_Name = New System.Windows.Forms.Label()
        Me.Vacuum_Strength = New System.Windows.Forms.NumericUpDown()
        Me.Unit = New System.Windows.Forms.ComboBox()
        Me.Barcode = New System.Windows.Forms.TextBox()
        Me.Batch = New System.Windows.Forms.TextBox()
        Me.Expiry = New System.Windows.Forms.DateTimePicker()
        Me.Pill_Bottle = New System.Windows.Forms.TextBox()
        Me.Save_Btn = New System.Windows.Forms.Button()
        Me.Delete_Btn = New System.Windows.Forms.Button()
        Me.Close_Btn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Lbl_Drawer
        '
        Me.Lbl_Drawer.AutoSize = True
        Me.Lbl_Drawer.Location = New System.Drawing.Point(20, 22)
        Me.Lbl_Drawer.Name = "Lbl_Drawer"
        Me.Lbl_Drawer.TabIndex = 0
        Me.Lbl_Drawer.Text = "Drawer # :"
        '
        'Lbl_NDC
        '
        Me.Lbl_NDC.AutoSize = True
        Me.Lbl_NDC.Location = New System.Drawing.Point(20, 54)
        Me.Lbl_NDC.Name = "Lbl_NDC"
        Me.Lbl_NDC.TabIndex = 1
        Me.Lbl_NDC.Text = "NDC :"
        '
        'Lbl_Name
        '
        Me.Lbl_Name.AutoSize = True
        Me.Lbl_Name.Location = New System.Drawing.Point(20, 86)
        Me.Lbl_Name.Name = "Lbl_Name"
        Me.Lbl_Name.TabIndex = 2
        Me.Lbl_Name.Text = "Medication :"
        '
        'Lbl_Vacuum
        '
        Me.Lbl_Vacuum.AutoSize = True
        Me.Lbl_Vacuum.Location = New System.Drawing.Point(20, 118)
        Me.Lbl_Vacuum.Name = "Lbl_Vacuum"
        Me.Lbl_Vacuum.TabIndex = 3
        Me.Lbl_Vacuum.Text = "Vacuum Strength :"
        '
        'Lbl_Unit
        '
        Me.Lbl_Unit.AutoSize = True
        Me.Lbl_Unit.Location = New System.Drawing.Point(20, 150)
        Me.Lbl_Unit.Name = "Lbl_Unit"
        Me.Lbl_Unit.TabIndex = 4
        Me.Lbl_Unit.Text = "Full / Half :"
        '
        'Lbl_Barcode
        '
        Me.Lbl_Barcode.AutoSize = True
        Me.Lbl_Barcode.Location = New System.Drawing.Point(20, 182)
        Me.Lbl_Barcode.Name = "Lbl_Barcode"
        Me.Lbl_Barcode.TabIndex = 5
        Me.Lbl_Barcode.Text = "Drawer Barcode :"
        '
        'Lbl_Batch
        '
        Me.Lbl_Batch.AutoSize = True
        Me.Lbl_Batch.Location = New System.Drawing.Point(20, 214)
        Me.Lbl_Batch.Name = "Lbl_Batch"
        Me.Lbl_Batch.TabIndex = 6
        Me.Lbl_Batch.Text = "Batch :"
        '
        'Lbl_Expiry
        '
        Me.Lbl_Expiry.AutoSize = True
        Me.Lbl_Expiry.Location = New System.Drawing.Point(20, 246)
        Me.Lbl_Expiry.Name = "Lbl_Expiry"
        Me.Lbl_Expiry.TabIndex = 7
        Me.Lbl_Expiry.Text = "Expiry :"
        '
        'Lbl_Bottle
        '
        Me.Lbl_Bottle.AutoSize = True
        Me.Lbl_Bottle.Location = New System.Drawing.Point(20, 278)
        Me.Lbl_Bottle.Name = "Lbl_Bottle"
        Me.Lbl_Bottle.TabIndex = 8
        Me.Lbl_Bottle.Text = "Pill Bottle :"
        '
        'Drawer_No
        '
        Me.Drawer_No.Location = New System.Drawing.Point(140, 20)
        Me.Drawer_No.Name = "Drawer_No"
        Me.Drawer_No.Size = New System.Drawing.Size(80, 21)
        Me.Drawer_No.TabIndex = 9
        Me.Drawer_No.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'View_Btn
        '
        Me.View_Btn.Location = New System.Drawing.Point(230, 18)
        Me.View_Btn.Name = "View_Btn"
        Me.View_Btn.Size = New System.Drawing.Size(100, 25)
        Me.View_Btn.TabIndex = 10
        Me.View_Btn.Text = "View Rack"
        '
        'NDC
        '
        Me.NDC.Location = New System.Drawing.Point(140, 52)
        Me.NDC.Name = "NDC"
        Me.NDC.Size = New System.Drawing.Size(190, 20)
        Me.NDC.TabIndex = 11
        Me.NDC.MaxLength = 20
        '
        'Med_Name
        '
        Me.Med_Name.Location = New System.Drawing.Point(140, 84)
        Me.Med_Name.Name = "Med_Name"
        Me.Med_Name.Size = New System.Drawing.Size(300, 20)
        Me.Med_Name.TabIndex = 12
        '
        'Vacuum_Strength
        '
        Me.Vacuum_Strength.Location = New System.Drawing.Point(140, 116)
        Me.Vacuum_Strength.Name = "Vacuum_Strength"
        Me.Vacuum_Strength.Size = New System.Drawing.Size(60, 20)
        Me.Vacuum_Strength.TabIndex = 13
        Me.Vacuum_Strength.Minimum = 0
        Me.Vacuum_Strength.Maximum = 5
        Me.Vacuum_Strength.Value = 5
        '
        'Unit
        '
        Me.Unit.Location = New System.Drawing.Point(140, 148)
        Me.Unit.Name = "Unit"
        Me.Unit.Size = New System.Drawing.Size(60, 21)
        Me.Unit.TabIndex = 14
        Me.Unit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Barcode
        '
        Me.Barcode.Location = New System.Drawing.Point(140, 180)
        Me.Barcode.Name = "Barcode"
        Me.Barcode.Size = New System.Drawing.Size(190, 20)
        Me.Barcode.TabIndex = 15
        Me.Barcode.MaxLength = 50
        '
        'Batch
        '
        Me.Batch.Location = New System.Drawing.Point(140, 212)
        Me.Batch.Name = "Batch"
        Me.Batch.Size = New System.Drawing.Size(190, 20)
        Me.Batch.TabIndex = 16
        Me.Batch.MaxLength = 50
        '
        'Expiry
        '
        Me.Expiry.Location = New System.Drawing.Point(140, 244)
        Me.Expiry.Name = "Expiry"
        Me.Expiry.Size = New System.Drawing.Size(100, 20)
        Me.Expiry.TabIndex = 17
        Me.Expiry.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Expiry.CustomFormat = "MM/yyyy"
        '
        'Pill_Bottle
        '
        Me.Pill_Bottle.Location = New System.Drawing.Point(140, 276)
        Me.Pill_Bottle.Name = "Pill_Bottle"
        Me.Pill_Bottle.Size = New System.Drawing.Size(300, 20)
        Me.Pill_Bottle.TabIndex = 18
        Me.Pill_Bottle.MaxLength = 100
        '
        'Save_Btn
        '
        Me.Save_Btn.Location = New System.Drawing.Point(20, 320)
        Me.Save_Btn.Name = "Save_Btn"
        Me.Save_Btn.Size = New System.Drawing.Size(90, 28)
        Me.Save_Btn.TabIndex = 19
        Me.Save_Btn.Text = "Save"
        '
        'Delete_Btn
        '
        Me.Delete_Btn.Location = New System.Drawing.Point(120, 320)
        Me.Delete_Btn.Name = "Delete_Btn"
        Me.Delete_Btn.Size = New System.Drawing.Size(90, 28)
        Me.Delete_Btn.TabIndex = 20
        Me.Delete_Btn.Text = "Delete"
        '
        'Close_Btn
        '
        Me.Close_Btn.Location = New System.Drawing.Point(360, 320)
        Me.Close_Btn.Name = "Close_Btn"
        Me.Close_Btn.Size = New System.Drawing.Size(90, 28)
        Me.Close_Btn.TabIndex = 21
        Me.Close_Btn.Text = "Close"
        Me.Close_Btn.DialogResult = System.Windows.Forms.DialogResult.OK
        '
        'Pill_Rack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 365)
        Me.Controls.Add(Me.Lbl_Drawer)
        Me.Controls.Add(Me.Lbl_NDC)
        Me.Controls.Add(Me.Lbl_Name)
        Me.Controls.Add(Me.Lbl_Vacuum)
        Me.Controls.Add(Me.Lbl_Unit)
        Me.Controls.Add(Me.Lbl_Barcode)
        Me.Controls.Add(Me.Lbl_Batch)
        Me.Controls.Add(Me.Lbl_Expiry)
        Me.Controls.Add(Me.Lbl_Bottle)
        Me.Controls.Add(Me.Drawer_No)
        Me.Controls.Add(Me.View_Btn)
        Me.Controls.Add(Me.NDC)
        Me.Controls.Add(Me.Med_Name)
        Me.Controls.Add(Me.Vacuum_Strength)
        Me.Controls.Add(Me.Unit)
        Me.Controls.Add(Me.Barcode)
        Me.Controls.Add(Me.Batch)
        Me.Controls.Add(Me.Expiry)
        Me.Controls.Add(Me.Pill_Bottle)
        Me.Controls.Add(Me.Save_Btn)
        Me.Controls.Add(Me.Delete_Btn)
        Me.Controls.Add(Me.Close_Btn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Pill_Rack"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pill Rack Set-Up"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Lbl_Drawer As System.Windows.Forms.Label
    Friend WithEvents Lbl_NDC As System.Windows.Forms.Label
    Friend WithEvents Lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Lbl_Vacuum As System.Windows.Forms.Label
    Friend WithEvents Lbl_Unit As System.Windows.Forms.Label
    Friend WithEvents Lbl_Barcode As System.Windows.Forms.Label
    Friend WithEvents Lbl_Batch As System.Windows.Forms.Label
    Friend WithEvents Lbl_Expiry As System.Windows.Forms.Label
    Friend WithEvents Lbl_Bottle As System.Windows.Forms.Label
    Friend WithEvents Drawer_No As System.Windows.Forms.ComboBox
    Friend WithEvents View_Btn As System.Windows.Forms.Button
    Friend WithEvents NDC As System.Windows.Forms.TextBox
    Friend WithEvents Med_Name As System.Windows.Forms.Label
    Friend WithEvents Vacuum_Strength As System.Windows.Forms.NumericUpDown
    Friend WithEvents Unit As System.Windows.Forms.ComboBox
    Friend WithEvents Barcode As System.Windows.Forms.TextBox
    Friend WithEvents Batch As System.Windows.Forms.TextBox
    Friend WithEvents Expiry As System.Windows.Forms.DateTimePicker
    Friend WithEvents Pill_Bottle As System.Windows.Forms.TextBox
    Friend WithEvents Save_Btn As System.Windows.Forms.Button
    Friend WithEvents Delete_Btn As System.Windows.Forms.Button
    Friend WithEvents Close_Btn As System.Windows.Forms.Button
End Class
