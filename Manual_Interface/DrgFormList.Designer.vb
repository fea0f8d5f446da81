<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrgFormList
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
        Me.Remove_Drug_Form_Btn = New System.Windows.Forms.Button()
        Me.New_Drug_Form_Btn = New System.Windows.Forms.Button()
        Me.New_Drug_Form = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Drug_Form_ComboList = New System.Windows.Forms.ComboBox()
        Me.Drug_Form_Text = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.New_Desc = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(291, 197)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(380, 197)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Remove_Drug_Form_Btn
        '
        Me.Remove_Drug_Form_Btn.Location = New System.Drawing.Point(357, 31)
        Me.Remove_Drug_Form_Btn.Name = "Remove_Drug_Form_Btn"
        Me.Remove_Drug_Form_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Remove_Drug_Form_Btn.TabIndex = 76
        Me.Remove_Drug_Form_Btn.TabStop = False
        Me.Remove_Drug_Form_Btn.Text = "Remove"
        Me.Remove_Drug_Form_Btn.UseVisualStyleBackColor = True
        '
        'New_Drug_Form_Btn
        '
        Me.New_Drug_Form_Btn.Location = New System.Drawing.Point(357, 124)
        Me.New_Drug_Form_Btn.Name = "New_Drug_Form_Btn"
        Me.New_Drug_Form_Btn.Size = New System.Drawing.Size(75, 23)
        Me.New_Drug_Form_Btn.TabIndex = 71
        Me.New_Drug_Form_Btn.TabStop = False
        Me.New_Drug_Form_Btn.Text = "Create"
        Me.New_Drug_Form_Btn.UseVisualStyleBackColor = True
        '
        'New_Drug_Form
        '
        Me.New_Drug_Form.Location = New System.Drawing.Point(169, 102)
        Me.New_Drug_Form.MaxLength = 10
        Me.New_Drug_Form.Name = "New_Drug_Form"
        Me.New_Drug_Form.Size = New System.Drawing.Size(168, 20)
        Me.New_Drug_Form.TabIndex = 75
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(24, 31)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(92, 13)
        Me.Label97.TabIndex = 74
        Me.Label97.Text = "Form Abbreviation"
        '
        'Drug_Form_ComboList
        '
        Me.Drug_Form_ComboList.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drug_Form_ComboList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Drug_Form_ComboList.Location = New System.Drawing.Point(128, 31)
        Me.Drug_Form_ComboList.Name = "Drug_Form_ComboList"
        Me.Drug_Form_ComboList.Size = New System.Drawing.Size(209, 21)
        Me.Drug_Form_ComboList.Sorted = True
        Me.Drug_Form_ComboList.TabIndex = 73
        '
        'Drug_Form_Text
        '
        Me.Drug_Form_Text.AutoSize = True
        Me.Drug_Form_Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drug_Form_Text.Location = New System.Drawing.Point(128, 68)
        Me.Drug_Form_Text.Name = "Drug_Form_Text"
        Me.Drug_Form_Text.Size = New System.Drawing.Size(49, 16)
        Me.Drug_Form_Text.TabIndex = 77
        Me.Drug_Form_Text.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(62, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "New Abbreviation"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(62, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "New Description"
        '
        'New_Desc
        '
        Me.New_Desc.Location = New System.Drawing.Point(169, 128)
        Me.New_Desc.MaxLength = 10
        Me.New_Desc.Name = "New_Desc"
        Me.New_Desc.Size = New System.Drawing.Size(168, 20)
        Me.New_Desc.TabIndex = 79
        '
        'DrgFormList
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(497, 233)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.New_Desc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Drug_Form_Text)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Remove_Drug_Form_Btn)
        Me.Controls.Add(Me.New_Drug_Form_Btn)
        Me.Controls.Add(Me.New_Drug_Form)
        Me.Controls.Add(Me.Drug_Form_ComboList)
        Me.Controls.Add(Me.Label97)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DrgFormList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Drug Form List Maintenance"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Remove_Drug_Form_Btn As System.Windows.Forms.Button
    Friend WithEvents New_Drug_Form_Btn As System.Windows.Forms.Button
    Friend WithEvents New_Drug_Form As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Protected WithEvents Drug_Form_ComboList As System.Windows.Forms.ComboBox
    Friend WithEvents Drug_Form_Text As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents New_Desc As System.Windows.Forms.TextBox

End Class
