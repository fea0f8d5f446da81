<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Backups_Error_Dlg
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Err1 = New System.Windows.Forms.Label()
        Me.Err5 = New System.Windows.Forms.Label()
        Me.Err4 = New System.Windows.Forms.Label()
        Me.Err3 = New System.Windows.Forms.Label()
        Me.Err2 = New System.Windows.Forms.Label()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Err6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(389, 289)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(191, 39)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Adjust Backup Settings"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(19, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(649, 23)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Some Errors were detected in the Backup Settings :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Err1
        '
        Me.Err1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Err1.ForeColor = System.Drawing.Color.Red
        Me.Err1.Location = New System.Drawing.Point(42, 64)
        Me.Err1.Name = "Err1"
        Me.Err1.Size = New System.Drawing.Size(903, 23)
        Me.Err1.TabIndex = 14
        Me.Err1.Text = "Some Errors were detected in the Backup Settings :"
        Me.Err1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Err5
        '
        Me.Err5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Err5.ForeColor = System.Drawing.Color.Red
        Me.Err5.Location = New System.Drawing.Point(42, 200)
        Me.Err5.Name = "Err5"
        Me.Err5.Size = New System.Drawing.Size(899, 23)
        Me.Err5.TabIndex = 18
        Me.Err5.Text = "Some Errors were detected in the Backup Settings :"
        Me.Err5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Err4
        '
        Me.Err4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Err4.ForeColor = System.Drawing.Color.Red
        Me.Err4.Location = New System.Drawing.Point(42, 164)
        Me.Err4.Name = "Err4"
        Me.Err4.Size = New System.Drawing.Size(903, 23)
        Me.Err4.TabIndex = 19
        Me.Err4.Text = "Some Errors were detected in the Backup Settings :"
        Me.Err4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Err3
        '
        Me.Err3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Err3.ForeColor = System.Drawing.Color.Red
        Me.Err3.Location = New System.Drawing.Point(42, 130)
        Me.Err3.Name = "Err3"
        Me.Err3.Size = New System.Drawing.Size(891, 23)
        Me.Err3.TabIndex = 20
        Me.Err3.Text = "Some Errors were detected in the Backup Settings :"
        Me.Err3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Err2
        '
        Me.Err2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Err2.ForeColor = System.Drawing.Color.Red
        Me.Err2.Location = New System.Drawing.Point(42, 96)
        Me.Err2.Name = "Err2"
        Me.Err2.Size = New System.Drawing.Size(891, 23)
        Me.Err2.TabIndex = 21
        Me.Err2.Text = "Some Errors were detected in the Backup Settings :"
        Me.Err2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(878, 313)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 23
        Me.Cancel_Button.Text = "Close"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Err6
        '
        Me.Err6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Err6.ForeColor = System.Drawing.Color.Red
        Me.Err6.Location = New System.Drawing.Point(42, 236)
        Me.Err6.Name = "Err6"
        Me.Err6.Size = New System.Drawing.Size(899, 23)
        Me.Err6.TabIndex = 24
        Me.Err6.Text = "Some Errors were detected in the Backup Settings :"
        Me.Err6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Backups_Error_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(953, 344)
        Me.Controls.Add(Me.Err6)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Err2)
        Me.Controls.Add(Me.Err3)
        Me.Controls.Add(Me.Err4)
        Me.Controls.Add(Me.Err5)
        Me.Controls.Add(Me.Err1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Backups_Error_Dlg"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Backup Settings Error"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Err1 As System.Windows.Forms.Label
    Friend WithEvents Err5 As System.Windows.Forms.Label
    Friend WithEvents Err4 As System.Windows.Forms.Label
    Friend WithEvents Err3 As System.Windows.Forms.Label
    Friend WithEvents Err2 As System.Windows.Forms.Label
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Err6 As Label
End Class
