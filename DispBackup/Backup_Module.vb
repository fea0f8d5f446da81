' Runs a full backup into a chosen folder. It reads the table list for this edition from the local
' DDL database and checks free space on C:, then calls Form1.Backup_Table once per table on a
' BackgroundWorker, one table at a time. It then packs the exports and selected data files into up
' to four timestamped zip files and copies them to the backup folder. Module-level fields carry
' state between steps: Tbl_List and Tbl_No tell the worker which table is current,
' Backup_Err_Found and Err_Found gather failures, and Cmn_Config decides which optional zips are
' made. Startup_Tasks must run first so Cmn_Config is loaded, and Calc_Disk_Space must run before
' Backup_Databases because it fills Tbl_List.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports System.IO
Imports System.IO.FileStream
Imports System.IO.Compression.ZipFile
Imports Common.SQL_Cls
Imports Common.DB_Backup_Tables
Imports Common.SQL_Backup_STC
Imports Module1.Common

Module Backup_Module
    ''' <summary>
    ''' The worker that runs Doit, once per table. Doit puts a new instance in this field after each
    ''' run, so code must read D afresh rather than keep a reference to one instance.
    ''' </summary>
    Public WithEvents D As New System.ComponentModel.BackgroundWorker
    Public Backup_Tb_Progress As Single = 0
    ''' <summary>
    ''' When filled, Doit adds its TotalRowsInCurrentTable into Cur_Total_Rows after each table and
    ''' then clears it, so the same table is never counted twice.
    ''' </summary>
    Public Args As SQLBackup.ExportProgressArgs
    Public Base_Total_Time As Integer = 0
    ''' <summary>
    ''' Stamped by Backup_Databases just before each table's worker starts.
    ''' </summary>
    Public CurFile_Start As Date

    ''' <summary>
    ''' Tables to back up, built by Calc_Disk_Space (which also stores each row count) and walked in
    ''' order by Backup_Databases; Tbl_No is the index of the table the worker is handling.
    ''' </summary>
    Public Tbl_List As New List(Of Tbl_Struc)
    Public Tbl_No As Integer = 0
    ''' <summary>
    ''' Scratch record that Calc_Disk_Space fills while reading rows from the DDL database and again
    ''' while counting rows.
    ''' </summary>
    Public Table As Tbl_Struc
    ''' <summary>
    ''' Sum of the counted rows across Tbl_List, used by Calc_Disk_Space for its free-space
    ''' estimate.
    ''' </summary>
    Public Total_Table_Rows As Integer = 0
    Public Cur_Total_Rows As Integer = 0

    Public DB_Start_Pct As Integer = 5, DB_Range_PCt As Integer = 70
    Public DB_Backup_Start_Time As DateTime
    ''' <summary>
    ''' Backup_Err_Found marks a failed table from Doit, and Err_Found marks any folder, zip or copy
    ''' failure in Take_Backup. At try_exit, either one makes the backup count as failed.
    ''' </summary>
    Dim Err_Found As Boolean = False, Backup_Err_Found As Boolean = False

    ''' <summary>
    ''' When False, DoLog_Debug writes only messages passed with force_Log.
    ''' </summary>
    Public Log_Debug As Boolean = False
    Public Debug_File As String = DataDir & "\BACKUP_LOG.LOG"
    Public Cmn_Config As Common.Non_SQL.Common_Config_Struc

    ''' <summary>
    ''' Working folders under DataDir. Temp_Backup_Folder holds the exports and the finished zips
    ''' until they are copied out. ToZip_Folder is filled with exactly what one zip should contain
    ''' and emptied between zips.
    ''' </summary>
    Public Temp_Backup_Folder As String = DataDir & "\Temp"
    Public ToZip_Folder As String = DataDir & "\ToZip"

    ''' <summary>
    ''' Loads Cmn_Config, whose Backup_Drug_DB, Backup_Pill_Photos, Backup_Archive and Backup_Copies
    ''' settings drive Calc_Disk_Space and Take_Backup. It also puts the form into its idle state,
    ''' with progress and result controls hidden and OK disabled. Must run before Take_Backup.
    ''' </summary>
    Public Sub Startup_Tasks()
        Common.Exec_Load_Common_Config(Cmn_Config, True)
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
        Form1.Backup_Dtl.Text = "Backup Initial Steps"
        Form1.Refresh()
    End Sub

    ''' <summary>
    ''' Worker body for one table. A False result from Form1.Backup_Table sets Backup_Err_Found and
    ''' logs the database and table at Tbl_No. Backup_Databases set that index before starting this
    ''' worker.
    ''' </summary>
    Public Sub Doit() Handles D.DoWork
        Base_Total_Time = 0
        If Not Form1.Backup_Table Then
            Backup_Err_Found = True
            DoLog_Debug("Error Backing Up : " & Tbl_List(Tbl_No).DB_Name & "." & Tbl_List(Tbl_No).Tb_Name)
        End If
        If Args IsNot Nothing Then
            Cur_Total_Rows = Cur_Total_Rows + Args.TotalRowsInCurrentTable
        End If
        Args = Nothing
        D.Dispose()
        ' Doit replaces the worker it runs on, so the next table starts on a fresh instance. The
        ' Handles clause follows the field, so that instance still runs Doit. The swap comes
        ' last: Backup_Databases starts the next table as soon as the new worker shows idle.
        D = New System.ComponentModel.BackgroundWorker
    End Sub

    ''' <summary>
    ''' Returns the row count of one table. It returns 0 when the connection cannot be opened or the
    ''' query throws, because errors are swallowed and Num_Rows keeps its start value. 'SQLITE'
    ''' picks the SQLite connector, and any other Engine value goes through the SQL_Connectors path.
    ''' Both connector objects are made up front and both are disposed at the end, whichever one was
    ''' used.
    ''' </summary>
    Public Function Count_Table_Rows(DB As String, table As String, Engine As String) As Integer
        Dim LC2 As New SQLite_Connectors(1), LC As New SQL_Connectors(1), Num_Rows As Integer = 0

        If Engine = "SQLITE" Then
            If Common.OpenConnection2(LC2.Conn, DB, False, True) Then
                LC2.Cmd = LC2.Conn.CreateCommand
                LC2.Cmd.CommandText = "SELECT COUNT(*) FROM " & table
                Try
                    Num_Rows = CInt(LC2.Cmd.ExecuteScalar)
                Catch ex As Exception
                End Try
                LC2.Conn.Close()
            End If
        Else
            If Common.OpenConnection2(LC.Conn, DB, False, True) Then
                LC.Cmd = LC.Conn.CreateCommand
                LC.Cmd.CommandText = "SELECT COUNT(*) FROM " & table
                Try
                    Num_Rows = CInt(LC.Cmd.ExecuteScalar)
                Catch ex As Exception
                End Try
                LC.Conn.Close()
            End If
        End If
        LC.Dispose()
        LC2.Dispose()

        Return Num_Rows
    End Function

    ''' <summary>
    ''' Appends one line, shaped as 'yyyy-MM-dd HH:mm:ss : message', to Debug_File. The file is
    ''' opened and closed on each call, so every line is on disk as soon as the call returns.
    ''' force_Log writes even with Log_Debug off, and the error paths in Take_Backup use it.
    ''' </summary>
    Sub DoLog_Debug(Msg As String, Optional force_Log As Boolean = False)
        If (Log_Debug Or force_Log) Then
            Dim Debug_Writer As New StreamWriter(Debug_File, True)
            Debug_Writer.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & Msg)
            Debug_Writer.Close()
            Debug_Writer.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a row read by Calc_Disk_Space is left out of Tbl_List; True means skip it.
    ''' </summary>
    Public Function Exclude_Table(table As Tbl_Struc) As Boolean
        Dim result As Boolean = False
        ' Tables are excluded only for version 10 and above and only for SQLite. In ZENTAZASA
        ' only MAN_CONFIG is kept, in DISPCFG only LCL_CONFIG is kept, and all of DISPSECU is
        ' dropped. MySQL tables and other databases always stay.
        If My.Application.Info.Version.Major >= 10 Then
            If table.Engine = "SQLITE" Then
                If table.DB_Name = "ZENTAZASA" Then
                    If table.Tb_Name <> "MAN_CONFIG" Then
                        result = True
                    End If
                ElseIf table.DB_Name = "DISPCFG" Then
                    If table.Tb_Name <> "LCL_CONFIG" Then
                        result = True
                    End If
                ElseIf table.DB_Name = "DISPSECU" Then
                    result = True
                End If
            End If
        End If
        ' Exclusions are logged only when debug logging is on, since force_Log is not passed here.
        If result And Log_Debug Then
            DoLog_Debug("Table Excluded : Engine=" & table.Engine & ", Table=" & table.DB_Name & "." & table.Tb_Name)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs Doit once per entry of Tbl_List, one at a time. For each table it sets Tbl_No, updates
    ''' the label, resets the table bar, logs the stored row count, stamps CurFile_Start and starts
    ''' the worker. The caller reads Backup_Err_Found only after this returns.
    ''' </summary>
    Sub Backup_Databases(Start_PCT As Integer, End_PCT As Integer)

        Form1.DB_Backup_Progressbar.Value = 0
        Form1.DB_Backup_Lbl.Visible = True
        Form1.DB_Backup_Progressbar.Visible = True

        Form1.Backup_Table_Progress.Visible = True
        Form1.Table_Progress_Lbl.Visible = True
        Form1.Backup_Estimate_Lbl.Visible = True
        Form1.Backup_Speed_Lbl.Visible = True

        Form1.Backup_Dtl.Text = "Backup Databases"

        DB_Backup_Start_Time = Now

        Dim loop_cnt As Integer
        For loop_cnt = 0 To Tbl_List.Count - 1
            ' Waits until the worker is idle before it starts the next table. Sleeping here blocks
            ' the form, so labels only repaint at the Common.DoEvents calls.
            Do While D.IsBusy
                System.Threading.Thread.Sleep(300)
            Loop

            ' Set only after the previous worker is idle, so Doit reads the index of its own table
            ' and the label names the same table.
            Tbl_No = loop_cnt
            Form1.DB_Backup_Lbl.Text = "Exporting Database : " & Tbl_List(loop_cnt).DB_Name & ", Table : " & Tbl_List(loop_cnt).Tb_Name

            Form1.Backup_Table_Progress.Value = 0
            Common.DoEvents()
            DoLog_Debug("Executing Export of Database : " & Tbl_List(loop_cnt).DB_Name & ", Table : " & Tbl_List(loop_cnt).Tb_Name & ", Rows : " & Tbl_List(loop_cnt).Rows.ToString)
            CurFile_Start = Now

            D.RunWorkerAsync()
        Next
        ' Waits for the last table, which the loop above started but did not wait for.
        Do While D.IsBusy
            System.Threading.Thread.Sleep(300)
        Loop

        D.Dispose()

        Form1.DB_Backup_Lbl.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.Backup_Table_Progress.Visible = False
        Form1.Table_Progress_Lbl.Visible = False

    End Sub

    ''' <summary>
    ''' Builds Tbl_List from the DDL database and checks that C: has room for the backup, returning
    ''' False to stop the run. REG_CS selects this edition's DB_BACKUP rows together with rows
    ''' marked '2'. BKP_FILENO 1 is always read, while numbers 2 to 4 are read only when their
    ''' Cmn_Config flag is set. Tables whose database or table name starts with LTC never enter the
    ''' list.
    ''' </summary>
    Function Calc_Disk_Space(REG_CS As Char) As Boolean
        Dim LC As New SQLite_Connectors(1)
        Tbl_List.Clear()

        ' If the DDL database cannot be opened, Tbl_List stays empty, the space check below still
        ' runs, and Backup_Databases later has no table to run.
        If Common.OpenConnection_Local_UnEncrypted(LC.Conn, Common.DDL_DataBase, Nothing) Then
            LC.Cmd = LC.Conn.CreateCommand
            ' With debug logging on, the log is overwritten here, so each run's log starts with
            ' this line.
            If Log_Debug Then
                Dim Debug_Writer As New StreamWriter(Debug_File, False)
                Debug_Writer.WriteLine("-- Start of Backup Process --")
                Debug_Writer.Close()
                Debug_Writer.Dispose()
            End If
            Dim cur_file As Integer
            For cur_file = 1 To 4
                ' GoTo exit_for skips to the next file number, acting as a continue for the three
                ' optional file numbers.
                If ((cur_file = 2) And (Not Cmn_Config.Backup_Drug_DB)) Then
                    GoTo exit_for
                End If
                If ((cur_file = 3) And (Not Cmn_Config.Backup_Pill_Photos)) Then
                    GoTo exit_for
                End If
                If ((cur_file = 4) And (Not Cmn_Config.Backup_Archive)) Then
                    GoTo exit_for
                End If
                ' Joins DDL_DEF to DB_BACKUP on database and engine. DISTINCT drops duplicates
                ' when both REG_CS values list the same table, and ORDER BY fixes the export order
                ' by database, then table.
                LC.Cmd.CommandText = "SELECT DISTINCT T1.DB_NAME, T1.TB_NAME, T1.ENGINE "
                LC.Cmd.CommandText &= "FROM DDL_DEF T1, DB_BACKUP T2"
                LC.Cmd.CommandText &= " WHERE T2.REG_CS IN ('2','" & REG_CS & "')"
                LC.Cmd.CommandText &= " AND T2.BKP_FILENO = " & cur_file.ToString
                LC.Cmd.CommandText &= " AND T1.DB_NAME = T2.DB"
                LC.Cmd.CommandText &= " AND T1.DB_NAME NOT LIKE 'LTC%'"
                LC.Cmd.CommandText &= " AND T1.TB_NAME NOT LIKE 'LTC%'"
                LC.Cmd.CommandText &= " AND T1.ENGINE = T2.ENGINE"
                LC.Cmd.CommandText &= " ORDER BY T1.DB_NAME, T1.TB_NAME"
                ' A failing query for one file number is ignored and the loop moves on, so that
                ' file number adds no tables.
                Try
                    LC.Rdr = LC.Cmd.ExecuteReader
                    Do While LC.Rdr.Read
                        Table.DB_Name = LC.Rdr.Item(0)
                        Table.Tb_Name = LC.Rdr.Item(1)
                        Table.Engine = LC.Rdr.Item(2)
                        If Not Exclude_Table(Table) Then
                            Tbl_List.Add(Table)
                        End If
                    Loop
                    LC.Rdr.Close()
                Catch ex As Exception
                End Try
