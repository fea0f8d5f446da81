<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Update_Detail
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Cap_New_NDC = New System.Windows.Forms.Label()
        Me.New_NDC = New System.Windows.Forms.Label()
        Me.Cap_Upd_NDC = New System.Windows.Forms.Label()
        Me.Upd_NDC = New System.Windows.Forms.Label()
        Me.Cap_No_Touch = New System.Windows.Forms.Label()
        Me.No_Touch = New System.Windows.Forms.Label()
        Me.Cap_Del_NDC = New System.Windows.Forms.Label()
        Me.Del_NDC = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Cap_New_NDC
        '
        Me.Cap_New_NDC.AutoSize = True
        Me.Cap_New_NDC.Location = New System.Drawing.Point(20, 20)
        Me.Cap_New_NDC.Name = "Cap_New_NDC"
        Me.Cap_New_NDC.TabIndex = 0
        Me.Cap_New_NDC.Text = "New NDC's :"
        '
        'New_NDC
        '
        Me.New_NDC.AutoSize = True
        Me.New_NDC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.New_NDC.Location = New System.Drawing.Point(160, 20)
        Me.New_NDC.Name = "New_NDC"
        Me.New_NDC.TabIndex = 1
        Me.New_NDC.Text = "0"
        '
        'Cap_Upd_NDC
        '
        Me.Cap_Upd_NDC.AutoSize = True
        Me.Cap_Upd_NDC.Location = New System.Drawing.Point(20, 48)
        Me.Cap_Upd_NDC.Name = "Cap_Upd_NDC"
        Me.Cap_Upd_NDC.TabIndex = 2
        Me.Cap_Upd_NDC.Text = "Updated NDC's :"
        '
        'Upd_NDC
        '
        Me.Upd_NDC.AutoSize = True
        Me.Upd_NDC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Upd_NDC.Location = New System.Drawing.Point(160, 48)
        Me.Upd_NDC.Name = "Upd_NDC"
        Me.Upd_NDC.TabIndex = 3
        Me.Upd_NDC.Text = "0"
        '
        'Cap_No_Touch
        '
        Me.Cap_No_Touch.AutoSize = True
        Me.Cap_No_Touch.Location = New System.Drawing.Point(20, 76)
        Me.Cap_No_Touch.Name = "Cap_No_Touch"
        Me.Cap_No_Touch.TabIndex = 4
        Me.Cap_No_Touch.Text = "Unchanged NDC's :"
        '
        'No_Touch
        '
        Me.No_Touch.AutoSize = True
        Me.No_Touch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.No_Touch.Location = New System.Drawing.Point(160, 76)
        Me.No_Touch.Name = "No_Touch"
        Me.No_Touch.TabIndex = 5
        Me.No_Touch.Text = "0"
        '
        'Cap_Del_NDC
        '
        Me.Cap_Del_NDC.AutoSize = True
        Me.Cap_Del_NDC.Location = New System.Drawing.Point(20, 104)
        Me.Cap_Del_NDC.Name = "Cap_Del_NDC"
        Me.Cap_Del_NDC.TabIndex = 6
        Me.Cap_Del_NDC.Text = "Removed NDC's :"
        '
        'Del_NDC
        '
        Me.Del_NDC.AutoSize = True
        Me.Del_NDC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Del_NDC.Location = New System.Drawing.Point(160, 104)
        Me.Del_NDC.Name = "Del_NDC"
        Me.Del_NDC.TabIndex = 7
        Me.Del_NDC.Text = "0"
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(95, 140)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 8
        Me.OK_Button.Text = "Ok !"
        '
        'Update_Detail
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(264, 177)
        Me.Controls.Add(Me.Cap_New_NDC)
        Me.Controls.Add(Me.New_NDC)
        Me.Controls.Add(Me.Cap_Upd_NDC)
        Me.Controls.Add(Me.Upd_NDC)
        Me.Controls.Add(Me.Cap_No_Touch)
        Me.Controls.Add(Me.No_Touch)
        Me.Controls.Add(Me.Cap_Del_NDC)
        Me.Controls.Add(Me.Del_NDC)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Update_Detail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Master Drug Update Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cap_New_NDC As System.Windows.Forms.Label
    Friend WithEvents New_NDC As System.Windows.Forms.Label
    Friend WithEvents Cap_Upd_NDC As System.Windows.Forms.Label
    Friend WithEvents Upd_NDC As System.Windows.Forms.Label
    Friend WithEvents Cap_No_Touch As System.Windows.Forms.Label
    Friend WithEvents No_Touch As System.Windows.Forms.Label
    Friend WithEvents Cap_Del_NDC As System.Windows.Forms.Label
    Friend WithEvents Del_NDC As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
