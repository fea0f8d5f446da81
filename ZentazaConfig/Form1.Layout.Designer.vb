Partial Class Form1
    Inherits System.Windows.Forms.Form

    ' The layout in its plain form: the frame, the menu and the two tab controls are built here;
    ' each page is filled by one Layout_* sub (Form1.<Page>_Tab.Designer.vb). Pages and boxes
    ' flow their controls, so no control needs a computed position. Only the controls that the
    ' code reads, writes or handles are created, each with Name equal to its field.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuspendLayout()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components) With {.Interval = 1000}
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()

        ' Menu
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip() With {.Name = "MenuStrip1"}
        Me.OptionsToolStripMenuItem1 = New ToolStripMenuItem("Options") With {.Name = "OptionsToolStripMenuItem1"}
        Me.ManageConfigurationsToolStripMenuItem = Mnu("ManageConfigurationsToolStripMenuItem", "Manage Configurations")
        Me.Security_Menu = Mnu("Security_Menu", "Security Center")
        Me.SetStaticWorkStationIDToolStripMenuItem = Mnu("SetStaticWorkStationIDToolStripMenuItem", "Set Static WorkStation ID")
        Me.ResetZentazaDefaultIntakeTimeToolStripMenuItem = Mnu("ResetZentazaDefaultIntakeTimeToolStripMenuItem", "Reset Zentaza Default Intake Time")
        Me.SwitchWebServiceProviderToolStripMenuItem = Mnu("SwitchWebServiceProviderToolStripMenuItem", "Switch Web Service Provider")
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.RestoreIndividualBackupToolStripMenuItem = Mnu("RestoreIndividualBackupToolStripMenuItem", "Restore Individual Backup")
        Me.ManualCredentialsToolStripMenuItem = Mnu("ManualCredentialsToolStripMenuItem", "Manual Credentials")
        Me.MultiUserToolStripMenuItem = Mnu("MultiUserToolStripMenuItem", "Multi User")
        Me.Customizer_MenuItem = Mnu("Customizer_MenuItem", "Zentaza Customizer")
        Me.AdjustCustomSetToolStripMenuItem = Mnu("AdjustCustomSetToolStripMenuItem", "Adjust Custom Set")
        Me.ManualExtractFileToolStripMenuItem = Mnu("ManualExtractFileToolStripMenuItem", "Unlock Extract File Fields")
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.SetProgramInDebugModeToolStripMenuItem = Mnu("SetProgramInDebugModeToolStripMenuItem", "Set Program in Debug Mode")
        Me.ProdMode_MenuItem = Mnu("ProdMode_MenuItem", "Production Mode")
        Me.OptionsToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.ManageConfigurationsToolStripMenuItem, Me.Security_Menu,
            Me.SetStaticWorkStationIDToolStripMenuItem, Me.ResetZentazaDefaultIntakeTimeToolStripMenuItem, Me.SwitchWebServiceProviderToolStripMenuItem,
            Me.ToolStripSeparator1, Me.RestoreIndividualBackupToolStripMenuItem, Me.ManualCredentialsToolStripMenuItem, Me.MultiUserToolStripMenuItem,
            Me.Customizer_MenuItem, Me.AdjustCustomSetToolStripMenuItem, Me.ManualExtractFileToolStripMenuItem, Me.ToolStripSeparator2,
            Me.SetProgramInDebugModeToolStripMenuItem, Me.ProdMode_MenuItem})
        Me.MenuStrip1.Items.Add(Me.OptionsToolStripMenuItem1)

        ' Top bar: the configuration in use; bottom bar: OK / Save / Cancel
        Me.Config_List = Cbo("Config_List", 220)
        Me.Config_List.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Dflt_Config_Lbl = Lbl("Dflt_Config_Lbl", "( Default Configuration )")
        Me.Video_Manage_Config = Vid("Video_Manage_Config")
        Me.Compatibility_Text = Lbl("Compatibility_Text", "")
        Dim Top_Bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        Row(Top_Bar, "Configuration", Me.Config_List, Me.Dflt_Config_Lbl, Me.Video_Manage_Config, Me.Compatibility_Text)

        Me.OK_Button = Btn("OK_Button", "OK")
        Me.Save_Btn = Btn("Save_Btn", "Save")
        Me.Cancel_Button = Btn("Cancel_Button", "Cancel")
        Me.Why_OK_Not_Enabled = QM("Why_OK_Not_Enabled")
        Dim Bottom_Bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        Bottom_Bar.Controls.AddRange(New Control() {Me.Cancel_Button, Me.Save_Btn, Me.OK_Button, Me.Why_OK_Not_Enabled})

        ' TabControl1: page 3 holds the pharmacy address fields (Set_Buttons selects it)
        Me.TabControl1 = New TabControl With {.Name = "TabControl1", .Dock = DockStyle.Fill, .ItemSize = New Size(130, 24), .SizeMode = TabSizeMode.Fixed}
        Me.TabControl2 = New TabControl With {.Name = "TabControl2", .Dock = DockStyle.Fill, .ItemSize = New Size(110, 22), .SizeMode = TabSizeMode.Fixed}
        Layout_Blister(Page(Me.TabControl1, New TabPage, "Blister_Tab", "Blister Packs"))
        Layout_Labels(Page(Me.TabControl1, New TabPage, "Labels_Tab", "Labels / PRN / Expiry"))
        Layout_Printing(Page(Me.TabControl1, New TabPage, "Printing_Tab", "Printing"))
        Layout_Pharmacy(Page(Me.TabControl1, New TabPage, "Pharmacy_Tab", "Pharmacy"))
        Dim Options_Tab As New TabPage("Options") With {.Name = "Options_Tab"}
        Options_Tab.Controls.Add(Me.TabControl2)
        Me.TabControl1.TabPages.Add(Options_Tab)
        Layout_Options()
        Layout_Facilities(Page(Me.TabControl1, New TabPage, "Facilities_Tab", "Facilities"))
        Layout_Prescribers(Page(Me.TabControl1, New TabPage, "Prescribers_Tab", "Prescribers / SIG"))

        Me.AcceptButton = Me.OK_Button
        Me.ClientSize = New Size(1150, 720)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Top_Bar)
        Me.Controls.Add(Bottom_Bar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Zentaza Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ' A tab page whose controls flow top to bottom, then into the next column.
    Private Function Page(tc As TabControl, tp As TabPage, name As String, text As String) As FlowLayoutPanel
        tp.Name = name : tp.Text = text
        Dim f As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown}
        tp.Controls.Add(f)
        tc.TabPages.Add(tp)
        Return f
    End Function

    ' A titled box (gb, or a new one when Nothing) holding ctrls left to right; a box is the one
    ' container of the radio buttons put in it.
    Private Function Box(parent As Control, gb As GroupBox, text As String, ParamArray ctrls() As Control) As GroupBox
        If gb Is Nothing Then gb = New GroupBox
        gb.Text = text
        Dim f As New FlowLayoutPanel With {.AutoSize = True, .Location = New Point(4, 18), .MaximumSize = New Size(540, 0)}
        f.Controls.AddRange(ctrls)
        gb.Controls.Add(f)
        gb.Size = f.GetPreferredSize(New Size(540, 0)) + New Size(10, 24)
        parent.Controls.Add(gb)
        Return gb
    End Function

    ' A caption followed by its controls on one line.
    Private Function Row(parent As Control, caption As String, ParamArray ctrls() As Control) As FlowLayoutPanel
        Dim f As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(0)}
        If caption.Length > 0 Then f.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Margin = New Padding(3, 7, 3, 0)})
        f.Controls.AddRange(ctrls)
        parent.Controls.Add(f)
        Return f
    End Function

    Private Function Mnu(name As String, text As String) As ToolStripMenuItem
        Return New ToolStripMenuItem(text) With {.Name = name}
    End Function
    Private Function Lbl(name As String, text As String) As Label
        Return New Label With {.Name = name, .Text = text, .AutoSize = True, .Margin = New Padding(3, 7, 3, 0)}
    End Function
    Private Function Txt(name As String, Optional width As Integer = 200) As TextBox
        Return New TextBox With {.Name = name, .Width = width}
    End Function
    Private Function Msk(name As String, Optional width As Integer = 120) As MaskedTextBox
        Return New MaskedTextBox With {.Name = name, .Width = width}
    End Function
    Private Function Chk(name As String, text As String) As CheckBox
        Return New CheckBox With {.Name = name, .Text = text, .AutoSize = True}
    End Function
    Private Function Rad(name As String, text As String) As RadioButton
        Return New RadioButton With {.Name = name, .Text = text, .AutoSize = True}
    End Function
    Private Function Btn(name As String, text As String) As Button
        Return New Button With {.Name = name, .Text = text, .AutoSize = True}
    End Function
    ' A drop-down list; items in the order of the indexes the configuration stores.
    Private Function Cbo(name As String, width As Integer, ParamArray items() As Object) As ComboBox
        Dim c As New ComboBox With {.Name = name, .Width = width}
        If items.Length > 0 Then c.DropDownStyle = ComboBoxStyle.DropDownList : c.Items.AddRange(items)
        Return c
    End Function
    Private Function Num(name As String, min As Integer, max As Integer) As NumericUpDown
        Return New NumericUpDown With {.Name = name, .Minimum = min, .Maximum = max, .Width = 60}
    End Function
    Private Function Tim(name As String, format As String) As DateTimePicker
        Return New DateTimePicker With {.Name = name, .Format = DateTimePickerFormat.Custom, .CustomFormat = format, .ShowUpDown = True, .Width = 80}
    End Function
    ' Help (QM_) and video links are small clickable icons.
    Private Function QM(name As String) As PictureBox
        Return New PictureBox With {.Name = name, .Image = SystemIcons.Question.ToBitmap, .Size = New Size(20, 20), .SizeMode = PictureBoxSizeMode.Zoom, .Cursor = Cursors.Hand}
    End Function
    Private Function Vid(name As String) As PictureBox
        Return New PictureBox With {.Name = name, .Image = SystemIcons.Information.ToBitmap, .Size = New Size(20, 20), .SizeMode = PictureBoxSizeMode.Zoom, .Cursor = Cursors.Hand}
    End Function
    Private Shared ReadOnly Trays As Object() = {"1", "2", "3", "4", "5", "6", "7", "8", "9"}
    Private Shared ReadOnly Caps As Object() = {"Optimized ( Default )", "As Received", "All UpperCase", "All LowerCase"}
    ' The same list as Basic_Config's.
    Private Shared ReadOnly States As Object() = {"Choose one ....", "AK - Alaska", "AL - Alabama", "AR - Arkansas",
        "AS - American Samoa", "AZ - Arizona", "BA - Bermuda", "BB - Barbados", "CA - California", "CO - Colorado",
        "CT - Connecticut", "DC - District of Columbia", "DE - Delaware", "FL - Florida", "GA - Georgia", "GU - Guam",
        "HI - Hawaii", "IA - Iowa", "ID - Idaho", "IL - Illinois", "IN - Indiana", "KS - Kansas", "KY - Kentucky",
        "LA - Louisiana", "MA - Massachusetts", "MD - Maryland", "ME - Maine", "MI - Michigan", "MN - Minnesota",
        "MO - Missouri", "MP - Northern Mariana Islands", "MS - Mississippi", "MT - Montana", "NC - North Carolina",
        "ND - North Dakota", "NE - Nebraska", "NH - New Hampshire", "NJ - New Jersey", "NM - New Mexico", "NV - Nevada",
        "NY - New York", "OH - Ohio", "OK - Oklahoma", "OR - Oregon", "PA - Pennsylvania", "PR - Puerto Rico",
        "RI - Rhode Island", "SC - South Carolina", "SD - South Dakota", "TN - Tennessee", "TX - Texas", "UT - Utah",
        "VA - Virginia", "VI - US Virgin Islands", "VT - Vermont", "WA - Washington", "WI - Wisconsin", "WV - West Virginia",
        "WY - Wyoming", "ZZ - Other"}
End Class
