Imports System.IO
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports DispRestore
Imports Xunit
Imports Zentaza.TestSupport

''' <summary>
''' DispRestore's jobs on this machine: the suite's tables in MariaDB (made by Common's Create_* and
''' Validate_* code from DISPDDL), a user of each test in DISPSECU, the mail stand-in of
''' scripts/env.sh for the forgotten password.
''' </summary>
Public Class DispRestoreTests
    Implements IDisposable

    Private Const User As String = "RTEST9"
    Private Const User_Id As Integer = 9901
    ''' <summary>
    ''' Meets the security rules set in the constructor: eight characters (at least 6), a digit, and
    ''' both upper and lower case.
    ''' </summary>
    Private Const Pw As String = "Old5pass"

    Public Sub New()
        Module1.Common.Create_Databases()
        Module1.Common.Validate_All_Databases(Nothing)
        ' Configuration is loaded from the database, then the security rules below are overridden
        ' in memory only, so the tests do not depend on stored values.
        Module1.Config.Common = Module1.Common.Exec_Load_Config(False, True, False, False).Common
        With Module1.Config.Common
            .Security_Chars = 6 : .Security_Number = True : .Security_Upper_Lower = True
            ' The fifth-wrong-password test relies on Revoke_Tries being 5. LAST_PASSWORD1 history
            ' matters to the password-change test.
            .Security_Revoke_Tries = 5 : .Security_No_Reuse_Cnt = 3 : .Security_Consecutive = 2
        End With
        ' Leftovers from an aborted run are removed first, so the INSERTs below do not collide
        ' with existing keys.
        Sql("DELETE FROM USERS WHERE USER_ID = @ID")
        Sql("DELETE FROM USER_BY_ROLES WHERE USER_ID = @ID")
        Sql("DELETE FROM FUNCTION_BY_ROLES WHERE ROLE_ID = @ID")
        Sql("DELETE FROM FUNCTIONS WHERE FUNC_ID = @ID")
        ' LAST_TMST gets @NOW, and FAILED_ATTEMPTS starts at 0, which the login tests count from.
        Sql("INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, FAILED_ATTEMPTS, LAST_TMST) " &
            "VALUES (@ID, '" & User & "', 'Test Restorer', '" & Pw & "', 'N', 'N', 'rtest9@example.com', 0, @NOW)")
        ' The chain USERS, USER_BY_ROLES, FUNCTION_BY_ROLES, FUNCTIONS gives the user the 'RESTORE
        ' BACKUP' function. That is what Function_Authorized checks.
        Sql("INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID) VALUES (@ID, @ID)")
        Sql("INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID) VALUES (@ID, @ID)")
        Sql("INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES (@ID, 'RESTORE BACKUP')")
        ' A fresh profile, so one test's authentication does not carry into the next.
        DispRestore.My.MyProject.Forms.LoginForm1.usrProfile = New Global.Common.UserProfile
        ' The program has one thread: it is this one (see Post_To_This_Thread).
        Post_To_This_Thread()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The forms go now rather than in the finalizer, where Mono's GDI+ may be gone already.
        With DispRestore.My.MyProject.Forms
            ' Setting a My.Forms property to Nothing disposes the form it held.
            .LoginForm1 = Nothing : .ChangePW = Nothing : .ForgetPW = Nothing : .Restore_Detail = Nothing
        End With
        Sql("DELETE FROM USERS WHERE USER_ID = @ID")
        Sql("DELETE FROM USER_BY_ROLES WHERE USER_ID = @ID")
        Sql("DELETE FROM FUNCTION_BY_ROLES WHERE ROLE_ID = @ID")
        Sql("DELETE FROM FUNCTIONS WHERE FUNC_ID = @ID")
    End Sub

    Private Shared Function Sql(Text As String, Optional DB As String = "DISPSECU", Optional Value As String = "") As Object
        Return Run_Sql(Module1.Common, DB, Text, "@ID", User_Id, "@NOW", Format(Now, "yyyy-MM-dd HH:mm"), "@VALUE", Value)
    End Function

    ''' <summary>Runs Act when a form of type T is open, from inside the modal loop.</summary>
    Private Shared Function When_Open(Of T As Form)(Act As Action(Of T)) As Windows.Forms.Timer
        ' Visible_Only False lets Act run as soon as a form of type T exists, not only once it is
        ' shown.
        Return Test_Support.When_Open(Act, Visible_Only:=False)
    End Function

    <Fact>
    Public Sub Login_Refuses_A_Wrong_Password_Counts_It_And_Takes_The_Right_One()
        ' Failed is filled inside the handler, between the two clicks, so it holds the count after
        ' the wrong password only.
        Dim Messages As New List(Of String), Failed As Object = Nothing
        ' Message boxes are answered automatically and their texts collected in Messages for the
        ' assertions.
        Dim Boxes = Answer_Message_Boxes(Messages)
        Dim Tm = When_Open(Of LoginForm1)(Sub(F)
                                              F.UsernameTextBox.Text = User
                                              F.PasswordTextBox.Text = "Wrong9pw"
                                              F.OK.PerformClick()
                                              Failed = Sql("SELECT FAILED_ATTEMPTS FROM USERS WHERE USER_ID = @ID")
                                              F.PasswordTextBox.Text = Pw
                                              F.OK.PerformClick()
                                          End Sub)
        ' Shows the login form modally and returns its profile after the handler's second click.
        Dim Result As Global.Common.UserProfile = DispRestore.My.MyProject.Forms.LoginForm1.Execute_Authentification("RESTORE BACKUP", 6)
        ' Both timers are disposed only after the modal login returns, since the handlers ran
        ' inside it.
        Tm.Dispose() : Boxes.Dispose()

        ' One wrong try gives exactly 1 failed attempt. The right password then resets it to 0,
        ' checked below.
        Assert.Equal(1, CInt(Failed))
        Assert.Contains(Messages, Function(M) M.Contains("Invalid Password"))
        Assert.True(Result.pUserProfile.Authenticated)
        Assert.True(Result.pUserProfile.Function_Authorized)
        Assert.Equal(0, CInt(Sql("SELECT FAILED_ATTEMPTS FROM USERS WHERE USER_ID = @ID")))
    End Sub

    <Fact>
    Public Sub Login_Closed_By_Its_Close_Box_After_Being_Told_To_Change_The_Password_Is_Refused()
        ' NEW_FLG 'Y' makes a correct login demand a password change.
        Sql("UPDATE USERS SET NEW_FLG = 'Y' WHERE USER_ID = @ID")
        Dim Messages As New List(Of String)
        ' Closes ChangePW as soon as it shows, so the password is never changed.
        Dim Boxes = Answer_Message_Boxes(Messages, Other:=Sub(F) If TypeOf F Is ChangePW AndAlso F.Visible Then F.Close())
        Dim Tm = When_Open(Of LoginForm1)(Sub(F)
                                              F.UsernameTextBox.Text = User
                                              F.PasswordTextBox.Text = Pw
                                              F.OK.PerformClick()
                                              ' Then the login form is closed by its close box,
                                              ' with no completed login.
                                              F.Close()
                                          End Sub)
        Dim Result As Global.Common.UserProfile = DispRestore.My.MyProject.Forms.LoginForm1.Execute_Authentification("RESTORE BACKUP", 6)
        Tm.Dispose() : Boxes.Dispose()

        Assert.Contains(Messages, Function(M) M.Contains("must change their password"))
        Assert.False(Result.pUserProfile.Function_Authorized)
    End Sub

    <Fact>
    Public Sub Fifth_Wrong_Password_Blocks_The_User()
        ' Security_Revoke_Tries is 5: after four failures the fifth try is still checked, then blocks.
        Sql("UPDATE USERS SET FAILED_ATTEMPTS = 4 WHERE USER_ID = @ID")
        ' The profile is used directly, with no form, so only Authenticate_User's counting is
        ' tested.
        Dim Profile As New Global.Common.UserProfile
        Profile.Authenticate_User(User, "Wrong9pw", "RESTORE BACKUP", Module1.Config.Common)
        Assert.Contains("Maximum number of tries reached", Profile.pUserProfile.Error_Message)
        ' Even the right password is refused once the user is blocked, and the count stays at 5
        ' instead of resetting.
        Profile.Authenticate_User(User, Pw, "RESTORE BACKUP", Module1.Config.Common)
        Assert.False(Profile.pUserProfile.Authenticated)
        Assert.Equal(5, CInt(Sql("SELECT FAILED_ATTEMPTS FROM USERS WHERE USER_ID = @ID")))
    End Sub

    <Fact>
    Public Sub Restore_Brings_Back_Changed_Rows()
        ' DataDir is joined with a backslash, so Restore lies under DataDir.
        Dim Restore_Dir As String = Global.Common.SQL_Cls.DataDir & "\Restore"
        Directory.CreateDirectory(Restore_Dir)
        ' Emptied so the restore finds only this test's file. Assert.Single below relies on that.
        For Each F As String In Directory.GetFiles(Restore_Dir) : File.Delete(F) : Next
        ' A fixed timestamp keys the test row. Any copy left by an earlier run is deleted before
        ' the insert.
        Dim Stamp As String = "1999-12-31 23:59:59"
        Sql("DELETE FROM HIST_BACKUP_DETAIL WHERE TSTAMP = @VALUE", "ZENTAZAHIST", Stamp)
        Sql("INSERT INTO HIST_BACKUP_DETAIL (TSTAMP, MSG) VALUES (@VALUE, 'as backed up')", "ZENTAZAHIST", Stamp)
        ' The file as DispBackup writes it: DB-TABLE.MYSQLBKP through SQLBackup, encrypted.
        Dim Mb As New SQLBackup.Main
        ' Only HIST_BACKUP_DETAIL is exported, with both its rows and its table structure.
        Mb.ExportInfo.TablesToBeExportedList = New List(Of String) From {"HIST_BACKUP_DETAIL"}
        Mb.ExportInfo.EnableEncryption = True
        Mb.ExportInfo.EncryptionPassword = "<BACKUP_ENCRYPTION_PASSWORD>"
        Mb.ExportInfo.ExportRows = True
        Mb.ExportInfo.ExportTableStructure = True
        ' The backup connects with the same server, port, user and password as Module1.Common.
        Dim Auth As New SQLBackup.SQL_Connectors.DBMS_Auth_Struc
        Auth.Server = Module1.Common.MySQL_Auth.Server : Auth.Port = Module1.Common.MySQL_Auth.Port
        Auth.User = Module1.Common.MySQL_Auth.User : Auth.Password = Module1.Common.MySQL_Auth.Password
        ' The name follows DB-TABLE.MYSQLBKP: ZENTAZAHIST is the database, HIST_BACKUP_DETAIL the
        ' table.
        Mb.Export_MySql(Restore_Dir & "\ZENTAZAHIST-HIST_BACKUP_DETAIL.MYSQLBKP", "ZENTAZAHIST", Auth)
        ' Changed after the export, so a restored 'as backed up' proves the restore ran.
        Sql("UPDATE HIST_BACKUP_DETAIL SET MSG = 'changed' WHERE TSTAMP = @VALUE", "ZENTAZAHIST", Stamp)

        ' Cleared so the Single below sees only this restore's details.
        Module1.Restore_Details_List.Clear()
        Module1.Restore_All_Sql_Database_Backups(30, 65)
        ' The restore runs on the background worker D. Pumping messages until it finishes lets its
        ' completion events run on this thread.
        While Module1.D.IsBusy
            Application.DoEvents() : Thread.Sleep(50)
        End While

        Assert.Equal("as backed up", CStr(Sql("SELECT MSG FROM HIST_BACKUP_DETAIL WHERE TSTAMP = @VALUE", "ZENTAZAHIST", Stamp)))
        Dim Detail = Assert.Single(Module1.Restore_Details_List)
        Assert.Equal("HIST_BACKUP_DETAIL", Detail.Table)
        Assert.True(Detail.Rowcount > 0)
        Sql("DELETE FROM HIST_BACKUP_DETAIL WHERE TSTAMP = @VALUE", "ZENTAZAHIST", Stamp)
        File.Delete(Restore_Dir & "\ZENTAZAHIST-HIST_BACKUP_DETAIL.MYSQLBKP")
    End Sub

    <Fact>
    Public Sub Extract_Errors_Reach_The_Dialog_The_User_Sees()
        Dim Restore_Dir As String = Global.Common.SQL_Cls.DataDir & "\Restore"
        Directory.CreateDirectory(Restore_Dir)
        For Each F As String In Directory.GetFiles(Restore_Dir) : File.Delete(F) : Next
        ' A backup of a database this server has not: nothing is imported, the log is still read.
        File.WriteAllText(Restore_Dir & "\NOSUCHDB-NOTABLE.MYSQLBKP", "--")
        ' The log line is expected to show up as a row in the dialog's Restore_Error grid.
        File.WriteAllText(Global.Common.SQL_Cls.DataDir & "\EXTRACT.LOG", "Zip entry damaged" & vbCrLf)
        Dim Dialog As Restore_Dialog = DispRestore.My.MyProject.Forms.Restore_Dialog
        ' Reading Handle creates the dialog's window before the restore starts.
        Dim Handle As IntPtr = Dialog.Handle

        Module1.Restore_All_Sql_Database_Backups(30, 65)
        While Module1.D.IsBusy
            Application.DoEvents() : Thread.Sleep(50)
        End While
        ' One more pump after the worker ends, for messages posted as it finished.
        Application.DoEvents()

        Dim Rows As List(Of String) = Dialog.Restore_Error.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells(0).Value)).ToList
        ' Cleanup comes before the assertion, so the form and files go even when it fails.
        DispRestore.My.MyProject.Forms.Restore_Dialog = Nothing
        File.Delete(Restore_Dir & "\NOSUCHDB-NOTABLE.MYSQLBKP")
        File.Delete(Global.Common.SQL_Cls.DataDir & "\EXTRACT.LOG")
        Assert.Contains("Zip entry damaged", Rows)
    End Sub

    <Fact>
    Public Sub OK_Starts_DispBatch_From_ProgramDir()
        ' DispBatch as scripts/env.sh installs it: started by a path it can't resolve, it dies at
        ' once reading its own file version; started right, it is still up seconds later.
        Module1.Restart_Zentaza()
        ' Ten seconds is long enough for a badly started DispBatch to have died already.
        Thread.Sleep(10000)
        ' The processes are killed before the assertion, so none is left running when it fails.
        Dim Running As List(Of Integer) = Started("DispBatch")
        For Each Id In Running
            Process.GetProcessById(Id).Kill()
        Next
        Assert.NotEmpty(Running)
    End Sub

    <Fact>
    Public Sub Details_Show_Rows_Restored_Or_None()
        Module1.Restore_Details_List.Clear()
        ' Rowcount 12 should read "12 Records Restored". Rowcount 0 should read "No Records in the
        ' Backup File".
        Module1.Restore_Details_List.Add(New Module1.Restore_Detail_Struc With {.Engine = "MYSQL", .DB = "DISPCFG", .Table = "SIGS", .Rowcount = 12})
        Module1.Restore_Details_List.Add(New Module1.Restore_Detail_Struc With {.Engine = "SQLITE", .DB = "DISPCFG", .Table = "LCL_CONFIG", .Rowcount = 0})
        Dim Rows As New List(Of String)
        ' Each grid row is joined with "|" and copied before OK closes the form.
        Dim Tm = When_Open(Of Restore_Detail)(Sub(F)
                                                  For Each R As DataGridViewRow In F.Detail_Grid.Rows
                                                      Rows.Add(String.Join("|", R.Cells.Cast(Of DataGridViewCell).Select(Function(C) CStr(C.Value))))
                                                  Next
                                                  F.OK_Button.PerformClick()
                                              End Sub)
        DispRestore.My.MyProject.Forms.Restore_Detail.ShowDialog()
        Tm.Dispose()

        Assert.Contains("MYSQL|DISPCFG|SIGS|12 Records Restored", Rows)
        Assert.Contains("SQLITE|DISPCFG|LCL_CONFIG|No Records in the Backup File", Rows)
    End Sub

    <Fact>
    Public Sub Changed_Password_Is_Kept_In_History_And_Logs_In()
        Dim Login = DispRestore.My.MyProject.Forms.LoginForm1
        ' The login form's profile is authenticated first, so ChangePW knows which user it is
        ' changing.
        Login.usrProfile.Authenticate_User(User, Pw, "RESTORE BACKUP", Module1.Config.Common)
        Dim Msg As String = ""
        Dim Tm = When_Open(Of ChangePW)(Sub(F)
                                            F.Old_pw_TB.Text = Pw
                                            F.New_PW_TB.Text = "New7word"
                                            F.New_Pw2_TB.Text = "New7word"
                                            F.Button1.PerformClick()
                                            Msg = F.Msg_TB.Text
                                            ' Cancel only closes the form. The change already made
                                            ' stays.
                                            F.Cancel_Button.PerformClick()
                                        End Sub)
        DispRestore.My.MyProject.Forms.ChangePW.ShowDialog()
        Tm.Dispose()

        Assert.Equal("Successful password change.", Msg)
        ' The old password moves into LAST_PASSWORD1, the history the reuse rule checks.
        Assert.Equal(Pw, CStr(Sql("SELECT LAST_PASSWORD1 FROM USERS WHERE USER_ID = @ID")))
        Dim Again As New Global.Common.UserProfile
        Again.Authenticate_User(User, "New7word", "RESTORE BACKUP", Module1.Config.Common)
        Assert.True(Again.pUserProfile.Authenticated)
        Assert.Equal("", Again.pUserProfile.Error_Message)
    End Sub

    <Fact>
    Public Sub Forgotten_Password_Arrives_By_Mail()
        Dim Mail_Dir As String = Environment.GetEnvironmentVariable("ZENTAZA_MAIL_DIR")
        ' Without ZENTAZA_MAIL_DIR, the mail folder is .run/mail four levels above the test
        ' binaries.
        If String.IsNullOrEmpty(Mail_Dir) Then Mail_Dir = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".run", "mail"))
        ' The files already present are noted, so the one new mail is found by set difference.
        ' Single fails on zero new mails or more than one.
        Dim Before As New HashSet(Of String)(Directory.GetFiles(Mail_Dir))
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'MAIL_USERID'", "DISPCFG")
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('MAIL_USERID', @VALUE, 0, 'Y')", "DISPCFG", "support@zentaza.example")
        ' Loads the user into the login form's profile with an empty password, for ForgetPW to
        ' work on.
        DispRestore.My.MyProject.Forms.LoginForm1.usrProfile.Authenticate_User(User, "", "", Module1.Config.Common)
        Dim Messages As New List(Of String)
        Dim Boxes = Answer_Message_Boxes(Messages)
        Dim Tm = When_Open(Of ForgetPW)(Sub(F) F.Send_to_email.PerformClick())
        DispRestore.My.MyProject.Forms.ForgetPW.ShowDialog()
        Tm.Dispose() : Boxes.Dispose()

        Assert.Contains(Messages, Function(M) M.Contains("New Password sent to your email address."))
        Dim Mail As String = File.ReadAllText(Directory.GetFiles(Mail_Dir).Single(Function(F) Not Before.Contains(F)))
        Assert.Contains("rtest9@example.com", Mail)
        Dim New_Pw As String = CStr(Sql("SELECT PASSWORD FROM USERS WHERE USER_ID = @ID"))
        Assert.NotEqual(Pw, New_Pw)
        ' The mail must carry the very password now stored.
        Assert.Contains("has been reset to : " & New_Pw, Mail)
        ' NEW_FLG 'Y' means the mailed password has to be changed at the next login.
        Assert.Equal("Y", CStr(Sql("SELECT NEW_FLG FROM USERS WHERE USER_ID = @ID")))
    End Sub
End Class
