' Restores a backup zip. It closes running programs of the suite, extracts the archive into
' DataDir\Restore, then restores each extracted SQLite or MySQL backup file one at a time on the
' BackgroundWorker D while the UI thread polls and shows progress. Startup_Tasks checks
' authorization and starts Restore_Dialog.Timer1, whose single tick runs RestoreABackup.
' Restore_All_Sql_Database_Backups parses DB, Table and Engine from each file name into module
' fields and sets FI; Doit reads those fields on the worker, records a Restore_Detail_Struc and
' adds the file size to Cur_Bytes. Show_Table_Progress turns Args, Cur_Bytes and Total_Bytes into
' the two progress bars and a remaining-time label.
Imports System.Threading
Imports System.IO
Imports System.ComponentModel
Imports System.IO.Compression

Imports Common
Module Module1
    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Config As Common.Non_SQL.Config_Struc 'We need this so we can import the DB dialog HIDe IT
    Public CurFile_Start As DateTime
    ''' <summary>
    ''' Read by Show_Table_Progress; while it is Nothing, no per-file progress or estimate is shown.
    ''' </summary>
    Public Args As SQLBackup.ImportProgressArgs = Nothing
    Public WithEvents D As New BackgroundWorker
    Public DB, Table, Engine As String
    ''' <summary>
    ''' Sum of the sizes of the SQLITEBKP and MYSQLBKP files in the Restore folder, used as the
    ''' denominator for overall progress. Files that Skip_Restore drops still count here, though
    ''' Doit never adds them to Cur_Bytes.
    ''' </summary>
    Public Total_Bytes As Long = 0
    ''' <summary>
    ''' Bytes of backup files already restored; Doit adds each file's whole length after its restore
    ''' returns, so it grows one file at a time.
    ''' </summary>
    Public Cur_Bytes As Long = 0
    ''' <summary>
    ''' Average restore speed in KB per second over the whole run; Doit recomputes it after each
    ''' file and the restore loop shows it before starting the next file.
    ''' </summary>
    Public Avg_KB_Speed As Single = 0.0
    Public Start_Restore_Time As Date
    Public FI As System.IO.FileInfo
    ''' <summary>
    ''' Holds the lowest remaining-seconds estimate shown so far for the current file; zero means no
    ''' estimate yet. As an Integer it rounds the Single values assigned to it.
    ''' </summary>
    Public Base_Total_Time As Integer = 0 'Used for estimating finish time
    Public Backup_Version As String = "V4"
    ''' <summary>
    ''' Reused by Doit for every file; because it is a structure, List.Add stores a copy, so later
    ''' files do not change earlier list entries.
    ''' </summary>
    Private Restore_Detail1 As Restore_Detail_Struc
    Public Restore_Details_List As New List(Of Restore_Detail_Struc)
    ''' <summary>
    ''' Filled by Make_Sure_All_Apps_Closed and read by the following kill function; nothing in this
    ''' module clears it.
    ''' </summary>
    Public Running_Apps As New List(Of Running_Process_Struc)
    Public plist() As Process
    Delegate Sub Refresh_CallBack()  'Callback to refresh UI
    Public Structure Restore_Detail_Struc
        Public Engine As String
        Public Table As String
        Public DB As String
        Public Rowcount As Integer
    End Structure

    Public Structure Running_Process_Struc
        Dim ProcessID As Long
        Dim Process_Name As String
        Dim Running As Boolean
    End Structure
    ''' <summary>
    ''' Runs on the worker thread and restores the single file described by DB, Table, Engine and
    ''' FI. The caller's loop waits for the worker before it changes those fields, so they stay
    ''' fixed for the whole run. Base_Total_Time is reset so the estimate for this file starts
    ''' fresh. The dialog comes as the argument: on this thread Restore_Dialog would be another,
    ''' hidden instance (a default form instance is per thread).
    ''' </summary>
    Public Sub Doit(sender As Object, e As DoWorkEventArgs) Handles D.DoWork
        Dim Dialog As Restore_Dialog = CType(e.Argument, Restore_Dialog)
        Base_Total_Time = 0
        Restore_Detail1.DB = DB
        Restore_Detail1.Engine = Engine
        Restore_Detail1.Table = Table
        ' The value returned by Restore_Backup_File is kept as the row count for this DB and
        ' table.
        Restore_Detail1.Rowcount = Dialog.Restore_Backup_File(DB, Table, Engine, SQL_Cls.DataDir + "\Restore")

        Restore_Details_List.Add(Restore_Detail1)

        ' EXTRACT.LOG is emptied at the start of each restore, so these are only this run's
        ' extraction errors. They are copied into the grid after every file, on the dialog's thread
        ' (BeginInvoke: the restore loop waits for this worker without always pumping messages).
        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + "\EXTRACT.LOG") Then
            Dim SR As New StreamReader(SQL_Cls.DataDir + "\EXTRACT.LOG")
            While SR.EndOfStream = False
                Dim Line As String = SR.ReadLine
                Dialog.BeginInvoke(Sub() Dialog.Restore_Error.Rows.Add(Line))
            End While
            SR.Close()
            SR.Dispose()
        End If

        ' The whole file size is added only after its restore returns, so the overall bar advances
        ' per file and Show_Table_Progress fills in between. Example: 10,240 KB done 20 seconds
        ' after Start_Restore_Time gives 512 KB/sec.
        Cur_Bytes = Cur_Bytes + FI.Length
        Dim Elapsed_Secs As Long = DateDiff(DateInterval.Second, Start_Restore_Time, Now)
        ' Avoids dividing by zero when the first file finishes within the first second of the run.
        If Elapsed_Secs > 0 Then
            Avg_KB_Speed = (Cur_Bytes / 1024) / Elapsed_Secs
        End If


    End Sub

    ''' <summary>
    ''' Start_Pct and Range_Pct map overall byte progress onto a slice of ProgressBar1;
    ''' RestoreABackup passes 30 and 65, so the table restores fill 30% to 95%.
    ''' </summary>
    Public Sub Restore_All_Sql_Database_Backups(ByVal Start_Pct As Integer, ByVal Range_Pct As Integer)
        ' Only top-level files whose names end in BKP are taken; the checks below narrow these to
        ' the two engines.
        Dim Rest_Files As ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(SQL_Cls.DataDir + "\Restore", FileIO.SearchOption.SearchTopLevelOnly, "*.*BKP")
        Dim Rest_File_List As New List(Of String)
        Dim D_Indx, LastDash As Integer
        For D_Indx = 0 To Rest_Files.Count - 1
            Rest_File_List.Add(Rest_Files(D_Indx))
        Next
        Dim P_Indx As Integer
        ' This first pass sizes all the work before any restore starts, so the percentages have a
        ' fixed total.
        For P_Indx = 0 To Rest_File_List.Count - 1
            FI = My.Computer.FileSystem.GetFileInfo(Rest_File_List(P_Indx))
            If FI.Name.EndsWith("SQLITEBKP") Or FI.Name.EndsWith("MYSQLBKP") Then 'Add files to total only if they are one that we will be importing
                Total_Bytes = Total_Bytes + FI.Length
            End If

        Next
        ' The speed clock starts after sizing, so the average measures restore time only.
        Start_Restore_Time = Now
        For P_Indx = 0 To Rest_File_List.Count - 1
            ' Before each file, the loop waits for the previous file's worker and updates the file
            ' progress every 100 ms. This wait keeps DB, Table, Engine and FI unchanged while Doit
            ' still reads them.
            While D.IsBusy
                System.Threading.Thread.Sleep(100)
                Show_Table_Progress()
            End While

            Dim File_list As New List(Of String)
            FI = My.Computer.FileSystem.GetFileInfo(Rest_File_List(P_Indx))

            If FI.Name.EndsWith("SQLITEBKP") Then
                ' Names are split at the first dash, so "ZENTAZASA-FORMS.MYSQLBKP" gives DB
                ' "ZENTAZASA" and Table "FORMS". "DISPCFG.SQLITEBKP" gives DB "DISPCFG" and Table
                ' "". The extension match is case-sensitive.
                LastDash = FI.Name.IndexOf("-")
                Dim ENDps As Integer = FI.Name.IndexOf(".SQLITEBKP")
                Engine = "SQLITE"
                If LastDash = -1 Or ENDps = -1 Then 'Database only backup
                    DB = FI.Name.Substring(0, ENDps)
                    Table = ""
                Else
                    DB = FI.Name.Substring(0, LastDash)
                    Table = FI.Name.Substring(LastDash + 1, ENDps - LastDash - 1)
                End If
            ElseIf FI.Name.EndsWith("MYSQLBKP") Then 'Do MYSQL
                LastDash = FI.Name.IndexOf("-")
                Dim End_ps As Integer = FI.Name.IndexOf(".MYSQLBKP")
                Engine = "MYSQL"
                If LastDash = -1 Or End_ps = -1 Then 'Database only backup
                    DB = FI.Name.Substring(0, End_ps)
                    Table = ""
                Else
                    DB = FI.Name.Substring(0, LastDash)
                    Table = FI.Name.Substring(LastDash + 1, End_ps - LastDash - 1)
                End If
            Else
                ' Files with any other ending are neither restored nor counted in Total_Bytes.
                Continue For
            End If
            ' Listed DB/table pairs are never passed to the worker, so their size never reaches
            ' Cur_Bytes and the overall bar can finish below Start_Pct + Range_Pct.
            If Skip_Restore(Table, DB) Then
                Continue For
            End If
            Restore_Dialog.File_PRogress.Text = "Restore DB:" + DB + ", Table:" + Table
            Common.DoEvents()
            Try
                If Avg_KB_Speed > 0 Then
                    Restore_Dialog.Restore_Speed_Lbl.Text = "Restore at " + Avg_KB_Speed.ToString("0.00") + " Kb/sec"
                End If
                Restore_Dialog.Restore_Estimate_Lbl.Text = "Current Table Estimate Restore Time : Calculating .... "
                CurFile_Start = Now
                Restore_Dialog.File_ProgressBar.Value = 0
                Common.DoEvents()
                ' Returns at once. The loop goes on, and the next pass waits at the top for this
                ' file to finish.
                D.RunWorkerAsync(Restore_Dialog)

            Catch ex As Exception
                Restore_Dialog.Restore_Error.Visible = True
                Restore_Dialog.Restore_Error.Rows.Add("Error Restoring " + DB + "/" + Table + ", Error : " + ex.Message)
            End Try
            ' Cur_Bytes counts finished files only, so this shows the files completed before the
            ' current one. Example: with 30 and 65, and 40 of 100 MB done, the value is 30 + 0.4 ×
            ' 65 = 56.
            Restore_Dialog.ProgressBar1.Value = CInt(Start_Pct + (Cur_Bytes / Total_Bytes) * Range_Pct)
            Common.DoEvents()

        Next
        ' Waits for the last file's worker, so Doit has finished before control returns to the
        ' caller's validation step.
        While D.IsBusy
            System.Threading.Thread.Sleep(100)
            Show_Table_Progress()
            Common.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Returns True for DB/table pairs that are not restored from the backup. Table is compared in
    ''' upper case but DB is compared exactly, so a DB name in another case does not match.
    ''' Database-only files (Table "") never match.
    ''' </summary>
    Public Function Skip_Restore(ByVal Table As String, ByVal DB As String) As Boolean
        If Table.ToUpper = "PREVIEW" And DB = "DISPCFG" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "FORMS" And DB = "ZENTAZASA" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "HL7" And DB = "ZENTAZASA" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "LICENSE" And DB = "ZENTAZASA" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "STATS" And DB = "DISPSTATS" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "STATS_PTL" And DB = "DISPSTATS" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "STATS_DETAIL" And DB = "DISPSTATS" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "STATS2" And DB = "DISPSTATS" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "PTL_RACK_STATS" And DB = "DISPSTATS" Then
            Skip_Restore = True
        ElseIf Table.ToUpper = "CONFIG" And DB = "MYSQLCFG" Then
            Skip_Restore = True
        Else
            Skip_Restore = False
        End If
    End Function

    ''' <summary>
    ''' Scans running processes by name and records the matches in Running_Apps. Some names match on
    ''' a substring and others only on the exact trimmed name. If any are found, the RunningApp form
    ''' is shown modally before the caller continues.
    ''' </summary>
    Function Make_Sure_All_Apps_Closed() As Boolean
        Dim IND As Integer
        Dim R_App As Running_Process_Struc
        ' One structure is reused for every match; Add stores a copy, so each entry keeps its own
        ' ID and display name.
        R_App.Running = True

        plist = Process.GetProcesses
        For IND = 0 To plist.Length - 1
            ' Visual Studio hosting processes are skipped before the other checks, so a host whose
            ' name contains a listed name is never recorded.
            If plist(IND).ProcessName.ToUpper.Contains("VSHOST") Then
                Continue For
            End If

            If plist(IND).ProcessName.ToUpper.Contains("DISPBATCH") Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Main Zentaza Application"
                Running_Apps.Add(R_App)
            End If
            If plist(IND).ProcessName.ToUpper.Contains("ZENTAZACONFIG") Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Zentaza Config"
                Running_Apps.Add(R_App)
            End If
            If plist(IND).ProcessName.ToUpper.Contains("LTCCONFIG") Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Zentaza Config"
                Running_Apps.Add(R_App)
            End If
            If plist(IND).ProcessName.ToUpper.Contains("ZENTAZA MANUAL INTERFACE") Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Patient Profile"
                Running_Apps.Add(R_App)
            End If
            If plist(IND).ProcessName.ToUpper.Contains("LTC_PATIENT_PROFILE") Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Patient Profile"
                Running_Apps.Add(R_App)
            End If
            If plist(IND).ProcessName.Trim.ToUpper = "ZENTAZA REPRINT" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Zentaza Reprint"
                Running_Apps.Add(R_App)
            End If

            If plist(IND).ProcessName.Trim.ToUpper = "MEDINFO_UPDATE" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Med Info & Med Photos"
                Running_Apps.Add(R_App)
            End If

            If plist(IND).ProcessName.Trim.ToUpper = "RPTCONFIG" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Reporting Config"
                Running_Apps.Add(R_App)
            End If

            If plist(IND).ProcessName.Trim.ToUpper = "VISUAL_FILLER_AID" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Visual Fill Board"
                Running_Apps.Add(R_App)
            End If

            If plist(IND).ProcessName.Trim.ToUpper = "PICK_TO_LIGHT" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "Pick-To-Light"
                Running_Apps.Add(R_App)
            End If

            If plist(IND).ProcessName.Trim.ToUpper = "SQL_EDITOR" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = plist(IND).ProcessName
                Running_Apps.Add(R_App)
            End If

            If plist(IND).ProcessName.Trim.ToUpper = "EMAR_DISPENSER" Then
                R_App.ProcessID = plist(IND).Id
                R_App.Process_Name = "eMAR Dispenser"
                Running_Apps.Add(R_App)
            End If


        Next
        If Running_Apps.Count > 0 Then

            RunningApp.ShowDialog()

        End If

    End Function

    ''' <summary>
    ''' Ends each process recorded in Running_Apps. If a process has already exited, GetProcessById
    ''' throws. The empty Catch skips that process and also skips a failed Kill, and the loop
    ''' continues.
    ''' </summary>
    Function Kill_Zentaza() As Boolean
        Dim IND As Integer
        Dim TmpProc As Process

        For IND = 0 To Running_Apps.Count - 1
            Try
                TmpProc = Process.GetProcessById(CInt(Running_Apps(IND).ProcessID))
                If TmpProc IsNot Nothing Then
                    TmpProc.Kill()
                End If
            Catch ex As Exception

            End Try


        Next
        Return True
    End Function

    ''' <summary>
    ''' With exactly one command-line argument that names an existing file, that file is restored
    ''' without the warning or file dialog. With one argument that is not a file, the dialog closes.
    ''' Any other argument count shows the warning and then the file picker.
    ''' </summary>
    Public Sub RestoreABackup()
        Dim OKtoRestore_ As DialogResult = DialogResult.No
        If My.Application.CommandLineArgs.Count = 1 Then
            If My.Computer.FileSystem.FileExists(My.Application.CommandLineArgs(0)) Then
                OKtoRestore_ = DialogResult.OK
                Restore_Dialog.OpenFileDialog1.FileName = My.Application.CommandLineArgs(0)
            Else
                OKtoRestore_ = DialogResult.No
            End If

        Else
            ' The picker lists only zips whose names carry this program's major version and end in
            ' -V4.zip.
            Restore_Dialog.OpenFileDialog1.Filter = "Zentaza Backups|BACKUP ZENTAZA*" + My.Application.Info.Version.Major.ToString + ".*-V4.zip"
            Restore_Dialog.OpenFileDialog1.InitialDirectory = SQL_Cls.DataDir
            Restore_Dialog.OpenFileDialog1.Title = "Select Backup File...."
            Restore_Dialog.OpenFileDialog1.Multiselect = False
            If (MsgBox("WARNING !!!  Recovering a Backup will replace ALL the " & _
                       "Zentaza files including the configuration, Manual patient and Med entries etc.  Are you sure you want to continue ??", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                OKtoRestore_ = Restore_Dialog.OpenFileDialog1.ShowDialog()
            End If
        End If

        If OKtoRestore_ = DialogResult.OK Then

            ' A name containing -V4, or containing -V3 together with _6.0 or _11.0, is treated as
            ' V4; any other name as V3. Example: a name with -V3 and _9.0 gives V3.
            If Restore_Dialog.OpenFileDialog1.FileName.Contains("-V4") Then
                Backup_Version = "V4"

            ElseIf Restore_Dialog.OpenFileDialog1.FileName.Contains("-V3") And Restore_Dialog.OpenFileDialog1.FileName.Contains("_6.0") Then
                Backup_Version = "V4"
            ElseIf Restore_Dialog.OpenFileDialog1.FileName.Contains("-V3") And Restore_Dialog.OpenFileDialog1.FileName.Contains("_11.0") Then
                Backup_Version = "V4"
            Else
                Backup_Version = "V3"
            End If
            ' Running programs are recorded, reported and ended before any file is changed.
            Make_Sure_All_Apps_Closed()
            Kill_Zentaza()
            Restore_Detail.Detail_Grid.Rows.Clear() 'Clear old details
            ' Opened before extraction and closed after it. The only line written to it here is a
            ' zip extraction error.
            Dim Err_SW As New StreamWriter(SQL_Cls.DataDir + "\EXTRACT.LOG", False)
            ' The Restore folder is emptied first because ZipFile.ExtractToDirectory throws if a
            ' file it would write already exists. A file that cannot be deleted stays, which may
            ' then make extraction fail.
            Dim Rest_Files As ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(SQL_Cls.DataDir + "\Restore", FileIO.SearchOption.SearchTopLevelOnly)
            Dim D_Indx As Integer
            For D_Indx = 0 To Rest_Files.Count - 1
                Try
                    My.Computer.FileSystem.DeleteFile(Rest_Files(D_Indx))

                Catch ex As Exception

                End Try
            Next

            Restore_Dialog.File_PRogress.Visible = True
            Restore_Dialog.File_ProgressBar.Visible = True
            Try
                ZipFile.ExtractToDirectory(Restore_Dialog.OpenFileDialog1.FileName, SQL_Cls.DataDir + "\Restore")
            Catch ex As Exception
                Restore_Dialog.Restore_Error.Visible = True
                Restore_Dialog.Restore_Error.Rows.Add("Error Extracting Zip File : " & ex.Message)
                Err_SW.WriteLine(ex.Message)
            End Try

            Try
                Err_SW.Close()
                Err_SW.Dispose()
            Catch ex As Exception

            End Try

            ' Extraction counts as the first 30% of the overall bar.
            Restore_Dialog.ProgressBar1.Value = 30

            Common.DoEvents()
            Restore_Dialog.Restore_Estimate_Lbl.Visible = True
            Restore_Dialog.Restore_Speed_Lbl.Visible = True

            Try
                ' The table restores fill 30% to 95%, and database validation moves the bar from
                ' 95% to 100%.
                Restore_All_Sql_Database_Backups(30, 65)
                Restore_Dialog.ProgressBar1.Value = 95
                Common.DoEvents()
                Common.Validate_All_Databases(My.Application.CommandLineArgs)
                Restore_Dialog.ProgressBar1.Value = 100
                Common.DoEvents()
            Catch ex As Exception
                Restore_Dialog.Restore_Error.Visible = True
                Restore_Dialog.Restore_Error.Rows.Add("Error Restoring Backup, Error : " + ex.Message)
            End Try


            ' In this module only the Catch blocks make Restore_Error visible, and Startup_Tasks
            ' hides it at the start. The success message and Button2 therefore appear only when
            ' none of those blocks ran.
            If Restore_Dialog.Restore_Error.Visible = False Then
                Restore_Dialog.Restore_Success.Visible = True
                Restore_Dialog.Button2.Visible = True
            End If
            ' Button1 is shown either way; its handler restarts the main program and closes the
            ' dialog.
            Restore_Dialog.Button1.Visible = True

        Else
            ' Reached when the warning or the file dialog was cancelled, or the command-line file
            ' does not exist. Nothing is restored.
            Restore_Dialog.Close()
        End If

    End Sub


    ''' <summary>
    ''' Starts the main program from ProgramDir with no arguments. A failure to start is ignored.
    ''' </summary>
    Public Sub Restart_Zentaza()
        Dim P As New Process
        Dim PS As New ProcessStartInfo
        ' Mono starts no program named with "\": the path takes this system's separator (unchanged on Windows)
        PS.FileName = (SQL_Cls.ProgramDir + "\DispBatch.exe").Replace("\", IO.Path.DirectorySeparatorChar)
        PS.WorkingDirectory = SQL_Cls.ProgramDir
        PS.Arguments = ""

        P.StartInfo = PS

        Try
            P.Start()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Has no Handles clause; Startup_Tasks attaches it to Restore_Dialog.Button1 with AddHandler.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Restart_Zentaza()
        Restore_Dialog.Close()
    End Sub


    ''' <summary>
    ''' Updates the current-file bar and the overall bar while the worker runs. Any exception is
    ''' ignored, for example one caused by a zero total, so a failed update only skips that tick.
    ''' </summary>
    Sub Show_Table_Progress()
        If Args Is Nothing Then Exit Sub
        Try
            Restore_Dialog.File_ProgressBar.Value = CInt((Args.CurrentBytes / Args.TotalBytes) * 100)
            Dim F_Pct As Single = Args.CurrentBytes / Args.TotalBytes
            Dim F_Bytes_Add As Single
            If F_Pct < 1.0 Then
                ' Adds the current file's share of the 65-point range in proportion to its own
                ' progress. Example: a file that is 20% of Total_Bytes and half done adds 0.5 ×
                ' 0.2 × 65 = 6.5 points. At 100% nothing is added, so the file is not counted
                ' twice once Doit adds it to Cur_Bytes.
                F_Bytes_Add = F_Pct * (FI.Length / Total_Bytes) * 65
            Else
                F_Bytes_Add = 0
            End If
            ' Projects total seconds for the file from elapsed time and fraction done: 10 s
            ' elapsed at 25% gives 40 s. The first projection for a file becomes Base_Total_Time.
            Dim Estimated_Total_Time As Single = (Now() - CurFile_Start).TotalMilliseconds() / F_Pct / 1000
            If Base_Total_Time = 0 Then Base_Total_Time = Estimated_Total_Time

            ' Subtracts the elapsed whole seconds to get the remaining time, for example 40 − 10 =
            ' 30.
            Estimated_Total_Time = Estimated_Total_Time - DateDiff(DateInterval.Second, CurFile_Start, Now)
            If Estimated_Total_Time < 0 Then Estimated_Total_Time = 0
            ' The label changes only when the remaining estimate falls below the last value shown,
            ' so it counts down and never jumps up.
            If Estimated_Total_Time < Base_Total_Time Then
                Restore_Dialog.Restore_Estimate_Lbl.Text = "Current Table Estimate Restore Time : " + Estimated_Total_Time.ToString("0") + " seconds"
                Base_Total_Time = Estimated_Total_Time
            End If
            ' The 30 and 65 repeat the start and range that RestoreABackup passes in; Math.Min
            ' keeps the value at most 100.
            Restore_Dialog.ProgressBar1.Value = CInt(Math.Min(30 + (Cur_Bytes / Total_Bytes) * 65 + F_Bytes_Add, 100))
            Common.DoEvents()

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Returns False without preparing the dialog when login is required and the user is not
    ''' authorized for RESTORE BACKUP. Otherwise it wires the dialog's handlers, hides the progress
    ''' and result controls, and starts Timer1, whose tick starts the restore.
    ''' </summary>
    Function Startup_Tasks() As Boolean
        'Get Config
        Dim CFG As Common.Non_SQL.Full_Config_Struc = Common.Exec_Load_Config(False, True, False, False)

        Config.Common = CFG.Common
        ' Login is required when the loaded config enables security or when Run_In_LTC_Mode is
        ' set.
        If Config.Common.Security = True Or Common.Run_In_LTC_Mode = True Then
            Dim Result = LoginForm1.Execute_Authentification("RESTORE BACKUP", Config.Common.Security_Chars)
            If Result.pUserProfile.Function_Authorized = False Then
                Return False
            End If
        End If
        AddHandler Restore_Dialog.Timer1.Tick, AddressOf Timer1_Tick
        AddHandler Restore_Dialog.Button1.Click, AddressOf Button1_Click
        Restore_Dialog.ProgressBar1.Value = 0
        Restore_Dialog.Restore_Success.Visible = False
        Restore_Dialog.Button1.Visible = False
        Restore_Dialog.Restore_Error.Visible = False
        Restore_Dialog.File_PRogress.Visible = False
        Restore_Dialog.File_ProgressBar.Visible = False
        Restore_Dialog.Restore_Estimate_Lbl.Visible = False
        Restore_Dialog.Restore_Speed_Lbl.Visible = False

        Restore_Dialog.Timer1.Start()

        Return True

    End Function

    ''' <summary>
    ''' The timer is stopped first so the restore runs on one tick only. RestoreABackup runs on the
    ''' UI thread inside this tick. After it returns, the progress controls are hidden, and the
    ''' result labels and buttons it set stay as they are.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Restore_Dialog.Timer1.Stop()
        RestoreABackup()
        Restore_Dialog.File_PRogress.Visible = False
        Restore_Dialog.File_ProgressBar.Visible = False
        Restore_Dialog.ProgressBar1.Visible = False
        Restore_Dialog.Label1.Visible = False
        Restore_Dialog.Restore_Estimate_Lbl.Visible = False
        Restore_Dialog.Restore_Speed_Lbl.Visible = False

    End Sub

End Module
