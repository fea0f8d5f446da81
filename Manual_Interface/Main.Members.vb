Imports Common

Partial Public Class Main
    ''' <summary>Set once Main_Load has finished.</summary>
    Public Form_Loaded As Boolean = False

    ''' <summary>
    ''' Loads the configuration, logs the user on when security is on, reads the grid layout
    ''' (MAN_CONFIG) and fills the patient grid. False ends the program.
    ''' </summary>
    Function Main_Startup_Tasks() As Boolean
        Icon = Common.Get_App_Icon(False)
        ' Load_Config runs before any read of Config.Common below, including the Security test on
        ' the next line.
        Load_Config()
        If Config.Common.Security = True Then
            ' When the returned profile is not authorized, the False return makes Main_Load end
            ' the whole program.
            usrProfile = LoginForm1.Execute_Authentification("MANUAL_INTERFACE", Config.Common.Security_Chars)
            If usrProfile.pUserProfile.Function_Authorized = False Then
                MsgBox("You are not authorized to this function. Please Logon with a valid userid.")
                Return False
            End If
        Else
            ' With security off no login dialog is shown, and the session is authenticated under
            ' the fixed name "Public".
            usrProfile.Authenticate_User("Public", "Public", "", Config.Common)
        End If
        ' Manual_Config is read on the following lines, so the grid layout must be loaded from
        ' MAN_CONFIG first.
        Load_ManualConfig()
        ' MEDS brought in line with the drug database and refills capped, in the background.
        Dim Startup As New Thread_Startup
        Startup.Run_Startup_Tasks()
        ' A zero width means no size has been saved, so the window keeps its designer size.
        If Manual_Config.Main_Size.Width > 0 Then Size = Manual_Config.Main_Size
        Show_Active_Only.Checked = Manual_Config.Show_Active_Only
        ' Datagrid_Create builds the columns before Datagrid_Load fills the rows. The empty filter
        ' loads the full list, unlike the "-1" a failed search passes.
        Datagrid_Create(DataGridView2, Patient_Cols, "PATIENT")
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
        ' Show All stays hidden until a search narrows the grid; Search_Click shows it and
        ' Showall_button_Click hides it again.
        Showall_button.Visible = False
        Set_Buttons()
        Set_HL7_Error_Button()
        ' The configuration database and the other stations' change notices reload the
        ' configuration (Reload_Config_If_Needed on the auto-logoff tick).
        Try
            ' Watcher 1 follows only the configuration .DB3 file in DataDir. When the file is
            ' missing or setting the path throws, events stay off and changes to it are not picked
            ' up.
            If My.Computer.FileSystem.FileExists(Global.Common.SQL_Cls.DataDir & "\" & Common.Config_DataBase & ".DB3") Then
                FileSystemWatcher1.Path = Global.Common.SQL_Cls.DataDir
                FileSystemWatcher1.Filter = Common.Config_DataBase & ".DB3"
                FileSystemWatcher1.EnableRaisingEvents = True
            Else
                FileSystemWatcher1.EnableRaisingEvents = False
            End If
        Catch ex As Exception
            FileSystemWatcher1.EnableRaisingEvents = False
        End Try
        Try
            ' The And operator evaluates both sides, so DirectoryExists runs even for an empty
            ' folder. The CFG_CHANGE* filter is raised on both Created and Changed, as
            ' Config_Changed handles both.
            If Config.Common.Comm_Folder.Trim.Length > 0 And My.Computer.FileSystem.DirectoryExists(Config.Common.Comm_Folder) Then
                FileSystemWatcher2.Path = Config.Common.Comm_Folder
                FileSystemWatcher2.Filter = "CFG_CHANGE*"
                FileSystemWatcher2.EnableRaisingEvents = True
            Else
                FileSystemWatcher2.EnableRaisingEvents = False
            End If
        Catch ex As Exception
            FileSystemWatcher2.EnableRaisingEvents = False
        End Try
        ' The timer starts only after a successful startup. Any False return above leaves it
        ' stopped.
        Auto_Logoff_Timer.Start()
        Return True
    End Function

    ''' <summary>
    ''' PATIENT.LOCKED of a patient: empty, "0" or "N" when free, "user|workstation" (or "1")
    ''' while another station has it open.
    ''' </summary>
    Function is_Locked_By(IDNO As String) As String
        ' Res stays "" when the connection fails or the query throws, so a failed lookup reads as
        ' unlocked to the callers.
        Dim Res As String = ""
        Dim SQL As New Global.Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT LOCKED FROM PATIENT WHERE IDNO = @IDNO"
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            Try
                ' An unknown IDNO makes ExecuteScalar return Nothing, which the If turns into "".
                Res = CStr(If(SQL.Cmd.ExecuteScalar(), "")).Trim
            Catch ex As Exception
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        ' "n" or "N" becomes "", so callers only test the length and "1". For example "0" has
        ' length 1 and is not "1", so it counts as free; "jdoe|WS1" is longer than 1 and counts as
        ' locked.
        If Res.ToUpper = "N" Then Res = ""
        Return Res
    End Function

    ''' <summary>The HL7 Errors button shows while HL7 messages wait for an action.</summary>
    Sub Set_HL7_Error_Button()
        Dim Count As Integer = 0
        Dim SQL As New Global.Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, False, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' Only rows whose ACTION is the empty string are counted. Under SQL rules a NULL
            ' ACTION does not match = ''.
            SQL.Cmd.CommandText = "SELECT COUNT(*) FROM HL7 WHERE ACTION = ''"
            Try
                ' A failed count leaves Count at 0, which hides the button.
                Count = CInt(SQL.Cmd.ExecuteScalar())
            Catch ex As Exception
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        HL7_Button.Visible = Count > 0
    End Sub

    ''' <summary>The filter is kept in MAN_CONFIG (SHOW_ACTIVE) and the grid reloaded.</summary>
    Private Sub Active_Only_Checkchanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' The in-memory setting changes first, so the reload below applies the new filter even if
        ' the database write fails.
        Manual_Config.Show_Active_Only = Show_Active_Only.Checked
        ' MAN_CONFIG is the local (SQLite) table Common.Load_Manual_Config reads.
        Dim SQL As New Global.Common.SQL_Cls.SQLite_Connectors(1)
        ' This is the only method here that uses SQLite_Connectors and passes True as the last
        ' argument of OpenConnection2.
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' One parameter, "True" or "False", is added once and serves both statements; only the
            ' INSERT uses it.
            SQL.Cmd.Parameters.AddWithValue("@VALUECHAR", Show_Active_Only.Checked.ToString)
            Try
                ' Delete then insert keeps a single SHOW_ACTIVE row. The pair runs without a
                ' transaction and errors are swallowed, so a failed INSERT can leave no row.
                SQL.Cmd.CommandText = "DELETE FROM MAN_CONFIG WHERE ITEM = 'SHOW_ACTIVE'"
                SQL.Cmd.ExecuteNonQuery()
                SQL.Cmd.CommandText = "INSERT INTO MAN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('SHOW_ACTIVE', @VALUECHAR, 0, 'Y')"
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
    End Sub

    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView2.SelectionChanged
        Set_Buttons()
    End Sub

    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click, NewToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        Action = "New"
        PatientInfo.ShowDialog()
        ' The grid is reloaded after the modal dialog closes, whatever its result.
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
    End Sub

    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click, EditToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        ' Edit works on exactly one row; Set_Buttons applies the same rule to the buttons.
        If DataGridView2.SelectedRows.Count <> 1 Then Exit Sub
        Dim Resp As String = is_Locked_By(DataGridView2.SelectedRows(0).Cells(IDNO_Loc).Value.ToString)
        ' This is the same lock test DeleteButton_Click uses, inverted: longer than one character,
        ' or exactly "1", means another station holds the patient.
        If Resp.Trim.Length > 1 Or Resp = "1" Then
            Dim Parts As String() = Split(Resp, "|")
            MsgBox("This patient is currently in use by " + If(Parts.Length = 2, Parts(0) + vbCrLf + "Workstation : " + Parts(1), "another person") + vbCrLf + vbCrLf + "You can use the Menu 'Other... -> Reset Sharing' to remove the lock.")
            Exit Sub
        End If
        Action = "Edit"
        PatientInfo.ShowDialog()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", True)
    End Sub

    ''' <summary>Print Current: the print selection of the selected patients, from tomorrow.</summary>
    Private Sub PrintCurrent_Click(sender As Object, e As EventArgs) Handles PrintCurrent_Btn.Click, PrintCurrent_Btn2.Click, PrintToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        Dim IDs As New List(Of String)
        For Each Row As DataGridViewRow In DataGridView2.SelectedRows
            IDs.Add(Row.Cells(IDNO_Loc).Value.ToString)
        Next
        If IDs.Count = 0 Then Exit Sub
        ' Tag carries tomorrow's date and the IDs, for example "<tomorrow>:12,15" for patients 12
        ' and 15.
        PrintAll_Dialog.Tag = Format(Today.AddDays(1), "yyyy-MM-dd") & ":" & String.Join(",", IDs)
        PrintAll_Dialog.ShowDialog()
        ' The Tag is cleared after the modal dialog closes, so a later open does not see an old
        ' selection.
        PrintAll_Dialog.Tag = ""
    End Sub

    Private Sub Printall_Btn_Click(sender As Object, e As EventArgs) Handles Printall_Btn.Click
        Reset_Auto_Logoff_Timer()
        ' The empty Tag tells this path apart from Print Current's date-and-IDs Tag.
        PrintAll_Dialog.Tag = ""
        PrintAll_Dialog.ShowDialog()
    End Sub

    Private Sub Search_Click(sender As Object, e As EventArgs) Handles Search_Button.Click, SearchToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        If Search_Dlg.ShowDialog() = DialogResult.OK Then
            ' No patient found shows an empty list (no IDNO is -1).
            Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", If(Search_Dlg.Res Is Nothing OrElse Search_Dlg.Res.Length = 0, "-1", Search_Dlg.Res), False)
            Showall_button.Visible = True
        End If
    End Sub

    Private Sub Showall_button_Click(sender As Object, e As EventArgs) Handles Showall_button.Click
        Reset_Auto_Logoff_Timer()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
        Showall_button.Visible = False
    End Sub

    Private Sub Refresh_Btn_Click(sender As Object, e As EventArgs) Handles Refresh_Btn.Click
        Reset_Auto_Logoff_Timer()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", True)
        Showall_button.Visible = False
        Set_HL7_Error_Button()
    End Sub

    Private Sub Exit_Click(sender As Object, e As EventArgs) Handles Exit_Button.Click, ExitToolStripMenuItem.Click
        Close()
    End Sub

    ''' <summary>The main window's size and place are kept in MAN_CONFIG (MAIN).</summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The layout is saved only once loading has finished, only in the Normal window state, and
        ' only when the size or location differs from the stored values.
        If Form_Loaded And WindowState = FormWindowState.Normal And (Size <> Manual_Config.Main_Size Or Location <> Manual_Config.Main_Loc) Then
            Common.Save_MI_FormSize_And_Loc("MAIN", Size, Location)
        End If
    End Sub

    Private Sub PrintPatientList_Click(sender As Object, e As EventArgs) Handles PrintPatientListToolStripMenuItem1.Click
        Reset_Auto_Logoff_Timer()
        Print_Suspended.ShowDialog()
    End Sub

    Private Sub CustomExport_MenuItem_Click(sender As Object, e As EventArgs) Handles CustomExport_MenuItem.Click
        Reset_Auto_Logoff_Timer()
        Export_Dialog.ShowDialog()
    End Sub

    ''' <summary>Reset Sharing frees every patient another station left in use.</summary>
    Private Sub ResetSharing_Click(sender As Object, e As EventArgs) Handles ResetSharingToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        If MsgBox("Do you really want to remove the sharing locks of all patients ?", MsgBoxStyle.YesNo, "Reset Sharing") <> MsgBoxResult.Yes Then Exit Sub
        Dim SQL As New Global.Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' Every LOCKED value other than '0', including "N" and "user|workstation", becomes
            ' '0'. Under SQL rules, rows with a NULL LOCKED do not match and are left as they are.
            SQL.Cmd.CommandText = "UPDATE PATIENT SET LOCKED = '0' WHERE LOCKED <> '0'"
            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error resetting the sharing of patients")
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", True)
    End Sub

    ''' <summary>
    ''' Calendar: the listed patients' due dates (LAST_DISP_DATE) go to DispBatch's calendar print,
    ''' DataDir\DSPCALENDAR.TXT encrypted: "facility column|page per facility", then
    ''' "Last|First|Comments|Due|Facility|IDNO|Other" a patient.
    ''' </summary>
    Private Sub Calendar_Click(sender As Object, e As EventArgs) Handles CalendarToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        ' AndAlso skips the one-page question unless By_Facility is True, so outside that case the
        ' first line is "False|False".
        Dim By_Facility As Boolean = Not Common.Run_In_LTC_Mode AndAlso Config.Common.Facilities.Count > 0
        Dim Lines As New List(Of String) From {By_Facility.ToString & "|" &
            (By_Facility AndAlso MsgBox("Print one page per facility ?", MsgBoxStyle.YesNo, "Calendar") = MsgBoxResult.Yes).ToString}
        Dim SQL As New Global.Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT LASTNAME, FIRSTNAME, COMMENT, LAST_DISP_DATE, FACILITY_ID, IDNO, OTHER_INFO FROM PATIENT WHERE IDNO = @IDNO"
            ' Every grid row is read, not only the selected ones, with one query per row on the
            ' reused command. The parameters are cleared each time.
            For Each Row As DataGridViewRow In DataGridView2.Rows
                SQL.Cmd.Parameters.Clear()
                SQL.Cmd.Parameters.AddWithValue("@IDNO", Row.Cells(IDNO_Loc).Value.ToString)
                SQL.Rdr = SQL.Cmd.ExecuteReader
                If SQL.Rdr.Read Then
                    ' Field 3, the due date, is formatted when not NULL; a NULL gives "". The
                    ' other fields have "|" and CRLF replaced by spaces, so each patient stays one
                    ' line of exactly seven fields.
                    Lines.Add(String.Join("|", Enumerable.Range(0, 7).Select(Function(I) If(I = 3 And Not IsDBNull(SQL.Rdr(3)), Format(SQL.Rdr(3), "yyyy-MM-dd"),
                                                                                         SQL.Rdr(I).ToString.Replace("|", " ").Replace(vbCrLf, " ")))))
                End If
                SQL.Rdr.Close()
            Next
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        ' False overwrites any earlier file. The file is written even when the connection failed,
        ' holding only the header line.
        Dim W As New IO.StreamWriter(Global.Common.SQL_Cls.DataDir & "\DSPCALENDAR.TXT", False)
        ' The lines are joined and encrypted as one block.
        W.Write(Cmn_NonSQL.AES_Encrypt(String.Join(vbCrLf, Lines))) : W.Close() : W.Dispose()
    End Sub

    Private Sub Column_Select(View As String)
        Reset_Auto_Logoff_Timer()
        sColView = View
        ' On OK the layout is reloaded and the columns rebuilt before the rows are refilled, the
        ' same order as at startup.
        If SelectColumnView.ShowDialog() = DialogResult.OK Then
            Load_ManualConfig()
            Datagrid_Create(DataGridView2, Patient_Cols, "PATIENT")
            Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
        End If
    End Sub

    Private Sub MainScreen_ColSelect_Click(sender As Object, e As EventArgs) Handles MainScreen_ColSelect_ToolStripMenuItem.Click
        Column_Select("MAN INT VIEW MAIN")
    End Sub

    Private Sub PatientInfo_ColSelect_Click(sender As Object, e As EventArgs) Handles PatientInfo_ColSelect_ToolStripMenuItem.Click
        Column_Select("MAN INT VIEW MEDS")
    End Sub

    Private Sub PrintSelectionScreen_Click(sender As Object, e As EventArgs) Handles PrintSelectionScreenToolStripMenuItem.Click
        Column_Select("MAN INT VIEW PRTSEL")
    End Sub

    Private Sub ViewLogs_Click(sender As Object, e As EventArgs) Handles ViewLogsToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        If View_Log_Search_Dlg.ShowDialog() = DialogResult.OK Then
            View_Logs.IDNOS.Text = View_Log_Search_Dlg.Res
            View_Logs.ShowDialog()
        End If
    End Sub

    ''' <summary>A changed configuration (database or another station's notice) is reloaded.</summary>
    Private Sub Config_Changed(sender As Object, e As IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed, FileSystemWatcher2.Changed, FileSystemWatcher2.Created
        ' Only a count is kept here; the reload waits for the next timer tick. Several events
        ' within one tick cause a single reload.
        Event_Count += 1
    End Sub

    ''' <summary>
    ''' Each second: a pending configuration change is loaded, and with an auto-logoff delay the
    ''' program ends after that many idle minutes, the countdown showing in the last 30 seconds.
    ''' </summary>
    Private Sub Auto_Logoff_Timer_Tick(sender As Object, e As EventArgs) Handles Auto_Logoff_Timer.Tick
        If Event_Count > 0 Then
            ' The count is cleared before Load_Config, so an event raised during the reload
            ' triggers another reload on a later tick.
            Event_Count = 0
            Load_Config()
        End If
        If Config.Common.Security_Auto_Logoff > 0 Then
            ' Each tick adds one to the idle count; a delay of 0 turns the auto-logoff off.
            Auto_Timer_Count += 1
            ' Example: a delay of 5 ends the program at tick 300.
            If Auto_Timer_Count >= Config.Common.Security_Auto_Logoff * 60 Then End
            ' With a delay of 5 the countdown starts at tick 270 = (5-1)*60+30, showing 300-270 =
            ' 30 and then falling toward 1.
            If Auto_Timer_Count >= (Config.Common.Security_Auto_Logoff - 1) * 60 + 30 Then
                Auto_Logoff.Seconds.Text = (Config.Common.Security_Auto_Logoff * 60 - Auto_Timer_Count).ToString
                If Auto_Logoff.Visible = False Then Auto_Logoff.Show()
            End If
        End If
    End Sub
End Class
