<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Restore_Detail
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
        Me.Detail_Grid = New System.Windows.Forms.DataGridView()
        Me.Engine = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Table = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Result = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.Detail_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(334, 555)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Detail_Grid
        '
        Me.Detail_Grid.AllowUserToAddRows = False
        Me.Detail_Grid.AllowUserToDeleteRows = False
        Me.Detail_Grid.AllowUserToResizeColumns = False
        Me.Detail_Grid.AllowUserToResizeRows = False
        Me.Detail_Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Detail_Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Engine, Me.DB, Me.Table, Me.Result})
        Me.Detail_Grid.Location = New System.Drawing.Point(13, 13)
        Me.Detail_Grid.MultiSelect = False
        Me.Detail_Grid.Name = "Detail_Grid"
        Me.Detail_Grid.ReadOnly = True
        Me.Detail_Grid.Size = New System.Drawing.Size(706, 536)
        Me.Detail_Grid.TabIndex = 3
        '
        'Engine
        '
        Me.Engine.HeaderText = "Engine"
        Me.Engine.Name = "Engine"
        Me.Engine.ReadOnly = True
        '
        'DB
        '
        Me.DB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DB.HeaderText = "Database"
        Me.DB.Name = "DB"
        Me.DB.ReadOnly = True
        Me.DB.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DB.Width = 78
        '
        'Table
        '
        Me.Table.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Table.HeaderText = "Table"
        Me.Table.Name = "Table"
        Me.Table.ReadOnly = True
        Me.Table.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Table.Width = 59
        '
        'Result
        '
        Me.Result.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Result.HeaderText = "Result"
        Me.Result.Name = "Result"
        Me.Result.ReadOnly = True
        Me.Result.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Result.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Restore_Detail
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 590)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Detail_Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Restore_Detail"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Restore_Backup Details"
        CType(Me.Detail_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Detail_Grid As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Engine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Table As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Result As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
