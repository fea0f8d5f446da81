' Shared state and event handlers for the configuration form Form1. The configuration chosen in
' Config_List is loaded through Common into Config, and Load_Form_Common copies its common and
' standard values into the controls. Edits are tracked by attaching Main_Module.Config_Changed to
' every editable control that FindControlRecursive finds, and Set_Common_Handlers wires the
' buttons, menus and timers to the handlers here; each Set routine must be balanced by its Remove
' routine. A preview or tray check saves the configuration, overrides a few stored settings while
' keeping their old values in Original_Preview_Values, and writes a request file, each line passed
' through Cmn_NonSQL.AES_Encrypt, into the data folder. Timer2 then waits for PREVIEW_ON.TXT to
' appear and Timer1 for it to vanish, after which Restore_Original_Config writes the kept values
' back.
Imports System.IO
Imports Common
Imports Common.Non_SQL

Module Common_Module
    ''' <summary>
    ''' Timestamps of the backups listed in Form1.Backup_HIstory, kept in the same order, newest
    ''' first, so position i here belongs to list item i there. History_Details_Click looks up
    ''' details by that position. It stays empty while the placeholder item is shown.
    ''' </summary>
    Public Backup_History_List As New List(Of String)
    Public Date_Format_List As New List(Of String)
    Public usrProfile As New Common.UserProfile
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can receive its Start_Config_Progress and
    ''' Config_Progress_Changed events. It is built from the command-line arguments when the module
    ''' is first used.
    ''' </summary>
    Public WithEvents Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    ''' <summary>
    ''' Set by Load_Config from the chosen configuration number. Its Cfg_Name decides which loaded
    ''' entry becomes Config.Std, and its Cfg_No becomes Curr_Cfg_No.
    ''' </summary>
    Public Cfg_Mgr As Common.Non_SQL.Cfg_Mgr_Struc
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Workfile As String
    Public Customizer As Boolean
    Public Machine_GUID As String
    Public Not_Ok_Msg As String
    Public Custom_Name As String
    Public Wait_To_Appear As Integer = 0
    ''' <summary>
    ''' Index into Config.Common.Intake_Times of the intake set shown on the form. Load_Form_Common
    ''' points it at the set flagged Defaut, Intake_Name_SelectedIndexChanged moves it, and
    ''' Load_current_Intake_Data reads it.
    ''' </summary>
    Public Curr_intake_Index As Integer = 0
    ''' <summary>
    ''' Number of the configuration loaded into Config. Change_Of_Config compares the selected
    ''' name's number with it to decide whether a switch is needed.
    ''' </summary>
    Public Curr_Cfg_No As Integer = 0
    Public Key As Common.Non_SQL.Zentaza_Key
    ''' <summary>
    ''' Major version part of the running executable, turned into text by implicit conversion: a
    ''' major part of 12 gives "12".
    ''' </summary>
    Public CurPatch_No As String = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    ''' <summary>
    ''' The doubled quote marks are VB escapes, so the constant itself holds quote marks around the
    ''' words As Received.
    ''' </summary>
    Public Const As_Received As String = """As Received"""
    Public CustDate As Date
    Public ArialNarrow9Reg As Font
    Public ArialNarrow10Bold As Font
    ''' <summary>
    ''' Read by Change_Of_Config, Cancel_Button_Click and Validate_OffSets_Click to decide whether
    ''' to offer a save. Load_Config sets it back to False after refilling the form.
    ''' </summary>
    Public Configuration_Change As Boolean
    ''' <summary>
    ''' Configuration in memory. Common holds the shared settings and Std holds the settings of the
    ''' configuration picked in Load_Config; Load_Form_Common copies both into Form1.
    ''' </summary>
    Public Config As Common.Non_SQL.Config_Struc
    Public PRN_Number_Config_String As String = "RLT"
    Public Valid_Connection As Boolean = False
    ''' <summary>
    ''' Settings captured by Change_Config_For_View before it overrides them for a preview.
    ''' Restore_Original_Config writes them back once the preview is gone.
    ''' </summary>
    Public Original_Preview_Values As New List(Of Orig_Preview_Values_Struc)
    ''' <summary>
    ''' Control names for which In_Ignore_List returns True. Load_Form_Common fills it in upper
    ''' case, but the comparison ignores case.
    ''' </summary>
    Public Config_Ignore_List As New List(Of String)

    ''' <summary>
    ''' One stored setting row captured before a preview. Engine is "STD" for rows read through the
    ''' SQL connection and "SQLITE" for local LCL_CONFIG rows. The local rows get Config_No -1, so
    ''' Restore_Original_Config leaves CONFIG_NO out of their WHERE clause.
    ''' </summary>
    Public Structure Orig_Preview_Values_Struc
        Dim Table As String
        Dim Engine As String
        Dim ITEM As String
        Dim ValueChar As String
        Dim ValueInt As Integer
        Dim KEEP As String
        Dim Config_No As Integer
    End Structure

    ''' <summary>
    ''' Raised by Common when a configuration load begins. It shows the Config_Wait form that
    ''' Process_Load_Config_Progress then updates.
    ''' </summary>
    Public Sub Load_Config_Start_Progress() Handles Common.Start_Config_Progress
        Config_Wait.Show()
    End Sub

    ''' <summary>
    ''' Progress events are dropped while Config_Wait is hidden, so only a load announced by
    ''' Start_Config_Progress moves the bar. The value is capped at 100: an event carrying 130 sets
    ''' the bar to 100. Common.DoEvents is called after each update while the load is still running.
    ''' </summary>
    Public Sub Process_Load_Config_Progress(Prog As Long) Handles Common.Config_Progress_Changed
        If Not Config_Wait.Visible Then
            Exit Sub
        End If

        Config_Wait.Config_Progress.Value = Math.Min(Prog, 100)
        Common.DoEvents()
    End Sub

    ''' <summary>
    ''' Rebuilds the history list box and Backup_History_List from HIST_BACKUP, newest first. Both
    ''' are cleared first, so repeated calls add no duplicates. If the history database does not
    ''' open or holds no rows, the list box gets a single "No Backups Taken" item and
    ''' Backup_History_List stays empty. That is why SelectedIndex = 0 at the end always has an item
    ''' to select.
    ''' </summary>
    Public Sub Load_Backup_History()
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        Form1.Backup_HIstory.Items.Clear()
        Backup_History_List.Clear()

        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase, True, False) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = "SELECT MSG, TSTAMP from HIST_BACKUP order by TSTAMP DESC"
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            While Connectors.Rdr.Read()
                Form1.Backup_HIstory.Items.Add(Connectors.Rdr(0))
                ' Added in the same loop pass as the message, so the two lists stay aligned by
                ' position. Return_TimeStamp reads column 1 of the current row.
                Backup_History_List.Add(Common.Return_TimeStamp(Connectors.Rdr, 1))
            End While
            Connectors.Rdr.Close()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()
        If Form1.Backup_HIstory.Items.Count = 0 Then
            Form1.Backup_HIstory.Items.Add("No Backups Taken")
        End If

        Form1.Backup_HIstory.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies the loaded Config into the controls of Form1, so Config must already be filled;
    ''' Load_Config fills it before calling the form load. Besides setting controls, it changes
    ''' shared state: it may force Config.Common.Production_Mode to True, moves Curr_intake_Index,
    ''' sets Machine_GUID and reloads the backup history.
    ''' </summary>
    Public Sub Load_Form_Common()
        ' Cleared first so that each load rebuilds the list instead of appending to it.
        Config_Ignore_List.Clear()
        Config_Ignore_List.Add("INTAKE_NAME")
        Config_Ignore_List.Add("NEW_INTAKE_BUTTON")
        Config_Ignore_List.Add("UPDATE_INTAKE_BTN")
        Config_Ignore_List.Add("REMOVE_INTAKE")
        Config_Ignore_List.Add("PRESC_FULLNAME")
        Config_Ignore_List.Add("FAC_ID")
        Config_Ignore_List.Add("CANCEL_BUTTON")
        Config_Ignore_List.Add("WHY_NOT_OK_ENABLED")
        Config_Ignore_List.Add("DRUG_FORM_COMBOLIST")
        Config_Ignore_List.Add("BACKUP_HISTORY")
        Config_Ignore_List.Add("HISTORY_DETAILS")
        Config_Ignore_List.Add("SAVE_BTN")
        Config_Ignore_List.Add("VALIDATE_OFFSETS")
        Config_Ignore_List.Add("VALIDATE_4COLOR_RV_TRAY")
        Config_Ignore_List.Add("VALIDATE_7_DAY_COLOR")
        Config_Ignore_List.Add("VALIDATE_7_DAY_WHITE")
        Config_Ignore_List.Add("VALIDATE_7_DAY_YELLOW_BLUE")
        Config_Ignore_List.Add("VALIDATE_8_DAY_BLUE")
        Config_Ignore_List.Add("VALIDATE_8_DAY_COLOR")
        Config_Ignore_List.Add("VALIDATE_8_DAY_ORANGE")
        Config_Ignore_List.Add("VALIDATE_8_DAY_WHITE")
        Config_Ignore_List.Add("VALIDATE_8_DAY_YELLOW")
        Config_Ignore_List.Add("VALIDATE_8DAY_YB")
        Config_Ignore_List.Add("VALIDATE_COLOR_FOLD_TRAY")
        Config_Ignore_List.Add("VALIDATE_PLAIN_PAPER")
        Config_Ignore_List.Add("VALIDATE_WHITE_FOLD_TRAY")
        Config_Ignore_List.Add("VALIDATE_4COLOR_RV_TRAY")
        Config_Ignore_List.Add("VALIDATE_WHITE_RV_TRAY")
        Config_Ignore_List.Add("VALIDATE_PRINTER")
        Config_Ignore_List.Add("DB_LOGO_BTN")
        Config_Ignore_List.Add("INTAKE_COLOR_SET")
        Config_Ignore_List.Add("AM_START")
        Config_Ignore_List.Add("NOON_START")
        Config_Ignore_List.Add("EV_START")
        Config_Ignore_List.Add("BED_START")
        Config_Ignore_List.Add("CUSTOM_AM")
        Config_Ignore_List.Add("CUSTOM_PM")
        Config_Ignore_List.Add("CUSTOM_SP")
        Config_Ignore_List.Add("CUSTOM_HS")
        Config_Ignore_List.Add("AM_SD")
        Config_Ignore_List.Add("PM_SD")
        Config_Ignore_List.Add("SP_SD")
        Config_Ignore_List.Add("HS_SD")
        Config_Ignore_List.Add("AM_LD")
        Config_Ignore_List.Add("PM_LD")
        Config_Ignore_List.Add("SP_LD")
        Config_Ignore_List.Add("HS_LD")
        Config_Ignore_List.Add("CUST_SHRT_AM")
        Config_Ignore_List.Add("CUST_SHRT_PM")
        Config_Ignore_List.Add("CUST_SHRT_SP")
        Config_Ignore_List.Add("CUST_SHRT_HS")

        Form1.SetProgramInDebugModeToolStripMenuItem.Checked = Config.Common.Debug_Active

        Form1.ProdMode_MenuItem.Checked = Config.Common.Production_Mode
        ' When the employee flag of Cmn_NonSQL is False, the menu item is hidden and the in-memory
        ' Production_Mode setting is overwritten with True, whatever the stored value was.
        If Cmn_NonSQL.Zentaza_Employee Then
            Form1.ProdMode_MenuItem.Visible = True
        Else
            Form1.ProdMode_MenuItem.Visible = False
            Config.Common.Production_Mode = True
        End If

        Form1.Patient_Photo_Dir.Text = Config.Common.Patient_Photo_Dir
        Form1.PharmLogoFileName.Text = Config.Common.LogoFileName
        Form1.Logo_Header.Checked = Config.Std.Logo_Header

        ' The handler is detached while both check boxes are set, so assigning Checked does not
        ' run it through CheckedChanged. It is then run once by hand, with both boxes holding
        ' their stored values. The AddHandler afterwards attaches it whether or not it was
        ' attached before, because RemoveHandler on a handler that is not attached does nothing.
        RemoveHandler Form1.Use_Pill_Photos.CheckedChanged, AddressOf Enable_Pill_Photos_CheckChanged
        Form1.Use_Pill_Photos.Checked = Config.Common.Use_Pill_Photos
        Form1.Photos_WebCam.Checked = Config.Common.Photos_WebCam
        Enable_Pill_Photos_CheckChanged(Form1, Nothing)
        AddHandler Form1.Use_Pill_Photos.CheckedChanged, AddressOf Enable_Pill_Photos_CheckChanged

        Form1.Color_Reports.Checked = Config.Std.Use_Color_Reports
        Dim Col As New DataGridViewColumn
        Col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Col.Visible = False
        ' Maps the stored ShowPrtSel text to a position in ShowPrtSel_Action. Two spellings share
        ' positions 4 and 5, so "PRN+REPORTS" and "MAR+PRN" both select index 4. Any text not
        ' listed here selects index 0, the same as "NO".
        If Config.Common.ShowPrtSel = "NO" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 0
        ElseIf Config.Common.ShowPrtSel = "ALL" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 1
        ElseIf Config.Common.ShowPrtSel = "PRN" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 2
        ElseIf Config.Common.ShowPrtSel = "LABELS" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 3
        ElseIf Config.Common.ShowPrtSel = "MAR+PRN" Or Config.Common.ShowPrtSel = "PRN+REPORTS" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 4
        ElseIf Config.Common.ShowPrtSel = "MAR+POS+MDC" Or Config.Common.ShowPrtSel = "REPORTS" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 5
        ElseIf Config.Common.ShowPrtSel = "ANY LABEL" Then
            Form1.ShowPrtSel_Action.SelectedIndex = 6
        Else
            Form1.ShowPrtSel_Action.SelectedIndex = 0
        End If
        ' If the box shows no text after this, as when the stored tray matches no item, tray "1"
        ' is selected instead.
        Form1.Plain_Tray1.SelectedItem = Config.Std.Plain_Tray
        If Form1.Plain_Tray1.Text.Length = 0 Then
            Form1.Plain_Tray1.SelectedItem = "1"
        End If

        ' A NumericUpDown rejects a value outside its Minimum..Maximum by throwing. The handler
        ' then uses 0 for a negative stored offset and 25 for any other out-of-range one, and
        ' tells the user. For example, a stored -4 shows 0, and a value above the maximum shows
        ' 25. Both offsets follow the same rule.
        Try
            Form1.Rpt_Offset_Down.Value = Config.Std.Rpt_Offset_Down
        Catch ex As Exception
            If Config.Std.Rpt_Offset_Down < 0 Then
                Form1.Rpt_Offset_Down.Value = 0
                MsgBox("Offset out of Range, value set at 0")
            Else
                Form1.Rpt_Offset_Down.Value = 25
                MsgBox("Offset out of Range, value set at 25")
            End If
        End Try
        Try
            Form1.Rpt_Offset_Right.Value = Config.Std.Rpt_Offset_Right
        Catch ex As Exception
            If Config.Std.Rpt_Offset_Right < 0 Then
                Form1.Rpt_Offset_Right.Value = 0
                MsgBox("Offset out of Range, value set at 0")
            Else
                Form1.Rpt_Offset_Right.Value = 25
                MsgBox("Offset out of Range, value set at 25")
            End If
        End Try

        'Load Intake Times
        Form1.Intake_Name.Items.Clear()
        ' Fills the intake names in list order. Curr_intake_Index ends on the last set flagged
        ' Defaut; if none is flagged, it keeps its previous value, which is 0 on the first load.
        For I = 0 To Config.Common.Intake_Times.Count - 1
            Form1.Intake_Name.Items.Add(Config.Common.Intake_Times(I).Int_Name)
            If Config.Common.Intake_Times(I).Defaut Then
                Curr_intake_Index = I
            End If
        Next
        ' Cleared first, then set to the entry whose text equals the current set's name. With
        ' duplicate names, the last match wins.
        Form1.Intake_Name.SelectedIndex = -1
        For I = 0 To Form1.Intake_Name.Items.Count - 1
            If Form1.Intake_Name.Items.Item(I) = Config.Common.Intake_Times(Curr_intake_Index).Int_Name Then
                Form1.Intake_Name.SelectedIndex = I
            End If
        Next

        'Add Color Sets first
        Color_Sel.ColSet_NAme.Items.Clear()
        ' Every color set name goes in here, blank ones included. Color_Select_Click rebuilds the
        ' list without blanks before showing the dialog.
        For I = 0 To Config.Common.Color_Sets.Count - 1
            Color_Sel.ColSet_NAme.Items.Add(Config.Common.Color_Sets(I).Color_Set_Name)
        Next

        ' Runs after Curr_intake_Index has been settled above, so the time and description boxes
        ' show the default set.
        Load_current_Intake_Data()

        Form1.Print_Preview.SelectedIndex = Config.Common.Prt_Preview
        Form1.NbDays_Default.Value = Config.Std.NbDays_Default
        Form1.Monthly_Fill.Checked = Config.Std.Monthly_Fill

        Form1.Why_OK_Not_Enabled.Visible = False

        'List Languages
        Form1.DGV_Language.Rows.Clear()
        ' Adds one grid row per configured language. The column order is Abbrev, Full, the AM, PM,
        ' SP and HS long texts, PRN text and unused text. DataGridView1_CellBeginEdit relies on
        ' the first four positions when it warns about English rows.
        For I = 0 To Config.Common.Languages.Count - 1
            If Config.Common.Languages(I).Full.Trim.Length = 0 Then
                For J = 0 To Cmn_NonSQL.Language_List.Count - 1
                    If Cmn_NonSQL.Language_List.Item(J).Abbrev.ToUpper.Trim = Config.Common.Languages(I).Abbrev.ToUpper.Trim Then
                        Dim Lang As Common.Non_SQL.Language_Info_Struc = Cmn_NonSQL.Language_List.Item(J)
                    End If
                Next
            End If
            Form1.DGV_Language.Rows.Add(Config.Common.Languages(I).Abbrev, Config.Common.Languages(I).Full, Config.Common.Languages(I).AM_Long, Config.Common.Languages(I).PM_Long,
                                        Config.Common.Languages(I).SP_Long, Config.Common.Languages(I).HS_Long, Config.Common.Languages(I).PRN_Text, Config.Common.Languages(I).Unused_Text)
        Next

        'Backup Info/History
        Form1.Backup_Check.Checked = Config.Common.Backup_Check
        Form1.Backup_Folder.Text = Config.Common.Backup_Folder
        ' Positions are reset to 0 first, so a stored value that matches no item leaves the first
        ' item selected. The loops further down then move each box to its stored value.
        Form1.Backup_Frequency.SelectedIndex = 0
        Form1.Backup_Day.SelectedIndex = 0
        Form1.Backup_Month.SelectedIndex = 0
        Form1.Backup_Copies.Value = Config.Common.Backup_Copies
        Form1.Pill_Photo_Backup.Checked = Config.Common.Backup_Pill_Photos
        Form1.Archive_Backup.Checked = Config.Common.Backup_Archive
        Form1.Backup_DrugDB.Checked = Config.Common.Backup_Drug_DB
        ' Backup_Time is stored as 24-hour text with seconds, so "21:30:00" shows as 9:30 PM. Text
        ' that does not parse in that exact form, such as "21:30" without seconds, falls back to
        ' 8:00 AM.
        Try
            Form1.Backup_Time.Value = Date.ParseExact(Config.Common.Backup_Time, "HH:mm:ss", Nothing)
        Catch ex As Exception
            Form1.Backup_Time.Value = #1/1/2001 8:00:00 AM#
        End Try

        Load_Backup_History()
        ' Items are compared by value with =, so a match needs the exact stored text. When several
        ' items match, the last one is kept.
        For i = 0 To Form1.Backup_Frequency.Items.Count - 1
            If Form1.Backup_Frequency.Items.Item(i) = Config.Common.Backup_Frequency Then
                Form1.Backup_Frequency.SelectedIndex = i
            End If
        Next

        For i = 0 To Form1.Backup_Day.Items.Count - 1
            If Form1.Backup_Day.Items.Item(i) = Config.Common.Backup_Day Then
                Form1.Backup_Day.SelectedIndex = i
            End If
        Next

        For i = 0 To Form1.Backup_Month.Items.Count - 1
            If Form1.Backup_Month.Items.Item(i) = Config.Common.Backup_Month Then
                Form1.Backup_Month.SelectedIndex = i
            End If
        Next

        ' Called directly so that the visibility of the day box, the month box and the backup
        ' group matches the loaded values, whether or not the SelectedIndexChanged handlers are
        ' attached at this point.
        Backup_Frequency_SelectedIndexChanged(Form1, Nothing)

        ' A non-blank static workstation ID overrides the machine GUID read from the
        ' configuration. Text holding only whitespace counts as blank because of Trim.
        If Config.Common.Static_Machine_GUID.Trim.Length > 0 Then
            Machine_GUID = Config.Common.Static_Machine_GUID
        Else
            Machine_GUID = Config.Common.Machine_GUID
        End If

        Form1.Comm_Folder.Text = Config.Common.Comm_Folder


    End Sub

    ''' <summary>
    ''' Attaches Main_Module.Config_Changed to the change events of every editable control on Form1,
    ''' one control type at a time. Each call adds another subscription, so calling it twice makes
    ''' Config_Changed run twice per edit. It must be balanced by Remove_All_change_Handlers, which
    ''' removes one subscription per call. Buttons count too: any button click, and any Enter into a
    ''' NumericUpDown, raises Config_Changed.
    ''' </summary>
    Public Sub Set_All_change_Handlers()

        Dim ctrl_List As New List(Of Control)
        ' FindControlRecursive appends to the list it is given and matches only the exact type.
        ' That is why ctrl_List is cleared before each new type and why MaskedTextBox needs its
        ' own pass; a control whose class derives from TextBox would not be found.
        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(TextBox))
            AddHandler DirectCast(ctrl, TextBox).TextChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(MaskedTextBox))
            AddHandler DirectCast(ctrl, MaskedTextBox).TextChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(NumericUpDown))
            AddHandler DirectCast(ctrl, NumericUpDown).ValueChanged, AddressOf Main_Module.Config_Changed
            AddHandler DirectCast(ctrl, NumericUpDown).Enter, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(ComboBox))
            AddHandler DirectCast(ctrl, ComboBox).SelectedIndexChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(CheckBox))
            AddHandler DirectCast(ctrl, CheckBox).CheckedChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(RadioButton))
            AddHandler DirectCast(ctrl, RadioButton).CheckedChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(Button))
            AddHandler DirectCast(ctrl, Button).Click, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(DataGridView))
            AddHandler DirectCast(ctrl, DataGridView).CellValueChanged, AddressOf Main_Module.Config_Changed
            AddHandler DirectCast(ctrl, DataGridView).RowsAdded, AddressOf Main_Module.Config_Changed
            AddHandler DirectCast(ctrl, DataGridView).RowsRemoved, AddressOf Main_Module.Config_Changed
            AddHandler DirectCast(ctrl, DataGridView).CellBeginEdit, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(DateTimePicker))
            AddHandler DirectCast(ctrl, DateTimePicker).ValueChanged, AddressOf Main_Module.Config_Changed
        Next

    End Sub

    ''' <summary>
    ''' Mirror of Set_All_change_Handlers, with the same types and events. Keeping the two lists
    ''' identical is what lets a Set/Remove pair leave no subscription behind. Removing a handler
    ''' that is not attached does nothing.
    ''' </summary>
    Public Sub Remove_All_change_Handlers()

        Dim ctrl_List As New List(Of Control)
        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(TextBox))
            RemoveHandler DirectCast(ctrl, TextBox).TextChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(MaskedTextBox))
            RemoveHandler DirectCast(ctrl, MaskedTextBox).TextChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(NumericUpDown))
            RemoveHandler DirectCast(ctrl, NumericUpDown).ValueChanged, AddressOf Main_Module.Config_Changed
            RemoveHandler DirectCast(ctrl, NumericUpDown).Enter, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(ComboBox))
            RemoveHandler DirectCast(ctrl, ComboBox).SelectedIndexChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(CheckBox))
            RemoveHandler DirectCast(ctrl, CheckBox).CheckedChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(RadioButton))
            RemoveHandler DirectCast(ctrl, RadioButton).CheckedChanged, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(Button))
            RemoveHandler DirectCast(ctrl, Button).Click, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(DataGridView))
            RemoveHandler DirectCast(ctrl, DataGridView).CellValueChanged, AddressOf Main_Module.Config_Changed
            RemoveHandler DirectCast(ctrl, DataGridView).RowsAdded, AddressOf Main_Module.Config_Changed
            RemoveHandler DirectCast(ctrl, DataGridView).RowsRemoved, AddressOf Main_Module.Config_Changed
            RemoveHandler DirectCast(ctrl, DataGridView).CellBeginEdit, AddressOf Main_Module.Config_Changed
        Next
        ctrl_List.Clear()

        For Each ctrl In FindControlRecursive(ctrl_List, Form1, GetType(DateTimePicker))
            RemoveHandler DirectCast(ctrl, DateTimePicker).ValueChanged, AddressOf Main_Module.Config_Changed
        Next

    End Sub

    ''' <summary>
    ''' Walks depth-first from parent through every nested Controls collection, adding each control
    ''' whose runtime type is exactly ctrlType, a parent before its children. Results go into the
    ''' list passed in, which is also returned, so a caller that reuses one list must clear it
    ''' between calls. A Nothing parent returns the list unchanged. Menu and tool strip items are
    ''' not Controls and are never reached.
    ''' </summary>
    Public Function FindControlRecursive(ByVal list As List(Of Control), ByVal parent As Control, ByVal ctrlType As System.Type) As List(Of Control)
        If parent Is Nothing Then Return list

        ' An exact type test with Is rather than TypeOf, so a subclass of ctrlType does not match.
        If parent.GetType Is ctrlType Then
            list.Add(parent)
        End If

        For Each child As Control In parent.Controls
            FindControlRecursive(list, child, ctrlType)
        Next

        Return list
    End Function

    ''' <summary>
    ''' Case-insensitive membership test: "save_btn" matches "SAVE_BTN". An empty list returns
    ''' False.
    ''' </summary>
    Public Function In_Ignore_List(Ctrl_Name As String, Ignore_List As List(Of String)) As Boolean

        For i = 0 To Ignore_List.Count - 1
            If Ctrl_Name.ToUpper = Ignore_List(i).ToUpper Then
                Return True
            End If
        Next
        Return False

    End Function

    Private Sub SwitchWebServiceProviderToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Comm_Method.ShowDialog()
    End Sub

    ''' <summary>
    ''' Replaces the built-in intake set with factory values, behind the secure access dialog. The
    ''' rows are deleted and reinserted rather than updated, so any rows of the old set that are
    ''' missing are recreated too. Called with no sender when the database holds no set yet (a
    ''' fresh install): the set is then laid without the dialog.
    ''' </summary>
    Public Sub Reset_Zentaza_Int_Time_Click(sender As Object, e As EventArgs)
        Dim Item As String
        Dim HadError As Boolean = False

        ' OrElse short-circuits, so a call with no sender never shows Secure_Access. Any other
        ' sender must pass the dialog, or nothing happens.
        If sender Is Nothing OrElse Secure_Access.ShowDialog = DialogResult.OK Then

            ' Every statement below is built by concatenation into this INSERT. Each row is one
            ' named setting of the set: VALUECHAR holds its text and VALUEINT the set index shared
            ' by all its rows.
            Item = "INSERT INTO INT_TIMES (ITEM, VALUECHAR, VALUEINT) VALUES ('"
            Dim Delete_List As New List(Of String)
            Dim Insert_List As New List(Of String)
            Dim Def_Index As Integer = -1
            Dim Res As Integer = -1
            Dim IsDefault As Boolean = False
            Dim Connectors As New SQL_Cls.SQL_Connectors(1)

            If Common.OpenConnection2(Connectors.Conn, Common.Config_DataBase, True, False) Then

                Connectors.Cmd = Connectors.Conn.CreateCommand()
                ' Finds the index (VALUEINT) of the existing built-in set. If no row matches
                ' (ExecuteScalar returns Nothing), or the query fails, Def_Index is -1 and a new
                ' index is taken further down.
                Connectors.Cmd.CommandText = "SELECT COALESCE(VALUEINT,-1) FROM INT_TIMES WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = 'Zentaza' "
                Try
                    Def_Index = If(Connectors.Cmd.ExecuteScalar, -1)
                    If Def_Index.Equals(DBNull.Value) Then
                        Def_Index = -1
                    End If
                Catch ex As Exception
                    Def_Index = -1
                End Try

                ' Finds the index of the set currently flagged as default, or -1 when no set is
                ' flagged or the query fails.
                Connectors.Cmd.CommandText = "SELECT COALESCE(VALUEINT,-1) FROM INT_TIMES WHERE ITEM = 'INT DEFAULT' AND VALUECHAR = 'True' "
                Try
                    Res = If(Connectors.Cmd.ExecuteScalar, -1)
                    If Res.Equals(DBNull.Value) Then
                        Res = -1
                    End If
                Catch ex As Exception
                    Res = -1
                End Try

                ' An existing set is removed whole: every INT_TIMES row carrying its index is
                ' deleted, whatever its ITEM.
                If Def_Index >= 0 Then
                    Delete_List.Add("DELETE FROM INT_TIMES WHERE VALUEINT = " & Def_Index.ToString)
                Else
                    ' There is no built-in set yet, so the inserted rows take the index after the
                    ' largest VALUEINT in the table (0 when the table is empty), leaving the other
                    ' sets as they are.
                    Connectors.Cmd.CommandText = "SELECT COALESCE(MAX(VALUEINT) + 1, 0) FROM INT_TIMES "
                    Try
                        Def_Index = Connectors.Cmd.ExecuteScalar
                        If Def_Index.Equals(DBNull.Value) Then
                            Def_Index = 0
                        End If
                    Catch ex As Exception
                        Def_Index = -1
                    End Try
                End If

                ' The rebuilt set keeps or takes the default flag. It gets True when no set was
                ' flagged (Res -1) or when this set was the flagged one, and False otherwise. For
                ' example, rebuilding set 0 while set 2 is the default writes False; rebuilding
                ' set 0 while set 0 is the default writes True.
                If Res = -1 Or Res = Def_Index Then
                    Insert_List.Add(Item & "INT DEFAULT','True'," & Def_Index.ToString & ")")
                Else
                    Insert_List.Add(Item & "INT DEFAULT','False'," & Def_Index.ToString & ")")
                End If

                ' Factory values for the set: its color set, its name, then for each of the four
                ' intake times a short and a long label, empty custom labels and a start time of
                ' 04:00, 12:00, 16:00 or 20:00. Load_current_Intake_Data falls back to those same
                ' four times when a stored time cannot be formatted.
                Insert_List.Add(Item & "INT COLOR SET','Zentaza'," & Def_Index.ToString & ")")

                Insert_List.Add(Item & "INTAKE NAME','Zentaza'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "AM SHORT','Mo'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "AM LONG','Morning'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "AM CUSTOM',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "AM CUSTOM SHORT',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "AM START','1/1/2011 04:00'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "PM SHORT','Nn'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "PM LONG','Noon'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "PM CUSTOM',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "PM CUSTOM SHORT',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "NOON START','1/1/2011 12:00'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "SP SHORT','Ev'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "SP LONG','Evening'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "SP CUSTOM',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "SP CUSTOM SHORT',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "EV START','1/1/2011 16:00'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "HS SHORT','Bd'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "HS LONG','BedTime'," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "HS CUSTOM',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "HS CUSTOM SHORT',''," & Def_Index.ToString & ")")
                Insert_List.Add(Item & "BED START','1/1/2011 20:00'," & Def_Index.ToString & ")")

                'Change Intake
                Connectors.Trx = Connectors.Conn.BeginTransaction
                Connectors.Cmd.Transaction = Connectors.Trx

                ' The deletes run and commit in their own transaction before the inserts begin, so
                ' the old rows are gone even if an insert later fails.
                For i = 0 To Delete_List.Count - 1
                    Connectors.Cmd.CommandText = Delete_List.Item(i)
                    Connectors.Cmd.ExecuteNonQuery()
                Next
                Connectors.Trx.Commit()

                Connectors.Trx = Connectors.Conn.BeginTransaction
                Connectors.Cmd.Transaction = Connectors.Trx

                ' Each insert is tried on its own. A failure shows the error with the statement
                ' and sets HadError, and the loop continues. The transaction is then committed
                ' with the rows that did succeed.
                For i = 0 To Insert_List.Count - 1
                    Connectors.Cmd.CommandText = Insert_List.Item(i)
                    Try
                        Connectors.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Error Saving Intake Times : " & ex.Message & Connectors.Cmd.CommandText)
                        HadError = True
                    End Try
                Next
                Connectors.Trx.Commit()
                Connectors.Conn.Close()
            End If
            Connectors.Dispose()

            If Not HadError Then
                MsgBox("Zentaza Intake Time Reset!", MsgBoxStyle.Information)
            End If

            ' Runs whenever the access check passed, whether or not the connection opened or an
            ' insert failed.
            Cmn_NonSQL.Save_File_In_Comm_Folder(Config.Common.Comm_Folder)

        End If
    End Sub

    ''' <summary>
    ''' Reacts to the pill-photo check box. When it is checked, the group is shown and PILL_PHOTOS
    ''' rows are counted, but only if the program's major version is 10 or more or PILL_PHOTOS.DB3
    ''' exists in the data folder; a failed count is taken as 0. With no photos, the user is asked
    ''' to start Pill_Photos_Updater.exe, and declining unchecks the box. With photos, the coverage
    ''' label is refreshed. When the box is unchecked, the photo backup option is cleared and hidden
    ''' along with the group.
    ''' </summary>
    Public Sub Enable_Pill_Photos_CheckChanged(sender As Object, e As EventArgs)
        Dim Cnt As Integer = 0
        If Form1.Use_Pill_Photos.Checked Then

            Cnt = 0
            Form1.Pill_Photos_GB.Visible = True
            If My.Application.Info.Version.Major >= 10 OrElse My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\" & "PILL_PHOTOS.DB3") Then
                Dim Connectors As New SQL_Cls.SQL_Connectors(1)
                If Common.OpenConnection2(Connectors.Conn, Common.Pill_Photo_DataBase, True, False) Then
                    Connectors.Cmd = Connectors.Conn.CreateCommand()
                    Connectors.Cmd.CommandText = "SELECT COUNT(*) FROM PILL_PHOTOS"
                    Try
                        Cnt = Connectors.Cmd.ExecuteScalar
                    Catch ex As Exception
                        Cnt = 0
                    End Try
                    Connectors.Conn.Close()
                End If
                Connectors.Dispose()
            End If

            If Cnt = 0 Then
                If MsgBox("Pill Photos will be downloaded from the Zentaza WebSite.  Click Ok to Continue", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    Try
                        ' A failure to start the program only shows a message; the box stays
                        ' checked.
                        Process.Start(SQL_Cls.ProgramDir & "\Pill_Photos_Updater.exe")
                    Catch ex As Exception
                        MsgBox("Could Not find the Program to Download the Pill Photos.")
                    End Try
                Else
                    ' When this handler is attached to CheckedChanged, this assignment re-enters
                    ' it through the unchecked branch below before Exit Sub is reached.
                    ' Custom_SetName_Changed then runs there as well as on the next line.
                    Form1.Use_Pill_Photos.Checked = False
                    Custom_SetName_Changed(sender, e)
                    Exit Sub
                End If
            Else
                Show_Photo_Coverage()
            End If
        Else
            Form1.Pill_Photo_Backup.Visible = False
            Form1.Pill_Photo_Backup.Checked = False
            Form1.Pill_Photos_GB.Visible = False
            Custom_SetName_Changed(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Wires Form1's buttons, menu items, language grid, tab controls and both timers to handlers
    ''' in this module and in Main_Module. Each call adds one more subscription to every event
    ''' listed, so it must be paired with Remove_Common_Handlers, which lists the same
    ''' subscriptions.
    ''' </summary>
    Public Sub Set_Common_Handlers()
        AddHandler Form1.SwitchWebServiceProviderToolStripMenuItem.Click, AddressOf SwitchWebServiceProviderToolStripMenuItem_Click
        AddHandler Form1.ResetZentazaDefaultIntakeTimeToolStripMenuItem.Click, AddressOf Reset_Zentaza_Int_Time_Click
        AddHandler Form1.PharmLogoFileName.TextChanged, AddressOf Pharm_Logo_TextChanged
        AddHandler Form1.Hdr_Titles_Btn.Click, AddressOf Hdr_Titles_Btn_Click

        AddHandler Form1.Use_Pill_Photos.CheckedChanged, AddressOf Enable_Pill_Photos_CheckChanged

        AddHandler Form1.Validate_OffSets.Click, AddressOf Validate_OffSets_Click

        AddHandler Form1.Cancel_Button.Click, AddressOf Cancel_Button_Click
        AddHandler Form1.ManageConfigurationsToolStripMenuItem.Click, AddressOf Main_Module.ManageConfigurationsToolStripMenuItem_Click
        AddHandler Form1.SetStaticWorkStationIDToolStripMenuItem.Click, AddressOf SetStaticWorkStationIDToolStripMenuItem_Click
        AddHandler Form1.DGV_Language.CellBeginEdit, AddressOf DataGridView1_CellBeginEdit
        AddHandler Form1.DGV_Language.CellEndEdit, AddressOf DataGridView1_CellEndEdit
        AddHandler Form1.History_Details.Click, AddressOf History_Details_Click
        AddHandler Form1.Backup_Folder_Clear.Click, AddressOf Backup_Folder_Clear_Click
        AddHandler Form1.Backup_Folder_Select.Click, AddressOf Backup_Folder_Select_Click
        ' Five backup controls share one handler. Changing the frequency, day, month, folder or
        ' the backup check box refreshes which backup controls are visible.
        AddHandler Form1.Backup_Frequency.SelectedIndexChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        AddHandler Form1.Backup_Day.SelectedIndexChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        AddHandler Form1.Backup_Month.SelectedIndexChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        AddHandler Form1.Backup_Folder.TextChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        AddHandler Form1.Backup_Check.CheckedChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        AddHandler Form1.LogoFiledialog_Button.Click, AddressOf LogoFiledialog_Button_Click
        AddHandler Form1.DB_Logo_Btn.Click, AddressOf DB_Logo_Button_Click
        AddHandler Form1.TabControl2.Selected, AddressOf TabControl2_Selected
        AddHandler Form1.TabControl2.SelectedIndexChanged, AddressOf TabControl2_IndexChange

        AddHandler Form1.New_Intake_Button.Click, AddressOf New_Intake_Btn_Click
        AddHandler Form1.Update_Intake_Btn.Click, AddressOf Update_Intake_Btn_Click
        AddHandler Form1.Remove_Intake.Click, AddressOf Intake_Remove_Btn_Click

        AddHandler Form1.Patient_Photo_Button.Click, AddressOf Patient_Photo_Button_Click

        AddHandler Form1.QM_Include_Logo.Click, AddressOf QM_Include_Logo_Click
        AddHandler Form1.QM_Tray_Selection.Click, AddressOf QM_Trays_Selection_Click
        AddHandler Form1.QM_MOnthly_Fill.Click, AddressOf QM_MOnthly_Fill_Click

        AddHandler Form1.Security_Menu.Click, AddressOf Security_Menu_Click

        AddHandler Form1.Logo_Clear.Click, AddressOf Logo_Clear_Click
        AddHandler Form1.Photo_Clear.Click, AddressOf Photo_Clear_Click
        AddHandler Form1.Why_OK_Not_Enabled.Click, AddressOf Why_Not_Ok_Click

        AddHandler Form1.Color_Select.Click, AddressOf Color_Select_Click
        ' Timer2 polls for the preview to appear and Timer1 for it to close.
        ' Wait_For_Preview_to_Appear hands over from the first timer to the second.
        AddHandler Form1.Timer2.Tick, AddressOf Wait_For_Preview_to_Appear
        AddHandler Form1.Validate_Plain_Paper.Click, AddressOf Validate_Plain_Paper_Click
        AddHandler Form1.Validate_Printer.Click, AddressOf Button1_Click
        ' Nine tray buttons share Validate_Tray_Click, which tells them apart by the sender's
        ' Name.
        AddHandler Form1.Validate_7_day_White.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_7_day_Color.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_7_day_Yellow_Blue.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_8_day_White.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_8_day_Yellow.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_8_day_Color.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_8_day_Blue.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_8_day_Orange.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Validate_8day_YB.Click, AddressOf Validate_Tray_Click
        AddHandler Form1.Timer1.Tick, AddressOf Wait_For_Preview_to_Be_Closed
        AddHandler Form1.Customizer_MenuItem.Click, AddressOf Customizer_MenuItem_Click

        ' DrawItem is raised only when a tab control's DrawMode is owner-draw, so these two
        ' handlers paint the tab headers only in that mode.
        AddHandler Form1.TabControl1.DrawItem, AddressOf TabControl_DrawItem_ControlTab1
        AddHandler Form1.TabControl2.DrawItem, AddressOf TabControl_DrawItem

        AddHandler Form1.RestoreIndividualBackupToolStripMenuItem.Click, AddressOf RestoreIndividualBackupToolStripMenuItem_Click
        AddHandler Form1.SetProgramInDebugModeToolStripMenuItem.Click, AddressOf SetProgramInDebugModeToolStripMenuItem_Click
        AddHandler Form1.ProdMode_MenuItem.Click, AddressOf SetProgramInProcution_Mode
        AddHandler Form1.ManualCredentialsToolStripMenuItem.Click, AddressOf Manual_Credentials_Click
    End Sub

    ''' <summary>
    ''' Must stay a mirror of Set_Common_Handlers. A subscription added there but not removed here
    ''' survives a Remove call and is doubled by the next Set.
    ''' </summary>
    Public Sub Remove_Common_Handlers()
        RemoveHandler Form1.SwitchWebServiceProviderToolStripMenuItem.Click, AddressOf SwitchWebServiceProviderToolStripMenuItem_Click
        RemoveHandler Form1.ResetZentazaDefaultIntakeTimeToolStripMenuItem.Click, AddressOf Reset_Zentaza_Int_Time_Click
        RemoveHandler Form1.PharmLogoFileName.TextChanged, AddressOf Pharm_Logo_TextChanged
        RemoveHandler Form1.Hdr_Titles_Btn.Click, AddressOf Hdr_Titles_Btn_Click
        RemoveHandler Form1.Use_Pill_Photos.CheckedChanged, AddressOf Enable_Pill_Photos_CheckChanged
        RemoveHandler Form1.Validate_OffSets.Click, AddressOf Validate_OffSets_Click
        RemoveHandler Form1.Cancel_Button.Click, AddressOf Cancel_Button_Click
        RemoveHandler Form1.ManageConfigurationsToolStripMenuItem.Click, AddressOf Main_Module.ManageConfigurationsToolStripMenuItem_Click
        RemoveHandler Form1.SetStaticWorkStationIDToolStripMenuItem.Click, AddressOf SetStaticWorkStationIDToolStripMenuItem_Click
        RemoveHandler Form1.DGV_Language.CellBeginEdit, AddressOf DataGridView1_CellBeginEdit
        RemoveHandler Form1.DGV_Language.CellEndEdit, AddressOf DataGridView1_CellEndEdit
        RemoveHandler Form1.History_Details.Click, AddressOf History_Details_Click
        RemoveHandler Form1.Backup_Folder_Clear.Click, AddressOf Backup_Folder_Clear_Click
        RemoveHandler Form1.Backup_Folder_Select.Click, AddressOf Backup_Folder_Select_Click
        RemoveHandler Form1.Backup_Frequency.SelectedIndexChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        RemoveHandler Form1.Backup_Day.SelectedIndexChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        RemoveHandler Form1.Backup_Month.SelectedIndexChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        RemoveHandler Form1.Backup_Folder.TextChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        RemoveHandler Form1.Backup_Check.CheckedChanged, AddressOf Backup_Frequency_SelectedIndexChanged
        RemoveHandler Form1.LogoFiledialog_Button.Click, AddressOf LogoFiledialog_Button_Click
        RemoveHandler Form1.DB_Logo_Btn.Click, AddressOf DB_Logo_Button_Click
        RemoveHandler Form1.TabControl2.Selected, AddressOf TabControl2_Selected
        RemoveHandler Form1.TabControl2.SelectedIndexChanged, AddressOf TabControl2_IndexChange

        RemoveHandler Form1.New_Intake_Button.Click, AddressOf New_Intake_Btn_Click
        RemoveHandler Form1.Update_Intake_Btn.Click, AddressOf Update_Intake_Btn_Click
        RemoveHandler Form1.Remove_Intake.Click, AddressOf Intake_Remove_Btn_Click
        RemoveHandler Form1.Patient_Photo_Button.Click, AddressOf Patient_Photo_Button_Click
        RemoveHandler Form1.QM_Include_Logo.Click, AddressOf QM_Include_Logo_Click
        RemoveHandler Form1.QM_Tray_Selection.Click, AddressOf QM_Trays_Selection_Click
        RemoveHandler Form1.QM_MOnthly_Fill.Click, AddressOf QM_MOnthly_Fill_Click
        RemoveHandler Form1.Security_Menu.Click, AddressOf Security_Menu_Click
        RemoveHandler Form1.Logo_Clear.Click, AddressOf Logo_Clear_Click
        RemoveHandler Form1.Photo_Clear.Click, AddressOf Photo_Clear_Click
        RemoveHandler Form1.Why_OK_Not_Enabled.Click, AddressOf Why_Not_Ok_Click
        RemoveHandler Form1.Color_Select.Click, AddressOf Color_Select_Click
        RemoveHandler Form1.Timer2.Tick, AddressOf Wait_For_Preview_to_Appear
        RemoveHandler Form1.Validate_Plain_Paper.Click, AddressOf Validate_Plain_Paper_Click
        RemoveHandler Form1.Validate_Printer.Click, AddressOf Button1_Click
        RemoveHandler Form1.Validate_7_day_White.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_7_day_Color.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_7_day_Yellow_Blue.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_8_day_White.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_8_day_Yellow.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_8_day_Color.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_8_day_Blue.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_8_day_Orange.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Validate_8day_YB.Click, AddressOf Validate_Tray_Click
        RemoveHandler Form1.Timer1.Tick, AddressOf Wait_For_Preview_to_Be_Closed
        RemoveHandler Form1.Customizer_MenuItem.Click, AddressOf Customizer_MenuItem_Click
        RemoveHandler Form1.TabControl1.DrawItem, AddressOf TabControl_DrawItem_ControlTab1
        RemoveHandler Form1.TabControl2.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.RestoreIndividualBackupToolStripMenuItem.Click, AddressOf RestoreIndividualBackupToolStripMenuItem_Click

        RemoveHandler Form1.SetProgramInDebugModeToolStripMenuItem.Click, AddressOf SetProgramInDebugModeToolStripMenuItem_Click
        RemoveHandler Form1.ProdMode_MenuItem.Click, AddressOf SetProgramInProcution_Mode
        RemoveHandler Form1.ManualCredentialsToolStripMenuItem.Click, AddressOf Manual_Credentials_Click
    End Sub

    Public Sub Hdr_Titles_Btn_Click(sender As Object, e As EventArgs)
        Hdr_Titles.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs when the chosen configuration name changes, and does nothing if the name maps to the
    ''' configuration already loaded. Otherwise, unsaved changes bring a prompt: Yes saves and then
    ''' switches, No switches and drops the changes, and Cancel puts the old name back in
    ''' Config_List and stays.
    ''' </summary>
    Public Sub Change_Of_Config(sender As Object, e As EventArgs)
        If Common.Get_Config_No_From_Config_Name(Form1.Config_List.Text) <> Curr_Cfg_No Then
            If Configuration_Change Then
                Dim Ans As MsgBoxResult = MsgBox("Configuration has changed.  Do you want to Save before switching to a different configuration ?", MsgBoxStyle.YesNoCancel)
                If Ans = MsgBoxResult.Yes Then
                    Save_Config()
                ElseIf Ans = MsgBoxResult.Cancel Then
                    ' Restores the combo text from the configuration still loaded, so the list and
                    ' Config agree again.
                    Dim Cfg = Common.Get_Config_Mgr(Curr_Cfg_No)
                    Form1.Config_List.Text = Cfg.Cfg_Name
                    Exit Sub
                End If
            End If

            ' Set before Load_Config, which sets it again from Cfg_Mgr.
            Curr_Cfg_No = Common.Get_Config_No_From_Config_Name(Form1.Config_List.Text)
            Load_Config(Curr_Cfg_No)

        End If
    End Sub

    ''' <summary>
    ''' Asks about saving only when there are unsaved changes and the OK button is enabled;
    ''' otherwise the form closes at once. Answering Cancel in the prompt leaves the form open.
    ''' </summary>
    Public Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        If Configuration_Change And Form1.OK_Button.Enabled Then
            Dim Ans As MsgBoxResult = MsgBox("Configuration has changed.  Save changes before leaving ?", MsgBoxStyle.YesNoCancel)
            If Ans = MsgBoxResult.Yes Then
                Save_Config()
                Form1.Close()
            ElseIf Ans = MsgBoxResult.No Then
                Form1.Close()
            End If
        Else
            Form1.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads all configurations through Common, makes the one numbered Cfg_No current, and refills
    ''' the form. Config.Std starts as the first configuration in the list. It is replaced by the
    ''' entry whose name equals Cfg_Mgr.Cfg_Name after trimming and upper-casing, so "Main " matches
    ''' "MAIN". If no name matches, the first entry stays and Config_List has no selection.
    ''' </summary>
    Public Sub Load_Config(Cfg_No As Integer)

        Cfg_Mgr = Common.Get_Config_Mgr(Cfg_No)

        Dim RVal As Common.Non_SQL.Full_Config_Struc = Common.Exec_Load_Config(True, True, False, True)

        Config.Std = RVal.Std.Item(0)
        Config.Common = RVal.Common

        Form1.Config_List.Items.Clear()
        For i = 0 To RVal.Std.Count - 1
            Form1.Config_List.Items.Add(RVal.Std.Item(i).Config_Name)
            If RVal.Std.Item(i).Config_Name.Trim.ToUpper = Cfg_Mgr.Cfg_Name.Trim.ToUpper() Then
                Config.Std = RVal.Std.Item(i)
                Form1.Config_List.SelectedIndex = i
            End If
        Next

        ' Curr_Cfg_No follows Cfg_Mgr, not the list position chosen above.
        Curr_Cfg_No = Cfg_Mgr.Cfg_No

        If Cfg_Mgr.Cfg_Default Then
            Form1.Dflt_Config_Lbl.Visible = True
        Else
            Form1.Dflt_Config_Lbl.Visible = False
        End If

        ' Load_Form fills the controls from Config. Configuration_Change is cleared only
        ' afterwards, so right after a load the flag is False whatever filling the controls did to
        ' it.
        Load_Form()

        Configuration_Change = False

    End Sub

    Public Sub Set_Menu_Visibility()
        Form1.Security_Menu.Enabled = True
    End Sub

    ''' <summary>
    ''' Prints an offsets check through the preview. Unsaved changes must be saved first; answering
    ''' No stops here with nothing saved or printed. Wait_For_Preview_to_Appear starts Timer2 before
    ''' the request file is written, but Tick events are raised on the form's thread, so no tick can
    ''' run before this method returns.
    ''' </summary>
    Public Sub Validate_OffSets_Click(sender As Object, e As EventArgs)
        Dim Proceed As Boolean = False
        If Configuration_Change Then
            If MsgBox("Configuration changes have been made! " & vbCrLf &
                      "Zentaza needs to save those changes before it can proceed to the next step" & vbCrLf &
                      "Do you want to continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Proceed = True
                Save_Config()
            End If
        Else
            Proceed = True
        End If

        If Proceed Then
            ' Shown until DispBatch opens the preview; the settings return when it closes.
            Generate_Preview.Show()
            ' Saves again inside Set_Preview_Config, then overrides the stored preview-related
            ' settings and keeps the originals for Restore_Original_Config.
            Set_Preview_Config()
            Wait_For_Preview_to_Appear(Form1, Nothing)

            ' Writes three lines, each passed through Cmn_NonSQL.AES_Encrypt: a "P" line, a fixed
            ' sample patient record and the "T OFFSETS" request. Creating the StreamWriter
            ' replaces any earlier CFGPREVIEW.TXT.
            Dim ResFile As New StreamWriter(SQL_Cls.DataDir & "\" & "CFGPREVIEW.TXT")
            ResFile.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
            ResFile.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,,,,"))
            ResFile.WriteLine(Cmn_NonSQL.AES_Encrypt("T OFFSETS"))
            ResFile.Close()
            ResFile.Dispose()

        End If
    End Sub

    Public Sub TabControl2_Selected(sender As Object, e As TabControlEventArgs)
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Refreshes the photo coverage whenever the pill-photo tab, matched by its Name, becomes the
    ''' selected tab, but only while photos are enabled.
    ''' </summary>
    Public Sub TabControl2_IndexChange(sender As Object, e As EventArgs)
        If Form1.TabControl2.SelectedTab.Name = "Pill_Photos_Tab" Then
            If Form1.Use_Pill_Photos.Checked Then
                Form1.Pill_Photos_GB.Visible = True
                Show_Photo_Coverage()
            Else
                Form1.Pill_Photos_GB.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a logo image. The dialog opens in the folder of the current logo file
    ''' when that file exists, and at the root of C: otherwise. On OK, the path goes into
    ''' PharmLogoFileName, which raises Pharm_Logo_TextChanged when that handler is attached, and
    ''' the image is stored through Common.Insert_Config_Image_in_DB.
    ''' </summary>
    Public Sub LogoFiledialog_Button_Click(sender As Object, e As EventArgs)

        Form1.OpenFileDialog1.Filter = "Image Files | *.jpg;*.jpeg;*.bmp;*.gif"
        Form1.OpenFileDialog1.CheckFileExists = True
        Form1.OpenFileDialog1.CheckPathExists = True

        If My.Computer.FileSystem.FileExists(Form1.PharmLogoFileName.Text) Then
            Dim Inf = My.Computer.FileSystem.GetFileInfo(Form1.PharmLogoFileName.Text)
            Form1.OpenFileDialog1.InitialDirectory = Inf.DirectoryName
            Form1.OpenFileDialog1.FileName = Inf.Name
        Else
            Form1.OpenFileDialog1.InitialDirectory = "C:\"
            Form1.OpenFileDialog1.FileName = ""
        End If

        If Form1.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Form1.PharmLogoFileName.Text = Form1.OpenFileDialog1.FileName
            Common.Insert_Config_Image_in_DB(Form1.OpenFileDialog1.FileName, 50, True)
        End If

    End Sub

    ''' <summary>
    ''' The name chosen in Choose_DB_Image replaces the logo path only when the dialog returns OK.
    ''' </summary>
    Public Sub DB_Logo_Button_Click(sender As Object, e As EventArgs)
        If Choose_DB_Image.ShowDialog() = DialogResult.OK Then

            Form1.PharmLogoFileName.Text = Choose_DB_Image.Final_Image
        End If
    End Sub

    ''' <summary>
    ''' Keeps Logo_Header consistent with the logo name. A blank or whitespace-only name unchecks
    ''' and disables it; any other name only enables it and leaves its checked state alone.
    ''' </summary>
    Public Sub Pharm_Logo_TextChanged(sender As Object, e As EventArgs)
        If Form1.PharmLogoFileName.Text.Trim.Length = 0 Then
            Form1.Logo_Header.Checked = False
            Form1.Logo_Header.Enabled = False
        Else
            Form1.Logo_Header.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The folder comes from FolderBrowserDialog1, and Patient_Photo_Dir changes only when that
    ''' dialog returns OK.
    ''' </summary>
    Public Sub Patient_Photo_Button_Click(sender As Object, e As EventArgs)

        Form1.OpenFileDialog1.Filter = ""
        Form1.OpenFileDialog1.CheckFileExists = False
        Form1.OpenFileDialog1.CheckPathExists = True
        Form1.OpenFileDialog1.Title = "Choose Photo Directory..."
        Form1.OpenFileDialog1.AddExtension = False
        Dim Dir_Name As String = Form1.Patient_Photo_Dir.Text

        If My.Computer.FileSystem.DirectoryExists(Dir_Name) Then
            Form1.OpenFileDialog1.InitialDirectory = Dir_Name
        End If

        If Form1.FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            Form1.Patient_Photo_Dir.Text = Form1.FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' The help handlers in this group only show a fixed explanation; they change no setting.
    ''' </summary>
    Public Sub QM_Silent_Import_Click(sender As Object, e As EventArgs)
        MsgBox("This option allows you to import Data without showing any Popup Menus that requires Manual Intervention.  The information will Automatically import using the Default Import." & vbCrLf &
                   "The Import Progress and Summary Dialog will only remain visible if errors are found, otherwise, it will close automatically")
    End Sub

    Public Sub QM_Limit_Color_Click(sender As Object, e As EventArgs)
        MsgBox("This option will reduce the amount of Ink used for Color by only Highlighting the Intake Time in Color instead of the whole Cell.", MsgBoxStyle.Information)
    End Sub

    Public Sub QM_PRN_Cell_Numbers_Click(sender As Object, e As EventArgs)
        MsgBox("This option allows Numbers ranging from 1 to 28/32 to be printed in PRN Labels", MsgBoxStyle.Information)
    End Sub

    Public Sub Help_28days_Click(sender As Object, e As EventArgs)
        MsgBox("This option determines if PRN Labels always print one full page of 28/32 blisters or only prints the number of days specified in the interface or manual print request ( 1- 99 )", MsgBoxStyle.Information)
    End Sub

    Public Sub QM_Retention_Click(sender As Object, e As EventArgs)
        MsgBox("By Default Zentaza will keep the Data 14 days for Reprints." & vbCrLf &
                   "This option lets you modify that retention period.  Values permitted are between 7 and 92 days ( 3 months ) " & vbCrLf &
                   "After that period, History is moved to Archive", MsgBoxStyle.Information)
    End Sub

    Public Sub QM_Archive_Click(sender As Object, e As EventArgs)
        MsgBox("Archive Period.  After that period, all history is DELETED and cannot be recovered." & vbCrLf &
                   "Note that higher Archive retention will slow down processing and can lead to very big Databases.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Security administrators open SecurityCenter directly. Anyone else must pass LoginForm1 for
    ''' the MANAGE_SECURITY function using the configured security characters, and the dialog opens
    ''' only if that authorizes them.
    ''' </summary>
    Public Sub Security_Menu_Click(sender As Object, e As EventArgs)

        Dim Sec As New SecurityCenter

        If usrProfile.pUserProfile.Security_ADMIN Then
            Sec.ShowDialog()
        Else
            Dim Profile As New UserProfile
            If LoginForm1.Execute_Authentification("MANAGE_SECURITY", Config.Common.Security_Chars).pUserProfile.Function_Authorized Then
                Sec.ShowDialog()
            End If
        End If

    End Sub

    Public Sub QM_Trays_Selection_Click(sender As Object, e As EventArgs)
        MsgBox("Tray #1 is sometimes also called 'UPPER' or 'TOP'.  Tray #2 is sometimes called 'LOWER' or 'BOTTOM'.  Select the appropriate tray for your printer", MsgBoxStyle.Information)
    End Sub

    Public Sub QM_Force_Saved_Desc_Click(sender As Object, e As EventArgs)
        MsgBox("By selecting this option, Zentaza will use the saved Description in the Database for that NDC if found and ignore the one passed in the interface file.  If the DB value is empty, it will use the one from the interface", MsgBoxStyle.Information)
    End Sub

    Public Sub QM_PRN_Sequence_Click(sender As Object, e As EventArgs)
        MsgBox("Continuous Numbering will print the numbers from 1 to the number of days.  Static Numbering will reset the count on each page", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Removing a page from TabPages hides it while the TabPage object stays alive, so ShowTabPage
    ''' can add it back later. The Contains checks make repeated calls to either routine harmless.
    ''' </summary>
    Public Sub HideTabPage(tp As TabPage, TabCtrl As TabControl)
        If TabCtrl.TabPages.Contains(tp) Then
            TabCtrl.TabPages.Remove(tp)
        End If
    End Sub

    Public Sub ShowTabPage(tp As TabPage, TabCtrl As TabControl)
        ShowTabPage(tp, TabCtrl.TabPages.Count, TabCtrl)
    End Sub

    ''' <summary>
    ''' A missing page is added at the end of the collection; a page already shown stays where it
    ''' is.
    ''' </summary>
    Public Sub ShowTabPage(tp As TabPage, index As Integer, TabCtrl As TabControl)
        If Not TabCtrl.TabPages.Contains(tp) Then
            TabCtrl.TabPages.Add(tp)
        End If
    End Sub

    Public Sub QM_MOnthly_Fill_Click(sender As Object, e As EventArgs)
        MsgBox("This Option checked will automatically Set the number Of days In the Print Menu To the number Of days In the Start_Date Month")
    End Sub

    Public Sub Logo_Clear_Click(sender As Object, e As EventArgs)
        Form1.PharmLogoFileName.Text = ""
    End Sub

    Public Sub Photo_Clear_Click(sender As Object, e As EventArgs)
        Form1.Patient_Photo_Dir.Text = ""
    End Sub

    Private Sub QM_Include_Logo_Click(sender As Object, e As EventArgs)
        MsgBox("The Pharmacy Logo will print In the header where room Is available And only If the patient photo Is Not printed." & vbCrLf & vbCrLf &
               "If both the patient photo And the logo Is desired, Then a custom Set must be created For your pharmacy.  In that Case, Call Zentaza-usa To Get one done.")

    End Sub

    Public Sub Why_Not_Ok_Click(sender As Object, e As EventArgs)
        MsgBox(Not_Ok_Msg, MsgBoxStyle.Information)
    End Sub

    Public Sub QM_PRN_Instr_ASIS_Click(sender As Object, e As EventArgs)
        MsgBox("This Option checked will use the instructions As received from the Interface To Print In the Blisters.  Otherwise, the mention ""Take As Needed"" will be printed")
    End Sub

    ''' <summary>
    ''' Rebuilds Color_Sel's set list from Config.Common.Color_Sets, skipping names that are blank
    ''' after Trim, then shows the dialog modally.
    ''' </summary>
    Public Sub Color_Select_Click(sender As Object, e As EventArgs)

        Color_Sel.ColSet_NAme.Items.Clear()
        For i = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i).Color_Set_Name.Trim.Length > 0 Then
                Color_Sel.ColSet_NAme.Items.Add(Config.Common.Color_Sets(i).Color_Set_Name)
            End If
        Next
        Color_Sel.ShowDialog()

    End Sub

    ''' <summary>
    ''' Blocks the calling thread for two seconds. On the form's thread, the window neither repaints
    ''' nor responds during that time.
    ''' </summary>
    Public Sub Wait_For_Config_to_Be_Loaded()
        System.Threading.Thread.Sleep(2000)
    End Sub

    Public Sub Wait_For_Preview_to_Appear(sender As Object, e As EventArgs)

        'We will now wait for Preview to Appear to restore the config

        Form1.Timer2.Enabled = True
        ' PREVIEW_ON.TXT in the data folder is taken as the signal that the preview is up: the
        ' waiting form is hidden, Timer2 stops, and Timer1 starts watching for the same file to go
        ' away. Until the file appears, each call ends here with Timer2 still running, so the next
        ' tick checks again.
        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\" & "PREVIEW_ON.TXT") Then

            If Generate_Preview.Visible Then
                Generate_Preview.Hide()
            End If
            Form1.Timer2.Enabled = False
            Form1.Timer1.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Save_Config must come first so the stored configuration matches the screen. Only then are
    ''' the original values captured and the preview overrides applied.
    ''' </summary>
    ''' <summary>
    ''' Timer1 tick once the preview has appeared: when PREVIEW_ON.TXT is gone again the preview is
    ''' closed, Timer1 stops and the settings changed for it are put back.
    ''' </summary>
    Public Sub Wait_For_Preview_to_Be_Closed(sender As Object, e As EventArgs)
        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\" & "PREVIEW_ON.TXT") Then Exit Sub
        Form1.Timer1.Enabled = False
        Restore_Original_Config()
    End Sub

    Public Sub Customizer_MenuItem_Click(sender As Object, e As EventArgs)
        Customizer_Loader.ShowDialog()
    End Sub

    ''' <summary>
    ''' Restore_Original_Config must run before the next call. A second preview before that would
    ''' capture values that are already overridden and lose the originals.
    ''' </summary>
    Public Sub Set_Preview_Config()
        Save_Config()
        Original_Preview_Values.Clear()
        Original_Preview_Values = Change_Config_For_View()
    End Sub

    Public Sub QM_Manual_Always_Import_Click(sender As Object, e As EventArgs)
        MsgBox("With this Option enabled, any Interface file coming will Not print labels but instead will insert the Data In the Manual Program For further processing", MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Builds a tray test request in DSPREPRINT.TXT, replacing any earlier file. The second line
    ''' joins the three arguments with ##: tray "2", use "7 Day White" and size "Letter" give "T
    ''' TRAYS-2##7 Day White##Letter". Unlike CFGPREVIEW.TXT, the request line comes before the
    ''' sample record, and no preview settings are changed or waited for.
    ''' </summary>
    Public Sub Send_Tray_Validate(Tray As String, use As String, Size As String)

        Dim ResFile As New StreamWriter(SQL_Cls.DataDir & "\" & "DSPREPRINT.TXT")
        ResFile.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        ResFile.WriteLine(Cmn_NonSQL.AES_Encrypt("T TRAYS-" & Tray & "##" & use & "##" & Size))
        ResFile.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2019-05-08,7,EN,,Preview Facility,,,,M,,,,,,,"))
        ResFile.Close()
        ResFile.Dispose()

    End Sub

    Public Sub Validate_Plain_Paper_Click(sender As Object, e As EventArgs)
        Send_Tray_Validate(Form1.Plain_Tray1.Text, "Plain White Paper", "Letter")
    End Sub

    ''' <summary>
    ''' The tray page's other Validate buttons: the tray chosen beside the button, with the paper
    ''' its row names as the use.
    ''' </summary>
    Public Sub Validate_Tray_Click(sender As Object, e As EventArgs)
        ' sender is late-bound, and its Name picks the tray box of the button's own row. A Name
        ' not listed here does nothing.
        Select Case sender.Name
            Case "Validate_7_day_White" : Send_Tray_Validate(Form1.Prn_Tray1.Text, "7 Day White", "Letter")
            Case "Validate_7_day_Color" : Send_Tray_Validate(Form1.Color_Tray1.Text, "7 Day Color", "Letter")
            Case "Validate_7_day_Yellow_Blue" : Send_Tray_Validate(Form1.Compress_Yellow_Blue_Tray.Text, "7 Day Yellow/Blue", "Letter")
            Case "Validate_8_day_White" : Send_Tray_Validate(Form1.Days8_White_Tray.Text, "8 Day White", "Letter")
            Case "Validate_8_day_Yellow" : Send_Tray_Validate(Form1.Days8_Yellow_Tray.Text, "8 Day Yellow", "Letter")
            Case "Validate_8_day_Color" : Send_Tray_Validate(Form1.Days8_Color_Tray.Text, "8 Day Color", "Letter")
            Case "Validate_8_day_Blue" : Send_Tray_Validate(Form1.Days8_Blue_Tray.Text, "8 Day Blue", "Letter")
            Case "Validate_8_day_Orange" : Send_Tray_Validate(Form1.Days8_Orange_Tray.Text, "8 Day Orange", "Letter")
            Case "Validate_8day_YB" : Send_Tray_Validate(Form1.Days8_YB_tray.Text, "8 Day Yellow/Blue", "Letter")
        End Select
    End Sub

    ''' <summary>
    ''' The printer validation button sends the plain-paper tray with "PDF" as its use.
    ''' </summary>
    Public Sub Button1_Click(sender As Object, e As EventArgs)
        Send_Tray_Validate(Form1.Plain_Tray1.Text, "PDF", "Letter")
    End Sub

    Public Sub QM_Compressed_Click(sender As Object, e As EventArgs)
        MsgBox("Compressed Mode will allow more than 7 days in a blister pack." & vbCrLf &
               "If only 2 Intake Times are used, Zentaza will print 14 days in a blister pack" & vbCrLf &
               "If only 1 Intake Time is used, Zentaza will print 28 days in a blister pack" & vbCrLf & vbCrLf &
               "This Option thus saves blisters")
    End Sub

    Public Sub QM_Non_Contigu_Click(sender As Object, e As EventArgs)
        MsgBox("Non Continuous will remove empty blisters from the Label, saving Labels but will have Intake Times in any column.  Be careful with this option")
    End Sub

    Public Sub QM_MOT_Split_Click(sender As Object, e As EventArgs)
        MsgBox("With this option checked,  Zentaza will print each Intake Time on a separate label. ")
    End Sub

    ''' <summary>
    ''' Each video handler below passes its link to Process.Start and ignores any exception, so a
    ''' link that cannot be opened fails without a message.
    ''' </summary>
    Public Sub Weekly_32_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/lEOy17R7LYo")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Alignment_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/Ip9l21Uk2i4")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Pack_2D_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/WGwpCM1RJCA")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_2D_Emar_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/SdgCE9GDrdM")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Backup_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/kMS1XVsjQho")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Header_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/FEW4wCjtCFQ")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Expiry_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/5nsAIRtVFYs")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Intake_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/Aw0bcDHxM9c")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Language_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/eFbaikCABTI")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Serial_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/89hZ2eaJSEw")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Header_Cust_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/t_A7waC_Sw4")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Label_Bottom_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/O8GhfdWf1hA")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_PRN_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/SBT5y8Su544")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Date_Format_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/kXSTaNQm_tw")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Manage_Config_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/9FZiH_zk_to")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_1_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Compressed_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/OjUq_YnKO7Y")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Drug_Forms_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/y1f3R1u8faE")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_MOT_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/OLTVo0dbHbo")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_MI_Logs_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/vsnlgq7xUxI")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Blister_Format_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/XkVx8qEUP6A")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Comm_Folder_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/Z_gpfloqpH8")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Extract_Mode_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/m6GjHHmaXLU")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Video_Print_Options_Click(sender As Object, e As EventArgs)

        Dim ps As New Process
        Try
            Process.Start("https://youtu.be/HWwKSVgJZmY")
            ps.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub QM_Header_Format_Click(sender As Object, e As EventArgs)
        MsgBox("Header Format will Print the Meds In the Header differently" & vbCrLf & vbCrLf &
               "1 Line : All the information is contained in a single row. Each row can have more than 1 line if the Text within the Box is too large to fit" & vbCrLf &
               "2 Lines : All the information is contained on 2 Rows. Second row is for the Instructions. Each Row can have more than 1 line if the Text within the Box is too large to fit" & vbCrLf &
               "Optimized : Zentaza will choose between 1 or 2 lines depending on the space used to Maximize readability and reduce paper usage")
    End Sub

    ''' <summary>
    ''' Lets the user pick an image file and returns its path, or "" when the dialog is cancelled or
    ''' the file is over 1,000,000 bytes. For example, a 1,200,000-byte file shows the size warning
    ''' and returns "". An accepted file is also stored through Insert_Config_Image_in_DB. When
    ''' Initial_Image does not exist, the dialog keeps the folder and name left from its last use.
    ''' </summary>
    Public Function Choose_Image(Initial_Image As String) As String
        Dim NewImgeFile As System.IO.FileInfo
        Form1.OpenFileDialog1.Filter = "Image Files | *.jpg;*.jpeg;*.bmp;*.gif |JPEG | *.jpg;*.jpeg|Bitmap|*.bmp|GIF |*.gif"

        Dim ImageFile As System.IO.FileInfo
        Dim Return_Value As String = ""

        If My.Computer.FileSystem.FileExists(Initial_Image) Then
            ImageFile = My.Computer.FileSystem.GetFileInfo(Initial_Image)

            Form1.OpenFileDialog1.InitialDirectory = ImageFile.DirectoryName
            Form1.OpenFileDialog1.FileName = ImageFile.Name
        End If

        If Form1.OpenFileDialog1.ShowDialog() = DialogResult.OK Then

            NewImgeFile = My.Computer.FileSystem.GetFileInfo(Form1.OpenFileDialog1.FileName)
            If NewImgeFile.Length > 1000000 Then
                MsgBox("Maximum file Size for Images is 1 MegaByte" & vbCrLf & vbCrLf & "Please shrink your image or choose a different one", MsgBoxStyle.Critical)
            Else
                Return_Value = Form1.OpenFileDialog1.FileName
                Common.Insert_Config_Image_in_DB(Form1.OpenFileDialog1.FileName, 0, True)
            End If

        End If

        Return Return_Value

    End Function

    ''' <summary>
    ''' Owner-draw for the TabControl1 headers. The selected tab gets a tan fill and the others
    ''' white. The title is centered, inset one pixel at the top and one at the bottom, in the
    ''' page's ForeColor. sender is late-bound, so it must be the TabControl that raised the event.
    ''' The brushes and StringFormat are disposed before returning.
    ''' </summary>
    Public Sub TabControl_DrawItem_ControlTab1(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Dim g As Graphics = e.Graphics
        Dim tp As TabPage = sender.TabPages(e.Index)
        Dim br As Brush
        Dim sf As New StringFormat
        Dim r As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y + 1, e.Bounds.Width, e.Bounds.Height - 2)
        Dim r2 As New Rectangle(e.Bounds.X, e.Bounds.Y + 1, e.Bounds.Width, e.Bounds.Height - 2)


        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        Dim strTitle As String = tp.Text
        If sender.SelectedIndex = e.Index Then
            br = New System.Drawing.SolidBrush(Color.Tan)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New System.Drawing.SolidBrush(tp.ForeColor)
            g.DrawString(strTitle, sender.Font, br, r2, sf)
        Else
            br = New System.Drawing.SolidBrush(Color.White)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New System.Drawing.SolidBrush(tp.ForeColor)
            g.DrawString(strTitle, sender.Font, br, r, sf)
        End If
        br.Dispose()
        sf.Dispose()

    End Sub

    ''' <summary>
    ''' Owner-draw for the TabControl2 headers. Titles are aligned top-left, two pixels down, in a
    ''' rectangle 16 pixels wider than the tab. The selected tab uses a tan fill with the page's
    ''' ForeColor, and the others a white fill with black text.
    ''' </summary>
    Public Sub TabControl_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Dim g As Graphics = e.Graphics
        Dim tp As TabPage = sender.TabPages(e.Index)
        Dim br As Brush
        Dim sf As New StringFormat
        Dim r As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y + 2, e.Bounds.Width + 16, e.Bounds.Height - 2)

        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near

        Dim strTitle As String = tp.Text
        If sender.SelectedIndex = e.Index Then
            br = New System.Drawing.SolidBrush(Color.Tan)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New System.Drawing.SolidBrush(tp.ForeColor)
            g.DrawString(strTitle, sender.Font, br, r, sf)
        Else
            br = New System.Drawing.SolidBrush(Color.White)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New System.Drawing.SolidBrush(Color.Black)
            g.DrawString(strTitle, sender.Font, br, r, sf)
        End If
        br.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the font dialog preset from in_Font and returns the choice as Name##Size##Style, where
    ''' Style is the FontStyle value as an integer: Arial, 10 point, bold gives "Arial##10##1".
    ''' Cancel returns "Arial Narrow##10##0". If the dialog throws, the user is told, and the
    ''' function returns "" because of the first assignment.
    ''' </summary>
    Public Function Return_Font(in_Font As String) As String
        Return_Font = ""

        Form1.FontDialog1.AllowVerticalFonts = False

        Form1.FontDialog1.FontMustExist = True
        Form1.FontDialog1.MinSize = 3
        Form1.FontDialog1.MaxSize = 32
        Form1.FontDialog1.ShowApply = False
        Form1.FontDialog1.ShowEffects = False
        Form1.FontDialog1.AllowScriptChange = False

        Form1.FontDialog1.Font = Cmn_NonSQL.Convert_Config_Font(in_Font)
        Try
            If Form1.FontDialog1.ShowDialog() = DialogResult.OK Then
                Return_Font = Form1.FontDialog1.Font.Name & "##" & Form1.FontDialog1.Font.Size.ToString & "##" & CInt(Form1.FontDialog1.Font.Style)
            Else
                Return_Font = "Arial Narrow##10##0"
            End If
        Catch ex As Exception
            MsgBox("Font Not Supported.  Please choose another one")
        End Try
    End Function

    Public Sub QM_Manual_Synchro_Click(sender As Object, e As EventArgs)
        MsgBox("This option makes sure the Med Name, Description, Imprint and Manufacturer are always taken from the Drug Database and not manually overridable in the Manual Interface ( for recognized NDC's)", MsgBoxStyle.Information)
    End Sub

    Public Sub QM_Auto_Capture_Click(sender As Object, e As EventArgs)
        MsgBox("1 - Auto Capture : is the standard mode for Zentaza.  It will try to process any new file found in the Extract File Location" & vbCrLf &
               "2 - Manually select file : will process the file you select using the MANUAL PRINT option in the Zentaza menu" & vbCrLf &
               "3 - Fetch Extract File : by using the MANUAL PRINT option in the Zentaza menu, it will fetch the last file created in the Extract File Location" & vbCrLf &
               "4 - Terminal Mode : will not process any files")
    End Sub

    ''' <summary>
    ''' Writes back every setting kept in Original_Preview_Values. Rows with Engine "STD" go through
    ''' the main connection; the others go through the second connection, and only when it opened.
    ''' No row, local ones included, is restored unless the main connection opens. The list itself
    ''' is left unchanged afterwards.
    ''' </summary>
    Public Sub Restore_Original_Config()
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        Dim Connectors2 As New SQL_Cls.SQLite_Connectors(1)

        If Common.OpenConnection2(Connectors.Conn, Common.Config_DataBase, True, False) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()

            Dim SQLite_Open As Boolean = Common.OpenConnection2(Connectors2.Conn, Common.Config_DataBase, True, True)
            If SQLite_Open Then Connectors2.Cmd = Connectors2.Conn.CreateCommand()

                For RecNo As Integer = 0 To Original_Preview_Values.Count - 1
                    ' The row's Engine picks the connection. A non-STD row is skipped without a
                    ' message when the second connection did not open.
                    If Original_Preview_Values.Item(RecNo).Engine = "STD" Then
                        Connectors.Cmd.Parameters.Clear()
                        ' The table name and VALUEINT are concatenated into the text, while
                        ' VALUECHAR, KEEP and ITEM are parameters. Parameters are cleared first
                        ' because one command object is reused for every row. For example, a
                        ' REPORTING row for configuration 3 gives UPDATE REPORTING ... WHERE ITEM
                        ' = @ITEM AND CONFIG_NO = 3, while a local row with Config_No -1 is
                        ' matched by ITEM alone.
                        Connectors.Cmd.CommandText = "UPDATE " & Original_Preview_Values.Item(RecNo).Table
                        Connectors.Cmd.CommandText &= " SET VALUECHAR = @VALUECHAR,"
                        Connectors.Cmd.Parameters.AddWithValue("@VALUECHAR", Original_Preview_Values.Item(RecNo).ValueChar)
                        Connectors.Cmd.CommandText &= "     VALUEINT = " & Original_Preview_Values.Item(RecNo).ValueInt.ToString & ","
                        Connectors.Cmd.CommandText &= "     KEEP = @KEEP"
                        Connectors.Cmd.Parameters.AddWithValue("@KEEP", Original_Preview_Values.Item(RecNo).KEEP)
                        Connectors.Cmd.CommandText &= " WHERE ITEM = @ITEM "
                        Connectors.Cmd.Parameters.AddWithValue("@ITEM", Original_Preview_Values.Item(RecNo).ITEM)
                        If Original_Preview_Values.Item(RecNo).Config_No >= 0 Then
                            Connectors.Cmd.CommandText &= "   AND CONFIG_NO = " & Original_Preview_Values.Item(RecNo).Config_No.ToString
                        End If
                        Connectors.Cmd.ExecuteNonQuery()
                    ElseIf SQLite_Open Then
                        Connectors2.Cmd.Parameters.Clear()
                        Connectors2.Cmd.CommandText = "UPDATE " & Original_Preview_Values.Item(RecNo).Table
                        Connectors2.Cmd.CommandText &= " SET VALUECHAR = @VALUECHAR,"
                        Connectors2.Cmd.Parameters.AddWithValue("@VALUECHAR", Original_Preview_Values.Item(RecNo).ValueChar)
                        Connectors2.Cmd.CommandText &= "     VALUEINT = " & Original_Preview_Values.Item(RecNo).ValueInt.ToString & ","
                        Connectors2.Cmd.CommandText &= "     KEEP = @KEEP"
                        Connectors2.Cmd.Parameters.AddWithValue("@KEEP", Original_Preview_Values.Item(RecNo).KEEP)
                        Connectors2.Cmd.CommandText &= " WHERE ITEM = @ITEM "
                        Connectors2.Cmd.Parameters.AddWithValue("@ITEM", Original_Preview_Values.Item(RecNo).ITEM)
                        If Original_Preview_Values.Item(RecNo).Config_No >= 0 Then
                            Connectors2.Cmd.CommandText &= "   AND CONFIG_NO = " & Original_Preview_Values.Item(RecNo).Config_No.ToString
                        End If
                        Connectors2.Cmd.ExecuteNonQuery()
                    End If
                Next

                If SQLite_Open Then Connectors2.Conn.Close()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()
        Connectors2.Dispose()
    End Sub

    ''' <summary>
    ''' Captures and then overrides a set of stored settings for the preview, and returns the
    ''' captured rows for Restore_Original_Config. On each connection, the reads happen before the
    ''' updates, so the list holds the values from before the change. No CONFIG_NO filter applies,
    ''' so matching rows of every configuration are captured, each with its own number. If a
    ''' connection does not open, its rows are neither captured nor changed.
    ''' </summary>
    Public Function Change_Config_For_View() As List(Of Orig_Preview_Values_Struc)
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        Dim ValueList As New List(Of Orig_Preview_Values_Struc)
        Dim ValueRec As Orig_Preview_Values_Struc


        If Common.OpenConnection2(Connectors.Conn, Common.Config_DataBase, True, False) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()

            Connectors.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, CONFIG_NO, KEEP FROM REPORTING WHERE ITEM LIKE '%AUTOMATIC%'"
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            While Connectors.Rdr.Read()
                ValueRec.Table = "REPORTING"
                ValueRec.Engine = "STD"
                ValueRec.ITEM = Connectors.Rdr.Item(0).ToString
                ' ValueRec is a structure, so each Add stores a copy; reusing the one variable for
                ' later rows does not alter rows already added.
                ValueRec.ValueInt = Connectors.Rdr.Item(1)
                ValueRec.ValueChar = Connectors.Rdr.Item(2).ToString
                ValueRec.Config_No = Connectors.Rdr.Item(3)
                ValueRec.KEEP = Connectors.Rdr.Item(4).ToString
                ValueList.Add(ValueRec)
            End While
            Connectors.Rdr.Close()

            Connectors.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, CONFIG_NO, KEEP FROM CONFIG WHERE ITEM = 'ERROR VIEW MODE'"
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            While Connectors.Rdr.Read()
                ValueRec.Table = "CONFIG"
                ValueRec.Engine = "STD"
                ValueRec.ITEM = Connectors.Rdr.Item(0).ToString
                ValueRec.ValueInt = Connectors.Rdr.Item(1)
                ValueRec.ValueChar = Connectors.Rdr.Item(2).ToString
                ValueRec.Config_No = Connectors.Rdr.Item(3)
                ValueRec.KEEP = Connectors.Rdr.Item(4).ToString
                ValueList.Add(ValueRec)
            End While
            Connectors.Rdr.Close()

            ' The overrides: VALUECHAR becomes 'False' on every matching REPORTING row, and
            ' VALUEINT becomes 2 on ERROR VIEW MODE, across all configurations.
            Connectors.Cmd.CommandText = "UPDATE REPORTING SET VALUECHAR = 'False' WHERE ITEM LIKE '%AUTOMATIC%'"
            Connectors.Cmd.ExecuteNonQuery()
            Connectors.Cmd.CommandText = "UPDATE CONFIG SET VALUEINT = 2 WHERE ITEM = 'ERROR VIEW MODE'"
            Connectors.Cmd.ExecuteNonQuery()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()

        Dim Connectors2 As New SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(Connectors2.Conn, Common.Config_DataBase, True, True) Then
            Connectors2.Cmd = Connectors2.Conn.CreateCommand()

            ' Local rows from LCL_CONFIG, read through the second connection. Config_No -1 marks
            ' them for Restore_Original_Config.
            Connectors2.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, KEEP FROM LCL_CONFIG WHERE ITEM = 'SHOWPRTSEL'"
            Connectors2.Rdr = Connectors2.Cmd.ExecuteReader()
            While Connectors2.Rdr.Read()
                ValueRec.Table = "LCL_CONFIG"
                ValueRec.Engine = "SQLITE"
                ValueRec.ITEM = Connectors2.Rdr.Item(0).ToString
                ValueRec.ValueInt = Connectors2.Rdr.Item(1)
                ValueRec.ValueChar = Connectors2.Rdr.Item(2).ToString
                ValueRec.Config_No = -1
                ValueRec.KEEP = Connectors2.Rdr.Item(3).ToString
                ValueList.Add(ValueRec)
            End While
            Connectors2.Rdr.Close()

            Connectors2.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, KEEP FROM LCL_CONFIG WHERE ITEM = 'PRT PREVIEW'"
            Connectors2.Rdr = Connectors2.Cmd.ExecuteReader()
            While Connectors2.Rdr.Read()
                ValueRec.Table = "LCL_CONFIG"
                ValueRec.Engine = "SQLITE"
                ValueRec.ITEM = Connectors2.Rdr.Item(0).ToString
                ValueRec.ValueInt = Connectors2.Rdr.Item(1)
                ValueRec.ValueChar = Connectors2.Rdr.Item(2).ToString
                ValueRec.Config_No = -1
                ValueRec.KEEP = Connectors2.Rdr.Item(3).ToString
                ValueList.Add(ValueRec)
            End While
            Connectors2.Rdr.Close()

            ' The local overrides: SHOWPRTSEL gets VALUECHAR 'False', and PRT PREVIEW gets
            ' VALUEINT 1.
            Connectors2.Cmd.CommandText = "UPDATE LCL_CONFIG SET VALUECHAR = 'False' WHERE ITEM = 'SHOWPRTSEL'"
            Connectors2.Cmd.ExecuteNonQuery()
            Connectors2.Cmd.CommandText = "UPDATE LCL_CONFIG SET VALUEINT = 1 WHERE ITEM = 'PRT PREVIEW'"
            Connectors2.Cmd.ExecuteNonQuery()
            Connectors2.Conn.Close()
        End If
        Connectors2.Dispose()

        Return ValueList

    End Function

    ''' <summary>
    ''' Shows only the schedule boxes that the chosen frequency needs. Positions 0 and 1 hide and
    ''' reset both boxes. Position 2 shows the day box and resets the month, and position 3 shows
    ''' the month box and resets the day; any other position leaves them unchanged. The backup check
    ''' box then shows or hides the backup group and its three option boxes. Because this handler is
    ''' also attached to Backup_Day and Backup_Month, its own index resets can run it again.
    ''' </summary>
    Public Sub Backup_Frequency_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Form1.Backup_Frequency.SelectedIndex = 0 Then
            Form1.Backup_Day.Visible = False
            Form1.Backup_Month.Visible = False
            Form1.Backup_Day.SelectedIndex = 0
            Form1.Backup_Month.SelectedIndex = 0
        ElseIf Form1.Backup_Frequency.SelectedIndex = 1 Then
            Form1.Backup_Day.Visible = False
            Form1.Backup_Month.Visible = False
            Form1.Backup_Day.SelectedIndex = 0
            Form1.Backup_Month.SelectedIndex = 0
        ElseIf Form1.Backup_Frequency.SelectedIndex = 2 Then
            Form1.Backup_Day.Visible = True
            Form1.Backup_Month.Visible = False
            Form1.Backup_Month.SelectedIndex = 0
        ElseIf Form1.Backup_Frequency.SelectedIndex = 3 Then
            Form1.Backup_Day.Visible = False
            Form1.Backup_Month.Visible = True
            Form1.Backup_Day.SelectedIndex = 0
        End If

        If Form1.Backup_Check.Checked Then
            Form1.Backup_GroupBox.Visible = True
            Form1.Backup_DrugDB.Visible = True
            Form1.Pill_Photo_Backup.Visible = True
            Form1.Archive_Backup.Visible = True
        Else
            Form1.Backup_GroupBox.Visible = False
            Form1.Backup_DrugDB.Visible = False
            Form1.Pill_Photo_Backup.Visible = False
            Form1.Archive_Backup.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder browser rooted at My Computer, preselecting the current backup folder when
    ''' it exists. The folder box changes only on OK.
    ''' </summary>
    Public Sub Backup_Folder_Select_Click(sender As Object, e As EventArgs)
        Form1.FolderBrowserDialog1.ShowNewFolderButton = False
        Form1.FolderBrowserDialog1.Description = "Choose Backup Dialog ..."
        Form1.FolderBrowserDialog1.ShowNewFolderButton = True
        If My.Computer.FileSystem.DirectoryExists(Form1.Backup_Folder.Text) Then
            Form1.FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
            Form1.FolderBrowserDialog1.SelectedPath = Form1.Backup_Folder.Text
        Else
            Form1.FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        End If
        If Form1.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Form1.Backup_Folder.Text = Form1.FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Public Sub Backup_Folder_Clear_Click(sender As Object, e As EventArgs)
        Form1.Backup_Folder.Text = ""
    End Sub

    ''' <summary>
    ''' Uses the list box position to fetch the matching timestamp from Backup_History_List, relying
    ''' on Load_Backup_History filling both in the same order. It then joins every
    ''' HIST_BACKUP_DETAIL message for that timestamp, one per line. The Count check skips the query
    ''' while only the "No Backups Taken" placeholder is listed.
    ''' </summary>
    Public Sub History_Details_Click(sender As Object, e As EventArgs)
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        Dim Details As String = ""
        If Backup_History_List.Count > 0 Then
            If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase, True, False) Then
                Connectors.Cmd = Connectors.Conn.CreateCommand()
                Connectors.Cmd.CommandText = "SELECT MSG from HIST_BACKUP_DETAIL WHERE TSTAMP = @TSTAMP"
                Connectors.Cmd.Parameters.AddWithValue("@TSTAMP", Backup_History_List(Form1.Backup_HIstory.SelectedIndex))
                Connectors.Rdr = Connectors.Cmd.ExecuteReader()
                While Connectors.Rdr.Read()
                    Details += Connectors.Rdr(0) + vbCrLf
                End While
                Connectors.Rdr.Close()
                Connectors.Conn.Close()
            End If
        End If
        Connectors.Dispose()
        If Details.Trim.Length > 0 Then
            MsgBox(Details)
        Else
            MsgBox("No Details Found!")
        End If
    End Sub

    ''' <summary>
    ''' In the row whose Language cell reads English, editing any of the first four columns only
    ''' shows a warning. The edit still goes ahead, because e.Cancel stays False.
    ''' </summary>
    Public Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If Form1.DGV_Language.Rows(e.RowIndex).Cells("Language").Value.ToString = "English" And e.ColumnIndex < 4 Then
            MsgBox("Only PRN Text can be Edited for 'English'.  If you apply changes here, values will be ignored" & vbCrLf &
               "Use Intake Times tab instead to change wording for English", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' A cell left empty, or holding only whitespace, after editing gets the text "Morning" after a
    ''' message, whichever column was edited.
    ''' </summary>
    Public Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
        If Form1.DGV_Language.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
            MsgBox("Minimum 1 character required")
            Form1.DGV_Language.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Morning"
        ElseIf Form1.DGV_Language.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString.Trim.Length = 0 Then
            MsgBox("Minimum 1 character required")
            Form1.DGV_Language.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Morning"
        End If
    End Sub

    ''' <summary>
    ''' This handler and the ones below it open their dialog, or make their change, only after
    ''' Secure_Access returns OK.
    ''' </summary>
    Public Sub SetStaticWorkStationIDToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Secure_Access.ShowDialog = DialogResult.OK Then
            Static_WSID.ShowDialog()
        End If
    End Sub

    Public Sub Manual_Credentials_Click(sender As Object, e As EventArgs)
        If Secure_Access.ShowDialog = DialogResult.OK Then
            New_Creds.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the debug menu check and saves it at once as the local DEBUG ACTIVE element, as the
    ''' text True or False, without going through Save_Config.
    ''' </summary>
    Public Sub SetProgramInDebugModeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Secure_Access.ShowDialog = DialogResult.OK Then
            Form1.SetProgramInDebugModeToolStripMenuItem.Checked = Not Form1.SetProgramInDebugModeToolStripMenuItem.Checked
            Common.Save_Local_Config_Element("DEBUG ACTIVE", Form1.SetProgramInDebugModeToolStripMenuItem.Checked.ToString, 0, "N")
        End If
    End Sub

    ''' <summary>
    ''' Only toggles the menu check; nothing is written here.
    ''' </summary>
    Public Sub SetProgramInProcution_Mode(sender As Object, e As EventArgs)
        If Secure_Access.ShowDialog = DialogResult.OK Then
            Form1.ProdMode_MenuItem.Checked = Not Form1.ProdMode_MenuItem.Checked
        End If
    End Sub

    ''' <summary>
    ''' After CS_Maker closes, Reset_Filternames rebuilds the custom set names, so the current name
    ''' is saved beforehand and put back. If that name is no longer in the list, the first entry is
    ''' selected.
    ''' </summary>
    Public Sub AdjustCustomSetToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim AuthOK As Boolean = False

        If Secure_Access.ShowDialog = DialogResult.OK Then
            AuthOK = True
        End If

        If AuthOK Then
            CS_Maker.ShowDialog()
            Dim SetNAme = Form1.Custom_SetName.Text
            Reset_Filternames()
            Form1.Custom_SetName.Text = SetNAme
            If Form1.Custom_SetName.SelectedIndex = -1 Then
                Form1.Custom_SetName.SelectedIndex = 0
            End If
            Common.DoEvents()
        Else
            MsgBox("You are not authorized to this function. Please Logon with a valid userid.")
        End If
    End Sub

    Public Sub RestoreIndividualBackupToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Secure_Access.ShowDialog = DialogResult.OK Then
            Restore_Backup.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Shows how many NDC rows have a PHOTO_ID above zero against the NDC total, with the share as
    ''' a percentage: 1,500 of 6,000 shows "1500 / 6000  ==&gt; 25.00%". The / operator divides as
    ''' floating point, so the share is not truncated to a whole number.
    ''' </summary>
    Public Sub Show_Photo_Coverage()
        Dim Photos As Integer = 0
        Dim NDC_Count As Integer = 0

        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Connectors.Conn, Common.Drug_DataBase, True, False) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = "SELECT COUNT(*) FROM NDC WHERE PHOTO_ID > 0"
            Photos = Connectors.Cmd.ExecuteScalar
            Connectors.Cmd.CommandText = "SELECT COUNT(*) FROM NDC"
            NDC_Count = Connectors.Cmd.ExecuteScalar
            Connectors.Conn.Close()
        End If
        Form1.Photo_Coverage.Text = Photos.ToString + " / " + NDC_Count.ToString + "  ==> " + ((Photos / NDC_Count) * 100).ToString("0.00") + "%"
        Connectors.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the intake boxes from Intake_Times(Curr_intake_Index). A start time that cannot be
    ''' formatted falls back to the factory time of the same slot. A long or short description
    ''' starting with "Custom" is replaced by the matching custom text: an AM_Long_Desc of "Custom"
    ''' shows AM_Custom_Desc.
    ''' </summary>
    Public Sub Load_current_Intake_Data()

        Try
            Form1.AM_Start.Text = Format(Config.Common.Intake_Times(Curr_intake_Index).AM_Start_Time, "HH:mm")
        Catch ex As Exception
            Form1.AM_Start.Text = "04:00"
        End Try

        Try
            Form1.PM_Start.Text = Format(Config.Common.Intake_Times(Curr_intake_Index).PM_Start_Time, "HH:mm")
        Catch
            Form1.PM_Start.Text = "12:00"
        End Try

        Try
            Form1.Ev_Start.Text = Format(Config.Common.Intake_Times(Curr_intake_Index).SP_Start_Time, "HH:mm")
        Catch
            Form1.Ev_Start.Text = "16:00"
        End Try

        Try
            Form1.Bed_Start.Text = Format(Config.Common.Intake_Times(Curr_intake_Index).HS_Start_Time, "HH:mm")
        Catch
            Form1.Bed_Start.Text = "20:00"
        End Try

        If Config.Common.Intake_Times(Curr_intake_Index).AM_Long_Desc.StartsWith("Custom") Then
            Form1.AM_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).AM_Custom_Desc
        Else
            Form1.AM_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).AM_Long_Desc
        End If
        If Config.Common.Intake_Times(Curr_intake_Index).AM_Short_Desc.StartsWith("Custom") Then
            Form1.AM_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).AM_Custom_Shrt_Desc
        Else
            Form1.AM_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).AM_Short_Desc
        End If

        If Config.Common.Intake_Times(Curr_intake_Index).PM_Long_Desc.StartsWith("Custom") Then
            Form1.PM_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).PM_Custom_Desc
        Else
            Form1.PM_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).PM_Long_Desc
        End If
        If Config.Common.Intake_Times(Curr_intake_Index).PM_Short_Desc.StartsWith("Custom") Then
            Form1.PM_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).PM_Custom_Shrt_Desc
        Else
            Form1.PM_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).PM_Short_Desc
        End If

        If Config.Common.Intake_Times(Curr_intake_Index).SP_Long_Desc.StartsWith("Custom") Then
            Form1.SP_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).SP_Custom_Desc
        Else
            Form1.SP_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).SP_Long_Desc
        End If
        If Config.Common.Intake_Times(Curr_intake_Index).SP_Short_Desc.StartsWith("Custom") Then
            Form1.SP_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).SP_Custom_Shrt_Desc
        Else
            Form1.SP_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).SP_Short_Desc
        End If

        If Config.Common.Intake_Times(Curr_intake_Index).HS_Long_Desc.StartsWith("Custom") Then
            Form1.HS_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).HS_Custom_Desc
        Else
            Form1.HS_LD.Text = Config.Common.Intake_Times(Curr_intake_Index).HS_Long_Desc
        End If
        If Config.Common.Intake_Times(Curr_intake_Index).HS_Short_Desc.StartsWith("Custom") Then
            Form1.HS_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).HS_Custom_Shrt_Desc
        Else
            Form1.HS_SD.Text = Config.Common.Intake_Times(Curr_intake_Index).HS_Short_Desc
        End If

        ' The "( Default )" label follows the Defaut flag of the set being shown.
        If Config.Common.Intake_Times(Curr_intake_Index).Defaut Then
            Form1.Default_Intake.Text = "( Default )"
        Else
            Form1.Default_Intake.Text = ""
        End If

        Form1.Intake_Color_Set.Text = Config.Common.Intake_Times(Curr_intake_Index).Int_Color_Set.Trim

    End Sub

    ''' <summary>
    ''' Makes the set whose name equals the selected text current and reloads its boxes. With
    ''' duplicate names, each match reloads the boxes and the last one stays. The remove and update
    ''' buttons are hidden for the built-in set, which is matched by its name.
    ''' </summary>
    Public Sub Intake_Name_SelectedIndexChanged(sender As Object, e As EventArgs)

        For i = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(i).Int_Name = Form1.Intake_Name.Text Then
                Curr_intake_Index = i
                Load_current_Intake_Data()
            End If
        Next

        If Form1.Intake_Name.SelectedItem = "Zentaza" Then
            Form1.Remove_Intake.Visible = False
            Form1.Update_Intake_Btn.Visible = False
        Else
            Form1.Remove_Intake.Visible = True
            Form1.Update_Intake_Btn.Visible = True
        End If

    End Sub
End Module
