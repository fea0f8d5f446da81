<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Color_Sel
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
        Me.AM_Sel = New System.Windows.Forms.Button()
        Me.PM_Sel = New System.Windows.Forms.Button()
        Me.SP_Sel = New System.Windows.Forms.Button()
        Me.HS_Sel = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PRN_Sel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.New_Color_Set = New System.Windows.Forms.Button()
        Me.New_Set_Name = New System.Windows.Forms.TextBox()
        Me.Delete_Set = New System.Windows.Forms.Button()
        Me.ColSet_NAme = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(225, 211)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'AM_Sel
        '
        Me.AM_Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AM_Sel.Location = New System.Drawing.Point(13, 88)
        Me.AM_Sel.Name = "AM_Sel"
        Me.AM_Sel.Size = New System.Drawing.Size(90, 90)
        Me.AM_Sel.TabIndex = 5
        Me.AM_Sel.Text = "Morning"
        Me.AM_Sel.UseVisualStyleBackColor = True
        '
        'PM_Sel
        '
        Me.PM_Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PM_Sel.Location = New System.Drawing.Point(113, 88)
        Me.PM_Sel.Name = "PM_Sel"
        Me.PM_Sel.Size = New System.Drawing.Size(90, 90)
        Me.PM_Sel.TabIndex = 6
        Me.PM_Sel.Text = "Noon"
        Me.PM_Sel.UseVisualStyleBackColor = True
        '
        'SP_Sel
        '
        Me.SP_Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SP_Sel.Location = New System.Drawing.Point(213, 88)
        Me.SP_Sel.Name = "SP_Sel"
        Me.SP_Sel.Size = New System.Drawing.Size(90, 90)
        Me.SP_Sel.TabIndex = 7
        Me.SP_Sel.Text = "Evening"
        Me.SP_Sel.UseVisualStyleBackColor = True
        '
        'HS_Sel
        '
        Me.HS_Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HS_Sel.Location = New System.Drawing.Point(313, 88)
        Me.HS_Sel.Name = "HS_Sel"
        Me.HS_Sel.Size = New System.Drawing.Size(90, 90)
        Me.HS_Sel.TabIndex = 8
        Me.HS_Sel.Text = "BedTime"
        Me.HS_Sel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(11, 197)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 37)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Reset Values"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PRN_Sel
        '
        Me.PRN_Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRN_Sel.Location = New System.Drawing.Point(413, 88)
        Me.PRN_Sel.Name = "PRN_Sel"
        Me.PRN_Sel.Size = New System.Drawing.Size(90, 90)
        Me.PRN_Sel.TabIndex = 11
        Me.PRN_Sel.Text = "PRN's"
        Me.PRN_Sel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Color Set Name"
        '
        'New_Color_Set
        '
        Me.New_Color_Set.Location = New System.Drawing.Point(41, 46)
        Me.New_Color_Set.Name = "New_Color_Set"
        Me.New_Color_Set.Size = New System.Drawing.Size(75, 23)
        Me.New_Color_Set.TabIndex = 13
        Me.New_Color_Set.Text = "New Set"
        Me.New_Color_Set.UseVisualStyleBackColor = True
        '
        'New_Set_Name
        '
        Me.New_Set_Name.Location = New System.Drawing.Point(122, 48)
        Me.New_Set_Name.Name = "New_Set_Name"
        Me.New_Set_Name.Size = New System.Drawing.Size(155, 20)
        Me.New_Set_Name.TabIndex = 15
        '
        'Delete_Set
        '
        Me.Delete_Set.Location = New System.Drawing.Point(413, 13)
        Me.Delete_Set.Name = "Delete_Set"
        Me.Delete_Set.Size = New System.Drawing.Size(92, 37)
        Me.Delete_Set.TabIndex = 16
        Me.Delete_Set.Text = "Delete Current Color Set"
        Me.Delete_Set.UseVisualStyleBackColor = True
        '
        'ColSet_NAme
        '
        Me.ColSet_NAme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColSet_NAme.FormattingEnabled = True
        Me.ColSet_NAme.Location = New System.Drawing.Point(122, 12)
        Me.ColSet_NAme.Name = "ColSet_NAme"
        Me.ColSet_NAme.Size = New System.Drawing.Size(194, 21)
        Me.ColSet_NAme.TabIndex = 17
        '
        'Color_Sel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(525, 241)
        Me.ControlBox = False
        Me.Controls.Add(Me.ColSet_NAme)
        Me.Controls.Add(Me.Delete_Set)
        Me.Controls.Add(Me.New_Set_Name)
        Me.Controls.Add(Me.New_Color_Set)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PRN_Sel)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.HS_Sel)
        Me.Controls.Add(Me.SP_Sel)
        Me.Controls.Add(Me.PM_Sel)
        Me.Controls.Add(Me.AM_Sel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Color_Sel"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color Selection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents AM_Sel As System.Windows.Forms.Button
    Friend WithEvents PM_Sel As System.Windows.Forms.Button
    Friend WithEvents SP_Sel As System.Windows.Forms.Button
    Friend WithEvents HS_Sel As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PRN_Sel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents New_Color_Set As System.Windows.Forms.Button
    Friend WithEvents New_Set_Name As System.Windows.Forms.TextBox
    Friend WithEvents Delete_Set As System.Windows.Forms.Button
    Friend WithEvents ColSet_NAme As System.Windows.Forms.ComboBox

End Class
