<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EULA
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.e_Sign_lbl = New System.Windows.Forms.Label()
        Me.E_SIGN = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.License_Accepted = New System.Windows.Forms.Label()
        Me.Accepted_By_Lbl = New System.Windows.Forms.Label()
        Me.Accepted_By = New System.Windows.Forms.Label()
        Me.Errors = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(298, 523)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(81, 30)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Submit"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(598, 530)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(188, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(286, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "End-User License Agreement"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(677, 72)
        Me.Panel1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(325, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Please read the following license agreement carefully"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(480, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(195, 59)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(15, 85)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(650, 338)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(15, 458)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(327, 20)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "I accept the terms in the License Agreement"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'e_Sign_lbl
        '
        Me.e_Sign_lbl.AutoSize = True
        Me.e_Sign_lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.e_Sign_lbl.Location = New System.Drawing.Point(12, 489)
        Me.e_Sign_lbl.Name = "e_Sign_lbl"
        Me.e_Sign_lbl.Size = New System.Drawing.Size(190, 16)
        Me.e_Sign_lbl.TabIndex = 5
        Me.e_Sign_lbl.Text = "Authorized signing officer :"
        '
        'E_SIGN
        '
        Me.E_SIGN.Location = New System.Drawing.Point(204, 487)
        Me.E_SIGN.MaxLength = 40
        Me.E_SIGN.Name = "E_SIGN"
        Me.E_SIGN.Size = New System.Drawing.Size(282, 20)
        Me.E_SIGN.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Location = New System.Drawing.Point(587, 429)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Print"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'License_Accepted
        '
        Me.License_Accepted.AutoSize = True
        Me.License_Accepted.BackColor = System.Drawing.Color.White
        Me.License_Accepted.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.License_Accepted.ForeColor = System.Drawing.Color.Green
        Me.License_Accepted.Location = New System.Drawing.Point(377, 462)
        Me.License_Accepted.Name = "License_Accepted"
        Me.License_Accepted.Size = New System.Drawing.Size(267, 16)
        Me.License_Accepted.TabIndex = 8
        Me.License_Accepted.Text = "License Agreement already accepted"
        '
        'Accepted_By_Lbl
        '
        Me.Accepted_By_Lbl.AutoSize = True
        Me.Accepted_By_Lbl.BackColor = System.Drawing.Color.White
        Me.Accepted_By_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accepted_By_Lbl.Location = New System.Drawing.Point(377, 487)
        Me.Accepted_By_Lbl.Name = "Accepted_By_Lbl"
        Me.Accepted_By_Lbl.Size = New System.Drawing.Size(100, 16)
        Me.Accepted_By_Lbl.TabIndex = 9
        Me.Accepted_By_Lbl.Text = "Accepted By:"
        '
        'Accepted_By
        '
        Me.Accepted_By.AutoSize = True
        Me.Accepted_By.BackColor = System.Drawing.Color.White
        Me.Accepted_By.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accepted_By.Location = New System.Drawing.Point(474, 487)
        Me.Accepted_By.Name = "Accepted_By"
        Me.Accepted_By.Size = New System.Drawing.Size(100, 16)
        Me.Accepted_By.TabIndex = 10
        Me.Accepted_By.Text = "Accepted By:"
        '
        'Errors
        '
        Me.Errors.AutoSize = True
        Me.Errors.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Errors.ForeColor = System.Drawing.Color.Red
        Me.Errors.Location = New System.Drawing.Point(12, 530)
        Me.Errors.Name = "Errors"
        Me.Errors.Size = New System.Drawing.Size(267, 16)
        Me.Errors.TabIndex = 11
        Me.Errors.Text = "License Agreement already accepted"
        '
        'EULA
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(677, 565)
        Me.Controls.Add(Me.Errors)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Accepted_By)
        Me.Controls.Add(Me.Accepted_By_Lbl)
        Me.Controls.Add(Me.License_Accepted)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.E_SIGN)
        Me.Controls.Add(Me.e_Sign_lbl)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EULA"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Zentaza-usa End-User License Agreement"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents e_Sign_lbl As System.Windows.Forms.Label
    Friend WithEvents E_SIGN As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents License_Accepted As System.Windows.Forms.Label
    Friend WithEvents Accepted_By_Lbl As System.Windows.Forms.Label
    Friend WithEvents Accepted_By As System.Windows.Forms.Label
    Friend WithEvents Errors As Label
End Class
