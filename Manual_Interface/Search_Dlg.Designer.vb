<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Search_Dlg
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.AND_Patient = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.PAtient = New System.Windows.Forms.TextBox
        Me.Facility = New System.Windows.Forms.TextBox
        Me.AND_Facility = New System.Windows.Forms.Button
        Me.Drug_Name = New System.Windows.Forms.TextBox
        Me.AND_Drug_Name = New System.Windows.Forms.Button
        Me.NDC_No = New System.Windows.Forms.TextBox
        Me.AND_NDC = New System.Windows.Forms.Button
        Me.Drug_Desc = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(144, 212)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 99
        Me.OK_Button.TabStop = False
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 99
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Patient Name Contains"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Drug Name Contains"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "NDC No Contains"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Facility Contains"
        '
        'AND_Patient
        '
        Me.AND_Patient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AND_Patient.Location = New System.Drawing.Point(367, 20)
        Me.AND_Patient.Name = "AND_Patient"
        Me.AND_Patient.Size = New System.Drawing.Size(41, 23)
        Me.AND_Patient.TabIndex = 5
        Me.AND_Patient.TabStop = False
        Me.AND_Patient.Text = "AND"
        Me.AND_Patient.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 165)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Drug Description Contains"
        '
        'PAtient
        '
        Me.PAtient.Location = New System.Drawing.Point(156, 20)
        Me.PAtient.Name = "PAtient"
        Me.PAtient.Size = New System.Drawing.Size(191, 20)
        Me.PAtient.TabIndex = 0
        '
        'Facility
        '
        Me.Facility.Location = New System.Drawing.Point(156, 55)
        Me.Facility.Name = "Facility"
        Me.Facility.Size = New System.Drawing.Size(191, 20)
        Me.Facility.TabIndex = 1
        '
        'AND_Facility
        '
        Me.AND_Facility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AND_Facility.Location = New System.Drawing.Point(367, 55)
        Me.AND_Facility.Name = "AND_Facility"
        Me.AND_Facility.Size = New System.Drawing.Size(41, 23)
        Me.AND_Facility.TabIndex = 8
        Me.AND_Facility.TabStop = False
        Me.AND_Facility.Text = "AND"
        Me.AND_Facility.UseVisualStyleBackColor = True
        '
        'Drug_Name
        '
        Me.Drug_Name.Location = New System.Drawing.Point(156, 90)
        Me.Drug_Name.Name = "Drug_Name"
        Me.Drug_Name.Size = New System.Drawing.Size(191, 20)
        Me.Drug_Name.TabIndex = 2
        '
        'AND_Drug_Name
        '
        Me.AND_Drug_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AND_Drug_Name.Location = New System.Drawing.Point(367, 90)
        Me.AND_Drug_Name.Name = "AND_Drug_Name"
        Me.AND_Drug_Name.Size = New System.Drawing.Size(41, 23)
        Me.AND_Drug_Name.TabIndex = 10
        Me.AND_Drug_Name.TabStop = False
        Me.AND_Drug_Name.Text = "AND"
        Me.AND_Drug_Name.UseVisualStyleBackColor = True
        '
        'NDC_No
        '
        Me.NDC_No.Location = New System.Drawing.Point(156, 125)
        Me.NDC_No.Name = "NDC_No"
        Me.NDC_No.Size = New System.Drawing.Size(191, 20)
        Me.NDC_No.TabIndex = 3
        '
        'AND_NDC
        '
        Me.AND_NDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AND_NDC.Location = New System.Drawing.Point(367, 125)
        Me.AND_NDC.Name = "AND_NDC"
        Me.AND_NDC.Size = New System.Drawing.Size(41, 23)
        Me.AND_NDC.TabIndex = 12
        Me.AND_NDC.TabStop = False
        Me.AND_NDC.Text = "AND"
        Me.AND_NDC.UseVisualStyleBackColor = True
        '
        'Drug_Desc
        '
        Me.Drug_Desc.Location = New System.Drawing.Point(156, 160)
        Me.Drug_Desc.Name = "Drug_Desc"
        Me.Drug_Desc.Size = New System.Drawing.Size(191, 20)
        Me.Drug_Desc.TabIndex = 4
        '
        'Search_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 251)
        Me.Controls.Add(Me.Drug_Desc)
        Me.Controls.Add(Me.NDC_No)
        Me.Controls.Add(Me.AND_NDC)
        Me.Controls.Add(Me.Drug_Name)
        Me.Controls.Add(Me.AND_Drug_Name)
        Me.Controls.Add(Me.Facility)
        Me.Controls.Add(Me.AND_Facility)
        Me.Controls.Add(Me.PAtient)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.AND_Patient)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Search_Dlg"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search ..."
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AND_Patient As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PAtient As System.Windows.Forms.TextBox
    Friend WithEvents Facility As System.Windows.Forms.TextBox
    Friend WithEvents AND_Facility As System.Windows.Forms.Button
    Friend WithEvents Drug_Name As System.Windows.Forms.TextBox
    Friend WithEvents AND_Drug_Name As System.Windows.Forms.Button
    Friend WithEvents NDC_No As System.Windows.Forms.TextBox
    Friend WithEvents AND_NDC As System.Windows.Forms.Button
    Friend WithEvents Drug_Desc As System.Windows.Forms.TextBox

End Class
