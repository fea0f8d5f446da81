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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Error_Box = New System.Windows.Forms.ComboBox()
        Me.Access_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Access_DB_Txt = New System.Windows.Forms.Label()
        Me.Security_Icon = New System.Windows.Forms.PictureBox()
        Me.Security_Txt = New System.Windows.Forms.Label()
        CType(Me.Access_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Security_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(170, 179)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Ok !"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 19)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Errors :"
        '
        'Error_Box
        '
        Me.Error_Box.FormattingEnabled = True
        Me.Error_Box.Location = New System.Drawing.Point(22, 137)
        Me.Error_Box.Name = "Error_Box"
        Me.Error_Box.Size = New System.Drawing.Size(365, 21)
        Me.Error_Box.TabIndex = 30
        '
        'Access_DB_Icon
        '
        Me.Access_DB_Icon.ErrorImage = CType(resources.GetObject("Access_DB_Icon.ErrorImage"), System.Drawing.Image)
        Me.Access_DB_Icon.InitialImage = CType(resources.GetObject("Access_DB_Icon.InitialImage"), System.Drawing.Image)
        Me.Access_DB_Icon.Location = New System.Drawing.Point(22, 28)
        Me.Access_DB_Icon.Name = "Access_DB_Icon"
        Me.Access_DB_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Access_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Access_DB_Icon.TabIndex = 43
        Me.Access_DB_Icon.TabStop = False
        '
        'Access_DB_Txt
        '
        Me.Access_DB_Txt.AutoSize = True
        Me.Access_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Access_DB_Txt.Location = New System.Drawing.Point(56, 28)
        Me.Access_DB_Txt.Name = "Access_DB_Txt"
        Me.Access_DB_Txt.Size = New System.Drawing.Size(221, 19)
        Me.Access_DB_Txt.TabIndex = 42
        Me.Access_DB_Txt.Text = "Validating DataBase Access"
        '
        'Security_Icon
        '
        Me.Security_Icon.ErrorImage = CType(resources.GetObject("Security_Icon.ErrorImage"), System.Drawing.Image)
        Me.Security_Icon.InitialImage = CType(resources.GetObject("Security_Icon.InitialImage"), System.Drawing.Image)
        Me.Security_Icon.Location = New System.Drawing.Point(22, 67)
        Me.Security_Icon.Name = "Security_Icon"
        Me.Security_Icon.Size = New System.Drawing.Size(22, 22)
        Me.Security_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Security_Icon.TabIndex = 61
        Me.Security_Icon.TabStop = False
        '
        'Security_Txt
        '
        Me.Security_Txt.AutoSize = True
        Me.Security_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Security_Txt.Location = New System.Drawing.Point(56, 67)
        Me.Security_Txt.Name = "Security_Txt"
        Me.Security_Txt.Size = New System.Drawing.Size(221, 19)
        Me.Security_Txt.TabIndex = 60
        Me.Security_Txt.Text = "Granting Security Privileges"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(418, 212)
        Me.Controls.Add(Me.Security_Icon)
        Me.Controls.Add(Me.Security_Txt)
        Me.Controls.Add(Me.Access_DB_Icon)
        Me.Controls.Add(Me.Access_DB_Txt)
        Me.Controls.Add(Me.Error_Box)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zentaza SrvTask Installation"
        Me.TopMost = True
        CType(Me.Access_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Security_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Error_Box As System.Windows.Forms.ComboBox
#Region "Access Database Control Validation"
    Friend WithEvents Access_DB_Icon As PictureBox
    Friend WithEvents Access_DB_Txt As Label
    Friend WithEvents Security_Icon As PictureBox
    Friend WithEvents Security_Txt As Label
#End Region
End Class
