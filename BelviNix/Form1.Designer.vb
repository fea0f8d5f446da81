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
        Me.UnInstall_Icon = New System.Windows.Forms.PictureBox()
        Me.UnInstall_txt = New System.Windows.Forms.Label()
        Me.Closing_Icon = New System.Windows.Forms.PictureBox()
        Me.Close_Txt = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Error_Box = New System.Windows.Forms.Label()
        Me.Clean_Icon = New System.Windows.Forms.PictureBox()
        Me.Clean_Txt = New System.Windows.Forms.Label()
        Me.Valid_Version_Icon = New System.Windows.Forms.PictureBox()
        Me.Valid_Version_Txt = New System.Windows.Forms.Label()
        CType(Me.UnInstall_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Closing_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Clean_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Valid_Version_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UnInstall_Icon
        '
        Me.UnInstall_Icon.ErrorImage = Nothing
        Me.UnInstall_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UnInstall_Icon.InitialImage = Nothing
        Me.UnInstall_Icon.Location = New System.Drawing.Point(17, 112)
        Me.UnInstall_Icon.Name = "UnInstall_Icon"
        Me.UnInstall_Icon.Size = New System.Drawing.Size(20, 20)
        Me.UnInstall_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.UnInstall_Icon.TabIndex = 75
        Me.UnInstall_Icon.TabStop = False
        '
        'UnInstall_txt
        '
        Me.UnInstall_txt.AutoSize = True
        Me.UnInstall_txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.UnInstall_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UnInstall_txt.Location = New System.Drawing.Point(51, 112)
        Me.UnInstall_txt.Name = "UnInstall_txt"
        Me.UnInstall_txt.Size = New System.Drawing.Size(200, 19)
        Me.UnInstall_txt.TabIndex = 74
        Me.UnInstall_txt.Text = "UnInstall Current Version"
        '
        'Closing_Icon
        '
        Me.Closing_Icon.ErrorImage = Nothing
        Me.Closing_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Closing_Icon.InitialImage = Nothing
        Me.Closing_Icon.Location = New System.Drawing.Point(17, 73)
        Me.Closing_Icon.Name = "Closing_Icon"
        Me.Closing_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Closing_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Closing_Icon.TabIndex = 70
        Me.Closing_Icon.TabStop = False
        '
        'Close_Txt
        '
        Me.Close_Txt.AutoSize = True
        Me.Close_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Close_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Close_Txt.Location = New System.Drawing.Point(51, 73)
        Me.Close_Txt.Name = "Close_Txt"
        Me.Close_Txt.Size = New System.Drawing.Size(119, 19)
        Me.Close_Txt.TabIndex = 69
        Me.Close_Txt.Text = "Closing Zentaza"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Error_Box
        '
        Me.Error_Box.AutoSize = True
        Me.Error_Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Box.ForeColor = System.Drawing.Color.Red
        Me.Error_Box.Location = New System.Drawing.Point(13, 193)
        Me.Error_Box.Name = "Error_Box"
        Me.Error_Box.Size = New System.Drawing.Size(55, 16)
        Me.Error_Box.TabIndex = 76
        Me.Error_Box.Text = "Label1"
        Me.Error_Box.Visible = False
        '
        'Clean_Icon
        '
        Me.Clean_Icon.ErrorImage = Nothing
        Me.Clean_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Clean_Icon.InitialImage = Nothing
        Me.Clean_Icon.Location = New System.Drawing.Point(17, 148)
        Me.Clean_Icon.Name = "Clean_Icon"
        Me.Clean_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Clean_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Clean_Icon.TabIndex = 78
        Me.Clean_Icon.TabStop = False
        '
        'Clean_Txt
        '
        Me.Clean_Txt.AutoSize = True
        Me.Clean_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Clean_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Clean_Txt.Location = New System.Drawing.Point(51, 148)
        Me.Clean_Txt.Name = "Clean_Txt"
        Me.Clean_Txt.Size = New System.Drawing.Size(139, 19)
        Me.Clean_Txt.TabIndex = 77
        Me.Clean_Txt.Text = "Cleaning Folders"
        '
        'Valid_Version_Icon
        '
        Me.Valid_Version_Icon.ErrorImage = CType(resources.GetObject("Valid_Version_Icon.ErrorImage"), System.Drawing.Image)
        Me.Valid_Version_Icon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Valid_Version_Icon.InitialImage = CType(resources.GetObject("Valid_Version_Icon.InitialImage"), System.Drawing.Image)
        Me.Valid_Version_Icon.Location = New System.Drawing.Point(17, 35)
        Me.Valid_Version_Icon.Name = "Valid_Version_Icon"
        Me.Valid_Version_Icon.Size = New System.Drawing.Size(20, 20)
        Me.Valid_Version_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Valid_Version_Icon.TabIndex = 80
        Me.Valid_Version_Icon.TabStop = False
        '
        'Valid_Version_Txt
        '
        Me.Valid_Version_Txt.AutoSize = True
        Me.Valid_Version_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Valid_Version_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Valid_Version_Txt.Location = New System.Drawing.Point(51, 35)
        Me.Valid_Version_Txt.Name = "Valid_Version_Txt"
        Me.Valid_Version_Txt.Size = New System.Drawing.Size(146, 19)
        Me.Valid_Version_Txt.TabIndex = 79
        Me.Valid_Version_Txt.Text = "Validating Version"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 233)
        Me.ControlBox = False
        Me.Controls.Add(Me.Valid_Version_Icon)
        Me.Controls.Add(Me.Valid_Version_Txt)
        Me.Controls.Add(Me.Clean_Icon)
        Me.Controls.Add(Me.Clean_Txt)
        Me.Controls.Add(Me.Error_Box)
        Me.Controls.Add(Me.UnInstall_Icon)
        Me.Controls.Add(Me.UnInstall_txt)
        Me.Controls.Add(Me.Closing_Icon)
        Me.Controls.Add(Me.Close_Txt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(550, 346)
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Zentaza Pre-Installation Setup"
        Me.TopMost = True
        CType(Me.UnInstall_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Closing_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Clean_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Valid_Version_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UnInstall_Icon As PictureBox
    Friend WithEvents UnInstall_txt As Label
    Friend WithEvents Closing_Icon As PictureBox
    Friend WithEvents Close_Txt As Label
    Friend WithEvents Timer2 As Timer
    Friend WithEvents Error_Box As Label
    Friend WithEvents Clean_Icon As PictureBox
    Friend WithEvents Clean_Txt As Label
    Friend WithEvents Valid_Version_Icon As PictureBox
    Friend WithEvents Valid_Version_Txt As Label
End Class
