<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mail_LTC_Code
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mail_LTC_Code))
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LTC_Code = New System.Windows.Forms.TextBox()
        Me.Msg = New System.Windows.Forms.Label()
        Me.Curr_Key = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Copy_CB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Send_Mail = New System.Windows.Forms.ToolStripButton()
        Me.Facility_List = New System.Windows.Forms.ComboBox()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(219, 169)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Facility "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Facility eMAR ID "
        '
        'LTC_Code
        '
        Me.LTC_Code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LTC_Code.Location = New System.Drawing.Point(149, 87)
        Me.LTC_Code.Name = "LTC_Code"
        Me.LTC_Code.ReadOnly = True
        Me.LTC_Code.Size = New System.Drawing.Size(321, 22)
        Me.LTC_Code.TabIndex = 5
        '
        'Msg
        '
        Me.Msg.AutoSize = True
        Me.Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msg.ForeColor = System.Drawing.Color.Red
        Me.Msg.Location = New System.Drawing.Point(12, 133)
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(80, 16)
        Me.Msg.TabIndex = 6
        Me.Msg.Text = "Message :"
        '
        'Curr_Key
        '
        Me.Curr_Key.AutoSize = True
        Me.Curr_Key.Location = New System.Drawing.Point(408, 71)
        Me.Curr_Key.Name = "Curr_Key"
        Me.Curr_Key.Size = New System.Drawing.Size(0, 13)
        Me.Curr_Key.TabIndex = 7
        Me.Curr_Key.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Tan
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Copy_CB, Me.ToolStripSeparator1, Me.Send_Mail})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(496, 27)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Copy_CB
        '
        Me.Copy_CB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Copy_CB.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copy_CB.Image = CType(resources.GetObject("Copy_CB.Image"), System.Drawing.Image)
        Me.Copy_CB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Copy_CB.Name = "Copy_CB"
        Me.Copy_CB.Size = New System.Drawing.Size(206, 24)
        Me.Copy_CB.Text = "Copy Facility eMAR ID to ClipBoard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'Send_Mail
        '
        Me.Send_Mail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Send_Mail.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Send_Mail.Image = CType(resources.GetObject("Send_Mail.Image"), System.Drawing.Image)
        Me.Send_Mail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Send_Mail.Name = "Send_Mail"
        Me.Send_Mail.Size = New System.Drawing.Size(128, 24)
        Me.Send_Mail.Text = "Send Codes in eMail"
        '
        'Facility_List
        '
        Me.Facility_List.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Facility_List.FormattingEnabled = True
        Me.Facility_List.Location = New System.Drawing.Point(149, 49)
        Me.Facility_List.Name = "Facility_List"
        Me.Facility_List.Size = New System.Drawing.Size(225, 21)
        Me.Facility_List.TabIndex = 9
        '
        'Mail_LTC_Code
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(496, 201)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Facility_List)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Curr_Key)
        Me.Controls.Add(Me.Msg)
        Me.Controls.Add(Me.LTC_Code)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Mail_LTC_Code"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mail LTC Code"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LTC_Code As System.Windows.Forms.TextBox
    Friend WithEvents Msg As Label
    Friend WithEvents Curr_Key As Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Copy_CB As System.Windows.Forms.ToolStripButton
    Friend WithEvents Send_Mail As System.Windows.Forms.ToolStripButton
    Friend WithEvents Facility_List As System.Windows.Forms.ComboBox
End Class
