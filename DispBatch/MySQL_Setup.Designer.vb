Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MySQL_Setup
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
        Me.Port_No = New System.Windows.Forms.TextBox()
        Me.Server_Name = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Test_Conn = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SSL2 = New System.Windows.Forms.Label()
        Me.ssl3 = New System.Windows.Forms.Label()
        Me.ssl3_text = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MySQL_Version = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Port_No
        '
        Me.Port_No.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Port_No.Location = New System.Drawing.Point(127, 49)
        Me.Port_No.Name = "Port_No"
        Me.Port_No.Size = New System.Drawing.Size(127, 22)
        Me.Port_No.TabIndex = 2
        '
        'Server_Name
        '
        Me.Server_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Server_Name.Location = New System.Drawing.Point(127, 22)
        Me.Server_Name.Name = "Server_Name"
        Me.Server_Name.Size = New System.Drawing.Size(282, 22)
        Me.Server_Name.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 16)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "DB Port"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Server Name"
        '
        'Test_Conn
        '
        Me.Test_Conn.Enabled = False
        Me.Test_Conn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Test_Conn.Location = New System.Drawing.Point(147, 197)
        Me.Test_Conn.Name = "Test_Conn"
        Me.Test_Conn.Size = New System.Drawing.Size(131, 41)
        Me.Test_Conn.TabIndex = 3
        Me.Test_Conn.Text = "Test Connection"
        Me.Test_Conn.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(356, 226)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 22)
        Me.Button2.TabIndex = 76
        Me.Button2.TabStop = False
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'SSL2
        '
        Me.SSL2.AutoSize = True
        Me.SSL2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSL2.Location = New System.Drawing.Point(11, 129)
        Me.SSL2.Name = "SSL2"
        Me.SSL2.Size = New System.Drawing.Size(101, 16)
        Me.SSL2.TabIndex = 78
        Me.SSL2.Text = "SSL Version :"
        '
        'ssl3
        '
        Me.ssl3.AutoSize = True
        Me.ssl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssl3.Location = New System.Drawing.Point(11, 156)
        Me.ssl3.Name = "ssl3"
        Me.ssl3.Size = New System.Drawing.Size(126, 16)
        Me.ssl3.TabIndex = 79
        Me.ssl3.Text = "Data Encryption :"
        '
        'ssl3_text
        '
        Me.ssl3_text.AutoSize = True
        Me.ssl3_text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssl3_text.ForeColor = System.Drawing.Color.Blue
        Me.ssl3_text.Location = New System.Drawing.Point(143, 156)
        Me.ssl3_text.Name = "ssl3_text"
        Me.ssl3_text.Size = New System.Drawing.Size(93, 16)
        Me.ssl3_text.TabIndex = 82
        Me.ssl3_text.Text = "SSL Cipher :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(115, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 16)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "SSL Version :"
        '
        'MySQL_Version
        '
        Me.MySQL_Version.AutoSize = True
        Me.MySQL_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MySQL_Version.ForeColor = System.Drawing.Color.Blue
        Me.MySQL_Version.Location = New System.Drawing.Point(135, 102)
        Me.MySQL_Version.Name = "MySQL_Version"
        Me.MySQL_Version.Size = New System.Drawing.Size(101, 16)
        Me.MySQL_Version.TabIndex = 84
        Me.MySQL_Version.Text = "SSL Version :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 16)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "MySQL Version :"
        '
        'MySQL_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(421, 253)
        Me.ControlBox = False
        Me.Controls.Add(Me.MySQL_Version)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ssl3_text)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ssl3)
        Me.Controls.Add(Me.SSL2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Test_Conn)
        Me.Controls.Add(Me.Port_No)
        Me.Controls.Add(Me.Server_Name)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MySQL_Setup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MySQL Database Setup"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Port_No As TextBox
    Friend WithEvents Server_Name As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Test_Conn As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents SSL2 As Label
    Friend WithEvents ssl3 As Label
    Friend WithEvents ssl3_text As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents MySQL_Version As Label
    Friend WithEvents Label3 As Label
End Class
