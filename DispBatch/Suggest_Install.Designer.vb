<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Suggest_Install
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Key_timer = New System.Windows.Forms.Timer(Me.components)
        Me.Version_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Update_Now = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Software_Updates = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.My_Version = New System.Windows.Forms.Label()
        Me.Max_Version = New System.Windows.Forms.Label()
        Me.TV_Label = New System.Windows.Forms.Label()
        Me.TeamViewer_PictureBox = New System.Windows.Forms.PictureBox()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.TeamViewer_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'Key_timer
        '
        '
        'Version_Timer
        '
        '
        'Update_Now
        '
        Me.Update_Now.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Update_Now.Location = New System.Drawing.Point(289, 269)
        Me.Update_Now.Name = "Update_Now"
        Me.Update_Now.Size = New System.Drawing.Size(118, 23)
        Me.Update_Now.TabIndex = 15
        Me.Update_Now.Text = "Update Now !"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 298)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(688, 23)
        Me.ProgressBar1.TabIndex = 16
        Me.ProgressBar1.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Software_Updates
        '
        Me.Software_Updates.AutoSize = True
        Me.Software_Updates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Software_Updates.ForeColor = System.Drawing.Color.Red
        Me.Software_Updates.Location = New System.Drawing.Point(12, 160)
        Me.Software_Updates.Name = "Software_Updates"
        Me.Software_Updates.Size = New System.Drawing.Size(624, 16)
        Me.Software_Updates.TabIndex = 21
        Me.Software_Updates.Text = "Another Terminal in the Pharmacy is running a more Recent version of the Zentaza " &
    "Software"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 183)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(608, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "We strongly suggest that all Terminals run under the same version to avoid Data i" &
    "ssues"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(158, 229)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(383, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Please take a few minutes to upgrade your workstation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Your current version :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(161, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "More Recent Version :"
        '
        'My_Version
        '
        Me.My_Version.AutoSize = True
        Me.My_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.My_Version.ForeColor = System.Drawing.Color.Blue
        Me.My_Version.Location = New System.Drawing.Point(179, 94)
        Me.My_Version.Name = "My_Version"
        Me.My_Version.Size = New System.Drawing.Size(154, 16)
        Me.My_Version.TabIndex = 26
        Me.My_Version.Text = "Your current version :"
        '
        'Max_Version
        '
        Me.Max_Version.AutoSize = True
        Me.Max_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Max_Version.ForeColor = System.Drawing.Color.Blue
        Me.Max_Version.Location = New System.Drawing.Point(179, 121)
        Me.Max_Version.Name = "Max_Version"
        Me.Max_Version.Size = New System.Drawing.Size(154, 16)
        Me.Max_Version.TabIndex = 27
        Me.Max_Version.Text = "Your current version :"
        '
        'TV_Label
        '
        Me.TV_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TV_Label.AutoSize = True
        Me.TV_Label.ForeColor = System.Drawing.Color.Black
        Me.TV_Label.Location = New System.Drawing.Point(653, 48)
        Me.TV_Label.Name = "TV_Label"
        Me.TV_Label.Size = New System.Drawing.Size(66, 13)
        Me.TV_Label.TabIndex = 29
        Me.TV_Label.Text = "TeamViewer"
        Me.TV_Label.Visible = False
        '
        'TeamViewer_PictureBox
        '
        Me.TeamViewer_PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeamViewer_PictureBox.Image = My.Resources.Resources.Teamviewer
        Me.TeamViewer_PictureBox.InitialImage = My.Resources.Resources.Teamviewer
        Me.TeamViewer_PictureBox.Location = New System.Drawing.Point(668, 12)
        Me.TeamViewer_PictureBox.Name = "TeamViewer_PictureBox"
        Me.TeamViewer_PictureBox.Size = New System.Drawing.Size(35, 35)
        Me.TeamViewer_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TeamViewer_PictureBox.TabIndex = 28
        Me.TeamViewer_PictureBox.TabStop = False
        Me.TeamViewer_PictureBox.Visible = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.ErrorImage = Nothing
        Me.LogoPictureBox.InitialImage = Nothing
        Me.LogoPictureBox.Location = New System.Drawing.Point(173, 0)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(368, 84)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'Suggest_Install
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(727, 347)
        Me.ControlBox = False
        Me.Controls.Add(Me.TV_Label)
        Me.Controls.Add(Me.TeamViewer_PictureBox)
        Me.Controls.Add(Me.Max_Version)
        Me.Controls.Add(Me.My_Version)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Software_Updates)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Update_Now)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Suggest_Install"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Not Running same Version as other Terminals"
        Me.TopMost = True
        CType(Me.TeamViewer_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Timer1 As Timer
    Friend WithEvents Key_timer As Timer
    Friend WithEvents Version_Timer As Timer
    Friend WithEvents LogoPictureBox As PictureBox
    Friend WithEvents Update_Now As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Software_Updates As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents My_Version As Label
    Friend WithEvents Max_Version As Label
    Friend WithEvents TV_Label As Label
    Friend WithEvents TeamViewer_PictureBox As PictureBox
End Class
