' The rest of Rack_View's layout: the drawer boxes the other designer files don't declare and the
' form's InitializeComponent (9 rows of 26 drawers, drawer 1 top left).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Rack_View
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox27, TextBox28, TextBox29, TextBox30, TextBox31, TextBox32, TextBox33, TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35, TextBox36, TextBox37, TextBox38, TextBox39, TextBox40, TextBox41, TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox43, TextBox44, TextBox45, TextBox46, TextBox47, TextBox48, TextBox49, TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox51, TextBox52, TextBox53, TextBox54, TextBox55, TextBox56, TextBox57, TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox59, TextBox60, TextBox61, TextBox62, TextBox63, TextBox64, TextBox65, TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox67, TextBox68, TextBox69, TextBox70, TextBox71, TextBox72, TextBox73, TextBox74 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox75, TextBox76, TextBox77, TextBox78, TextBox79, TextBox80, TextBox81, TextBox82 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox83, TextBox84, TextBox85, TextBox86, TextBox87, TextBox88, TextBox89, TextBox90 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox91, TextBox92, TextBox93, TextBox94, TextBox95, TextBox96, TextBox97, TextBox98 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox99, TextBox100, TextBox101, TextBox102, TextBox103, TextBox104, TextBox105, TextBox106 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox107, TextBox108, TextBox109, TextBox110, TextBox111, TextBox112, TextBox113, TextBox114 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox115, TextBox116, TextBox117, TextBox118, TextBox119, TextBox120, TextBox121, TextBox122 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox123, TextBox124, TextBox125, TextBox126, TextBox127, TextBox128, TextBox129, TextBox130 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox183, TextBox184, TextBox185, TextBox186, TextBox187, TextBox188, TextBox189, TextBox190 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox191, TextBox192, TextBox193, TextBox194, TextBox195, TextBox196, TextBox197, TextBox198 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox199, TextBox200, TextBox201, TextBox202, TextBox203, TextBox204, TextBox205, TextBox206 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox207, TextBox208 As System.Windows.Forms.TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        For Drawer As Integer = 1 To 234
            Dim Box As New System.Windows.Forms.TextBox()
            Box.Name = "TextBox" & Drawer.ToString
            Box.Text = Drawer.ToString
            Box.ReadOnly = True
            Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            Box.Location = New System.Drawing.Point(12 + ((Drawer - 1) Mod 26) * 38, 12 + ((Drawer - 1) \ 26) * 26)
            Box.Size = New System.Drawing.Size(34, 20)
            Box.TabIndex = Drawer
            Me.GetType.GetProperty(Box.Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Me, Box)
            Me.Controls.Add(Box)
        Next
        Me.OK_Button.Location = New System.Drawing.Point(910, 252)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(80, 26)
        Me.OK_Button.TabIndex = 235
        Me.OK_Button.Text = "OK"
        Me.Controls.Add(Me.OK_Button)
        Me.AcceptButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(1004, 290)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Rack_View"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pill Rack - Select a Drawer"
        Me.ResumeLayout(False)
    End Sub

End Class
