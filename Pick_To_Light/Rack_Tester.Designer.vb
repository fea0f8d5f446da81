<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rack_Tester
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Drawer = New System.Windows.Forms.NumericUpDown()
        Me.Light_Btn = New System.Windows.Forms.Button()
        Me.Flash_All_Btn = New System.Windows.Forms.Button()
        Me.Stop_Btn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Drawer :"
        '
        'Drawer
        '
        Me.Drawer.Location = New System.Drawing.Point(90, 20)
        Me.Drawer.Name = "Drawer"
        Me.Drawer.Size = New System.Drawing.Size(70, 20)
        Me.Drawer.TabIndex = 1
        Me.Drawer.Minimum = 1
        Me.Drawer.Maximum = 234
        Me.Drawer.Value = 1
        '
        'Light_Btn
        '
        Me.Light_Btn.Location = New System.Drawing.Point(180, 16)
        Me.Light_Btn.Name = "Light_Btn"
        Me.Light_Btn.Size = New System.Drawing.Size(90, 28)
        Me.Light_Btn.TabIndex = 2
        Me.Light_Btn.Text = "Light"
        '
        'Flash_All_Btn
        '
        Me.Flash_All_Btn.Location = New System.Drawing.Point(20, 60)
        Me.Flash_All_Btn.Name = "Flash_All_Btn"
        Me.Flash_All_Btn.Size = New System.Drawing.Size(250, 28)
        Me.Flash_All_Btn.TabIndex = 3
        Me.Flash_All_Btn.Text = "Flash All Drawers"
        '
        'Stop_Btn
        '
        Me.Stop_Btn.Location = New System.Drawing.Point(20, 100)
        Me.Stop_Btn.Name = "Stop_Btn"
        Me.Stop_Btn.Size = New System.Drawing.Size(250, 28)
        Me.Stop_Btn.TabIndex = 4
        Me.Stop_Btn.Text = "Stop"
        '
        'Rack_Tester
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 170)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Drawer)
        Me.Controls.Add(Me.Light_Btn)
        Me.Controls.Add(Me.Flash_All_Btn)
        Me.Controls.Add(Me.Stop_Btn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Rack_Tester"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test Pill Rack"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Drawer As System.Windows.Forms.NumericUpDown
    Friend WithEvents Light_Btn As System.Windows.Forms.Button
    Friend WithEvents Flash_All_Btn As System.Windows.Forms.Button
    Friend WithEvents Stop_Btn As System.Windows.Forms.Button
End Class
