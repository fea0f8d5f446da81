<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Resolve_Disk_Space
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Resolve_Disk_Space))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Temp_Gained = New System.Windows.Forms.Label()
        Me.W1_Gained = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Del_Temp_Files = New System.Windows.Forms.Button()
        Me.Temp_Space = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.OK_Button.Location = New System.Drawing.Point(393, 392)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Temporary Files"
        '
        'Temp_Gained
        '
        Me.Temp_Gained.AutoSize = True
        Me.Temp_Gained.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Temp_Gained.Location = New System.Drawing.Point(647, 35)
        Me.Temp_Gained.Name = "Temp_Gained"
        Me.Temp_Gained.Size = New System.Drawing.Size(159, 20)
        Me.Temp_Gained.TabIndex = 2
        Me.Temp_Gained.Text = "Disk Space gained"
        '
        'W1_Gained
        '
        Me.W1_Gained.AutoSize = True
        Me.W1_Gained.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.W1_Gained.Location = New System.Drawing.Point(647, 165)
        Me.W1_Gained.Name = "W1_Gained"
        Me.W1_Gained.Size = New System.Drawing.Size(159, 20)
        Me.W1_Gained.TabIndex = 6
        Me.W1_Gained.Text = "Disk Space gained"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(264, 20)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Run Windows Cleanup Manager"
        '
        'Del_Temp_Files
        '
        Me.Del_Temp_Files.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Del_Temp_Files.Location = New System.Drawing.Point(446, 28)
        Me.Del_Temp_Files.Name = "Del_Temp_Files"
        Me.Del_Temp_Files.Size = New System.Drawing.Size(138, 34)
        Me.Del_Temp_Files.TabIndex = 9
        Me.Del_Temp_Files.Text = "Delete Now!"
        Me.Del_Temp_Files.UseVisualStyleBackColor = True
        '
        'Temp_Space
        '
        Me.Temp_Space.AutoSize = True
        Me.Temp_Space.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Temp_Space.Location = New System.Drawing.Point(251, 35)
        Me.Temp_Space.Name = "Temp_Space"
        Me.Temp_Space.Size = New System.Drawing.Size(107, 20)
        Me.Temp_Space.TabIndex = 10
        Me.Temp_Space.Text = "Space Used"
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(300, 88)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(322, 216)
        Me.Button3.TabIndex = 15
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 351)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(791, 23)
        Me.ProgressBar1.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(358, 307)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(186, 16)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Click on Image to Execute"
        '
        'Resolve_Disk_Space
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(829, 429)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Temp_Space)
        Me.Controls.Add(Me.Del_Temp_Files)
        Me.Controls.Add(Me.W1_Gained)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Temp_Gained)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Resolve_Disk_Space"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Clean Hard Disk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Temp_Gained As System.Windows.Forms.Label
    Friend WithEvents W1_Gained As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Del_Temp_Files As System.Windows.Forms.Button
    Friend WithEvents Temp_Space As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
