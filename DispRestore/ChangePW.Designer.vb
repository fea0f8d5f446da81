Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangePW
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Old_pw_TB = New System.Windows.Forms.TextBox()
        Me.New_PW_TB = New System.Windows.Forms.TextBox()
        Me.New_Pw2_TB = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Msg_TB = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Old Password :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(22, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "New Password :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Confirm New Password :"
        '
        'Old_pw_TB
        '
        Me.Old_pw_TB.Location = New System.Drawing.Point(183, 35)
        Me.Old_pw_TB.Name = "Old_pw_TB"
        Me.Old_pw_TB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Old_pw_TB.Size = New System.Drawing.Size(188, 23)
        Me.Old_pw_TB.TabIndex = 3
        '
        'New_PW_TB
        '
        Me.New_PW_TB.Location = New System.Drawing.Point(183, 79)
        Me.New_PW_TB.Name = "New_PW_TB"
        Me.New_PW_TB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.New_PW_TB.Size = New System.Drawing.Size(188, 23)
        Me.New_PW_TB.TabIndex = 4
        '
        'New_Pw2_TB
        '
        Me.New_Pw2_TB.Location = New System.Drawing.Point(183, 124)
        Me.New_Pw2_TB.Name = "New_Pw2_TB"
        Me.New_Pw2_TB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.New_Pw2_TB.Size = New System.Drawing.Size(188, 23)
        Me.New_Pw2_TB.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(147, 228)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(143, 31)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Change Password"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(362, 228)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(61, 31)
        Me.Cancel_Button.TabIndex = 7
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'Msg_TB
        '
        Me.Msg_TB.BackColor = System.Drawing.SystemColors.Control
        Me.Msg_TB.ForeColor = System.Drawing.Color.Red
        Me.Msg_TB.Location = New System.Drawing.Point(25, 161)
        Me.Msg_TB.Multiline = True
        Me.Msg_TB.Name = "Msg_TB"
        Me.Msg_TB.ReadOnly = True
        Me.Msg_TB.Size = New System.Drawing.Size(346, 42)
        Me.Msg_TB.TabIndex = 8
        '
        'ChangePW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 271)
        Me.Controls.Add(Me.Msg_TB)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.New_Pw2_TB)
        Me.Controls.Add(Me.New_PW_TB)
        Me.Controls.Add(Me.Old_pw_TB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangePW"
        Me.Text = "Change Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Old_pw_TB As System.Windows.Forms.TextBox
    Friend WithEvents New_PW_TB As System.Windows.Forms.TextBox
    Friend WithEvents New_Pw2_TB As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Msg_TB As System.Windows.Forms.TextBox
End Class
