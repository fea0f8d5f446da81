<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pump_Status_Dlg
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Pump_Connected = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Pump_Answer = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Pump_State = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pump :"
        '
        'Pump_Connected
        '
        Me.Pump_Connected.AutoSize = True
        Me.Pump_Connected.Location = New System.Drawing.Point(110, 20)
        Me.Pump_Connected.Name = "Pump_Connected"
        Me.Pump_Connected.TabIndex = 1
        Me.Pump_Connected.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Answer :"
        '
        'Pump_Answer
        '
        Me.Pump_Answer.AutoSize = True
        Me.Pump_Answer.Location = New System.Drawing.Point(110, 50)
        Me.Pump_Answer.Name = "Pump_Answer"
        Me.Pump_Answer.TabIndex = 3
        Me.Pump_Answer.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "State :"
        '
        'Pump_State
        '
        Me.Pump_State.AutoSize = True
        Me.Pump_State.Location = New System.Drawing.Point(110, 80)
        Me.Pump_State.Name = "Pump_State"
        Me.Pump_State.TabIndex = 5
        Me.Pump_State.Text = ""
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(200, 125)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(80, 28)
        Me.OK_Button.TabIndex = 6
        Me.OK_Button.Text = "OK"
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        '
        'Pump_Status_Dlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 170)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Pump_Connected)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Pump_Answer)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Pump_State)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Pump_Status_Dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vacuum Pump Status"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pump_Connected As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Pump_Answer As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Pump_State As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
