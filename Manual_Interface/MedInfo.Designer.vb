<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MedInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MedInfo))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Med_Combo = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Drug_Name = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Drug_Desc = New System.Windows.Forms.TextBox()
        Me.Choose_Button = New System.Windows.Forms.Button()
        Me.sqliteSelectCommand1 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteInsertCommand1 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteUpdateCommand1 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteDeleteCommand1 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteSelectCommand2 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteInsertCommand2 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteUpdateCommand2 = New System.Data.SQLite.SQLiteCommand()
        Me.sqliteDeleteCommand2 = New System.Data.SQLite.SQLiteCommand()
        Me.Lookup_Label = New System.Windows.Forms.Label()
        Me.Drug_Form = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Drug_Batch = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Drug_Expiry = New System.Windows.Forms.TextBox()
        Me.Drug_Side_effects = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Drug_Brand = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Drug_Mfg = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Drug_Generic = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Drug_Imprint = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NAme_Lookup = New System.Windows.Forms.Button()
        Me.Lookup_NDC = New System.Windows.Forms.Button()
        Me.NDC_Code = New System.Windows.Forms.MaskedTextBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Med_Combo
        '
        Me.Med_Combo.FormattingEnabled = True
        resources.ApplyResources(Me.Med_Combo, "Med_Combo")
        Me.Med_Combo.Name = "Med_Combo"
        Me.Med_Combo.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Drug_Name
        '
        resources.ApplyResources(Me.Drug_Name, "Drug_Name")
        Me.Drug_Name.Name = "Drug_Name"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Drug_Desc
        '
        resources.ApplyResources(Me.Drug_Desc, "Drug_Desc")
        Me.Drug_Desc.Name = "Drug_Desc"
        '
        'Choose_Button
        '
        Me.Choose_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.Choose_Button, "Choose_Button")
        Me.Choose_Button.Name = "Choose_Button"
        Me.Choose_Button.TabStop = False
        Me.Choose_Button.UseVisualStyleBackColor = False
        '
        'sqliteSelectCommand1
        '
        Me.sqliteSelectCommand1.CommandText = Nothing
        '
        'sqliteInsertCommand1
        '
        Me.sqliteInsertCommand1.CommandText = Nothing
        '
        'sqliteUpdateCommand1
        '
        Me.sqliteUpdateCommand1.CommandText = Nothing
        '
        'sqliteDeleteCommand1
        '
        Me.sqliteDeleteCommand1.CommandText = Nothing
        '
        'sqliteSelectCommand2
        '
        Me.sqliteSelectCommand2.CommandText = Nothing
        '
        'sqliteInsertCommand2
        '
        Me.sqliteInsertCommand2.CommandText = Nothing
        '
        'sqliteUpdateCommand2
        '
        Me.sqliteUpdateCommand2.CommandText = Nothing
        '
        'sqliteDeleteCommand2
        '
        Me.sqliteDeleteCommand2.CommandText = Nothing
        '
        'Lookup_Label
        '
        resources.ApplyResources(Me.Lookup_Label, "Lookup_Label")
        Me.Lookup_Label.Name = "Lookup_Label"
        '
        'Drug_Form
        '
        Me.Drug_Form.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Drug_Form.FormattingEnabled = True
        Me.Drug_Form.Items.AddRange(New Object() {resources.GetString("Drug_Form.Items"), resources.GetString("Drug_Form.Items1"), resources.GetString("Drug_Form.Items2"), resources.GetString("Drug_Form.Items3")})
        resources.ApplyResources(Me.Drug_Form, "Drug_Form")
        Me.Drug_Form.Name = "Drug_Form"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Drug_Batch
        '
        Me.Drug_Batch.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Batch, "Drug_Batch")
        Me.Drug_Batch.Name = "Drug_Batch"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Drug_Expiry
        '
        Me.Drug_Expiry.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Expiry, "Drug_Expiry")
        Me.Drug_Expiry.Name = "Drug_Expiry"
        '
        'Drug_Side_effects
        '
        Me.Drug_Side_effects.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Side_effects, "Drug_Side_effects")
        Me.Drug_Side_effects.Name = "Drug_Side_effects"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Drug_Brand
        '
        Me.Drug_Brand.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Brand, "Drug_Brand")
        Me.Drug_Brand.Name = "Drug_Brand"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Drug_Mfg
        '
        Me.Drug_Mfg.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Mfg, "Drug_Mfg")
        Me.Drug_Mfg.Name = "Drug_Mfg"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Drug_Generic
        '
        Me.Drug_Generic.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Generic, "Drug_Generic")
        Me.Drug_Generic.Name = "Drug_Generic"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Drug_Imprint
        '
        Me.Drug_Imprint.BackColor = System.Drawing.SystemColors.InactiveCaption
        resources.ApplyResources(Me.Drug_Imprint, "Drug_Imprint")
        Me.Drug_Imprint.Name = "Drug_Imprint"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'NAme_Lookup
        '
        Me.NAme_Lookup.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.NAme_Lookup, "NAme_Lookup")
        Me.NAme_Lookup.Name = "NAme_Lookup"
        Me.NAme_Lookup.TabStop = False
        Me.NAme_Lookup.UseVisualStyleBackColor = False
        '
        'Lookup_NDC
        '
        Me.Lookup_NDC.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.Lookup_NDC, "Lookup_NDC")
        Me.Lookup_NDC.Name = "Lookup_NDC"
        Me.Lookup_NDC.TabStop = False
        Me.Lookup_NDC.UseVisualStyleBackColor = False
        '
        'NDC_Code
        '
        resources.ApplyResources(Me.NDC_Code, "NDC_Code")
        Me.NDC_Code.Name = "NDC_Code"
        '
        'MedInfo
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.NDC_Code)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Drug_Imprint)
        Me.Controls.Add(Me.Drug_Generic)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Drug_Mfg)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Drug_Brand)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Drug_Side_effects)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Drug_Expiry)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Drug_Batch)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Drug_Form)
        Me.Controls.Add(Me.Lookup_Label)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Choose_Button)
        Me.Controls.Add(Me.Drug_Desc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NAme_Lookup)
        Me.Controls.Add(Me.Drug_Name)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Lookup_NDC)
        Me.Controls.Add(Me.Med_Combo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MedInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Drug_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Drug_Desc As System.Windows.Forms.TextBox
    Friend WithEvents Choose_Button As System.Windows.Forms.Button
    Friend WithEvents sqliteSelectCommand1 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteInsertCommand1 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteUpdateCommand1 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteDeleteCommand1 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteSelectCommand2 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteInsertCommand2 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteUpdateCommand2 As System.Data.SQLite.SQLiteCommand
    Friend WithEvents sqliteDeleteCommand2 As System.Data.SQLite.SQLiteCommand
    Private WithEvents Med_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents Lookup_Label As System.Windows.Forms.Label
    Friend WithEvents Drug_Form As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Drug_Batch As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Drug_Expiry As System.Windows.Forms.TextBox
    Friend WithEvents Drug_Side_effects As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Drug_Brand As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Drug_Mfg As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Drug_Generic As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Drug_Imprint As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents NAme_Lookup As System.Windows.Forms.Button
    Friend WithEvents Lookup_NDC As System.Windows.Forms.Button
    Friend WithEvents NDC_Code As System.Windows.Forms.MaskedTextBox
End Class
