<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UTF8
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UTF8))
        Me.Step1_Icon = New System.Windows.Forms.PictureBox()
        Me.Step1_Txt = New System.Windows.Forms.Label()
        Me.Step2_Icon = New System.Windows.Forms.PictureBox()
        Me.Step2_Txt = New System.Windows.Forms.Label()
        Me.Step3_Icon = New System.Windows.Forms.PictureBox()
        Me.Step3_Txt = New System.Windows.Forms.Label()
        Me.Step4_Icon = New System.Windows.Forms.PictureBox()
        Me.Step4_Txt = New System.Windows.Forms.Label()
        Me.Step5_Icon = New System.Windows.Forms.PictureBox()
        Me.Step5_Txt = New System.Windows.Forms.Label()
        Me.Step2_Res = New System.Windows.Forms.Label()
        Me.Step3_Res = New System.Windows.Forms.Label()
        Me.Step4_Res = New System.Windows.Forms.Label()
        Me.Step5_Res = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.Step1_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Step2_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Step3_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Step4_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Step5_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Step1_Icon
        '
        Me.Step1_Icon.ErrorImage = CType(resources.GetObject("Step1_Icon.ErrorImage"), System.Drawing.Image)
        Me.Step1_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step1_Icon.InitialImage = CType(resources.GetObject("Step1_Icon.InitialImage"), System.Drawing.Image)
        Me.Step1_Icon.Location = New System.Drawing.Point(28, 53)
        Me.Step1_Icon.Name = "Step1_Icon"
        Me.Step1_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Step1_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Step1_Icon.TabIndex = 82
        Me.Step1_Icon.TabStop = False
        Me.Step1_Icon.Visible = False
        '
        'Step1_Txt
        '
        Me.Step1_Txt.AutoSize = True
        Me.Step1_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step1_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step1_Txt.Location = New System.Drawing.Point(62, 53)
        Me.Step1_Txt.Name = "Step1_Txt"
        Me.Step1_Txt.Size = New System.Drawing.Size(245, 19)
        Me.Step1_Txt.TabIndex = 81
        Me.Step1_Txt.Text = "Connecting to MySQL Instance"
        Me.Step1_Txt.Visible = False
        '
        'Step2_Icon
        '
        Me.Step2_Icon.ErrorImage = CType(resources.GetObject("Step2_Icon.ErrorImage"), System.Drawing.Image)
        Me.Step2_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step2_Icon.InitialImage = CType(resources.GetObject("Step2_Icon.InitialImage"), System.Drawing.Image)
        Me.Step2_Icon.Location = New System.Drawing.Point(28, 93)
        Me.Step2_Icon.Name = "Step2_Icon"
        Me.Step2_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Step2_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Step2_Icon.TabIndex = 84
        Me.Step2_Icon.TabStop = False
        Me.Step2_Icon.Visible = False
        '
        'Step2_Txt
        '
        Me.Step2_Txt.AutoSize = True
        Me.Step2_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step2_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step2_Txt.Location = New System.Drawing.Point(62, 93)
        Me.Step2_Txt.Name = "Step2_Txt"
        Me.Step2_Txt.Size = New System.Drawing.Size(265, 19)
        Me.Step2_Txt.TabIndex = 83
        Me.Step2_Txt.Text = "Validating Primary Character Set :"
        Me.Step2_Txt.Visible = False
        '
        'Step3_Icon
        '
        Me.Step3_Icon.ErrorImage = CType(resources.GetObject("Step3_Icon.ErrorImage"), System.Drawing.Image)
        Me.Step3_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step3_Icon.InitialImage = CType(resources.GetObject("Step3_Icon.InitialImage"), System.Drawing.Image)
        Me.Step3_Icon.Location = New System.Drawing.Point(28, 133)
        Me.Step3_Icon.Name = "Step3_Icon"
        Me.Step3_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Step3_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Step3_Icon.TabIndex = 86
        Me.Step3_Icon.TabStop = False
        Me.Step3_Icon.Visible = False
        '
        'Step3_Txt
        '
        Me.Step3_Txt.AutoSize = True
        Me.Step3_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step3_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step3_Txt.Location = New System.Drawing.Point(62, 133)
        Me.Step3_Txt.Name = "Step3_Txt"
        Me.Step3_Txt.Size = New System.Drawing.Size(220, 19)
        Me.Step3_Txt.TabIndex = 85
        Me.Step3_Txt.Text = "Modifying Zentaza Databases"
        Me.Step3_Txt.Visible = False
        '
        'Step4_Icon
        '
        Me.Step4_Icon.ErrorImage = CType(resources.GetObject("Step4_Icon.ErrorImage"), System.Drawing.Image)
        Me.Step4_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step4_Icon.InitialImage = CType(resources.GetObject("Step4_Icon.InitialImage"), System.Drawing.Image)
        Me.Step4_Icon.Location = New System.Drawing.Point(28, 172)
        Me.Step4_Icon.Name = "Step4_Icon"
        Me.Step4_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Step4_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Step4_Icon.TabIndex = 88
        Me.Step4_Icon.TabStop = False
        Me.Step4_Icon.Visible = False
        '
        'Step4_Txt
        '
        Me.Step4_Txt.AutoSize = True
        Me.Step4_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step4_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step4_Txt.Location = New System.Drawing.Point(62, 172)
        Me.Step4_Txt.Name = "Step4_Txt"
        Me.Step4_Txt.Size = New System.Drawing.Size(214, 19)
        Me.Step4_Txt.TabIndex = 87
        Me.Step4_Txt.Text = "Modifying Database Tables"
        Me.Step4_Txt.Visible = False
        '
        'Step5_Icon
        '
        Me.Step5_Icon.ErrorImage = CType(resources.GetObject("Step5_Icon.ErrorImage"), System.Drawing.Image)
        Me.Step5_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step5_Icon.InitialImage = CType(resources.GetObject("Step5_Icon.InitialImage"), System.Drawing.Image)
        Me.Step5_Icon.Location = New System.Drawing.Point(28, 211)
        Me.Step5_Icon.Name = "Step5_Icon"
        Me.Step5_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Step5_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Step5_Icon.TabIndex = 90
        Me.Step5_Icon.TabStop = False
        Me.Step5_Icon.Visible = False
        '
        'Step5_Txt
        '
        Me.Step5_Txt.AutoSize = True
        Me.Step5_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step5_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step5_Txt.Location = New System.Drawing.Point(62, 211)
        Me.Step5_Txt.Name = "Step5_Txt"
        Me.Step5_Txt.Size = New System.Drawing.Size(230, 19)
        Me.Step5_Txt.TabIndex = 89
        Me.Step5_Txt.Text = "Modifying Zentaza Table Fields"
        Me.Step5_Txt.Visible = False
        '
        'Step2_Res
        '
        Me.Step2_Res.AutoSize = True
        Me.Step2_Res.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step2_Res.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step2_Res.Location = New System.Drawing.Point(383, 93)
        Me.Step2_Res.Name = "Step2_Res"
        Me.Step2_Res.Size = New System.Drawing.Size(50, 19)
        Me.Step2_Res.TabIndex = 91
        Me.Step2_Res.Text = "UTF8"
        Me.Step2_Res.Visible = False
        '
        'Step3_Res
        '
        Me.Step3_Res.AutoSize = True
        Me.Step3_Res.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step3_Res.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step3_Res.Location = New System.Drawing.Point(383, 134)
        Me.Step3_Res.Name = "Step3_Res"
        Me.Step3_Res.Size = New System.Drawing.Size(39, 19)
        Me.Step3_Res.TabIndex = 92
        Me.Step3_Res.Text = "0 / 1"
        Me.Step3_Res.Visible = False
        '
        'Step4_Res
        '
        Me.Step4_Res.AutoSize = True
        Me.Step4_Res.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step4_Res.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step4_Res.Location = New System.Drawing.Point(383, 173)
        Me.Step4_Res.Name = "Step4_Res"
        Me.Step4_Res.Size = New System.Drawing.Size(39, 19)
        Me.Step4_Res.TabIndex = 93
        Me.Step4_Res.Text = "0 / 1"
        Me.Step4_Res.Visible = False
        '
        'Step5_Res
        '
        Me.Step5_Res.AutoSize = True
        Me.Step5_Res.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Step5_Res.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step5_Res.Location = New System.Drawing.Point(383, 212)
        Me.Step5_Res.Name = "Step5_Res"
        Me.Step5_Res.Size = New System.Drawing.Size(39, 19)
        Me.Step5_Res.TabIndex = 94
        Me.Step5_Res.Text = "0 / 1"
        Me.Step5_Res.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(94, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(339, 19)
        Me.Label9.TabIndex = 97
        Me.Label9.Text = "Zentaza MySQL Character Set Validation Tool"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(28, 296)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(551, 21)
        Me.ComboBox1.TabIndex = 98
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(24, 258)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 19)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Currently working on : "
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(214, 258)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 19)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Currently working on : "
        Me.Label2.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(263, 335)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 101
        Me.Button1.Text = "OK !"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'UTF8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 370)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Step5_Res)
        Me.Controls.Add(Me.Step4_Res)
        Me.Controls.Add(Me.Step3_Res)
        Me.Controls.Add(Me.Step2_Res)
        Me.Controls.Add(Me.Step5_Icon)
        Me.Controls.Add(Me.Step5_Txt)
        Me.Controls.Add(Me.Step4_Icon)
        Me.Controls.Add(Me.Step4_Txt)
        Me.Controls.Add(Me.Step3_Icon)
        Me.Controls.Add(Me.Step3_Txt)
        Me.Controls.Add(Me.Step2_Icon)
        Me.Controls.Add(Me.Step2_Txt)
        Me.Controls.Add(Me.Step1_Icon)
        Me.Controls.Add(Me.Step1_Txt)
        Me.Name = "UTF8"
        Me.ShowIcon = False
        Me.Text = "Form1"
        CType(Me.Step1_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Step2_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Step3_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Step4_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Step5_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Step1_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Step1_Txt As System.Windows.Forms.Label
    Friend WithEvents Step2_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Step2_Txt As System.Windows.Forms.Label
    Friend WithEvents Step3_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Step3_Txt As System.Windows.Forms.Label
    Friend WithEvents Step4_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Step4_Txt As System.Windows.Forms.Label
    Friend WithEvents Step5_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Step5_Txt As System.Windows.Forms.Label
    Friend WithEvents Step2_Res As System.Windows.Forms.Label
    Friend WithEvents Step3_Res As System.Windows.Forms.Label
    Friend WithEvents Step4_Res As System.Windows.Forms.Label
    Friend WithEvents Step5_Res As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
