<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class View_Logs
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
        Me.IDNOS = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.IDNOS.Name = "IDNOS"
        Me.IDNOS.Location = New System.Drawing.Point(12, 470)
        Me.IDNOS.Text = ""
        Me.IDNOS.AutoSize = True
        Me.Controls.Add(Me.IDNOS)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView2.Size = New System.Drawing.Size(876, 450)
        Me.Controls.Add(Me.DataGridView2)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Location = New System.Drawing.Point(813, 468)
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        Me.Controls.Add(Me.OK_Button)
        Me.IDNOS.Visible = False
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView2.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.Columns.Add("TSTMP", "Date / Time")
        Me.DataGridView2.Columns.Add("PATIENT_NAME", "Patient")
        Me.DataGridView2.Columns.Add("USERID", "User ID")
        Me.DataGridView2.Columns.Add("SOURCE", "Source")
        Me.DataGridView2.Columns.Add("REFERENCE", "Reference")
        Me.DataGridView2.Columns.Add("FIELD", "Field Name")
        Me.DataGridView2.Columns.Add("OLD_VALUE", "Old Value")
        Me.DataGridView2.Columns.Add("NEW_VALUE", "New Value")
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 500)
        Me.Name = "View_Logs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Logs"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents IDNOS As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
