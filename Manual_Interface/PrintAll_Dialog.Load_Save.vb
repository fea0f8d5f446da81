' Builds and runs a dialog for choosing which reports to print for which patients, and saves the
' dialog's layout and menu choices. On load the grid gets its data columns, one checkbox column
' per report and its rows. The start date and day count come from the form's Tag when it is set. A
' deduplicated facility list is built and the menu check states are restored from Manual_Config.
' The Loc_* and *_Loc index fields filled during load are shared state: OK_Button_Click reads each
' row's cells through them. Column widths and menu states are written to the config database only
' when they differ from the loaded values, and Load_ManualConfig is then called to reread them.
Imports Common.SQL_Cls

Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks Print_Cols and looks for a visible grid column whose header text equals the entry's
    ''' View_Name and whose width differs from the stored Size. When one is found, the new width
    ''' replaces Size. Every entry is added to bk_Config whether changed or not, so the saved list
    ''' is always complete. Hidden columns keep their stored size. For example, an entry with Size
    ''' 100 whose visible column is now 120 wide is saved with Size 120. If no width differs,
    ''' nothing is written and the config is not reloaded.
    ''' </summary>
    Private Sub Save_Column_Width()
        Dim bk_Config As New List(Of Common.Non_SQL.GridView_Struc)
        Dim Col_Paramater As Common.Non_SQL.GridView_Struc
        Dim Column_Checker As Integer
        Dim Col_Modifier As Boolean = False

        For Column_Checker = 0 To Print_Cols.Count - 1
            Col_Paramater = Print_Cols.Item(Column_Checker)
            For View_Checker = 0 To DataGridView2.Columns.Count - 1
                If DataGridView2.Columns.Item(View_Checker).HeaderText = Print_Cols.Item(Column_Checker).View_Name And DataGridView2.Columns.Item(View_Checker).Visible And
                   Print_Cols.Item(Column_Checker).Size <> DataGridView2.Columns.Item(View_Checker).Width Then
                    Col_Modifier = True
                    Col_Paramater.Size = DataGridView2.Columns.Item(View_Checker).Width
                End If
            Next
            bk_Config.Add(Col_Paramater)
        Next

        If Col_Modifier = True Then
            Common.Save_GridView(bk_Config, "MAN INT VIEW PRTSEL")
            Load_ManualConfig()
        End If
        bk_Config.Clear()

    End Sub


    ''' <summary>
    ''' Records the Print_Cols index of five known column names. These indexes are later used
    ''' directly as grid cell indexes, so the grid's data columns must follow Print_Cols order. A
    ''' name that is absent leaves its field at its previous value. If a name appears twice, the
    ''' later index wins.
    ''' </summary>
    Sub Set_Field_Loc()
        Dim ColMax As Integer
        Dim ColCheck As Integer
        ColMax = Print_Cols.Count - 1
        Dim Col_Name As String

        For ColCheck = 0 To ColMax
            Col_Name = Print_Cols.Item(ColCheck).ColName
            Select Case Col_Name
                Case "LASTNAME"
                    Loc_LastName = ColCheck
                Case "FIRSTNAME"
                    Loc_FirstName = ColCheck
                Case "FACILITY_ID"
                    Loc_Facility = ColCheck
                Case "PID"
                    Loc_Patient_ID = ColCheck
                Case "IDNO"
                    Loc_IDNO = ColCheck
            End Select
        Next

    End Sub


    ''' <summary>
    ''' Returns True only when at least one menu item differs from Manual_Config and the connection
    ''' opens. When nothing differs it returns False without touching the database or reloading.
    ''' </summary>
    Function Save_PRTSEL_Config() As Boolean
        Dim Man_Connect As New SQLite_Connectors(1)
        ' Assigning Nothing to a Boolean gives False, which is the result on every path that does
        ' not set True.
        Save_PRTSEL_Config = Nothing
        If MedAdminReportMARToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_MAR Or MedVerifReportMVRToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_MVR Or
           MedDeliveryChecklistMDCToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_MDC Or PhysORderSheetPOSToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_POS Or
           ProfileReportToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_Profile Or RxListRxLstToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_RxList Or
           MedicationForecastToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_MFR Or PRNSheetToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_Prn_Sheet Or
           POC_ToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_POC Or MOR_ToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_MOR Or
           ControlledDrugReportCDRToolStripMenuItem.Checked <> Manual_Config.MI_PRTSEL_Ctrl_Drug Then

            If Common.OpenConnection2(Man_Connect.Conn, Common.Manual_Interface_DataBase, True, True) Then
                Save_PRTSEL_Config = True
                Man_Connect.Cmd = Man_Connect.Conn.CreateCommand
                ' The delete and all eleven inserts run in one transaction, so the stored
                ' selection is replaced as a whole when Commit is reached.
                Man_Connect.Trx = Man_Connect.Conn.BeginTransaction

                ' The LIKE prefix removes every stored print-selection row, including any whose
                ' item name is not re-inserted below.
                Man_Connect.Cmd.CommandText = "DELETE FROM MAN_CONFIG WHERE ITEM LIKE 'MAN INT PRTSEL%'"
                Man_Connect.Cmd.ExecuteNonQuery()

                ' Boolean.ToString stores "True" or "False" as text in VALUECHAR, with VALUEINT
                ' always 0.
                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL MAR','" & MedAdminReportMARToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL MDC','" & MedDeliveryChecklistMDCToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL MVR','" & MedVerifReportMVRToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL POS','" & PhysORderSheetPOSToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL RXLIST','" & RxListRxLstToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL PROFILE','" & ProfileReportToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL PRN_SHEET','" & PRNSheetToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL MFR','" & MedicationForecastToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL POC','" & POC_ToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAN INT PRTSEL MOR','" & MOR_ToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()

                Man_Connect.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP ) VALUES ('MAN INT PRTSEL CTRL DRUG','" & ControlledDrugReportCDRToolStripMenuItem.Checked.ToString & "',0,'Y') "
                Man_Connect.Cmd.ExecuteNonQuery()
                Man_Connect.Trx.Commit()
                Man_Connect.Conn.Close()
            End If
            ' Runs whether or not the connection opened, so Manual_Config is reread after any
            ' detected change.
            Load_ManualConfig()
        End If
        ' Reached on every path, including when nothing changed.
        Man_Connect.Dispose()
    End Function


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim PrintSelect As PrintInfo.Prt_List
        PrintSelect = Nothing
        ' The shared list is emptied first so rows from an earlier call are not printed again.
        PrintInfo.Print_Liste.Clear()

        For rowCounter = 0 To DataGridView2.RowCount - 1
            ' A row is printed when at least one of its twelve report boxes is checked. CBool of
            ' an unset cell value (Nothing) is False, so boxes never touched count as unchecked.
            If CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(Label_Loc).Value) Or CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(MAR_Loc).Value) Or
               CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(POS_Loc).Value) Or CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(MDC_Loc).Value) Or
               CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(MVR_Loc).Value) Or CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(MFR_Loc).Value) Or
               CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(Profile_Loc).Value) Or CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(Prn_Sheet_Loc).Value) Or
               CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(CDR_Loc).Value) Or CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(POC_Loc).Value) Or
               CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(MOR_Loc).Value) Or CBool(DataGridView2.Rows.Item(rowCounter).Cells.Item(RxList_Loc).Value) Then
                ' All of PrintSelect's fields are overwritten for each qualifying row before it is
                ' added.
                PrintSelect.ID = DataGridView2.Rows.Item(rowCounter).Cells.Item(Loc_IDNO).Value.ToString
                PrintSelect.Label = DataGridView2.Rows.Item(rowCounter).Cells.Item(Label_Loc).Value
                PrintSelect.MAR = DataGridView2.Rows.Item(rowCounter).Cells.Item(MAR_Loc).Value
                PrintSelect.POS = DataGridView2.Rows.Item(rowCounter).Cells.Item(POS_Loc).Value
                PrintSelect.MDC = DataGridView2.Rows.Item(rowCounter).Cells.Item(MDC_Loc).Value
                PrintSelect.MVR = DataGridView2.Rows.Item(rowCounter).Cells.Item(MVR_Loc).Value
                PrintSelect.RxList = DataGridView2.Rows.Item(rowCounter).Cells.Item(RxList_Loc).Value
                PrintSelect.Profile = DataGridView2.Rows.Item(rowCounter).Cells.Item(Profile_Loc).Value
                PrintSelect.PRN_Sheet = DataGridView2.Rows.Item(rowCounter).Cells.Item(Prn_Sheet_Loc).Value
                PrintSelect.MFR = DataGridView2.Rows.Item(rowCounter).Cells.Item(MFR_Loc).Value
                PrintSelect.CDR = DataGridView2.Rows.Item(rowCounter).Cells.Item(CDR_Loc).Value
                PrintSelect.MOR = DataGridView2.Rows.Item(rowCounter).Cells.Item(MOR_Loc).Value
                PrintSelect.POC = DataGridView2.Rows.Item(rowCounter).Cells.Item(POC_Loc).Value
                ' Empty_MAR comes from the single dialog-wide checkbox, so every entry gets the
                ' same value.
                PrintSelect.Empty_MAR = Gen_Empty_MAR.Checked
                PrintSelect.LASTNAME = CType(DataGridView2.Rows.Item(rowCounter).Cells.Item(Loc_LastName).Value, String)
                PrintSelect.FIRSTNAME = CType(DataGridView2.Rows.Item(rowCounter).Cells.Item(Loc_FirstName).Value, String)
                PrintSelect.PID = CType(DataGridView2.Rows.Item(rowCounter).Cells.Item(Loc_Patient_ID).Value, String)
                PrintInfo.Print_Liste.Add(PrintSelect)
            End If
        Next

        ' The day count is passed as text, and the start and fill dates are passed as the picker
        ' values.
        PrintInfo.File_Creation(PrintInfo.Print_Liste, Start_Date.Value, Num_Days.Value.ToString, Fill_Date.Value)

        ' Cleared again after file creation so the shared list does not keep this run's entries.
        PrintInfo.Print_Liste.Clear()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub PrintAll_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NxtDay As Date
        Dim Tag_Data As String()
        Dim ID_List As String() = {}
        Dim LastID As String
        Dim ID_Checker As Integer

        Icon = Common.Get_App_Icon(False)
        If SystemInformation.TerminalServerSession = False Then
            ' DoubleBuffered is a non-public property, so it is set through reflection. It is
            ' skipped in terminal server sessions.
            DataGridView2.GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(DataGridView2, True, Nothing)
        End If

        ' Detached while columns are created and rows loaded, so width changes made during setup
        ' do not reach the width handler. It is attached again at the end of the load.
        RemoveHandler DataGridView2.ColumnWidthChanged, AddressOf Me.DataGridView2_ColumnWidthChanged

        Loc_AddInfo = -10
        DataGridView2.Rows.Clear()

        Datagrid_Create(DataGridView2, Print_Cols, "PRINT")

        ' One template column is cloned for each report, each clone with a header cell of its own
        ' (Mono's Clone shares the template's). Each *_Loc is read right after its Add,
        ' so it equals that column's grid index. The order of the Adds sets the column order.
        Dim CheckColumn As New DataGridViewCheckBoxColumn
        ' With AutoSizeMode AllCells the grid sizes these columns to their content, so the fixed
        ' width acts only as an initial value.
        CheckColumn.Width = 39
        CheckColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "Label"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        Label_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "MAR"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        MAR_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "MOR"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        MOR_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "POS"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        POS_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "POC"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        POC_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "MDC"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        MDC_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "MVR"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        MVR_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "RxList"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        RxList_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "Profile"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        Profile_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "MFR"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        MFR_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "Prn_Sheet"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        Prn_Sheet_Loc = DataGridView2.Columns.Count - 1

        CheckColumn.HeaderCell = New DataGridViewColumnHeaderCell With {.Value = "CDR"}
        DataGridView2.Columns.Add(CheckColumn.Clone)
        CDR_Loc = DataGridView2.Columns.Count - 1

        ' Runs before any row is read, because the facility loop below and OK_Button_Click index
        ' cells through the Loc_* fields it sets.
        Set_Field_Loc()

        Fill_Date.Value = Today
        ' A non-empty Tag is split at ":" into a start date and a comma-separated list of IDs that
        ' Datagrid_Load uses to fill the grid.
        If Me.Tag.ToString.Length > 0 Then
            Tag_Data = Split(CType(Me.Tag, String), ":")
            ' MinDate is lowered first when the Tag date is earlier, so assigning that date to
            ' Value is not rejected as out of range.
            If Cmn_NonSQL.REturn_Date(Tag_Data(0), #12/31/2099#).Date < Start_Date.MinDate Then Start_Date.MinDate = Cmn_NonSQL.REturn_Date(Tag_Data(0), #12/31/2099#).Date
            Start_Date.Value = Cmn_NonSQL.REturn_Date(Tag_Data(0), #12/31/2099#).Date
            ' Split always returns at least one element, so with a Tag present ID_List is never
            ' empty and the day count below comes from the IDs.
            ID_List = Split(Tag_Data(1), ",")
            Datagrid_Load(DataGridView2, Print_Cols, "PRINT", Tag_Data(1), False)
        Else
            ' Without a Tag the start date defaults to tomorrow and the grid loads with an empty
            ' ID filter.
            Start_Date.Value = Now.Date.AddDays(1)
            Datagrid_Load(DataGridView2, Print_Cols, "PRINT", "", False)
        End If


        ' The allowed range is set after Value: 90 days back to 365 days ahead of today.
        NxtDay = Now.Date.AddDays(-90)
        Start_Date.MinDate = NxtDay
        NxtDay = Now.Date.AddDays(365)
        Start_Date.MaxDate = NxtDay
        If ID_List.Length > 0 Then
            Num_Days.Value = Get_Num_Days_From_IDNOS(ID_List)
        Else
            If Config.Std.Monthly_Fill Then
                ' With monthly fill the count is the length of the start date's month; a start
                ' date in a 30-day month gives 30.
                Num_Days.Value = Date.DaysInMonth(Start_Date.Value.Year, Start_Date.Value.Month)
            Else
                Num_Days.Value = Config.Std.NbDays_Default
            End If
        End If

        ' PatientList gets one entry per row, always False here because each row is deselected
        ' just before its state is added.
        PatientList.Clear()
        FacilityList.Clear()
        FacilityCListBox.Items.Clear()

        For RowCounter = 0 To DataGridView2.RowCount - 1
            DataGridView2.Rows.Item(RowCounter).Selected = False
            PatientList.Add(DataGridView2.Rows.Item(RowCounter).Selected)
            ' Facility names are upper-cased and trimmed so that the duplicate removal below
            ' treats names differing only in case or outer spaces as equal.
            FacilityList.Add(DataGridView2.Rows.Item(RowCounter).Cells.Item(Loc_Facility).Value.ToString.ToUpper.Trim)
        Next

        'Removes Duplicate Entries from Facility array.
        FacilityList.Sort()
        ' After sorting, equal names sit next to each other. Each run after its first item is
        ' removed while ID_Checker steps forward. For example, A,A,B,B,C: index 1 "A" is removed,
        ' giving A,B,B,C, then LastID is B at index 2. That "B" is removed, giving A,B,C, and the
        ' index reaches 3 and stops. An empty or one-item list skips the loop, because 1 is
        ' already at or past the count.
        If FacilityList.Count > 0 Then LastID = FacilityList.Item(0)
        ID_Checker = 1
        Do Until ID_Checker >= FacilityList.Count
            Do While ID_Checker < FacilityList.Count AndAlso FacilityList.Item(ID_Checker) = LastID
                FacilityList.RemoveAt(ID_Checker)
            Loop
            If ID_Checker < FacilityList.Count Then
                LastID = FacilityList.Item(ID_Checker)
                ID_Checker += 1
            End If
        Loop

        For RowCounter = 0 To FacilityList.Count - 1
            FacilityCListBox.Items.Add(FacilityList.Item(RowCounter))
        Next RowCounter
        ' Clears any selection so no facility starts chosen.
        For RowCounter = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetSelected(RowCounter, False)
        Next RowCounter
        Chk_Fac_MAR.Checked = False
        Chk_Fac_POS.Checked = False
        Chk_Fac_Label.Checked = False
        Chk_Fac_MDC.Checked = False
        Chk_Fac_MVR.Checked = False
        Chk_Fac_RxList.Checked = False
        Chk_Fac_Profile.Checked = False
        Chk_Fac_PRN_Sheet.Checked = False
        Chk_Fac_Med_ForeCast.Checked = False
        Chk_Fac_Ctrl_Drug.Checked = False
        Chk_Fac_POC.Checked = False
        Chk_Fac_MOR.Checked = False
        ' Both action buttons start disabled here.
        OK_Button.Enabled = False
        Print_SElect_Btn.Enabled = False

        Gen_Empty_MAR.Checked = False
        Gen_Empty_MAR.Enabled = False
        DataGridView2.ClearSelection()

        For ID_Checker = 0 To DataGridView2.Rows.Count - 1
            ' MDC and MVR cells are tinted light yellow in every row. Rows whose cell 1 is Coral
            ' then get all twelve report cells set to Coral, which overrides the yellow.
            DataGridView2.Rows(ID_Checker).Cells.Item(MDC_Loc).Style.BackColor = Color.LightYellow
            DataGridView2.Rows(ID_Checker).Cells.Item(MVR_Loc).Style.BackColor = Color.LightYellow

            ' Cell 1 is a fixed index, not one of the Loc fields, so this test depends on the
            ' grid's second column.
            If DataGridView2.Rows(ID_Checker).Cells.Item(1).Style.BackColor = Color.Coral Then
                DataGridView2.Rows(ID_Checker).Cells.Item(Label_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(MAR_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(POS_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(MDC_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(MVR_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(RxList_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(Profile_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(Prn_Sheet_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(MFR_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(CDR_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(MOR_Loc).Style.BackColor = Color.Coral
                DataGridView2.Rows(ID_Checker).Cells.Item(POC_Loc).Style.BackColor = Color.Coral
            End If
        Next

        ' With a Tag, every row is selected through the select-all handler. This runs before the
        ' menu states are restored and before their change handlers exist.
        If Me.Tag.ToString.Length > 0 Then SelectAll_Btn_Click(Me, Nothing)

        'Select Check
        MedAdminReportMARToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_MAR
        ' Together with the MAR item above, these restore the saved menu states before the
        ' CheckStateChanged handlers are attached, so restoring fires none of them.
        ' Save_PRTSEL_Config later compares these same items to Manual_Config to decide whether to
        ' save.
        MedDeliveryChecklistMDCToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_MDC
        MedVerifReportMVRToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_MVR
        PhysORderSheetPOSToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_POS
        ProfileReportToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_Profile
        RxListRxLstToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_RxList
        PRNSheetToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_Prn_Sheet
        MedicationForecastToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_MFR
        ControlledDrugReportCDRToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_Ctrl_Drug
        POC_ToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_POC
        MOR_ToolStripMenuItem.Checked = Manual_Config.MI_PRTSEL_MOR
        Set_CheckBox_Loc()

        ' Handlers are attached only after the restore, so from here on only changes the user
        ' makes reach them.
        AddHandler ProfileReportToolStripMenuItem.CheckStateChanged, AddressOf Profile_CheckChanged
        AddHandler RxListRxLstToolStripMenuItem.CheckStateChanged, AddressOf RxList_CheckChanged
        AddHandler MedAdminReportMARToolStripMenuItem.CheckStateChanged, AddressOf MAR_CheckChanged
        AddHandler MedDeliveryChecklistMDCToolStripMenuItem.CheckStateChanged, AddressOf MDC_CheckChanged
        AddHandler MedVerifReportMVRToolStripMenuItem.CheckStateChanged, AddressOf MVR_CheckChanged
        AddHandler PhysORderSheetPOSToolStripMenuItem.CheckStateChanged, AddressOf POS_CheckChanged
        AddHandler PRNSheetToolStripMenuItem.CheckStateChanged, AddressOf Prn_Sheet_CheckChanged
        AddHandler MedicationForecastToolStripMenuItem.CheckStateChanged, AddressOf MFR_CheckChanged
        AddHandler ControlledDrugReportCDRToolStripMenuItem.CheckStateChanged, AddressOf CDR_CheckChanged
        AddHandler POC_ToolStripMenuItem.CheckStateChanged, AddressOf POC_CheckChanged
        AddHandler MOR_ToolStripMenuItem.CheckStateChanged, AddressOf MOR_CheckChanged

        ' Removing before adding leaves exactly one subscription even if the handler was already
        ' attached.
        RemoveHandler DataGridView2.ColumnWidthChanged, AddressOf Me.DataGridView2_ColumnWidthChanged
        AddHandler DataGridView2.ColumnWidthChanged, AddressOf Me.DataGridView2_ColumnWidthChanged

        ' Called directly once so the layout is computed with the finished grid.
        Me.PrintAll_Dialog_Resize(Me, Nothing)
    End Sub


End Class
