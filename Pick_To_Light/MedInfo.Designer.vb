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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Med_Combo = New System.Windows.Forms.ComboBox()
        Me.Lookup_NDC = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Drug_Name = New System.Windows.Forms.TextBox()
        Me.NAme_Lookup = New System.Windows.Forms.Button()
        Me.Choose_Button = New System.Windows.Forms.Button()
        Me.Lookup_Label = New System.Windows.Forms.Label()
        Me.NDC_Code = New System.Windows.Forms.MaskedTextBox()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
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
        'Lookup_NDC
        '
        Me.Lookup_NDC.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.Lookup_NDC, "Lookup_NDC")
        Me.Lookup_NDC.Name = "Lookup_NDC"
        Me.Lookup_NDC.TabStop = False
        Me.Lookup_NDC.UseVisualStyleBackColor = False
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
        'NAme_Lookup
        '
        Me.NAme_Lookup.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.NAme_Lookup, "NAme_Lookup")
        Me.NAme_Lookup.Name = "NAme_Lookup"
        Me.NAme_Lookup.TabStop = False
        Me.NAme_Lookup.UseVisualStyleBackColor = False
        '
        'Choose_Button
        '
        Me.Choose_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.Choose_Button, "Choose_Button")
        Me.Choose_Button.Name = "Choose_Button"
        Me.Choose_Button.TabStop = False
        Me.Choose_Button.UseVisualStyleBackColor = False
        '
        'Lookup_Label
        '
        resources.ApplyResources(Me.Lookup_Label, "Lookup_Label")
        Me.Lookup_Label.Name = "Lookup_Label"
        '
        'NDC_Code
        '
        resources.ApplyResources(Me.NDC_Code, "NDC_Code")
        Me.NDC_Code.Name = "NDC_Code"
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
        'MedInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.NDC_Code)
        Me.Controls.Add(Me.Lookup_Label)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Choose_Button)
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Lookup_NDC As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Drug_Name As System.Windows.Forms.TextBox
    Friend WithEvents NAme_Lookup As System.Windows.Forms.Button
    Friend WithEvents Choose_Button As System.Windows.Forms.Button
    Private WithEvents Med_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents Lookup_Label As Label
    Friend WithEvents NDC_Code As MaskedTextBox
    Friend WithEvents Cancel_Button As Button
End Class
