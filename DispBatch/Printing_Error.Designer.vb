<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Printing_Error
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
        Me.components = New System.ComponentModel.Container()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Wait_Label = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Error_Lbl = New System.Windows.Forms.Label()
        Me.Causes_Lbl = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Resolution_Lbl = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Stack_Cb = New System.Windows.Forms.ComboBox()
        Me.Inner_ex = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(330, 426)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(106, 30)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Close"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(134, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(417, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Zentaza has encountered an Exception printing the Document"
        '
        'Wait_Label
        '
        Me.Wait_Label.AutoSize = True
        Me.Wait_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Wait_Label.ForeColor = System.Drawing.Color.Black
        Me.Wait_Label.Location = New System.Drawing.Point(24, 64)
        Me.Wait_Label.Name = "Wait_Label"
        Me.Wait_Label.Size = New System.Drawing.Size(59, 20)
        Me.Wait_Label.TabIndex = 3
        Me.Wait_Label.Text = "Error :"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Error_Lbl
        '
        Me.Error_Lbl.AutoSize = True
        Me.Error_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Lbl.ForeColor = System.Drawing.Color.Red
        Me.Error_Lbl.Location = New System.Drawing.Point(89, 68)
        Me.Error_Lbl.Name = "Error_Lbl"
        Me.Error_Lbl.Size = New System.Drawing.Size(157, 16)
        Me.Error_Lbl.TabIndex = 4
        Me.Error_Lbl.Text = "Please restart Zentaza."
        '
        'Causes_Lbl
        '
        Me.Causes_Lbl.AutoSize = True
        Me.Causes_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Causes_Lbl.ForeColor = System.Drawing.Color.Red
        Me.Causes_Lbl.Location = New System.Drawing.Point(181, 141)
        Me.Causes_Lbl.Name = "Causes_Lbl"
        Me.Causes_Lbl.Size = New System.Drawing.Size(157, 16)
        Me.Causes_Lbl.TabIndex = 6
        Me.Causes_Lbl.Text = "Please restart Zentaza."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(24, 137)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(151, 20)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Possible Causes :"
        '
        'Resolution_Lbl
        '
        Me.Resolution_Lbl.AutoSize = True
        Me.Resolution_Lbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Resolution_Lbl.ForeColor = System.Drawing.Color.Red
        Me.Resolution_Lbl.Location = New System.Drawing.Point(181, 183)
        Me.Resolution_Lbl.Name = "Resolution_Lbl"
        Me.Resolution_Lbl.Size = New System.Drawing.Size(513, 16)
        Me.Resolution_Lbl.TabIndex = 8
        Me.Resolution_Lbl.Text = "Make sure your Printer is connected to the Network and is in Ready State."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(24, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 20)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Resolution :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(24, 326)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(137, 20)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Program Stack :"
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(642, 413)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(106, 43)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Send Error to Zentaza Support"
        '
        'Stack_Cb
        '
        Me.Stack_Cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Stack_Cb.FormattingEnabled = True
        Me.Stack_Cb.Location = New System.Drawing.Point(184, 328)
        Me.Stack_Cb.Name = "Stack_Cb"
        Me.Stack_Cb.Size = New System.Drawing.Size(417, 21)
        Me.Stack_Cb.TabIndex = 12
        '
        'Inner_ex
        '
        Me.Inner_ex.AutoSize = True
        Me.Inner_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Inner_ex.ForeColor = System.Drawing.Color.Red
        Me.Inner_ex.Location = New System.Drawing.Point(181, 101)
        Me.Inner_ex.Name = "Inner_ex"
        Me.Inner_ex.Size = New System.Drawing.Size(157, 16)
        Me.Inner_ex.TabIndex = 14
        Me.Inner_ex.Text = "Please restart Zentaza."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(24, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Inner Exception :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(181, 203)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(336, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Make sure the Printer Selected is a valid Printer"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(180, 222)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(406, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Try to print again after you have fixed the problems above"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(181, 252)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(539, 16)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "If you still cannot print with Zentaza and you are able to print to the same print" & _
    "er"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(181, 271)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(534, 16)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "with a different Program, then Send the Error to Zentaza support by clicking the"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(181, 290)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(240, 16)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "button on the corner of this screen"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Printing_Error
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 468)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Inner_ex)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Stack_Cb)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Resolution_Lbl)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Causes_Lbl)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Error_Lbl)
        Me.Controls.Add(Me.Wait_Label)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Printing_Error"
        Me.ShowIcon = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unhandled"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Wait_Label As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Error_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Resolution_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Causes_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Stack_Cb As System.Windows.Forms.ComboBox
    Friend WithEvents Inner_ex As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label

End Class
