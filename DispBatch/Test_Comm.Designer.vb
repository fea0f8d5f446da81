<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Test_Comm
  Inherits System.Windows.Forms.Form

  'Form remplace la méthode Dispose pour nettoyer la liste des composants.
  <System.Diagnostics.DebuggerNonUserCode()>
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.OK_Button = New System.Windows.Forms.Button()
    Me.PC_Name = New System.Windows.Forms.Label()
    Me.IP_Adr = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'OK_Button
    '
    Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.OK_Button.Location = New System.Drawing.Point(68, 100)
    Me.OK_Button.Name = "OK_Button"
    Me.OK_Button.Size = New System.Drawing.Size(67, 23)
    Me.OK_Button.TabIndex = 0
    Me.OK_Button.Text = "OK"
    '
    'PC_Name
    '
    Me.PC_Name.AutoSize = True
    Me.PC_Name.Location = New System.Drawing.Point(39, 34)
    Me.PC_Name.Name = "PC_Name"
    Me.PC_Name.Size = New System.Drawing.Size(55, 13)
    Me.PC_Name.TabIndex = 1
    Me.PC_Name.Text = "PC_Name"
    '
    'IP_Adr
    '
    Me.IP_Adr.AutoSize = True
    Me.IP_Adr.Location = New System.Drawing.Point(39, 65)
    Me.IP_Adr.Name = "IP_Adr"
    Me.IP_Adr.Size = New System.Drawing.Size(39, 13)
    Me.IP_Adr.TabIndex = 2
    Me.IP_Adr.Text = "IP_Adr"
    '
    'Test_Comm
    '
    Me.AcceptButton = Me.OK_Button
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(208, 135)
    Me.Controls.Add(Me.OK_Button)
    Me.Controls.Add(Me.IP_Adr)
    Me.Controls.Add(Me.PC_Name)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Test_Comm"
    Me.ShowIcon = True
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Test_Comm"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents PC_Name As Label
  Friend WithEvents IP_Adr As Label
End Class
