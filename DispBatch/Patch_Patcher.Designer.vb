<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Patch_Patcher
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
        Me.Look_Patch_Txt = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Look_Patch_Txt
        '
        Me.Look_Patch_Txt.AutoSize = True
        Me.Look_Patch_Txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Look_Patch_Txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Look_Patch_Txt.Location = New System.Drawing.Point(45, 33)
        Me.Look_Patch_Txt.Name = "Look_Patch_Txt"
        Me.Look_Patch_Txt.Size = New System.Drawing.Size(342, 19)
        Me.Look_Patch_Txt.TabIndex = 95
        Me.Look_Patch_Txt.Text = "Looking for Latest version of Zentaza Patcher"
        '
        'Patch_Patcher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 87)
        Me.ControlBox = False
        Me.Controls.Add(Me.Look_Patch_Txt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Patch_Patcher"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Patch_Patcher"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Look_Patch_Txt As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
