Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' DispBatch's exchanges with the vendor and its utilities, against the stand-ins scripts/env.sh
''' starts: the vendor socket server (stores under VENDOR_DIR/store, serves VENDOR_DIR/files), the
''' web stand-in as http_proxy (serves .run/www) and the mail stand-in (.run/mail). Each test puts
''' back what it adds.
''' </summary>
Public Class ServerExchangeTests
    Implements IDisposable

    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Private Shared ReadOnly Vendor_Dir As String = If(Environment.GetEnvironmentVariable("VENDOR_DIR"), Path.Combine(Root, ".run", "vendor"))
    Private ReadOnly Temp_Dir As String = Path.Combine(Path.GetTempPath(), "DispBatchExchangeTests")

    Public Sub New()
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_All_Databases(Nothing)
        Main_Module.Common.Validate_SQlite_Database("DISPERR")    ' the installer lays the local error tables
        Directory.CreateDirectory(Temp_Dir)
        Load_Config(False)
        Machine_GUID = Cmn_NonSQL.MachineGuid(Config.Common.Force_GUID)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.Common.SQL_Cls.ProgramDir = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Zentaza"
        Directory.Delete(Temp_Dir, True)
    End Sub

    Private Shared Function Sql(Text As String, Optional Value As String = "", Optional DB As String = "DISPSTATS") As Object
        Return Run_Sql(Main_Module.Common, DB, Text, "@VALUE", Value)
    End Function

    ''' <summary>Lets the tray's message loop run until Done holds or Seconds pass.</summary>
    Friend Shared Function Wait_For(Done As Func(Of Boolean), Optional Seconds As Integer = 120) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Until
            Application.DoEvents() : Threading.Thread.Sleep(100)
        Loop
        Return Done()
    End Function

    ''' <summary>Closes each message box (Mono's is a form of its own) that opens while Done is awaited; keeps their texts.</summary>
    Private Shared Function Wait_Answering(Done As Func(Of Boolean), Texts As List(Of String)) As Boolean
        Return Wait_For(Function()
                            For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                If F.GetType.Name = "MessageBoxForm" Then
                                    Texts.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(F)))
                                    F.Close()
                                End If
                            Next
                            Return Done()
                        End Function)
    End Function

    Private Shared Function Stored(Task As String) As String()
        Dim Dir As String = Path.Combine(Vendor_Dir, "store", Task)
        Return If(Directory.Exists(Dir), Directory.GetFiles(Dir), New String() {})
    End Function

    ''' <summary>Job 1: the configuration settings go through Stats_Client to the vendor, which keeps them.</summary>
    <Fact>
    Public Sub Config_Settings_Reach_The_Vendor_By_Socket()
        Dim Before As New HashSet(Of String)(Stored("CONFIG_SETTINGS"))
        ' A setting that is not kept (KEEP 'N') is one the settings rows carry.
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('TEST SETTING', @VALUE, 0, 'N')", "sent", "DISPCFG")
        Try
            Config.Common.Comm_Method = "S"
            Main_Module.Common.MySQL_Auth.Server = "LOCALHOST"
            Dim T As New Thread_Config_Settings
            T.Send_Config_Settings(Config.Common)
            ' The stand-in writes the message in place: this test's is the new one that holds its setting.
            Dim Sent As String = Nothing
            Assert.True(Wait_For(Function()
                                     Sent = Stored("CONFIG_SETTINGS").Where(Function(F) Not Before.Contains(F)).Select(Function(F) File.ReadAllText(F)).FirstOrDefault(Function(M) M.Contains("TEST SETTING{?}sent"))
                                     Return Sent IsNot Nothing
                                 End Function))
            Assert.Contains(Config.Common.Pharm_ID & "|" & Environment.MachineName & "{/}", Sent)
            Assert.Contains("{?}", Sent)
        Finally
            Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'TEST SETTING'", "", "DISPCFG")
        End Try
    End Sub

    ''' <summary>Job 2: the patcher row finds the patch on the vendor, downloads it and puts it in ProgramDir.</summary>
    <Fact>
    Public Sub Patch_Patcher_Downloads_And_Installs_The_Patcher()
        Dim Patch_Dir As String = Path.Combine(Vendor_Dir, "files", "patches", GetType(Main_Module).Assembly.GetName.Version.ToString)
        Directory.CreateDirectory(Patch_Dir)
        Dim Patch As String = Path.Combine(Patch_Dir, "Zentaza_Patcher.exe")
        File.WriteAllText(Patch, "new patcher " & Now.Ticks)
        Try
            Global.Common.SQL_Cls.ProgramDir = Temp_Dir
            Config.Common.Comm_Method = "S"
            Zentaza.My.MyProject.Forms.Patch_Patcher.ShowDialog()
            Assert.Equal(File.ReadAllText(Patch), File.ReadAllText(Path.Combine(Temp_Dir, "Zentaza_Patcher.exe")))
        Finally
            File.Delete(Patch)
        End Try
    End Sub

    ''' <summary>Job 3: the vendor's newer drug records are replicated into ZENTAZA.NDC.</summary>
    <Fact>
    Public Sub Drug_Data_Is_Replicated_Into_NDC()
        Const NDC As String = "99999000101"
        Dim Since As Date = Cmn_NonSQL.REturn_Date(New Thread_Drug_Data_Receive().Get_Last_DB_Date(), Now)
        Dim Line As String = NDC & "|TAB|TESTDRUGUM 10MG|WHITE ROUND|TEST MFG|T10|TESTDRUGUM|Y|TESTBRAND|N||" & Format(Since.AddMinutes(1), "yyyy-MM-dd HH:mm:ss") & "|-1|Y"
        Try
            With_Served_Lines("drug_data.txt", Line & vbLf,
                Sub()
                    Dim T As New Thread_Drug_Data_Receive
                    T.Receive_New_Drugs()
                    Assert.True(Wait_For(Function() Sql("SELECT COUNT(*) FROM NDC WHERE NDC_NO = @VALUE", NDC, "ZENTAZA") > 0))
                    Assert.Equal("TESTDRUGUM 10MG", Sql("SELECT DRUG_NAME FROM NDC WHERE NDC_NO = @VALUE", NDC, "ZENTAZA"))
                End Sub)
        Finally
            Sql("DELETE FROM NDC WHERE NDC_NO = @VALUE", NDC, "ZENTAZA")
        End Try
    End Sub

    ''' <summary>Runs Act (by socket) with Lines added to the vendor's served file Name, then puts the file back.</summary>
    Private Shared Sub With_Served_Lines(Name As String, Lines As String, Act As Action)
        Dim Served As String = Path.Combine(Vendor_Dir, "files", Name)
        Dim Kept As String = If(File.Exists(Served), File.ReadAllText(Served), Nothing)
        File.AppendAllText(Served, Lines)
        Try
            Config.Common.Comm_Method = "S"
            Act()
        Finally
            If Kept Is Nothing Then File.Delete(Served) Else File.WriteAllText(Served, Kept)
        End Try
    End Sub

    ''' <summary>
    ''' Job 3: a line fills its blank fields only from the held 9-digit NDC it begins with, not from
    ''' the drug of the stored line before it.
    ''' </summary>
    <Fact>
    Public Sub Drug_Data_Blanks_Are_Not_Filled_From_Another_Drug()
        Const Held As String = "999991001", Other As String = "88888100101"
        Sql("INSERT INTO NDC (NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_MFG, VERIFIED_STATUS, SOURCE, MANUAL_STATUS, LAST_UPDT) VALUES (@VALUE, 'HELDDRUG 5MG', 'BLUE OVAL', 'HELD MFG', 'NDM', 'F', '', '2001-01-01 00:00:00')", Held, "ZENTAZA")
        Dim Stamp As String = Format(Cmn_NonSQL.REturn_Date(New Thread_Drug_Data_Receive().Get_Last_DB_Date(), Now).AddMinutes(1), "yyyy-MM-dd HH:mm:ss")
        Try
            With_Served_Lines("drug_data.txt", Held & "|TAB|HELDDRUG 5MG|BLUE OVAL|HELD MFG|H5|HELDDRUG|NDM|HELDBRAND|2||" & Stamp & "|-1|Y" & vbLf &
                                               Other & "|CAP|OTHERDRUG 1MG||||OTHERDRUG|N|OTHERBRAND|N||" & Stamp & "|-1|Y" & vbLf,
                Sub()
                    Dim T As New Thread_Drug_Data_Receive
                    T.Receive_New_Drugs()
                    Assert.True(Wait_For(Function() Sql("SELECT COUNT(*) FROM NDC WHERE NDC_NO = @VALUE", Other, "ZENTAZA") > 0))
                End Sub)
            Assert.Equal("", Sql("SELECT DRUG_DESC FROM NDC WHERE NDC_NO = @VALUE", Other, "ZENTAZA"))
        Finally
            Sql("DELETE FROM NDC WHERE NDC_NO IN ('" & Held & "', @VALUE)", Other, "ZENTAZA")
        End Try
    End Sub

    ''' <summary>The refresh stores each new photo with the vendor's LAST_UPDT, the date the next refresh asks from.</summary>
    <Fact>
    Public Sub Photo_Refresh_Stores_The_Vendor_Date()
        Const Photo_ID As String = "990001"
        Dim Stamp As String = Format(Cmn_NonSQL.REturn_Date(New Thread_Refresh_Photos().Get_Last_DB_Date(), Now).AddMinutes(1), "yyyy-MM-dd HH:mm:ss")
        Try
            With_Served_Lines("pill_photos.txt", Photo_ID & "|TESTPHOTO|" & Stamp & vbLf,
                Sub()
                    Dim T As New Thread_Refresh_Photos
                    T.Receive_New_Photos()
                    Assert.True(Wait_For(Function() Sql("SELECT COUNT(*) FROM PILL_PHOTOS WHERE PHOTO_ID = @VALUE", Photo_ID, "PILL_PHOTOS") > 0))
                End Sub)
            Assert.Equal(Stamp, Format(Sql("SELECT LAST_UPDT FROM PILL_PHOTOS WHERE PHOTO_ID = @VALUE", Photo_ID, "PILL_PHOTOS"), "yyyy-MM-dd HH:mm:ss"))
        Finally
            Sql("DELETE FROM PILL_PHOTOS WHERE PHOTO_ID = @VALUE", Photo_ID, "PILL_PHOTOS")
        End Try
    End Sub

    ''' <summary>Job 4: the installer and its change notes are downloaded; the update screen lists the changes.</summary>
    <Fact>
    Public Sub New_Version_Is_Downloaded_And_Its_Changes_Shown()
        Const Version As String = "11.9.0.0"
        Dim Www As String = Path.Combine(If(Environment.GetEnvironmentVariable("ZENTAZA_WWW"), Path.Combine(Root, ".run", "www")), "download")
        Dim Served As String() = {Path.Combine(Www, "Zentaza_Installer_" & Version & ".exe"), Path.Combine(Www, "Changes_" & Version & ".txt")}
        Dim Local As String() = {Global.Common.SQL_Cls.DataDir & "/Zentaza_Installer_" & Version & ".exe", Global.Common.SQL_Cls.DataDir & "/Changes_" & Version & ".txt"}
        File.WriteAllText(Served(0), "installer")
        File.WriteAllText(Served(1), "##Labels" & vbCrLf & "Faster printing" & vbCrLf & "##Import" & vbCrLf & "New interface" & vbCrLf)
        Try
            Dim T As New Thread_Download
            T.Download(Version)
            Assert.True(Wait_For(Function() File.Exists(Local(0)) AndAlso File.Exists(Local(1)) AndAlso New FileInfo(Local(0)).Length = 9))
            Dim F As Install_Update = Zentaza.My.MyProject.Forms.Install_Update
            F.New_Version.Text = Version
            F.Show()
            Application.DoEvents()
            Assert.Contains("Labels", F.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
            Assert.Contains("New interface", F.TreeView1.Nodes.Cast(Of TreeNode).SelectMany(Function(N) N.Nodes.Cast(Of TreeNode)).Select(Function(N) N.Text))
            F.Close()
        Finally
            For Each Fn In Served.Concat(Local)
                If File.Exists(Fn) Then File.Delete(Fn)
            Next
        End Try
    End Sub

    ''' <summary>Job 4: the installer and its change notes come over TLS.</summary>
    <Fact>
    Public Sub New_Version_Is_Downloaded_Over_Tls()
        Const Version As String = "11.9.1.0"
        Dim Names As String() = {"Changes_" & Version & ".txt", "Zentaza_Installer_" & Version & ".exe"}
        Dim Www As String = Path.Combine(If(Environment.GetEnvironmentVariable("ZENTAZA_WWW"), Path.Combine(Root, ".run", "www")), "download")
        For Each Name In Names : File.WriteAllText(Path.Combine(Www, Name), "installer") : Next
        Try
            Dim T As New Thread_Download
            Dim Over_Tls As List(Of String) = Paths_Over_Tls(Sub()
                                                                  T.Download(Version)
                                                                  ' its worker's end is awaited too: a test that ends before it does not finish
                                                                  Assert.True(Wait_For(Function() Not T.Thread.IsBusy))
                                                              End Sub)
            For Each Name In Names
                Assert.Contains("/download/" & Name, Over_Tls)
                Assert.Equal(9, New FileInfo(Global.Common.SQL_Cls.DataDir & "/" & Name).Length)
            Next
        Finally
            For Each Name In Names
                File.Delete(Path.Combine(Www, Name))
                File.Delete(Global.Common.SQL_Cls.DataDir & "/" & Name)
            Next
        End Try
    End Sub

    ''' <summary>Job 5: an intake code is built from the morning column and its SIG saved to SIG_CONVERT.</summary>
    <Fact>
    Public Sub Intake_Code_Is_Generated_And_Its_SIG_Saved()
        Const SIG As String = "TAKE ONE TESTDRUGUM EVERY MONDAY MORNING"
        Dim F As Intake_Code_Gen = Zentaza.My.MyProject.Forms.Intake_Code_Gen
        F.Instr_txt.Text = SIG
        F.CheckBox1.Checked = True
        F.Show()
        F.AM_Qty.Value = 1
        F.AM_ListBox.SetItemChecked(Intake_Code_Gen.Chk_Mon, True)
        F.GetType.GetMethod("Set_buttons", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(F, Nothing)
        Assert.Matches("^1(\.0*)?\(MO\);0;0;0$", F.Int_Code.Text)
        Try
            F.Cancel_Button.PerformClick()
            Assert.Equal(F.Int_Code.Text, Sql("SELECT INTAKE_CODE FROM SIG_CONVERT WHERE SIG = @VALUE", Cmn_NonSQL.Cleanup_SIG(SIG)))
        Finally
            Sql("DELETE FROM SIG_CONVERT WHERE SIG = @VALUE", Cmn_NonSQL.Cleanup_SIG(SIG))
        End Try
    End Sub

    ''' <summary>Job 6: contact us sends its mail with the attachment to the mail stand-in.</summary>
    <Fact>
    Public Sub Contact_Us_Mail_Arrives_With_Its_Attachment()
        Dim Mail_Dir As String = Path.Combine(Root, ".run", "mail")
        Dim Before As Integer = If(Directory.Exists(Mail_Dir), Directory.GetFiles(Mail_Dir, "*.eml").Length, 0)
        With_Contact_Us(Path.Combine(Temp_Dir, "screen_note.txt"),
            Sub(F)
                Assert.True(F.Send_Info_Button.Enabled)
                Dim Boxes As New List(Of String)
                F.Send_Info_Button.PerformClick()
                Assert.True(Wait_Answering(Function() Directory.Exists(Mail_Dir) AndAlso Directory.GetFiles(Mail_Dir, "*.eml").Length > Before, Boxes), String.Join(" / ", Boxes))
                Dim Eml As String = File.ReadAllText(Directory.GetFiles(Mail_Dir, "*.eml").OrderBy(Function(M) File.GetLastWriteTime(M)).Last)
                Assert.Contains("screen_note.txt", Eml)
                Assert.Contains("T. Pharm One", Eml)
            End Sub)
    End Sub

    ''' <summary>Job 7: a message waiting for this workstation is shown by Mail_Inbox and removed when read.</summary>
    <Fact>
    Public Sub Mail_Inbox_Shows_And_Removes_This_Workstations_Message()
        Sql("DELETE FROM MAIL WHERE WS_ID = @VALUE", Machine_GUID)
        Sql("INSERT INTO MAIL (WS_ID, TSTMP, MESSAGE) VALUES (@VALUE, '2026-01-02 03:04:05.06', 'Please call support')", Machine_GUID)
        License = Main_Module.Common.Get_Current_License(Machine_GUID)
        Assert.Equal("Please call support^2026-01-02 03:04:05.06", License.Mail)
        Dim F As Mail_Inbox = Zentaza.My.MyProject.Forms.Mail_Inbox
        F.Show()
        Application.DoEvents()
        Assert.Equal("Please call support", F.RichTextBox1.Text)
        Assert.Equal("1 Message", F.Nb_Messages.Text)
        F.Button1.PerformClick()
        Assert.Equal(0L, CLng(Sql("SELECT COUNT(*) FROM MAIL WHERE WS_ID = @VALUE", Machine_GUID)))
    End Sub

    ''' <summary>
    ''' Runs Act on contact us filled as a user fills it, with the file Attachment (written here)
    ''' attached; the configured pharmacists it takes its contact from are put back after.
    ''' </summary>
    Private Shared Sub With_Contact_Us(Attachment As String, Act As Action(Of Send_Info_2))
        File.WriteAllText(Attachment, "what the screen showed")
        ' The form fills the contact from the configured pharmacists.
        For Each P As String In {"T. Pharm One", "T. Pharm Two"}
            Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST', @VALUE, 0, 'Y')", P, "DISPCFG")
        Next
        Load_Config(False)
        Try
            Dim F As Send_Info_2 = Zentaza.My.MyProject.Forms.Send_Info_2
            F.Show()
            Application.DoEvents()
            F.email.Text = "pharmacist@pharmacy.example"
            F.Telno.Text = "(555) 123-4567"
            F.Contact.Text = "T. Pharm One"
            F.Problem_Area.SelectedIndex = 1
            F.Comment_Box.Text = "Labels print blank since " & Now.Ticks
            Send_Info_Module.Add_Attachment(Attachment)
            Act(F)
        Finally
            Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'PHARMACIST' AND VALUECHAR LIKE 'T. Pharm%'", "", "DISPCFG")
            Load_Config(False)
        End Try
    End Sub

    ''' <summary>An attachment moved away before Send is told, not a crash of the send.</summary>
    <Fact>
    Public Sub Contact_Us_With_A_Moved_Attachment_Tells_The_Error()
        Dim Attachment As String = Path.Combine(Temp_Dir, "moved_note.txt")
        With_Contact_Us(Attachment,
            Sub(F)
                File.Delete(Attachment)
                Dim Boxes As New List(Of String)
                Dim Tm = Answer_Message_Boxes(Boxes)
                F.Send_Info_Button.PerformClick()
                Tm.Stop()
                Assert.Contains(Boxes, Function(B) B.Contains("Error Sending info to Zentaza"))
            End Sub)
    End Sub

    ''' <summary>Errors logged in the same second as the 1000th sent one are not deleted unsent.</summary>
    <Fact>
    Public Sub Error_Rows_Deleted_After_A_Send_Were_All_Sent()
        Const Marker As String = "Test_Cutoff_Row"
        Using Conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(Global.Common.SQL_Cls.DataDir, "DISPERR.DB3"))
            Conn.Open()
            Using Trx = Conn.BeginTransaction, Cmd = Conn.CreateCommand
                Cmd.CommandText = "INSERT INTO OTH_ERROR (METHOD, ERROR, ARG, FROM_TSTMP, TO_TSTMP, CNT) VALUES ('Test_Method', 'Printer offline', @ARG, '1999-01-01 08:00:00', '1999-01-01 08:00:00', 1)"
                Cmd.Parameters.AddWithValue("@ARG", Marker)
                For I As Integer = 1 To 1005
                    Cmd.ExecuteNonQuery()
                Next
                Trx.Commit()
            End Using
        End Using
        Dim T As New Thread_Error
        Dim Sent As Integer = Split(T.Get_DB_Errors(), Marker).Length - 1
        T.Delete_DB_Errors()
        Using Conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(Global.Common.SQL_Cls.DataDir, "DISPERR.DB3"))
            Conn.Open()
            Using Cmd = Conn.CreateCommand
                Cmd.Parameters.AddWithValue("@ARG", Marker)
                Cmd.CommandText = "SELECT COUNT(*) FROM OTH_ERROR WHERE ARG = @ARG"
                Dim Kept As Integer = CInt(Cmd.ExecuteScalar)
                Cmd.CommandText = "DELETE FROM OTH_ERROR WHERE ARG = @ARG"
                Cmd.ExecuteNonQuery()
                Assert.Equal(1005, Sent + Kept)
            End Using
        End Using
    End Sub

    ''' <summary>The patcher row closes its window when ProgramDir cannot be written.</summary>
    <Fact>
    Public Sub Patch_Patcher_Closes_When_ProgramDir_Is_Not_Writable()
        ' A file where the folder should be: nothing can be copied into it.
        Global.Common.SQL_Cls.ProgramDir = Path.Combine(Temp_Dir, "not_a_folder")
        File.WriteAllText(Global.Common.SQL_Cls.ProgramDir, "")
        Using F As New Patch_Patcher
            Dim Closed_By_Test As Boolean = False
            Dim Tm As New Windows.Forms.Timer With {.Interval = 15000}
            AddHandler Tm.Tick, Sub()
                                    Tm.Stop()
                                    Closed_By_Test = True
                                    F.Close()
                                End Sub
            Tm.Start()
            F.ShowDialog()
            Tm.Stop()
            Assert.False(Closed_By_Test)
        End Using
    End Sub
End Class
