<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class View_Log_Search_Dlg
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.AND_Patient = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PAtient = New System.Windows.Forms.TextBox()
        Me.RxNo = New System.Windows.Forms.TextBox()
        Me.AND_RxNo = New System.Windows.Forms.Button()
        Me.Drug_Name = New System.Windows.Forms.TextBox()
        Me.AND_Drug_Name = New System.Windows.Forms.Button()
        Me.NDC_No = New System.Windows.Forms.TextBox()
        Me.AND_NDC = New System.Windows.Forms.Button()
        Me.Userid = New System.Windows.Forms.TextBox()
        Me.Modif_Source = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AND_Userid = New System.Windows.Forms.Button()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(144, 258)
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
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "RxNo Contains"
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
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Userid doing the change"
        '
        'PAtient
        '
        Me.PAtient.Location = New System.Drawing.Point(156, 20)
        Me.PAtient.Name = "PAtient"
        Me.PAtient.Size = New System.Drawing.Size(191, 20)
        Me.PAtient.TabIndex = 0
        '
        'RxNo
        '
        Me.RxNo.Location = New System.Drawing.Point(156, 55)
        Me.RxNo.Name = "RxNo"
        Me.RxNo.Size = New System.Drawing.Size(191, 20)
        Me.RxNo.TabIndex = 1
        '
        'AND_RxNo
        '
        Me.AND_RxNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AND_RxNo.Location = New System.Drawing.Point(367, 55)
        Me.AND_RxNo.Name = "AND_RxNo"
        Me.AND_RxNo.Size = New System.Drawing.Size(41, 23)
        Me.AND_RxNo.TabIndex = 8
        Me.AND_RxNo.TabStop = False
        Me.AND_RxNo.Text = "AND"
        Me.AND_RxNo.UseVisualStyleBackColor = True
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
        'Userid
        '
        Me.Userid.Location = New System.Drawing.Point(156, 160)
        Me.Userid.Name = "Userid"
        Me.Userid.Size = New System.Drawing.Size(191, 20)
        Me.Userid.TabIndex = 4
        '
        'Modif_Source
        '
        Me.Modif_Source.Location = New System.Drawing.Point(156, 199)
        Me.Modif_Source.Name = "Modif_Source"
        Me.Modif_Source.Size = New System.Drawing.Size(191, 20)
        Me.Modif_Source.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Modification Source"
        '
        'AND_Userid
        '
        Me.AND_Userid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AND_Userid.Location = New System.Drawing.Point(367, 160)
        Me.AND_Userid.Name = "AND_Userid"
        Me.AND_Userid.Size = New System.Drawing.Size(41, 23)
        Me.AND_Userid.TabIndex = 15
        Me.AND_Userid.TabStop = False
        Me.AND_Userid.Text = "AND"
        Me.AND_Userid.UseVisualStyleBackColor = True
        '
        'View_Log_Search_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 297)
        Me.Controls.Add(Me.AND_Userid)
        Me.Controls.Add(Me.Modif_Source)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Userid)
        Me.Controls.Add(Me.NDC_No)
        Me.Controls.Add(Me.AND_NDC)
        Me.Controls.Add(Me.Drug_Name)
        Me.Controls.Add(Me.AND_Drug_Name)
        Me.Controls.Add(Me.RxNo)
        Me.Controls.Add(Me.AND_RxNo)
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
        Me.Name = "View_Log_Search_Dlg"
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
    Friend WithEvents RxNo As System.Windows.Forms.TextBox
    Friend WithEvents AND_RxNo As System.Windows.Forms.Button
    Friend WithEvents Drug_Name As System.Windows.Forms.TextBox
    Friend WithEvents AND_Drug_Name As System.Windows.Forms.Button
    Friend WithEvents NDC_No As System.Windows.Forms.TextBox
    Friend WithEvents AND_NDC As System.Windows.Forms.Button
    Friend WithEvents Userid As System.Windows.Forms.TextBox
    Friend WithEvents Modif_Source As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents AND_Userid As System.Windows.Forms.Button
End Class
