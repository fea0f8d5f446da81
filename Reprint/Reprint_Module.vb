Imports Zentaza
Imports Common.Ver_5
Imports System.IO
Imports Common
Imports Common.SQL_Cls

Module Reprint_Module
    Public Action As String
    ''' <summary>
    ''' Every configuration set loaded by Load_Config. Std and Rpt are parallel lists indexed alike,
    ''' and entry 0 of each is the standard set that Load_Required_Config falls back to.
    ''' </summary>
    Public Full_Config As Common.Non_SQL.Full_Config_Struc
    ''' <summary>
    ''' The active set: Common plus one Std/Rpt pair picked from Full_Config. It is a shared module
    ''' field that Load_Required_Config swaps per patient, so later code sees the set of the last
    ''' patient line read.
    ''' </summary>
    Public Config As Common.Non_SQL.Config_Struc
    ''' <summary>
    ''' Built from the command-line arguments. It supplies the connections, the database names, the
    ''' line parsers and the request-file generators used throughout the module.
    ''' </summary>
    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_Nonsql As New Common.Non_SQL
    Public Const Pos_FileIndex As Integer = 6
    Public Const Pos_LblType As Integer = 3
    Public Const Pos_Result As Integer = 5
    Public Const POS_Tstmp As Integer = 4
    Public Const Pos_Dates As Integer = 2
    Public Const Pos_Facility As Integer = 1
    Public Const Pos_FLine As Integer = 7
    Public Const POS_Name As Integer = 0
    ''' <summary>
    ''' Set by Stop_Btn_Click and polled inside DataGrid_Load's read loop. The click is only
    ''' processed there because that loop yields with DoEvents.
    ''' </summary>
    Public Stop_Load As Boolean
    Public usrProfile As New Common.UserProfile
    ''' <summary>
    ''' Request file names, each joined to SQL_Cls.DataDir. While any of them exists,
    ''' Print_In_Progress refuses new requests. The generators here write DSPREPRINT.TXT, or
    ''' DSPORIG.TXT in the case of Generate_Tstamp_List.
    ''' </summary>
    Public Const DispOrig As String = "\DSPORIG.TXT"
    Public Const DispManual As String = "\DISPMANUAL.TXT"
    Public Const CfgPreview As String = "\CFGPREVIEW.TXT"
    Public Const DispMVR As String = "\ZENTAZA_MVR.TXT"
    Public Const DispMDC As String = "\ZENTAZA_MDC.TXT"
    Public Const DispReprint As String = "\DSPREPRINT.TXT"
    ''' <summary>
    ''' Counts ticks of the auto-logoff timer since the last user action. The handlers zero it
    ''' through Reset_Auto_Logoff_Timer.
    ''' </summary>
    Public Auto_Timer_Count As Integer = 0
    ''' <summary>
    ''' Counts Changed events raised by either watcher through Config_Changed.
    ''' Reload_Config_If_Needed consumes the count on the next logoff tick.
    ''' </summary>
    Public Event_Count As Integer = 0
    Public ColAutoSize As New List(Of DataGridViewAutoSizeColumnMode)
    ''' <summary>
    ''' Holds the result of the last Set_Facility_Info call: Fac_No is the index in
    ''' Config.Common.Facilities, or -1, and Facility_Config is that facility's config name.
    ''' </summary>
    Private Facility_Info As Common.Non_SQL.Facility_Struc
    ''' <summary>
    ''' The database the grid was last loaded from: history, or archive after an archive search. The
    ''' actions below all read DB_To_Use, so the selected rows resolve to data in the same database
    ''' they were listed from.
    ''' </summary>
    Public DB_To_Use As String = Common.History_DataBase
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    ''' <summary>
    ''' Watches the configuration database file. Config_CS_Watcher watches CFG_CHANGE* files in
    ''' Config.Common.Comm_Folder. Both feed Config_Changed, so an edit is picked up on a later
    ''' logoff tick rather than at once.
    ''' </summary>
    Public WithEvents Config_Watcher As New IO.FileSystemWatcher
    Public WithEvents Config_CS_Watcher As New IO.FileSystemWatcher

    ''' <summary>
    ''' Zeroing the count restarts the logoff countdown. Handlers call this first, so any use of the
    ''' window keeps the session alive.
    ''' </summary>
    Public Sub Reset_Auto_Logoff_Timer()
        Auto_Timer_Count = 0
    End Sub
    ''' <summary>
    ''' Only counts the event. The reload itself is left to Reload_Config_If_Needed, which runs on
    ''' the logoff timer's tick.
    ''' </summary>
    Private Sub Config_Changed(sender As Object, e As FileSystemEventArgs)
        Event_Count = Event_Count + 1
    End Sub

    Public Sub Reload_Config_If_Needed()
        ' And binds tighter than Or, so this reads (major < 10 and at least 2 events) or (major >=
        ' 10 and at least 1). A build with major version 9 waits for a second Changed event; one
        ' with major version 10 reloads after the first. The count is reset only when a reload
        ' happens.
        If My.Application.Info.Version.Major < 10 And Event_Count >= 2 Or My.Application.Info.Version.Major >= 10 And Event_Count > 0 Then
            Load_Config()
            Event_Count = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs on each tick of Reprint.Auto_Logoff_Timer. With Security_Auto_Logoff = 5, the program
    ''' ends at tick 300. From tick 270 it shows the Auto_Logoff window, counting 30, 29 and so on
    ''' down to 1. A value of 0 or less turns logoff off, because nothing is counted.
    ''' </summary>
    Public Sub Auto_Logoff_Timer_Tick()
        Reload_Config_If_Needed()
        If Config.Common.Security_Auto_Logoff > 0 Then
            Auto_Timer_Count = Auto_Timer_Count + 1
            ' End stops the whole application at once, without raising the forms' closing events.
            If Auto_Timer_Count >= Config.Common.Security_Auto_Logoff * 60 Then End
            If Auto_Timer_Count >= (Config.Common.Security_Auto_Logoff - 1) * 60 + 30 Then
                Auto_Logoff.Seconds.Text = (Config.Common.Security_Auto_Logoff * 60 - Auto_Timer_Count).ToString
                If Auto_Logoff.Visible = False Then Auto_Logoff.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads every set, then resets Config to entry 0 of Std and Rpt. Any patient-specific set
    ''' chosen earlier by Load_Required_Config is dropped until a patient line selects it again.
    ''' </summary>
    Public Sub Load_Config()
        Full_Config = Common.Exec_Load_Config(True, True, True, False)
        Config.Common = Full_Config.Common
        Config.Std = Full_Config.Std(0)
        Config.Rpt = Full_Config.Rpt(0)
    End Sub

    ''' <summary>
    ''' Sets up the Reprint form in a fixed order: config and login first, then the filters, the
    ''' file watchers and every event handler, then the timers that load the grid and run the logoff
    ''' countdown. An unauthorized user gets the form closed before the control handlers are
    ''' attached.
    ''' </summary>
    Public Sub Load_Form()
        Dim K As Size
        Load_Config()
        AddHandler Reprint.Auto_Logoff_Timer.Tick, AddressOf Auto_Logoff_Timer_Tick
        ' With security on, the user must log in for the REPRINTS function. Without it, a Public
        ' profile is authenticated instead.
        If Config.Common.Security = True Then
            usrProfile = LoginForm1.Execute_Authentification("REPRINTS", Config.Common.Security_Chars)
            If usrProfile.pUserProfile.Function_Authorized = False Then
                MsgBox("You are not authorized to this function. Please Logon with a valid userid.")
                Reprint.Close()
                Exit Sub
            End If
        Else


            usrProfile.Authenticate_User("Public", "Public", "", Config.Common)

        End If

        Reprint.Facility.Items.Clear()
        ' Index 0 is the catch-all entry. Select_Btn_Click compares the combo text against this
        ' exact string.
        Reprint.Facility.Items.Add("Any Facility")
        For I = 0 To Config.Common.Facilities.Count - 1
            Reprint.Facility.Items.Add(Config.Common.Facilities(I).Facility_ID)
        Next
        ' The default filter window runs from today through seven days ahead. Select_Btn_Click
        ' uses it as the allowed date range.
        Reprint.St_Date.Value = Today : Reprint.End_Date.Value = Today.AddDays(7)
        Reprint.Facility.SelectedIndex = 0
        Reprint.Showall_button.Visible = False
        Try
            ' The watcher is armed only if the configuration database file exists. Any error while
            ' setting it up is ignored, and the file is then simply not watched.
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\" & Common.Config_DataBase & ".DB3") = True Then
                Config_Watcher.Filter = Common.Config_DataBase & ".DB3"
                ' Mono watches nothing on a path written with "\" (DataDir's separator).
                Config_Watcher.Path = SQL_Cls.DataDir.Replace("\", IO.Path.DirectorySeparatorChar)
                Config_Watcher.EnableRaisingEvents = True
            End If
        Catch ex As Exception

        End Try
        ' Removing the handler first keeps a repeated Load_Form from attaching Config_Changed
        ' twice to this watcher, which would count each event double.
        RemoveHandler Config_CS_Watcher.Changed, AddressOf Config_Changed
        ' The CFG_CHANGE* watcher is set up only from major version 10 on. That is the same
        ' threshold at which a single event is enough to trigger a reload.
        If Config.Common.Comm_Folder.Trim.Length > 0 And My.Application.Info.Version.Major >= 10 Then
            If My.Computer.FileSystem.DirectoryExists(Config.Common.Comm_Folder) Then
                Try
                    Config_CS_Watcher.Filter = "CFG_CHANGE*"
                    Config_CS_Watcher.Path = Config.Common.Comm_Folder
                    Config_CS_Watcher.EnableRaisingEvents = True
                    AddHandler Config_CS_Watcher.Changed, AddressOf Config_Changed
                Catch ex As Exception

                End Try
            End If
        End If
        ' Every button, check box and menu item of Reprint is wired here to the handlers below.
        ' Load_Form must run once for them to work. A second run would attach each handler again,
        ' so every click would run it twice.
        AddHandler Reprint.Serial_Srch.Click, AddressOf Serial_Search_Click
        AddHandler Reprint.Clr_Btn.Click, AddressOf Clr_Btn_Click
        AddHandler Reprint.Select_Btn.Click, AddressOf Select_Btn_Click
        AddHandler Reprint.MDC_Button.Click, AddressOf MDC_Button_Click
        AddHandler Reprint.POS_Button.Click, AddressOf POS_Button_Click
        AddHandler Reprint.QOH.Click, AddressOf QOH_Button_Click
        AddHandler Reprint.P_Profile_Btn.Click, AddressOf Profile_Button_Click
        AddHandler Reprint.GenerateEMPTYMARToolStripMenuItem.Click, AddressOf GenerateEmptyMARToolStripMenuItem_Click
        AddHandler Reprint.DataGridView2.KeyPress, AddressOf DataGridView2_KeyPress
        AddHandler Reprint.Showall_button.Click, AddressOf Showall_button_Click
        AddHandler Reprint.Search_Button.Click, AddressOf Search_Button_Click
        AddHandler Reprint.DataGridView2.SelectionChanged, AddressOf DataGridView2_SelectionChanged
        AddHandler Reprint.Exit_Button.Click, AddressOf Exit_Button_Click
        AddHandler Reprint.Printall_Btn.Click, AddressOf Printall_Btn_Click
        AddHandler Reprint.Refresh_Button.Click, AddressOf Refresh_Button_Click
        AddHandler Reprint.MVR_Button.Click, AddressOf MVR_Button_Click
        AddHandler Reprint.MAR_Button.Click, AddressOf MAR_Button_Click
        AddHandler Reprint.MOR_Button.Click, AddressOf MOR_Button_Click
        AddHandler Reprint.SN_List_Btn.Click, AddressOf SerialNumberListToolStripMenuItem_Click
        ' Hovering over the tab strip opens the print panel. Clicking it toggles the panel between
        ' open and closed.
        AddHandler Reprint.TabControl1.MouseHover, AddressOf PrintPanel_Open
        AddHandler Reprint.TabControl1.Click, AddressOf PrintPanel_Click
        AddHandler Reprint.RXList_Button.Click, AddressOf RXList_Button_Click
        AddHandler Reprint.CSMDR_Button.Click, AddressOf CSMDR_Button_Click
        AddHandler Reprint.Ctrl_Drug_Button.Click, AddressOf Ctrl_Drug_Report_Click
        AddHandler Reprint.Hdr_Button.Click, AddressOf Header_Button_Click
        AddHandler Reprint.STD_Select.CheckedChanged, AddressOf STD_CheckedChanged
        AddHandler Reprint.MAR_Select.CheckedChanged, AddressOf MAR_Select_CheckedChanged
        AddHandler Reprint.MOR_Select.CheckedChanged, AddressOf MOR_Select_CheckedChanged
        AddHandler Reprint.Pos_Select.CheckedChanged, AddressOf POS_Select_CheckedChanged
        AddHandler Reprint.QOH_Select.CheckedChanged, AddressOf QOH_Select_CheckedChanged
        AddHandler Reprint.P_Profile_Select.CheckedChanged, AddressOf P_PRof_Select_CheckedChanged
        AddHandler Reprint.RxList_Select.CheckedChanged, AddressOf Rxlist_Select_CheckedChanged
        AddHandler Reprint.MDC_Select.Click, AddressOf MDC_Select_Click
        AddHandler Reprint.MVR_Select.Click, AddressOf MVR_Select_Click
        AddHandler Reprint.CtrlDrug_Select.Click, AddressOf CtrlDrug_Select_Click
        AddHandler Reprint.CSMDR_Select.Click, AddressOf CSMDR_Select_Click
        AddHandler Reprint.Timer1.Tick, AddressOf Timer1_Tick
        AddHandler Reprint.Stop_Btn.Click, AddressOf Stop_Btn_Click
        AddHandler Reprint.ReprintListToolStripMenuItem.Click, AddressOf ReprintListToolStripMenuItem_Click
        AddHandler Reprint.SizeChanged, AddressOf Reprint_SizeChanged
        AddHandler Reprint.RemoveEntryToolStripMenuItem.Click, AddressOf RemoveEntryToolStripMenuItem_Click
        AddHandler Reprint.ConsultArchiveToolStripMenuItem.Click, AddressOf ConsultArchiveToolStripMenuItem_Click
        AddHandler Config_Watcher.Changed, AddressOf Config_Changed
        ' Timer1's first tick does the initial grid load, which runs after Load_Form has returned
        ' and the message loop is running.
        Reprint.Timer1.Enabled = True
        ' Growing the width by one pixel raises SizeChanged. Reprint_SizeChanged, attached above,
        ' then lays out the grid and panel for the current size.
        K = Reprint.Size
        K.Width = K.Width + 1
        Reprint.Size = K
        Reprint.Auto_Logoff_Timer.Start()
    End Sub
    ''' <summary>
    ''' Search_Dlg.Res is a SQL tail appended after the column list, so it must hold the FROM and
    ''' WHERE part and name the table carrying CALL_TSTMP as T1. A non-empty Res also switches
    ''' DB_To_Use to the archive database. The menu item stays disabled while the dialog is open.
    ''' </summary>
    Private Sub ConsultArchiveToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Reprint.ConsultArchiveToolStripMenuItem.Enabled = False
        If Search_Dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            DataGrid_Load("", "", "", Search_Dlg.Res)
        End If
        Reprint.ConsultArchiveToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills DataGridView2 from the history or archive tables. The first non-empty argument picks
    ''' the query: Archive_Search, otherwise no filter at all (every STD/PRN print), otherwise Srch
    ''' on name or facility, then Serno through HIST_SERIAL, then PC_Name on CALLER. Afterwards the
    ''' per-label check boxes are cleared, the print panel is reopened and the rows are sorted by
    ''' Prt_Date, newest first.
    ''' </summary>
    Public Sub DataGrid_Load(Optional Srch As String = "", Optional Serno As String = "", Optional PC_Name As String = "", Optional Archive_Search As String = "")
        ' Conn1 holds the main reader open for the whole loop. The total count and the per-row
        ' page checks therefore run on Conn2, and the label-type count on Conn3. If any of the
        ' three fails to open, nothing is loaded.
        Dim SQL_Conn1 As New SQL_Cls.SQL_Connectors(1)
        Dim SQL_Conn2 As New SQL_Cls.SQL_Connectors(1)
        Dim SQL_Conn3 As New SQL_Cls.SQL_Connectors(1)
        Dim CSTM As String
        Dim Nbr_Pages As Integer
        Dim Titl As String
        Dim Cmp_Titl As String = ""
        Dim Nbre As Integer
        Dim Ndx As Integer

        Titl = ""
        Reprint.DataGridView2.Rows.Clear()
        ' Lets the cleared grid repaint before the queries start.
        Common.DoEvents()
        Stop_Load = False

        If Archive_Search.Length > 0 Then
            ' DB_To_Use keeps this choice for every later action on the loaded rows.
            DB_To_Use = Common.Archive_DataBase
        Else
            DB_To_Use = Common.History_DataBase
        End If
        If Common.OpenConnection2(SQL_Conn1.Conn, DB_To_Use, True, True) = True And
            Common.OpenConnection2(SQL_Conn2.Conn, DB_To_Use, True, True) = True And
            Common.OpenConnection2(SQL_Conn3.Conn, DB_To_Use, True, True) = True Then
            ' Callers such as the serial search and the QR search pass Nothing for Srch.
            If Srch Is Nothing Then Srch = ""
            If Serno Is Nothing Then Serno = ""
            If Archive_Search.Trim.Length > 0 Then
                SQL_Conn1.Cmd.CommandText = "SELECT NAME, DATERANGE, LABEL_TYPE, RESULT, T1.CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                SQL_Conn1.Cmd.CommandText += Archive_Search
                SQL_Conn1.Cmd.CommandText += " ORDER BY T1.CALL_TSTMP DESC"
                SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) " & Archive_Search
            ElseIf Srch.Length = 0 And Serno.Length = 0 And PC_Name.Length = 0 Then
                SQL_Conn1.Cmd.CommandText = "SELECT NAME, DATERANGE, LABEL_TYPE, RESULT, CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                SQL_Conn1.Cmd.CommandText += "FROM HISTORY "
                SQL_Conn1.Cmd.CommandText += "WHERE LABEL_TYPE IN ('STD','PRN') "
                SQL_Conn1.Cmd.CommandText += " ORDER BY CALL_TSTMP DESC"
                SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY "
            ElseIf Srch.Length > 0 Then
                SQL_Conn1.Cmd.CommandText = "SELECT NAME, DATERANGE,LABEL_TYPE, RESULT, CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                SQL_Conn1.Cmd.CommandText += "FROM HISTORY "
                ' Matching is on upper-cased text inside wildcards, so "smi" finds rows whose NAME
                ' or FACILITY contains SMI. Doubling the quotes keeps an apostrophe in the search
                ' text inside the SQL literal.
                SQL_Conn1.Cmd.CommandText += " WHERE( NAME LIKE '%" + Srch.Trim.ToUpper.Replace("'", "''") + "%' or "
                SQL_Conn1.Cmd.CommandText += "       FACILITY LIKE '%" + Srch.Trim.ToUpper.Replace("'", "''") + "%')"
                SQL_Conn1.Cmd.CommandText += " ORDER BY CALL_TSTMP DESC"
                SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY "
                SQL_Conn2.Cmd.CommandText += " WHERE ( NAME LIKE '%" + Srch.Trim.ToUpper.Replace("'", "''") + "%' or "
                SQL_Conn2.Cmd.CommandText += "         FACILITY LIKE '%" + Srch.Trim.ToUpper.Replace("'", "''") + "%')"
            ElseIf Serno.Length > 0 Then
                ' DISTINCT is needed because one print can have several matching serials in
                ' HIST_SERIAL. Without it, the joined history row would be repeated once per
                ' serial.
                SQL_Conn1.Cmd.CommandText = "SELECT DISTINCT NAME, DATERANGE, LABEL_TYPE, RESULT, T1.CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                SQL_Conn1.Cmd.CommandText += " FROM HISTORY T1, HIST_SERIAL T2"
                SQL_Conn1.Cmd.CommandText += " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                SQL_Conn1.Cmd.CommandText += " T2.SERIAL LIKE '%" + Serno.Trim.ToUpper.Replace("'", "''") + "%'"
                SQL_Conn1.Cmd.CommandText += " ORDER BY T1.CALL_TSTMP DESC"
                SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY T1, HIST_SERIAL T2 "
                SQL_Conn2.Cmd.CommandText += " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP "
                SQL_Conn2.Cmd.CommandText += " AND T2.SERIAL LIKE '%" + Serno.Trim.ToUpper.Replace("'", "''") + "%'"
            ElseIf PC_Name.Length > 0 Then
                SQL_Conn1.Cmd.CommandText = "SELECT NAME, DATERANGE, LABEL_TYPE, RESULT, CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                SQL_Conn1.Cmd.CommandText += "FROM HISTORY "
                SQL_Conn1.Cmd.CommandText += "WHERE LABEL_TYPE IN ('STD','PRN') AND CALLER = '" + PC_Name.Replace("'", "''") + "'"
                SQL_Conn1.Cmd.CommandText += " ORDER BY CALL_TSTMP DESC"
                SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY WHERE LABEL_TYPE IN ('STD','PRN') AND CALLER = @PC_Name"
                SQL_Conn2.Cmd.Parameters.AddWithValue("@PC_Name", PC_Name)
            End If
            ' If the count query fails, Nbre is set to 1. The ratio below then reaches 100 on the
            ' first row, and Math.Min keeps the bar at 100.
            Nbre = 0
            Try
                Nbre = SQL_Conn2.Cmd.ExecuteScalar
            Catch
                Nbre = 1
            End Try

            Ndx = 0
            Reprint.ProgressBar1.Value = 0
            Reprint.ProgressBar1.Visible = True
            Reprint.GroupBox1.Visible = False
            Reprint.Stop_Btn.Visible = True
            Reprint.Progress_Date.Visible = True
            Try
                Common.DoEvents()
                ' The whole read loop sits inside the Try. A failure ends the loop but keeps the
                ' rows already added, and the connections are still closed below.
                SQL_Conn1.Rdr = SQL_Conn1.Cmd.ExecuteReader
                While SQL_Conn1.Rdr.Read
                    Ndx = Ndx + 1
                    ' The bar, the date label and DoEvents are updated only when the whole
                    ' percentage grows. With Nbre = 400, rows 1 and 2 give 0 (0.25 and 0.5 both
                    ' round to 0) and row 3 gives 1 (0.75 rounds up). So about a hundred refreshes
                    ' happen, however many rows there are.
                    If CInt(Ndx / Nbre * 100) > Reprint.ProgressBar1.Value Then
                        Reprint.ProgressBar1.Value = Math.Min(CInt(Ndx / Nbre * 100), 100)
                        ' Column 4 is CALL_TSTMP. The first 10 characters of the formatted
                        ' timestamp show how far back the load has reached.
                        Reprint.Progress_Date.Text = "Loaded until : " + Common.Return_TimeStamp(SQL_Conn1.Rdr, 4).Substring(0, 10)
                        Common.DoEvents()
                    End If
                    ' This check follows the DoEvents above, so a Stop click takes effect at the
                    ' next row. Rows already added stay in the grid.
                    If Stop_Load Then Exit While
                    ' Rows arrive newest first. Consecutive rows with the same name, date range
                    ' and file name collapse into one grid row, the newest. For example, an STD
                    ' and a PRN print of the same file show once.
                    Cmp_Titl = SQL_Conn1.Rdr.Item(0).ToString + SQL_Conn1.Rdr.Item(1).ToString + SQL_Conn1.Rdr.Item(5).ToString
                    If Cmp_Titl <> Titl Then  'Only one occurrence per file per patient
                        CSTM = Common.Return_TimeStamp(SQL_Conn1.Rdr, 4)
                        SQL_Conn3.Cmd.CommandText = "SELECT COUNT(DISTINCT LABEL_TYPE) "
                        SQL_Conn3.Cmd.CommandText += "FROM HISTORY "
                        SQL_Conn3.Cmd.CommandText += "WHERE LABEL_TYPE IN ('STD','PRN') AND FILENAME = '" + SQL_Conn1.Rdr.Item(5).ToString.Replace("'", "''") + "' "
                        SQL_Conn3.Cmd.CommandText += " AND NAME = '" + SQL_Conn1.Rdr.Item(0).ToString.Replace("'", "''") + "' "
                        Dim Labtyp As String
                        ' Counts the distinct STD/PRN label types stored for this file and
                        ' patient. A count of exactly 1 keeps this row's own label type; any other
                        ' count shows "STD + PRN".
                        If SQL_Conn3.Cmd.ExecuteScalar = 1 Then
                            Labtyp = SQL_Conn1.Rdr.Item(2).ToString
                        Else
                            Labtyp = "STD + PRN"
                        End If
                        ' This cell order is what the Pos_ constants and every Cells(n) index in
                        ' the module rely on.
                        Reprint.DataGridView2.Rows.Add(
                                        {
                                        SQL_Conn1.Rdr.Item(0).ToString,
                                        SQL_Conn1.Rdr.Item(7).ToString,
                                        SQL_Conn1.Rdr.Item(1).ToString,
                                         Labtyp,
                                        CSTM,
                                         SQL_Conn1.Rdr.Item(3).ToString,
                                        SQL_Conn1.Rdr.Item(5).ToString,
                                        SQL_Conn1.Rdr.Item(6).ToString})
                        ' The row colour marks incomplete data for Set_Buttons. With no
                        ' HIST_DETAIL rows the row turns LightYellow, which hides the header, MVR
                        ' and MDC prints. With details present but no paper size or no
                        ' HIST_PRINTOUT row it turns LightGoldenrodYellow, which disables the
                        ' whole-file STD reprint and forces per-medication STD selection.
                        SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_DETAIL WHERE CALL_TSTMP = '" + CSTM + "'"
                        Nbr_Pages = SQL_Conn2.Cmd.ExecuteScalar()
                        If Nbr_Pages = 0 Then
                            Reprint.DataGridView2.Rows(Reprint.DataGridView2.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow
                        Else
                            SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY WHERE CALL_TSTMP = '" + CSTM + "' AND PAPERSIZE <> ''"
                            Dim Nbr_Size As Integer = SQL_Conn2.Cmd.ExecuteScalar()
                            SQL_Conn2.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_PRINTOUT WHERE CALL_TSTMP = '" + CSTM + "' "
                            Dim Nbr_Pr As Integer = SQL_Conn2.Cmd.ExecuteScalar()
                            If Nbr_Size = 0 Or Nbr_Pr = 0 Then
                                Reprint.DataGridView2.Rows(Reprint.DataGridView2.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                            End If

                        End If
                        ' Titl changes only when a row is added, so it always holds the key of the
                        ' last row shown.
                        Titl = Cmp_Titl
                    End If
                End While
                SQL_Conn1.Rdr.Close()
            Catch ex As Exception
                MsgBox("Error Reading History.  Call Zentaza-USA" & vbCrLf & "MSg:" & ex.Message)
            End Try
            SQL_Conn1.Conn.Close()
            SQL_Conn2.Conn.Close()
            SQL_Conn3.Conn.Close()
        End If
        SQL_Conn1.Dispose()
        SQL_Conn2.Dispose()
        SQL_Conn3.Dispose()
        ' The progress controls are hidden and the filter group restored whether or not the load
        ' succeeded.
        Reprint.ProgressBar1.Visible = False
        Reprint.Progress_Date.Visible = False
        Reprint.Stop_Btn.Visible = False
        Reprint.GroupBox1.Visible = True
        ' Unchecking these puts each print back into whole-file (ALL) mode. Each change raises
        ' that box's CheckedChanged handler, which updates its look.
        Reprint.STD_Select.Checked = False
        Reprint.MAR_Select.Checked = False : Reprint.MOR_Select.Checked = False
        Reprint.Pos_Select.Checked = False : Reprint.P_Profile_Select.Checked = False : Reprint.RxList_Select.Checked = False
        Reprint.QOH_Select.Checked = False
        PrintPanel_Open(Reprint, Nothing)
        Reprint.DataGridView2.Sort(Reprint.Prt_Date, System.ComponentModel.ListSortDirection.Descending)
    End Sub
    ''' <summary>
    ''' An entry in Select_Btn_Click's list. name is the label type followed by the patient name; it
    ''' is the key that limits the selection to one row per pair. Date1 keeps the row's start date
    ''' as yyyyMMdd.
    ''' </summary>
    Public Structure Sel_Struc
        Public name As String
        Public Date1 As String
    End Structure

    Public Sub Generate_Original_File(What As String)
        Dim FileName As String
        Dim Line_Content As String
        Dim Line As New List(Of String)
        Dim SQL_Conn1 As New SQL_Cls.SQL_Connectors(1)
        ' F_Line_Read means the current F line belongs to the selected patient, so the M lines
        ' that follow are taken. is_PRN means at least one M line was added since the last header
        ' trio.
        Dim F_Line_Read As Boolean = False
        Dim F_Line As Common.Non_SQL.F_Line_Struc
        Dim M_Line_analysed As Common.Non_SQL.M_Line_Struc
        Dim is_PRN As Boolean = False

        If Common.OpenConnection2(SQL_Conn1.Conn, DB_To_Use, True, True) = True Then
            For DG_Line_INDEX = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                SQL_Conn1.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                ' The DATA <> '' filter guarantees that Substring(0, 1) below always has a
                ' character to read.
                SQL_Conn1.Cmd.CommandText += " WHERE T1.FILE_SEQ = T2.FILE_SEQ  AND DATA <> ''"
                SQL_Conn1.Cmd.CommandText += "  AND  T1.FILENAME = '" + Reprint.DataGridView2.SelectedRows(DG_Line_INDEX).Cells(6).Value.ToString.Replace("'", "''") + "'"
                SQL_Conn1.Cmd.CommandText += " ORDER BY SEQ"

                SQL_Conn1.Rdr = SQL_Conn1.Cmd.ExecuteReader
                While SQL_Conn1.Rdr.Read
                    Line_Content = SQL_Conn1.Rdr(0)
                    If Line_Content.Substring(0, 1).ToUpper = "F" Then
                        F_Line_Read = False
                        If is_PRN = False And Line.Count > 0 Then
                            If Line(Line.Count - 1).StartsWith("I") Then      ' the patient's F, T and I lines, no M line after them
                                Line.RemoveAt(Line.Count - 1)
                                Line.RemoveAt(Line.Count - 1)
                                Line.RemoveAt(Line.Count - 1)
                            End If
                        End If
                        is_PRN = False
                        ' The leading F is stripped before parsing. The name is compared as LAST,
                        ' FIRST in capitals, which is the form of the grid's name column.
                        F_Line = Common.Read_F_Line(Line_Content.Substring(1, Line_Content.Length - 1), False, 0)
                        If F_Line.LastName.ToUpper + ", " + F_Line.FirstName.ToUpper = Reprint.DataGridView2.SelectedRows(DG_Line_INDEX).Cells(0).Value.ToString Then
                            ' Switches Config to this patient's Std/Rpt set. Read_M_Line's
                            ' Force_Db_Desc flag and the CDR level below both read from it.
                            Load_Required_Config(F_Line)
                            Line.Add(Reprint.DataGridView2.SelectedRows(DG_Line_INDEX).Cells(7).Value.ToString)
                            Line.Add("T " + What)
                            Line.Add("I" + Reprint.DataGridView2.SelectedRows(DG_Line_INDEX).Cells(6).Value.ToString + "|" + Common.Return_TimeStamp(Reprint.DataGridView2.SelectedRows(DG_Line_INDEX).Cells(4).Value.ToString))
                            F_Line_Read = True
                        End If
                    ElseIf Line_Content.Substring(0, 1) = "M" And F_Line_Read = True Then
                        M_Line_analysed = Common.Read_M_Line(Line_Content, Config.Std.Force_Db_Desc)
                        ' And binds tighter than Or, so a line is kept when What is not CDR, or
                        ' when it is CDR and the med passes the CSA check.
                        If What = "CDR" And Cmn_Nonsql.CDR_Valid_Controlled_Med(Config.Rpt.CtrlDrug_CSA_Level, M_Line_analysed.CSA_Schedule) = True Or What <> "CDR" Then
                            Line.Add(Line_Content)
                            is_PRN = True
                        End If
                    End If
                End While
                SQL_Conn1.Rdr.Close()
                ' Repeats the trailing check after the file's last line, because no further F line
                ' arrives to trigger it.
                If is_PRN = False And Line.Count > 0 Then
                    If Line(Line.Count - 1).StartsWith("I") Then      ' the patient's F, T and I lines, no M line after them
                        Line.RemoveAt(Line.Count - 1)
                        Line.RemoveAt(Line.Count - 1)
                        Line.RemoveAt(Line.Count - 1)
                    End If
                End If

            Next
            SQL_Conn1.Conn.Close()
        End If
        ' Lines from every selected row go into one file. If nothing was collected, no file is
        ' written and the message says why.
        If Line.Count > 0 Then
            FileName = SQL_Cls.DataDir + DispReprint
            Dim F As StreamWriter = New StreamWriter(FileName, False)
            Dim Ln As String = ""
            For i = 0 To Line.Count - 1
                Ln += Line(i) + vbCrLf
            Next
            ' The whole text is encrypted as one block. The file's existence then makes
            ' Print_In_Progress refuse new requests.
            F.Write(Cmn_Nonsql.AES_Encrypt(Ln.TrimEnd(vbCrLf))) : F.Close() : F.Dispose() : Line.Clear()
        Else
            If What = "CDR" Then
                MsgBox("No Controlled Meds in the Selection")
            Else
                MsgBox("No Records found")
            End If
        End If
        SQL_Conn1.Dispose()
    End Sub
    ''' <summary>
    ''' Passes one entry per selected row to Common.MDC_File_Generate, with DSPREPRINT.TXT as the
    ''' target. Each entry holds the file name, the F line and the ALL/STD/PRN mode cycled by
    ''' MDC_Select.
    ''' </summary>
    Public Sub MDC_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Dim MDCL As New List(Of Common.Non_SQL.MDC_Gen_Struc)
        Dim MDCD As Common.Non_SQL.MDC_Gen_Struc
        Dim Ndx As Integer
        If Print_In_Progress() = True Then Exit Sub
        For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            MDCD.File = Reprint.DataGridView2.SelectedRows(Ndx).Cells(6).Value.ToString
            MDCD.Fline = Reprint.DataGridView2.SelectedRows(Ndx).Cells(7).Value.ToString
            MDCD.Label_Type = Reprint.MDC_Select.Text
            MDCL.Add(MDCD)
        Next
        Common.MDC_File_Generate(MDCL, Config, DB_To_Use, SQL_Cls.DataDir + DispReprint)
    End Sub

    ''' <summary>
    ''' Tells new-format F lines from old ones for MVR_Button_Click. The Get_Info calls follow the
    ''' field layout of an F line, with the reserved slots and the CRC read into R. Only the field
    ''' after the CRC, stored in F.Guid, decides the result: 10 or more characters after trimming
    ''' means a GUID is present.
    ''' </summary>
    Public Function F_Line_Has_Guid(RText As String) As Boolean
        Dim Start As Date = Now
        Dim F As Common.Non_SQL.F_Line_Struc = Cmn_Nonsql.Reset_F_Line
        Dim R As String
        Common.Get_Info(RText, F.FileNo, -1)
        Common.Get_Info(RText, F.LastName, -1)
        Common.Get_Info(RText, F.FirstName, -1)
        Common.Get_Info(RText, F.BirthName, -1)

        Common.Get_Info(RText, F.BirthDate, -1)
        Common.Get_Info(RText, F.Adr1, -1)
        Common.Get_Info(RText, F.Adr2, -1)
        Common.Get_Info(RText, F.City, -1)
        Common.Get_Info(RText, F.State, -1)
        Common.Get_Info(RText, F.Zip, -1)
        Common.Get_Info(RText, F.Phone, -1)
        Common.Get_Info(RText, R, -1)   '- Reserved
        Common.Get_Info(RText, R, -1)
        Common.Get_Info(RText, F.Language, -1)
        Common.Get_Info(RText, F.Location, -1)
        Common.Get_Info(RText, F.Facility, -1)
        Common.Get_Info(RText, F.Allergies, -1)
        Common.Get_Info(RText, F.Diagnosis, -1)
        Common.Get_Info(RText, F.Other, -1)
        Common.Get_Info(RText, F.Gender, -1)
        Common.Get_Info(RText, F.Patient_Doctor, -1)
        Common.Get_Info(RText, F.Custom_Intake_Times, -1)
        Common.Get_Info(RText, F.Custom_Print_Set, -1)
        Common.Get_Info(RText, F.AM_Receive_Time, -1)
        Common.Get_Info(RText, F.PM_Receive_Time, -1)
        Common.Get_Info(RText, F.SP_Receive_Time, -1)
        Common.Get_Info(RText, F.HS_Receive_Time, -1)
        Common.Get_Info(RText, R, -1)   '- Reserved
        Common.Get_Info(RText, F.Specific_Config, -1)
        Common.Get_Info(RText, R, -1)
        Common.Get_Info(RText, R, -1)   '- Reserved
        Common.Get_Info(RText, R, -1)   '- Reserved
        Common.Get_Info(RText, F.Comments, -1)
        Common.Get_Info(RText, R, -1)   '- CRC
        Common.Get_Info(RText, F.Guid, -1)
        If F.Guid.Trim.Length >= 10 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A comma directly before PRN, in any letter case, marks the line. A line containing ",prn"
    ''' counts; PRN without a comma right before it does not.
    ''' </summary>
    Public Function Contient_PRN(L As String) As Boolean
        If L.ToUpper.Contains(",PRN") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lets the user pick single medications before reprinting by building Med_Selection's tree.
    ''' There is one parent per selected row, tagged PATIENT###P###&lt;F line&gt;###file. Each
    ''' accepted M line becomes a child tagged PRN### or REG### plus the raw line and its sent
    ''' timestamp, and PRN lines are shown in Bisque. The dialog opens only if at least one patient
    ''' has a med.
    ''' </summary>
    Public Sub Do_Original_Med_Selection(What As String)
        Dim PRN As Boolean = False
        Dim Med_Name As String = ""
        Dim SQLConn As New SQL_Cls.SQL_Connectors(1)
        Dim Data_On_Page As Integer = 0
        Dim R_Text As String
        Dim Sent_Timestamp As String = ""
        Dim Node_List() As TreeNode
        Dim Pos As Integer
        Dim Parent_Node As TreeNode

        Reset_Auto_Logoff_Timer()
        Med_Selection.TreeView1.Nodes.Clear()
        PRN = False
        Med_Selection.Print_Type.Text = What
        If Common.OpenConnection2(SQLConn.Conn, DB_To_Use, True, True) = True Then
            For Dg_Line_Index = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                Data_On_Page = 0
                ' This count includes empty lines and covers every patient in the file. It is
                ' therefore an upper bound on the med nodes, which is how Node_List is sized.
                SQLConn.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                SQLConn.Cmd.CommandText += " WHERE T1.FILE_SEQ = T2.FILE_SEQ "
                SQLConn.Cmd.CommandText += "  AND  T1.FILENAME = '" + Reprint.DataGridView2.SelectedRows(Dg_Line_Index).Cells(6).Value.ToString.Replace("'", "''") + "'"
                Data_On_Page = SQLConn.Cmd.ExecuteScalar
                If Data_On_Page > 0 Then
                    ReDim Node_List(Data_On_Page - 1) : Pos = 0
                    SQLConn.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                    SQLConn.Cmd.CommandText += " WHERE T1.FILE_SEQ = T2.FILE_SEQ  AND DATA <> ''"
                    SQLConn.Cmd.CommandText += "  AND  T1.FILENAME = '" + Reprint.DataGridView2.SelectedRows(Dg_Line_Index).Cells(6).Value.ToString.Replace("'", "''") + "'"
                    SQLConn.Cmd.CommandText += " ORDER BY SEQ"
                    SQLConn.Rdr = SQLConn.Cmd.ExecuteReader
                    While SQLConn.Rdr.Read
                        Sent_Timestamp = Common.Return_TimeStamp(Reprint.DataGridView2.SelectedRows(Dg_Line_Index).Cells(4).Value.ToString)
                        R_Text = SQLConn.Rdr(0)
                        ' Here PRN means the current F line belongs to the selected patient, not
                        ' that a med is PRN. The whole line, F included, goes to Read_F_Line and
                        ' into the parent's tag.
                        If R_Text.Substring(0, 1).ToUpper = "F" Then
                            PRN = False
                            Dim F As Common.Non_SQL.F_Line_Struc = Common.Read_F_Line(R_Text, False, 0)
                            If F.LastName.ToUpper + ", " + F.FirstName.ToUpper = Reprint.DataGridView2.SelectedRows(Dg_Line_Index).Cells(0).Value.ToString Then
                                Load_Required_Config(F)
                                Med_Name = "P###"
                                Med_Name += R_Text
                                Load_Required_Config(F)
                                PRN = True
                            End If
                        ElseIf R_Text.Substring(0, 1) = "M" And PRN = True Then
                            ' Fields used: 1 is the name, 2 the value shown between name and
                            ' description, 3 the description, and 8 the code passed to Read_NDC.
                            Dim M() As String = Split(R_Text, ",")
                            Dim Add_Entry As Boolean = True
                            ' The Read_NDC lookup runs only when the name or description is blank,
                            ' or for CDR, where its CSA schedule is needed. Found values replace
                            ' the blank fields.
                            If M(1).Trim.Length = 0 Or M(3).Trim.Length = 0 Or What = "CDR" Then
                                Dim D As Common.Non_SQL.NDCData_Struc = Common.Read_NDC(M(8).Trim)
                                If D.Name.Trim.Length > 0 Then M(1) = D.Name
                                If D.Desc.Trim.Length > 0 Then M(3) = D.Desc
                                If What = "CDR" Then
                                    If Not Cmn_Nonsql.CDR_Valid_Controlled_Med(Config.Rpt.CtrlDrug_CSA_Level, D.CSA_Schedule) Then
                                        Add_Entry = False
                                    End If
                                End If
                            End If
                            If Add_Entry Then
                                ' The node text is fields 1, 2 and 3 joined with commas. The tag
                                ' keeps the full raw line for the dialog to use.
                                Node_List(Pos) = New TreeNode(M(1).ToString + ", " + M(2).ToString + ", " + M(3).ToString)
                                If Contient_PRN(R_Text) Then
                                    Node_List(Pos).Tag = "PRN###" + R_Text + "###" + Sent_Timestamp
                                    Node_List(Pos).BackColor = Color.Bisque
                                Else
                                    Node_List(Pos).Tag = "REG###" + R_Text + "###" + Sent_Timestamp
                                    Node_List(Pos).BackColor = Color.White
                                End If
                                Pos = Pos + 1
                            End If
                        End If
                    End While
                    SQLConn.Rdr.Close()
                    ' Shrinks the array to the nodes filled. With none, Pos - 1 is -1 and the
                    ' array becomes empty, so no parent node is added for that row.
                    ReDim Preserve Node_List(Pos - 1)
                    If Node_List.Count > 0 Then
                        Parent_Node = New TreeNode(Reprint.DataGridView2.SelectedRows(Dg_Line_Index).Cells(0).Value.ToString, Node_List)
                        Parent_Node.Tag = "PATIENT###" + Med_Name + "###" + Reprint.DataGridView2.SelectedRows(Dg_Line_Index).Cells(6).Value.ToString
                        Med_Selection.TreeView1.Nodes.Add(Parent_Node)
                    End If
                    End If
            Next    'Dg_Line_Index
            SQLConn.Conn.Close()
        End If
        If Med_Selection.TreeView1.Nodes.Count > 0 Then
        Med_Selection.TreeView1.ExpandAll()
        Med_Selection.ShowDialog()
        End If
        SQLConn.Dispose()
    End Sub

    ''' <summary>
    ''' A checked box, shown as an image, means the user picks medications in Med_Selection.
    ''' Unchecked, shown as ALL, means the whole file is reprinted. The report buttons below follow
    ''' the same rule.
    ''' </summary>
    Public Sub POS_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.Pos_Select.Checked = True Then
            Do_Original_Med_Selection("POS")
        Else
            Generate_Original_File("POS")
        End If
    End Sub
    Public Sub QOH_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.QOH_Select.Checked = True Then
            Do_Original_Med_Selection("QOH")
        Else
            Generate_Original_File("QOH")
        End If

    End Sub

    ''' <summary>
    ''' Writes a blank-MAR request. The file's P lines are copied, and each selected patient's F
    ''' line is followed by "T BLANK_M7" and that patient's M lines. Other patients' M lines are
    ''' skipped, because Fline_Found drops to False at their F line. The file is written even when
    ''' nothing was collected.
    ''' </summary>
    Public Sub GenerateEmptyMARToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim SQLConn As New SQL_Cls.SQL_Connectors(1)
        Dim F As Common.Non_SQL.F_Line_Struc
        Dim Fline_Found As Boolean
        Dim R_Text As String
        Dim Line_Details As String = ""
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then SQLConn.Dispose() : Exit Sub
        If Common.OpenConnection2(SQLConn.Conn, DB_To_Use, True, True) = True Then
            For RecNum = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                Fline_Found = False
                SQLConn.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                SQLConn.Cmd.CommandText += " WHERE T1.FILE_SEQ = T2.FILE_SEQ "
                SQLConn.Cmd.CommandText += "  AND  T1.FILENAME = '" + Reprint.DataGridView2.SelectedRows(RecNum).Cells(6).Value.ToString.Replace("'", "''") + "'"
                SQLConn.Cmd.CommandText += " ORDER BY SEQ"
                SQLConn.Rdr = SQLConn.Cmd.ExecuteReader
                While SQLConn.Rdr.Read
                    R_Text = SQLConn.Rdr(0).ToString
                    ' Unlike the other readers, this query keeps empty DATA rows, so blank lines
                    ' are skipped here before Substring(0, 1) is called.
                    If R_Text.Trim.Length > 0 Then
                        If R_Text.Substring(0, 1) = "P" Then
                            Line_Details += R_Text + vbCrLf
                        ElseIf R_Text.Substring(0, 1).ToUpper = "F" Then
                            F = Common.Read_F_Line(R_Text.Substring(1, R_Text.Length - 1), False, 0)
                            If F.LastName.ToUpper + ", " + F.FirstName.ToUpper = Reprint.DataGridView2.SelectedRows(RecNum).Cells(0).Value.ToString Then
                                ' Rebuilds the line with a capital F, since the test above also
                                ' accepted a lower-case f.
                                R_Text = "F" + R_Text.Substring(1, R_Text.Length - 1)
                                Line_Details += R_Text + vbCrLf
                                Line_Details += "T BLANK_M7" + vbCrLf
                                Fline_Found = True
                            Else
                                Fline_Found = False
                            End If
                        ElseIf R_Text.Substring(0, 1) = "M" Then
                            If Fline_Found = True Then
                                Line_Details += R_Text + vbCrLf
                            End If
                        End If
                    End If
                End While
                SQLConn.Rdr.Close()
            Next RecNum
            SQLConn.Conn.Close()
        End If

            Dim F1 As StreamWriter = New StreamWriter(SQL_Cls.DataDir + DispReprint, False)
        F1.Write(Cmn_Nonsql.AES_Encrypt(Line_Details.TrimEnd(vbCrLf))) : F1.Close() : F1.Dispose()
        SQLConn.Dispose()
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so cancelling leaves the grid as it is. The text
    ''' is matched against any part of a serial.
    ''' </summary>
    Public Sub Serial_Search_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Dim SD = InputBox("Enter all or Part of a Serial Number : ", "Search Box")
        If SD.Length > 0 Then
            DataGrid_Load(Nothing, SD, "")
            Reprint.Showall_button.Visible = True
        End If
    End Sub

    Public Sub Clr_Btn_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        For i = 0 To Reprint.DataGridView2.Rows.Count - 1
            If Reprint.DataGridView2.Rows(i).Selected Then Reprint.DataGridView2.Rows(i).Selected = False
        Next
    End Sub


    ''' <summary>
    ''' Clears the selection, then auto-selects rows that meet all of these: the date range lies
    ''' inside St_Date..End_Date, the facility matches (or "Any Facility" is chosen), the result is
    ''' Success, Incomplete or contains a slash, and the background is not Bisque. For each label
    ''' type and patient pair, only the first such row in grid order is taken.
    ''' </summary>
    Public Sub Select_Btn_Click(sender As Object, e As EventArgs)
        Dim S_Found As Boolean
        Dim Sel_Item As Sel_Struc
        Dim Sel_List As New List(Of Sel_Struc)
        Dim D1 As String
        Dim D2 As String
        Dim D3 As String
        Dim D4 As String
        Reset_Auto_Logoff_Timer()
        For X = 0 To Reprint.DataGridView2.Rows.Count - 1
            If Reprint.DataGridView2.Rows(X).Selected Then Reprint.DataGridView2.Rows(X).Selected = False
        Next
        Sel_List.Clear()
        For X = 0 To Reprint.DataGridView2.Rows.Count - 1
            ' Cell 2 holds two dates. Characters 0-3, 5-6 and 8-9 give the start as yyyyMMdd;
            ' characters 13-16, 18-19 and 21-22 give the end. As 8-digit strings they sort in date
            ' order, so string >= and <= compare dates correctly.
            D1 = Reprint.DataGridView2.Rows(X).Cells(2).Value.ToString.Substring(0, 4) +
                        Reprint.DataGridView2.Rows(X).Cells(2).Value.ToString.Substring(5, 2) +
                        Reprint.DataGridView2.Rows(X).Cells(2).Value.ToString.Substring(8, 2)
            D2 = Format(Reprint.St_Date.Value.Date, "yyyyMMdd").ToString
            D3 = Reprint.DataGridView2.Rows(X).Cells(2).Value.ToString.Substring(13, 4) +
                        Reprint.DataGridView2.Rows(X).Cells(2).Value.ToString.Substring(18, 2) +
                        Reprint.DataGridView2.Rows(X).Cells(2).Value.ToString.Substring(21, 2)
            D4 = Format(Reprint.End_Date.Value.Date, "yyyyMMdd").ToString
            ' The print's range must start on or after St_Date and end on or before End_Date. A
            ' range that only overlaps the window is skipped.
            If D1 >= D2 And D3 <= D4 Then
                If Reprint.DataGridView2.Rows(X).Cells(1).Value.ToString.ToUpper = Reprint.Facility.Text.Trim.ToUpper Or Reprint.Facility.Text = "Any Facility" Then
                    If (Reprint.DataGridView2.Rows(X).Cells(5).Value.ToString = "Success" Or Reprint.DataGridView2.Rows(X).Cells(5).Value.ToString = "Incomplete" Or Reprint.DataGridView2.Rows(X).Cells(5).Value.ToString.Contains("/")) And Reprint.DataGridView2.Rows(X).DefaultCellStyle.BackColor <> Color.Bisque Then
                        S_Found = False
                        For Y = 0 To Sel_List.Count - 1
                            If Sel_List(Y).name = Reprint.DataGridView2.Rows(X).Cells(3).Value.ToString + Reprint.DataGridView2.Rows(X).Cells(0).Value.ToString Then
                                S_Found = True
                            End If
                        Next Y
                        If S_Found = False Then
                            Reprint.DataGridView2.Rows(X).Selected = True
                            Sel_Item.name = Reprint.DataGridView2.Rows(X).Cells(3).Value.ToString + Reprint.DataGridView2.Rows(X).Cells(0).Value.ToString
                            Sel_Item.Date1 = D1
                            Sel_List.Add(Sel_Item)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the unfiltered history list. The button hides again because no filter is active.
    ''' </summary>
    Public Sub Showall_button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        DataGrid_Load("", "", "", "")
        Reprint.Showall_button.Visible = False
    End Sub

    Public Sub Search_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Dim S = InputBox("Search : ", "Search Box")
        If S.Length > 0 Then DataGrid_Load(S) : Reprint.Showall_button.Visible = True
    End Sub

    ''' <summary>
    ''' Any key typed in the grid opens the search box, just as clicking Search does.
    ''' </summary>
    Public Sub DataGridView2_KeyPress(sender As Object, e As KeyPressEventArgs)
        Reset_Auto_Logoff_Timer()
        Search_Button_Click(sender, e)
    End Sub
    Public Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' Mono adds a row, and selects it, before it sets the row's values: the buttons follow once they are set.
        If Reprint.DataGridView2.SelectedRows.Count > 0 AndAlso Reprint.DataGridView2.SelectedRows(0).Cells(3).Value Is Nothing Then Reprint.BeginInvoke(New MethodInvoker(AddressOf Set_Buttons)) : Exit Sub
        Set_Buttons()
    End Sub

    Public Sub Exit_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Reprint.Close()
    End Sub

    ''' <summary>
    ''' A checked STD_Select means the user picks meds in Med_Selection. Otherwise DSPORIG.TXT lists
    ''' every stored print of the selected rows, for a full original reprint.
    ''' </summary>
    Public Sub Printall_Btn_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.STD_Select.Checked = True Then
            Do_Original_Med_Selection("STD")
        Else
            Generate_Tstamp_List(False)
        End If

    End Sub
    Public Sub Refresh_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        DataGrid_Load()
    End Sub
    ''' <summary>
    ''' Any one of the eight request files in DataDir means a request is still pending. The message
    ''' is shown here, so callers just exit when this returns True.
    ''' </summary>
    Public Function Print_In_Progress() As Boolean
        'NOTE : if all files do not exist, the request was processed, the printer may or may not be still printing.
        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + "\BASIC.dat") Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + DispManual) Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + DispReprint) Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + DispOrig) Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + CfgPreview) Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + DispMVR) Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + DispMDC) Or
            My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + "\ZENTAZA_CONVERTED.DAT") Then
            MsgBox("Printing in Progress.. Cannot submit a new Print request until previous Printout is completed.")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' If every selected F line carries a GUID, the request is built from the distinct CALL_TSTMP
    ''' values of each selected file and patient. These go to MVR_File_Generate_New together with
    ''' MVR_Select's ALL/STD/PRN mode. A single F line without a GUID sends the whole selection to
    ''' MVR_File_Generate_Old instead.
    ''' </summary>
    Public Sub MVR_Button_Click(sender As Object, e As EventArgs)
        Dim MVRL As New List(Of Common.Non_SQL.MVR_Gen_Struc)
        Dim MVRD As Common.Non_SQL.MVR_Gen_Struc
        Dim Ndx As Integer
        Dim Cnct As SQL_Cls.SQL_Connectors
        Dim MVRNDX As List(Of String) = New List(Of String)
        If Print_In_Progress() = True Then Exit Sub
        Reset_Auto_Logoff_Timer()
        For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            MVRD.Facility = Reprint.DataGridView2.SelectedRows(Ndx).Cells(1).Value.ToString
            MVRD.File = Reprint.DataGridView2.SelectedRows(Ndx).Cells(6).Value.ToString
            MVRD.Fline = Reprint.DataGridView2.SelectedRows(Ndx).Cells(7).Value.ToString
            MVRD.Label_Type = Reprint.MVR_Select.Text
            MVRL.Add(MVRD)
        Next
        Dim Old_Format As Boolean = False
        For Ndx = 0 To MVRL.Count - 1
            If Not F_Line_Has_Guid(MVRL(Ndx).Fline) Then
                Old_Format = True : Exit For
            End If
        Next
        If Old_Format = False Then
            Cnct = New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(Cnct.Conn, DB_To_Use, True, True) = True Then
                ' Timestamps of all selected rows are gathered into one list, so the new generator
                ' produces a single request.
                For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    Cnct.Cmd.CommandText = "SELECT DISTINCT CALL_TSTMP FROM HISTORY "
                    Cnct.Cmd.CommandText += " WHERE FILENAME = '" + Reprint.DataGridView2.SelectedRows(Ndx).Cells(6).Value.ToString.Replace("'", "''") + "'"
                    Cnct.Cmd.CommandText += " AND NAME = '" + Reprint.DataGridView2.SelectedRows(Ndx).Cells(0).Value.ToString.Replace("'", "''") + "'"
                    Cnct.Rdr = Cnct.Cmd.ExecuteReader
                    While Cnct.Rdr.Read
                        MVRNDX.Add(Common.Return_TimeStamp(Cnct.Rdr, 0))
                    End While
                    Cnct.Rdr.Close()
                Next
                Cnct.Conn.Close()
            End If
            Common.MVR_File_Generate_New(MVRNDX, Config, DB_To_Use, SQL_Cls.DataDir + DispReprint, Reprint.MVR_Select.Text)
        Else
            Common.MVR_File_Generate_Old(MVRL, Config, DB_To_Use, SQL_Cls.DataDir + DispReprint)
        End If
    End Sub
    Public Sub MAR_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.MAR_Select.Checked = True Then
            Do_Original_Med_Selection("MAR")
        Else
            Generate_Original_File("MAR")
        End If
    End Sub
    Public Sub MOR_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.MOR_Select.Checked = True Then
            Do_Original_Med_Selection("MOR")
        Else
            Generate_Original_File("MOR")
        End If
    End Sub

    ''' <summary>
    ''' Slides the print panel open, anchored to the form's right edge. The width grows from its
    ''' current value plus 1 in steps of 25 while it stays at most 233: from 28 it goes 29, 54, and
    ''' so on up to 229. DoEvents between steps lets each step paint. Then the final 233 width and
    ''' position are set. This also runs after each grid load.
    ''' </summary>
    Public Sub PrintPanel_Open(sender As Object, e As EventArgs)
        Dim w As Integer
        Reset_Auto_Logoff_Timer()
        w = Reprint.TabControl1.Size.Width + 1
        While w <= 233
            Reprint.TabControl1.Size = New Point(w, Reprint.DataGridView2.Size.Height - 103)
            Reprint.TabControl1.Location = New Drawing.Point(Reprint.Width - w - 15, 130)
            Common.DoEvents()
            w = w + 25
        End While
        Reprint.TabControl1.Size = New Point(233, Reprint.DataGridView2.Size.Height - 103)
        Reprint.TabControl1.Location = New Drawing.Point(Reprint.Width - 256, Reprint.DataGridView2.Location.Y + 103)
    End Sub

    ''' <summary>
    ''' A width of exactly 28 is the closed state left by PrintPanel_Close. Any other width counts
    ''' as open.
    ''' </summary>
    Public Sub PrintPanel_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.TabControl1.Size.Width = 28 Then
            PrintPanel_Open(Reprint, Nothing)
        Else
            PrintPanel_Close()
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the panel from its current width in steps of 25 while the width is at least 28: 233,
    ''' 208 and so on down to 33. It then snaps to 28, placed at form width minus 49.
    ''' </summary>
    Public Sub PrintPanel_Close()
        Dim W As Integer
        Reset_Auto_Logoff_Timer()
        W = Reprint.TabControl1.Size.Width
        While W >= 28
            Reprint.TabControl1.Size = New Point(W, Reprint.DataGridView2.Size.Height - 103)
            Reprint.TabControl1.Location = New Drawing.Point(Reprint.Width - W - 15, 130)
            W = W - 25
        End While
        Reprint.TabControl1.Size = New Point(28, Reprint.DataGridView2.Size.Height - 103)
        Reprint.TabControl1.Location = New Drawing.Point(Reprint.Width - 49, Reprint.DataGridView2.Location.Y + 103)
    End Sub

    Public Sub RXList_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.RxList_Select.Checked = True Then
            Do_Original_Med_Selection("RXLIST")
        Else
            Generate_Original_File("RXLIST")
        End If
    End Sub
    Public Sub CSMDR_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.CSMDR_Select.Checked = True Then
            Do_Original_Med_Selection("CSMDR")
        Else
            Generate_Original_File("CSMDR")
        End If
    End Sub

    ''' <summary>
    ''' Finds the facility by its trimmed, case-insensitive ID. When none matches, Fac_No is -1 and
    ''' the standard config name is used.
    ''' </summary>
    Public Sub Set_Facility_Info(Facility As String)
        Dim Start As Date = Now
        Facility_Info.Fac_No = -1
        For Pos_Fac = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities(Pos_Fac).Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim Then
                Facility_Info.Fac_No = Pos_Fac : Exit For
            End If
        Next
        If Facility_Info.Fac_No >= 0 Then
            Facility_Info.Facility_Config = Config.Common.Facilities(Facility_Info.Fac_No).Facility_Config
        Else
            Facility_Info.Facility_Config = "-- Standard --"
        End If
    End Sub

    ''' <summary>
    ''' Chooses the config set for one patient: the F line's own Specific_Config, else its
    ''' facility's config, else the standard set (entry 0). A named set is looked up by Config_Name
    ''' in Full_Config.Std, and the Rpt entry at the same index is taken with it. The search is
    ''' skipped when that set is already active. With only one set loaded, entry 0 is always used.
    ''' If no name matches, Config stays as it was.
    ''' </summary>
    Public Sub Load_Required_Config(F_Line As Common.Non_SQL.F_Line_Struc)
        Dim Start As Date = Now
        Dim Config_To_Load As String = "-- Standard --"
        Dim Config_Found As Boolean = False
        'Priority F- Line Specific, Then Facility Specific, Then Standard
        If F_Line.Specific_Config IsNot Nothing Then
            If F_Line.Specific_Config.ToUpper <> "-- Standard --".ToUpper Then
                Config_To_Load = F_Line.Specific_Config.Trim
                Config_Found = True
            End If
        End If
        Set_Facility_Info(F_Line.Facility)
        If Facility_Info.Fac_No >= 0 And Config_Found = False Then
            If Facility_Info.Facility_Config IsNot Nothing Then
                If Facility_Info.Facility_Config.ToUpper <> "-- Standard --".ToUpper Then
                    Config_To_Load = Facility_Info.Facility_Config.Trim
                    Config_Found = True
                End If
            End If
        End If
        If Config_Found = False Then Config_To_Load = "-- Standard --"
        If Config_To_Load.ToUpper = "-- Standard --".ToUpper Then
            Config.Std = Full_Config.Std(0)
            Config.Rpt = Full_Config.Rpt(0)
        Else
            If Config_To_Load.ToUpper.Trim <> Config.Std.Config_Name.Trim.ToUpper Then
                If Full_Config.Std.Count > 1 Then
                    For It = 0 To Full_Config.Std.Count - 1
                        If Config_To_Load.ToUpper.Trim = Full_Config.Std(It).Config_Name.Trim.ToUpper Then
                            Config.Std = Full_Config.Std(It)
                            Config.Rpt = Full_Config.Rpt(It)
                        End If
                    Next
                Else
                    Config.Std = Full_Config.Std(0)
                    Config.Rpt = Full_Config.Rpt(0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' With nothing selected, only the message is shown and no request is written.
    ''' </summary>
    Public Sub Ctrl_Drug_Report_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            MsgBox("No Records include Controlled Meds")
        Else
            If Reprint.CtrlDrug_Select.Checked = True Then
                Med_Selection.Print_Type.Text = "CDR"
                Do_Original_Med_Selection("CDR")
            Else
                Generate_Original_File("CDR")
            End If
        End If
    End Sub

    Public Sub Profile_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        If Reprint.P_Profile_Select.Checked = True Then
            Med_Selection.Print_Type.Text = "PROFILE"
            Do_Original_Med_Selection("PROFILE")
        Else
            Generate_Original_File("PROFILE")
        End If
    End Sub

    ''' <summary>
    ''' Writes DSPORIG.TXT. The first line is True or False (Hdr_Only). Then comes one line per
    ''' distinct stored print of each selected patient and file, oldest first, as timestamp|paper
    ''' type|paper size|label type|config|name|database. On a database error the message is shown,
    ''' and whatever was gathered is still written.
    ''' </summary>
    Public Sub Generate_Tstamp_List(Hdr_Only As Boolean)
        Dim File As String
        Dim WS As StreamWriter
        Dim Res As String = ""
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        Try
            Dim SQLConn As New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(SQLConn.Conn, DB_To_Use, True, True) = True Then
                Res += Hdr_Only.ToString + vbCrLf
                For NDX = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    SQLConn.Cmd.CommandText = "SELECT DISTINCT T1.CALL_TSTMP, PAPERTYPE, PAPERSIZE, LABEL_TYPE, CONFIG, NAME FROM HISTORY T1 "
                    SQLConn.Cmd.CommandText += "WHERE T1.NAME = '" + Reprint.DataGridView2.SelectedRows(NDX).Cells(0).Value.ToString.Replace("'", "''") + "'"
                    SQLConn.Cmd.CommandText += " AND T1.FILENAME = '" + Reprint.DataGridView2.SelectedRows(NDX).Cells(6).Value.ToString.Replace("'", "''") + "' "
                    SQLConn.Cmd.CommandText += " ORDER BY T1.CALL_TSTMP"
                    SQLConn.Rdr = SQLConn.Cmd.ExecuteReader
                    While SQLConn.Rdr.Read
                        Res += Common.Return_TimeStamp(SQLConn.Rdr, 0) + "|" + SQLConn.Rdr(1).ToString + "|" +
                        SQLConn.Rdr(2).ToString + "|" +
                        SQLConn.Rdr(3).ToString + "|" +
                        SQLConn.Rdr(4).ToString + "|" +
                        SQLConn.Rdr(5).ToString + "|" +
                        DB_To_Use + vbCrLf
                    End While
                    SQLConn.Rdr.Close()
                Next NDX
                SQLConn.Conn.Close()
            End If
        Catch ex As Exception
            MsgBox("Error Generating Original Reprint Request", MsgBoxStyle.Critical)
        End Try

        File = SQL_Cls.DataDir + DispOrig
        WS = New StreamWriter(File)
        WS.Write(Cmn_Nonsql.AES_Encrypt(Res.TrimEnd(vbCrLf))) : WS.Close() : WS.Dispose()
    End Sub

    ''' <summary>
    ''' The header-only variant of the original reprint list.
    ''' </summary>
    Public Sub Header_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        Generate_Tstamp_List(True)
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, STD also shows the image when any selected row is
    ''' LightGoldenrodYellow. Set_Buttons forces per-medication mode for such rows.
    ''' </summary>
    Public Sub STD_CheckedChanged(sender As Object, e As EventArgs)
        Dim ST As Boolean = True
        Reset_Auto_Logoff_Timer()
        For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            Dim i As Integer = Reprint.DataGridView2.SelectedRows(Ndx).Index
            If Reprint.DataGridView2.Rows(i).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow Then ST = False
        Next
        If Reprint.STD_Select.Checked Or Not ST Then
            Reprint.STD_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.STD_Select.Text = ""
        Else
            Reprint.STD_Select.BackgroundImage = Nothing
            Reprint.STD_Select.Text = "ALL"
        End If
    End Sub
    ''' <summary>
    ''' Checked shows PictureBox1's image with no text; unchecked shows ALL. The check-box handlers
    ''' that follow use the same pattern.
    ''' </summary>
    Public Sub MAR_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.MAR_Select.Checked = True Then
            Reprint.MAR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.MAR_Select.Text = ""
        Else
            Reprint.MAR_Select.BackgroundImage = Nothing
            Reprint.MAR_Select.Text = "ALL"
        End If
    End Sub

    Public Sub MOR_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.MOR_Select.Checked = True Then
            Reprint.MOR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.MOR_Select.Text = ""
        Else
            Reprint.MOR_Select.BackgroundImage = Nothing
            Reprint.MOR_Select.Text = "ALL"
        End If
    End Sub
    Public Sub POS_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.Pos_Select.Checked = True Then
            Reprint.Pos_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.Pos_Select.Text = ""
        Else
            Reprint.Pos_Select.BackgroundImage = Nothing
            Reprint.Pos_Select.Text = "ALL"
        End If
    End Sub

    Public Sub QOH_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.QOH_Select.Checked = True Then
            Reprint.QOH_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.QOH_Select.Text = ""
        Else
            Reprint.QOH_Select.BackgroundImage = Nothing
            Reprint.QOH_Select.Text = "ALL"
        End If
    End Sub

    Public Sub P_PRof_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.P_Profile_Select.Checked = True Then
            Reprint.P_Profile_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.P_Profile_Select.Text = ""
        Else
            Reprint.P_Profile_Select.BackgroundImage = Nothing
            Reprint.P_Profile_Select.Text = "ALL"
        End If
    End Sub

    Public Sub Rxlist_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.RxList_Select.Checked = True Then
            Reprint.RxList_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.RxList_Select.Text = ""
        Else
            Reprint.RxList_Select.BackgroundImage = Nothing
            Reprint.RxList_Select.Text = "ALL"
        End If
    End Sub

    Public Sub CSMDR_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.CSMDR_Select.Checked = True Then
            Reprint.CSMDR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.CSMDR_Select.Text = ""
        Else
            Reprint.CSMDR_Select.BackgroundImage = Nothing
            Reprint.CSMDR_Select.Text = "ALL"
        End If
    End Sub

    ''' <summary>
    ''' Cycles ALL, then STD, then PRN, then back to ALL; any other text restarts at ALL. The text
    ''' itself is passed to the MVR generators as the label type. MDC_Select_Click below behaves the
    ''' same way for MDC.
    ''' </summary>
    Public Sub MVR_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.MVR_Select.Text = "ALL" Then
            Reprint.MVR_Select.Text = "STD"
        ElseIf Reprint.MVR_Select.Text = "STD" Then
            Reprint.MVR_Select.Text = "PRN"
        Else
            Reprint.MVR_Select.Text = "ALL"
        End If
    End Sub

    Public Sub MDC_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.MDC_Select.Text = "ALL" Then
            Reprint.MDC_Select.Text = "STD"
        ElseIf Reprint.MDC_Select.Text = "STD" Then
            Reprint.MDC_Select.Text = "PRN"
        Else
            Reprint.MDC_Select.Text = "ALL"
        End If
    End Sub

    ''' <summary>
    ''' Uses the same image/ALL display as the CheckedChanged handlers, but is attached to Click.
    ''' </summary>
    Public Sub CtrlDrug_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.CtrlDrug_Select.Checked = True Then
            Reprint.CtrlDrug_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.CtrlDrug_Select.Text = ""
        Else
            Reprint.CtrlDrug_Select.BackgroundImage = Nothing
            Reprint.CtrlDrug_Select.Text = "ALL"
        End If
    End Sub

    Public Sub CSMDR_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.CSMDR_Select.Checked = True Then
            Reprint.CSMDR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.CSMDR_Select.Text = ""
        Else
            Reprint.CSMDR_Select.BackgroundImage = Nothing
            Reprint.CSMDR_Select.Text = "ALL"
        End If
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself before loading. Otherwise the DoEvents calls inside
    ''' DataGrid_Load would let a second tick start another load.
    ''' </summary>
    Public Sub Timer1_Tick(sender As Object, e As EventArgs)
        Reprint.Timer1.Enabled = False
        DataGrid_Load("", "", "")
        Set_Buttons()
    End Sub

    Public Sub Stop_Btn_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Stop_Load = True
    End Sub

    ''' <summary>
    ''' Writes a REPRINT_LIST request listing every grid row, selected or not. Each row becomes one
    ''' line, with each visible cell followed by "## ".
    ''' </summary>
    Public Sub ReprintListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim Fichier As String = SQL_Cls.DataDir + DispReprint
        Dim FS As StreamWriter
        Dim Line As String
        Dim Ln_Res As String = ""

        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() = True Then Exit Sub
        Ln_Res = "T REPRINT_LIST" + vbCrLf
        For I = 0 To Reprint.DataGridView2.Rows.Count - 1
            Line = ""
            For i2 = 0 To Reprint.DataGridView2.ColumnCount - 1
                If Reprint.DataGridView2.Rows(I).Cells(i2).Visible = True Then
                    Line += Reprint.DataGridView2.Rows(I).Cells(i2).Value.ToString + "## "
                End If
            Next
            Ln_Res = Ln_Res + Line + vbCrLf
        Next
        ' The file is first truncated, then reopened for append, which leaves only this text in
        ' it.
        FS = New StreamWriter(Fichier, False) : FS.Close() : FS.Dispose()
        FS = New StreamWriter(Fichier, True)
        FS.Write(Cmn_Nonsql.AES_Encrypt(Ln_Res.TrimEnd(vbCrLf)))
        FS.Close()
        FS.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the print buttons for the current selection. hist_chk is False with no
    ''' selection, or when a selected row's label type is MAR or POS; it hides the per-patient
    ''' reports. Hdr_button_chk also drops on an Error result or a LightYellow row, and hides MDC
    ''' and MVR. Std_Button_chk drops on a LightGoldenrodYellow row.
    ''' </summary>
    Public Sub Set_Buttons()
        Dim hist_chk As Boolean = True
        Dim Hdr_button_chk As Boolean
        Dim Ind As Integer
        Dim Std_Button_chk As Boolean = True
        Hdr_button_chk = True
        Std_Button_chk = True
        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            Hdr_button_chk = False : hist_chk = False
        End If
        ' Rows are examined only until Hdr_button_chk turns False. After that, later rows no
        ' longer affect Std_Button_chk.
        For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            If Hdr_button_chk = True Then
                Ind = Reprint.DataGridView2.SelectedRows(i).Index
                If Reprint.DataGridView2.Rows(Ind).Cells(3).Value.ToString = "MAR" Or
                        Reprint.DataGridView2.Rows(Ind).Cells(3).Value.ToString = "POS" Then
                    hist_chk = False
                    Hdr_button_chk = False
                End If
                If Reprint.DataGridView2.Rows(Ind).Cells(5).Value.ToString.StartsWith("Error") Then
                    Hdr_button_chk = False
                End If
                If Reprint.DataGridView2.Rows(Ind).DefaultCellStyle.BackColor = Color.LightYellow Then Hdr_button_chk = False
                If Reprint.DataGridView2.Rows(Ind).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow Then Std_Button_chk = False
            End If
        Next
        If Reprint.DataGridView2.SelectedRows.Count = 0 Then Std_Button_chk = False
        If hist_chk = False Then
            Reprint.MAR_Button.Visible = False : Reprint.MOR_Button.Visible = False : Reprint.MAR_Select.Visible = False : Reprint.MOR_Select.Visible = False
            Reprint.POS_Button.Visible = False : Reprint.Pos_Select.Visible = False : Reprint.SN_List_Btn.Visible = False : Reprint.GenerateEMPTYMARToolStripMenuItem.Enabled = False
            Reprint.P_Profile_Btn.Visible = False : Reprint.P_Profile_Select.Visible = False : Reprint.RXList_Button.Visible = False : Reprint.RxList_Select.Visible = False
            Reprint.Ctrl_Drug_Button.Visible = False : Reprint.CtrlDrug_Select.Visible = False : Reprint.CSMDR_Button.Visible = False : Reprint.CSMDR_Select.Visible = False
            Reprint.QOH.Visible = False : Reprint.QOH_Select.Visible = False
        Else
            Reprint.SN_List_Btn.Visible = True
            Reprint.MAR_Button.Visible = True : Reprint.MAR_Select.Visible = True : Reprint.MOR_Button.Visible = True : Reprint.MOR_Select.Visible = True
            Reprint.POS_Button.Visible = True : Reprint.Pos_Select.Visible = True : Reprint.GenerateEMPTYMARToolStripMenuItem.Enabled = True
            Reprint.P_Profile_Btn.Visible = True : Reprint.P_Profile_Select.Visible = True : Reprint.RXList_Button.Visible = True : Reprint.RxList_Select.Visible = True
            Reprint.Ctrl_Drug_Button.Visible = True : Reprint.CtrlDrug_Select.Visible = True : Reprint.CSMDR_Button.Visible = True : Reprint.CSMDR_Select.Visible = True
            Reprint.QOH.Visible = True : Reprint.QOH_Select.Visible = True
        End If
        If Hdr_button_chk = True Then
            Reprint.MDC_Button.Visible = True
            Reprint.MVR_Button.Visible = True : Reprint.MVR_Select.Visible = True : Reprint.MDC_Select.Visible = True
        Else
            Reprint.MDC_Button.Visible = False : Reprint.MDC_Select.Visible = False
            Reprint.MVR_Button.Visible = False : Reprint.MVR_Select.Visible = False
        End If

        ' With both flags off, the header and print-all buttons are hidden and STD_Select is
        ' checked. Full standard data without per-patient reports shows both buttons with STD
        ' unchecked. Per-patient reports without full standard data hide only the header button
        ' and force per-medication STD selection.
        If Std_Button_chk = False And hist_chk = False Then
            Reprint.Hdr_Button.Visible = False : Reprint.Printall_Btn.Visible = False : Reprint.STD_Select.Visible = False
            Reprint.STD_Select.Checked = True
            Reprint.CSMDR_Button.Visible = False : Reprint.Ctrl_Drug_Button.Visible = False
        ElseIf Std_Button_chk = True And hist_chk = False Then
            Reprint.Hdr_Button.Visible = True : Reprint.Printall_Btn.Visible = True : Reprint.STD_Select.Visible = True : Reprint.STD_Select.Checked = False
        ElseIf Std_Button_chk = False And hist_chk = True Then
            Reprint.Hdr_Button.Visible = False : Reprint.Printall_Btn.Visible = True : Reprint.STD_Select.Visible = True : Reprint.STD_Select.Checked = True
        Else
            Reprint.Hdr_Button.Visible = True : Reprint.Printall_Btn.Visible = True : Reprint.STD_Select.Visible = True : Reprint.STD_Select.Checked = False
        End If
        ' Refreshes STD_Select's look explicitly, since setting Checked to its current value
        ' raises no CheckedChanged.
        STD_CheckedChanged(Reprint, Nothing)
        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            Reprint.RemoveEntryToolStripMenuItem.Enabled = False
        Else
            Reprint.RemoveEntryToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps 268 pixels to the right of the grid and 167 below it. A 1200 x 800 form gets a 932 x
    ''' 633 grid and a panel 233 wide and 530 high at x 944, 103 pixels below the grid's top. The
    ''' progress controls sit near the bottom.
    ''' </summary>
    Public Sub Reprint_SizeChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Dim K As Size = Reprint.Size
        K.Height -= 167
        K.Width = K.Width - 268
        Reprint.DataGridView2.Size = K
        Reprint.TabControl1.Size = New Point(233, Reprint.DataGridView2.Size.Height - 103)
        Reprint.TabControl1.Location = New Drawing.Point(Reprint.Width - 256, Reprint.DataGridView2.Location.Y + 103)
        Reprint.Stop_Btn.Location = New Point(Reprint.Stop_Btn.Location.X, Reprint.Size.Height - 80)
        Reprint.Progress_Date.Location = New Point(Reprint.Progress_Date.Location.X, Reprint.Size.Height - 80)
        Reprint.ProgressBar1.Location = New Point(Reprint.ProgressBar1.Location.X, Reprint.Size.Height - 120)
        Reprint.ProgressBar1.Size = New Point(Reprint.DataGridView2.Width, 23)
    End Sub

    ''' <summary>
    ''' After a Yes, collects every CALL_TSTMP stored for each selected file and patient. Each
    ''' timestamp is then deleted from HISTORY and its dependent tables in its own transaction,
    ''' committed only if every delete ran without error. Afterwards the history list is reloaded,
    ''' even if an archive search was being shown.
    ''' </summary>
    Public Sub RemoveEntryToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim SQL_Conn1 As New SQL_Cls.SQL_Connectors(1)
        Dim result As Boolean = True
        Dim Times_Lst As New List(Of String)
        Reset_Auto_Logoff_Timer()

        If MsgBox("This will Remove the entries selected FOREVER.  you wsill not be able to recover these entries after" + vbCrLf + vbCrLf +
               "Are you sure you want to Continue ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If Common.OpenConnection2(SQL_Conn1.Conn, DB_To_Use, True, True) = True Then
                For RecNum = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    SQL_Conn1.Cmd.CommandText = "SELECT DISTINCT CALL_TSTMP FROM HISTORY "
                    SQL_Conn1.Cmd.CommandText += " WHERE FILENAME = '" + Reprint.DataGridView2.SelectedRows(RecNum).Cells(6).Value.ToString.Replace("'", "''") + "'"
                    SQL_Conn1.Cmd.CommandText += " AND NAME = '" + Reprint.DataGridView2.SelectedRows(RecNum).Cells(0).Value.ToString.Replace("'", "''") + "'"
                    SQL_Conn1.Rdr = SQL_Conn1.Cmd.ExecuteReader
                    While SQL_Conn1.Rdr.Read
                        Times_Lst.Add(Format(Common.Return_TimeStamp(SQL_Conn1.Rdr, 0), ""))
                    End While
                    SQL_Conn1.Rdr.Close()
                Next RecNum
                For i = 0 To Times_Lst.Count - 1
                    result = True
                    ' Each timestamp gets its own transaction, so earlier timestamps stay removed
                    ' if a later one fails.
                    SQL_Conn1.Trx = SQL_Conn1.Conn.BeginTransaction
                    SQL_Conn1.Cmd.Transaction = SQL_Conn1.Trx
                    SQL_Conn1.Cmd.CommandText = "DELETE FROM HISTORY "
                    SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTMP = '" + Times_Lst(i) + "'"
                    Try
                        ' A delete that matches nothing is retried with every "-" in the statement
                        ' turned into "/". Zero rows on the retry is not an error; only an
                        ' exception marks the timestamp as failed.
                        If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then
                            SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                            SQL_Conn1.Cmd.ExecuteNonQuery()                         'in case the format for Call_tstmp was different.
                        End If
                    Catch ex As Exception
                        ' A failure skips the remaining tables for this timestamp and leads to the
                        ' rollback below.
                        result = False
                    End Try
                    If result Then
                        SQL_Conn1.Cmd.CommandText = "DELETE FROM HIST_SERIAL "
                        SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTMP = '" + Times_Lst(i) + "'"
                        Try
                            If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then               'Needed to premnt errors on internal views.
                                SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                                SQL_Conn1.Cmd.ExecuteNonQuery()                     'in case the format for Call_tstmp was different.
                            End If
                        Catch ex As Exception
                            result = False
                        End Try
                    End If
                    If result Then
                        SQL_Conn1.Cmd.CommandText = "DELETE FROM HIST_DETAIL "
                        SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTMP = '" + Times_Lst(i) + "'"
                        Try
                            If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then
                                SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                                SQL_Conn1.Cmd.ExecuteNonQuery()                         'in case the format for Call_tstmp was different.

                            End If
                        Catch ex As Exception
                            result = False
                        End Try
                    End If
                    If result Then
                        SQL_Conn1.Cmd.CommandText = "DELETE FROM HIST_MEDS "
                        SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTMP = '" + Times_Lst(i) + "'"
                        Try
                            If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then
                                SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                                SQL_Conn1.Cmd.ExecuteNonQuery()                         'in case the format for Call_tstmp was different.

                            End If
                        Catch ex As Exception
                            result = False
                        End Try
                    End If
                    If result Then
                        SQL_Conn1.Cmd.CommandText = "DELETE FROM HIST_SOFTFILE "
                        ' HIST_SOFTFILE and HIST_SOFTFILE_DETAIL key on CALL_TSTAMP, not
                        ' CALL_TSTMP.
                        SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTAMP = '" + Times_Lst(i) + "'"
                        Try
                            If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then
                                SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                                SQL_Conn1.Cmd.ExecuteNonQuery()                         'in case the format for Call_tstmp was different.

                            End If
                        Catch ex As Exception
                            result = False
                        End Try
                    End If
                    If result Then
                        SQL_Conn1.Cmd.CommandText = "DELETE FROM HIST_PRINTOUT "
                        SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTMP = '" + Times_Lst(i) + "'"
                        Try
                            If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then
                                SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                                SQL_Conn1.Cmd.ExecuteNonQuery()                         'in case the format for Call_tstmp was different.

                            End If
                        Catch ex As Exception
                            result = False
                        End Try
                    End If
                    If result Then
                        SQL_Conn1.Cmd.CommandText = "DELETE FROM HIST_SOFTFILE_DETAIL "
                        SQL_Conn1.Cmd.CommandText += " WHERE CALL_TSTAMP = '" + Times_Lst(i) + "'"
                        Try
                            If SQL_Conn1.Cmd.ExecuteNonQuery = 0 Then
                                SQL_Conn1.Cmd.CommandText = SQL_Conn1.Cmd.CommandText.Replace("-", "/")
                                SQL_Conn1.Cmd.ExecuteNonQuery()                         'in case the format for Call_tstmp was different.

                            End If
                        Catch ex As Exception
                            result = False
                        End Try
                    End If
                    If result Then
                        Try
                            SQL_Conn1.Trx.Commit()
                        Catch ex As Exception
                            MsgBox("Error Removing Entry " + Times_Lst(i) + vbCrLf + "MSg:" + ex.Message)
                        End Try
                    Else
                        Try
                            SQL_Conn1.Trx.Rollback()
                        Catch ex As Exception

                        End Try
                        MsgBox("Error Removing Entry " + Times_Lst(i))
                    End If
                Next

            End If

                SQL_Conn1.Conn.Close()
            ' Clears any filter or archive view by reloading the plain history list.
            DataGrid_Load("", "", "", "")
        End If
        SQL_Conn1.Dispose()
    End Sub

    ''' <summary>
    ''' Chooses the serial-list format from VFA_PAGES. If none of the selected files has pages
    ''' there, the old generator gets the patient, file and F line (minus its first character) for
    ''' each row. Otherwise the new generator gets the CALL_TSTMP of each history row of those files
    ''' whose F line names the selected patient, oldest first.
    ''' </summary>
    Private Sub SerialNumberListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()

        Dim Nbr As Integer = 0

        Dim SQLConn As New SQL_Cls.SQL_Connectors(1)
        If Print_In_Progress() = True Then SQLConn.Dispose() : Exit Sub
        If Common.OpenConnection2(SQLConn.Conn, DB_To_Use, True, True) = True Then
            For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                SQLConn.Cmd.CommandText = "SELECT COUNT(*) FROM VFA_PAGES "
                ' FILENO is compared with the grid's file name column, and the counts of all
                ' selected rows are summed.
                SQLConn.Cmd.CommandText += " WHERE FILENO = '" + Reprint.DataGridView2.SelectedRows(Ndx).Cells(6).Value.ToString.Replace("'", "''") + "'"
                Nbr += SQLConn.Cmd.ExecuteScalar
            Next
        SQLConn.Conn.Close()
        End If
        If Nbr = 0 Then
            Dim PRTNDX As New List(Of SQL_Cls.SNList_Data_Struc)
            Dim PRTD As SQL_Cls.SNList_Data_Struc
            For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            PRTD.Patient = Reprint.DataGridView2.SelectedRows(Ndx).Cells(0).Value.ToString
            PRTD.PRTFile = Reprint.DataGridView2.SelectedRows(Ndx).Cells(6).Value.ToString
            PRTD.FLine = Reprint.DataGridView2.SelectedRows(Ndx).Cells(7).Value.ToString.Substring(1, Reprint.DataGridView2.SelectedRows(Ndx).Cells(7).Value.ToString.Length - 1)
            PRTNDX.Add(PRTD)
            Next
            Common.SNList_File_Generate_Old(PRTNDX, SQL_Cls.DataDir + DispReprint, DB_To_Use)
        Else
            Dim F_LST As New List(Of String)
            Dim F As Common.Non_SQL.F_Line_Struc
            If Common.OpenConnection2(SQLConn.Conn, DB_To_Use, True, True) = True Then
                For Ndx = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    SQLConn.Cmd.CommandText = "SELECT F_LINE, CALL_TSTMP FROM HISTORY "
                    SQLConn.Cmd.CommandText += " WHERE FILENAME = '" + Reprint.DataGridView2.SelectedRows(Ndx).Cells(6).Value.ToString.Replace("'", "''") + "'"
                    SQLConn.Cmd.CommandText += " ORDER BY CALL_TSTMP"
                    SQLConn.Rdr = SQLConn.Cmd.ExecuteReader
                    While SQLConn.Rdr.Read
                        F = Common.Read_F_Line(SQLConn.Rdr(0).ToString, False, 30)
                        ' Names are trimmed here before the LAST, FIRST comparison with the grid's
                        ' name column.
                        If F.LastName.Trim.ToUpper + ", " + F.FirstName.Trim.ToUpper = Reprint.DataGridView2.SelectedRows(Ndx).Cells(0).Value.ToString Then
                            F_LST.Add(Common.Return_TimeStamp(SQLConn.Rdr, 1))
                        End If
                    End While
                    SQLConn.Rdr.Close()
                Next
                SQLConn.Conn.Close()
            End If
            Common.SNList_File_Generate_New(F_LST, SQL_Cls.DataDir + DispReprint, DB_To_Use)
        End If
        SQLConn.Dispose()
    End Sub
End Module
