' Runs one complete backup and then ends the process. Startup_Tasks loads Config, hooks Timer1 and
' starts it. The first tick picks a destination and calls Take_Backup. Take_Backup prepares the
' work folders, then calls Backup_Databases, which builds the table list and exports one table at
' a time on the BackgroundWorker D. Meanwhile the UI thread polls Show_Table_Progress. Afterwards,
' selected data files and the exports are zipped into a main package, with optional drug, photo
' and archive packages, and copied to the destination. The module fields (Tbl, Tbl_No, Args, the
' row totals) are the state shared between the UI thread and the worker.
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports System.Collections.ObjectModel

Module Backup_Module

    Public Backup_Tb_Progress As Single = 0

    ''' <summary>
    ''' Shared helper built from the process arguments; every connection, config load and history
    ''' log call in this module goes through it.
    ''' </summary>
    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    ''' <summary>
    ''' Declared WithEvents so Doit stays attached to DoWork; Doit replaces this instance after
    ''' every table, and assigning a new object to a WithEvents field moves the Handles binding with
    ''' it.
    ''' </summary>
    Public WithEvents D As New ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Show_Table_Progress does nothing while this is Nothing; after each table Doit adds its
    ''' TotalRowsInCurrentTable to Cur_Total_Rows and clears it.
    ''' </summary>
    Public Args As SQLBackup.ExportProgressArgs
    ''' <summary>
    ''' Doit resets this to 0 per table; Show_Table_Progress stores its first projection here and
    ''' afterwards only shows lower estimates, so the displayed figure never rises within a table.
    ''' </summary>
    Public Base_Total_Time As Integer = 0        'Calculate backup time and adjust when happening the first time
    Public CurFile_Start As DateTime             'PCT is considering completion of every table backup operation

    Public Tbl As List(Of String)
    ''' <summary>
    ''' Filled by Backup_Databases with the tables that pass Exclude_Table and exist, each carrying
    ''' its row count from Count_Table_Rows.
    ''' </summary>
    Public Tbl_List As New List(Of Common.SQL_Cls.Tbl_Struc)
    Public Tbl_No As Integer = 0
    Public Table As Common.SQL_Cls.Tbl_Struc
    ''' <summary>
    ''' Sum of Rows over Tbl_List; denominator for both overall progress bars.
    ''' </summary>
    Public Total_Table_Rows As Integer = 0
    ''' <summary>
    ''' Rows of tables already finished; Show_Table_Progress adds the current table's row index to
    ''' it.
    ''' </summary>
    Public Cur_Total_Rows As Integer = 0
    ''' <summary>
    ''' The database phase is mapped onto ProgressBar1 between 5 and 5+70=75, matching the 5 and 75
    ''' that Take_Backup sets around Backup_Databases.
    ''' </summary>
    Public DB_Start_Pct As Integer = 5
    Public DB_Range_PCt As Integer = 70
    Public DB_Backup_Start_Time As DateTime
    Public Log_Debug As Boolean = False
    Public Debug_File As String = ""
    ''' <summary>
    ''' Its Backup_Drug_DB, Backup_Pill_Photos and Backup_Archive flags decide both which table
    ''' groups are exported and which extra zip packages are built.
    ''' </summary>
    Dim Config As Common.Non_SQL.Common_Config_Struc
    ''' <summary>
    ''' Receives the table exports and the finished zip files; emptied at the start and end of every
    ''' run.
    ''' </summary>
    Public Temp_Backup_Folder As String = Global.Common.SQL_Cls.DataDir & "\Temp"
    ''' <summary>
    ''' Staging folder whose whole content becomes one zip; it is emptied before each of the extra
    ''' packages so they do not mix.
    ''' </summary>
    Public ToZip_Folder As String = Global.Common.SQL_Cls.DataDir & "\ToZip"
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart

    ''' <summary>
    ''' Must run before the first Timer1 tick because Timer1_Tick and Take_Backup read Config.
    ''' Starting the timer defers the backup until the form's message loop is running.
    ''' </summary>
    Sub Startup_Tasks()

        AddHandler Form1.Timer1.Tick, AddressOf Timer1_Tick

        ' Only the Common part of the loaded configuration is kept.
        Config = Common.Exec_Load_Config(False, True, False, False).Common

        Form1.DB_Backup_Lbl.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.Backup_Table_Progress.Visible = False
        Form1.Table_Progress_Lbl.Visible = False
        Form1.OK_Button.Enabled = False
        Form1.Backup_Error.Visible = False
        Form1.Backup_Success.Visible = False
        Form1.Backup_Estimate_Lbl.Visible = False
        Form1.Backup_Speed_Lbl.Visible = False

        Form1.ProgressBar1.Value = 0
        Form1.Backup_Dtl.Text = "Backing Up Databases"
        Form1.Refresh()
        Common.DoEvents()

        Form1.Timer1.Start()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread, once per table. Form1.Backup_Table reads Tbl and Tbl_No, which
    ''' Backup_Databases sets before RunWorkerAsync.
    ''' </summary>
    Sub Doit() Handles D.DoWork
        Base_Total_Time = 0
        Form1.Backup_Table()
        ' Adding the finished table's total here lets the next table's progress continue from the
        ' rows already exported, e.g. 3000 done plus row 250 of the next gives 3250.
        If Not Args Is Nothing Then Cur_Total_Rows += Args.TotalRowsInCurrentTable
        Args = Nothing
        ' The worker is disposed and replaced so the next RunWorkerAsync starts on a fresh
        ' instance.
        D.Dispose()
        D = New ComponentModel.BackgroundWorker
    End Sub

    ''' <summary>
    ''' Opens the database for the given engine ("SQLITE" or anything else for MySQL) and returns
    ''' SELECT COUNT(*) for the table. It returns 0 when the connection cannot be opened or the
    ''' query throws. Both connector objects are created regardless of engine and are disposed at
    ''' the end.
    ''' </summary>
    Function Count_Table_Rows(ByVal DB As String, ByVal table As String, ByVal Engine As String) As Integer

        Dim MySQLite As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim My_SQL As New Common.SQL_Cls.SQL_Connectors(1)

        Count_Table_Rows = 0

        If Engine = "SQLITE" Then
            If Common.OpenConnection2(MySQLite.Conn, DB, False, True) Then
                MySQLite.Cmd = MySQLite.Conn.CreateCommand
                MySQLite.Cmd.CommandText = "SELECT COUNT(*) FROM " & table
                Try
                    ' The scalar result is converted implicitly to Integer.
                    Count_Table_Rows = MySQLite.Cmd.ExecuteScalar
                Catch ex As Exception

                End Try
                MySQLite.Conn.Close()
            End If

        Else
            If Common.OpenConnection2(My_SQL.Conn, DB, False, False) Then
                My_SQL.Cmd = My_SQL.Conn.CreateCommand
                My_SQL.Cmd.CommandText = "SELECT COUNT(*) FROM " & table
                Try
                    Count_Table_Rows = My_SQL.Cmd.ExecuteScalar
                Catch ex As Exception

                End Try
                My_SQL.Conn.Close()

            End If
        End If
        My_SQL.Dispose()
        MySQLite.Dispose()

    End Function

    ''' <summary>
    ''' Called every 300 ms from the UI-thread wait loops in Backup_Databases while the worker
    ''' exports. It updates the table bar, the overall bars, the remaining-time estimate and the
    ''' speed. Any exception, such as an out-of-range bar value when a total is zero, is swallowed
    ''' so polling continues.
    ''' </summary>
    Sub Show_Table_Progress()

        Dim Rtio As Single, PCt_Rtio As Single, Backup_Time_Per_Table As Single

        If Args Is Nothing Then Exit Sub

        Try
            ' Row 250 of 1000 gives 25 on the table bar.
            Form1.Backup_Table_Progress.Value = (Args.CurrentRowIndexInCurrentTable / Args.TotalRowsInCurrentTable) * 100
            Rtio = Args.CurrentRowIndexInCurrentTable / Args.TotalRowsInCurrentTable
            ' With 3000 finished rows, row 250 and 10000 total rows: (3250/10000)*70 = 22.75, so
            ' ProgressBar1 gets 5+22.75, rounded to 28 on assignment and capped at 100.
            PCt_Rtio = ((Cur_Total_Rows + Args.CurrentRowIndexInCurrentTable) / Total_Table_Rows) * DB_Range_PCt
            Form1.ProgressBar1.Value = Math.Min(DB_Start_Pct + PCt_Rtio, 100)

            ' This projects the table's total duration from elapsed time and the fraction done: 10
            ' s elapsed at Rtio 0.25 gives 40 s.
            Backup_Time_Per_Table = ((Now - CurFile_Start).TotalMilliseconds / Rtio / 1000)
            If Base_Total_Time = 0 Then Base_Total_Time = Backup_Time_Per_Table
            ' Subtracting the elapsed seconds turns the projection into remaining time: 40-10 = 30
            ' s, and 30 < 40 so it is displayed and becomes the new Base_Total_Time.
            Backup_Time_Per_Table -= DateDiff(DateInterval.Second, CurFile_Start, Now)

            If Backup_Time_Per_Table < 0 Then Backup_Time_Per_Table = 0
            If Backup_Time_Per_Table < Base_Total_Time Then
                Form1.Backup_Estimate_Lbl.Text = "Current Table Estimate Backup Time : " & Backup_Time_Per_Table.ToString("0") & " seconds"
                Base_Total_Time = Backup_Time_Per_Table
            End If

            ' Rows exported so far across all tables divided by seconds since
            ' DB_Backup_Start_Time: 3250 rows in 13 s gives 250 rows/second.
            Dim Backup_Speed_row_second As Integer = (Cur_Total_Rows + Args.CurrentRowIndexInCurrentTable) / ((Now - DB_Backup_Start_Time).TotalSeconds)
            Form1.Backup_Speed_Lbl.Text = "Backup Speed at : " & Backup_Speed_row_second.ToString("0") & " rows / second"

            Form1.DB_Backup_Progressbar.Value = ((Cur_Total_Rows + Args.CurrentRowIndexInCurrentTable) / Total_Table_Rows) * 100
            ' The UI thread is blocked in a sleep loop, so this call is what lets the form
            ' repaint.
            Common.DoEvents()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens, appends one timestamped line and closes the file on each call, so the log holds every
    ''' message written so far even if the process stops. Does nothing unless Log_Debug is set.
    ''' </summary>
    Sub DoLog_Debug(ByVal Msg As String)
        If Log_Debug Then
            Dim StrmW As New System.IO.StreamWriter(Debug_File, True)
            StrmW.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & Msg)
            StrmW.Close()
            StrmW.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Applies only when the major version is 10 or more and the engine is SQLITE. ZENTAZASA keeps
    ''' only MAN_CONFIG, DISPCFG keeps only LCL_CONFIG, all of DISPSECU is dropped, and other
    ''' databases are kept.
    ''' </summary>
    Function Exclude_Table(ByVal table As Common.SQL_Cls.Tbl_Struc) As Boolean

        Exclude_Table = False
        If My.Application.Info.Version.Major < 10 Then Exit Function
        If table.Engine <> "SQLITE" Then Exit Function

        ' AUDJUST PER VERSION
        If table.DB_Name = "ZENTAZASA" Then
            If table.Tb_Name <> "MAN_CONFIG" Then Exclude_Table = True
        ElseIf table.DB_Name = "DISPCFG" Then
            If table.Tb_Name <> "LCL_CONFIG" Then Exclude_Table = True
        ElseIf table.DB_Name = "DISPSECU" Then
            Exclude_Table = True
        End If

        ' Exclusions are written to the debug log only when debugging is on.
        If Exclude_Table And Log_Debug Then DoLog_Debug("Table Excluded : Engine=" & table.Engine & ", Table=" & table.DB_Name & "." & table.Tb_Name)

    End Function

    ''' <summary>
    ''' Builds Tbl_List from the DDL definitions, checks free space on C:, then exports the tables
    ''' one at a time on D, waiting for each to finish. It returns False only when the space check
    ''' fails; a failed DDL connection leaves the list empty and still returns True.
    ''' </summary>
    Private Function Backup_Databases(ByVal REG_CS As Char, ByVal REG_LTC As Char) As Boolean

        Dim MySQLite As New Common.SQL_Cls.SQLite_Connectors(1)
        Tbl_List.Clear()

        ' The DDL database holds both DDL_DEF (table definitions) and DB_BACKUP (which databases
        ' belong to which backup group).
        If Common.OpenConnection_Local_UnEncrypted(MySQLite.Conn, Common.DDL_DataBase, Nothing) Then

            If Log_Debug Then
                ' The log file is truncated at the start of each run, because the append flag is
                ' False here.
                Debug_File = Global.Common.SQL_Cls.DataDir & "\BACKUP_LOG.TXT"
                Dim StrmW As New System.IO.StreamWriter(Debug_File, False)
                StrmW.WriteLine("-- Start of Backup Process --")
                StrmW.Close()
                StrmW.Dispose()
            End If
            ' Process all Backup DB Tables
            MySQLite.Cmd = MySQLite.Conn.CreateCommand

            ' Group 1 is always exported; groups 2, 3 and 4 are skipped when the drug, pill photo
            ' or archive flag is off.
            For cBkFlNo As Integer = 1 To 4

                If cBkFlNo = 2 Then
                    If Config.Backup_Drug_DB = False Then Continue For
                ElseIf cBkFlNo = 3 Then
                    If Config.Backup_Pill_Photos = False Then Continue For
                ElseIf cBkFlNo = 4 Then
                    If Config.Backup_Archive = False Then Continue For
                End If

                MySQLite.Cmd.CommandText = "SELECT DISTINCT T1.DB_NAME, T1.TB_NAME, T1.ENGINE "
                MySQLite.Cmd.CommandText &= "FROM DDL_DEF T1, DB_BACKUP T2"
                ' A row marked '2' matches either mode. Otherwise the row must match the caller's
                ' codes: on a major version of 10 or higher outside LTC mode, this reads REG_CS IN
                ' ('2','C') AND REG_LTC IN ('2','R').
                MySQLite.Cmd.CommandText &= " WHERE T2.REG_CS IN ('2','" & REG_CS & "') AND REG_LTC IN ('2','" & REG_LTC & "')"
                MySQLite.Cmd.CommandText &= " AND T2.BKP_FILENO = " & cBkFlNo.ToString
                MySQLite.Cmd.CommandText &= " AND T1.DB_NAME = T2.DB"
                MySQLite.Cmd.CommandText &= " AND T1.ENGINE = T2.ENGINE"
                MySQLite.Cmd.CommandText &= " ORDER BY T1.DB_NAME, T1.TB_NAME"
                ' A failure while reading one group is swallowed and leaves that group partly or
                ' wholly out of the list, while the other groups still run.
                Try
                    MySQLite.Rdr = MySQLite.Cmd.ExecuteReader

                    Do While MySQLite.Rdr.Read

                        Table.DB_Name = MySQLite.Rdr.Item(0)
                        Table.Tb_Name = MySQLite.Rdr.Item(1)
                        Table.Engine = MySQLite.Rdr.Item(2)

                        ' Rows are counted only for tables that survive Exclude_Table and that
                        ' Form1.Table_Exists accepts, so Total_Table_Rows covers exactly the
                        ' tables to be exported.
                        If Not Exclude_Table(Table) And Form1.Table_Exists(Table) Then
                            Table.Rows = Count_Table_Rows(Table.DB_Name, Table.Tb_Name, Table.Engine)
                            Tbl_List.Add(Table)
                            Total_Table_Rows += Table.Rows
                        End If
                    Loop

                    MySQLite.Rdr.Close()

                Catch ex As Exception

                End Try

            Next

            MySQLite.Conn.Close()
        End If


        MySQLite.Dispose()

        'Check Available Disk Space
        Dim MbytesMinimum As Long = (Total_Table_Rows / 1024 / 1024) * 300
        Dim strDriveCollection() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
        For i As Integer = 0 To strDriveCollection.Count - 1
            If strDriveCollection(i).RootDirectory.ToString().StartsWith("C:\") Then
                ' Only a drive whose root starts with C:\ is checked. Its free bytes are divided
                ' by 1048000 and compared with MbytesMinimum, and a shortfall aborts before any
                ' export starts.
                If (strDriveCollection(i).TotalFreeSpace / 1048000) < MbytesMinimum Then
                    MsgBox("C: Drive requires " & MbytesMinimum.ToString & " MB of free working space.  Please cleanup drive before doing a Backup")
                    Return False
                End If
            End If
        Next

        Form1.DB_Backup_Progressbar.Value = 0
        Form1.DB_Backup_Lbl.Visible = True
        Form1.DB_Backup_Progressbar.Visible = True
        Form1.Backup_Table_Progress.Visible = True
        Form1.Table_Progress_Lbl.Visible = True
        Form1.Backup_Estimate_Lbl.Visible = True
        Form1.Backup_Speed_Lbl.Visible = True
        Form1.Backup_Dtl.Text = "Backup Databases"

        ' Start point for the rows-per-second figure in Show_Table_Progress.
        DB_Backup_Start_Time = Now

        ' Tbl and Tbl_No are module fields that Form1.Backup_Table reads from the worker thread,
        ' so they must be set before RunWorkerAsync and left alone until the worker finishes.
        For cTbLNo As Integer = 0 To Tbl_List.Count - 1

            ' Waits for the previous table's worker and keeps the bars moving. On the first pass
            ' the worker is idle, so the loop is skipped.
            Do While D.IsBusy
                Threading.Thread.Sleep(300)
                Show_Table_Progress()
            Loop

            ' A new single-entry list per table, so the worker never sees the previous table's
            ' name.
            Tbl = New List(Of String)

            Tbl.Add(Tbl_List.Item(cTbLNo).Tb_Name)
            Tbl_No = cTbLNo

            Form1.DB_Backup_Lbl.Text = "Exporting Database : " & Tbl_List.Item(cTbLNo).DB_Name & ", Table : " & Tbl_List.Item(cTbLNo).Tb_Name
            Form1.Backup_Table_Progress.Value = 0
            Common.DoEvents()

            DoLog_Debug("Executing Export of Database : " & Tbl_List.Item(cTbLNo).DB_Name & ", Table : " & Tbl_List.Item(cTbLNo).Tb_Name & ", Rows : " & Tbl_List.Item(cTbLNo).Rows.ToString)
            ' Reset per table because Show_Table_Progress measures the current table's elapsed
            ' time from here.
            CurFile_Start = Now
            D.RunWorkerAsync()

        Next

        ' After the last RunWorkerAsync, this waits for that table too, so every export is
        ' finished before the module returns and zipping starts.
        Do While D.IsBusy
            Threading.Thread.Sleep(300)
            Show_Table_Progress()
        Loop
        D.Dispose()

        Form1.DB_Backup_Lbl.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.Backup_Table_Progress.Visible = False
        Form1.Table_Progress_Lbl.Visible = False

        Return True

    End Function


    ''' <summary>
    ''' Deletes the top-level files of Folder that match FileSearch and continues past files that
    ''' cannot be deleted. It returns False if any deletion failed. The folder must exist, because
    ''' GetFiles throws otherwise; Take_Backup creates the temp folders before calling it.
    ''' </summary>
    Function Empty_Folder(ByVal Folder As String, Optional ByVal FileSearch As String = "*.*") As Boolean

        Empty_Folder = True
        Dim iFiles As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Folder, FileIO.SearchOption.SearchTopLevelOnly, FileSearch)

        For cFlNo As Integer = 0 To iFiles.Count - 1
            Try
                My.Computer.FileSystem.DeleteFile(iFiles.Item(cFlNo))
            Catch ex As Exception
                Empty_Folder = False
            End Try
        Next
    End Function

    ''' <summary>
    ''' Drives the whole run: prepare folders, clear leftovers, export databases, stage and zip
    ''' files, copy each zip to Backup_Folder, then clean up. Bkup_Date is the key that ties the
    ''' history, detail and copy-cleanup calls of this run together.
    ''' </summary>
    Sub Take_Backup(ByVal Backup_Folder As String, ByVal CommandLineArgs As ReadOnlyCollection(Of String))

        Dim BKDBLayNo As Integer = 0, Current_file As String

        Dim REG_CS As Char = "R", REG_LTC As Char = "R"
        Dim Bkup_Date As String = Format(Now, "yyyy-MM-dd HH:mm:ss.ff")

        ' 'C' and 'L' select the DB_BACKUP rows for the current version and mode; 'R' is kept
        ' otherwise.
        If My.Application.Info.Version.Major >= 10 Then REG_CS = "C"
        If Common.Run_In_LTC_Mode Then REG_LTC = "L"

        Form1.Label1.Text = "Backup in Progress .... Please wait"
        Form1.Text = "Backup"
        Form1.DB_Backup_Lbl.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.Backup_Table_Progress.Visible = False
        Form1.Table_Progress_Lbl.Visible = False

        ' If either work folder cannot be created, the run jumps to ReleaseResources, which still
        ' tries to empty the folders and prune copies.
        If Not My.Computer.FileSystem.DirectoryExists(Temp_Backup_Folder) Then
            Try
                My.Computer.FileSystem.CreateDirectory(Temp_Backup_Folder)
            Catch ex As Exception
                MsgBox("Not access to :  " & Temp_Backup_Folder)
                GoTo ReleaseResources
            End Try
        End If

        If Not My.Computer.FileSystem.DirectoryExists(ToZip_Folder) Then
            Try
                My.Computer.FileSystem.CreateDirectory(ToZip_Folder)
            Catch ex As Exception
                MsgBox("Not access to :  " & ToZip_Folder)
                GoTo ReleaseResources
            End Try
        End If

        ' A failure to create the configured folder is only logged, and only when a debug file is
        ' already set.
        If Config.Backup_Folder.Trim.Length > 0 Then
            If Not My.Computer.FileSystem.DirectoryExists(Config.Backup_Folder) Then
                Try
                    My.Computer.FileSystem.CreateDirectory(Config.Backup_Folder)
                Catch ex As Exception
                    If Debug_File.Length > 0 Then DoLog_Debug("Error trying to recreate Backup Folder :  " & Backup_Folder)
                End Try
            End If
        End If

        Form1.Show()

        Form1.OK_Button.Enabled = False
        Form1.Backup_Error.Visible = False
        Form1.Backup_Success.Visible = False

        Form1.ProgressBar1.Value = 0
        Form1.Backup_Dtl.Text = "Cleaning Data Folder"
        Form1.Refresh()
        Common.DoEvents()

        ' Removes leftovers from an earlier run: staged files, temp exports and zips, and any
        ' .SQLITEBKP or .MYSQLBKP exports in the data folder.
        Empty_Folder(Temp_Backup_Folder)
        Empty_Folder(ToZip_Folder)
        Empty_Folder(Global.Common.SQL_Cls.DataDir, "*.SQLITEBKP")
        Empty_Folder(Global.Common.SQL_Cls.DataDir, "*.MYSQLBKP")

        ' Matches DB_Start_Pct, where the database phase of ProgressBar1 begins.
        Form1.ProgressBar1.Value = 5
        Form1.Backup_Dtl.Text = "Verifying Disk Space"
        Form1.Refresh()
        Common.DoEvents()

        ' A failed disk-space check jumps to Finish_Him, skipping the folder cleanup and copy
        ' pruning.
        If Not Backup_Databases(REG_CS, REG_LTC) Then GoTo Finish_Him

        Form1.ProgressBar1.Value = 75
        DoLog_Debug("Database Exports Completed")

        Form1.Backup_Table_Progress.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.DB_Backup_Lbl.Visible = False
        Form1.Table_Progress_Lbl.Visible = False
        Form1.Backup_Estimate_Lbl.Visible = False
        Form1.Backup_Speed_Lbl.Visible = False

        Form1.Backup_Dtl.Text = "Gathering File List to Backup "
        Common.DoEvents()

        Dim Dtl_BackupFileName As String
        Dim Dtl_BackupFile As String

        'Move files loaded and needed for backup to a Temp Directory
        Dtl_BackupFileName = "\BACKUP ZENTAZA " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
        ' The name starts with a backslash so it can be appended to either Temp_Backup_Folder or
        ' Backup_Folder. Its timestamp uses dots because colons are not allowed in file names.
        Dtl_BackupFile = Temp_Backup_Folder & Dtl_BackupFileName
        Form1.Backup_Dtl.Text = "File : " & Dtl_BackupFile

        ' Stages the top-level data-folder files. Names matching the pattern list are skipped:
        ' executables, images, temp files, earlier backups and exports, and files covered by the
        ' extra packages. Everything else is copied, and copy failures are ignored.
        Dim iFiles As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Global.Common.SQL_Cls.DataDir, FileIO.SearchOption.SearchTopLevelOnly)
        Dim FlIfo As System.IO.FileInfo
        For cFlNo As Integer = 0 To iFiles.Count - 1
            FlIfo = My.Computer.FileSystem.GetFileInfo(iFiles.Item(cFlNo))
            If FlIfo.Name.ToUpper.EndsWith(".EXE") Or
                FlIfo.Name.ToUpper.EndsWith(".JPG") Or
                FlIfo.Name.ToUpper.EndsWith(".TMP") Or
                FlIfo.Name.ToUpper.EndsWith(".DLL") Or
                FlIfo.Name.ToUpper.EndsWith(".BKP") Or
                FlIfo.Name.ToUpper.Contains("PRINT_TEST.PDF") Or
                FlIfo.Name.ToUpper.StartsWith("PILL_PHOTOS") Or
                FlIfo.Name.ToUpper.StartsWith("MASTER_DRUG") Or
                FlIfo.Name.ToUpper.Contains("BACKUP ZENTAZA") Or
                FlIfo.Name.ToUpper.Contains("AGREEMENT") Or
                FlIfo.Name.ToUpper.Contains("CONFIGLOADED") Or
                FlIfo.Name.ToUpper.Contains("DSP_SNLIST") Or
                FlIfo.Name.ToUpper.StartsWith("EMAR_") Or
                FlIfo.Name.ToUpper.Contains("HDR2FILE") Or
                FlIfo.Name.ToUpper.Contains("TC_OUTPUT") Or
                FlIfo.Name.ToUpper.Contains("TRAYLOG") Or
                FlIfo.Name.ToUpper.Contains("UNINSTALL") Or
                FlIfo.Name.ToUpper.StartsWith("QS1") Or
                FlIfo.Name.ToUpper.StartsWith("PHARMASERV") Or
                FlIfo.Name.ToUpper.StartsWith("PHSERV") Or
                FlIfo.Name.ToUpper.StartsWith("ZENTAZA-NDC") Or
                FlIfo.Name.ToUpper.StartsWith("ZENTAZAARCH") Or
                FlIfo.Name.ToUpper.StartsWith("PIONEER") Or
                FlIfo.Name.ToUpper.Contains("SQLITEBKP") Or
                FlIfo.Name.ToUpper.Contains("MYSQLBKP") Or
                FlIfo.Name.ToUpper.EndsWith(".DB3") Then

            Else
                Try
                    My.Computer.FileSystem.CopyFile(FlIfo.FullName, ToZip_Folder & "\" & FlIfo.Name)
                Catch ex As Exception

                End Try
            End If
        Next

        ' "*.*BKP" picks up the table exports in Temp_Backup_Folder, for example the .SQLITEBKP
        ' and .MYSQLBKP files.
        iFiles = My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "*.*BKP")
        For cFlNo As Integer = 0 To iFiles.Count - 1
            FlIfo = My.Computer.FileSystem.GetFileInfo(iFiles.Item(cFlNo))
            ' Drug, pill photo and archive exports are kept out of the main zip because they go
            ' into their own packages below.
            If FlIfo.Name.ToUpper.StartsWith("ZENTAZA-NDC") Or
                    FlIfo.Name.ToUpper.StartsWith("PILL_PHOTOS") Or
                    FlIfo.Name.ToUpper.StartsWith("ZENTAZAARCH") Then
                'Do nothing
            Else
                My.Computer.FileSystem.CopyFile(FlIfo.FullName, ToZip_Folder & "\" & FlIfo.Name)
            End If
        Next

        Form1.ProgressBar1.Value = 75
        Form1.Backup_Dtl.Text = "Creating Zip File"
        DoLog_Debug("Creating Main Zip File")

        Form1.DB_Backup_Lbl.Text = "Compressing Backup Files"
        Form1.DB_Backup_Progressbar.Value = 0
        Form1.DB_Backup_Lbl.Visible = True
        Form1.DB_Backup_Progressbar.Visible = True
        Common.DoEvents()

        Try
            ' The zip is written into Temp_Backup_Folder, not ToZip_Folder, so it is never inside
            ' the folder being compressed.
            System.IO.Compression.ZipFile.CreateFromDirectory(ToZip_Folder, Dtl_BackupFile)
            DoLog_Debug("Saving Zip File Completed - Run #1")
            Form1.ProgressBar1.Value = 95
            Form1.DB_Backup_Progressbar.Visible = False
            Common.DoEvents()

            ' Success is logged once the main zip exists, before it is copied to the destination.
            Common.Log_Backup_History("Successful !", Bkup_Date)
            FlIfo = My.Computer.FileSystem.GetFileInfo(Dtl_BackupFile)
            Dim Zipped_Count As String = My.Computer.FileSystem.GetFiles(ToZip_Folder).Count.ToString
            ' The size is rounded to whole MB: 157,286,400 bytes / 1,048,576 = 150 MB.
            Common.Log_Backup_Detail(Zipped_Count & " Files Backed Up, Backup File Size = " & CInt(FlIfo.Length / (1024 * 1024)) & " MB", Bkup_Date)
            DoLog_Debug(Zipped_Count & " Files Backed Up, Backup File Size = " & CInt(FlIfo.Length / (1024 * 1024)) & " MB")
            Common.DoEvents()

            ' When the destination is missing, the zip stays in Temp_Backup_Folder and is deleted
            ' there at ReleaseResources.
            If Not My.Computer.FileSystem.DirectoryExists(Backup_Folder) Then
                Common.Log_Backup_History("Cannot Access Backup Folder : " & Backup_Folder, Bkup_Date)
            Else
                DoLog_Debug("Copying Zip File at Final Location :" & Backup_Folder)
                'Copy File to selected Backup Folder
                Try
                    Form1.DB_Backup_Lbl.Text = "Copying Backup File to Final Location"
                    My.Computer.FileSystem.CopyFile(Dtl_BackupFile, Backup_Folder & Dtl_BackupFileName)
                    DoLog_Debug("Deleting Zip File")
                    ' The temp zip is deleted only after the copy succeeded; a failed copy leaves
                    ' it for the final cleanup.
                    My.Computer.FileSystem.DeleteFile(Dtl_BackupFile)
                Catch ex As Exception
                    DoLog_Debug("Error Copying File to " & Backup_Folder & " - " & ex.Message)
                End Try
            End If

            'Save DrugDB Backups File
            Empty_Folder(ToZip_Folder)
            ' Each extra package follows the main zip's steps: restage from an empty ToZip_Folder,
            ' zip into temp, copy to the destination, then delete the temp copy.
            If Config.Backup_Drug_DB Then

                Dtl_BackupFileName = "\BACKUP ZENTAZA_DRUG " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
                Dtl_BackupFile = Temp_Backup_Folder & Dtl_BackupFileName
                Form1.Backup_Dtl.Text = "File : " & Dtl_BackupFile

                iFiles = My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "ZENTAZA-NDC*.*BKP")
                For cFlNo As Integer = 0 To iFiles.Count - 1
                    FlIfo = My.Computer.FileSystem.GetFileInfo(iFiles.Item(cFlNo))
                    My.Computer.FileSystem.CopyFile(iFiles.Item(cFlNo), ToZip_Folder & "\" & FlIfo.Name)
                Next
                DoLog_Debug("Creating Drug DB Zip File")
                ' These zips are created outside any inner Try. An exception here reaches the
                ' outer Catch and shows the error label, even though the main zip was already
                ' logged as successful.
                System.IO.Compression.ZipFile.CreateFromDirectory(ToZip_Folder, Dtl_BackupFile)
                DoLog_Debug("Saving Zip File Completed - Run #2")
                Form1.ProgressBar1.Value = 96
                Form1.DB_Backup_Progressbar.Visible = False
                Common.DoEvents()

                If My.Computer.FileSystem.DirectoryExists(Backup_Folder) Then
                    DoLog_Debug("Copying Zip File at Final Location")
                    'Copy File to selected Backup Folder
                    Try
                        Form1.DB_Backup_Lbl.Text = "Copying Backup File to Final Location"
                        My.Computer.FileSystem.CopyFile(Dtl_BackupFile, Backup_Folder & Dtl_BackupFileName)
                        DoLog_Debug("Deleting Zip File")
                        My.Computer.FileSystem.DeleteFile(Dtl_BackupFile)
                    Catch ex As Exception
                        DoLog_Debug("Error Deleting File " & Dtl_BackupFile & " - " & ex.Message)
                    End Try
                End If
            End If

            'Pill Photos
            Empty_Folder(ToZip_Folder)
            ' The pill photo package takes only the exports whose names start with PILL_PHOTOS.
            If Config.Backup_Pill_Photos Then

                Dtl_BackupFileName = "\BACKUP ZENTAZA_PHOTOS " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
                Dtl_BackupFile = Temp_Backup_Folder & Dtl_BackupFileName
                Form1.Backup_Dtl.Text = "File : " & Dtl_BackupFile

                iFiles = My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "PILL_PHOTOS*.*BKP")
                For cFlNo As Integer = 0 To iFiles.Count - 1
                    FlIfo = My.Computer.FileSystem.GetFileInfo(iFiles.Item(cFlNo))
                    My.Computer.FileSystem.CopyFile(iFiles.Item(cFlNo), ToZip_Folder & "\" & FlIfo.Name)
                Next

                DoLog_Debug("Creating Pill Photos Zip File")
                System.IO.Compression.ZipFile.CreateFromDirectory(ToZip_Folder, Dtl_BackupFile)
                DoLog_Debug("Saving Zip File Completed - Run #3")
                Form1.ProgressBar1.Value = 96
                Form1.DB_Backup_Progressbar.Visible = False
                Common.DoEvents()

                If My.Computer.FileSystem.DirectoryExists(Backup_Folder) Then
                    DoLog_Debug("Copying Zip File at Final Location")
                    'Copy File to selected Backup Folder
                    Try
                        Form1.DB_Backup_Lbl.Text = "Copying Backup File to Final Location"
                        My.Computer.FileSystem.CopyFile(Dtl_BackupFile, Backup_Folder & Dtl_BackupFileName)
                        DoLog_Debug("Deleting Zip File")
                        My.Computer.FileSystem.DeleteFile(Dtl_BackupFile)
                    Catch ex As Exception
                        DoLog_Debug("Error Copying File to " & Backup_Folder & " - " & ex.Message)
                    End Try
                End If
            End If

            'Save Archive
            Empty_Folder(ToZip_Folder)
            ' The archive package takes only the exports matched by the ZENTAZAARCH pattern.
            If Config.Backup_Archive Then

                Dtl_BackupFileName = "\BACKUP ZENTAZA_ARCHIVE " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
                Dtl_BackupFile = Temp_Backup_Folder & Dtl_BackupFileName
                Form1.Backup_Dtl.Text = "File : " & Dtl_BackupFile

                iFiles = My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "ZENTAZAARCH*.*BKP")
                For cFlNo As Integer = 0 To iFiles.Count - 1
                    FlIfo = My.Computer.FileSystem.GetFileInfo(iFiles.Item(cFlNo))
                    My.Computer.FileSystem.CopyFile(iFiles.Item(cFlNo), ToZip_Folder & "\" & FlIfo.Name)
                Next
                DoLog_Debug("Creating Archive Zip File")
                System.IO.Compression.ZipFile.CreateFromDirectory(ToZip_Folder, Dtl_BackupFile)
                DoLog_Debug("Saving Zip File Completed - Run #4")
                Form1.ProgressBar1.Value = 96
                Form1.DB_Backup_Progressbar.Visible = False
                Common.DoEvents()

                If My.Computer.FileSystem.DirectoryExists(Backup_Folder) Then
                    DoLog_Debug("Copying Zip File at Final Location")
                    'Copy File to selected Backup Folder
                    Try
                        Form1.DB_Backup_Lbl.Text = "Copying Backup File to Final Location"
                        My.Computer.FileSystem.CopyFile(Dtl_BackupFile, Backup_Folder & Dtl_BackupFileName)
                        DoLog_Debug("Deleting Zip File")
                        My.Computer.FileSystem.DeleteFile(Dtl_BackupFile)
                    Catch ex As Exception
                        DoLog_Debug("Error Copying File to " & Backup_Folder & " - " & ex.Message)
                    End Try
                End If
            End If

            Form1.ProgressBar1.Value = 98
            Form1.DB_Backup_Lbl.Visible = False
            Common.DoEvents()

            Form1.Backup_Success.Text = "Backup Successful !"
            Form1.Backup_Success.Visible = True

        Catch ex As Exception
            ' Dtl_BackupFile names whichever zip was being built when the failure occurred.
            Common.Log_Backup_Detail("Error Backing Up the file :  " & Dtl_BackupFile & " - " & ex.Message, Bkup_Date)
            Form1.Backup_Error.Visible = True
            BKDBLayNo += 1
        End Try

' Reached after success, after an error in the zip stage, or after a work folder could not be
' created.
ReleaseResources:

        Empty_Folder(ToZip_Folder)
        Empty_Folder(Temp_Backup_Folder)
        ' Receives the destination, the configured copy count and this run's date key.
        Common.Clean_Backup_Copies(Backup_Folder, Config.Backup_Copies, Bkup_Date)
' Reached by every path, including the failed disk-space check, so the bar always ends at 100 and
' the form closes.
Finish_Him:
        Form1.ProgressBar1.Value = 100
        Form1.Close()

    End Sub

    ''' <summary>
    ''' The timer is stopped first so the backup runs only once. With no arguments, or "DEBUG" as
    ''' the first argument, a folder browser asks for the destination, and "DEBUG" also turns on the
    ''' log. Any other first argument is used as the destination itself. Config.Debug_Active can
    ''' also turn logging on.
    ''' </summary>
    Public Sub Timer1_Tick(sender As Object, e As EventArgs)

        Form1.Timer1.Stop()

        Dim Backup_Folder As String = ""
        Dim Display_FldrBrowser As Boolean = False

        If My.Application.CommandLineArgs.Count < 1 Then
            Display_FldrBrowser = True
        Else
            If My.Application.CommandLineArgs.Item(0) = "DEBUG" Then
                Display_FldrBrowser = True
                Log_Debug = True
            Else
                Backup_Folder = My.Application.CommandLineArgs.Item(0)
            End If
        End If

        If Config.Debug_Active Then Log_Debug = True

        If Display_FldrBrowser Then
            Form1.FolderBrowserDialog1.ShowNewFolderButton = True
            ' The browser opens at the data folder.
            Form1.FolderBrowserDialog1.SelectedPath = Global.Common.SQL_Cls.DataDir
            If Form1.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                Backup_Folder = Form1.FolderBrowserDialog1.SelectedPath
            End If

            ' Cancelling the dialog or choosing nothing leaves Backup_Folder empty, and the
            ' process ends without backing up.
            If Backup_Folder.Trim.Length = 0 Then
                MsgBox("Process cancelled by User", MsgBoxStyle.Exclamation)
                Form1.Close()
                GoTo Close_App
            End If
        End If

        Take_Backup(Backup_Folder, My.Application.CommandLineArgs)
        ' A pause before the process ends.
        Threading.Thread.Sleep(3000)
Close_App:
        ' The End that follows terminates the application immediately, so nothing runs after this
        ' handler.
        Form1.Close()
        End

    End Sub

    ''' <summary>
    ''' Sets the dialog's non-public rootFolder field by reflection to SpecialFolder value 18 before
    ''' showing it. It returns the selected path, or "" when the dialog is not confirmed. This
    ''' relies on that private field existing in the framework's FolderBrowserDialog.
    ''' </summary>
    Function GetNetworkFolders(ByVal oFolderBrowserDialog As FolderBrowserDialog) As String

        Dim iInstance As Reflection.FieldInfo = oFolderBrowserDialog.GetType.GetField("rootFolder", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        iInstance.SetValue(oFolderBrowserDialog, CType(18, Environment.SpecialFolder))
        If oFolderBrowserDialog.ShowDialog = DialogResult.OK Then
            GetNetworkFolders = oFolderBrowserDialog.SelectedPath
        Else
            GetNetworkFolders = ""
        End If
    End Function

End Module
