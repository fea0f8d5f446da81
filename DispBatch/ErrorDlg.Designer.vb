<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorDlg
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
        Me.Error_Txt = New System.Windows.Forms.Label()
        Me.Error_Txt2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(348, 137)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Error_Txt
        '
        Me.Error_Txt.AutoSize = True
        Me.Error_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Txt.ForeColor = System.Drawing.Color.Red
        Me.Error_Txt.Location = New System.Drawing.Point(11, 39)
        Me.Error_Txt.Name = "Error_Txt"
        Me.Error_Txt.Size = New System.Drawing.Size(55, 16)
        Me.Error_Txt.TabIndex = 1
        Me.Error_Txt.Text = "Label1"
        Me.Error_Txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Error_Txt2
        '
        Me.Error_Txt2.AutoSize = True
        Me.Error_Txt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Error_Txt2.ForeColor = System.Drawing.Color.Red
        Me.Error_Txt2.Location = New System.Drawing.Point(11, 79)
        Me.Error_Txt2.Name = "Error_Txt2"
        Me.Error_Txt2.Size = New System.Drawing.Size(55, 16)
        Me.Error_Txt2.TabIndex = 2
        Me.Error_Txt2.Text = "Label1"
        Me.Error_Txt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ErrorDlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 172)
        Me.ControlBox = False
        Me.Controls.Add(Me.Error_Txt2)
        Me.Controls.Add(Me.Error_Txt)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ErrorDlg"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Error !"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Error_Txt As System.Windows.Forms.Label
    Friend WithEvents Error_Txt2 As System.Windows.Forms.Label
End Class