exit_for:
            Next
            LC.Conn.Close()
        End If
        LC.Dispose()

        Dim i As Integer
        ' Second pass: each table that exists gets its row count stored back into its list slot
        ' and added to Total_Table_Rows. A table that does not exist stays in the list without a
        ' new count and is still handed to the worker later.
        For i = 0 To Tbl_List.Count - 1
            Dim Tbl_Exists As Boolean = False
            Table = Tbl_List(i)

            If Table.Engine = "SQLITE" Then
                Tbl_Exists = Common.SQLite_Table_Exists(Table.DB_Name, Table.Tb_Name)
            Else
                Tbl_Exists = Common.MySQL_Table_Exists(Table.DB_Name, Table.Tb_Name)
            End If
            If Tbl_Exists Then
                Table.Rows = Count_Table_Rows(Table.DB_Name, Table.Tb_Name, Table.Engine)
                Tbl_List(i) = Table
                Total_Table_Rows = Total_Table_Rows + Table.Rows
            End If
        Next

        ' Free-space estimate: the row total divided by 1024 twice, times 300. For 2,000,000 rows
        ' this gives 2,000,000 / 1,048,576 × 300 ≈ 572 MB.
        Dim Suggested_Free_MB As Long
        Suggested_Free_MB = CLng(Total_Table_Rows / 1024 / 1024 * 300)

        ' Only a drive whose root starts with C:\ is checked; its free bytes divided by 1048000
        ' are compared with the estimate. If no such drive is found, the check passes.
        For Each drive In System.IO.DriveInfo.GetDrives()
            If drive.RootDirectory.ToString.StartsWith("C:\") Then
                If drive.TotalFreeSpace / 1048000 < Suggested_Free_MB Then
                    DoLog_Debug("C: Drive requires " & Suggested_Free_MB.ToString & " MB of free working space.  Please cleanup drive before doing a Backup")
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Deletes the top-level files in Folder that match FileSearch, carrying on past any file that
    ''' cannot be deleted. The result is False if at least one deletion failed. Subfolders are not
    ''' touched.
    ''' </summary>
    Function Empty_Folder(Folder As String, Optional FileSearch As String = "*.*") As Boolean
        Dim ret_value As Boolean = True

        For Each foundFile As String In My.Computer.FileSystem.GetFiles(Folder, FileIO.SearchOption.SearchTopLevelOnly, FileSearch)
            Try
                My.Computer.FileSystem.DeleteFile(foundFile)
            Catch ex As Exception
                ret_value = False
            End Try
        Next
        Return ret_value
    End Function

    ''' <summary>
    ''' Runs the whole backup into Backup_Folder. It prepares the folders, cleans leftovers, checks
    ''' space and builds Tbl_List, exports the tables, then builds and copies the main, drug,
    ''' pill-photo and archive zips in that order. Steps move forward through labels: a failure
    ''' jumps to the next section or to try_exit, and a failed disk-space check jumps to Exit_sub,
    ''' skipping the history log. Each section adds lines to messages, which are stored under
    ''' run_date as the detail of this backup.
    ''' </summary>
    Public Sub Take_Backup(Backup_Folder As String)
        Dim Temp_File As String
        Dim Zip_Disp_File As String
        Dim Zip_Drug_File As String, Zip_Archive_File As String
        Dim File_Info As FileInfo
        ' REG_CS starts as 'R' and becomes 'C' from major version 10; Calc_Disk_Space uses it to
        ' pick this edition's tables.
        Dim REG_CS As Char = "R"
        ' Timestamp down to hundredths of a second. It keys the history and detail entries and is
        ' passed to Clean_Backup_Copies.
        Dim run_date As String = Format(Now, "yyyy-MM-dd HH:mm:ss.ff")
        Dim Zip_Photos_File As String
        Dim Bkp_Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        Err_Found = False
        Dim messages As New List(Of String)
        Dim allok As Boolean = True
        Dim files_backedup As Integer = 0

        ' Strips every trailing backslash, so 'D:\Backups\\' becomes 'D:\Backups', before file
        ' names are appended.
        Do While Backup_Folder.EndsWith("\")
            Backup_Folder = Backup_Folder.TrimEnd("\")
        Loop

        If My.Application.Info.Version.Major >= 10 Then REG_CS = "C"

        Form1.Label1.Text = "Backup in Progress .... Please wait"
        Form1.DB_Backup_Lbl.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.Backup_Table_Progress.Visible = False
        Form1.Table_Progress_Lbl.Visible = False


        ' If either working folder cannot be created, the run ends at try_exit as a failed backup.
        If Not My.Computer.FileSystem.DirectoryExists(Temp_Backup_Folder) Then
            Try
                My.Computer.FileSystem.CreateDirectory(Temp_Backup_Folder)
            Catch ex As Exception
                messages.Add("No access to :  " & Temp_Backup_Folder)
                DoLog_Debug("No access to :  " & Temp_Backup_Folder)
                MsgBox("No access to :  " & Temp_Backup_Folder)
                Err_Found = True
                GoTo try_exit
            End Try
        End If
        If Not My.Computer.FileSystem.DirectoryExists(ToZip_Folder) Then
            Try
                My.Computer.FileSystem.CreateDirectory(ToZip_Folder)
            Catch ex As Exception
                messages.Add("No access to :  " & ToZip_Folder)
                MsgBox("No access to :  " & ToZip_Folder)
                Err_Found = True
                GoTo try_exit
            End Try
        End If

        Form1.OK_Button.Enabled = False
        Form1.Backup_Error.Visible = False
        Form1.Backup_Success.Visible = False
        Form1.ProgressBar1.Value = 0
        Form1.Backup_Dtl.Text = "Cleaning Data Folder"

        Form1.Refresh()
        Common.DoEvents()
        ' Clears leftovers from an earlier run: both working folders, plus any export files left
        ' in DataDir.
        Empty_Folder(Temp_Backup_Folder, "*.*")
        Empty_Folder(ToZip_Folder, "*.*")
        Empty_Folder(DataDir, "*.SQLITEBKP")
        Empty_Folder(DataDir, "*.MYSQLBKP")
        Form1.ProgressBar1.Value = 5
        Form1.Backup_Dtl.Text = "Verifying Disk Space"
        Form1.Refresh()
        Common.DoEvents()
        ' When there is too little space, the run goes straight to Exit_sub. No history entry or
        ' message is recorded, and only the debug log, if it is on, holds the reason.
        If Not Calc_Disk_Space(REG_CS) Then GoTo Exit_sub

        Form1.ProgressBar1.Value = 10
        Form1.Backup_Dtl.Text = "Backing Up Databases"
        Form1.Refresh()
        Common.DoEvents()

        Backup_Err_Found = False
        ' Blocks until every table has been through Doit. Backup_Err_Found is reset just above so
        ' only this run's failures count, and any failed table stops the run before zipping.
        Backup_Databases(10, 45)
        If Backup_Err_Found Then
            messages.Add("Databases Backup Failed - Errors found")
            GoTo try_exit
        End If

        messages.Add("Databases all Backed Up Successfully !")

        Form1.ProgressBar1.Value = 45
        DoLog_Debug("Database Exports Completed")
        Form1.Backup_Table_Progress.Visible = False
        Form1.DB_Backup_Progressbar.Visible = False
        Form1.DB_Backup_Lbl.Visible = False
        Form1.Table_Progress_Lbl.Visible = False
        Form1.Backup_Estimate_Lbl.Visible = False
        Form1.Backup_Speed_Lbl.Visible = False

        Form1.Backup_Dtl.Text = "Gathering File List to Backup "
        Common.DoEvents()

        Try
            Zip_Disp_File = "\BACKUP ZENTAZA " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
            Temp_File = Temp_Backup_Folder & Zip_Disp_File
            Form1.Backup_Dtl.Text = "File : " & Zip_Disp_File
            ' Copies the top-level data files into ToZip_Folder, leaving out programs, images,
            ' temp files, exports, earlier backups and a fixed list of name patterns. A file that
            ' fails to copy is skipped without an error and is not counted.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DataDir, FileIO.SearchOption.SearchTopLevelOnly)
                File_Info = My.Computer.FileSystem.GetFileInfo(foundFile)
                If (Not File_Info.Name.ToUpper.EndsWith(".EXE") And
                        Not File_Info.Name.ToUpper.EndsWith(".JPG") And
                        Not File_Info.Name.ToUpper.EndsWith(".TMP") And
                        Not File_Info.Name.ToUpper.EndsWith(".DLL") And
                        Not File_Info.Name.ToUpper.EndsWith(".BKP") And
                        Not File_Info.Name.ToUpper.Contains("PRINT_TEST.PDF") And
                        Not File_Info.Name.ToUpper.StartsWith("PILL_PHOTO") And
                        Not File_Info.Name.ToUpper.StartsWith("MASTER_DRUG") And
                        Not File_Info.Name.ToUpper.Contains("BACKUP ZENTAZA") And
                        Not File_Info.Name.ToUpper.Contains("AGREEMENT") And
                        Not File_Info.Name.ToUpper.Contains("CONFIGLOADED") And
                        Not File_Info.Name.ToUpper.Contains("DSP_SNLIST") And
                        Not File_Info.Name.ToUpper.StartsWith("EMAR_") And
                        Not File_Info.Name.ToUpper.Contains("HDR2FILE") And
                        Not File_Info.Name.ToUpper.Contains("TC_OUTPUT") And
                        Not File_Info.Name.ToUpper.Contains("TRAYLOG") And
                        Not File_Info.Name.ToUpper.Contains("UNINSTALL") And
                        Not File_Info.Name.ToUpper.StartsWith("QS1") And
                        Not File_Info.Name.ToUpper.StartsWith("PHARMASERV") And
                        Not File_Info.Name.ToUpper.StartsWith("PHSERV") And
                        Not File_Info.Name.ToUpper.StartsWith("ZENTAZA-NDC") And
                        Not File_Info.Name.ToUpper.StartsWith("ZENTAZAARCH") And
                        Not File_Info.Name.ToUpper.StartsWith("PIONEER") And
                        Not File_Info.Name.ToUpper.Contains("SQLITEBKP") And
                        Not File_Info.Name.ToUpper.Contains("MYSQLBKP") And
                        Not File_Info.Name.ToUpper.EndsWith(".DB3")) Then
                    Try
                        My.Computer.FileSystem.CopyFile(File_Info.FullName, ToZip_Folder & "\" & File_Info.Name)
                        files_backedup = files_backedup + 1
                    Catch ex As Exception
                    End Try
                End If
            Next

            Form1.ProgressBar1.Value = 50
            Form1.Backup_Dtl.Text = "Creating Zip File"
            DoLog_Debug("Creating Main Zip File")
            Try
                ' '*.*BKP' matches any extension ending in BKP, such as .SQLITEBKP or .MYSQLBKP.
                ' Exports whose names start with the drug, archive or photo prefixes stay in Temp
                ' for their own zips; all others are moved into ToZip_Folder.
                Bkp_Files = My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "*.*BKP")
                For Each foundFile As String In Bkp_Files
                    File_Info = My.Computer.FileSystem.GetFileInfo(foundFile)
                    If Not (File_Info.Name.ToUpper.StartsWith("ZENTAZA-NDC") Or
                            File_Info.Name.ToUpper.StartsWith("ZENTAZAARCH") Or
                            File_Info.Name.ToUpper.StartsWith("PILL_PHOTO")) Then
                        My.Computer.FileSystem.MoveFile(File_Info.FullName, ToZip_Folder & "\" & File_Info.Name)
                        files_backedup = files_backedup + 1
                    End If
                Next

                Form1.DB_Backup_Lbl.Text = "Compressing Backup Files"
                Form1.DB_Backup_Progressbar.Value = 0
                Form1.DB_Backup_Lbl.Visible = True
                Form1.DB_Backup_Progressbar.Visible = True
                Common.DoEvents()
                ' Zips the whole of ToZip_Folder into Temp_File inside Temp_Backup_Folder, where
                ' it stays until the copy step.
                CreateFromDirectory(ToZip_Folder, Temp_File)

                DoLog_Debug("Saving Main Backup in Zip File Completed")
                File_Info = My.Computer.FileSystem.GetFileInfo(Temp_File)
                ' The size in MB is rounded by CInt, which rounds halves to even, so 2.5 MB shows
                ' as 2 and 3.5 MB as 4.
                DoLog_Debug(files_backedup.ToString & " Files Backed Up, Backup File Size = " & CInt(File_Info.Length / 1048576).ToString & " MB")
            Catch ex As Exception
                allok = False
                Err_Found = True
                messages.Add("Error Saving Main Backup in Zip File - " & ex.Message)
                DoLog_Debug("Error Saving Main Backup in Zip File - " & ex.Message, True)
                ' Errors while moving or zipping are forced into the log and suppress the size
                ' message below, but the optional zips still run.
                GoTo Save_Drug_DB
            End Try

        Catch ex As Exception
            ' Reached for errors outside the inner block, such as failing to list DataDir while
            ' gathering files.
            allok = False
            messages.Add("Error Backing Up the file :  " & Temp_File & " - " & ex.Message)
            DoLog_Debug("Error Backing Up the file :  " & Temp_File & " - " & ex.Message)
            Err_Found = True
        End Try

Save_Drug_DB:

        ' File_Info still describes the main zip here, since it was read right after that zip was
        ' created.
        If allok Then
            messages.Add(files_backedup.ToString & " Files in Main Backup File, Backup File Size = " & CInt(File_Info.Length / 1024 / 1024).ToString & " MB")
            DoLog_Debug(files_backedup.ToString & " Files in Main Backup File, Backup File Size = " & CInt(File_Info.Length / 1048576).ToString & " MB")

        End If

        Form1.ProgressBar1.Value = 55
        Form1.DB_Backup_Progressbar.Visible = False
        Common.DoEvents()

Save_Drug_DB2:
        Try
            ' Each optional zip starts from an empty ToZip_Folder and its own allok. It therefore
            ' holds only its own exports and reports only its own result.
            allok = True
            Empty_Folder(ToZip_Folder, "*.*")
            If Cmn_Config.Backup_Drug_DB Then
                Zip_Drug_File = "\BACKUP ZENTAZA_DRUG " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
                Temp_File = Temp_Backup_Folder & Zip_Drug_File
                Form1.Backup_Dtl.Text = "File : " & Zip_Drug_File
                Try
                    ' Only exports with the drug-database prefix are moved. If there are none, the
                    ' zip is still created, with no entries.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "ZENTAZA-NDC*.*BKP")
                        File_Info = My.Computer.FileSystem.GetFileInfo(foundFile)
                        My.Computer.FileSystem.MoveFile(foundFile, ToZip_Folder & "\" & File_Info.Name)
                    Next
                    CreateFromDirectory(ToZip_Folder, Temp_File)
                    DoLog_Debug("Saving Drug Database Zip File Completed")
                Catch ex As Exception
                    DoLog_Debug("Error Saving Drug Database Zip File - " & ex.Message, True)
                    messages.Add("Error Saving Drug Database Zip File - " & ex.Message)
                    allok = False
                    Err_Found = True
                End Try
            Else
                messages.Add("Drug Database not configured for Backup")
                DoLog_Debug("Drug Database not configured for Backup")
            End If
        Catch ex As Exception
            messages.Add("Error Backing Up the Drug Database - " & ex.Message)
            Err_Found = True
        End Try
        ' Success is reported only when the section was enabled and nothing in it failed.
        If allok And Cmn_Config.Backup_Drug_DB Then
            messages.Add("Drug Database Backup Successful !")
            DoLog_Debug("Drug Database Backup Successful !")
        End If


        Form1.ProgressBar1.Value = 60
        Form1.DB_Backup_Progressbar.Visible = False
        Common.DoEvents()

Save_Pill_Photos:

        Try
            allok = True
            Empty_Folder(ToZip_Folder, "*.*")
            If Cmn_Config.Backup_Pill_Photos Then
                Zip_Photos_File = "\BACKUP ZENTAZA_PHOTOS " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
                Temp_File = Temp_Backup_Folder & Zip_Photos_File
                Form1.Backup_Dtl.Text = "File : " & Zip_Photos_File
                Try
                    ' Moves the photo exports that the main zip left in Temp because of their
                    ' PILL_PHOTO prefix.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "PILL_PHOTOS*.*BKP")
                        File_Info = My.Computer.FileSystem.GetFileInfo(foundFile)
                        My.Computer.FileSystem.MoveFile(foundFile, ToZip_Folder & "\" & File_Info.Name)
                    Next
                    CreateFromDirectory(ToZip_Folder, Temp_File)
                    DoLog_Debug("Saving Pill Photos Zip File Completed")
                Catch ex As Exception
                    DoLog_Debug("Error Saving Pill Photos Zip File - " & ex.Message, True)
                    messages.Add("Error Saving Pill Photos Zip File - " & ex.Message)
                    allok = False
                    Err_Found = True
                End Try
            Else
                messages.Add("Pill Photos Database not configured for Backup")
                DoLog_Debug("Pill Photos Database not configured for Backup")
            End If
        Catch ex As Exception
            messages.Add("Error Backing Up the Pill Photos Database - " & ex.Message)
            Err_Found = True
        End Try
        If Cmn_Config.Backup_Pill_Photos And allok Then
            messages.Add("Pill Photos Backup Successful !")
            DoLog_Debug("Pill Photos Backup Successful !")
        End If


        Form1.ProgressBar1.Value = 65
        Form1.DB_Backup_Progressbar.Visible = False
        Common.DoEvents()

Save_Archives:
        Try
            allok = True
            Empty_Folder(ToZip_Folder, "*.*")
            If Cmn_Config.Backup_Archive Then
                Zip_Archive_File = "\BACKUP ZENTAZA_ARCHIVE " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & "_" & My.Application.Info.Version.ToString & "-V4.zip"
                Temp_File = Temp_Backup_Folder & Zip_Archive_File
                Form1.Backup_Dtl.Text = "File : " & Zip_Archive_File
                Try
                    ' Moves the archive exports that the main zip left in Temp because of their
                    ' prefix.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(Temp_Backup_Folder, FileIO.SearchOption.SearchTopLevelOnly, "ZENTAZAARCH*.*BKP")
                        File_Info = My.Computer.FileSystem.GetFileInfo(foundFile)
                        My.Computer.FileSystem.MoveFile(foundFile, ToZip_Folder & "\" & File_Info.Name)
                    Next
                    CreateFromDirectory(ToZip_Folder, Temp_File)
                    DoLog_Debug("Saving Archive Backup Completed")
                Catch ex As Exception
                    DoLog_Debug("Error Saving Archive File - " & ex.Message, True)
                    messages.Add("Error Saving Archive File - " & ex.Message)
                    allok = False
                    Err_Found = True
                End Try
            Else
                messages.Add("Archive Database not configured for Backup")
                DoLog_Debug("Archive Database not configured for Backup")
            End If
        Catch ex As Exception
            messages.Add("Error Backing Up Archive Database - " & ex.Message)
            DoLog_Debug("Error Backing Up Archive Database - " & ex.Message)
            Err_Found = True
        End Try
        If Cmn_Config.Backup_Archive And allok Then
            messages.Add("Archive Backup Successful !")
            DoLog_Debug("Archive Backup Successful !")
        End If


Add_Files_To_Backup:
        Common.DoEvents()
        Empty_Folder(ToZip_Folder, "*.*")
        ' If Backup_Folder does not exist, the run ends at try_exit with Err_Found set. Because
        ' Err_Found is set, try_exit then leaves the finished zips in Temp_Backup_Folder.
        If (Backup_Folder.Trim.Length > 0) AndAlso My.Computer.FileSystem.DirectoryExists(Backup_Folder) Then
            DoLog_Debug("Copying Main Backup File at Final Location : " & Backup_Folder)
        Else
            Err_Found = True
            DoLog_Debug("Backup Folder not found.  leaving File in TEMP", True)
            messages.Add("Backup Folder not found.  Leaving File in TEMP folder")
            GoTo try_exit
        End If

        ' A zip is copied only if its file exists in Temp. When a zip's name was never set, the
        ' path is just the Temp folder itself, which FileExists reports as False, so that zip is
        ' skipped.
        If My.Computer.FileSystem.FileExists(Temp_Backup_Folder & Zip_Disp_File) Then
            Try
                Form1.DB_Backup_Lbl.Text = "Copying Main Backup File to Final Location"
                My.Computer.FileSystem.CopyFile(Temp_Backup_Folder & Zip_Disp_File, Backup_Folder & "\" & Zip_Disp_File)
                Form1.ProgressBar1.Value = 70
                Common.DoEvents()
            Catch ex As Exception
                Err_Found = True
                DoLog_Debug("Error Copying Main File to " & Backup_Folder & " - " & ex.Message)
                ' A failed copy skips the delete, so this zip stays in Temp, and moves on to the
                ' next zip.
                GoTo save_drug_zip
            End Try
            Try
                ' Delete failures are forced into the log but do not mark the backup as failed.
                My.Computer.FileSystem.DeleteFile(Temp_Backup_Folder & Zip_Disp_File)
            Catch ex As Exception
                DoLog_Debug("Error Deleting File " & Temp_Backup_Folder & Zip_Disp_File & " - " & ex.Message, True)
            End Try
        End If

save_drug_zip:

        If My.Computer.FileSystem.FileExists(Temp_Backup_Folder & Zip_Drug_File) Then
            Try
                DoLog_Debug("Copying Drug Database Backup File at Final Location")
                Form1.DB_Backup_Lbl.Text = "Copying Drug Database Backup File to Final Location"
                My.Computer.FileSystem.CopyFile(Temp_Backup_Folder & Zip_Drug_File, Backup_Folder & "\" & Zip_Drug_File)
                Form1.ProgressBar1.Value = 75
                Common.DoEvents()
            Catch ex As Exception
                DoLog_Debug("Error Copying Drug Database Backup File at Final Location - " & ex.Message, True)
                messages.Add("Error Copying Drug Database Backup File at final Location - " & ex.Message)
                Err_Found = True
                GoTo save_Photo_Zip
            End Try
            Try
                My.Computer.FileSystem.DeleteFile(Temp_Backup_Folder & Zip_Drug_File)
                Form1.ProgressBar1.Value = 80
                Common.DoEvents()
            Catch ex As Exception
                DoLog_Debug("Error Deleting File " & Temp_Backup_Folder & Zip_Drug_File & " - " & ex.Message, True)
            End Try

        End If

save_Photo_Zip:
        If My.Computer.FileSystem.FileExists(Temp_Backup_Folder & Zip_Photos_File) Then
            Try
                DoLog_Debug("Copying Pill Photos Zip File at Final Location")
                Form1.DB_Backup_Lbl.Text = "Copying Pill Photos Backup File to Final Location"
                My.Computer.FileSystem.CopyFile(Temp_Backup_Folder & Zip_Photos_File, Backup_Folder & "\" & Zip_Photos_File)
                Form1.ProgressBar1.Value = 85
                Common.DoEvents()
            Catch ex As Exception
                Err_Found = True
                DoLog_Debug("Error Copying Pill Photos Backup to " & Backup_Folder & " - " & ex.Message, True)
                messages.Add("Error Copying Pill Photos Backup to " & Backup_Folder & " - " & ex.Message)
                GoTo save_archive_Zip
            End Try

            Try
                My.Computer.FileSystem.DeleteFile(Temp_Backup_Folder & Zip_Photos_File)
            Catch ex As Exception
                DoLog_Debug("Error Deleting File " & Temp_Backup_Folder & Zip_Photos_File & " - " & ex.Message, True)
            End Try
        End If

save_archive_Zip:
        If My.Computer.FileSystem.FileExists(Temp_Backup_Folder & Zip_Archive_File) Then
            Try
                DoLog_Debug("Copying Archive Zip File at Final Location")
                Form1.DB_Backup_Lbl.Text = "Copying Archive Backup File to Final Location"
                My.Computer.FileSystem.CopyFile(Temp_Backup_Folder & Zip_Archive_File, Backup_Folder & "\" & Zip_Archive_File)
                Form1.ProgressBar1.Value = 95
                Common.DoEvents()
            Catch ex As Exception
                Err_Found = True
                DoLog_Debug("Error Copying Archive Backup File to " & Backup_Folder & " - " & ex.Message, True)
                messages.Add("Error Copying Archive Backup File to " & Backup_Folder & " - " & ex.Message)
                ' A failed archive copy skips Clean_Backup_Copies and goes straight to the result.
                GoTo try_exit
            End Try
            Try
                My.Computer.FileSystem.DeleteFile(Temp_Backup_Folder & Zip_Archive_File)
            Catch ex As Exception
                DoLog_Debug("Error Deleting File " & Temp_Backup_Folder & Zip_Archive_File & " - " & ex.Message, True)
            End Try
        End If

        Form1.ProgressBar1.Value = 96
        Form1.DB_Backup_Lbl.Visible = False
        Common.DoEvents()

        ' Reached unless the backup folder was missing or the archive copy failed. It passes the
        ' configured Backup_Copies count and this run's run_date.
        Common.Clean_Backup_Copies(Backup_Folder, Cmn_Config.Backup_Copies, run_date)

        Form1.ProgressBar1.Value = 97
        Common.DoEvents()

try_exit:

        Form1.DB_Backup_Lbl.Visible = False
        Common.DoEvents()

        ' Either flag makes the history entry a failure and colors the result label red. The
        ' message lines are then all stored under the same run_date.
        If Err_Found Or Backup_Err_Found Then
            Form1.Backup_Success.Text = "Error during Backup !"
            Form1.Backup_Success.BackColor = Color.Red
            Common.Log_Backup_History("Backup Failed - See details", run_date)
        Else
            Common.Log_Backup_History("Backup Successful !", run_date)
            Form1.Backup_Success.Text = "Backup Successful !"
        End If
        For i2 As Integer = 0 To messages.Count - 1
            Common.Log_Backup_Detail(messages(i2), run_date)
        Next
        messages.Clear()

        Form1.Backup_Success.Visible = True
        Form1.Backup_Dtl.Visible = False

        ' After an error, only the export files are removed, so finished zips stay in
        ' Temp_Backup_Folder; on success the folder is cleared completely.
        If Not Err_Found And Not Backup_Err_Found Then
            Empty_Folder(Temp_Backup_Folder, "*.*")
        End If
        Empty_Folder(Temp_Backup_Folder, "*.SQLITEBKP")
        Empty_Folder(Temp_Backup_Folder, "*.MYSQLBKP")
        Empty_Folder(ToZip_Folder, "*.*")
        Form1.ProgressBar1.Value = 97
        Common.DoEvents()

Exit_sub:

        ' Every jump in this method ends up here, including the one from the disk-space check. It
        ' removes BACKUP_KICKER.TXT from DataDir if present, ignoring delete errors, then fills
        ' the bar.
        If My.Computer.FileSystem.FileExists(DataDir & "\BACKUP_KICKER.TXT") Then
            Try
                My.Computer.FileSystem.DeleteFile(DataDir & "\BACKUP_KICKER.TXT")
            Catch ex As Exception
            End Try
        End If
        Form1.ProgressBar1.Value = 100
        Common.DoEvents()
    End Sub

End Module
