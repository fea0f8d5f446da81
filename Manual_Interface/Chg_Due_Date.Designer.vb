<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Chg_Due_Date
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
        Me.Patient_Name = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cur_Date = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Text = "Patient :"
        Me.Label1.AutoSize = True
        Me.Controls.Add(Me.Label1)
        Me.Patient_Name.Name = "Patient_Name"
        Me.Patient_Name.Location = New System.Drawing.Point(110, 12)
        Me.Patient_Name.Text = ""
        Me.Patient_Name.AutoSize = True
        Me.Controls.Add(Me.Patient_Name)
        Me.Label2.Name = "Label2"
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.Text = "Current Due Date :"
        Me.Label2.AutoSize = True
        Me.Controls.Add(Me.Label2)
        Me.Cur_Date.Name = "Cur_Date"
        Me.Cur_Date.Location = New System.Drawing.Point(110, 36)
        Me.Cur_Date.Text = ""
        Me.Cur_Date.AutoSize = True
        Me.Controls.Add(Me.Cur_Date)
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New System.Drawing.Point(12, 62)
        Me.Label3.Text = "New Due Date :"
        Me.Label3.AutoSize = True
        Me.Controls.Add(Me.Label3)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Location = New System.Drawing.Point(110, 58)
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Location = New System.Drawing.Point(154, 95)
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        Me.Controls.Add(Me.OK_Button)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Location = New System.Drawing.Point(235, 95)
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
        Me.ClientSize = New System.Drawing.Size(330, 130)
        Me.Name = "Chg_Due_Date"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Due Date"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Patient_Name As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Cur_Date As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
