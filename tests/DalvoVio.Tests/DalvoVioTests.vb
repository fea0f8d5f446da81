Imports System.IO
Imports System.Reflection
Imports Common
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza.TestSupport
Imports DalvoVio
Imports DalvoVio.Main_Module

''' <summary>
''' A fresh DataDir (DISPDDL.DB3 and the saved login) whose store ID gives every server database
''' the suffix _DV6: the scratch schemas the tests make and drop.
''' </summary>
Public Class Scratch
    Implements IDisposable

    ''' <summary>
    ''' Every database made under this store ID carries the suffix _DV6, so the queries below build
    ''' names such as dispcfg_dv6 and dispstats_dv6 from it, and Dispose drops the whole store by
    ''' this one value.
    ''' </summary>
    Public Const Store As String = "DV6"
    ''' <summary>
    ''' A field initializer, so it reads DataDir before the constructor lays the scratch folder over
    ''' it; Dispose and the backup test use it to return to the machine's own folder.
    ''' </summary>
    Public ReadOnly Saved_DataDir As String = SQL_Cls.DataDir
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath, "dalvovio_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Whether PILL_PHOTOS already existed before the fixture ran; Dispose drops it only when this
    ''' fixture is the one that made it.
    ''' </summary>
    Private ReadOnly Had_Photos As Boolean
    Public ReadOnly Auth As SQL_Cls.DBMS_Auth_Struc

    Public Sub New()
        ' The backslash escapes the LIKE wildcard underscore, so only the literal name pill_photos
        ' matches; this check runs before any setup step can create that database.
        Had_Photos = Query("SHOW DATABASES LIKE 'pill\_photos'").Count > 0
        Lay_Scratch_DataDir(Dir, Saved_DataDir, Store)
        ' The login saved in the scratch folder, kept so the MySQL setup test can write it back
        ' after the dialog saves one with no store ID.
        Auth = New SQL_Cls(Nothing).Load_MySql_Auth()
        Main_Module.Common = New SQL_Cls(Nothing)
        ' Databases are created before they are validated, and the stats database is validated too
        ' so the stats test finds STATS2 and STATS_DETAIL.
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_SQlite_Config_DB(False)
        Main_Module.Common.Validate_Config_DB(False)
        Main_Module.Common.Validate_MySQL_Database(Main_Module.Common.Stats_DataBase)
        ' Loaded only after validation, so the config reflects the rows the validation steps have
        ' just written.
        UAC_Module.Config.Common = Main_Module.Common.Exec_Load_Config(False, True, False, False).Common
        ' A Windows Forms context is installed only when the thread has none, so an existing one
        ' is left in place.
        If Threading.SynchronizationContext.Current Is Nothing Then
            Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        End If
    End Sub

    Public Shared Function Query(Sql As String, ParamArray Values As Object()) As List(Of String)
        Dim Rows As New List(Of String)
        Using Conn = Connect()
            Using Cmd As New MySqlCommand(Sql, Conn)
                For I As Integer = 0 To Values.Length - 1
                    Cmd.Parameters.AddWithValue("@P" & I, Values(I))
                Next
                Using Rdr = Cmd.ExecuteReader
                    While Rdr.Read
                        Rows.Add(Rdr(0).ToString)
                    End While
                End Using
            End Using
        End Using
        Return Rows
    End Function

    ''' <summary>
    ''' DataDir is restored first, then the store's databases are dropped, then the temporary folder
    ''' is deleted with everything in it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SQL_Cls.DataDir = Saved_DataDir
        Drop_Store(Store)
        If Not Had_Photos Then Query("DROP DATABASE IF EXISTS PILL_PHOTOS")
        Directory.Delete(Dir, True)
    End Sub
End Class

