<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Import_A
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
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Imp_Standard = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Imp_CSV = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Imp_Refresh_Meds = New System.Windows.Forms.RadioButton
        Me.Synchro_QM = New System.Windows.Forms.PictureBox
        Me.Refresh_Only_QM = New System.Windows.Forms.PictureBox
        Me.Incremental_QM = New System.Windows.Forms.PictureBox
        Me.Imp_Synchro = New System.Windows.Forms.RadioButton
        Me.Imp_Std_wo_Patient_Refresh = New System.Windows.Forms.RadioButton
        Me.Select_Import_File = New System.Windows.Forms.Button
        Me.Import_File = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Import_Rules = New System.Windows.Forms.Button
        Me.Picture_Rules = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Synchro_QM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Refresh_Only_QM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Incremental_QM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Rules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(14, 326)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(119, 24)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Start Import !"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(435, 327)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Imp_Standard
        '
        Me.Imp_Standard.AutoSize = True
        Me.Imp_Standard.Checked = True
        Me.Imp_Standard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Imp_Standard.Location = New System.Drawing.Point(6, 25)
        Me.Imp_Standard.Name = "Imp_Standard"
        Me.Imp_Standard.Size = New System.Drawing.Size(89, 20)
        Me.Imp_Standard.TabIndex = 5
        Me.Imp_Standard.TabStop = True
        Me.Imp_Standard.Text = "Standard"
        Me.Imp_Standard.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Controls.Add(Me.Imp_CSV)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.Imp_Refresh_Meds)
        Me.GroupBox1.Controls.Add(Me.Synchro_QM)
        Me.GroupBox1.Controls.Add(Me.Refresh_Only_QM)
        Me.GroupBox1.Controls.Add(Me.Incremental_QM)
        Me.GroupBox1.Controls.Add(Me.Imp_Synchro)
        Me.GroupBox1.Controls.Add(Me.Imp_Std_wo_Patient_Refresh)
        Me.GroupBox1.Controls.Add(Me.Imp_Standard)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(13, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(284, 162)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import Type"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.LightYellow
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.ErrorImage = Nothing
        Me.PictureBox3.Image = My.Resources.Resources.info
        Me.PictureBox3.InitialImage = Nothing
        Me.PictureBox3.Location = New System.Drawing.Point(247, 126)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'Imp_CSV
        '
        Me.Imp_CSV.AutoSize = True
        Me.Imp_CSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Imp_CSV.Location = New System.Drawing.Point(6, 126)
        Me.Imp_CSV.Name = "Imp_CSV"
        Me.Imp_CSV.Size = New System.Drawing.Size(101, 20)
        Me.Imp_CSV.TabIndex = 25
        Me.Imp_CSV.Text = "CSV-Type "
        Me.Imp_CSV.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LightYellow
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = My.Resources.Resources.info
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(247, 75)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'Imp_Refresh_Meds
        '
        Me.Imp_Refresh_Meds.AutoSize = True
        Me.Imp_Refresh_Meds.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Imp_Refresh_Meds.Location = New System.Drawing.Point(6, 75)
        Me.Imp_Refresh_Meds.Name = "Imp_Refresh_Meds"
        Me.Imp_Refresh_Meds.Size = New System.Drawing.Size(157, 20)
        Me.Imp_Refresh_Meds.TabIndex = 23
        Me.Imp_Refresh_Meds.Text = "Refresh Meds Only"
        Me.Imp_Refresh_Meds.UseVisualStyleBackColor = True
        '
        'Synchro_QM
        '
        Me.Synchro_QM.BackColor = System.Drawing.Color.LightYellow
        Me.Synchro_QM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Synchro_QM.ErrorImage = Nothing
        Me.Synchro_QM.Image = My.Resources.Resources.info
        Me.Synchro_QM.InitialImage = Nothing
        Me.Synchro_QM.Location = New System.Drawing.Point(247, 100)
        Me.Synchro_QM.Name = "Synchro_QM"
        Me.Synchro_QM.Size = New System.Drawing.Size(16, 16)
        Me.Synchro_QM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Synchro_QM.TabIndex = 22
        Me.Synchro_QM.TabStop = False
        '
        'Refresh_Only_QM
        '
        Me.Refresh_Only_QM.BackColor = System.Drawing.Color.LightYellow
        Me.Refresh_Only_QM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Refresh_Only_QM.ErrorImage = Nothing
        Me.Refresh_Only_QM.Image = My.Resources.Resources.info
        Me.Refresh_Only_QM.InitialImage = Nothing
        Me.Refresh_Only_QM.Location = New System.Drawing.Point(247, 50)
        Me.Refresh_Only_QM.Name = "Refresh_Only_QM"
        Me.Refresh_Only_QM.Size = New System.Drawing.Size(16, 16)
        Me.Refresh_Only_QM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Refresh_Only_QM.TabIndex = 21
        Me.Refresh_Only_QM.TabStop = False
        '
        'Incremental_QM
        '
        Me.Incremental_QM.BackColor = System.Drawing.Color.LightYellow
        Me.Incremental_QM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Incremental_QM.ErrorImage = Nothing
        Me.Incremental_QM.Image = My.Resources.Resources.info
        Me.Incremental_QM.InitialImage = Nothing
        Me.Incremental_QM.Location = New System.Drawing.Point(247, 25)
        Me.Incremental_QM.Name = "Incremental_QM"
        Me.Incremental_QM.Size = New System.Drawing.Size(16, 16)
        Me.Incremental_QM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Incremental_QM.TabIndex = 20
        Me.Incremental_QM.TabStop = False
        '
        'Imp_Synchro
        '
        Me.Imp_Synchro.AutoSize = True
        Me.Imp_Synchro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Imp_Synchro.Location = New System.Drawing.Point(6, 100)
        Me.Imp_Synchro.Name = "Imp_Synchro"
        Me.Imp_Synchro.Size = New System.Drawing.Size(164, 20)
        Me.Imp_Synchro.TabIndex = 7
        Me.Imp_Synchro.Text = "Full Synchronization"
        Me.Imp_Synchro.UseVisualStyleBackColor = True
        '
        'Imp_Std_wo_Patient_Refresh
        '
        Me.Imp_Std_wo_Patient_Refresh.AutoSize = True
        Me.Imp_Std_wo_Patient_Refresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Imp_Std_wo_Patient_Refresh.Location = New System.Drawing.Point(6, 50)
        Me.Imp_Std_wo_Patient_Refresh.Name = "Imp_Std_wo_Patient_Refresh"
        Me.Imp_Std_wo_Patient_Refresh.Size = New System.Drawing.Size(227, 20)
        Me.Imp_Std_wo_Patient_Refresh.TabIndex = 6
        Me.Imp_Std_wo_Patient_Refresh.Text = "Standard w/o Patient Refresh"
        Me.Imp_Std_wo_Patient_Refresh.UseVisualStyleBackColor = True
        '
        'Select_Import_File
        '
        Me.Select_Import_File.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Select_Import_File.Location = New System.Drawing.Point(14, 247)
        Me.Select_Import_File.Name = "Select_Import_File"
        Me.Select_Import_File.Size = New System.Drawing.Size(106, 23)
        Me.Select_Import_File.TabIndex = 7
        Me.Select_Import_File.Text = "Select Import File ..."
        '
        'Import_File
        '
        Me.Import_File.Location = New System.Drawing.Point(126, 249)
        Me.Import_File.Name = "Import_File"
        Me.Import_File.ReadOnly = True
        Me.Import_File.Size = New System.Drawing.Size(252, 20)
        Me.Import_File.TabIndex = 8
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Import_Rules
        '
        Me.Import_Rules.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Import_Rules.Location = New System.Drawing.Point(12, 12)
        Me.Import_Rules.Name = "Import_Rules"
        Me.Import_Rules.Size = New System.Drawing.Size(119, 23)
        Me.Import_Rules.TabIndex = 9
        Me.Import_Rules.Text = "Show Import Rules"
        '
        'Picture_Rules
        '
        Me.Picture_Rules.Image = My.Resources.Resources._01_Sep__11_11_25
        Me.Picture_Rules.Location = New System.Drawing.Point(332, 12)
        Me.Picture_Rules.Name = "Picture_Rules"
        Me.Picture_Rules.Size = New System.Drawing.Size(580, 142)
        Me.Picture_Rules.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture_Rules.TabIndex = 10
        Me.Picture_Rules.TabStop = False
        Me.Picture_Rules.Visible = False
        '
        'Import_A
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(514, 362)
        Me.Controls.Add(Me.Picture_Rules)
        Me.Controls.Add(Me.Import_Rules)
        Me.Controls.Add(Me.Import_File)
        Me.Controls.Add(Me.Select_Import_File)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import_A"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Synchro_QM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Refresh_Only_QM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Incremental_QM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Rules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Imp_Standard As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Imp_Synchro As System.Windows.Forms.RadioButton
    Friend WithEvents Imp_Std_wo_Patient_Refresh As System.Windows.Forms.RadioButton
    Friend WithEvents Incremental_QM As System.Windows.Forms.PictureBox
    Friend WithEvents Synchro_QM As System.Windows.Forms.PictureBox
    Friend WithEvents Refresh_Only_QM As System.Windows.Forms.PictureBox
    Friend WithEvents Select_Import_File As System.Windows.Forms.Button
    Friend WithEvents Import_File As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Imp_Refresh_Meds As System.Windows.Forms.RadioButton
    Friend WithEvents Import_Rules As System.Windows.Forms.Button
    Friend WithEvents Picture_Rules As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Imp_CSV As System.Windows.Forms.RadioButton
End Class
