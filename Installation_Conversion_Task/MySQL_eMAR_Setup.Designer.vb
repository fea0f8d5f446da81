<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MySQL_eMAR_Setup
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
        Me.Server_Name = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Test_Conn = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Server_Name2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Test_Conn2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Server_Name
        '
        Me.Server_Name.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Server_Name.Location = New System.Drawing.Point(127, 23)
        Me.Server_Name.Name = "Server_Name"
        Me.Server_Name.Size = New System.Drawing.Size(297, 22)
        Me.Server_Name.TabIndex = 48
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(109, 35)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Pharmacy Server DNS #1"
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(511, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 34)
        Me.Button1.TabIndex = 74
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Test_Conn
        '
        Me.Test_Conn.Enabled = False
        Me.Test_Conn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Test_Conn.Location = New System.Drawing.Point(455, 17)
        Me.Test_Conn.Name = "Test_Conn"
        Me.Test_Conn.Size = New System.Drawing.Size(131, 33)
        Me.Test_Conn.TabIndex = 75
        Me.Test_Conn.Text = "Test Connection"
        Me.Test_Conn.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(12, 162)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 34)
        Me.Button2.TabIndex = 76
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Server_Name2
        '
        Me.Server_Name2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Server_Name2.Location = New System.Drawing.Point(127, 73)
        Me.Server_Name2.Name = "Server_Name2"
        Me.Server_Name2.Size = New System.Drawing.Size(297, 22)
        Me.Server_Name2.TabIndex = 77
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 35)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "Pharmacy Server DNS #2"
        '
        'Test_Conn2
        '
        Me.Test_Conn2.Enabled = False
        Me.Test_Conn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Test_Conn2.Location = New System.Drawing.Point(455, 68)
        Me.Test_Conn2.Name = "Test_Conn2"
        Me.Test_Conn2.Size = New System.Drawing.Size(131, 33)
        Me.Test_Conn2.TabIndex = 79
        Me.Test_Conn2.Text = "Test Connection"
        Me.Test_Conn2.UseVisualStyleBackColor = True
        '
        'MySQL_eMAR_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.Test_Conn2)
        Me.Controls.Add(Me.Server_Name2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Test_Conn)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Server_Name)
        Me.Controls.Add(Me.Label10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MySQL_eMAR_Setup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MySQL Database Setup"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Server_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Test_Conn As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Server_Name2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Test_Conn2 As System.Windows.Forms.Button
End Class
