<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config_Mgr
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Delete_Cfg = New System.Windows.Forms.Button()
        Me.New_Facility_Btn = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Cfg_List = New System.Windows.Forms.ComboBox()
        Me.Dflt_Config = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(417, 151)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(71, 27)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        '
        'Delete_Cfg
        '
        Me.Delete_Cfg.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Delete_Cfg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Delete_Cfg.Location = New System.Drawing.Point(397, 21)
        Me.Delete_Cfg.Name = "Delete_Cfg"
        Me.Delete_Cfg.Size = New System.Drawing.Size(98, 48)
        Me.Delete_Cfg.TabIndex = 59
        Me.Delete_Cfg.TabStop = False
        Me.Delete_Cfg.Text = "Delete Configuration"
        Me.Delete_Cfg.UseVisualStyleBackColor = False
        '
        'New_Facility_Btn
        '
        Me.New_Facility_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.New_Facility_Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.New_Facility_Btn.Location = New System.Drawing.Point(18, 115)
        Me.New_Facility_Btn.Name = "New_Facility_Btn"
        Me.New_Facility_Btn.Size = New System.Drawing.Size(101, 44)
        Me.New_Facility_Btn.TabIndex = 54
        Me.New_Facility_Btn.TabStop = False
        Me.New_Facility_Btn.Text = "New Configuration"
        Me.New_Facility_Btn.UseVisualStyleBackColor = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(15, 32)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(126, 16)
        Me.Label41.TabIndex = 57
        Me.Label41.Text = "Configuration Name"
        '
        'Cfg_List
        '
        Me.Cfg_List.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cfg_List.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cfg_List.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cfg_List.Location = New System.Drawing.Point(147, 29)
        Me.Cfg_List.Name = "Cfg_List"
        Me.Cfg_List.Size = New System.Drawing.Size(231, 24)
        Me.Cfg_List.TabIndex = 56
        '
        'Dflt_Config
        '
        Me.Dflt_Config.AutoSize = True
        Me.Dflt_Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dflt_Config.Location = New System.Drawing.Point(147, 69)
        Me.Dflt_Config.Name = "Dflt_Config"
        Me.Dflt_Config.Size = New System.Drawing.Size(150, 20)
        Me.Dflt_Config.TabIndex = 60
        Me.Dflt_Config.Text = "Default Configuration"
        Me.Dflt_Config.UseVisualStyleBackColor = True
        '
        'Config_Mgr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(505, 187)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Dflt_Config)
        Me.Controls.Add(Me.Delete_Cfg)
        Me.Controls.Add(Me.New_Facility_Btn)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Cfg_List)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Config_Mgr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuration Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Delete_Cfg As System.Windows.Forms.Button
    Friend WithEvents New_Facility_Btn As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Protected WithEvents Cfg_List As System.Windows.Forms.ComboBox
    Friend WithEvents Dflt_Config As System.Windows.Forms.CheckBox
End Class
