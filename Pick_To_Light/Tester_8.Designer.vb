<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tester_8
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Only_1_Btn = New System.Windows.Forms.Button()
        Me.One_By_One_Btn = New System.Windows.Forms.Button()
        Me.Random_Btn = New System.Windows.Forms.Button()
        Me.All_Colors_Btn = New System.Windows.Forms.Button()
        Me.Cyan_Btn = New System.Windows.Forms.Button()
        Me.Stop_Btn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Only_1_Btn
        '
        Me.Only_1_Btn.Location = New System.Drawing.Point(20, 15)
        Me.Only_1_Btn.Name = "Only_1_Btn"
        Me.Only_1_Btn.Size = New System.Drawing.Size(160, 30)
        Me.Only_1_Btn.TabIndex = 0
        Me.Only_1_Btn.Text = "Only 1"
        '
        'One_By_One_Btn
        '
        Me.One_By_One_Btn.Location = New System.Drawing.Point(20, 55)
        Me.One_By_One_Btn.Name = "One_By_One_Btn"
        Me.One_By_One_Btn.Size = New System.Drawing.Size(160, 30)
        Me.One_By_One_Btn.TabIndex = 1
        Me.One_By_One_Btn.Text = "One by One"
        '
        'Random_Btn
        '
        Me.Random_Btn.Location = New System.Drawing.Point(20, 95)
        Me.Random_Btn.Name = "Random_Btn"
        Me.Random_Btn.Size = New System.Drawing.Size(160, 30)
        Me.Random_Btn.TabIndex = 2
        Me.Random_Btn.Text = "Random Blink"
        '
        'All_Colors_Btn
        '
        Me.All_Colors_Btn.Location = New System.Drawing.Point(20, 135)
        Me.All_Colors_Btn.Name = "All_Colors_Btn"
        Me.All_Colors_Btn.Size = New System.Drawing.Size(160, 30)
        Me.All_Colors_Btn.TabIndex = 3
        Me.All_Colors_Btn.Text = "All Colors"
        '
        'Cyan_Btn
        '
        Me.Cyan_Btn.Location = New System.Drawing.Point(20, 175)
        Me.Cyan_Btn.Name = "Cyan_Btn"
        Me.Cyan_Btn.Size = New System.Drawing.Size(160, 30)
        Me.Cyan_Btn.TabIndex = 4
        Me.Cyan_Btn.Text = "Cyan Blink"
        '
        'Stop_Btn
        '
        Me.Stop_Btn.Location = New System.Drawing.Point(20, 215)
        Me.Stop_Btn.Name = "Stop_Btn"
        Me.Stop_Btn.Size = New System.Drawing.Size(160, 30)
        Me.Stop_Btn.TabIndex = 5
        Me.Stop_Btn.Text = "Stop"
        '
        'Tester_8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(200, 255)
        Me.Controls.Add(Me.Only_1_Btn)
        Me.Controls.Add(Me.One_By_One_Btn)
        Me.Controls.Add(Me.Random_Btn)
        Me.Controls.Add(Me.All_Colors_Btn)
        Me.Controls.Add(Me.Cyan_Btn)
        Me.Controls.Add(Me.Stop_Btn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tester_8"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test 32 Cells Board"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Only_1_Btn As System.Windows.Forms.Button
    Friend WithEvents One_By_One_Btn As System.Windows.Forms.Button
    Friend WithEvents Random_Btn As System.Windows.Forms.Button
    Friend WithEvents All_Colors_Btn As System.Windows.Forms.Button
    Friend WithEvents Cyan_Btn As System.Windows.Forms.Button
    Friend WithEvents Stop_Btn As System.Windows.Forms.Button
End Class
