<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Menu_Dialog
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Contact_Us_PictureBox = New System.Windows.Forms.PictureBox()
        Me.DGV_Menu = New System.Windows.Forms.DataGridView()
        Me.CheckBox_Col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Menu_Col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TeamViewer_PictureBox = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.About_PictureBox = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Version_Label = New System.Windows.Forms.Label()
        Me.Exit_Btn = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Userid = New System.Windows.Forms.Label()
        Me.Pharmacist_List = New System.Windows.Forms.ComboBox()
        Me.Pharmacist_Lbl1 = New System.Windows.Forms.Label()
        Me.Pharmacist_Lbl2 = New System.Windows.Forms.Label()
        CType(Me.Contact_Us_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_Menu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TeamViewer_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.About_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Contact_Us_PictureBox
        '
        Me.Contact_Us_PictureBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Contact_Us_PictureBox.Image = My.Resources.Resources.contact_Us
        Me.Contact_Us_PictureBox.InitialImage = My.Resources.Resources.contact_Us
        Me.Contact_Us_PictureBox.Location = New System.Drawing.Point(99, 4)
        Me.Contact_Us_PictureBox.Name = "Contact_Us_PictureBox"
        Me.Contact_Us_PictureBox.Size = New System.Drawing.Size(35, 35)
        Me.Contact_Us_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Contact_Us_PictureBox.TabIndex = 1
        Me.Contact_Us_PictureBox.TabStop = False
        '
        'DGV_Menu
        '
        Me.DGV_Menu.AllowUserToAddRows = False
        Me.DGV_Menu.AllowUserToDeleteRows = False
        Me.DGV_Menu.AllowUserToResizeColumns = False
        Me.DGV_Menu.AllowUserToResizeRows = False
        Me.DGV_Menu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Menu.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGV_Menu.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DGV_Menu.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DGV_Menu.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGV_Menu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Menu.ColumnHeadersVisible = False
        Me.DGV_Menu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CheckBox_Col, Me.Menu_Col})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Menu.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Menu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGV_Menu.Location = New System.Drawing.Point(0, 59)
        Me.DGV_Menu.Name = "DGV_Menu"
        Me.DGV_Menu.ReadOnly = True
        Me.DGV_Menu.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGV_Menu.RowHeadersVisible = False
        Me.DGV_Menu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Menu.RowTemplate.DividerHeight = 1
        Me.DGV_Menu.RowTemplate.Height = 28
        Me.DGV_Menu.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Menu.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DGV_Menu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Menu.ShowCellErrors = False
        Me.DGV_Menu.ShowCellToolTips = False
        Me.DGV_Menu.ShowEditingIcon = False
        Me.DGV_Menu.ShowRowErrors = False
        Me.DGV_Menu.Size = New System.Drawing.Size(249, 290)
        Me.DGV_Menu.TabIndex = 2
        '
        'CheckBox_Col
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CheckBox_Col.DefaultCellStyle = DataGridViewCellStyle2
        Me.CheckBox_Col.HeaderText = ""
        Me.CheckBox_Col.MinimumWidth = 25
        Me.CheckBox_Col.Name = "CheckBox_Col"
        Me.CheckBox_Col.ReadOnly = True
        Me.CheckBox_Col.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CheckBox_Col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CheckBox_Col.Width = 25
        '
        'Menu_Col
        '
        Me.Menu_Col.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Menu_Col.HeaderText = ""
        Me.Menu_Col.MinimumWidth = 100
        Me.Menu_Col.Name = "Menu_Col"
        Me.Menu_Col.ReadOnly = True
        Me.Menu_Col.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Menu_Col.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(88, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Contact us"
        '
        'TeamViewer_PictureBox
        '
        Me.TeamViewer_PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeamViewer_PictureBox.Image = My.Resources.Resources.Teamviewer
        Me.TeamViewer_PictureBox.InitialImage = My.Resources.Resources.Teamviewer
        Me.TeamViewer_PictureBox.Location = New System.Drawing.Point(196, 4)
        Me.TeamViewer_PictureBox.Name = "TeamViewer_PictureBox"
        Me.TeamViewer_PictureBox.Size = New System.Drawing.Size(35, 35)
        Me.TeamViewer_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TeamViewer_PictureBox.TabIndex = 4
        Me.TeamViewer_PictureBox.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(181, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "TeamViewer"
        '
        'About_PictureBox
        '
        Me.About_PictureBox.Image = Nothing
        Me.About_PictureBox.InitialImage = Nothing
        Me.About_PictureBox.Location = New System.Drawing.Point(12, 4)
        Me.About_PictureBox.Name = "About_PictureBox"
        Me.About_PictureBox.Size = New System.Drawing.Size(35, 35)
        Me.About_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.About_PictureBox.TabIndex = 6
        Me.About_PictureBox.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(11, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "About"
        '
        'Version_Label
        '
        Me.Version_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Version_Label.AutoSize = True
        Me.Version_Label.ForeColor = System.Drawing.Color.White
        Me.Version_Label.Location = New System.Drawing.Point(128, 409)
        Me.Version_Label.Name = "Version_Label"
        Me.Version_Label.Size = New System.Drawing.Size(42, 13)
        Me.Version_Label.TabIndex = 8
        Me.Version_Label.Text = "Version"
        Me.Version_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Exit_Btn
        '
        Me.Exit_Btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Exit_Btn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Exit_Btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Exit_Btn.Location = New System.Drawing.Point(12, 408)
        Me.Exit_Btn.Name = "Exit_Btn"
        Me.Exit_Btn.Size = New System.Drawing.Size(75, 28)
        Me.Exit_Btn.TabIndex = 9
        Me.Exit_Btn.Text = "Close Zentaza"
        Me.Exit_Btn.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 200
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 200
        Me.ToolTip1.ReshowDelay = 40
        '
        'Userid
        '
        Me.Userid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Userid.AutoSize = True
        Me.Userid.ForeColor = System.Drawing.Color.White
        Me.Userid.Location = New System.Drawing.Point(128, 428)
        Me.Userid.Name = "Userid"
        Me.Userid.Size = New System.Drawing.Size(72, 13)
        Me.Userid.TabIndex = 10
        Me.Userid.Text = "User : Morgan"
        Me.Userid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Pharmacist_List
        '
        Me.Pharmacist_List.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pharmacist_List.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Pharmacist_List.FormattingEnabled = True
        Me.Pharmacist_List.Location = New System.Drawing.Point(79, 361)
        Me.Pharmacist_List.Name = "Pharmacist_List"
        Me.Pharmacist_List.Size = New System.Drawing.Size(158, 21)
        Me.Pharmacist_List.TabIndex = 11
        '
        'Pharmacist_Lbl1
        '
        Me.Pharmacist_Lbl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pharmacist_Lbl1.AutoSize = True
        Me.Pharmacist_Lbl1.ForeColor = System.Drawing.Color.White
        Me.Pharmacist_Lbl1.Location = New System.Drawing.Point(12, 357)
        Me.Pharmacist_Lbl1.Name = "Pharmacist_Lbl1"
        Me.Pharmacist_Lbl1.Size = New System.Drawing.Size(37, 13)
        Me.Pharmacist_Lbl1.TabIndex = 12
        Me.Pharmacist_Lbl1.Text = "Active"
        Me.Pharmacist_Lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Pharmacist_Lbl2
        '
        Me.Pharmacist_Lbl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pharmacist_Lbl2.AutoSize = True
        Me.Pharmacist_Lbl2.ForeColor = System.Drawing.Color.White
        Me.Pharmacist_Lbl2.Location = New System.Drawing.Point(12, 372)
        Me.Pharmacist_Lbl2.Name = "Pharmacist_Lbl2"
        Me.Pharmacist_Lbl2.Size = New System.Drawing.Size(59, 13)
        Me.Pharmacist_Lbl2.TabIndex = 13
        Me.Pharmacist_Lbl2.Text = "Pharmacist"
        Me.Pharmacist_Lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Menu_Dialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(249, 446)
        Me.ControlBox = False
        Me.Controls.Add(Me.Pharmacist_Lbl2)
        Me.Controls.Add(Me.Pharmacist_Lbl1)
        Me.Controls.Add(Me.Pharmacist_List)
        Me.Controls.Add(Me.Userid)
        Me.Controls.Add(Me.Exit_Btn)
        Me.Controls.Add(Me.Version_Label)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.About_PictureBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TeamViewer_PictureBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DGV_Menu)
        Me.Controls.Add(Me.Contact_Us_PictureBox)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Menu_Dialog"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.Contact_Us_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_Menu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TeamViewer_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.About_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Contact_Us_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DGV_Menu As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TeamViewer_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents About_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Menu_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Version_Label As System.Windows.Forms.Label
    Friend WithEvents Exit_Btn As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Userid As System.Windows.Forms.Label
    Friend WithEvents Pharmacist_List As System.Windows.Forms.ComboBox
    Friend WithEvents Pharmacist_Lbl1 As System.Windows.Forms.Label
    Friend WithEvents Pharmacist_Lbl2 As System.Windows.Forms.Label
End Class
