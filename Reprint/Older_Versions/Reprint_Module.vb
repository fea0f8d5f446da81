Option Strict Off
Option Explicit On
Imports System.IO
Imports Common
Imports Common.SQL_Cls
Imports Common.Non_SQL
Imports System.ComponentModel
Imports Common.UserProfile
Imports System.Net.Configuration
Imports System.Windows.Forms
Module Reprint_Module

    ''' <summary>
    ''' These indices follow the DataGridView2 cell order that DataGrid_Load writes: 0 name, 1
    ''' facility, 2 date range, 3 label type, 4 call time stamp, 5 result, 6 file name, 7 F line.
    ''' The handlers below index Cells with the same literal numbers.
    ''' </summary>
    Public Const Pos_FileIndex As Integer = 6
    Public Const Pos_LblType As Integer = 3
    Public Const Pos_Result As Integer = 5
    Public Const POS_Tstmp As Integer = 4
    Public Const Pos_Dates As Integer = 2
    Public Const Pos_Facility As Integer = 1
    Public Const Pos_FLine As Integer = 7
    Public Const POS_Name As Integer = 0
    ''' <summary>
    ''' These are request file names, each appended to DataDir. Print_In_Progress refuses a new
    ''' request while any of them exists, and the handlers here write DSPREPRINT.TXT or DSPORIG.TXT.
    ''' </summary>
    Public Const DispOrig As String = "\DSPORIG.TXT"
    Public Const DispManual As String = "\DISPMANUAL.TXT"
    Public Const CfgPreview As String = "\CFGPREVIEW.TXT"
    Public Const DispMVR As String = "\ZENTAZA_MVR.TXT"
    Public Const DispMDC As String = "\ZENTAZA_MDC.TXT"
    Public Const DispReprint As String = "\DSPREPRINT.TXT"

    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_Nonsql As New Common.Non_SQL
    Public usrProfile As New Common.UserProfile
    Public Full_Config As Common.Non_SQL.Full_Config_Struc
    Public Config As Common.Non_SQL.Config_Struc
    ''' <summary>
    ''' Auto_Logoff_Timer_Tick counts this up, and Reset_Auto_Logoff_Timer sets it back to 0. Almost
    ''' every handler calls the reset first, so only a stretch without user actions reaches the
    ''' logoff limit.
    ''' </summary>
    Public Auto_Timer_Count As Integer = 0
    Public ColAutoSize As List(Of DataGridViewAutoSizeColumnMode) = New List(Of DataGridViewAutoSizeColumnMode)
    Public Action As String
    Public CurPatch_No As String = Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    ''' <summary>
    ''' Starts on the history database. DataGrid_Load switches it to the archive when an archive
    ''' search runs, and every later print request and delete reads from whatever it holds at that
    ''' moment.
    ''' </summary>
    Public DB_To_Use As String = Common.History_DataBase
    ''' <summary>
    ''' Set by Stop_Btn_Click and checked once per row in DataGrid_Load, which clears it at the
    ''' start of each load.
    ''' </summary>
    Public Stop_Load As Boolean
    Public Sub Reset_Auto_Logoff_Timer()
        Auto_Timer_Count = 0
    End Sub

    ''' <summary>
    ''' The limit is Security_Auto_Logoff times 60 ticks, and the Seconds label shows what is left
    ''' of it. With a setting of 5, the warning appears at tick 270 showing 30 and counts down to 1
    ''' at tick 299. End then terminates the program at tick 300. A setting of 0 or less turns off
    ''' the whole check.
    ''' </summary>
    Public Sub Auto_Logoff_Timer_Tick()
        If Config.Common.Security_Auto_Logoff > 0 Then
            Auto_Timer_Count += 1
            If Auto_Timer_Count >= Config.Common.Security_Auto_Logoff * 60 Then
                End
            End If

            If Auto_Timer_Count >= ((Config.Common.Security_Auto_Logoff - 1) * 60) + 30 Then
                Auto_Logoff.Seconds.Text = ((Config.Common.Security_Auto_Logoff * 60) - Auto_Timer_Count).ToString
                If Not Auto_Logoff.Visible Then
                    Auto_Logoff.Show()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the full configuration and makes the first Std and Rpt sets current. It then
    ''' authenticates the user, fills the facility list and wires every handler of the Reprint form.
    ''' Last it enables Timer1, whose tick loads the grid. An unauthorized user gets the form closed
    ''' before any of the handlers are wired.
    ''' </summary>
    Public Sub Load_Form()
        Dim FormSize As Drawing.Size
        Full_Config = Common.Exec_Load_Config(True, True, True, False)
        Config.Common = Full_Config.Common
        Config.Std = Full_Config.Std(0)
        Config.Rpt = Full_Config.Rpt(0)


        ' Attached even when security is off. In that case the timer is left disabled, so the tick
        ' never runs.
        AddHandler Reprint.Auto_Logoff_Timer.Tick, AddressOf Auto_Logoff_Timer_Tick
        If Config.Common.Security Then
            usrProfile = LoginForm1.Execute_Authentification("REPRINTS", Config.Common.Security_Chars)
            If Not usrProfile.pUserProfile.Function_Authorized Then
                MsgBox("You are not authorized to this function. Please Logon with a valid userid.")
                Reprint.Close()
                Exit Sub
            End If

            If Config.Common.Security_Auto_Logoff > 0 Then
                Reprint.Auto_Logoff_Timer.Enabled = True
            Else
                Reprint.Auto_Logoff_Timer.Enabled = False
            End If
        Else
            usrProfile.Authenticate_User("Public", "Public", "", Config.Common)
            Reprint.Auto_Logoff_Timer.Enabled = False
        End If

        Reprint.Facility.Items.Clear()
        ' Entry 0 is the literal "Any Facility", which Select_Btn_Click compares against to skip
        ' the facility filter.
        Reprint.Facility.Items.Add("Any Facility")
        For i = 0 To Config.Common.Facilities.Count - 1
            Reprint.Facility.Items.Add(Config.Common.Facilities(i).Facility_ID)
        Next

        Reprint.St_Date.Value = Today()
        Reprint.End_Date.Value = Today.AddDays(7)
        Reprint.Facility.SelectedIndex = 0 'Any Station

        Reprint.Showall_button.Visible = False

        AddHandler Reprint.Serial_Srch.Click, AddressOf Serial_Search_Click
        AddHandler Reprint.Clr_Btn.Click, AddressOf Clr_Btn_Click
        AddHandler Reprint.Select_Btn.Click, AddressOf Select_Btn_Click
        AddHandler Reprint.MDC_Button.Click, AddressOf MDC_Button_Click
        AddHandler Reprint.POS_Button.Click, AddressOf POS_Button_Click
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

        ' Timer1_Tick disables itself, so this gives a single grid load after the form has
        ' finished loading.
        Reprint.Timer1.Enabled = True
        ' Growing the width by one pixel raises SizeChanged, so Reprint_SizeChanged lays out the
        ' grid and the panel for the current size. It has to come after the AddHandler above.
        FormSize = Reprint.Size
        FormSize.Width += 1
        Reprint.Size = FormSize
    End Sub
    ''' <summary>
    ''' The menu item is disabled while the dialog is open, so it can't be started twice. A
    ''' confirmed dialog passes its Res as the archive clause, which also switches DB_To_Use to the
    ''' archive database.
    ''' </summary>
    Private Sub ConsultArchiveToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Reprint.ConsultArchiveToolStripMenuItem.Enabled = False
        If Search_Dlg.ShowDialog = DialogResult.OK Then
            DataGrid_Load("", "", "", Search_Dlg.Res)

        End If
        Reprint.ConsultArchiveToolStripMenuItem.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills DataGridView2 from one of five queries, and only the first that applies is used: an
    ''' archive clause, then no filter, then name or facility text, then serial number, then caller
    ''' PC name. Conn holds the open reader while Conn1 and Conn2 run the per-row counts on their
    ''' own connections. Afterwards the selectors are cleared, the print panel is opened and the
    ''' grid is sorted.
    ''' </summary>
    Public Sub DataGrid_Load(Optional Srch As String = "", Optional Serno As String = "", Optional PC_Name As String = "", Optional Archive_Search As String = "")
        Dim Conn As New SQL_Cls.SQL_Connectors(1)
        Dim Conn1 As New SQL_Cls.SQL_Connectors(1)
        Dim Conn2 As New SQL_Cls.SQL_Connectors(1)
        Dim acv_Dir As String
        Dim acv_ext As String
        Dim p_type As String
        Dim Tstamp As String
        Dim num As Integer
        Dim name As String = ""
        Dim filen As String = ""
        Dim rec_count As Integer
        Dim tot_rec As Integer

        Reprint.DataGridView2.Rows.Clear()
        Common.DoEvents()
        Stop_Load = False


        If Archive_Search.Length > 0 Then
            DB_To_Use = Common.Archive_DataBase
        Else
            DB_To_Use = Common.History_DataBase
        End If
        ' And evaluates all three opens. The load runs only when every one succeeds; otherwise the
        ' grid stays empty.
        If Common.OpenConnection2(Conn.Conn, DB_To_Use, True) And Common.OpenConnection2(Conn1.Conn, DB_To_Use, True) And Common.OpenConnection2(Conn2.Conn, DB_To_Use, True) Then
            Conn.Cmd = Conn.Conn.CreateCommand
            Conn1.Cmd = Conn1.Conn.CreateCommand
            Conn2.Cmd = Conn2.Conn.CreateCommand
            ' Serial_Search_Click and Search_Button_Click pass Nothing for the argument they don't
            ' use, so both are turned into empty strings before their Length is read.
            If Srch Is Nothing Then Srch = ""
            If Serno Is Nothing Then Serno = ""
            If Archive_Search.Trim.Length > 0 Then
                ' The archive clause supplies the FROM and WHERE parts for both the row query and
                ' the count. Because the row query names T1.CALL_TSTMP, the clause must give a
                ' table the alias T1.
                Conn.Cmd.CommandText = "SELECT NAME, DATERANGE, LABEL_TYPE, RESULT, T1.CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                Conn.Cmd.CommandText &= Archive_Search
                Conn.Cmd.CommandText &= " ORDER BY T1.CALL_TSTMP DESC"
                Conn1.Cmd.CommandText = "SELECT COUNT(*) " & Archive_Search
            ElseIf Srch.Length = 0 And Serno.Length = 0 And PC_Name.Length = 0 Then
                Conn.Cmd.CommandText = "SELECT NAME, DATERANGE, LABEL_TYPE, RESULT, CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                Conn.Cmd.CommandText &= "FROM HISTORY "
                ' Without a filter, only STD and PRN records are listed.
                Conn.Cmd.CommandText &= "WHERE LABEL_TYPE IN ('STD','PRN') "
                Conn.Cmd.CommandText &= " ORDER BY CALL_TSTMP DESC"
                Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY "
            ElseIf Srch.Length > 0 Then
                Conn.Cmd.CommandText = "SELECT NAME, DATERANGE,LABEL_TYPE, RESULT, CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                Conn.Cmd.CommandText &= "FROM HISTORY "
                ' The text is trimmed, upper-cased and has its single quotes doubled, so it stays
                ' one string literal. It matches anywhere inside either the name or the facility.
                Conn.Cmd.CommandText &= " WHERE( NAME LIKE '%" & Srch.Trim.ToUpper.Replace("'", "''") & "%' or "
                Conn.Cmd.CommandText &= "       FACILITY LIKE '%" & Srch.Trim.ToUpper.Replace("'", "''") & "%')"
                Conn.Cmd.CommandText &= " ORDER BY CALL_TSTMP DESC"
                Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY "
                Conn1.Cmd.CommandText &= " WHERE ( NAME LIKE '%" & Srch.Trim.ToUpper.Replace("'", "''") & "%' or "
                Conn1.Cmd.CommandText &= "         FACILITY LIKE '%" & Srch.Trim.ToUpper.Replace("'", "''") & "%')"
            ElseIf Serno.Length > 0 Then
                ' A history record joins to one row per serial. DISTINCT keeps a record with
                ' several matching serials from being listed more than once.
                Conn.Cmd.CommandText = "SELECT DISTINCT NAME, DATERANGE, LABEL_TYPE, RESULT, T1.CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                Conn.Cmd.CommandText &= " FROM HISTORY T1, HIST_SERIAL T2"
                Conn.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                ' The serial pattern is passed as a parameter wrapped in % on both sides, so any
                ' part of a serial matches.
                Conn.Cmd.CommandText &= " T2.SERIAL LIKE @Serno"
                Conn.Cmd.Parameters.AddWithValue("@Serno", "%" & Serno.Trim.ToUpper & "%")
                Conn.Cmd.CommandText &= " ORDER BY T1.CALL_TSTMP DESC"
                Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY T1, HIST_SERIAL T2 "
                Conn1.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP "
                Conn1.Cmd.CommandText &= " AND T2.SERIAL LIKE @Serno"
                Conn1.Cmd.Parameters.AddWithValue("@Serno", "%" & Serno.Trim.ToUpper & "%")
            ElseIf PC_Name.Length > 0 Then
                Conn.Cmd.CommandText = "SELECT NAME, DATERANGE, LABEL_TYPE, RESULT, CALL_TSTMP, FILENAME, F_LINE, FACILITY "
                Conn.Cmd.CommandText &= "FROM HISTORY "
                ' Filters on the CALLER column, compared exactly with the PC name given.
                Conn.Cmd.CommandText &= "WHERE LABEL_TYPE IN ('STD','PRN') AND CALLER = @PC_Name"
                Conn.Cmd.Parameters.AddWithValue("@PC_Name", PC_Name)
                Conn.Cmd.CommandText &= " ORDER BY CALL_TSTMP DESC"
                Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY WHERE LABEL_TYPE IN ('STD','PRN') AND CALLER = @PC_Name"
                Conn1.Cmd.Parameters.AddWithValue("@PC_Name", PC_Name)
            End If


            tot_rec = 0

            Try
                ' The count only scales the progress bar. If it fails, 1 is used so the division
                ' below has a non-zero divisor, and Math.Min then holds the bar at 100. For
                ' example, with 1 as the count, row 3 gives 300 and the bar shows 100.
                tot_rec = Conn1.Cmd.ExecuteScalar
            Catch ex As Exception
                tot_rec = 1
            End Try

            rec_count = 0
            Reprint.ProgressBar1.Value = 0
            Reprint.ProgressBar1.Visible = True
            Reprint.GroupBox1.Visible = False
            Reprint.Stop_Btn.Visible = True
            Reprint.Progress_Date.Visible = True
            Try
                Common.DoEvents()
                Conn.Rdr = Conn.Cmd.ExecuteReader
                While Conn.Rdr.Read
                    rec_count += 1
                    ' The bar only moves forward, once per whole percent. Progress_Date shows the
                    ' first ten characters of the current row's time stamp, and because rows come
                    ' newest first it steps back in time.
                    If CInt(rec_count / tot_rec * 100) > Reprint.ProgressBar1.Value Then
                        Reprint.ProgressBar1.Value = Math.Min(CInt(rec_count / tot_rec * 100), 100)
                        Reprint.Progress_Date.Text = "Loaded until : " & Common.Return_TimeStamp(Conn.Rdr, 4).Substring(0, 10)
                        Common.DoEvents()
                    End If

                    ' Stopping keeps the rows already added. The reader is still closed and the
                    ' screen is still restored below.
                    If Stop_Load Then Exit While

                    ' Name, date range and file name form the key, and only consecutive rows are
                    ' compared. With rows keyed A, A, B, A in time-stamp order, the grid gets
                    ' three rows: the first A, B, and the last A. The row shown for a key is its
                    ' newest record.
                    acv_ext = Conn.Rdr.Item(0).ToString & Conn.Rdr.Item(1).ToString & Conn.Rdr.Item(5).ToString

                    If acv_ext <> name Then

                        Tstamp = Common.Return_TimeStamp(Conn.Rdr, 4)

                        ' Counts how many of STD and PRN exist for this file and patient. Exactly
                        ' 1 shows this row's own label type; any other count (both, or neither
                        ' under an archive clause) shows "STD + PRN".
                        Conn2.Cmd.CommandText = "SELECT COUNT(DISTINCT LABEL_TYPE) "
                        Conn2.Cmd.CommandText &= "FROM HISTORY "
                        Conn2.Cmd.CommandText &= "WHERE LABEL_TYPE IN ('STD','PRN') AND FILENAME = @Filename "
                        Conn2.Cmd.CommandText &= " AND NAME = @Name "
                        Conn2.Cmd.Parameters.Clear()
                        Conn2.Cmd.Parameters.AddWithValue("@Filename", Conn.Rdr.Item(5).ToString)
                        Conn2.Cmd.Parameters.AddWithValue("@Name", Conn.Rdr.Item(0).ToString)
                        If CInt(Conn2.Cmd.ExecuteScalar) = 1 Then
                            p_type = Conn.Rdr.Item(2).ToString
                        Else
                            p_type = "STD + PRN"
                        End If
                        ' This cell order is the one the Pos_ constants describe, and every
                        ' handler below depends on it.
                        Reprint.DataGridView2.Rows.Add(Conn.Rdr.Item(0).ToString, Conn.Rdr.Item(7).ToString, Conn.Rdr.Item(1).ToString, p_type, Tstamp, Conn.Rdr.Item(3).ToString, Conn.Rdr.Item(5).ToString,
                                                       Conn.Rdr.Item(6).ToString)
                        'Check if this Print was reprinted previously
                        Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_DETAIL WHERE CALL_TSTMP = '" & Tstamp & "'"
                        ' A time stamp with no HIST_DETAIL row gets LightYellow. Set_Buttons then
                        ' hides the MDC and MVR buttons while that row is selected.
                        If CInt(Conn1.Cmd.ExecuteScalar) = 0 Then
                            Reprint.DataGridView2.Rows(Reprint.DataGridView2.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightYellow
                        Else   'Check if it was Printed - Paper Size != ""
                            Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY WHERE CALL_TSTMP = '" & Tstamp & "' AND PAPERSIZE <> ''"
                            Dim s1 As Integer = Conn1.Cmd.ExecuteScalar
                            Conn1.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_PRINTOUT WHERE CALL_TSTMP = '" & Tstamp & "' "
                            num = Conn1.Cmd.ExecuteScalar
                            ' A detail row exists, but either no HISTORY row has a paper size or
                            ' no HIST_PRINTOUT row exists. LightGoldenrodYellow marks this case,
                            ' and Set_Buttons and STD_CheckedChanged treat it as not reprintable.
                            If s1 = 0 Or num = 0 Then
                                Reprint.DataGridView2.Rows(Reprint.DataGridView2.Rows.Count - 1).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                            End If
                        End If

                        ' The key is remembered so the next row with the same key is skipped.
                        name = acv_ext
                    End If
                End While
                Conn.Rdr.Close()
            Catch ex As Exception
                MsgBox("Error Reading History.  Call Zentaza-USA" & vbCrLf & "MSg:" & ex.Message)
            End Try

            Conn.Conn.Close()
            Conn1.Conn.Close()
            Conn2.Conn.Close()
        End If

        Conn.Dispose()
        Conn1.Dispose()
        Conn2.Dispose()
        Reprint.ProgressBar1.Visible = False
        Reprint.Progress_Date.Visible = False
        Reprint.Stop_Btn.Visible = False
        Reprint.GroupBox1.Visible = True
        ' Clearing a selector that was checked raises its CheckedChanged handler, which resets its
        ' look to the "ALL" text.
        Reprint.STD_Select.Checked = False
        Reprint.MAR_Select.Checked = False
        Reprint.MOR_Select.Checked = False
        Reprint.Pos_Select.Checked = False
        Reprint.P_Profile_Select.Checked = False
        Reprint.RxList_Select.Checked = False
        ' The panel is forced open after every load, whatever state it was in.
        PrintPanel_Open(Reprint, Nothing)

        ' Select_Btn_Click keeps the first qualifying row per patient and label type in the order
        ' set here.
        Reprint.DataGridView2.Sort(Reprint.Prt_Date, System.ComponentModel.ListSortDirection.Descending)

    End Sub
    ''' <summary>
    ''' Writes a reprint request for every selected row without a per-medication choice. For each
    ''' row, that file's stored lines are read in SEQ order. An F line whose name matches the row
    ''' opens a block of three lines (the row's F line, "T" plus What, and "I" plus file name and
    ''' time stamp), and each following M line is added. When What is "CDR", only controlled
    ''' medications pass. Each line is encrypted on its own into DSPREPRINT.TXT.
    ''' </summary>
    Public Sub Generate_Original_File(What As String)
        Dim fname As String
        Dim org_fn As List(Of String) = New List(Of String)
        Dim org_cf As List(Of String) = New List(Of String)


        Dim org_rep As List(Of String) = New List(Of String)
        Dim Conn As New SQL_Cls.SQL_Connectors(1)
        Dim RText, Text As String
        Dim written As Boolean = False
        Dim F_Line As F_Line_Struc
        Dim M_Line As M_Line_Struc
        Dim Written_M As Boolean = False


        If Common.OpenConnection2(Conn.Conn, DB_To_Use, True) Then
            Conn.Cmd = Conn.Conn.CreateCommand

            For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                'Position on next patient file
                Conn.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                Conn.Cmd.CommandText &= " WHERE T1.FILE_SEQ = T2.FILE_SEQ  AND DATA <> ''"
                Conn.Cmd.CommandText &= "  AND  T1.FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                Conn.Cmd.CommandText &= " ORDER BY SEQ"
                Conn.Rdr = Conn.Cmd.ExecuteReader
                While Conn.Rdr.Read()
                    RText = Conn.Rdr(0)
                    ' The query excludes empty DATA, so the first character always exists here.
                    If RText.Substring(0, 1).ToUpper = "F" Then
                        written = False
                        If Not Written_M Then
                            If org_rep.Count > 0 Then
                                If org_rep(org_rep.Count - 1).StartsWith("I") Then
                                    org_rep.RemoveAt(org_rep.Count - 1) 'Remove the I line of the patient header
                                    org_rep.RemoveAt(org_rep.Count - 1) 'Remove F_Line in Reprint List to be overwritten to insert the M_Line if No M_Line is present in the F line
                                    org_rep.RemoveAt(org_rep.Count - 1) 'Remove the T line in the reprint LIst to be overwritten to insert Printdetail line below.
                                End If
                            End If
                        End If
                        Written_M = False


                        ' The leading record letter is cut off before parsing.
                        F_Line = Common.Read_F_Line(RText.Substring(1, RText.Length - 1))
                        ' The name is rebuilt as upper-case last name, comma, space, upper-case
                        ' first name, and must equal the grid's name cell exactly. A file can hold
                        ' several patients, and only the selected one is copied.
                        If F_Line.LastName.ToUpper + ", " + F_Line.FirstName.ToUpper() = Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString Then
                            ' Switches Config.Std and Config.Rpt to this patient's configuration
                            ' before its M lines are parsed, since Read_M_Line reads Config.Std
                            ' and the controlled-drug check reads Config.Rpt.
                            Load_Required_Config(F_Line)
                            org_rep.Add(Reprint.DataGridView2.SelectedRows(i).Cells(7).Value.ToString)
                            org_rep.Add("T " & What)
                            org_rep.Add("I" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString() & "|" & Common.Return_TimeStamp(Reprint.DataGridView2.SelectedRows(i).Cells(4).Value.ToString))
                            written = True
                        End If
                    ElseIf RText.Substring(0, 1) = "M" And written Then
                        M_Line = Common.Read_M_Line(RText, Config.Std.Force_Db_Desc)
                        ' For "CDR", a line passes only when its CSA schedule is valid at the
                        ' configured level. Every other report type takes all M lines.
                        If (What = "CDR" And Cmn_Nonsql.CDR_Valid_Controlled_Med(Config.Rpt.CtrlDrug_CSA_Level, M_Line.CSA_Schedule)) Or What <> "CDR" Then
                            org_rep.Add(RText)
                            Written_M = True
                        End If
                    End If
                End While
                Conn.Rdr.Close()

                ' Applies the same clean-up to the last block of this file, which no following F
                ' line would trigger.
                If Not Written_M Then
                    If org_rep.Count > 0 Then
                        If org_rep(org_rep.Count - 1).StartsWith("I") Then
                            org_rep.RemoveAt(org_rep.Count - 1)
                            org_rep.RemoveAt(org_rep.Count - 1)
                            org_rep.RemoveAt(org_rep.Count - 1)
                        End If
                    End If
                End If

            Next
            Conn.Conn.Close()
        End If


        ' When nothing was collected, no file is written, so Print_In_Progress is not blocked by
        ' an empty request.
        If org_rep.Count > 0 Then
            fname = Common.DataDir & DispReprint
            Dim sw As StreamWriter = New StreamWriter(fname, False)
            For i = 0 To org_rep.Count - 1
                sw.WriteLine(Cmn_Nonsql.AES_Encrypt(org_rep(i)))
            Next
            sw.Flush()
            sw.Close()
            sw.Dispose()
            org_rep.Clear()
        Else
            If What = "CDR" Then
                MsgBox("No Controlled Meds in the Selection")
            Else
                MsgBox("No Records found")
            End If
        End If
        Conn.Dispose()
    End Sub

    ''' <summary>
    ''' For each selected row, collects the file name, the F line and the MDC_Select text (ALL, STD
    ''' or PRN, cycled by MDC_Select_Click). Building DSPREPRINT.TXT is left to MDC_File_Generate.
    ''' </summary>
    Public Sub MDC_Button_Click(sender As Object, e As EventArgs)
        Dim mdc_list As List(Of Common.Non_SQL.MDC_Gen_Struc) = New List(Of Common.Non_SQL.MDC_Gen_Struc)
        Dim MDC_Gen As Common.Non_SQL.MDC_Gen_Struc
        Dim fname As String

        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub


        For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            ' MDC_Gen is a structure, so each Add stores a copy. Reusing the variable for the next
            ' row does not alter earlier entries.
            MDC_Gen.File = Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString
            MDC_Gen.Fline = Reprint.DataGridView2.SelectedRows(i).Cells(7).Value.ToString
            MDC_Gen.Label_Type = Reprint.MDC_Select.Text

            mdc_list.Add(MDC_Gen)
        Next
        fname = Common.DataDir & DispReprint
        Common.MDC_File_Generate(mdc_list, Config, DB_To_Use, fname)

    End Sub

    ''' <summary>
    ''' Used by Select_Btn_Click to remember which pairs of label type and patient already have a
    ''' selected row.
    ''' </summary>
    Public Structure Sel_Struc
        Dim name As String
        Dim Date1 As String
    End Structure

    ''' <summary>
    ''' Returns True when the F line's Guid field, trimmed, has at least 10 characters. The Get_Info
    ''' calls follow the F-line field order up to Guid; the calls reading into used_guids are there
    ''' only to keep that order.
    ''' </summary>
    Public Function F_Line_Has_Guid(RText As String) As Boolean
        Dim Ret_F_Data As F_Line_Struc = Cmn_Nonsql.Reset_F_Line()
        Dim tstmp As Date = Now()
        Dim used_guids As String

        Common.Get_Info(RText, Ret_F_Data.FileNo)
        Common.Get_Info(RText, Ret_F_Data.LastName)
        Common.Get_Info(RText, Ret_F_Data.FirstName)
        Common.Get_Info(RText, Ret_F_Data.BirthName)
        Common.Get_Info(RText, Ret_F_Data.BirthDate)
        Common.Get_Info(RText, Ret_F_Data.Adr1)
        Common.Get_Info(RText, Ret_F_Data.Adr2)
        Common.Get_Info(RText, Ret_F_Data.City)
        Common.Get_Info(RText, Ret_F_Data.State)
        Common.Get_Info(RText, Ret_F_Data.Zip)
        Common.Get_Info(RText, Ret_F_Data.Phone)
        Common.Get_Info(RText, used_guids) 'Cell Code Group (Deprecated)
        Common.Get_Info(RText, used_guids) 'Unit Code Group (Deprecated)
        Common.Get_Info(RText, Ret_F_Data.Language)
        Common.Get_Info(RText, Ret_F_Data.Location)
        Common.Get_Info(RText, Ret_F_Data.Facility)
        Common.Get_Info(RText, Ret_F_Data.Allergies)
        Common.Get_Info(RText, Ret_F_Data.Diagnosis)
        Common.Get_Info(RText, Ret_F_Data.Other)
        Common.Get_Info(RText, Ret_F_Data.Gender)
        Common.Get_Info(RText, Ret_F_Data.Patient_Doctor)
        Common.Get_Info(RText, Ret_F_Data.Custom_Intake_Times)
        Common.Get_Info(RText, Ret_F_Data.Custom_Print_Set)
        Common.Get_Info(RText, Ret_F_Data.AM_Receive_Time)
        Common.Get_Info(RText, Ret_F_Data.PM_Receive_Time)
        Common.Get_Info(RText, Ret_F_Data.SP_Receive_Time)
        Common.Get_Info(RText, Ret_F_Data.HS_Receive_Time)

        Common.Get_Info(RText, used_guids) 'IsLocked
        Common.Get_Info(RText, Ret_F_Data.Specific_Config)


        Common.Get_Info(RText, used_guids) 'IsCMSLocked
        Common.Get_Info(RText, used_guids) 'Mar Name
        Common.Get_Info(RText, used_guids) 'Package Serial

        Common.Get_Info(RText, Ret_F_Data.Comments)
        Common.Get_Info(RText, used_guids)  'Add Print Comment
        Common.Get_Info(RText, Ret_F_Data.Guid)


        If Ret_F_Data.Guid.Trim.Length >= 10 Then
            Return True
        End If
        Return False
    End Function
    Public Function Contient_PRN(L As String) As Boolean
        ' A case-insensitive search for ",PRN" anywhere in the line, so a PRN field at any
        ' position after the first marks the line.
        If L.ToUpper.Contains(",PRN") Then

            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Fills the Med_Selection tree for the selected rows and shows it; the dialog's OK then writes
    ''' the request. For each row, the file's lines are read in SEQ order, and the F line matching
    ''' the row's patient turns on collection. Each following M line becomes a medication node. A
    ''' patient with no usable medication gets no node, and the dialog appears only when at least
    ''' one patient remains.
    ''' </summary>
    Public Sub Do_Original_Med_Selection(What As String)
        Dim Txt As String = ""
        Dim line As String
        Dim Prn_Or_Not As Boolean
        Dim sN_Tstmp As String
        Dim All_Meds As TreeNode()
        Dim Med_Line_Text() As String
        Dim mcount As Integer
        Dim subnode As TreeNode
        Dim patient As TreeNode
        Dim Conn As New SQL_Cls.SQL_Connectors(1)
        Dim med_count As Integer = 0
        Dim call_ts As String = ""
        Dim fln As String
        Dim F_Line As F_Line_Struc


        Reset_Auto_Logoff_Timer()
        Med_Selection.TreeView1.Nodes.Clear()
        Prn_Or_Not = False

        ' The dialog's OK handler puts this text on the "T" line of the request, so What decides
        ' the report type.
        Med_Selection.Print_Type.Text = What


        If Common.OpenConnection2(Conn.Conn, DB_To_Use, True) Then
            Conn.Cmd = Conn.Conn.CreateCommand
            For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                med_count = 0

                'Check patient has Meds in Selection
                Conn.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                Conn.Cmd.CommandText &= " WHERE T1.FILE_SEQ = T2.FILE_SEQ "
                Conn.Cmd.CommandText &= "  AND  T1.FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                ' This count includes rows with empty DATA, which the read below skips. The array
                ' is therefore never smaller than the number of nodes added.
                med_count = Conn.Cmd.ExecuteScalar
                If med_count > 0 Then

                    'Instantiate the Table to the exact count of meds of the patient
                    ReDim All_Meds(med_count - 1)
                    mcount = 0
                    'Position on next patient file
                    Conn.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                    Conn.Cmd.CommandText &= " WHERE T1.FILE_SEQ = T2.FILE_SEQ  AND DATA <> ''"
                    Conn.Cmd.CommandText &= "  AND  T1.FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                    Conn.Cmd.CommandText &= " ORDER BY SEQ"
                    Conn.Rdr = Conn.Cmd.ExecuteReader
                    While Conn.Rdr.Read()
                        ' Has the same value on every pass: the selected row's time stamp, carried
                        ' into each node tag.
                        call_ts = Common.Return_TimeStamp(Reprint.DataGridView2.SelectedRows(i).Cells(4).Value.ToString)
                        fln = Conn.Rdr.Item(0)

                        If fln.Substring(0, 1).ToUpper = "F" Then
                            ' Collection stops at every F line and resumes only when that F line
                            ' belongs to the selected patient.
                            Prn_Or_Not = False
                            F_Line = Common.Read_F_Line(fln)
                            If F_Line.LastName.ToUpper + ", " + F_Line.FirstName.ToUpper() = Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString Then
                                Load_Required_Config(F_Line)
                                ' The F line is kept with its leading letter. Txt holds the last
                                ' matching F line, which goes into the patient tag.
                                Txt = "P###"
                                Txt &= fln
                                Load_Required_Config(F_Line)

                                Prn_Or_Not = True
                            End If
                        ElseIf fln.Substring(0, 1) = "M" And Prn_Or_Not Then
                            ' Fields are split on commas. An M line needs at least four fields,
                            ' and at least nine when the lookup below runs, since field 8 is read
                            ' then.
                            Med_Line_Text = Split(fln, ",")
                            Dim valid As Boolean = True

                            ' A blank name (field 1) or description (field 3) is filled from the
                            ' NDC record found by field 8. For "CDR" the lookup always runs,
                            ' because the CSA schedule comes from it.
                            If Med_Line_Text(1).Trim.Length = 0 Or Med_Line_Text(3).Trim.Length = 0 Or What = "CDR" Then

                                Dim ndc_Info As NDCData_Struc = Common.Read_NDC(Med_Line_Text(8).Trim)
                                If ndc_Info.Name.Trim.Length > 0 Then Med_Line_Text(1) = ndc_Info.Name
                                If ndc_Info.Desc.Trim.Length > 0 Then Med_Line_Text(3) = ndc_Info.Desc
                                If What = "CDR" Then
                                    ' A medication whose schedule fails the configured CSA level
                                    ' is left out of a CDR selection.
                                    If Not Cmn_Nonsql.CDR_Valid_Controlled_Med(Config.Rpt.CtrlDrug_CSA_Level, ndc_Info.CSA_Schedule) Then 'CDR
                                        valid = False
                                    End If
                                End If
                            End If
                            If valid Then
                                ' The node text is fields 1, 2 and 3 joined by comma and space.
                                All_Meds(mcount) = New TreeNode(Med_Line_Text(1).ToString & ", " & Med_Line_Text(2).ToString & ", " & Med_Line_Text(3).ToString)
                                ' PRN lines get a Bisque background, regular lines a white one.
                                If Contient_PRN(fln) Then
                                    All_Meds(mcount).Tag = "PRN###" & fln & "###" & call_ts
                                    All_Meds(mcount).BackColor = Color.Bisque
                                Else
                                    All_Meds(mcount).Tag = "REG###" & fln & "###" & call_ts
                                    All_Meds(mcount).BackColor = Color.White
                                End If
                                mcount += 1
                            End If
                        End If
                    End While
                    Conn.Rdr.Close()

                    ' Trims the array to the nodes actually built. With none, mcount - 1 is -1 and
                    ' the array becomes empty, which the test below catches.
                    ReDim Preserve All_Meds(mcount - 1)


                    If All_Meds.Count > 0 Then
                        ' The patient node is created with its medication nodes as children in one
                        ' step.
                        patient = New TreeNode(Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString, All_Meds)

                        patient.Tag = "PATIENT###" & Txt & "###" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString

                        Med_Selection.TreeView1.Nodes.Add(patient)
                    End If


                End If
            Next
            Conn.Conn.Close()
        End If

        If Med_Selection.TreeView1.Nodes.Count > 0 Then
            Med_Selection.TreeView1.ExpandAll()
            Med_Selection.ShowDialog()
        End If
        Conn.Dispose()
    End Sub

    ''' <summary>
    ''' With Pos_Select checked, the user picks medications first. Otherwise every medication in the
    ''' selection is written at once.
    ''' </summary>
    Public Sub POS_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub

        If Reprint.Pos_Select.Checked = True Then
            Do_Original_Med_Selection("POS")
            Exit Sub
        End If
        Generate_Original_File("POS")

    End Sub

    ''' <summary>
    ''' Writes a request for blank MAR pages into DSPREPRINT.TXT. For each selected row it writes
    ''' the file's P lines, the matching patient's F line followed by "T BLANK_M7", and that
    ''' patient's M lines, each encrypted.
    ''' </summary>
    Public Sub GenerateEmptyMARToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim conn As New SQL_Cls.SQL_Connectors(1)
        Dim fname As String
        Dim RText As String
        Dim F_Line As F_Line_Struc
        Dim Written_P As Boolean

        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then
            conn.Dispose()
            Exit Sub
        End If

        fname = Common.DataDir & DispReprint

        ' Opening without append truncates any previous request before the append writer starts.
        Dim sw As StreamWriter = New StreamWriter(fname, False)
        sw.Close()
        sw.Dispose()
        sw = New StreamWriter(fname, True) 'Just Open the Reprint List to Append
        If Common.OpenConnection2(conn.Conn, DB_To_Use, True) Then

            conn.Cmd = conn.Conn.CreateCommand

            For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                Written_P = False
                'Position on next patient file
                conn.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA_ROOT T1, HIST_FILEDATA T2 "
                conn.Cmd.CommandText &= " WHERE T1.FILE_SEQ = T2.FILE_SEQ "
                conn.Cmd.CommandText &= "  AND  T1.FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                conn.Cmd.CommandText &= " ORDER BY SEQ"
                conn.Rdr = conn.Cmd.ExecuteReader
                While conn.Rdr.Read
                    RText = conn.Rdr.Item(0).ToString
                    If RText.Trim.Length > 0 Then
                        ' P lines are copied for every file, whichever patient they follow. Only F
                        ' and M lines are filtered by patient.
                        If RText.Substring(0, 1) = "P" Then
                            sw.WriteLine(Cmn_Nonsql.AES_Encrypt(RText))
                        ElseIf RText.Substring(0, 1).ToUpper = "F" Then
                            F_Line = Common.Read_F_Line(RText.Substring(1, RText.Length - 1))

                            If F_Line.LastName.ToUpper + ", " + F_Line.FirstName.ToUpper() = Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString Then
                                ' Rebuilt so the record letter is always an upper-case F, even
                                ' when the stored line began with a lower-case f.
                                RText = "F" + RText.Substring(1, RText.Length - 1)
                                sw.WriteLine(Cmn_Nonsql.AES_Encrypt(RText))
                                sw.WriteLine(Cmn_Nonsql.AES_Encrypt("T BLANK_M7"))
                                Written_P = True
                            Else
                                Written_P = False
                            End If
                        ElseIf RText.Substring(0, 1) = "M" Then
                            If Written_P Then
                                sw.WriteLine(Cmn_Nonsql.AES_Encrypt(RText))
                            End If
                        End If
                    End If
                End While
                conn.Rdr.Close()
            Next
            conn.Conn.Close()
        End If
        sw.Flush()
        sw.Close()
        sw.Dispose()
        conn.Dispose()
    End Sub

    ''' <summary>
    ''' InputBox gives an empty string on Cancel, so nothing is loaded then. Passing Nothing as the
    ''' first argument makes DataGrid_Load take the serial branch.
    ''' </summary>
    Public Sub Serial_Search_Click(sender As Object, e As EventArgs)
        Dim srch_string As String
        Reset_Auto_Logoff_Timer()
        'See the History Serial for this value
        srch_string = InputBox("Enter all or Part of a Serial Number : ", "Search Box", "")
        If srch_string.Length > 0 Then
            DataGrid_Load(Nothing, srch_string)
            Reprint.Showall_button.Visible = True
        End If
    End Sub

    Public Sub Clr_Btn_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        For i = 0 To Reprint.DataGridView2.Rows.Count - 1
            If Reprint.DataGridView2.Rows(i).Selected Then
                Reprint.DataGridView2.Rows(i).Selected = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the current selection with at most one row per label type and patient. A row
    ''' qualifies when its range begins on or after St_Date and ends on or before End_Date, and its
    ''' facility matches unless "Any Facility" is chosen. Its result must also be Success or
    ''' Incomplete or contain "/", and the row must not be Bisque. Rows are taken in grid order, so
    ''' the first qualifying row of each pair wins.
    ''' </summary>
    Public Sub Select_Btn_Click(sender As Object, e As EventArgs)
        Dim sel As Sel_Struc
        Dim conv_date, filt_first_date, filt_last_date, filt_sel_date As String
        Dim subtotal As List(Of Sel_Struc) = New List(Of Sel_Struc)
        Dim already_selected As Boolean

        Reset_Auto_Logoff_Timer()

        For i = 0 To Reprint.DataGridView2.Rows.Count - 1
            If Reprint.DataGridView2.Rows(i).Selected Then
                Reprint.DataGridView2.Rows(i).Selected = False
            End If
        Next
        subtotal.Clear()

        For i = 0 To Reprint.DataGridView2.Rows.Count - 1
            'Convert date to YYYYMMDD format (8 characters) 
            conv_date = Reprint.DataGridView2.Rows(i).Cells(2).Value.ToString.Substring(0, 4) &
                                     Reprint.DataGridView2.Rows(i).Cells(2).Value.ToString.Substring(5, 2) &
                             Reprint.DataGridView2.Rows(i).Cells(2).Value.ToString.Substring(8, 2)
            filt_first_date = Format(Reprint.St_Date.Value.Date, "yyyyMMdd").ToString
            ' In the date range cell, the first date has its year at characters 0–3, month at 5–6
            ' and day at 8–9. The second starts at 13, with year 13–16, month 18–19 and day 21–22.
            ' A cell shorter than 23 characters makes Substring throw.
            filt_sel_date = Reprint.DataGridView2.Rows(i).Cells(2).Value.ToString.Substring(13, 4) &
                            Reprint.DataGridView2.Rows(i).Cells(2).Value.ToString.Substring(18, 2) &
                            Reprint.DataGridView2.Rows(i).Cells(2).Value.ToString.Substring(21, 2)
            filt_last_date = Format(Reprint.End_Date.Value.Date, "yyyyMMdd").ToString

            ' Both sides are yyyyMMdd strings, so plain string comparison orders them by date.
            If conv_date >= filt_first_date And filt_sel_date <= filt_last_date Then
                If Reprint.DataGridView2.Rows(i).Cells(1).Value.ToString.ToUpper = Reprint.Facility.Text.Trim.ToUpper Or Reprint.Facility.Text = "Any Facility" Then
                    If (Reprint.DataGridView2.Rows(i).Cells(5).Value.ToString = "Success" Or Reprint.DataGridView2.Rows(i).Cells(5).Value.ToString = "Incomplete" Or Reprint.DataGridView2.Rows(i).Cells(5).Value.ToString.Contains("/")) Then
                        If Reprint.DataGridView2.Rows(i).DefaultCellStyle.BackColor <> Color.Bisque Then
                            already_selected = False
                            For j = 0 To subtotal.Count - 1
                                ' Label type and name are joined as the key, so the same patient
                                ' can still get one row per label type.
                                If subtotal(j).name = Reprint.DataGridView2.Rows(i).Cells(3).Value.ToString & Reprint.DataGridView2.Rows(i).Cells(0).Value.ToString Then
                                    already_selected = True
                                End If
                            Next
                            If Not already_selected Then
                                Reprint.DataGridView2.Rows(i).Selected = True
                                sel.name = Reprint.DataGridView2.Rows(i).Cells(3).Value.ToString & Reprint.DataGridView2.Rows(i).Cells(0).Value.ToString
                                sel.Date1 = conv_date
                                subtotal.Add(sel)
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reloads the unfiltered list. Because no archive clause is given, DB_To_Use also goes back to
    ''' the history database.
    ''' </summary>
    Public Sub Showall_button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        DataGrid_Load()
        Reprint.Showall_button.Visible = False

    End Sub
    Public Sub Search_Button_Click(sender As Object, e As EventArgs)
        Dim srch_string As String
        Reset_Auto_Logoff_Timer()
        srch_string = InputBox("Search : ", "Search Box", "")
        If srch_string.Length > 0 Then
            ' Nothing as the serial number leaves the name and facility search as the branch
            ' taken.
            DataGrid_Load(srch_string, Nothing)
            Reprint.Showall_button.Visible = True
        End If
    End Sub

    Public Sub DataGridView2_KeyPress(sender As Object, e As KeyPressEventArgs)
        Reset_Auto_Logoff_Timer()
        ' Any key typed in the grid opens the search box.
        Search_Button_Click(sender, e)
    End Sub

    Public Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' Button visibility depends on the selected rows, so it is recomputed on every selection
        ' change.
        Set_Buttons()
    End Sub

    Public Sub Exit_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Reprint.Close()
    End Sub

    Public Sub Printall_Btn_Click(sender As Object, e As EventArgs)

        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then
            Exit Sub
        End If

        ' Checked means a per-medication selection with "STD". Unchecked writes the whole
        ' time-stamp list to DSPORIG.TXT.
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
    ''' Returns True while any request file is still in DataDir. The files this module writes are
    ''' among those listed, so a new request is refused until the earlier file no longer exists.
    ''' </summary>
    Public Function Print_In_Progress() As Boolean
        'Check if there is no reprints running 
        If My.Computer.FileSystem.FileExists(Common.DataDir + "\BASIC.dat") Or
        My.Computer.FileSystem.FileExists(Common.DataDir & DispManual) Or
        My.Computer.FileSystem.FileExists(Common.DataDir & DispReprint) Or
        My.Computer.FileSystem.FileExists(Common.DataDir & DispOrig) Or
        My.Computer.FileSystem.FileExists(Common.DataDir & CfgPreview) Or
        My.Computer.FileSystem.FileExists(Common.DataDir & DispMVR) Or
        My.Computer.FileSystem.FileExists(Common.DataDir & DispMDC) Or
        My.Computer.FileSystem.FileExists(Common.DataDir + "\ZENTAZA_CONVERTED.DAT") Then
            MsgBox("Printing in Progress.. Cannot submit a new Print request until previous Printout is completed.")
            Return True
        End If
        Return False
    End Function

    Public Sub MVR_Button_Click(sender As Object, e As EventArgs)
        Dim org_fn As List(Of Common.Non_SQL.MVR_Gen_Struc) = New List(Of Common.Non_SQL.MVR_Gen_Struc)
        Dim org_tstmp As List(Of String) = New List(Of String)
        Dim MVR_Gen As Common.Non_SQL.MVR_Gen_Struc
        Dim fname As String

        ' Print_In_Progress shows its own message, so callers just return.
        If Print_In_Progress() Then Exit Sub

        Reset_Auto_Logoff_Timer()

        For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            MVR_Gen.Facility = Reprint.DataGridView2.SelectedRows(i).Cells(1).Value.ToString
            MVR_Gen.File = Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString
            MVR_Gen.Fline = Reprint.DataGridView2.SelectedRows(i).Cells(7).Value.ToString
            MVR_Gen.Label_Type = Reprint.MVR_Select.Text
            org_fn.Add(MVR_Gen)
        Next

        ' All selected F lines must carry a Guid for the time-stamp based generator; one line
        ' without it sends the whole selection to the per-file generator. With no row selected,
        ' the flag stays True and the newer generator gets an empty list.
        Dim All_F_Line_has_GUID As Boolean = True
        For i = 0 To org_fn.Count - 1
            If Not F_Line_Has_Guid(org_fn(i).Fline) Then
                All_F_Line_has_GUID = False
                Exit For
            End If
        Next
        If All_F_Line_has_GUID Then
            Dim conn As New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(conn.Conn, DB_To_Use, True) Then
                conn.Cmd = conn.Conn.CreateCommand
                For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    ' Every distinct call time stamp of the file and patient is collected, not
                    ' only the one shown, because one grid row can stand for several consecutive
                    ' records.
                    conn.Cmd.CommandText = "SELECT DISTINCT CALL_TSTMP FROM HISTORY "
                    conn.Cmd.CommandText &= " WHERE FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                    conn.Cmd.CommandText &= " AND NAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString.Replace("'", "''") & "'"
                    conn.Rdr = conn.Cmd.ExecuteReader
                    While conn.Rdr.Read
                        org_tstmp.Add(Common.Return_TimeStamp(conn.Rdr, 0))
                    End While
                    conn.Rdr.Close()
                Next
                conn.Conn.Close()
            End If
            Common.MVR_File_Generate_New(org_tstmp, Config, DB_To_Use, Common.DataDir & DispReprint, Reprint.MVR_Select.Text)
        Else
            Common.MVR_File_Generate_Old(org_fn, Config, DB_To_Use, Common.DataDir & DispReprint)
        End If

    End Sub

    Public Sub MAR_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub


        If Reprint.MAR_Select.Checked = True Then
            Do_Original_Med_Selection("MAR")
        Else
            Generate_Original_File("MAR")
        End If

    End Sub

    Public Sub MOR_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub


        If Reprint.MOR_Select.Checked = True Then
            Do_Original_Med_Selection("MOR")
        Else
            Generate_Original_File("MOR")
        End If
    End Sub

    ''' <summary>
    ''' Grows the panel in steps of 25, from one past its width up to 233, then sets it to exactly
    ''' 233. From 28 the steps are 29, 54, 79, 104, 129, 154, 179, 204 and 229. A panel already 233
    ''' wide skips the loop and is only repositioned. Hovering over the TabControl also calls this.
    ''' </summary>
    Public Sub PrintPanel_Open(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        Dim lng As Integer
        'Open The Print_Panel
        For lng = Reprint.TabControl1.Size.Width + 1 To 233 Step 25
            Reprint.TabControl1.Size = New Point(lng, Reprint.DataGridView2.Size.Height - 103)
            Reprint.TabControl1.Location = New Point(Reprint.Width - (lng + 15), 130)
            Common.DoEvents()
        Next
        ' The final top is taken from the grid's position, while the steps use a fixed top of 130.
        Reprint.TabControl1.Size = New Point(233, Reprint.DataGridView2.Size.Height - 103)
        Reprint.TabControl1.Location = New Point(Reprint.Width - 256, Reprint.DataGridView2.Location.Y + 103)

    End Sub

    Public Sub PrintPanel_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' A width of exactly 28 is the closed state that PrintPanel_Close leaves, so each click
        ' toggles.
        If Reprint.TabControl1.Size.Width = 28 Then
            PrintPanel_Open(Reprint, Nothing)
        Else
            PrintPanel_Close()
        End If


    End Sub

    Public Sub PrintPanel_Close()
        Dim lng As Integer
        Reset_Auto_Logoff_Timer()
        ' Shrinks in steps of 25 from the current width. From 233 that is 233, 208, and so on down
        ' to 33, then exactly 28.
        For lng = Reprint.TabControl1.Size.Width To 28 Step -25
            Reprint.TabControl1.Size = New Point(lng, Reprint.DataGridView2.Size.Height - 103)
            Reprint.TabControl1.Location = New Point(Reprint.Width - (lng + 15), 130)
        Next
        Reprint.TabControl1.Size = New Point(28, Reprint.DataGridView2.Size.Height - 103)
        Reprint.TabControl1.Location = New Point(Reprint.Width - 49, Reprint.DataGridView2.Location.Y + 103)

    End Sub

    Public Sub RXList_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub

        If Reprint.RxList_Select.Checked = True Then
            Do_Original_Med_Selection("RXLIST")
        Else
            Generate_Original_File("RXLIST")
        End If
    End Sub

    Public Sub CSMDR_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub


        If Reprint.CSMDR_Select.Checked = True Then
            Do_Original_Med_Selection("CSMDR")
        Else
            Generate_Original_File("CSMDR")
        End If

    End Sub

    ''' <summary>
    ''' Looks up the facility by trimmed, case-insensitive ID and keeps the first match. With no
    ''' match, Fac_No is -1 and the config name is "-- Standard --".
    ''' </summary>
    Public Sub Set_Facility_Info(Facility As String)
        Dim tstamp As Date = Now()
        Facility_Info.Fac_No = -1 'Not Defined - Std configuration

        For i = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities(i).Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim Then
                Facility_Info.Fac_No = i
                Exit For
            End If
        Next
        If Facility_Info.Fac_No >= 0 Then
            Facility_Info.Facility_Config = Config.Common.Facilities(Facility_Info.Fac_No).Facility_Config
        Else
            Facility_Info.Facility_Config = "-- Standard --"
        End If

    End Sub
    ''' <summary>
    ''' Shared by Set_Facility_Info and Load_Required_Config; each call overwrites it.
    ''' </summary>
    Private Facility_Info As Common.Non_SQL.Facility_Struc
    ''' <summary>
    ''' Chooses the configuration for one patient. A Specific_Config on the F line wins, then the
    ''' facility's configuration, then the standard one at index 0. For a named configuration,
    ''' Config.Std and Config.Rpt are taken from the entries at the index whose name matches, with
    ''' the last match winning. If no entry has that name, the current pair stays as it was.
    ''' </summary>
    Public Sub Load_Required_Config(F_Line As F_Line_Struc)
        Dim required As String
        Dim found As Boolean
        Dim Tstamp As Date = Now()

        required = "-- Standard --"
        found = False
        ' Only Nothing or "-- Standard --" in any case falls through to the facility; an empty
        ' string counts as a configuration name.
        If F_Line.Specific_Config IsNot Nothing Then
            If F_Line.Specific_Config.ToUpper <> "-- Standard --".ToUpper Then
                required = F_Line.Specific_Config.Trim
                found = True
            End If
        End If

        Set_Facility_Info(F_Line.Facility)

        If Facility_Info.Fac_No >= 0 And Not found Then
            If Facility_Info.Facility_Config IsNot Nothing Then
                If Facility_Info.Facility_Config.ToUpper <> "-- Standard --".ToUpper Then
                    required = Facility_Info.Facility_Config.Trim
                    found = True
                End If
            End If
        End If

        If Not found Then
            required = "-- Standard --"
        End If

        'Now Select the Appropriate Config
        If required.ToUpper = "-- Standard --".ToUpper Then
            Config.Std = Full_Config.Std(0)
            Config.Rpt = Full_Config.Rpt(0)
        Else
            ' When the wanted name is already the current one, nothing changes.
            If required.ToUpper.Trim <> Config.Std.Config_Name.Trim.ToUpper Then
                ' With a single configuration there is nothing else to choose, so index 0 is used
                ' whatever the name.
                If Full_Config.Std.Count > 1 Then
                    For i = 0 To Full_Config.Std.Count - 1
                        If required.ToUpper.Trim = Full_Config.Std(i).Config_Name.Trim.ToUpper Then
                            Config.Std = Full_Config.Std(i)
                            Config.Rpt = Full_Config.Rpt(i)
                        End If
                    Next
                Else
                    Config.Std = Full_Config.Std(0)
                    Config.Rpt = Full_Config.Rpt(0)
                End If

            End If
        End If
    End Sub

    Public Sub Ctrl_Drug_Report_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub

        ' Checked before anything else, so an empty selection never reaches the file builders.
        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            MsgBox("No Records include Controlled Meds")
            Exit Sub
        End If


        If Reprint.CtrlDrug_Select.Checked = True Then
            Med_Selection.Print_Type.Text = "CDR"
            Do_Original_Med_Selection("CDR")
        Else
            Generate_Original_File("CDR")
        End If


    End Sub

    Public Sub Profile_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub


        If Reprint.P_Profile_Select.Checked = True Then
            Med_Selection.Print_Type.Text = "PROFILE"
            Do_Original_Med_Selection("PROFILE")
        Else
            Generate_Original_File("PROFILE")
        End If


    End Sub

    ''' <summary>
    ''' Writes DSPORIG.TXT. Its encrypted first line holds Hdr_Only as "True" or "False". Then, for
    ''' each selected row, every distinct history record of that patient and file follows in time
    ''' order: time stamp, paper type, paper size, label type, config, name and the database in use,
    ''' joined by "|". On any exception, the partly written file is deleted so it does not block
    ''' Print_In_Progress, and an error is shown.
    ''' </summary>
    Public Sub Generate_Tstamp_List(Hdr_Only As Boolean)
        Dim fname As String
        Dim tmp1 As String
        Dim tmp_filen As String = ""

        Dim tmp_filen1 As String = ""

        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub


        'Open orig_reprint file to write into
        Dim sw As StreamWriter = Nothing
        Dim conn As New SQL_Cls.SQL_Connectors(1)
        Try
            fname = Common.DataDir & DispOrig
            sw = New StreamWriter(fname)
            If Common.OpenConnection2(conn.Conn, DB_To_Use, True) Then
                conn.Cmd = conn.Conn.CreateCommand
                sw.WriteLine(Cmn_Nonsql.AES_Encrypt(Hdr_Only.ToString))
                For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    conn.Cmd.CommandText = "SELECT DISTINCT T1.CALL_TSTMP, PAPERTYPE, PAPERSIZE, LABEL_TYPE, CONFIG, NAME FROM HISTORY T1 " &
                                           "WHERE T1.NAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString.Replace("'", "''") & "'"
                    conn.Cmd.CommandText &= " AND T1.FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "' ORDER BY T1.CALL_TSTMP"

                    conn.Rdr = conn.Cmd.ExecuteReader
                    While conn.Rdr.Read
                        tmp1 = Common.Return_TimeStamp(conn.Rdr, 0) & "|" &
                            conn.Rdr.Item(1).ToString & "|" &
                            conn.Rdr.Item(2).ToString & "|" &
                            conn.Rdr.Item(3).ToString & "|" &
                            conn.Rdr.Item(4).ToString & "|" &
                            conn.Rdr.Item(5).ToString & "|" & DB_To_Use
                        tmp_filen1 = conn.Rdr.Item(5).ToString
                        sw.WriteLine(Cmn_Nonsql.AES_Encrypt(tmp1))
                    End While
                    conn.Rdr.Close()
                Next
                conn.Conn.Close()
            End If

            sw.Close()
            sw.Dispose()
        Catch x As Exception
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If
            conn.Dispose()
            If File.Exists(fname) Then File.Delete(fname)
            MsgBox("Error Generating Original Reprint Request", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
        End Try
    End Sub
    Public Sub Header_Button_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub

        ' True marks the same time-stamp list as header only.
        Generate_Tstamp_List(True)

    End Sub

    ''' <summary>
    ''' Any selected row marked LightGoldenrodYellow makes the selection not reprintable. In that
    ''' case, as when checked, the selector shows the image with no text; otherwise it shows "ALL".
    ''' The Checked value itself is not changed here.
    ''' </summary>
    Public Sub STD_CheckedChanged(sender As Object, e As EventArgs)
        Dim Reprintable As Boolean = True
        Dim index, sind As Integer

        Reset_Auto_Logoff_Timer()
        For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            index = Reprint.DataGridView2.SelectedRows(i).Index
            If Reprint.DataGridView2.Rows(index).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow Then
                Reprintable = False
            End If
        Next
        If Reprint.STD_Select.Checked Or Not Reprintable Then
            Reprint.STD_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.STD_Select.Text = ""
        Else
            Reprint.STD_Select.BackgroundImage = Nothing
            Reprint.STD_Select.Text = "ALL"
        End If
    End Sub

    Public Sub MAR_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' Checked shows the PictureBox1 image with no text, and unchecked shows "ALL". The same
        ' pattern repeats for the other selectors below.
        If Reprint.MAR_Select.Checked Then
            Reprint.MAR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.MAR_Select.Text = ""
        Else
            Reprint.MAR_Select.BackgroundImage = Nothing
            Reprint.MAR_Select.Text = "ALL"
        End If
    End Sub

    Public Sub MOR_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.MOR_Select.Checked Then
            Reprint.MOR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.MOR_Select.Text = ""
        Else
            Reprint.MOR_Select.BackgroundImage = Nothing
            Reprint.MOR_Select.Text = "ALL"
        End If
    End Sub

    Public Sub POS_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.Pos_Select.Checked Then
            Reprint.Pos_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.Pos_Select.Text = ""
        Else
            Reprint.Pos_Select.BackgroundImage = Nothing
            Reprint.Pos_Select.Text = "ALL"
        End If
    End Sub

    Public Sub P_PRof_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.P_Profile_Select.Checked Then
            Reprint.P_Profile_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.P_Profile_Select.Text = ""
        Else
            Reprint.P_Profile_Select.BackgroundImage = Nothing
            Reprint.P_Profile_Select.Text = "ALL"
        End If
    End Sub

    Public Sub Rxlist_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.RxList_Select.Checked Then
            Reprint.RxList_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.RxList_Select.Text = ""
        Else
            Reprint.RxList_Select.BackgroundImage = Nothing
            Reprint.RxList_Select.Text = "ALL"
        End If
    End Sub
    Public Sub CSMDR_Select_CheckedChanged(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.CSMDR_Select.Checked Then
            Reprint.CSMDR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.CSMDR_Select.Text = ""
        Else
            Reprint.CSMDR_Select.BackgroundImage = Nothing
            Reprint.CSMDR_Select.Text = "ALL"
        End If
    End Sub
    Public Sub MVR_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' Cycles ALL, STD, PRN and back to ALL; any other text also goes to ALL. The text is the
        ' label type passed to the MVR generators.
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
        ' The same cycle. The text becomes each entry's Label_Type in MDC_Button_Click.
        If Reprint.MDC_Select.Text = "ALL" Then
            Reprint.MDC_Select.Text = "STD"
        ElseIf Reprint.MDC_Select.Text = "STD" Then
            Reprint.MDC_Select.Text = "PRN"
        Else
            Reprint.MDC_Select.Text = "ALL"
        End If

    End Sub
    ''' <summary>
    ''' Wired to Click rather than CheckedChanged. It sets the same image or "ALL" look from the
    ''' current Checked state.
    ''' </summary>
    Public Sub CtrlDrug_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.CtrlDrug_Select.Checked Then
            Reprint.CtrlDrug_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.CtrlDrug_Select.Text = ""
        Else
            Reprint.CtrlDrug_Select.BackgroundImage = Nothing
            Reprint.CtrlDrug_Select.Text = "ALL"

        End If

    End Sub
    Public Sub CSMDR_Select_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        If Reprint.CSMDR_Select.Checked Then
            Reprint.CSMDR_Select.BackgroundImage = Reprint.PictureBox1.Image
            Reprint.CSMDR_Select.Text = ""
        Else
            Reprint.CSMDR_Select.BackgroundImage = Nothing
            Reprint.CSMDR_Select.Text = "ALL"
        End If
    End Sub
    Public Sub Timer1_Tick(sender As Object, e As EventArgs)
        ' Disabled first, so the load runs once per enable.
        Reprint.Timer1.Enabled = False
        DataGrid_Load()
        Set_Buttons()
        Return

    End Sub
    Public Sub Stop_Btn_Click(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
        ' Read only between rows in DataGrid_Load, so stopping takes effect at the next row.
        Stop_Load = True
    End Sub

    ''' <summary>
    ''' Writes the grid as a printable list. The file is truncated, then gets a "T REPRINT_LIST"
    ''' line and one line per grid row, with each visible cell followed by "## ". Every line is
    ''' encrypted separately.
    ''' </summary>
    Public Sub ReprintListToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Reset_Auto_Logoff_Timer()
        If Print_In_Progress() Then Exit Sub

        Dim fname As String
        fname = Common.DataDir & DispReprint

        Dim sw As StreamWriter = New StreamWriter(fname, False)
        sw.Close()
        sw.Dispose()
        sw = New StreamWriter(fname, True)
        sw.WriteLine(Cmn_Nonsql.AES_Encrypt("T REPRINT_LIST"))
        Dim line As String


        For i = 0 To Reprint.DataGridView2.Rows.Count - 1
            line = ""
            For j = 0 To Reprint.DataGridView2.ColumnCount - 1
                If Reprint.DataGridView2.Rows(i).Cells(j).Visible Then
                    line &= Reprint.DataGridView2.Rows(i).Cells(j).Value.ToString & "## "
                End If
            Next
            sw.WriteLine(Cmn_Nonsql.AES_Encrypt(line))
        Next
        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the print buttons from the selected rows. Auto_CanBeReprinted is False with
    ''' no selection or with a MAR or POS row. Canprint is also False for an Error result or a
    ''' LightYellow row. Reprinted is False with no selection or a LightGoldenrodYellow row. Rows
    ''' are examined only while Canprint is still True, so rows after the first unprintable one are
    ''' not looked at.
    ''' </summary>
    Public Sub Set_Buttons()
        Dim Orig_CanBeReprinted As Boolean = True
        Dim Auto_CanBeReprinted As Boolean = True
        Dim Canprint As Boolean = True
        Dim reprinted As Boolean = True

        Dim index As Integer

        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            Canprint = False
            Auto_CanBeReprinted = False
        End If

        For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
            If Canprint Then
                index = Reprint.DataGridView2.SelectedRows(i).Index
                'Contains reprintable elements ?
                If (Reprint.DataGridView2.Rows(index).Cells(3).Value.ToString = "MAR" Or Reprint.DataGridView2.Rows(index).Cells(3).Value.ToString = "POS") Then
                    Auto_CanBeReprinted = False
                    Canprint = False
                End If
                If Reprint.DataGridView2.Rows(index).Cells(5).Value.ToString.StartsWith("Error") Then
                    Canprint = False
                End If
                If Reprint.DataGridView2.Rows(index).DefaultCellStyle.BackColor = Color.LightYellow Then
                    Canprint = False
                End If

                If Reprint.DataGridView2.Rows(index).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow Then
                    reprinted = False
                End If
            End If
        Next

        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            reprinted = False
        End If

        'Manage the status of the individual Print buttons and selection checkbox
        If Not Auto_CanBeReprinted Then
            Reprint.MAR_Button.Visible = False
            Reprint.MOR_Button.Visible = False
            Reprint.MAR_Select.Visible = False
            Reprint.MOR_Select.Visible = False
            Reprint.POS_Button.Visible = False
            Reprint.Pos_Select.Visible = False
            Reprint.SN_List_Btn.Visible = False
            Reprint.GenerateEMPTYMARToolStripMenuItem.Enabled = False
            Reprint.P_Profile_Btn.Visible = False
            Reprint.P_Profile_Select.Visible = False
            Reprint.RXList_Button.Visible = False
            Reprint.RxList_Select.Visible = False
            Reprint.Ctrl_Drug_Button.Visible = False
            Reprint.CtrlDrug_Select.Visible = False
            Reprint.CSMDR_Button.Visible = False
            Reprint.CSMDR_Select.Visible = False
        Else
            Reprint.SN_List_Btn.Visible = True
            Reprint.MAR_Button.Visible = True
            Reprint.MAR_Select.Visible = True
            Reprint.MOR_Button.Visible = True
            Reprint.MOR_Select.Visible = True
            Reprint.POS_Button.Visible = True
            Reprint.Pos_Select.Visible = True
            Reprint.GenerateEMPTYMARToolStripMenuItem.Enabled = True
            Reprint.P_Profile_Btn.Visible = True
            Reprint.P_Profile_Select.Visible = True
            Reprint.RXList_Button.Visible = True
            Reprint.RxList_Select.Visible = True
            Reprint.Ctrl_Drug_Button.Visible = True
            Reprint.CtrlDrug_Select.Visible = True
            Reprint.CSMDR_Button.Visible = True
            Reprint.CSMDR_Select.Visible = True
        End If

        If Canprint Then
            Reprint.MDC_Button.Visible = True
            Reprint.MVR_Button.Visible = True
            Reprint.MVR_Select.Visible = True
            Reprint.MDC_Select.Visible = True
        Else
            Reprint.MDC_Button.Visible = False
            Reprint.MDC_Select.Visible = False
            Reprint.MVR_Button.Visible = False
            Reprint.MVR_Select.Visible = False
        End If

        ' There are four cases of reprinted and Auto_CanBeReprinted. The header button needs
        ' reprinted. The all button and the STD selector are hidden only when both are False.
        ' STD_Select is checked whenever reprinted is False.
        If Not reprinted And Not Auto_CanBeReprinted Then
            Reprint.Hdr_Button.Visible = False
            Reprint.Printall_Btn.Visible = False
            Reprint.STD_Select.Visible = False
            Reprint.STD_Select.Checked = True
            Reprint.CSMDR_Button.Visible = False
            Reprint.Ctrl_Drug_Button.Visible = False

        ElseIf reprinted And Not Auto_CanBeReprinted Then
            Reprint.Hdr_Button.Visible = True
            Reprint.Printall_Btn.Visible = True
            Reprint.STD_Select.Visible = True
            Reprint.STD_Select.Checked = False
        ElseIf Not reprinted And Auto_CanBeReprinted Then
            Reprint.Hdr_Button.Visible = False
            Reprint.Printall_Btn.Visible = True
            Reprint.STD_Select.Visible = True
            Reprint.STD_Select.Checked = True
        Else
            Reprint.Hdr_Button.Visible = True
            Reprint.Printall_Btn.Visible = True
            Reprint.STD_Select.Visible = True
            Reprint.STD_Select.Checked = False
        End If
        ' Called directly because assigning Checked its current value raises no CheckedChanged,
        ' yet the look depends on the new selection.
        STD_CheckedChanged(Reprint, Nothing)
        If Reprint.DataGridView2.SelectedRows.Count = 0 Then
            Reprint.RemoveEntryToolStripMenuItem.Enabled = False
        Else
            Reprint.RemoveEntryToolStripMenuItem.Enabled = True
        End If
        Return
    End Sub

    ''' <summary>
    ''' Ties the layout to the form size. The grid takes the form size less 268 by 167, the print
    ''' panel is set to its open width of 233, and the stop button, date label and progress bar
    ''' follow the bottom edge.
    ''' </summary>
    Public Sub Reprint_SizeChanged(sender As Object, e As EventArgs)
        Dim SizeL As Drawing.Size

        Reset_Auto_Logoff_Timer()
        SizeL = Reprint.Size
        SizeL.Height -= 167
        SizeL.Width -= 268
        Reprint.DataGridView2.Size = SizeL

        Reprint.TabControl1.Size = New Point(233, Reprint.DataGridView2.Size.Height - 103)
        Reprint.TabControl1.Location = New Point(Reprint.Width - 256, Reprint.DataGridView2.Location.Y + 103)

        Reprint.Stop_Btn.Location = New Point(Reprint.Stop_Btn.Location.X, Reprint.Size.Height - 80)
        Reprint.Progress_Date.Location = New Point(Reprint.Progress_Date.Location.X, Reprint.Size.Height - 80)
        Reprint.ProgressBar1.Location = New Point(Reprint.ProgressBar1.Location.X, Reprint.Size.Height - 120)
        Reprint.ProgressBar1.Size = New Point(Reprint.DataGridView2.Width, 23)

    End Sub

    ''' <summary>
    ''' After confirmation, deletes every history record of the selected rows. All distinct
    ''' CALL_TSTMP values of each row's file and patient are gathered first. Each time stamp is then
    ''' removed from seven tables in one transaction: the first failing table skips the rest and
    ''' rolls back, otherwise it commits.
    ''' </summary>
    Public Sub RemoveEntryToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim Conn As New SQL_Cls.SQL_Connectors(1)
        Dim removable As Boolean = True
        Dim tmp_l As List(Of String) = New List(Of String)

        Reset_Auto_Logoff_Timer()
        If MsgBox("This will Remove the entries selected FOREVER.  you wsill not be able to recover these entries after" + vbCrLf + vbCrLf +
                  "Are you sure you want to Continue ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If Common.OpenConnection2(Conn.Conn, DB_To_Use, True) Then
                Conn.Cmd = Conn.Conn.CreateCommand
                For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1

                    'Get the Main Key
                    Conn.Cmd.CommandText = "SELECT DISTINCT CALL_TSTMP FROM HISTORY "
                    Conn.Cmd.CommandText &= " WHERE FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                    Conn.Cmd.CommandText &= " AND NAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString.Replace("'", "''") & "'"
                    Conn.Rdr = Conn.Cmd.ExecuteReader()
                    While Conn.Rdr.Read
                        tmp_l.Add(Format(Common.Return_TimeStamp(Conn.Rdr, 0), ""))
                    End While
                    Conn.Rdr.Close()
                Next

                For i = 0 To tmp_l.Count - 1
                    removable = True
                    ' Uses one transaction per time stamp, so a failure undoes only that record
                    ' and the loop moves on to the next.
                    Conn.Trx = Conn.Conn.BeginTransaction
                    Conn.Cmd.Transaction = Conn.Trx
                    Conn.Cmd.CommandText = "DELETE FROM HISTORY "
                    Conn.Cmd.CommandText &= " WHERE CALL_TSTMP = '" & tmp_l(i) & "'"
                    Try

                        ' When no row matches, the statement is retried with every "-" in the
                        ' command turned into "/", for records whose stored time stamp uses
                        ' slashes.
                        If Conn.Cmd.ExecuteNonQuery = 0 Then
                            Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                            Conn.Cmd.ExecuteNonQuery()
                        End If
                    Catch ex As Exception
                        removable = False
                    End Try

                    If removable Then
                        Conn.Cmd.CommandText = "DELETE FROM HIST_SERIAL "
                        Conn.Cmd.CommandText &= " WHERE CALL_TSTMP = '" & tmp_l(i) & "'"
                        Try
                            If Conn.Cmd.ExecuteNonQuery = 0 Then
                                Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                                Conn.Cmd.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                            removable = False
                        End Try
                    End If

                    If removable Then
                        Conn.Cmd.CommandText = "DELETE FROM HIST_DETAIL "
                        Conn.Cmd.CommandText &= " WHERE CALL_TSTMP = '" & tmp_l(i) & "'"
                        Try
                            If Conn.Cmd.ExecuteNonQuery = 0 Then
                                Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                                Conn.Cmd.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                            removable = False
                        End Try
                    End If
                    If removable Then
                        Conn.Cmd.CommandText = "DELETE FROM HIST_MEDS "
                        Conn.Cmd.CommandText &= " WHERE CALL_TSTMP = '" & tmp_l(i) & "'"
                        Try
                            If Conn.Cmd.ExecuteNonQuery = 0 Then
                                Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                                Conn.Cmd.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                            removable = False
                        End Try
                    End If
                    If removable Then
                        Conn.Cmd.CommandText = "DELETE FROM HIST_SOFTFILE "
                        ' HIST_SOFTFILE and HIST_SOFTFILE_DETAIL name the column CALL_TSTAMP,
                        ' unlike the other tables.
                        Conn.Cmd.CommandText &= " WHERE CALL_TSTAMP = '" & tmp_l(i) & "'"
                        Try
                            If Conn.Cmd.ExecuteNonQuery = 0 Then
                                Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                                Conn.Cmd.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                            removable = False
                        End Try
                    End If
                    If removable Then
                        Conn.Cmd.CommandText = "DELETE FROM HIST_PRINTOUT "
                        Conn.Cmd.CommandText &= " WHERE CALL_TSTMP = '" & tmp_l(i) & "'"
                        Try
                            If Conn.Cmd.ExecuteNonQuery = 0 Then
                                Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                                Conn.Cmd.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                            removable = False
                        End Try
                    End If
                    If removable Then
                        Conn.Cmd.CommandText = "DELETE FROM HIST_SOFTFILE_DETAIL "
                        Conn.Cmd.CommandText &= " WHERE CALL_TSTAMP = '" & tmp_l(i) & "'"
                        Try
                            If Conn.Cmd.ExecuteNonQuery = 0 Then
                                Conn.Cmd.CommandText = Conn.Cmd.CommandText.Replace("-", "/")
                                Conn.Cmd.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                            removable = False
                        End Try
                    End If

                    ' Commits only when all seven deletes ran without an exception. Deletes that
                    ' matched no row still count as success.
                    If removable Then
                        Try
                            Conn.Trx.Commit()
                        Catch ex As Exception
                            MsgBox("Error Removing Entry " & tmp_l(i) & vbCrLf & "MSg:" & ex.Message)
                        End Try
                    Else
                        Try
                            Conn.Trx.Rollback()
                        Catch ex As Exception

                        End Try
                        MsgBox("Error Removing Entry " & tmp_l(i))
                    End If
                Next
            End If

            Conn.Conn.Close()
            ' Called without arguments, so the grid returns to the unfiltered list, and DB_To_Use
            ' goes back to the history database even after an archive search.
            DataGrid_Load()
        End If

        Conn.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a serial number list request. If none of the selected files has rows in VFA_PAGES,
    ''' each row's patient, file and F line without its first character go to the older generator.
    ''' Otherwise, every call time stamp in HISTORY whose F line names the row's patient goes to the
    ''' newer one.
    ''' </summary>
    Private Sub SerialNumberListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim num As Integer
        Dim sn_tstmp As String
        Dim Conn As New SQL_Cls.SQL_Connectors(1)


        Reset_Auto_Logoff_Timer()
        num = 0
        If Print_In_Progress() Then
            Conn.Dispose()
            Exit Sub
        End If


        'Review the number serials generated - 
        If Common.OpenConnection2(Conn.Conn, DB_To_Use, True) Then
            Conn.Cmd = Conn.Conn.CreateCommand
            For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                Conn.Cmd.CommandText = "SELECT COUNT(*) FROM VFA_PAGES "
                Conn.Cmd.CommandText &= " WHERE FILENO = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                ' Counts are summed over all rows, so one file with pages sends the whole
                ' selection to the newer generator.
                num += Conn.Cmd.ExecuteScalar()
            Next
            Conn.Conn.Close()

        End If

        'Get the List of Patients if No Vectors Only
        If num = 0 Then
            Dim SN_Arch_L As List(Of Common.SQL_Cls.SNList_Data_Struc) = New List(Of Common.SQL_Cls.SNList_Data_Struc)
            Dim SN_Entry As Common.SQL_Cls.SNList_Data_Struc
            For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                SN_Entry.Patient = Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString
                SN_Entry.PRTFile = Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString()
                SN_Entry.FLine = Reprint.DataGridView2.SelectedRows(i).Cells(7).Value.ToString.Substring(1, Reprint.DataGridView2.SelectedRows(i).Cells(7).Value.ToString.Length - 1)
                SN_Arch_L.Add(SN_Entry)
            Next
            Common.SNList_File_Generate_Old(SN_Arch_L, Common.DataDir & DispReprint, DB_To_Use)

        Else
            'Vector present, get all CALL_TSTMP of the patients
            Dim tstmp_L As List(Of String) = New List(Of String)
            If Common.OpenConnection2(Conn.Conn, DB_To_Use, True) Then
                Conn.Cmd = Conn.Conn.CreateCommand
                Dim F_line_temp As Common.Non_SQL.F_Line_Struc

                For i = 0 To Reprint.DataGridView2.SelectedRows.Count - 1
                    Conn.Cmd.CommandText = "SELECT F_LINE, CALL_TSTMP FROM HISTORY "
                    Conn.Cmd.CommandText &= " WHERE FILENAME = '" & Reprint.DataGridView2.SelectedRows(i).Cells(6).Value.ToString.Replace("'", "''") & "'"
                    Conn.Cmd.CommandText &= " ORDER BY CALL_TSTMP"
                    Conn.Rdr = Conn.Cmd.ExecuteReader
                    While Conn.Rdr.Read
                        F_line_temp = Common.Read_F_Line(Conn.Rdr.Item(0).ToString(), False, 30)
                        ' Unlike the other name checks, both name parts are trimmed before
                        ' comparing.
                        If F_line_temp.LastName.Trim.ToUpper + ", " + F_line_temp.FirstName.Trim.ToUpper = Reprint.DataGridView2.SelectedRows(i).Cells(0).Value.ToString Then
                            tstmp_L.Add(Common.Return_TimeStamp(Conn.Rdr, 1))
                        End If
                    End While
                    Conn.Rdr.Close()
                Next

                Conn.Conn.Close()
            End If
            Common.SNList_File_Generate_New(tstmp_L, Common.DataDir & DispReprint, DB_To_Use)
        End If

        Conn.Dispose()
    End Sub


End Module
