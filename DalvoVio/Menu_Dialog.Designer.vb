<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Menu_Dialog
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGV_Menu = New System.Windows.Forms.DataGridView()
        Me.CheckBox_Col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Menu_Col = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Version_Label = New System.Windows.Forms.Label()
        Me.Exit_Btn = New System.Windows.Forms.Button()
        Me.TeamViewer_PictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.DGV_Menu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TeamViewer_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.DGV_Menu.Size = New System.Drawing.Size(205, 118)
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
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(137, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "TeamViewer"
        '
        'Version_Label
        '
        Me.Version_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Version_Label.AutoSize = True
        Me.Version_Label.ForeColor = System.Drawing.Color.White
        Me.Version_Label.Location = New System.Drawing.Point(140, 187)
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
        Me.Exit_Btn.Location = New System.Drawing.Point(12, 183)
        Me.Exit_Btn.Name = "Exit_Btn"
        Me.Exit_Btn.Size = New System.Drawing.Size(78, 23)
        Me.Exit_Btn.TabIndex = 9
        Me.Exit_Btn.Text = "Exit SrvTask"
        Me.Exit_Btn.UseVisualStyleBackColor = False
        '
        'TeamViewer_PictureBox
        '
        Me.TeamViewer_PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TeamViewer_PictureBox.Image = My.Resources.Resources.Teamviewer
        Me.TeamViewer_PictureBox.InitialImage = My.Resources.Resources.Teamviewer
        Me.TeamViewer_PictureBox.Location = New System.Drawing.Point(152, 4)
        Me.TeamViewer_PictureBox.Name = "TeamViewer_PictureBox"
        Me.TeamViewer_PictureBox.Size = New System.Drawing.Size(35, 35)
        Me.TeamViewer_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.TeamViewer_PictureBox.TabIndex = 4
        Me.TeamViewer_PictureBox.TabStop = False
        '
        'Menu_Dialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(205, 211)
        Me.ControlBox = False
        Me.Controls.Add(Me.Exit_Btn)
        Me.Controls.Add(Me.Version_Label)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TeamViewer_PictureBox)
        Me.Controls.Add(Me.DGV_Menu)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Menu_Dialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.DGV_Menu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TeamViewer_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_Menu As DataGridView
    Friend WithEvents TeamViewer_PictureBox As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents CheckBox_Col As DataGridViewTextBoxColumn
    Friend WithEvents Menu_Col As DataGridViewTextBoxColumn
    Friend WithEvents Version_Label As Label
    Friend WithEvents Exit_Btn As Button
End Class