''' <summary>
''' DalvoVio's jobs: the installation form, the backups through DispBackup (the one installed in
''' ProgramDir by scripts/env.sh, or a script standing in its place that notes its argument), the
''' backup folder, the stats to the web stand-in and the MySQL setup dialog.
''' </summary>
Public Class DalvoVioTests
    Implements IClassFixture(Of Scratch), IDisposable

    Private ReadOnly S As Scratch
    Private ReadOnly Folder As String
    ''' <summary>
    ''' Noting_DispBackup points ProgramDir at a folder of its own, and Dispose puts this value back
    ''' after each test.
    ''' </summary>
    Private ReadOnly Saved_ProgramDir As String = SQL_Cls.ProgramDir

    Public Sub New(Fixture As Scratch)
        S = Fixture
        ' xunit builds a new instance for each test, so each test gets its own backup folder and
        ' the zip count in one test is not affected by another.
        Folder = Path.Combine(S.Dir, "Backups " & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>
    ''' Makes this test's thread the tray's one UI thread (see Post_To_This_Thread): the workers' ends
    ''' and the tray's posts are then this test's to pump, not xunit's to await after it.
    ''' </summary>
    Private Shared Sub On_Tray_Thread()
        ' Runs before the context is installed, and the context then makes later posts land on
        ' this thread.
        Post_To_This_Thread()
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SQL_Cls.ProgramDir = Saved_ProgramDir
        If Main_Menu IsNot Nothing AndAlso Not Main_Menu.IsDisposed Then Main_Menu.Close()
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Pumps the message loop every 50 ms until Done holds or the deadline passes; the final assert
    ''' turns a timeout into a failure, so 180 seconds allows about 3600 rounds.
    ''' </summary>
    Private Shared Sub Pump_Until(Done As Func(Of Boolean), Seconds As Integer)
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Until
            Application.DoEvents() : Threading.Thread.Sleep(50)
        Loop
        Assert.True(Done())
    End Sub

    ''' <summary>Backups on into Folder, as the configuration would have them.</summary>
    Private Sub Backups_Into_Folder()
        Timer2.Stop()   ' a timer ticks on the thread that started it: Set_Timers starts it on this one
        Main_Module.Common.Save_Common_Config_Element("BACKUP CHECK", "True", 0, "N")
        Main_Module.Common.Save_Common_Config_Element("BACKUP FOLDER", Folder, 0, "N")
        ' Reloads the config so Config.Common picks up the two elements just saved, and Set_Timers
        ' then runs with the new folder.
        UAC_Module.Config.Common = Main_Module.Common.Exec_Load_Config(False, True, False, False).Common
        Set_Timers(True)
    End Sub

    ''' <summary>The tray icon's click, then a click on a row of the menu it opens.</summary>
    Private Shared Sub Click_Menu_Row(Row As Integer)
        Dim Host As Main1 = Global.DalvoVio.My.MyProject.Forms.Main1
        ' The click handler is called directly with a left click at 0,0, and DoEvents lets the
        ' menu form open before its grid is used.
        Host.NotifyIcon1_MouseClick(Host.NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Application.DoEvents()
        ' OnCellClick is protected, so it is reached through reflection on column 1; in these
        ' tests row 0 is backup now, row 1 is change folder and row 2 is debug backup.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Main_Menu.DGV_Menu, {New DataGridViewCellEventArgs(1, Row)})
    End Sub

    ''' <summary>A script in DispBackup's place in a ProgramDir of its own, noting its arguments.</summary>
    Private Function Noting_DispBackup() As String
        SQL_Cls.ProgramDir = Path.Combine(S.Dir, "Program " & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(SQL_Cls.ProgramDir)
        Dim Exe As String = Path.Combine(SQL_Cls.ProgramDir, "DispBackup.exe")
        ' The shell script writes its arguments to a file named after the exe plus .args, and that
        ' file exists only once the script has run, which is what the tests wait for.
        File.WriteAllText(Exe, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Exe & ".args""" & vbLf)
        ' Without the execute bit the script could not be started as DispBackup.
        Process.Start("chmod", "+x """ & Exe & """").WaitForExit()
        Return Exe & ".args"
    End Function

    ''' <summary>
    ''' Every 200 ms each open form whose type is named MessageBoxForm is closed after its private
    ''' msgbox_text is read; the ?. operator adds Nothing when that field is absent.
    ''' </summary>
    Private Shared Function Message_Box_Closer(Texts As List(Of String)) As Timer
        Dim Tm As New Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                ' OpenForms is copied first because closing a form changes that
                                ' collection during the loop.
                                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                    If F.GetType.Name = "MessageBoxForm" Then
                                        Texts.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(F)))
                                        F.Close()
                                    End If
                                Next
                            End Sub
        Tm.Start()
        Return Tm
    End Function

    <Fact>
    Public Sub Installation_Form_Creates_The_Databases_And_Folders()
        Dim F As New Form1
        F.Show()
        ' Waits up to 180 seconds for the install steps to finish, shown by Button1 becoming
        ' enabled, or for the form to close.
        Pump_Until(Function() F.IsDisposed OrElse F.Button1.Enabled, 180)

        Assert.Single(Scratch.Query("SHOW DATABASES LIKE 'dispcfg\_" & Scratch.Store.ToLower & "'"))
        Assert.True(Directory.Exists(Path.Combine(S.Dir, "Photos")))
        Assert.True(Directory.Exists(Path.Combine(S.Dir, "Restore")))
        ' Mono keeps no access rules on folders: there the rights step is the one error shown.
        If Not F.IsDisposed Then
            Assert.All(F.Error_Box.Items.Cast(Of String), Sub(E) Assert.StartsWith("Security Error", E))
            F.Close()
        End If
    End Sub

    <Fact>
    Public Sub Backup_Now_Leaves_The_Zips_In_The_Folder_And_Timer2_Waits_For_DispBackup()
        On_Tray_Thread()
        ' The installed DispBackup backs up with the machine's saved login: its default databases.
        Dim Had As List(Of String) = Scratch.Query("SHOW DATABASES")
        ' The installed DispBackup uses the machine's login, so that machine's default databases
        ' are created under the real DataDir, and Finally switches back to the scratch folder even
        ' if validation throws.
        SQL_Cls.DataDir = S.Saved_DataDir
        Try
            Dim Machine As New SQL_Cls(Nothing)
            Machine.Create_Databases()
            Machine.Validate_All_Databases(Nothing)
        Finally
            SQL_Cls.DataDir = S.Dir
        End Try
        Try
            Backups_Into_Folder()
            ' Timer2 is switched off while DispBackup runs and on again afterwards, so its return
            ' to enabled marks the end of the backup.
            Assert.True(Timer2.Enabled)
            Click_Menu_Row(0)
            Assert.False(Timer2.Enabled)

            Pump_Until(Function() Timer2.Enabled, 300)
            Assert.Single(Directory.GetFiles(Folder, "BACKUP ZENTAZA *-V4.zip"))
        Finally
            ' Only databases that appeared during the test, found by comparing against Had, are
            ' dropped.
            For Each Db In Scratch.Query("SHOW DATABASES").Except(Had)
                Scratch.Query("DROP DATABASE `" & Db & "`")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Scheduled_Backup_Starts_DispBackup_With_The_Folder_And_Moves_To_The_Next_Day()
        On_Tray_Thread()
        Dim Args As String = Noting_DispBackup()
        Main_Module.Common.Save_Common_Config_Element("BACKUP FREQUENCY", "Every Day", 0, "N")
        Dim Due As Date = Now.AddMinutes(-1)   ' the next one falls on the day after this (also across midnight)
        Main_Module.Common.Save_Common_Config_Element("BACKUP TIME", Due.ToString("HH:mm:ss"), 0, "N")
        Backups_Into_Folder()
        ' Setting Next_Backup into the past and the interval to 100 ms makes Timer2 start the
        ' backup almost at once; Finally restores the 60000 ms interval.
        Next_Backup = Now.AddSeconds(-1)
        Timer2.Interval = 100
        Try
            Pump_Until(Function() File.Exists(Args), 120)
        Finally
            Timer2.Interval = 60000
        End Try

        Assert.Equal(Folder, File.ReadAllText(Args).Trim)
        ' For example, with Due at 14:29 on the 10th, the next backup falls on the 11th.
        Assert.Equal(Due.Date.AddDays(1), Next_Backup.Date)
        Pump_Until(Function() Timer2.Enabled, 180)
    End Sub

    <Fact>
    Public Sub Change_Backup_Directory_Saves_The_Folder_And_Debug_Backup_Runs_DispBackup_In_Debug()
        On_Tray_Thread()
        ' Stops itself before answering so the New_Backup_Folder dialog is filled in and confirmed
        ' only once.
        Dim Tm As New Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                    If TypeOf F Is New_Backup_Folder Then
                                        Tm.Stop()
                                        CType(F, New_Backup_Folder).Backup_Folder.Text = Folder
                                        CType(F, New_Backup_Folder).OK_Button.PerformClick()
                                    End If
                                Next
                            End Sub
        Tm.Start()
        Click_Menu_Row(1)
        ' Stopped again in case no dialog ever appeared.
        Tm.Stop()

        Assert.Equal({Folder}, Scratch.Query("SELECT VALUECHAR FROM dispcfg_" & Scratch.Store.ToLower & ".CMN_CONFIG WHERE ITEM = @P0", "BACKUP FOLDER"))
        Assert.Equal(Folder, UAC_Module.Config.Common.Backup_Folder)
        Assert.True(Timer2.Enabled)

        Dim Args As String = Noting_DispBackup()
        Click_Menu_Row(2)
        Assert.False(Timer2.Enabled)
        Pump_Until(Function() File.Exists(Args), 120)
        ' A debug backup passes DEBUG as its only argument.
        Assert.Equal("DEBUG", File.ReadAllText(Args).Trim)
        Pump_Until(Function() Timer2.Enabled, 180)
    End Sub

    <Fact>
    Public Sub Stats_Timer_Sends_The_Stats_And_Clears_Them_Once_Acknowledged()
        On_Tray_Thread()
        Dim Db As String = "dispstats_" & Scratch.Store.ToLower
        Scratch.Query("INSERT INTO " & Db & ".STATS2 (LAST_TSTMP, PRINT_TYPE, AUTO, MANUAL, REPRINT, MOIS) VALUES (@P0, 'BLISTER', 3, 1, 0, '2026-12')", Now.AddHours(-13))
        Scratch.Query("INSERT INTO " & Db & ".STATS_DETAIL (LAST_TSTMP, NDC, QTY, INTAKE_TIME, AGE_RANGE, MOIS) VALUES (@P0, '00000-0000-01', 2, '08:00', '60-70', '2026-12')", Now.AddHours(-13))
        UAC_Module.Config.Common.Comm_Method = "W"
        Timer1.Interval = 2000
        ' Stopping and then starting ties the timer to this thread, so it ticks during Pump_Until.
        Timer1.Stop() : Timer1.Start()   ' started anew on this test's thread, where it ticks
        Try
            ' Delete_Stats clears STATS2 first and STATS_DETAIL after it: wait for the second.
            Pump_Until(Function() Scratch.Query("SELECT COUNT(*) FROM " & Db & ".STATS_DETAIL")(0) = "0", 180)
        Finally
            ' Puts back the hourly interval, since 3600000 ms is one hour.
            Timer1.Interval = 3600000
        End Try
        Assert.Equal("0", Scratch.Query("SELECT COUNT(*) FROM " & Db & ".STATS2")(0))
    End Sub

    <Fact>
    Public Sub MySQL_Setup_Tests_The_Saved_Login_Before_It_Can_Be_Kept()
        Dim Texts As New List(Of String)
        Dim D As New MySQL_Setup
        D.Show()
        Assert.Equal("127.0.0.1", D.Server_Name.Text)
        ' Keeping the connection is not possible until a connection test has passed.
        Assert.False(D.Button1.Enabled)
        Dim Tm As Timer = Message_Box_Closer(Texts)
        Try
            D.Test_Conn.PerformClick()
        Finally
            Tm.Stop()
            ' The dialog saves the login with no store ID (one store): the scratch one is put back.
            Main_Module.Common.Save_Connection_Detail(S.Auth)
            ' A new instance reads the scratch login that was just saved back.
            Main_Module.Common = New SQL_Cls(Nothing)
        End Try

        Assert.Equal({"Valid Connection !"}, Texts)
        Assert.True(D.Button1.Enabled)
        D.Button1.PerformClick()
        Assert.Equal(DialogResult.OK, D.DialogResult)
    End Sub

    <Fact>
    Public Sub Unhandled_Exception_Form_Opens_And_Writes_Its_Report()
        Dim F As New Unhandled
        ' False means the report does not end the application.
        F.Ex = New ApplicationServices.UnhandledExceptionEventArgs(False, New InvalidOperationException("Tray timer failed"))
        F.Show()
        Try
            ' The report goes to DataDir, which is the scratch folder here.
            Assert.Contains("Exception : Tray timer failed", File.ReadAllText(Path.Combine(S.Dir, "UNHANDLED.TXT")))
        Finally
            F.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Weekly_And_Monthly_Backups_Fall_On_Their_Day()
        ' Put back in Finally so later tests see the config as it was.
        Dim Saved As Non_SQL.Common_Config_Struc = UAC_Module.Config.Common
        Try
            UAC_Module.Config.Common.Backup_Time = "20:00:00"
            UAC_Module.Config.Common.Backup_Frequency = "Every Week"
            UAC_Module.Config.Common.Backup_Day = "Monday"
            ' 15 December 2026 is a Tuesday, so the next Monday at 20:00 is the 21st.
            Assert.Equal(#12/21/2026 8:00:00 PM#, Next_Backup_Time(#12/15/2026 9:00:00 AM#))
            UAC_Module.Config.Common.Backup_Frequency = "Every Month"
            UAC_Module.Config.Common.Backup_Month = "31"
            ' February 2027 has 28 days, so a month day of 31 falls on the 28th.
            Assert.Equal(#2/28/2027 8:00:00 PM#, Next_Backup_Time(#2/1/2027 9:00:00 AM#))
            UAC_Module.Config.Common.Backup_Frequency = "Choose one ...."
            ' A frequency the code does not recognise gives Date.MaxValue, so no backup is ever
            ' due.
            Assert.Equal(Date.MaxValue, Next_Backup_Time(#2/1/2027 9:00:00 AM#))
        Finally
            UAC_Module.Config.Common = Saved
        End Try
    End Sub
End Class
