<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Backup_Table_Progress = New System.Windows.Forms.ProgressBar()
        Me.Table_Progress_Lbl = New System.Windows.Forms.Label()
        Me.DB_Backup_Progressbar = New System.Windows.Forms.ProgressBar()
        Me.DB_Backup_Lbl = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Backup_Error = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Backup_Success = New System.Windows.Forms.Label()
        Me.Backup_Dtl = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Backup_Estimate_Lbl = New System.Windows.Forms.Label()
        Me.Backup_Speed_Lbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Backup_Table_Progress
        '
        Me.Backup_Table_Progress.Location = New System.Drawing.Point(16, 250)
        Me.Backup_Table_Progress.Name = "Backup_Table_Progress"
        Me.Backup_Table_Progress.Size = New System.Drawing.Size(605, 23)
        Me.Backup_Table_Progress.Step = 1
        Me.Backup_Table_Progress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.Backup_Table_Progress.TabIndex = 19
        '
        'Table_Progress_Lbl
        '
        Me.Table_Progress_Lbl.AutoSize = True
        Me.Table_Progress_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Table_Progress_Lbl.Location = New System.Drawing.Point(16, 227)
        Me.Table_Progress_Lbl.Name = "Table_Progress_Lbl"
        Me.Table_Progress_Lbl.Size = New System.Drawing.Size(129, 20)
        Me.Table_Progress_Lbl.TabIndex = 18
        Me.Table_Progress_Lbl.Text = "Table Progress"
        '
        'DB_Backup_Progressbar
        '
        Me.DB_Backup_Progressbar.Location = New System.Drawing.Point(16, 183)
        Me.DB_Backup_Progressbar.Name = "DB_Backup_Progressbar"
        Me.DB_Backup_Progressbar.Size = New System.Drawing.Size(605, 23)
        Me.DB_Backup_Progressbar.Step = 1
        Me.DB_Backup_Progressbar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.DB_Backup_Progressbar.TabIndex = 17
        '
        'DB_Backup_Lbl
        '
        Me.DB_Backup_Lbl.AutoSize = True
        Me.DB_Backup_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_Backup_Lbl.Location = New System.Drawing.Point(16, 160)
        Me.DB_Backup_Lbl.Name = "DB_Backup_Lbl"
        Me.DB_Backup_Lbl.Size = New System.Drawing.Size(278, 20)
        Me.DB_Backup_Lbl.TabIndex = 16
        Me.DB_Backup_Lbl.Text = "Backup in progress... please wait."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 104)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(605, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 15
        '
        'Backup_Error
        '
        Me.Backup_Error.AutoSize = True
        Me.Backup_Error.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Error.ForeColor = System.Drawing.Color.Red
        Me.Backup_Error.Location = New System.Drawing.Point(187, 348)
        Me.Backup_Error.Name = "Backup_Error"
        Me.Backup_Error.Size = New System.Drawing.Size(277, 20)
        Me.Backup_Error.TabIndex = 14
        Me.Backup_Error.Text = "Error Creating the Backup Zip file"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(279, 415)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 10
        Me.OK_Button.Text = "OK"
        '
        'Backup_Success
        '
        Me.Backup_Success.AutoSize = True
        Me.Backup_Success.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Success.ForeColor = System.Drawing.Color.Green
        Me.Backup_Success.Location = New System.Drawing.Point(227, 368)
        Me.Backup_Success.Name = "Backup_Success"
        Me.Backup_Success.Size = New System.Drawing.Size(172, 20)
        Me.Backup_Success.TabIndex = 13
        Me.Backup_Success.Text = "Backup Successful !"
        '
        'Backup_Dtl
        '
        Me.Backup_Dtl.AutoSize = True
        Me.Backup_Dtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Dtl.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Backup_Dtl.Location = New System.Drawing.Point(31, 83)
        Me.Backup_Dtl.Name = "Backup_Dtl"
        Me.Backup_Dtl.Size = New System.Drawing.Size(263, 18)
        Me.Backup_Dtl.TabIndex = 12
        Me.Backup_Dtl.Text = "Backup in progress... please wait."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(186, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 20)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Backup in progress... please wait."
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Backup_Estimate_Lbl
        '
        Me.Backup_Estimate_Lbl.AutoSize = True
        Me.Backup_Estimate_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Estimate_Lbl.Location = New System.Drawing.Point(16, 311)
        Me.Backup_Estimate_Lbl.Name = "Backup_Estimate_Lbl"
        Me.Backup_Estimate_Lbl.Size = New System.Drawing.Size(14, 20)
        Me.Backup_Estimate_Lbl.TabIndex = 21
        Me.Backup_Estimate_Lbl.Text = "."
        '
        'Backup_Speed_Lbl
        '
        Me.Backup_Speed_Lbl.AutoSize = True
        Me.Backup_Speed_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Backup_Speed_Lbl.Location = New System.Drawing.Point(16, 288)
        Me.Backup_Speed_Lbl.Name = "Backup_Speed_Lbl"
        Me.Backup_Speed_Lbl.Size = New System.Drawing.Size(335, 20)
        Me.Backup_Speed_Lbl.TabIndex = 20
        Me.Backup_Speed_Lbl.Text = "Calculating Backup Speed... please wait."
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 450)
        Me.ControlBox = False
        Me.Controls.Add(Me.Backup_Estimate_Lbl)
        Me.Controls.Add(Me.Backup_Speed_Lbl)
        Me.Controls.Add(Me.Backup_Table_Progress)
        Me.Controls.Add(Me.Table_Progress_Lbl)
        Me.Controls.Add(Me.DB_Backup_Progressbar)
        Me.Controls.Add(Me.DB_Backup_Lbl)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Backup_Error)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Backup_Success)
        Me.Controls.Add(Me.Backup_Dtl)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Zentaza Backup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Backup_Table_Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents Table_Progress_Lbl As System.Windows.Forms.Label
    Friend WithEvents DB_Backup_Progressbar As System.Windows.Forms.ProgressBar
    Friend WithEvents DB_Backup_Lbl As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Backup_Error As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Backup_Success As System.Windows.Forms.Label
    Friend WithEvents Backup_Dtl As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Backup_Estimate_Lbl As System.Windows.Forms.Label
    Friend WithEvents Backup_Speed_Lbl As System.Windows.Forms.Label

End Class
