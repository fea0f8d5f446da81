<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PTL_Error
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Error_Msg = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Retry = New System.Windows.Forms.Button()
        Me.Device_Index = New System.Windows.Forms.Label()
        Me.Status_Error = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Location = New System.Drawing.Point(361, 280)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(106, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Pick-To-Light Device Error"
        '
        'Error_Msg
        '
        Me.Error_Msg.AutoSize = True
        Me.Error_Msg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Msg.ForeColor = System.Drawing.Color.Red
        Me.Error_Msg.Location = New System.Drawing.Point(77, 76)
        Me.Error_Msg.Name = "Error_Msg"
        Me.Error_Msg.Size = New System.Drawing.Size(164, 20)
        Me.Error_Msg.TabIndex = 2
        Me.Error_Msg.Text = "No Drivers installed"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Error :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(46, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(332, 20)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Please make sure the Device is powered"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(64, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(290, 20)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "and connected through a USB Port"
        '
        'Retry
        '
        Me.Retry.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Retry.Location = New System.Drawing.Point(138, 198)
        Me.Retry.Name = "Retry"
        Me.Retry.Size = New System.Drawing.Size(120, 30)
        Me.Retry.TabIndex = 6
        Me.Retry.Text = "Retry to Connect"
        Me.Retry.UseVisualStyleBackColor = False
        '
        'Device_Index
        '
        Me.Device_Index.AutoSize = True
        Me.Device_Index.Location = New System.Drawing.Point(12, 250)
        Me.Device_Index.Name = "Device_Index"
        Me.Device_Index.TabIndex = 7
        '
        'Status_Error
        '
        Me.Status_Error.AutoSize = True
        Me.Status_Error.Location = New System.Drawing.Point(12, 102)
        Me.Status_Error.Name = "Status_Error"
        Me.Status_Error.TabIndex = 8
        '
        'No_Drivers
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(445, 315)
        Me.ControlBox = False
        Me.Controls.Add(Me.Status_Error)
        Me.Controls.Add(Me.Device_Index)
        Me.Controls.Add(Me.Retry)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Error_Msg)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "No_Drivers"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pick-To-Light Error"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Error_Msg As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Retry As System.Windows.Forms.Button
    Friend WithEvents Device_Index As System.Windows.Forms.Label
    Friend WithEvents Status_Error As System.Windows.Forms.Label

End Class
