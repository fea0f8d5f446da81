Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Export_B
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
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Backup_Dtl = New System.Windows.Forms.Label
        Me.Backup_Success = New System.Windows.Forms.Label
        Me.Backup_Error = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(152, 271)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(270, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Export in progress... please wait."
        '
        'Backup_Dtl
        '
        Me.Backup_Dtl.AutoSize = True
        Me.Backup_Dtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Dtl.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Backup_Dtl.Location = New System.Drawing.Point(12, 80)
        Me.Backup_Dtl.Name = "Backup_Dtl"
        Me.Backup_Dtl.Size = New System.Drawing.Size(263, 18)
        Me.Backup_Dtl.TabIndex = 2
        Me.Backup_Dtl.Text = "Backup in progress... please wait."
        '
        'Backup_Success
        '
        Me.Backup_Success.AutoSize = True
        Me.Backup_Success.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Success.ForeColor = System.Drawing.Color.Green
        Me.Backup_Success.Location = New System.Drawing.Point(107, 226)
        Me.Backup_Success.Name = "Backup_Success"
        Me.Backup_Success.Size = New System.Drawing.Size(164, 20)
        Me.Backup_Success.TabIndex = 3
        Me.Backup_Success.Text = "Export Successful !"
        '
        'Backup_Error
        '
        Me.Backup_Error.AutoSize = True
        Me.Backup_Error.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Error.ForeColor = System.Drawing.Color.Red
        Me.Backup_Error.Location = New System.Drawing.Point(69, 195)
        Me.Backup_Error.Name = "Backup_Error"
        Me.Backup_Error.Size = New System.Drawing.Size(239, 20)
        Me.Backup_Error.TabIndex = 4
        Me.Backup_Error.Text = "Error Creating the Export file"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 141)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(410, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 5
        '
        'Export_B
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 315)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Backup_Error)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Backup_Success)
        Me.Controls.Add(Me.Backup_Dtl)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Export_B"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Backup Dialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Backup_Dtl As System.Windows.Forms.Label
    Friend WithEvents Backup_Success As System.Windows.Forms.Label
    Friend WithEvents Backup_Error As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As ProgressBar
End Class
