<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RxList_Field_Change
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Field_Name = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Field_Width = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Field_Font = New System.Windows.Forms.TextBox()
        Me.Field_Font_Delimited = New System.Windows.Forms.TextBox()
        Me.Field_Font_Choose = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        CType(Me.Field_Width, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "Field :"
        Me.Field_Name.Location = New System.Drawing.Point(70, 12)
        Me.Field_Name.Size = New System.Drawing.Size(230, 20)
        Me.Field_Name.ReadOnly = True
        Me.Field_Name.Name = "Field_Name"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Text = "Width :"
        Me.Field_Width.Location = New System.Drawing.Point(70, 40)
        Me.Field_Width.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Field_Width.Size = New System.Drawing.Size(70, 20)
        Me.Field_Width.Name = "Field_Width"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 71)
        Me.Label3.Text = "Font :"
        Me.Field_Font.Location = New System.Drawing.Point(70, 68)
        Me.Field_Font.Size = New System.Drawing.Size(195, 20)
        Me.Field_Font.ReadOnly = True
        Me.Field_Font.Name = "Field_Font"
        Me.Field_Font_Delimited.Visible = False
        Me.Field_Font_Delimited.Name = "Field_Font_Delimited"
        Me.Field_Font_Choose.Location = New System.Drawing.Point(271, 67)
        Me.Field_Font_Choose.Size = New System.Drawing.Size(29, 22)
        Me.Field_Font_Choose.Text = "..."
        Me.Field_Font_Choose.Name = "Field_Font_Choose"
        Me.OK_Button.Location = New System.Drawing.Point(144, 104)
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        Me.OK_Button.Name = "OK_Button"
        Me.Cancel_Button.Location = New System.Drawing.Point(225, 104)
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(314, 139)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Field_Name, Me.Label2, Me.Field_Width, Me.Label3, Me.Field_Font, Me.Field_Font_Delimited, Me.Field_Font_Choose, Me.OK_Button, Me.Cancel_Button})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "RxList_Field_Change"
        Me.Text = "Field"
        CType(Me.Field_Width, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Field_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Field_Width As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Field_Font As System.Windows.Forms.TextBox
    Friend WithEvents Field_Font_Delimited As System.Windows.Forms.TextBox
    Friend WithEvents Field_Font_Choose As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
End Class
