<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Customizer_Loader
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Customizer_Loader))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Config_DB_Icon = New System.Windows.Forms.PictureBox()
        Me.Config_DB_Txt = New System.Windows.Forms.Label()
        Me.Local_Med_Info = New System.Windows.Forms.Label()
        Me.Local_Med_Icon = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Retrieve_Icon = New System.Windows.Forms.PictureBox()
        Me.Custom_Select_Label = New System.Windows.Forms.Label()
        Me.Custom_Select_Icon = New System.Windows.Forms.PictureBox()
        Me.Custom_Selection = New System.Windows.Forms.ComboBox()
        Me.Select_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.Config_DB_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Local_Med_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Retrieve_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Custom_Select_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Location = New System.Drawing.Point(157, 233)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Ok !"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Config_DB_Icon
        '
        Me.Config_DB_Icon.ErrorImage = My.Resources.Resources.invalid
        Me.Config_DB_Icon.InitialImage = CType(resources.GetObject("Config_DB_Icon.InitialImage"), System.Drawing.Image)
        Me.Config_DB_Icon.Location = New System.Drawing.Point(12, 132)
        Me.Config_DB_Icon.Name = "Config_DB_Icon"
        Me.Config_DB_Icon.Size = New System.Drawing.Size(34, 28)
        Me.Config_DB_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Config_DB_Icon.TabIndex = 8
        Me.Config_DB_Icon.TabStop = False
        '
        'Config_DB_Txt
        '
        Me.Config_DB_Txt.AutoSize = True
        Me.Config_DB_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Config_DB_Txt.Location = New System.Drawing.Point(59, 138)
        Me.Config_DB_Txt.Name = "Config_DB_Txt"
        Me.Config_DB_Txt.Size = New System.Drawing.Size(256, 19)
        Me.Config_DB_Txt.TabIndex = 10
        Me.Config_DB_Txt.Text = "Validate Configuration DataBase"
        '
        'Local_Med_Info
        '
        Me.Local_Med_Info.AutoSize = True
        Me.Local_Med_Info.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Local_Med_Info.Location = New System.Drawing.Point(58, 187)
        Me.Local_Med_Info.Name = "Local_Med_Info"
        Me.Local_Med_Info.Size = New System.Drawing.Size(261, 19)
        Me.Local_Med_Info.TabIndex = 20
        Me.Local_Med_Info.Text = "Applying Customization in Zentaza"
        '
        'Local_Med_Icon
        '
        Me.Local_Med_Icon.Location = New System.Drawing.Point(12, 181)
        Me.Local_Med_Icon.Name = "Local_Med_Icon"
        Me.Local_Med_Icon.Size = New System.Drawing.Size(33, 28)
        Me.Local_Med_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Local_Med_Icon.TabIndex = 19
        Me.Local_Med_Icon.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(59, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 19)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Retrieve Customization Info"
        '
        'Retrieve_Icon
        '
        Me.Retrieve_Icon.Location = New System.Drawing.Point(12, 16)
        Me.Retrieve_Icon.Name = "Retrieve_Icon"
        Me.Retrieve_Icon.Size = New System.Drawing.Size(34, 28)
        Me.Retrieve_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Retrieve_Icon.TabIndex = 22
        Me.Retrieve_Icon.TabStop = False
        '
        'Custom_Select_Label
        '
        Me.Custom_Select_Label.AutoSize = True
        Me.Custom_Select_Label.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Custom_Select_Label.Location = New System.Drawing.Point(58, 71)
        Me.Custom_Select_Label.Name = "Custom_Select_Label"
        Me.Custom_Select_Label.Size = New System.Drawing.Size(195, 19)
        Me.Custom_Select_Label.TabIndex = 26
        Me.Custom_Select_Label.Text = "Customization Selection"
        '
        'Custom_Select_Icon
        '
        Me.Custom_Select_Icon.ErrorImage = CType(resources.GetObject("Custom_Select_Icon.ErrorImage"), System.Drawing.Image)
        Me.Custom_Select_Icon.Location = New System.Drawing.Point(12, 65)
        Me.Custom_Select_Icon.Name = "Custom_Select_Icon"
        Me.Custom_Select_Icon.Size = New System.Drawing.Size(33, 28)
        Me.Custom_Select_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Custom_Select_Icon.TabIndex = 25
        Me.Custom_Select_Icon.TabStop = False
        '
        'Custom_Selection
        '
        Me.Custom_Selection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Custom_Selection.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Custom_Selection.FormattingEnabled = True
        Me.Custom_Selection.Location = New System.Drawing.Point(62, 94)
        Me.Custom_Selection.Name = "Custom_Selection"
        Me.Custom_Selection.Size = New System.Drawing.Size(333, 25)
        Me.Custom_Selection.Sorted = True
        Me.Custom_Selection.TabIndex = 27
        '
        'Select_Button
        '
        Me.Select_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Select_Button.Location = New System.Drawing.Point(401, 95)
        Me.Select_Button.Name = "Select_Button"
        Me.Select_Button.Size = New System.Drawing.Size(75, 27)
        Me.Select_Button.TabIndex = 28
        Me.Select_Button.Text = "Choose"
        Me.Select_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Cancel_Button.Location = New System.Drawing.Point(268, 233)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 29
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Customizer_Loader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(488, 268)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Select_Button)
        Me.Controls.Add(Me.Custom_Selection)
        Me.Controls.Add(Me.Custom_Select_Label)
        Me.Controls.Add(Me.Custom_Select_Icon)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Retrieve_Icon)
        Me.Controls.Add(Me.Local_Med_Info)
        Me.Controls.Add(Me.Local_Med_Icon)
        Me.Controls.Add(Me.Config_DB_Txt)
        Me.Controls.Add(Me.Config_DB_Icon)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimumSize = New System.Drawing.Size(504, 302)
        Me.Name = "Customizer_Loader"
        Me.Text = "Zentaza Customizer"
        CType(Me.Config_DB_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Local_Med_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Retrieve_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Custom_Select_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Config_DB_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Config_DB_Txt As System.Windows.Forms.Label
    Friend WithEvents Local_Med_Info As System.Windows.Forms.Label
    Friend WithEvents Local_Med_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Retrieve_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Custom_Select_Label As System.Windows.Forms.Label
    Friend WithEvents Custom_Select_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Custom_Selection As System.Windows.Forms.ComboBox
    Friend WithEvents Select_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
