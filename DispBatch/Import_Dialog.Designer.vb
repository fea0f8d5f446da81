<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Import_Dialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Import_Dialog))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Rec_Insert = New System.Windows.Forms.Label()
        Me.Rec_Replace = New System.Windows.Forms.Label()
        Me.Warning_Lst = New System.Windows.Forms.ComboBox()
        Me.Warning_Title = New System.Windows.Forms.Label()
        Me.Rec_Error = New System.Windows.Forms.Label()
        Me.Copy_CB = New System.Windows.Forms.Button()
        Me.Med_Replace = New System.Windows.Forms.Label()
        Me.Med_Insert = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Med_Ignore = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Rec_Ignore = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Med_Delete = New System.Windows.Forms.Label()
        Me.Med_Delete_title = New System.Windows.Forms.Label()
        Me.Rec_Delete = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Cancel_Btn = New System.Windows.Forms.Button()
        Me.Rec_Warn = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(284, 328)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(215, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Number of Patients Inserted :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(223, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Number of Patients Replaced :"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 299)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(619, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 5
        '
        'Rec_Insert
        '
        Me.Rec_Insert.AutoSize = True
        Me.Rec_Insert.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rec_Insert.Location = New System.Drawing.Point(272, 22)
        Me.Rec_Insert.Name = "Rec_Insert"
        Me.Rec_Insert.Size = New System.Drawing.Size(16, 18)
        Me.Rec_Insert.TabIndex = 6
        Me.Rec_Insert.Text = "0"
        '
        'Rec_Replace
        '
        Me.Rec_Replace.AutoSize = True
        Me.Rec_Replace.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rec_Replace.Location = New System.Drawing.Point(272, 54)
        Me.Rec_Replace.Name = "Rec_Replace"
        Me.Rec_Replace.Size = New System.Drawing.Size(16, 18)
        Me.Rec_Replace.TabIndex = 7
        Me.Rec_Replace.Text = "0"
        '
        'Warning_Lst
        '
        Me.Warning_Lst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Warning_Lst.FormattingEnabled = True
        Me.Warning_Lst.Location = New System.Drawing.Point(12, 210)
        Me.Warning_Lst.Name = "Warning_Lst"
        Me.Warning_Lst.Size = New System.Drawing.Size(616, 21)
        Me.Warning_Lst.TabIndex = 10
        '
        'Warning_Title
        '
        Me.Warning_Title.AutoSize = True
        Me.Warning_Title.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Warning_Title.Location = New System.Drawing.Point(12, 178)
        Me.Warning_Title.Name = "Warning_Title"
        Me.Warning_Title.Size = New System.Drawing.Size(139, 18)
        Me.Warning_Title.TabIndex = 11
        Me.Warning_Title.Text = "Number of Errors :"
        '
        'Rec_Error
        '
        Me.Rec_Error.AutoSize = True
        Me.Rec_Error.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rec_Error.Location = New System.Drawing.Point(272, 178)
        Me.Rec_Error.Name = "Rec_Error"
        Me.Rec_Error.Size = New System.Drawing.Size(16, 18)
        Me.Rec_Error.TabIndex = 12
        Me.Rec_Error.Text = "0"
        '
        'Copy_CB
        '
        Me.Copy_CB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Copy_CB.Location = New System.Drawing.Point(476, 237)
        Me.Copy_CB.Name = "Copy_CB"
        Me.Copy_CB.Size = New System.Drawing.Size(152, 23)
        Me.Copy_CB.TabIndex = 13
        Me.Copy_CB.Text = "Copy Msgs to Clipboard"
        '
        'Med_Replace
        '
        Me.Med_Replace.AutoSize = True
        Me.Med_Replace.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_Replace.Location = New System.Drawing.Point(582, 54)
        Me.Med_Replace.Name = "Med_Replace"
        Me.Med_Replace.Size = New System.Drawing.Size(16, 18)
        Me.Med_Replace.TabIndex = 17
        Me.Med_Replace.Text = "0"
        '
        'Med_Insert
        '
        Me.Med_Insert.AutoSize = True
        Me.Med_Insert.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_Insert.Location = New System.Drawing.Point(582, 22)
        Me.Med_Insert.Name = "Med_Insert"
        Me.Med_Insert.Size = New System.Drawing.Size(16, 18)
        Me.Med_Insert.TabIndex = 16
        Me.Med_Insert.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(344, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(204, 18)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Number of Meds Replaced :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(344, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(196, 18)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Number of Meds Inserted :"
        '
        'Med_Ignore
        '
        Me.Med_Ignore.AutoSize = True
        Me.Med_Ignore.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_Ignore.Location = New System.Drawing.Point(582, 86)
        Me.Med_Ignore.Name = "Med_Ignore"
        Me.Med_Ignore.Size = New System.Drawing.Size(16, 18)
        Me.Med_Ignore.TabIndex = 21
        Me.Med_Ignore.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(344, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(192, 18)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Number of Meds Ignored :"
        '
        'Rec_Ignore
        '
        Me.Rec_Ignore.AutoSize = True
        Me.Rec_Ignore.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rec_Ignore.Location = New System.Drawing.Point(272, 86)
        Me.Rec_Ignore.Name = "Rec_Ignore"
        Me.Rec_Ignore.Size = New System.Drawing.Size(16, 18)
        Me.Rec_Ignore.TabIndex = 19
        Me.Rec_Ignore.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(211, 18)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Number of Patients Ignored :"
        '
        'Med_Delete
        '
        Me.Med_Delete.AutoSize = True
        Me.Med_Delete.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_Delete.Location = New System.Drawing.Point(582, 116)
        Me.Med_Delete.Name = "Med_Delete"
        Me.Med_Delete.Size = New System.Drawing.Size(16, 18)
        Me.Med_Delete.TabIndex = 25
        Me.Med_Delete.Text = "0"
        '
        'Med_Delete_title
        '
        Me.Med_Delete_title.AutoSize = True
        Me.Med_Delete_title.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Med_Delete_title.Location = New System.Drawing.Point(344, 116)
        Me.Med_Delete_title.Name = "Med_Delete_title"
        Me.Med_Delete_title.Size = New System.Drawing.Size(193, 18)
        Me.Med_Delete_title.TabIndex = 24
        Me.Med_Delete_title.Text = "Number of Meds Deleted :"
        '
        'Rec_Delete
        '
        Me.Rec_Delete.AutoSize = True
        Me.Rec_Delete.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rec_Delete.Location = New System.Drawing.Point(272, 116)
        Me.Rec_Delete.Name = "Rec_Delete"
        Me.Rec_Delete.Size = New System.Drawing.Size(16, 18)
        Me.Rec_Delete.TabIndex = 23
        Me.Rec_Delete.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(212, 18)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Number of Patients Deleted :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 278)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 18)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Progress ..."
        '
        'Cancel_Btn
        '
        Me.Cancel_Btn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Btn.Location = New System.Drawing.Point(531, 328)
        Me.Cancel_Btn.Name = "Cancel_Btn"
        Me.Cancel_Btn.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Btn.TabIndex = 27
        Me.Cancel_Btn.Text = "Cancel"
        '
        'Rec_Warn
        '
        Me.Rec_Warn.AutoSize = True
        Me.Rec_Warn.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rec_Warn.Location = New System.Drawing.Point(582, 178)
        Me.Rec_Warn.Name = "Rec_Warn"
        Me.Rec_Warn.Size = New System.Drawing.Size(16, 18)
        Me.Rec_Warn.TabIndex = 29
        Me.Rec_Warn.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(344, 178)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 18)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Number of Warnings :"
        '
        'Import_Dialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 368)
        Me.Controls.Add(Me.Rec_Warn)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Cancel_Btn)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Med_Delete)
        Me.Controls.Add(Me.Med_Delete_title)
        Me.Controls.Add(Me.Rec_Delete)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Med_Ignore)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Rec_Ignore)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Med_Replace)
        Me.Controls.Add(Me.Med_Insert)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Copy_CB)
        Me.Controls.Add(Me.Rec_Error)
        Me.Controls.Add(Me.Warning_Title)
        Me.Controls.Add(Me.Warning_Lst)
        Me.Controls.Add(Me.Rec_Replace)
        Me.Controls.Add(Me.Rec_Insert)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import_Dialog"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Data ..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Rec_Insert As System.Windows.Forms.Label
    Friend WithEvents Rec_Replace As System.Windows.Forms.Label
    Friend WithEvents Warning_Lst As System.Windows.Forms.ComboBox
    Friend WithEvents Warning_Title As System.Windows.Forms.Label
    Friend WithEvents Rec_Error As System.Windows.Forms.Label
    Friend WithEvents Copy_CB As System.Windows.Forms.Button
    Friend WithEvents Med_Replace As System.Windows.Forms.Label
    Friend WithEvents Med_Insert As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Med_Ignore As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Rec_Ignore As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Med_Delete As System.Windows.Forms.Label
    Friend WithEvents Med_Delete_title As System.Windows.Forms.Label
    Friend WithEvents Rec_Delete As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Cancel_Btn As System.Windows.Forms.Button
    Friend WithEvents Rec_Warn As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
