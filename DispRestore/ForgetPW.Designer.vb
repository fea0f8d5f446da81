<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForgetPW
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
        Me.First_Char = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Userid_Txt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.email_TB = New System.Windows.Forms.TextBox()
        Me.userName_TB = New System.Windows.Forms.TextBox()
        Me.Send_to_email = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "The First Character of your password is :"
        '
        'First_Char
        '
        Me.First_Char.AutoSize = True
        Me.First_Char.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.First_Char.ForeColor = System.Drawing.Color.Blue
        Me.First_Char.Location = New System.Drawing.Point(266, 49)
        Me.First_Char.Name = "First_Char"
        Me.First_Char.Size = New System.Drawing.Size(55, 15)
        Me.First_Char.TabIndex = 10
        Me.First_Char.Text = "1st_Char"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(364, 45)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "I remember now!"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Userid_Txt
        '
        Me.Userid_Txt.AutoSize = True
        Me.Userid_Txt.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Userid_Txt.Location = New System.Drawing.Point(25, 101)
        Me.Userid_Txt.Name = "Userid_Txt"
        Me.Userid_Txt.Size = New System.Drawing.Size(52, 15)
        Me.Userid_Txt.TabIndex = 13
        Me.Userid_Txt.Text = "User Id :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 15)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "e-mail Address :"
        '
        'email_TB
        '
        Me.email_TB.ForeColor = System.Drawing.Color.Blue
        Me.email_TB.Location = New System.Drawing.Point(140, 137)
        Me.email_TB.Name = "email_TB"
        Me.email_TB.ReadOnly = True
        Me.email_TB.Size = New System.Drawing.Size(304, 23)
        Me.email_TB.TabIndex = 14
        '
        'userName_TB
        '
        Me.userName_TB.ForeColor = System.Drawing.Color.Blue
        Me.userName_TB.Location = New System.Drawing.Point(140, 101)
        Me.userName_TB.Name = "userName_TB"
        Me.userName_TB.ReadOnly = True
        Me.userName_TB.Size = New System.Drawing.Size(128, 23)
        Me.userName_TB.TabIndex = 15
        '
        'Send_to_email
        '
        Me.Send_to_email.Location = New System.Drawing.Point(170, 166)
        Me.Send_to_email.Name = "Send_to_email"
        Me.Send_to_email.Size = New System.Drawing.Size(183, 42)
        Me.Send_to_email.TabIndex = 16
        Me.Send_to_email.Text = "Send me a new password "
        Me.Send_to_email.UseVisualStyleBackColor = True
        '
        'ForgetPW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 214)
        Me.Controls.Add(Me.Send_to_email)
        Me.Controls.Add(Me.userName_TB)
        Me.Controls.Add(Me.email_TB)
        Me.Controls.Add(Me.Userid_Txt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.First_Char)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ForgetPW"
        Me.Text = "Forget Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents First_Char As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Userid_Txt As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents email_TB As System.Windows.Forms.TextBox
    Friend WithEvents userName_TB As System.Windows.Forms.TextBox
    Friend WithEvents Send_to_email As System.Windows.Forms.Button
End Class
