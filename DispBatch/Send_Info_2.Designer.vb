<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Send_Info_2
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Contact = New TextBox With {.Name = "Contact", .Location = New Point(110, 12), .Width = 250}
        Me.Telno = New TextBox With {.Name = "Telno", .Location = New Point(110, 40), .Width = 250}
        Me.email = New TextBox With {.Name = "email", .Location = New Point(110, 68), .Width = 250}
        Me.Problem_Area = New ComboBox With {.Name = "Problem_Area", .Location = New Point(110, 96), .Width = 250, .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.Problem_Area.Items.AddRange(New Object() {"-- Select --", "Patient Profile", "Printing", "Configuration", "Backup / Restore", "Other"})
        Me.Comment_Box = New TextBox With {.Name = "Comment_Box", .Location = New Point(12, 128), .Size = New Size(460, 110), .Multiline = True}
        Me.DeleteAttachmentToolStripMenuItem = New ToolStripMenuItem With {.Name = "DeleteAttachmentToolStripMenuItem", .Text = "Delete Attachment"}
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components) With {.Name = "ContextMenuStrip1"}
        Me.ContextMenuStrip1.Items.Add(Me.DeleteAttachmentToolStripMenuItem)
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .Location = New Point(12, 246), .Size = New Size(460, 90), .AllowUserToAddRows = False,
            .ReadOnly = True, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .ContextMenuStrip = Me.ContextMenuStrip1}
        Me.DataGridView1.Columns.Add("FileName", "Attachment")
        Me.DataGridView1.Columns.Add("FullName", "Path")
        Me.DataGridView1.Columns.Add("Size", "Size (KB)")
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Attach File", .Location = New Point(12, 344), .Width = 100}
        Me.Label1 = New Label With {.Name = "Label1", .Location = New Point(120, 349), .AutoSize = True}
        Me.Send_Info_Button = New Button With {.Name = "Send_Info_Button", .Text = "Send", .Location = New Point(316, 344)}
        Me.Cancel_Button = New Button With {.Name = "Cancel_Button", .Text = "Cancel", .Location = New Point(397, 344)}
        Me.Controls.AddRange(New Control() {New Label With {.Text = "Contact", .Location = New Point(12, 15), .AutoSize = True}, Me.Contact,
            New Label With {.Text = "Phone", .Location = New Point(12, 43), .AutoSize = True}, Me.Telno,
            New Label With {.Text = "e-Mail", .Location = New Point(12, 71), .AutoSize = True}, Me.email,
            New Label With {.Text = "Problem Area", .Location = New Point(12, 99), .AutoSize = True}, Me.Problem_Area,
            Me.Comment_Box, Me.DataGridView1, Me.Button1, Me.Label1, Me.Send_Info_Button, Me.Cancel_Button})
        Me.ClientSize = New Size(484, 378)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Name = "Send_Info_2"
        Me.Text = "Contact Zentaza"
    End Sub
    Friend WithEvents Contact As TextBox
    Friend WithEvents Telno As TextBox
    Friend WithEvents email As TextBox
    Friend WithEvents Problem_Area As ComboBox
    Friend WithEvents Comment_Box As TextBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents DeleteAttachmentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Send_Info_Button As Button
    Friend WithEvents Cancel_Button As Button
End Class
