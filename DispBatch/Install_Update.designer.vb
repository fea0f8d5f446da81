<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Install_Update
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
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Checking_Version = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cur_Version = New System.Windows.Forms.Label()
        Me.New_Version = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(175, 504)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(143, 45)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Install Update"
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(12, 115)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(484, 369)
        Me.TreeView1.TabIndex = 1
        '
        'Checking_Version
        '
        Me.Checking_Version.AutoSize = True
        Me.Checking_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Checking_Version.Location = New System.Drawing.Point(86, 9)
        Me.Checking_Version.Name = "Checking_Version"
        Me.Checking_Version.Size = New System.Drawing.Size(334, 16)
        Me.Checking_Version.TabIndex = 2
        Me.Checking_Version.Text = "A New version of Zentaza is ready to be installed"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Current Version : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "New Version : "
        '
        'Cur_Version
        '
        Me.Cur_Version.AutoSize = True
        Me.Cur_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cur_Version.ForeColor = System.Drawing.Color.Blue
        Me.Cur_Version.Location = New System.Drawing.Point(144, 40)
        Me.Cur_Version.Name = "Cur_Version"
        Me.Cur_Version.Size = New System.Drawing.Size(126, 16)
        Me.Cur_Version.TabIndex = 5
        Me.Cur_Version.Text = "Current Version : "
        '
        'New_Version
        '
        Me.New_Version.AutoSize = True
        Me.New_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.New_Version.ForeColor = System.Drawing.Color.Blue
        Me.New_Version.Location = New System.Drawing.Point(144, 71)
        Me.New_Version.Name = "New_Version"
        Me.New_Version.Size = New System.Drawing.Size(126, 16)
        Me.New_Version.TabIndex = 6
        Me.New_Version.Text = "Current Version : "
        '
        'Install_Update
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 565)
        Me.Controls.Add(Me.New_Version)
        Me.Controls.Add(Me.Cur_Version)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Checking_Version)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Install_Update"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Checking_Version As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Cur_Version As System.Windows.Forms.Label
    Friend WithEvents New_Version As System.Windows.Forms.Label
End Class
