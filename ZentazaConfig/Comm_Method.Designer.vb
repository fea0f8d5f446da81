<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Comm_Method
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Current_Method = New System.Windows.Forms.Label()
        Me.Try_Pagekite = New System.Windows.Forms.Button()
        Me.Try_Ngrok = New System.Windows.Forms.Button()
        Me.Try_Socket = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Set_PageKite = New System.Windows.Forms.Button()
        Me.Set_NGrok = New System.Windows.Forms.Button()
        Me.Set_Socket = New System.Windows.Forms.Button()
        Me.Progress = New System.Windows.Forms.Label()
        Me.Ngrok_Result = New System.Windows.Forms.Label()
        Me.PageKite_Result = New System.Windows.Forms.Label()
        Me.Socket_Result = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(237, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Current Communications Method :"
        '
        'Current_Method
        '
        Me.Current_Method.AutoSize = True
        Me.Current_Method.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Current_Method.ForeColor = System.Drawing.Color.Blue
        Me.Current_Method.Location = New System.Drawing.Point(266, 27)
        Me.Current_Method.Name = "Current_Method"
        Me.Current_Method.Size = New System.Drawing.Size(126, 16)
        Me.Current_Method.TabIndex = 3
        Me.Current_Method.Text = "Response Time :"
        '
        'Try_Pagekite
        '
        Me.Try_Pagekite.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Try_Pagekite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Try_Pagekite.Location = New System.Drawing.Point(26, 96)
        Me.Try_Pagekite.Name = "Try_Pagekite"
        Me.Try_Pagekite.Size = New System.Drawing.Size(147, 29)
        Me.Try_Pagekite.TabIndex = 7
        Me.Try_Pagekite.Text = "Try Web PageKite"
        '
        'Try_Ngrok
        '
        Me.Try_Ngrok.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Try_Ngrok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Try_Ngrok.Location = New System.Drawing.Point(26, 131)
        Me.Try_Ngrok.Name = "Try_Ngrok"
        Me.Try_Ngrok.Size = New System.Drawing.Size(147, 29)
        Me.Try_Ngrok.TabIndex = 8
        Me.Try_Ngrok.Text = "Try Web NGrok"
        '
        'Try_Socket
        '
        Me.Try_Socket.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Try_Socket.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Try_Socket.Location = New System.Drawing.Point(26, 166)
        Me.Try_Socket.Name = "Try_Socket"
        Me.Try_Socket.Size = New System.Drawing.Size(147, 29)
        Me.Try_Socket.TabIndex = 9
        Me.Try_Socket.Text = "Try Socket"
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(661, 240)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(67, 23)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "Exit "
        '
        'Set_PageKite
        '
        Me.Set_PageKite.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Set_PageKite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Set_PageKite.Location = New System.Drawing.Point(505, 96)
        Me.Set_PageKite.Name = "Set_PageKite"
        Me.Set_PageKite.Size = New System.Drawing.Size(116, 29)
        Me.Set_PageKite.TabIndex = 11
        Me.Set_PageKite.Text = "Set to PageKite"
        '
        'Set_NGrok
        '
        Me.Set_NGrok.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Set_NGrok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Set_NGrok.Location = New System.Drawing.Point(505, 131)
        Me.Set_NGrok.Name = "Set_NGrok"
        Me.Set_NGrok.Size = New System.Drawing.Size(116, 29)
        Me.Set_NGrok.TabIndex = 12
        Me.Set_NGrok.Text = "Set to NGrok"
        '
        'Set_Socket
        '
        Me.Set_Socket.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Set_Socket.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Set_Socket.Location = New System.Drawing.Point(505, 166)
        Me.Set_Socket.Name = "Set_Socket"
        Me.Set_Socket.Size = New System.Drawing.Size(116, 29)
        Me.Set_Socket.TabIndex = 13
        Me.Set_Socket.Text = "Set to Socket"
        '
        'Progress
        '
        Me.Progress.AutoSize = True
        Me.Progress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Progress.Location = New System.Drawing.Point(23, 225)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(126, 16)
        Me.Progress.TabIndex = 14
        Me.Progress.Text = "Response Time :"
        '
        'Ngrok_Result
        '
        Me.Ngrok_Result.AutoSize = True
        Me.Ngrok_Result.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ngrok_Result.Location = New System.Drawing.Point(184, 137)
        Me.Ngrok_Result.Name = "Ngrok_Result"
        Me.Ngrok_Result.Size = New System.Drawing.Size(237, 16)
        Me.Ngrok_Result.TabIndex = 4
        Me.Ngrok_Result.Text = "Current Communications Method :"
        '
        'PageKite_Result
        '
        Me.PageKite_Result.AutoSize = True
        Me.PageKite_Result.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageKite_Result.Location = New System.Drawing.Point(184, 102)
        Me.PageKite_Result.Name = "PageKite_Result"
        Me.PageKite_Result.Size = New System.Drawing.Size(237, 16)
        Me.PageKite_Result.TabIndex = 5
        Me.PageKite_Result.Text = "Current Communications Method :"
        '
        'Socket_Result
        '
        Me.Socket_Result.AutoSize = True
        Me.Socket_Result.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Socket_Result.Location = New System.Drawing.Point(184, 172)
        Me.Socket_Result.Name = "Socket_Result"
        Me.Socket_Result.Size = New System.Drawing.Size(237, 16)
        Me.Socket_Result.TabIndex = 6
        Me.Socket_Result.Text = "Current Communications Method :"
        '
        'Comm_Method
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 272)
        Me.Controls.Add(Me.Progress)
        Me.Controls.Add(Me.Set_Socket)
        Me.Controls.Add(Me.Set_NGrok)
        Me.Controls.Add(Me.Set_PageKite)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Try_Socket)
        Me.Controls.Add(Me.Try_Ngrok)
        Me.Controls.Add(Me.Try_Pagekite)
        Me.Controls.Add(Me.Socket_Result)
        Me.Controls.Add(Me.PageKite_Result)
        Me.Controls.Add(Me.Ngrok_Result)
        Me.Controls.Add(Me.Current_Method)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Comm_Method"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Comm_Method"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Current_Method As System.Windows.Forms.Label
    Friend WithEvents Try_Pagekite As System.Windows.Forms.Button
    Friend WithEvents Try_Ngrok As System.Windows.Forms.Button
    Friend WithEvents Try_Socket As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Set_PageKite As System.Windows.Forms.Button
    Friend WithEvents Set_NGrok As System.Windows.Forms.Button
    Friend WithEvents Set_Socket As System.Windows.Forms.Button
    Friend WithEvents Progress As System.Windows.Forms.Label
    Friend WithEvents Ngrok_Result As System.Windows.Forms.Label
    Friend WithEvents PageKite_Result As System.Windows.Forms.Label
    Friend WithEvents Socket_Result As System.Windows.Forms.Label
End Class
