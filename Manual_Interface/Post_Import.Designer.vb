<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Post_Import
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Expand_Tree = New System.Windows.Forms.Button()
        Me.Collapse_Tree = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.All_Meds_Btn = New System.Windows.Forms.Button()
        Me.Clr_Selection = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.No_Dup_Txt = New System.Windows.Forms.Label()
        Me.Med_Exclude = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(655, 125)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(94, 44)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Delete Selected Meds"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(898, 452)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Exit"
        '
        'Expand_Tree
        '
        Me.Expand_Tree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Expand_Tree.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Expand_Tree.ImageKey = "(none)"
        Me.Expand_Tree.Location = New System.Drawing.Point(899, 64)
        Me.Expand_Tree.Name = "Expand_Tree"
        Me.Expand_Tree.Size = New System.Drawing.Size(66, 35)
        Me.Expand_Tree.TabIndex = 83
        Me.Expand_Tree.Text = "Expand"
        '
        'Collapse_Tree
        '
        Me.Collapse_Tree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Collapse_Tree.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Collapse_Tree.ImageKey = "(none)"
        Me.Collapse_Tree.Location = New System.Drawing.Point(899, 12)
        Me.Collapse_Tree.Name = "Collapse_Tree"
        Me.Collapse_Tree.Size = New System.Drawing.Size(66, 35)
        Me.Collapse_Tree.TabIndex = 82
        Me.Collapse_Tree.Text = "Collapse"
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(632, 479)
        Me.TreeView1.TabIndex = 79
        '
        'All_Meds_Btn
        '
        Me.All_Meds_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.All_Meds_Btn.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.All_Meds_Btn.ImageKey = "(none)"
        Me.All_Meds_Btn.Location = New System.Drawing.Point(655, 12)
        Me.All_Meds_Btn.Name = "All_Meds_Btn"
        Me.All_Meds_Btn.Size = New System.Drawing.Size(126, 35)
        Me.All_Meds_Btn.TabIndex = 77
        Me.All_Meds_Btn.Text = "Select All Duplicates"
        '
        'Clr_Selection
        '
        Me.Clr_Selection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Clr_Selection.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Clr_Selection.ImageKey = "(none)"
        Me.Clr_Selection.Location = New System.Drawing.Point(655, 64)
        Me.Clr_Selection.Name = "Clr_Selection"
        Me.Clr_Selection.Size = New System.Drawing.Size(126, 35)
        Me.Clr_Selection.TabIndex = 84
        Me.Clr_Selection.Text = "Clear Selection"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 456)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(773, 23)
        Me.ProgressBar1.TabIndex = 85
        '
        'No_Dup_Txt
        '
        Me.No_Dup_Txt.AutoSize = True
        Me.No_Dup_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.No_Dup_Txt.Location = New System.Drawing.Point(129, 145)
        Me.No_Dup_Txt.Name = "No_Dup_Txt"
        Me.No_Dup_Txt.Size = New System.Drawing.Size(219, 24)
        Me.No_Dup_Txt.TabIndex = 86
        Me.No_Dup_Txt.Text = "No Duplicates Found !"
        '
        'Med_Exclude
        '
        Me.Med_Exclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Med_Exclude.CheckOnClick = True
        Me.Med_Exclude.FormattingEnabled = True
        Me.Med_Exclude.Location = New System.Drawing.Point(655, 211)
        Me.Med_Exclude.Name = "Med_Exclude"
        Me.Med_Exclude.Size = New System.Drawing.Size(310, 229)
        Me.Med_Exclude.TabIndex = 87
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(653, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Exclude Following Meds"
        '
        'Dialog5
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(984, 487)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Med_Exclude)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Clr_Selection)
        Me.Controls.Add(Me.Expand_Tree)
        Me.Controls.Add(Me.Collapse_Tree)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.All_Meds_Btn)
        Me.Controls.Add(Me.No_Dup_Txt)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1000, 525)
        Me.Name = "Dialog5"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Post Import Maintenance"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Expand_Tree As System.Windows.Forms.Button
    Friend WithEvents Collapse_Tree As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents All_Meds_Btn As System.Windows.Forms.Button
    Friend WithEvents Clr_Selection As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents No_Dup_Txt As System.Windows.Forms.Label
    Friend WithEvents Med_Exclude As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
