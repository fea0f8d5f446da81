' Sets up the report-settings form and tracks whether the user has edited it. Initialize_Form
' loads the connection check, user authorization and stored configurations into module state and
' onto Form1, then attaches one shared handler, Config_Changed, to every editable control found by
' walking the control tree. Config_Changed either marks the configuration as edited and enables
' the save buttons, or, when the configuration list changes, reloads with handlers detached so the
' reload is not counted as an edit. The MAR, MOR and CDR handlers keep dependent controls
' consistent, and the QM_ handlers only show help text. Set_All_change_Handlers and
' Remove_All_change_Handlers must alternate, because adding the same handler twice makes
' Config_Changed run twice per event.
Imports Common.DBMS
Imports Common.Non_SQL


Partial Module Main_Module

    Public Sub Initialize_Data()
        ' The list is cleared before CONFIG_LIST is added so that running initialization again
        ' does not leave duplicate entries.
        Config_Ignore_List.Clear()
        Config_Ignore_List.Add("CONFIG_LIST")

        ' Test_DBMS_Connection returns text. A result that is empty after trimming counts as a
        ' working connection, and any other text stops initialization before any configuration is
        ' read.
        Valid_Connection = Common.Test_DBMS_Connection(True).Trim().Length = 0
        If Not Valid_Connection Then
            MsgBox("Invalid Database Connection.  Please fix this connection before doing anything else")
            ' Leaving here means the form gets no configuration and no authorization, and
            ' Valid_Connection stays False.
            Exit Sub
        End If

        ' Seeds the Visual Basic Rnd generator for any later Rnd calls.
        Randomize()

        If Not Valid_Connection Then
            MsgBox("Invalid Database Connection.  Please fix this connection before doing anything else")
        End If

        ' Only the Common section of this first load is kept. Its security settings decide whether
        ' a login is required before the full configuration is read.
        Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
        If Config.Common.Security Then
            ' With security on, the user must authenticate. An unauthorized profile closes Form1
            ' and ends initialization. With security off, a fixed public identity is authenticated
            ' instead.
            usrProfile = LoginForm1.Execute_Authentification("REPORT SETTINGS", Config.Common.Security_Chars)
            If Not usrProfile.pUserProfile.Function_Authorized Then
                MsgBox("You are not authorized to this function. Please Logon with a valid userid.")
                Form1.Close()
                Exit Sub
            End If
        Else
            usrProfile.Authenticate_User("Public", "Public", "", Config.Common)
        End If

        ' Full_Cfg holds every stored configuration. Config_List is filled from Full_Cfg.Std in
        ' order, so list position i names Full_Cfg.Std(i).
        Full_Cfg = Common.Exec_Load_Config(True, True, True, True) ' Loads at least the common parameters
        Form1.Config_List.Items.Clear()
        For i As Integer = 0 To Full_Cfg.Std.Count - 1
            Form1.Config_List.Items.Add(Full_Cfg.Std.Item(i).Config_Name)
        Next

        ' Get_Config_Mgr(-1) supplies the configuration number to display first, and Load_Config
        ' copies that configuration into the controls.
        Curr_Cfg_No = Common.Get_Config_Mgr(-1).Cfg_No

        Load_Config(Curr_Cfg_No)

        ' The handler is called directly, with Form1 as sender, so controls that depend on the MAR
        ' intake-hour setting match the freshly loaded values without waiting for a user click.
        MAR_Intake_Hour_CheckedChanged(Form1, Nothing)

        Form1.ToolTip1.Active = True
        MAR_Intake_Hour_CheckedChanged(Form1, Nothing)

        ' Each header, footer and signature grid gets the font stored for its report section in
        ' Config.Rpt, so its text is shown in that font.
        Set_Grid_Font(Form1.MAR_Bot_Text, Config.Rpt.MAR_Bot_Font)
        Set_Grid_Font(Form1.MAR_Top_Text, Config.Rpt.MAR_Top_Font)
        Set_Grid_Font(Form1.MAR_Top2_Text, Config.Rpt.MAR_Top2_Font)
        Set_Grid_Font(Form1.MAR_Sig_Text, Config.Rpt.MAR_Sig_Font)

        Set_Grid_Font(Form1.MOR_Bot_Text, Config.Rpt.MOR_Bot_Font)
        Set_Grid_Font(Form1.MOR_Top_Text, Config.Rpt.MOR_Top_Font)
        Set_Grid_Font(Form1.MOR_Top2_Text, Config.Rpt.MOR_Top2_Font)
        Set_Grid_Font(Form1.MOR_Sig_Text, Config.Rpt.MOR_Sig_Font)

        Set_Grid_Font(Form1.HDR2_Bot_Text, Config.Rpt.HDR2_Bot_Font)
        Set_Grid_Font(Form1.HDR2_Top_Text, Config.Rpt.HDR2_Top_Font)

        Set_Grid_Font(Form1.Pos_Bot_Text, Config.Rpt.POS_Bot_Font)
        Set_Grid_Font(Form1.POS_Top, Config.Rpt.POS_Top_Font)

        Set_Grid_Font(Form1.Profile_Bot_Text, Config.Rpt.Profile_Bot_Font)
        Set_Grid_Font(Form1.Profile_Top_Text, Config.Rpt.Profile_Top_Font)

        Set_Grid_Font(Form1.RXList_Top_Text, Config.Rpt.RXlist_Top_Font)
        Set_Grid_Font(Form1.RxList_Bot_Text, Config.Rpt.Rxlist_Bot_Font)

        Set_Grid_Font(Form1.PRN_Med_Sheet_Top_Text, Config.Rpt.PRN_Med_Sheet_Top_Font)
        Set_Grid_Font(Form1.PRN_Med_Sheet_Bot_Text, Config.Rpt.PRN_Med_Sheet_Bot_Font)

        Set_Grid_Font(Form1.MDC_Bot_Text, Config.Rpt.MDC_Bot_Font)
        Set_Grid_Font(Form1.MDC_Top_Text, Config.Rpt.MDC_Top_Font)

        Set_Grid_Font(Form1.MVR_TOP, Config.Rpt.MVR_Top_Font)
        Set_Grid_Font(Form1.MVR_BOT_Text, Config.Rpt.MVR_Bot_Font)

    End Sub


    ''' <summary>
    ''' Makes one pass over Form1 per control type and subscribes Config_Changed to the event that
    ''' signals an edit for that type. Grids use three events, so cell edits, added rows and removed
    ''' rows all count. FindControlRecursive appends to the list it is given, so the list is cleared
    ''' before each pass. Matching is by exact type, so each control type needs its own pass.
    ''' </summary>
    Public Sub Set_All_change_Handlers()
        Dim X As Integer
        Dim Controls_List As New List(Of Control)


        X = 0
        For Each ITEM As TextBox In FindControlRecursive(Controls_List, Form1, GetType(TextBox))
            AddHandler ITEM.TextChanged, AddressOf Config_Changed
            X = X + 1
        Next

        Controls_List.Clear()
        For Each ITEM As MaskedTextBox In FindControlRecursive(Controls_List, Form1, GetType(MaskedTextBox))
            AddHandler ITEM.TextChanged, AddressOf Config_Changed
            X = X + 1
        Next

        Controls_List.Clear()
        For Each ITEM As NumericUpDown In FindControlRecursive(Controls_List, Form1, GetType(NumericUpDown))
            AddHandler ITEM.ValueChanged, AddressOf Config_Changed
            X = X + 1
        Next

        Controls_List.Clear()
        For Each ITEM As ComboBox In FindControlRecursive(Controls_List, Form1, GetType(ComboBox))
            AddHandler ITEM.SelectedIndexChanged, AddressOf Config_Changed
            X = X + 1
        Next

        Controls_List.Clear()
        For Each ITEM As CheckBox In FindControlRecursive(Controls_List, Form1, GetType(CheckBox))
            AddHandler ITEM.CheckedChanged, AddressOf Config_Changed
            X = X + 1
        Next

        Controls_List.Clear()
        For Each ITEM As RadioButton In FindControlRecursive(Controls_List, Form1, GetType(RadioButton))
            AddHandler ITEM.CheckedChanged, AddressOf Config_Changed
            X = X + 1
        Next

        Controls_List.Clear()
        For Each ITEM As DataGridView In FindControlRecursive(Controls_List, Form1, GetType(DataGridView))
            AddHandler ITEM.CellValueChanged, AddressOf Config_Changed
            AddHandler ITEM.RowsAdded, AddressOf Config_Changed
            AddHandler ITEM.RowsRemoved, AddressOf Config_Changed
            X = X + 1
        Next

        X = X + 1

    End Sub

    ''' <summary>
    ''' Mirrors Set_All_change_Handlers pass for pass. Removing a delegate that is not subscribed
    ''' has no effect, so calling this when nothing is attached does no harm.
    ''' </summary>
    Public Sub Remove_All_change_Handlers()
        Dim Controls_list As New List(Of Control)

        For Each ITEM As TextBox In FindControlRecursive(Controls_list, Form1, GetType(TextBox))
            RemoveHandler ITEM.TextChanged, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As MaskedTextBox In FindControlRecursive(Controls_list, Form1, GetType(MaskedTextBox))
            RemoveHandler ITEM.TextChanged, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As NumericUpDown In FindControlRecursive(Controls_list, Form1, GetType(NumericUpDown))
            RemoveHandler ITEM.ValueChanged, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As ComboBox In FindControlRecursive(Controls_list, Form1, GetType(ComboBox))
            RemoveHandler ITEM.SelectedIndexChanged, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As CheckBox In FindControlRecursive(Controls_list, Form1, GetType(CheckBox))
            RemoveHandler ITEM.CheckedChanged, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As RadioButton In FindControlRecursive(Controls_list, Form1, GetType(RadioButton))
            RemoveHandler ITEM.CheckedChanged, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As DataGridView In FindControlRecursive(Controls_list, Form1, GetType(DataGridView))
            RemoveHandler ITEM.CellValueChanged, AddressOf Config_Changed
            RemoveHandler ITEM.RowsAdded, AddressOf Config_Changed
            RemoveHandler ITEM.RowsRemoved, AddressOf Config_Changed
        Next

        Controls_list.Clear()
        For Each ITEM As DateTimePicker In FindControlRecursive(Controls_list, Form1, GetType(DateTimePicker))
            RemoveHandler ITEM.ValueChanged, AddressOf Config_Changed
        Next
    End Sub

    ''' <summary>
    ''' Works depth-first. It tests the parent itself, then recurses into each child, appending
    ''' matches to the caller's list and returning that same list. A Nothing parent returns the list
    ''' unchanged. The test uses exact type identity, so a subclass of ctrlType is not collected.
    ''' For example, a form holding a TabControl whose page contains two TextBoxes yields both
    ''' TextBoxes, found through the page's Controls.
    ''' </summary>
    Public Function FindControlRecursive(ByVal list As List(Of Control), ByVal parent As Control, ByVal ctrlType As System.Type) As List(Of Control)
        If parent Is Nothing Then Return list
        If parent.GetType() Is ctrlType Then
            list.Add(parent)
        End If
        For Each child As Control In parent.Controls
            FindControlRecursive(list, child, ctrlType)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Initialize_Data runs between Set_Handlers and Remove_Handlers. The first tab is then
    ''' selected while those handlers are detached, and they are reattached afterwards. The
    ''' edit-tracking handlers are attached only after all loading is done, and Configuration_Change
    ''' is cleared last, so the form opens with no pending edits.
    ''' </summary>
    Public Sub Initialize_Form()

        Set_Handlers()
        Initialize_Data()
        Remove_Handlers()
        Form1.TabControl1.SelectedIndex = 0
        Set_Handlers()

        Set_All_change_Handlers()
        Configuration_Change = False

    End Sub

    ''' <summary>
    ''' sender is used late-bound through its name property, and names are compared in upper case.
    ''' </summary>
    Private Sub Config_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Help buttons with the QM_ prefix never count as edits.
        If sender.name.ToString().ToUpper().StartsWith("QM_") Then Exit Sub
        ' Choosing another configuration reloads every control. Edit tracking is detached during
        ' the reload so the values Change_Of_Config writes are not seen as user edits. Afterwards
        ' the edited flag and both save buttons are reset.
        If sender.name.ToString().ToUpper() = "CONFIG_LIST" Then
            Remove_All_change_Handlers()
            Change_Of_Config(Form1, Nothing)
            ' Pending messages are processed while no change handlers are attached, so events
            ' queued by the reload do not reach Config_Changed.
            Common.DoEvents()
            Remove_Handlers()
            Set_All_change_Handlers()
            Set_Handlers()
            Configuration_Change = False
            Form1.Save_Btn.Enabled = False
            Form1.OK_Button.Enabled = False
        Else
            ' Controls named in Config_Ignore_List never set Configuration_Change. Their handlers
            ' are detached and reattached instead.
            If In_Ignore_List(sender.name.ToUpper(), Config_Ignore_List) Then
                Remove_All_change_Handlers()
                Common.DoEvents()
                Set_All_change_Handlers()
            Else
                ' Any other control marks the configuration as edited and enables Save and OK.
                Configuration_Change = True
                Form1.Save_Btn.Enabled = True
                Form1.OK_Button.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each QM_ handler only shows fixed help text and changes no state.
    ''' </summary>
    Private Sub QM_Mar_ALL_Meds_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("By default, only Meds printing on the Zentaza Label will print in the MAR.  By choosing this option, you allow ALL Meds passed through standard interface or Meds defined in the Patient Database of the Manual interface to be printed in the MAR.  At the time of print, you will still have the chance to change the Meds selected", MsgBoxStyle.Information)
    End Sub

    Private Sub QM_MOR_ALL_Meds_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("By default, only Meds printing on the Zentaza Label will print in the MOR.  By choosing this option, you allow ALL Meds passed through standard interface or Meds defined in the Patient Database of the Manual interface to be printed in the MOR.  At the time of print, you will still have the chance to change the Meds selected", MsgBoxStyle.Information)
    End Sub

    Private Sub QM_Mar_ALLergies_Usage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option will print the Allergies if they are entered in the Patient Profile. Otherwise, it will use the Text entered below.  It will be one or the other, not both", MsgBoxStyle.Information)
    End Sub

    Private Sub QM_POS_ALL_Meds_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("By default, only Meds printing on the Zentaza Label will print in the POS.  By choosing this option, you allow ALL Meds passed through standard interface or Meds defined in the Patient Database of the Manual interface  to be printed in the MAR.  At the time of print, you will still have the chance to change the Meds selected", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' When CDR_Labels_Doses is checked, Minimum is lowered to -1 before Value is set to -1,
    ''' because a NumericUpDown rejects a Value below its Minimum. When it is unchecked, raising
    ''' Minimum to 1 first lifts a current -1 up to 1, and Value is then set to 90. Any number
    ''' entered earlier is replaced by 90.
    ''' </summary>
    Private Sub CDR_Info_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.CDR_Labels_Doses.Checked Then
            Form1.CDR_Nb_Box.Minimum = -1
            Form1.CDR_Nb_Box.Value = -1
            Form1.CDR_Nb_Box.Enabled = False
        Else
            Form1.CDR_Nb_Box.Minimum = 1
            Form1.CDR_Nb_Box.Value = 90
            Form1.CDR_Nb_Box.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' The MAR grouping tab is shown only while MAR_All_Meds is checked. For each top, second top,
    ''' bottom and signature section, a non-blank image path clears and disables the matching text
    ''' grid, so a section uses either an image or text. Clearing the rows raises RowsRemoved, which
    ''' Config_Changed counts as an edit when it is attached.
    ''' </summary>
    Private Sub MAR_Info_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.MAR_All_Meds.Checked Then
            ShowTabPage(Form1.NB_Grouping, Form1.Tab_MAR_Grouping)
        Else
            HideTabPage(Form1.NB_Grouping, Form1.Tab_MAR_Grouping)
        End If
        If Form1.MAR_Top_Image.Text.Trim().Length = 0 Then
            Form1.MAR_Top_Text.Enabled = True
        Else
            Form1.MAR_Top_Text.Rows.Clear()
            Form1.MAR_Top_Text.Enabled = False
        End If
        If Form1.MAR_Top2_Image.Text.Trim().Length = 0 Then
            Form1.MAR_Top2_Text.Enabled = True
        Else
            Form1.MAR_Top2_Text.Rows.Clear()
            Form1.MAR_Top2_Text.Enabled = False
        End If
        If Form1.MAR_Bot_Image.Text.Trim().Length = 0 Then
            Form1.MAR_Bot_Text.Enabled = True
        Else
            Form1.MAR_Bot_Text.Rows.Clear()
            Form1.MAR_Bot_Text.Enabled = False
        End If
        If Form1.MAR_Sig_Image.Text.Trim().Length = 0 Then
            Form1.MAR_Sig_Text.Enabled = True
        Else
            Form1.MAR_Sig_Text.Rows.Clear()
            Form1.MAR_Sig_Text.Enabled = False
        End If
        ' Selection index 0 hides the controlled-substance color, label and checkbox, unchecks the
        ' checkbox and clears the text. Any other index shows them.
        If Form1.MAR_Ctrl_Subst.SelectedIndex = 0 Then
            Form1.MAR_CSA_Text.Visible = False
            Form1.MAR_CSA_Text.Text = ""
            Form1.MAR_CSA_Color.Visible = False
            Form1.Label207.Visible = False
            Form1.MAR_CSA_Text_CB.Checked = False
            Form1.MAR_CSA_Text_CB.Visible = False
        Else
            Form1.MAR_CSA_Text.Visible = True
            Form1.MAR_CSA_Color.Visible = True
            Form1.Label207.Visible = True
            Form1.MAR_CSA_Text_CB.Visible = True
        End If
        ' The controlled-substance text is visible only while its checkbox is checked, and hiding
        ' it also empties it. For example, index 2 with the box unchecked shows the color, label
        ' and checkbox, but hides and clears the text.
        If Form1.MAR_CSA_Text_CB.Checked Then
            Form1.MAR_CSA_Text.Visible = True
        Else
            Form1.MAR_CSA_Text.Visible = False
            Form1.MAR_CSA_Text.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Choose_Image receives the current path, and its result replaces the path in the textbox. The
    ''' _Clr handlers blank the path, and a blank path is what MAR_Info_Changed treats as no image.
    ''' </summary>
    Private Sub Top_1_Image_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Top_Image.Text = Choose_Image(Form1.MAR_Top_Image.Text)
    End Sub

    Private Sub Top_1_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Top_Image.Text = ""
    End Sub

    Private Sub Top_2_Image_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Top2_Image.Text = Choose_Image(Form1.MAR_Top2_Image.Text)
    End Sub

    Private Sub Sig_Image_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Sig_Image.Text = Choose_Image(Form1.MAR_Sig_Image.Text)
    End Sub

    Private Sub Bot_Image_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Bot_Image.Text = Choose_Image(Form1.MAR_Bot_Image.Text)
    End Sub


    Private Sub Top_2_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Top2_Image.Text = ""
    End Sub


    Private Sub Sig_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Sig_Image.Text = ""
    End Sub

    Private Sub Bot_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MAR_Bot_Image.Text = ""
    End Sub

    ''' <summary>
    ''' Follows the MAR pattern for the MOR tabs and image/text sections. Here index 0 hides only
    ''' the color controls. Hiding MOR_Unused_Text when MOR_X_Date_Block is unchecked keeps its text
    ''' rather than clearing it.
    ''' </summary>
    Private Sub MOR_Info_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.MOR_All_Meds.Checked Then
            ShowTabPage(Form1.MOR_Nb_Grouping, Form1.Tab_MOR_Grouping)
        Else
            HideTabPage(Form1.MOR_Nb_Grouping, Form1.Tab_MOR_Grouping)
        End If
        If Form1.MOR_Top_Image.Text.Trim().Length = 0 Then
            Form1.MOR_Top_Text.Enabled = True
        Else
            Form1.MOR_Top_Text.Rows.Clear()
            Form1.MOR_Top_Text.Enabled = False
        End If
        If Form1.MOR_Top2_Image.Text.Trim().Length = 0 Then
            Form1.MOR_Top2_Text.Enabled = True
        Else
            Form1.MOR_Top2_Text.Rows.Clear()
            Form1.MOR_Top2_Text.Enabled = False
        End If
        If Form1.MOR_Bot_Image.Text.Trim().Length = 0 Then
            Form1.MOR_Bot_Text.Enabled = True
        Else
            Form1.MOR_Bot_Text.Rows.Clear()
            Form1.MOR_Bot_Text.Enabled = False
        End If
        If Form1.MOR_Sig_Image.Text.Trim().Length = 0 Then
            Form1.MOR_Sig_Text.Enabled = True
        Else
            Form1.MOR_Sig_Text.Rows.Clear()
            Form1.MOR_Sig_Text.Enabled = False
        End If
        If Form1.MOR_Ctrl_Subst.SelectedIndex = 0 Then
            Form1.MOR_CSA_Color.Visible = False
            Form1.MOR_CSA_Color_Lbl.Visible = False
        Else
            Form1.MOR_CSA_Color.Visible = True
            Form1.MOR_CSA_Color_Lbl.Visible = True
        End If
        If Form1.MOR_X_Date_Block.Checked Then
            Form1.MOR_Unused_Text_Lbl.Visible = True
            Form1.MOR_Unused_Text.Visible = True
        Else
            Form1.MOR_Unused_Text_Lbl.Visible = False
            Form1.MOR_Unused_Text.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Same image-path handling as the MAR buttons, applied to the MOR image textboxes that
    ''' MOR_Info_Changed checks.
    ''' </summary>
    Private Sub MOR_Top_1_Image_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Top_Image.Text = Choose_Image(Form1.MOR_Top_Image.Text)
    End Sub

    Private Sub MOR_Top_1_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Top_Image.Text = ""
    End Sub

    Private Sub MOR_Top_2_Image_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Top2_Image.Text = Choose_Image(Form1.MOR_Top2_Image.Text)
    End Sub

    Private Sub MOR_Sig_Image_btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Sig_Image.Text = Choose_Image(Form1.MOR_Sig_Image.Text)
    End Sub

    Private Sub MOR_Bot_Image_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Bot_Image.Text = Choose_Image(Form1.MOR_Bot_Image.Text)
    End Sub


    Private Sub MOR_Top_2_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Top2_Image.Text = ""
    End Sub


    Private Sub MOR_Sig_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Sig_Image.Text = ""
    End Sub

    Private Sub MOR_Bot_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Bot_Image.Text = ""
    End Sub

    ''' <summary>
    ''' Help text for the patient-photo and treating-doctor options. Nothing is changed.
    ''' </summary>
    Private Sub QM_MAR_Patient_Photo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("Zentaza will try to Find a '.jpg' Image named.  If this option is clicked and the image is found, the Patient Photo will appear on the Report", MsgBoxStyle.Information)
    End Sub

    Private Sub QM_POS_Patient_Photo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("Zentaza will try to Find a '.jpg' Image named.  If this option is clicked and the image is found, the Patient Photo will appear on the POS", MsgBoxStyle.Information)
    End Sub

    Private Sub QM_MAR_Treating_Doctor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("Treating Doctor can be different from the Prescriber.  If available print treating doctor in the lower sections of the Report", MsgBoxStyle.Information)
    End Sub
End Module
