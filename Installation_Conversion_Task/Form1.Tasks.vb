' Runs the server installation sequence once the form is shown. Each step reveals its label, runs
' a validation or conversion through the shared Common object, appends any messages to Error_List,
' and sets a success or error image beside the label. Error_List counts taken before and after
' each step decide that image. A lost database connection or a failure creating databases jumps
' straight to the reporting block. SQLite data moves into MySQL through
' Migrate_DB_From_Sqlite_to_MySQL, driven by table lists read from a DDL definition database. An
' empty final error list launches the service-task installer and closes the form; otherwise the
' errors are listed and Button1 lets the user go on.
Imports System.IO, System.ServiceProcess
Imports System.Security.AccessControl
Imports Common.SQL_Cls
Imports System.Text.RegularExpressions
Imports System.Configuration
Public Class Form1
    Dim Terminal As Boolean = False
    ''' <summary>
    ''' Every step label and icon starts hidden so that Execute_Tasks can reveal them one at a time
    ''' as the steps run. The window title combines the application version with CurPatch_No.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        Me.TopMost = False
        Auto_Backup_Icon.Visible = False
        Auto_Backup_Txt.Visible = False
        UTF8_Icon.Visible = False
        UTF8_Txt.Visible = False
        Security_Txt.Visible = False
        Security_Icon.Visible = False
        Firewall_Icon.Visible = False
        Firewall_Txt.Visible = False
        Base_Config_Txt.Visible = False
        Base_Config_Icon.Visible = False
        Backup_Copy_Icon.Visible = False
        Backup_Copy_txt.Visible = False
        Config_DB_Icon.Visible = False
        Config_DB_Txt.Visible = False
        History_DB_Icon.Visible = False
        History_DB_txt.Visible = False
        Manual_DB_Icon.Visible = False
        Manual_DB_Txt.Visible = False
        Archive_Text.Visible = False
        Archive_Icon.Visible = False
        Drug_DB_Icon.Visible = False
        Drug_DB_Text.Visible = False
        Std_DB_Dates_Text.Visible = False
        Std_DB_Dates_Icon.Visible = False
        Perf_DB_Icon.Visible = False
        Perf_DB_Text.Visible = False
        Copy_Master_Drug_DB_Txt.Visible = False
        Master_Drug_DB_Icon.Visible = False
        eMAR_Text.Visible = False
        eMAR_Icon.Visible = False
        Cloud_DB_Icon.Visible = False
        Cloud_DB_Txt.Visible = False
        Access_DB_Icon.Visible = False
        Access_DB_Txt.Visible = False
        Migrate_Txt.Visible = False
        Migrate_Icon.Visible = False
        Skip_Btn.Visible = False
        ' Button1 stays disabled until Execute_Tasks finishes with errors. In that case it is the
        ' user's only way on to the service-task installer.
        Button1.Enabled = False
        Me.Text = "Zentaza Installation Tasks  v" & My.Application.Info.Version.ToString & "." & CurPatch_No.ToString & "   ( Install as Server )"
        ' These two events from Common drive ProgressBar1 and Reformat_Label while
        ' Common.Reformat_Dates runs later in Execute_Tasks.
        AddHandler Common.Reformat_Date_Count, AddressOf Reformat_Date_Count_Change
        AddHandler Common.Reformat_Progress_Changed, AddressOf Reformat_Progress_Change
        Application.EnableVisualStyles()
        Threading.Thread.Sleep(200)
    End Sub
    ''' <summary>
    ''' Appends the results of both config validations to Error_List. Callers judge success by
    ''' comparing Error_List.Count before and after the call.
    ''' </summary>
    Public Sub Do_Validate_Config_DB()
        Error_List.AddRange(Common.Validate_SQlite_Config_DB(Common.Run_In_LTC_Mode))
        Error_List.AddRange(Common.Validate_Config_DB(Common.Run_In_LTC_Mode))
    End Sub
    ''' <summary>
    ''' Reached only after errors were shown. The user accepts them, the installer is still
    ''' launched, and the form closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Kickoff_SrvTask_Installer()
        Me.Close()
    End Sub
    ''' <summary>
    ''' A new reformat pass is starting. The bar is reset to 0 and the label shows which table and
    ''' field are being rewritten.
    ''' </summary>
    Public Sub Reformat_Date_Count_Change(Total_Recs As Long, table As String, Field As String)
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        Reformat_Label.Text = "Table : " & table & ", Field : " & Field
        Reformat_Label.Visible = True
    End Sub
    ''' <summary>
    ''' The value is treated as a percentage: exactly 100 hides the bar and the label again.
    ''' DoEvents lets the form repaint while the reformat work runs on the UI thread.
    ''' </summary>
    Public Sub Reformat_Progress_Change(iNewProgress As Long)
        ProgressBar1.Value = iNewProgress
        If iNewProgress = 100 Then
            ProgressBar1.Visible = False
            Reformat_Label.Visible = False
        End If
        Common.DoEvents()
    End Sub
    ''' <summary>
    ''' Returns False for an empty list or for a list holding one blank entry. A list with two or
    ''' more entries passes even when they are blank, so {"", ""} gives True.
    ''' </summary>
    Public Function Valid_Pharmacist(Pharmacist As List(Of String)) As Boolean
        If Pharmacist.Count = 0 Then
            Return False
        ElseIf Pharmacist.Count = 1 AndAlso Pharmacist(0).Trim.Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Runs on the Shown event, so the form is already visible while every step runs on the UI
    ''' thread. The DoEvents and Sleep pairs let each newly shown label paint before its step
    ''' starts.
    ''' </summary>
    Private Sub Execute_Tasks(sender As Object, e As EventArgs) Handles Me.Shown
        Label1.Visible = False
        Error_Box.Visible = False
        ProgressBar1.Visible = False
        Backup_Copy_txt.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        ' Only for a valid admin user, the DLL in the program folder is registered with regsvr32.
        ' A failure to start the process is ignored, and the process is not waited on.
        If C_ClassUser.Valid_Admin_User Then
            If My.Computer.FileSystem.FileExists(ProgramDir & "\pritaNex.dll") Then
                Dim proc As Process = New Process
                proc.StartInfo.FileName = "Regsvr32"
                proc.StartInfo.RedirectStandardError = True
                proc.StartInfo.RedirectStandardOutput = True
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                proc.StartInfo.WorkingDirectory = ProgramDir
                ' The path is quoted so that a program folder containing spaces still reaches
                ' regsvr32 as one argument; /s keeps regsvr32 silent.
                proc.StartInfo.Arguments = """" & ProgramDir & "\pritaNex.dll"" /s"
                Try
                    proc.Start()
                Catch ex As Exception
                Finally
                    ' Disposing the Process object releases only its handle here; it does not stop
                    ' the started regsvr32.
                    proc.Dispose()
                End Try
            End If
        End If
        ' A green result needs both a successful backup copy and enough disk space. A failed copy
        ' and low disk space show different error images. The InitialImage and ErrorImage of
        ' Security_Icon and Firewall_Icon act as the shared success and failure pictures for every
        ' step.
        If Do_Take_Backup_Copy() Then
            If Enough_Disk_Space() Then
                Backup_Copy_Icon.Image = Security_Icon.InitialImage
            Else
                Backup_Copy_Icon.Image = Firewall_Icon.ErrorImage
            End If
        Else
            Backup_Copy_Icon.Image = Security_Icon.ErrorImage
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Error_List.Add(Error_Message)
        Backup_Copy_Icon.Visible = True
        Error_List.AddRange(Common.Validate_SQlite_Config_DB(Common.Run_In_LTC_Mode))
        Access_DB_Txt.Visible = True
        Common.DoEvents()
        Common.Validate_SQlite_Database("MYSQLCFG")
        Transfer_MySQL_Config()
        ' A non-empty string from Test_DBMS_Connection signals failure. The MySQL setup dialog
        ' gets one chance; anything but OK marks the step failed and skips every later step, going
        ' straight to the error report.
        If Common.Test_DBMS_Connection(False) <> "" Then
            If MySQL_Setup.ShowDialog <> Windows.Forms.DialogResult.OK Then
                MsgBox("No Connection to Database, Setup cannot Continue !", MsgBoxStyle.Critical)
                Access_DB_Icon.Image = Security_Icon.ErrorImage
                Access_DB_Icon.Visible = True
                Error_List.Add("No Connection to Database, Setup cannot Continue !")
                GoTo Skip_Validate
            End If
        End If
        Access_DB_Icon.Image = Access_DB_Icon.InitialImage
        Access_DB_Icon.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        ' Rebuilding Common from the command-line arguments gives later steps an instance created
        ' after the connection test and any change made in the setup dialog.
        Common.Dispose()
        Common = New Common.SQL_Cls(My.Application.CommandLineArgs)
        ' If Create_Databases adds any entry, the databases cannot be relied on. The remaining
        ' steps are skipped and the error list is shown.
        Error_Count = Error_List.Count
        Error_List.AddRange(Common.Create_Databases)
        If Error_List.Count <> Error_Count Then
            Access_DB_Icon.Image = Security_Icon.ErrorImage
            GoTo Skip_Validate
        End If
        Security_Txt.Visible = True
        Common.DoEvents()
        If Do_Set_Privileges() Then
            Security_Icon.Image = Security_Icon.InitialImage
        Else
            Security_Icon.Image = Security_Icon.ErrorImage
            Error_List.Add(Error_Message)
        End If
        Security_Icon.Visible = True
        Firewall_Txt.Visible = True
        ProgressBar1.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(100)
        ' An exception from Firewall.Create_Rule also shows the error image. It adds nothing to
        ' Error_List, though, so it alone does not stop the final installer launch.
        Error_Count = Error_List.Count
        Try
            Error_List.AddRange(Firewall.Create_Rule)
            If Error_List.Count = Error_Count Then
                Firewall_Icon.Image = Security_Icon.InitialImage
            Else
                Firewall_Icon.Image = Firewall_Icon.ErrorImage
            End If
        Catch ex As Exception
            Firewall_Icon.Image = Firewall_Icon.ErrorImage
        End Try
        Firewall_Icon.Visible = True
        ProgressBar1.Visible = False
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Dim Migrate_Err_cnt = Error_List.Count
        Do_Validate_Config_DB()
        ' Config tables are copied into MySQL first, so Transfer_Common_Config and the reload
        ' below work on the copied data. New_Config is kept for the column and report-default
        ' conversions in the migration block.
        Migrate_Config_From_SQLite_to_MySQL()
        Common.Transfer_Common_Config()
        Dim New_Config As Common.Non_SQL.Full_Config_Struc = Common.Exec_Load_Config(True, True, True, False)
        config.Common = New_Config.Common
        Config_DB_Txt.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        Error_List.AddRange(Common.Validate_Image_DB)
        If Error_List.Count = Error_Count Then
            Config_DB_Icon.Image = Security_Icon.InitialImage
            Config_DB_Icon.Visible = True
        Else
            Config_DB_Icon.Image = Security_Icon.ErrorImage
            Config_DB_Icon.Visible = True
        End If
        Base_Config_Txt.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        ' The basic configuration dialog opens if any required pharmacy field is blank, the NPI or
        ' phone has fewer than 10 characters after trimming, no usable pharmacist is listed, or
        ' the e-mail fails the pattern. An 8-character phone, for example, triggers the dialog.
        ' The step is marked successful whatever the dialog returns.
        If (config.Common.Pharm_Name.Trim.Length = 0) Or
                (config.Common.Pharm_Adr1.Trim.Length = 0) Or
                (config.Common.Pharm_City.Trim.Length = 0) Or
                (config.Common.Pharm_State.Trim.Length = 0) Or
                (config.Common.Pharm_Zip.Trim.Length = 0) Or
                (config.Common.Pharm_NPI.Trim.Length < 10) Or
                (Not Valid_Pharmacist(config.Common.Pharmacist)) Or
                (Not Regex.IsMatch(config.Common.Pharm_eMail, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b")) Or
                config.Common.Pharm_Phone.Trim.Length < 10 Then
            Basic_Config.ShowDialog()
        End If
        Base_Config_Icon.Image = Security_Icon.InitialImage
        Base_Config_Icon.Visible = True
        Perf_DB_Text.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Error_Count = Error_List.Count
        ' Four databases are checked as one step; a new entry from any of them marks the step
        ' failed.
        Error_List.AddRange(Common.Validate_MySQL_Database(Common.Stats_DataBase))
        Error_List.AddRange(Common.Validate_MySQL_Database(Common.Custom_DataBase))
        Error_List.AddRange(Common.Validate_MySQL_Database(Common.Retry_DataBase))
        Error_List.AddRange(Common.Validate_SQlite_Database(Common.Error_DataBase))
        If Error_List.Count = Error_Count Then
            Perf_DB_Icon.Image = Security_Icon.InitialImage
            Perf_DB_Icon.Visible = True
        Else
            Perf_DB_Icon.Image = Security_Icon.ErrorImage
            Perf_DB_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        ' The communication-method check runs for every method except "W". Using disposes the
        ' checker as soon as the check returns.
        If config.Common.Comm_Method <> "W" Then
            Using Check = New Thread_Set_Comm_Method
                Check.Ckeck_Comm_Method()
            End Using
        End If
        ' After an ID is generated, the config is reloaded so config.Common carries the new
        ' Pharm_ID before Save_Version and the later steps.
        If config.Common.Pharm_ID.Trim.Length = 0 Then  ' Generate Pharm_ID on New Pharmacy
            Common.Generate_Pharm_ID()
            config.Common = Common.Exec_Load_Config(False, True, False, False).Common
        End If
        Save_Version()
        ' The credentials file is read only when the stored mail user or password is blank. Both
        ' lines must decrypt; if either throws, Decrypted stays False and the file is left in
        ' place for a later run.
        If (config.Common.MAil_Userid.Trim.Length = 0 Or config.Common.Mail_password.Trim.Length = 0) AndAlso My.Computer.FileSystem.FileExists(DataDir & "\Credentials.txt") Then
            Dim FS As StreamReader = New StreamReader(DataDir & "\Credentials.txt")
            Dim Userid As String = ""
            Dim password As String = ""
            Dim Decrypted As Boolean = False
            Try
                Userid = Cmn_NonSQL.AES_Decrypt(FS.ReadLine)
                password = Cmn_NonSQL.AES_Decrypt(FS.ReadLine)
                Decrypted = True
            Catch ex As Exception
            End Try
            ' The reader is closed before the delete so the file is not held open. The file is
            ' deleted only after Save_Credentials returns without an exception.
            Try
                FS.Close()
                FS.Dispose()
                If Decrypted Then
                    Common.Save_Credentials(Userid, password, "", "")
                    My.Computer.FileSystem.DeleteFile(DataDir & "\Credentials.txt")
                End If
            Catch ex As Exception
            End Try
        End If
        History_DB_txt.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        Error_List.AddRange(Common.Validate_History_DB)
        Migrate_Security_Entries()
        If Error_Count = Error_List.Count Then
            History_DB_Icon.Image = Security_Icon.InitialImage
            History_DB_Icon.Visible = True
        Else
            History_DB_Icon.Image = Security_Icon.ErrorImage
            History_DB_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Manual_DB_Txt.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        ' The manual-interface database is validated in both SQLite and MySQL form, and the
        ' normalisation calls after it run whatever the outcome. The data clean-up group only runs
        ' when neither validation added an error.
        Error_List.AddRange(Common.Validate_SQlite_Database(Common.Manual_Interface_DataBase))
        Error_List.AddRange(Common.Validate_MySQL_Database(Common.Manual_Interface_DataBase))
        Common.Validate_Manual_Cfg_Fields()
        Common.Change_Default_To_Standard_MI()
        Common.Standardize_HOAs()
        Change_eMAR_Pill_No()
        If Error_List.Count = Error_Count Then
            Common.Remove_PRNO_Entries()
            Copy_Manual_Config()
            Set_Meds_HOA()
            Reset_BirthDates_1950()
            Set_PRN_Other_To_NoPrint()
            Manual_DB_Icon.Image = Security_Icon.InitialImage
            Manual_DB_Icon.Visible = True
        Else
            Manual_DB_Icon.Image = Security_Icon.ErrorImage
            Manual_DB_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Drug_DB_Text.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        Error_List.AddRange(Common.Validate_Drug_DB("ZENTAZA"))
        If Error_List.Count = Error_Count Then
            Drug_DB_Icon.Image = Security_Icon.InitialImage
            Drug_DB_Icon.Visible = True
        Else
            Drug_DB_Icon.Image = Security_Icon.ErrorImage
            Drug_DB_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Archive_Text.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        Error_List.AddRange(Common.Validate_MySQL_Database(Common.Archive_DataBase))
        ' A retention period above 93 opens the archive dialog with the reprint retention preset
        ' to 93 and the third archive-period choice selected. The archive icon still reflects only
        ' the database validation.
        If config.Common.Retention_Period > 93 Then
            UAC_Archive.Reprint_Retention.Value = 93
            UAC_Archive.Archive_Period.SelectedIndex = 2
            UAC_Archive.ShowDialog()
        End If
        If Error_List.Count = Error_Count Then
            Archive_Icon.Image = Security_Icon.InitialImage
            Archive_Icon.Visible = True
        Else
            Archive_Icon.Image = Security_Icon.ErrorImage
            Archive_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        eMAR_Text.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        Error_List.AddRange(Common.Validate_MySQL_Database(Common.eMAR_DataBase))
        If Error_List.Count = Error_Count Then
            eMAR_Icon.Image = Security_Icon.InitialImage
            eMAR_Icon.Visible = True
        Else
            eMAR_Icon.Image = Security_Icon.ErrorImage
            eMAR_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Enable_Pill_Photos()
        Migrate_Txt.Visible = True
        Common.DoEvents()
        ' The snapshot from the config step becomes a count of the errors added since then, from
        ' the config validation through the eMAR check.
        Migrate_Err_cnt = Error_List.Count - Migrate_Err_cnt
        If Migrate_Err_cnt = 0 Then
            ' Migration counts as failed only when Error_Box gained items during it. The config
            ' transfers and conversions below run in either case once migration has been
            ' attempted.
            If Migrate_Databases_From_SQLite_to_MySQL() Then
                Migrate_Icon.Image = Security_Icon.InitialImage
                Migrate_Icon.Visible = True
            Else
                Migrate_Icon.Image = Firewall_Icon.ErrorImage
                Migrate_Icon.Visible = True
                Error_List.Add("Errors during Migration. Please contact Zentaza USA")
            End If
            ' These conversions run in this fixed order. Several calls made earlier (HOA
            ' standardising, PRNO removal, manual config copy, birth-date reset, PRN setting, eMAR
            ' pill number) run again here, over the data the migration has just copied into MySQL.
            Common.Transfer_Facilities_In_Config()
            Common.Transfer_Intake_Times_In_Config()
            Common.Transfer_Reporting_Config()
            Create_SIGS_In_Config()
            Create_SIGS_Convert()
            Common.Transfer_Prescribers_Config()
            Common.Create_Default_Color_Set()
            Common.Reset_Drug_Forms()
            Error_List.AddRange(Common.Transfer_Images_in_DB)
            Common.Cleanup_Images_in_DB()
            Common.Recreate_Missing_Images_in_DB()
            Common.Change_Default_To_Standard_Cfg()
            Common.Transfer_Color_Usage_to_Local()
            Common.Transfer_RxList_Config_In_Columns(New_Config)
            Common.Convert_MOR_Date_Block_Entries_in_Config()
            Common.Convert_MAR_To_MOR_in_Config()
            Common.Convert_History_PRT_To_No()
            Add_Basic_Security_Entries()
            Common.Renumber_Security_ID()
            Common.Change_Default_To_Standard_MI()
            Common.Remove_PRNO_Entries()
            Copy_Keys_To_License()
            Copy_Manual_Config()
            Xfer_Manual_Config()
            Set_Meds_HOA()
            Common.Standardize_HOAs()
            Reset_BirthDates_1950()
            Apply_Month_To_Stats()
            Convert_Stats_to_Format_3()
            Remove_Old_Stats()
            Common.Set_News_List()
            Set_Profile_Signoff_In_Config()
            Change_OpusISM_to_Interx()
            Common.Rpt_Config_Add_Defaults(New_Config)
            ' The LICENSE, BAA and EULA tables are copied from the manual-interface database into
            ' the stats database.
            Common.Transfer_Table_From_DB("LICENSE", Common.Manual_Interface_DataBase, Common.Stats_DataBase)
            Common.Transfer_Table_From_DB("BAA", Common.Manual_Interface_DataBase, Common.Stats_DataBase)
            Common.Transfer_Table_From_DB("EULA", Common.Manual_Interface_DataBase, Common.Stats_DataBase)
            Set_PRN_Other_To_NoPrint()
            Change_eMAR_Pill_No()
            Common.Transfer_Default_HOAs()
        Else
            Migrate_Icon.Image = Security_Icon.ErrorImage
            Migrate_Icon.Visible = True
            Migrate_Txt.Text = "Can't Migrate. Prior tasks not all successful !"
            Migrate_Txt.ForeColor = Color.Red
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Std_DB_Dates_Text.Visible = True
        Common.DoEvents()
        Error_Count = Error_List.Count
        ' Birth dates in the PATIENT table are rewritten to the yyyy-MM-dd format. Progress is
        ' reported through the two events hooked up in Form1_Load.
        Error_List.AddRange(Common.Reformat_Dates(Common.Manual_Interface_DataBase, "PATIENT", "____-__-__", "BIRTHDATE", "IDNO", "I", "", "", "yyyy-MM-dd", #12/31/2099#))
        If Error_List.Count = Error_Count Then
            Std_DB_Dates_Icon.Image = Security_Icon.InitialImage
            Std_DB_Dates_Icon.Visible = True
        Else
            Std_DB_Dates_Icon.Image = Security_Icon.ErrorImage
            Std_DB_Dates_Icon.Visible = True
        End If
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Auto_Backup_Txt.Visible = True
        Common.DoEvents()
        ' The backup dialog opens when automatic backup is off or its folder no longer exists.
        ' Only an OK result marks the step successful.
        Dim Backup_Folder_Found As Boolean = False
        If config.Common.Backup_Check Then
            If My.Computer.FileSystem.DirectoryExists(config.Common.Backup_Folder) Then
                Backup_Folder_Found = True
            End If
        End If
        If Not Backup_Folder_Found Then
            If Backup_Setup.ShowDialog = Windows.Forms.DialogResult.OK Then
                Auto_Backup_Icon.Image = Security_Icon.InitialImage
            Else
                Auto_Backup_Icon.Image = Security_Icon.ErrorImage
            End If
        Else
            Auto_Backup_Icon.Image = Security_Icon.InitialImage
        End If
        Auto_Backup_Icon.Visible = True
        UTF8_Txt.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        ' The UTF8 dialog is shown only when the MySQL server is the local machine.
        If Common.Load_MySql_Auth.Server.ToUpper.Trim = "LOCALHOST" Then UTF8.ShowDialog() ' MySQL only
        UTF8_Icon.Image = Security_Icon.InitialImage
        UTF8_Icon.Visible = True
        Cloud_DB_Txt.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Dim Cloud_Enabled As Boolean = False
        ' A cloud connection is needed if any facility uses eMAR company "D" with 2D enabled, or
        ' uses smart cards. A single facility with Facility_Smart_Card set is enough. With no such
        ' facility, the step is marked successful without a test.
        For iFac = 0 To config.Common.Facilities.Count - 1
            If ((config.Common.Facilities(iFac).Facility_eMAR_Cie = "D") And config.Common.Facilities(iFac).Facility_eMAR_2D) Or config.Common.Facilities(iFac).Facility_Smart_Card Then
                Cloud_Enabled = True
            End If
        Next
        If Cloud_Enabled Then
            Error_Count = Error_List.Count
            Dim Err_Msg = Common.Test_eMAR_Cloud_Connection(Common.Dispenser_DB)
            If Err_Msg.Trim.Length = 0 Then
                Cloud_DB_Icon.Image = Security_Icon.InitialImage
            Else
                Error_List.Add(Err_Msg)
                Cloud_DB_Icon.Image = Security_Icon.ErrorImage
            End If
        Else
            Cloud_DB_Icon.Image = Security_Icon.InitialImage
        End If
        Cloud_DB_Icon.Visible = True
        Common.DoEvents()
        Threading.Thread.Sleep(300)
        Copy_Master_Drug_DB_Txt.Visible = True
        ProgressBar1.Visible = True
        ' The Skip button is visible only while the master drug database is replicating. Clicking
        ' it sets Common.Master_Drug_Skip.
        Skip_Btn.Visible = True
        ProgressBar1.Value = 0
        Common.Apply_Translation()
        Common.DoEvents()
        ' SinceDate is ten seconds before now, with hundredths of a second. At 14:30:05.50 it ends
        ' in 14:29:55.50, so ReApply_SPC_Process also covers changes stamped just before
        ' replication began.
        Dim SinceDate As String = Format(Now.AddSeconds(-10), "yyyy-MM-dd HH:mm:ss.ff")
        If Common.Replicate_Master_Drug_DB.Result Then
            If Common.ReApply_SPC_Process(SinceDate) Then
                Master_Drug_DB_Icon.Image = Security_Icon.InitialImage
                Master_Drug_DB_Icon.Visible = True
            Else
                Master_Drug_DB_Icon.Image = Security_Icon.ErrorImage
                Master_Drug_DB_Icon.Visible = True
            End If
        Else
            Master_Drug_DB_Icon.Image = Security_Icon.ErrorImage
            Master_Drug_DB_Icon.Visible = True
        End If
        ProgressBar1.Visible = False
        Threading.Thread.Sleep(300)
        Skip_Btn.Visible = False
        Common.DoEvents()
        ' Duplicate NDC removal and network drive enabling run after replication, whatever its
        ' result.
        Remove_Duplicate_NDC()
        Enable_Network_Drive()
        ' For a remote MySQL server, the Windows service is started if it is stopped or stopping.
        ' Start does not wait for the service to come up, and any failure is reported through
        ' Send_Error instead of Error_List.
        If Not Common.Load_MySql_Auth.Server.Trim.ToUpper = "LOCALHOST" Then
            Try
                Using ThisService As ServiceController = New ServiceController("Zentaza_Service")
                If ThisService.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or
                    ThisService.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
                    ThisService.Start()

                End If
                End Using
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodInfo.GetCurrentMethod.Name, "Could Not Start Service", ex.Message)
            End Try
        End If
Skip_Validate:
' Nothing and blank entries are removed and the scan starts over from index 0, because RemoveAt shifts the
' later items down and the For bound was fixed when the loop began. Error_Message is added at
' several steps whether or not that step failed, so Nothing entries can appear.
Start_Again:
        For iErr = 0 To Error_List.Count - 1
            If Error_List(iErr) Is Nothing OrElse Error_List(iErr).Trim.Length = 0 Then
                Error_List.RemoveAt(iErr)
                GoTo Start_Again
            End If
        Next
        ' Tables no longer required are dropped only when every step finished with no error at
        ' all.
        If Error_List.Count = 0 Then
            Error_List.AddRange(Common.Drop_Tables_No_Longer_Required())
        End If
        If Error_List.Count > 0 Then
            Label1.Visible = True
            Label1.Text = "Errors"
            Error_Box.Visible = True
            ProgressBar1.Visible = False
            For Each LLine In Error_List
                If LLine IsNot Nothing AndAlso LLine.Trim.Length > 0 Then
                    Error_Box.Items.Add(LLine)
                End If
            Next
            ' Selecting index 0 cannot fail here, because blank entries were removed earlier and
            ' at least one non-blank entry was added.
            Error_Box.SelectedIndex = 0
            Button1.Enabled = True
            Me.Show()
            Me.Focus()
            Common.DoEvents()
        Else
            ' With no errors the installer starts and the form closes without waiting for the
            ' user.
            Kickoff_SrvTask_Installer()
            Me.Close()
        End If
        ' Error_List is emptied once its entries are either shown in Error_Box or no longer
        ' needed.
        Error_List.Clear()
    End Sub
    Private Sub Skip_Btn_Click(sender As Object, e As EventArgs) Handles Skip_Btn.Click
        Common.Master_Drug_Skip = True
    End Sub
    ''' <summary>
    ''' Reads the DDL_DEF entries for MySQL_DB into Common.DDL_List, which Build_Insert_Stmt uses
    ''' for column types, widths and defaults. It then copies each listed table from the SQLite file
    ''' into MySQL. A table is copied only when its source has rows and its target has none, so
    ''' running again does not duplicate rows. Per-table problems are written to Error_Box and the
    ''' loop moves on to the next table.
    ''' </summary>
    Public Function Migrate_DB_From_Sqlite_to_MySQL(SQLite_DB As String,
                                                    MySQL_DB As String,
                                                    DB_Name As String) As Boolean
        Dim SQLiteC As New Common.SQL_Cls.SQLite_Connectors(1)   ' SQLite Connections
        Dim MySQLC As New Common.SQL_Cls.SQL_Connectors(1)       ' MySQL Connections
        Dim RecsSrce As Integer = 0
        Dim RecsTarg As Integer = 0
        Dim RecsInsTarg As Integer = 0
        Dim LastPct As Integer = 0
        ProgressBar1.Visible = True
        Dim TableList As New List(Of String)
        ' Clearing DDL_List stops column definitions from the previously migrated database leaking
        ' into this one.
        Common.DDL_List.Clear()
        '
        ' *** Read DDL_DEF table for Database to Set Column Default in Target Table **
        '
        If Common.OpenConnection_Local_UnEncrypted(SQLiteC.Conn, Common.DDL_DataBase, Nothing) Then
            SQLiteC.Cmd = SQLiteC.Conn.CreateCommand
            SQLiteC.Cmd.CommandText = "SELECT DISTINCT TB_NAME FROM DDL_DEF "
            SQLiteC.Cmd.CommandText &= " WHERE DB_NAME = @DB_NAME AND ENGINE = 'MYSQL'"
            ' The MySQL database name selects the DDL_DEF rows. If the DDL database cannot be
            ' opened, TableList stays empty and nothing is copied.
            SQLiteC.Cmd.Parameters.AddWithValue("@DB_NAME", MySQL_DB)
            SQLiteC.Rdr = SQLiteC.Cmd.ExecuteReader
            Do While SQLiteC.Rdr.Read
                TableList.Add(SQLiteC.Rdr(0).ToString)         ' Create Table List for this Database
            Loop
            SQLiteC.Rdr.Close()
            For iTable = 0 To TableList.Count - 1
                SQLiteC.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF "
                SQLiteC.Cmd.CommandText &= " WHERE TB_name=@TB_NAME AND DB_NAME = @DB_NAME AND ENGINE = 'MYSQL'"
                SQLiteC.Cmd.Parameters.Clear()
                SQLiteC.Cmd.Parameters.AddWithValue("@TB_NAME", TableList(iTable))
                SQLiteC.Cmd.Parameters.AddWithValue("@DB_NAME", MySQL_DB)
                SQLiteC.Rdr = SQLiteC.Cmd.ExecuteReader
                Do While SQLiteC.Rdr.Read
                    Dim New_Item As New Common.SQL_Cls.DDL_Def_Struc : With New_Item
                        .Col_Name = SQLiteC.Rdr(0).ToString
                        .Col_Type = SQLiteC.Rdr(1).ToString
                        .Col_Length = SQLiteC.Rdr(2)
                        .Col_Default = SQLiteC.Rdr(3).ToString
                        .Table_Name = TableList(iTable)
                    End With
                    Common.DDL_List.Add(New_Item)  ' Add Column to DDL List for Database
                Loop
                SQLiteC.Rdr.Close()
            Next
            SQLiteC.Conn.Close()
        End If
        ' Column renaming and table validation run once per database, before any table is copied,
        ' and only when the .DB3 file exists.
        If My.Computer.FileSystem.FileExists(DataDir & "\" & SQLite_DB & ".DB3") Then
            Common.Sqlite_Rename_Columns(SQLite_DB)  ' Rename Columns to new Naming Convention !!
            Common.Validate_Sqlite_Tables(SQLite_DB)
        End If
        '
        ' *** Loop Thru Tables
        '
        For iTable = 0 To TableList.Count - 1
            Label1.Visible = True
            Label1.Text = "Database : " & DB_Name & " - Table : " & TableList(iTable)
            ProgressBar1.Value = 0
            RecsInsTarg = 0
            LastPct = 0
            Common.DoEvents()
            Threading.Thread.Sleep(100)
            ' Without the SQLite file, every table is skipped without adding anything to
            ' Error_Box.
            If Not My.Computer.FileSystem.FileExists(DataDir & "\" & SQLite_DB & ".DB3") Then
                Continue For
            End If
            If Not Common.MySQL_Table_Exists(MySQL_DB, TableList(iTable)) Then ' Query Field List in MySQL Target Table
                Error_Box.Items.Add("Table " & TableList(iTable) & " does not exist in MySQL Database:" & MySQL_DB)
                Continue For
            End If
            If Not Common.SQLite_Table_Exists(SQLite_DB, TableList(iTable)) Then  ' Query Field List on SQLite Source Table (Naming Convention updated here)
                Continue For
            End If
            ' Both connections are opened for each table and closed at the end of each iteration.
            If Not Common.OpenConnection2(MySQLC.Conn, MySQL_DB, True, False) Then
                Error_Box.Items.Add("Error Opening MySQL Database:" & MySQL_DB)
                Continue For
            End If
            If Not Common.OpenConnection2(SQLiteC.Conn, SQLite_DB, True, True) Then
                Error_Box.Items.Add("Error Opening SQLite Database:" & SQLite_DB)
                Continue For
            End If
            SQLiteC.Cmd = SQLiteC.Conn.CreateCommand ' Select Records From Source DB
            ' The same WHERE clause limits both counts. Double quotes become single quotes for
            ' MySQL, so a filter like X = "A" is sent as X = 'A'.
            Dim WhereClause As String = Common.Get_Where_Clause(TableList(iTable), SQLite_DB)
            SQLiteC.Cmd.CommandText = " SELECT COUNT(*) FROM " & TableList(iTable) & " " & WhereClause
            RecsSrce = CInt(SQLiteC.Cmd.ExecuteScalar)
            MySQLC.Cmd = MySQLC.Conn.CreateCommand  ' Select Records in Target Table
            MySQLC.Cmd.CommandText = " SELECT COUNT(*) FROM " & TableList(iTable) & " " & WhereClause.Replace(Chr(34), "'")
            RecsTarg = CInt(MySQLC.Cmd.ExecuteScalar)
            ' A target table holding any rows at all, even a partial earlier copy, is left
            ' untouched.
            If RecsSrce > 0 And RecsTarg = 0 Then
                SQLiteC.Cmd.CommandText = Common.Build_Select(TableList(iTable), SQLite_DB, "")
                SQLiteC.Rdr = SQLiteC.Cmd.ExecuteReader
                ' All inserts for a table share one MySQL transaction, committed after the reader
                ' is exhausted. A failed insert is logged and the loop continues, so the commit
                ' keeps every row that did insert.
                MySQLC.Trx = MySQLC.Conn.BeginTransaction
                MySQLC.Cmd.Transaction = MySQLC.Trx
                Do While SQLiteC.Rdr.Read
                    RecsInsTarg += 1
                    ' The bar moves only when the rounded percentage exceeds the last shown value
                    ' by more than 2. With 200 source rows, row 7 gives 3.5, which rounds to 4, so
                    ' the bar shows 4. The next update comes at row 14 (7), because row 13 gives
                    ' 6.5, which rounds to 6.
                    If CInt(RecsInsTarg / RecsSrce * 100) > LastPct + 2 Then
                        LastPct = CInt(RecsInsTarg / RecsSrce * 100)
                        ProgressBar1.Value = LastPct
                        Common.DoEvents()
                    End If
                    MySQLC.Cmd.CommandText = Common.Build_Insert_Stmt(TableList(iTable), SQLiteC.Rdr, Common.DDL_List)
                    Try
                        MySQLC.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_Box.Items.Add("Error Inserting in MySQL. SQL = " & MySQLC.Cmd.CommandText)
                    End Try
                Loop
                SQLiteC.Rdr.Close()
                MySQLC.Trx.Commit()
            End If
            SQLiteC.Conn.Close()
            MySQLC.Conn.Close()
        Next
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Label1.Visible = False
        Label1.Text = ""
        Common.DoEvents()
        SQLiteC.Dispose()
        MySQLC.Dispose()
        Return True

    End Function
    ''' <summary>
    ''' Migrates each core database in turn, plus the extra eMAR and dispenser databases when
    ''' running in LTC mode. The result is True only if no new item reached Error_Box, so missing
    ''' tables, open failures and failed inserts all count as failures.
    ''' </summary>
    Public Function Migrate_Databases_From_SQLite_to_MySQL() As Boolean
        Dim Start_Error_Count = Error_Box.Items.Count
        Migrate_DB_From_Sqlite_to_MySQL("ZENTAZASA", Common.Manual_Interface_DataBase, "Zentaza Patient Profile")
        Migrate_DB_From_Sqlite_to_MySQL("ZENTAZAHIST", Common.History_DataBase, "Zentaza History")
        Migrate_DB_From_Sqlite_to_MySQL("ZENTAZA", Common.Drug_DataBase, "Zentaza Drug Database")
        Migrate_DB_From_Sqlite_to_MySQL("DISPCFG", Common.Config_DataBase, "Zentaza Configuration")
        Migrate_DB_From_Sqlite_to_MySQL("DISPCUST", Common.Custom_DataBase, "Zentaza Custom Sets")
        Migrate_DB_From_Sqlite_to_MySQL("DISPSTATS", Common.Stats_DataBase, "Zentaza Stats")
        Migrate_DB_From_Sqlite_to_MySQL("PILL_PHOTOS", Common.Pill_Photo_DataBase, "Pill Photos")
        Migrate_DB_From_Sqlite_to_MySQL("ZENTAZAARCH", Common.Archive_DataBase, "Zentaza Archive")
        Migrate_DB_From_Sqlite_to_MySQL("DISPIMG", Common.Image_DataBase, "Zentaza Images")
        Migrate_DB_From_Sqlite_to_MySQL("DISPSECU", SECURITY_DB, "Zentaza Security")
        If Common.Run_In_LTC_Mode Then
            Migrate_DB_From_Sqlite_to_MySQL("LTCMI", Common.Dispenser_MI_DB, "Zentaza Patient Profile")
            Migrate_DB_From_Sqlite_to_MySQL("LTCDSPSR", Common.Dispenser_DB, "eMAR Dispenser")
            Migrate_DB_From_Sqlite_to_MySQL("LTCCFG", "LTCCFG", "Zentaza Config")
            Migrate_DB_From_Sqlite_to_MySQL("LTCDSPCFG", Common.Dispenser_CFG_DB, "eMAR Dispenser Config")
            Migrate_DB_From_Sqlite_to_MySQL("LTCCUST", "LTCCUST", "Zentaza Custom Sets")
            Migrate_DB_From_Sqlite_to_MySQL("LTCARCHIVE", Common.Dispenser_Archive_DB, "eMAR Archive")
            Migrate_DB_From_Sqlite_to_MySQL("LTCSECU", Common.Dispenser_Security_DB, "eMAR Security")
            Migrate_DB_From_Sqlite_to_MySQL("LTCDSPLOG", Common.Dispenser_DB_Log, "eMAR Dispenser Logs")
        End If
        Return (Error_Box.Items.Count = Start_Error_Count)
    End Function
    ''' <summary>
    ''' A config-only migration that runs early in Execute_Tasks. The full migration later repeats
    ''' these databases, but their now non-empty target tables are skipped.
    ''' </summary>
    Public Function Migrate_Config_From_SQLite_to_MySQL() As Boolean
        Migrate_DB_From_Sqlite_to_MySQL("DISPCFG", Common.Config_DataBase, "Zentaza Configuration")
        If Common.Run_In_LTC_Mode Then
            Migrate_DB_From_Sqlite_to_MySQL("LTCCFG", "LTCCFG", "Zentaza Config")
        End If
    End Function
    ''' <summary>
    ''' Moves every KEYS row into LICENSE, tagged with this machine's GUID, then empties KEYS, both
    ''' inside one transaction. If the count query fails, Cnt becomes -1 and nothing is moved. Both
    ''' tables are checked through DBMS_Table_Exists, while the copy runs on a SQLite connection
    ''' opened through OpenConnection2.
    ''' </summary>
    Public Sub Copy_Keys_To_License()
        Dim SQLiteC As New Common.SQL_Cls.SQLite_Connectors(1)   ' SQLite Connections
        If Common.DBMS_Table_Exists(Common.Manual_Interface_DataBase, "KEYS") And
                Common.DBMS_Table_Exists(Common.Manual_Interface_DataBase, "LICENSE") Then
            If Common.OpenConnection2(SQLiteC.Conn, "ZENTAZASA", True, True) Then
                SQLiteC.Cmd = SQLiteC.Conn.CreateCommand
                SQLiteC.Cmd.Connection = SQLiteC.Conn
                SQLiteC.Cmd.CommandText = "Select COUNT(*) FROM KEYS"
                Dim Cnt As Integer
                Try
                    Cnt = CInt(SQLiteC.Cmd.ExecuteScalar)
                Catch ex As Exception
                    Cnt = -1
                End Try
                If Cnt > 0 Then
                    Try
                        Dim MachineGuid = Cmn_NonSQL.MachineGuid(config.Common.Force_GUID)
                        SQLiteC.Trx = SQLiteC.Conn.BeginTransaction
                        SQLiteC.Cmd.Transaction = SQLiteC.Trx
                        SQLiteC.Cmd.CommandText = "INSERT INTO LICENSE (WS_ID, LICENSE, LOCAL_USAGE, LAST_TSTMP) "
                        ' COALESCE stamps the current time on any KEYS row whose LAST_TSTMP is
                        ' null.
                        SQLiteC.Cmd.CommandText &= "Select @WS_ID,KEY, LOCAL_USAGE, COALESCE(LAST_TSTMP,CURRENT_TIMESTAMP) FROM KEYS "
                        SQLiteC.Cmd.Parameters.AddWithValue("@WS_ID", MachineGuid)
                        SQLiteC.Cmd.ExecuteNonQuery()
                        SQLiteC.Cmd.CommandText = "DELETE FROM KEYS "
                        SQLiteC.Cmd.ExecuteNonQuery()
                        SQLiteC.Trx.Commit()
                    Catch ex As Exception
                        ' The rollback has its own Try so that an error during rollback cannot
                        ' escape. Any failure leaves KEYS unchanged.
                        Try : SQLiteC.Trx.Rollback() : Catch ex2 As Exception : End Try
                    End Try
                End If
                SQLiteC.Conn.Close()
            End If
        End If
        SQLiteC.Dispose()
    End Sub
    ''' <summary>
    ''' Runs only for a local MySQL server and picks the LTC or the standard installer executable,
    ''' named with the application version. Failure to start it, such as a missing file, is ignored.
    ''' The process is not waited on, so the caller's Close follows at once.
    ''' </summary>
    Public Sub Kickoff_SrvTask_Installer()
        If Common.Load_MySql_Auth.Server.ToUpper.Trim = "LOCALHOST" Then
            Dim proc As Process = New Process
            If Common.Run_In_LTC_Mode Then
                proc.StartInfo.FileName = ProgramDir & "\Zentaza_LTC_SrvTask_Installer_" & My.Application.Info.Version.ToString & ".exe"
            Else
                proc.StartInfo.FileName = ProgramDir & "\Zentaza_SrvTask_Installer_" & My.Application.Info.Version.ToString & ".exe"
            End If
            proc.StartInfo.RedirectStandardError = True
            proc.StartInfo.RedirectStandardOutput = True
            proc.StartInfo.UseShellExecute = False
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            proc.StartInfo.WorkingDirectory = ProgramDir
            proc.StartInfo.Arguments = ""
            Try
                proc.Start()
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
