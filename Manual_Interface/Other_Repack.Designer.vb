<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Other_Repack
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Cur_Pack = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Repack_ID = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "Current Pack ID :"
        Me.Label1.AutoSize = True
        Me.Controls.Add(Me.Label1)
        Me.Cur_Pack.Name = "Cur_Pack"
        Me.Cur_Pack.Location = New System.Drawing.Point(120, 15)
        Me.Cur_Pack.Text = ""
        Me.Cur_Pack.AutoSize = True
        Me.Controls.Add(Me.Cur_Pack)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Text = "Pack ID of the Repack :"
        Me.Label2.AutoSize = True
        Me.Controls.Add(Me.Label2)
        Me.Repack_ID.Name = "Repack_ID"
        Me.Repack_ID.Location = New System.Drawing.Point(140, 41)
        Me.Repack_ID.Size = New System.Drawing.Size(208, 20)
        Me.Controls.Add(Me.Repack_ID)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Location = New System.Drawing.Point(192, 75)
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        Me.Controls.Add(Me.OK_Button)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Location = New System.Drawing.Point(273, 75)
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.Text = "Cancel"
        Me.Controls.Add(Me.Cancel_Button)
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 110)
        Me.Name = "Other_Repack"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Repack"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cur_Pack As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Repack_ID As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
