Imports System.IO
Imports System.Reflection
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.TestSupport

''' <summary>
''' ZentazaConfig's dialogs and the jobs behind its menus (part 2), each run from Form1 as the user
''' runs it: the menu item or button clicked, each dialog that opens answered in turn, the result
''' read back from the database, the request file or the stand-in's folder.
''' </summary>
Public Class ZentazaConfigDialogTests
    Implements IDisposable

    ''' <summary>
    ''' The form under test, replaced by Reopen and closed in Dispose; every test drives its menus
    ''' and buttons through this field.
    ''' </summary>
    Private F As Form1
    ''' <summary>
    ''' CMN_CONFIG rows as they stood before the constructor changed them, each kept as KEEP
    ''' followed by VALUECHAR, so the first character is the keep flag: KEEP 'Y' with VALUECHAR
    ''' 'False' is held as "YFalse" and restored by Dispose as value "False", keep "Y". Nothing or
    ''' an empty string means no row to put back, and Dispose deletes the item instead.
    ''' </summary>
    Private ReadOnly Saved As New Dictionary(Of String, Object)
    ''' <summary>Answers waiting for their dialog: the first whose test fits the top modal form acts on it, once.</summary>
    Private ReadOnly Answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    ''' <summary>
    ''' Ticks every 150 ms into Answer_Timer_Tick, which answers or times out whichever modal dialog
    ''' is on top.
    ''' </summary>
    Private WithEvents Answer_Timer As New Timer With {.Interval = 150}
    ''' <summary>
    ''' The logon id and password written for user 9919, used by Secure and the security-center
    ''' login.
    ''' </summary>
    Private Const Admin_Id As String = "CTEST19", Admin_Pw As String = "Cfg19Pass"
    ''' <summary>
    ''' Run before the inserts, so rows left by an earlier run do not collide with them, and again
    ''' in Dispose, so the test users, role links and functions do not outlive the test.
    ''' </summary>
    Private ReadOnly Admin_Rows As String() = {"DELETE FROM USERS WHERE USER_ID IN (9919, 9921)", "DELETE FROM USER_BY_ROLES WHERE USER_ID = 9919",
                                               "DELETE FROM FUNCTION_BY_ROLES WHERE ROLE_ID = 9919", "DELETE FROM FUNCTIONS WHERE FUNC_ID IN (9919, 9920)"}

    ''' <summary>
    ''' Runs before each test; xUnit builds a new instance of the class for every Fact, so every
    ''' test starts from this setup and ends in Dispose.
    ''' </summary>
    Public Sub New()
        ' The databases are created and validated first, because the CMN_CONFIG reads and writes
        ' that follow need their tables in place.
        Common_Module.Common.Create_Databases()
        Common_Module.Common.Validate_All_Databases(Nothing)
        Common_Module.Common.Validate_Config_DB(False)
        Common_Module.Common.Validate_SQlite_Config_DB(False)
        ' These are the CMN_CONFIG items the constructor or the tests overwrite. Each is captured
        ' before any change, so Dispose can put it back.
        For Each Item In {"SECURITY USE", "USE PILL PHOTOS", "MAIL_USERID", "MAIL_PASSWORD", "MULTI USER", "ICON AM", "ICON PM", "ICON SP", "ICON HS", "ICON PRN"}
            Saved(Item) = Sql("SELECT CONCAT(KEEP, VALUECHAR) FROM CMN_CONFIG WHERE ITEM = @VALUE", Item)
        Next
        ' Set_Cmn takes the item, the value and the keep flag, in the same order Dispose uses to
        ' restore them.
        Set_Cmn("SECURITY USE", "False", "Y") : Set_Cmn("USE PILL PHOTOS", "False", "N")
        ' When INT_TIMES is empty, opening the form lays the intake set and shows an "Intake Time
        ' Reset" message. The answer for it is queued here, before the form opens.
        If CInt(Sql("SELECT COUNT(*) FROM INT_TIMES")) = 0 Then Answer(Function(Fr) Message_Of(Fr).Contains("Intake Time Reset"), Sub(Fr) Click(Fr, "OK"))
        ' A security administrator (MANAGE_SECURITY, as the installation seeds it) for Secure_Access and the security center, and a clerk without a role.
        For Each Cmd In Admin_Rows.Concat({"INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, FAILED_ATTEMPTS, LAST_TMST) " &
                                           "VALUES (9919, '" & Admin_Id & "', 'Config Admin', @VALUE, 'N', 'N', 'ctest19@example.com', 0, NOW()), " &
                                           "(9921, 'CLERK19', 'Config Clerk', @VALUE, 'N', 'N', 'clerk19@example.com', 0, NOW())",
                                           "INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID) VALUES (9919, 9919)",
                                           "INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID) VALUES (9919, 9920)",
                                           "INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES (9920, 'MANAGE_SECURITY')"})
            ' Each statement binds Admin_Pw to @VALUE in DISPSECU, so the administrator and the
            ' clerk share one password. The refusal test relies on this: the clerk is turned away
            ' for lacking a role, not for a wrong password.
            Sql(Cmd, Admin_Pw, "DISPSECU")
        Next
        ' Started before Open_Form, so a dialog raised while the form loads is already answered.
        Answer_Timer.Start()
        F = Open_Form()
        ' The menus that save first need a valid pharmacy.
        If F.Why_OK_Not_Enabled.Visible Then
            ' The name is added first when missing, because SelectedItem only takes a value the
            ' combo box already lists.
            If Not F.Pharmacist.Items.Contains("Jane Doe") Then F.Pharmacist.Items.Add("Jane Doe")
            F.Pharmacist.SelectedItem = "Jane Doe"
            F.Dflt_ph_name.Text = "Test Pharmacy" : F.Dflt_Ph_Adr1.Text = "1 Main St" : F.Dflt_ph_City.Text = "Springfield"
            F.Dflt_Ph_State.SelectedItem = "IL - Illinois" : F.Dflt_ph_Zip.Text = "62701" : F.Dflt_Ph_Phone.Text = "2175550100"
            F.Dflt_Ph_Email.Text = "rx@pharmacy.com" : F.Pharm_NPI.Text = "1234567890" : F.Dflt_ph_DEA.Text = "AB1234563"
        End If
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. The timer is stopped first, so no queued answer acts on
    ''' forms that are closing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Answer_Timer.Stop()
        F.Close()
        ' Clearing the My.Forms default instance makes the next access create a fresh Form1 rather
        ' than reuse the closed one.
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        For Each Item In Saved.Keys
            ' If(…, "") turns an item that had no row (Nothing) into an empty string.
            Dim Row As String = If(Saved(Item), "").ToString
            ' Substring(0, 1) is the keep flag and Substring(1) the value, the reverse of how the
            ' constructor joined them.
            If Row.Length > 0 Then Set_Cmn(Item, Row.Substring(1), Row.Substring(0, 1)) Else Sql("DELETE FROM CMN_CONFIG WHERE ITEM = @VALUE", Item)
        Next
        ' The statements have no parameter, so the empty value bound to @VALUE is never read.
        For Each Cmd In Admin_Rows
            Sql(Cmd, "", "DISPSECU")
        Next
        ' Checked last, so all cleanup has run before a test fails for dialogs the timer had to
        ' close.
        Assert.Empty(Unexpected)
    End Sub

    ''' <summary>
    ''' Closing and opening again makes the form's load read the database state the test just
    ''' arranged.
    ''' </summary>
    Private Function Reopen() As Form1
        F.Close()
        F = Open_Form()
        Return F
    End Function

    ''' <summary>This workstation's setting (LCL_CONFIG in the local store), as Change_Config_For_View reads it.</summary>
    Private Shared Function Local_Value(Item As String, Column As String) As String
        ' OpenConnection2 fills Conn by reference, and the assert stops the test if the store
        ' cannot be opened.
        Dim Conn As SQLiteConnection = Nothing
        Assert.True(Common_Module.Common.OpenConnection2(Conn, Common_Module.Common.Config_DataBase, True, True))
        Using Cmd As SQLiteCommand = Conn.CreateCommand
            ' Only the item is a parameter. The column name is spliced into the text, so callers
            ' pass fixed column names.
            Cmd.CommandText = "SELECT " & Column & " FROM LCL_CONFIG WHERE ITEM = @ITEM"
            Cmd.Parameters.AddWithValue("@ITEM", Item)
            ' ExecuteScalar gives Nothing when no row matches, and Convert.ToString turns that and
            ' DBNull into "", so a missing setting reads as an empty string.
            Local_Value = "" & Convert.ToString(Cmd.ExecuteScalar)
        End Using
        Conn.Close()
    End Function

    ''' <summary>Runs Text on the local store (LCL_CONFIG's database).</summary>
    Private Shared Sub Local_Sql(Text As String)
        ' Used to create and drop a trigger, which takes no parameters, so the text runs as given.
        Dim Conn As SQLiteConnection = Nothing
        Assert.True(Common_Module.Common.OpenConnection2(Conn, Common_Module.Common.Local_Config_DataBase, True, True))
        Using Cmd As New SQLiteCommand(Text, Conn)
            Cmd.ExecuteNonQuery()
        End Using
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Answers are tried in the order they were added, and each is removed once it acts. Two
    ''' answers for the same dialog therefore act on its first and second appearances in turn.
    ''' </summary>
    Private Sub Answer(Fits As Func(Of Form, Boolean), Act As Action(Of Form))
        Answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Fits, Act))
    End Sub

    Private Sub Answer(Of T As Form)(Act As Action(Of T))
        ' Matches by the dialog's type and hands the answer the dialog already cast to that type.
        Answer(Function(Fr) TypeOf Fr Is T, Sub(Fr) Act(DirectCast(Fr, T)))
    End Sub

    ''' <summary>A message box whose text holds Part, answered with Button.</summary>
    Private Sub Message(Part As String, Optional Button As String = "OK")
        ' Message_Of gives "" for any form that is not a message box, so a non-empty Part never
        ' matches an ordinary dialog.
        Answer(Function(Fr) Message_Of(Fr).Contains(Part), Sub(Fr) Click(Fr, Button))
    End Sub

    ''' <summary>The Secure_Access gate passed by the security administrator.</summary>
    Private Sub Secure()
        ' Each call covers one appearance of the gate. A menu that opens Secure_Access twice needs
        ' two calls.
        Answer(Of Secure_Access)(Sub(D)
                                     D.User_Id.Text = Admin_Id : D.Password.Text = Admin_Pw
                                     D.OK_Button.PerformClick()
                                 End Sub)
    End Sub

    ''' <summary>An InputBox (titled Title) answered with Text.</summary>
    Private Sub Input(Title As String, Text As String)
        ' The title must match exactly. The first TextBox in All_Controls' depth-first order
        ' receives the text.
        Answer(Function(Fr) Fr.Text = Title, Sub(Fr)
                                                 All_Controls(Fr).OfType(Of TextBox).First.Text = Text
                                                 Click(Fr, "OK")
                                             End Sub)
    End Sub

    ''' <summary>
    ''' Unanswered and Unanswered_Since record the top dialog no answer matched and when it first
    ''' appeared. Acting is true between queuing an answer and the start of its run, so a tick in
    ''' between does not dispatch a second answer.
    ''' </summary>
    Private Unanswered As Form, Unanswered_Since As Date, Acting As Boolean
    ''' <summary>The dialogs whose answer is still at work (it may wait on the dialog, as for a reply from a stand-in).</summary>
    Private ReadOnly Answering As New List(Of Form)
    ''' <summary>
    ''' Title and message of each dialog closed on timeout; Dispose asserts that none were closed.
    ''' </summary>
    Private ReadOnly Unexpected As New List(Of String)

    Private Sub Answer_Timer_Tick(sender As Object, e As EventArgs) Handles Answer_Timer.Tick
        ' The top dialog is taken as the last open form that is both modal and visible.
        Dim Top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Fr) Fr.Modal AndAlso Fr.Visible)
        ' Nothing is done while no modal dialog is up, or while an answer is queued but has not
        ' started.
        If Top Is Nothing OrElse Acting Then Exit Sub
        For Each A In Answers
            If A.Key(Top) Then
                ' Removing from Answers inside the For Each is sound only because Exit Sub follows
                ' at once, before the enumeration resumes.
                Answers.Remove(A)
                Unanswered = Nothing
                ' Run from the dialog's own message loop, not inside this tick: Mono does not tick a
                ' timer again while its handler runs, and the answer may open the next dialog.
                Acting = True
                ' BeginInvoke posts the answer to the dialog's message queue, so it runs after
                ' this tick returns, under the dialog's own modal loop.
                Top.BeginInvoke(New Action(Sub()
                                               Acting = False
                                               ' The dialog stays in Answering while the answer
                                               ' runs. Answers that call Pump_Until let ticks run
                                               ' meanwhile, and this keeps those ticks from timing
                                               ' the dialog out.
                                               Answering.Add(Top)
                                               A.Value.Invoke(Top)
                                               Answering.Remove(Top)
                                           End Sub))
                Exit Sub
            End If
        Next
        ' A dialog no answer fits (nor works on) is closed after a while, so that the test fails instead of waiting.
        If Top IsNot Unanswered OrElse Answering.Contains(Top) Then
            Unanswered = Top : Unanswered_Since = Now
        ElseIf Now > Unanswered_Since.AddSeconds(8) Then
            ' The message text is recorded before Close, so Dispose's failure shows which dialog
            ' was not expected.
            Unexpected.Add(Top.Text & " " & Message_Of(Top))
            Top.Close()
        End If
    End Sub

    ''' <summary>A click on a button of a page not shown (the user shows its page first).</summary>
    Private Shared Sub Press(B As Button)
        ' Button.PerformClick does nothing unless the button can be selected, which a button on a
        ' hidden tab page cannot be. Calling the protected OnClick by reflection raises Click
        ' regardless.
        B.GetType.GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(B, {EventArgs.Empty})
    End Sub

    ''' <summary>The text of a message box (Mono's MessageBoxForm keeps it in msgbox_text).</summary>
    Private Shared Function Message_Of(Fr As Form) As String
        ' The field is looked up on the form's runtime type. On any other form it is absent, and
        ' the function returns "".
        Dim Fld As FieldInfo = Fr.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' CStr of a Nothing field value is Nothing, and "" & Nothing gives "".
        Return If(Fld Is Nothing, "", "" & CStr(Fld.GetValue(Fr)))
    End Function

    Private Shared Sub Click(Fr As Form, Text As String)
        ' Mnemonic ampersands are stripped, so "&Yes" matches "Yes". First throws when no button
        ' fits, which ends the answer with an exception.
        All_Controls(Fr).OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = Text).PerformClick()
    End Sub

    Private Shared Function All_Controls(C As Control) As IEnumerable(Of Control)
        ' Recursive and depth-first: each control comes before its own children, so every nested
        ' control is reached.
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All_Controls(X)))
    End Function

    ''' <summary>
    ''' Returns quietly when the limit passes. Callers assert on the state they waited for, and that
    ''' assert reports the timeout.
    ''' </summary>
    Private Shared Sub Pump_Until(Done As Func(Of Boolean), Optional Seconds As Integer = 60)
        Dim Limit As Date = Now.AddSeconds(Seconds)
        While Not Done() AndAlso Now < Limit
            ' DoEvents keeps the UI thread processing, so timer ticks, BackgroundWorker
            ' completions and dialog updates happen while the caller waits.
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>The request file's lines, each decrypted as DispBatch reads it.</summary>
    Private Shared Function Request_Lines(Name As String) As List(Of String)
        ' DataDir is joined with a backslash, as the program writes its request files.
        Dim Path As String = Global.Common.SQL_Cls.DataDir & "\" & Name
        ' Each line is decrypted on its own, so Lines(0) is the first request line in plain text.
        Request_Lines = File.ReadAllLines(Path).Select(Function(L) Common_Module.Cmn_NonSQL.AES_Decrypt(L)).ToList
        ' The file is deleted after reading, so a second request under the same name is read
        ' alone, as the tray test does.
        File.Delete(Path)
    End Function

    ''' <summary>The mail the stand-in received since Since, holding Part.</summary>
    Private Shared Function Mail_With(Part As String, Since As Date) As String
        ' The mail folder sits four directories above the test binaries.
        Dim Dir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.run/mail"))
        Dim Found As String = Nothing
        Pump_Until(Function()
                       ' Only files written at or after Since are read, and the first whose text
                       ' contains Part is taken. Pumping for up to 60 seconds allows the mail to
                       ' arrive late; Nothing comes back when none shows up.
                       Found = Directory.GetFiles(Dir, "*.eml").Where(Function(P) File.GetLastWriteTime(P) >= Since).
                           Select(Function(P) File.ReadAllText(P)).FirstOrDefault(Function(T) T.Contains(Part))
                       Return Found IsNot Nothing
                   End Function)
        Return Found
    End Function

    <Fact>
    Public Sub Configuration_Manager_Copies_The_Default_Configuration_And_Deletes_The_Copy()
        ' The name carries the time to the hundredth of a second, so repeated runs do not find an
        ' earlier configuration with the same name.
        Dim Name As String = "Cfg" & Now.ToString("HHmmssff")
        Dim Copied, Original As Long
        ' Answers run in order: New opens the name input and then the confirmation. The second
        ' Config_Mgr answer acts on the same dialog once those close, because the first answer was
        ' already removed.
        Answer(Of Config_Mgr)(Sub(D) D.New_Facility_Btn.PerformClick())
        Input("New Configuration", Name)
        Message("New Config Created")
        Answer(Of Config_Mgr)(Sub(D)
                                  ' Both counts are read inside the answer, while the copy exists
                                  ' and before Delete_Cfg removes it.
                                  Dim No = Sql("SELECT CONFIG_NO FROM CFG_MGR WHERE NAME = @VALUE", Name)
                                  Copied = CLng(Sql("SELECT COUNT(*) FROM CONFIG WHERE CONFIG_NO = " & No))
                                  Original = CLng(Sql("SELECT COUNT(*) FROM CONFIG WHERE CONFIG_NO = (SELECT CONFIG_NO FROM CFG_MGR WHERE DFLT_CFG = 'Y')"))
                                  ' The list is found by name and held as Object, so SelectedItem
                                  ' is set late-bound without naming the control's type.
                                  Dim List As Object = All_Controls(D).First(Function(C) C.Name = "Cfg_List") : List.SelectedItem = Name
                                  D.Delete_Cfg.PerformClick()
                              End Sub)
        Message("Are you sure", "Yes")
        Message("Configuration Deleted")
        Answer(Of Config_Mgr)(Sub(D) D.Cancel_Button.PerformClick())
        ' PerformClick returns only after the modal dialog closes. All the queued answers run
        ' inside this call, through the timer.
        F.ManageConfigurationsToolStripMenuItem.PerformClick()
        ' An empty list proves every expected dialog appeared and was answered.
        Assert.Empty(Answers)
        Assert.True(Copied > 0)
        ' The copy must have as many CONFIG rows as the default configuration it was made from.
        Assert.Equal(Original, Copied)
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM CFG_MGR WHERE NAME = @VALUE", Name))
    End Sub

    <Fact>
    Public Sub Security_Center_Creates_A_User_In_DISPSECU()
        Dim Id As String = "NU" & Now.ToString("HHmmssff")
        ' The security menu asks for a login first, then opens the security center; the answers
        ' are queued in that order.
        Answer(Of LoginForm1)(Sub(L)
                                  L.UsernameTextBox.Text = Admin_Id : L.PasswordTextBox.Text = Admin_Pw
                                  L.OK.PerformClick()
                              End Sub)
        Answer(Of SecurityCenter)(Sub(S)
                                      S.Userid2_TB.Text = Id : S.UserName_TB.Text = "New Clerk" : S.Email_TB.Text = "clerk@example.com"
                                      ' Press is used because the create button sits on a page the
                                      ' dialog is not showing.
                                      Press(S.Create_User_Btn)
                                      S.Close_Btn.PerformClick()
                                  End Sub)
        F.Security_Menu.PerformClick()
        ' The count is read before the user is deleted. Asserting afterwards ensures the row is
        ' removed even when the count is wrong.
        Dim Rows = Sql("SELECT COUNT(*) FROM USERS WHERE LOGON_USER_ID = @VALUE AND USER_NAME = 'New Clerk'", Id, "DISPSECU")
        Sql("DELETE FROM USERS WHERE LOGON_USER_ID = @VALUE", Id, "DISPSECU")
        Assert.Empty(Answers)
        Assert.Equal(1L, Rows)
    End Sub

    <Fact>
    Public Sub New_Intake_Time_Set_Is_Saved_In_INT_TIMES_And_Removed()
        ' A seconds-based name keeps this set apart from sets left by other runs.
        Dim Name As String = "Shift " & Now.ToString("HHmmss")
        Answer(Of Int_Time)(Sub(D)
                                D.Int_Name.Text = Name
                                ' The first intake slot starts at 7:00, which the form is expected
                                ' to show as "07:00" in AM_Start.
                                D.Start_Time(0).Value = Today.AddHours(7)
                                D.Short_Desc(0).Text = "Br" : D.Long_Desc(0).Text = "Breakfast"
                                D.OK_Button.PerformClick()
                            End Sub)
        Press(F.New_Intake_Button)
        Assert.Equal(Name, F.Intake_Name.Text)
        Assert.Equal("07:00", F.AM_Start.Text)
        ' The INTAKE NAME row's VALUEINT is the set's index, and every row of the set carries the
        ' same index. If Index is 4, the set's AM LONG row is the one with VALUEINT 4.
        Dim Index = Sql("SELECT VALUEINT FROM INT_TIMES WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = @VALUE", Name)
        Assert.Equal("Breakfast", Sql("SELECT VALUECHAR FROM INT_TIMES WHERE ITEM = 'AM LONG' AND VALUEINT = " & Index))
        ' Queued before Press, because the confirmation opens inside the Remove_Intake click.
        Message("permanently Remove", "Yes")
        Press(F.Remove_Intake)
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM INT_TIMES WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = @VALUE", Name))
    End Sub

    <Fact>
    Public Sub A_Fresh_Database_Gets_The_Zentaza_Intake_Set_When_The_Form_Opens()
        ' Every INT_TIMES row is copied before the table is emptied, so the Finally block can lay
        ' the pharmacy's sets back unchanged.
        Dim Rows As New List(Of String())
        Dim Conn As MySqlConnection = Nothing
        Assert.True(Common_Module.Common.OpenConnection2(Conn, "DISPCFG", False, False))
        Using Cmd As New MySqlCommand("SELECT ITEM, VALUECHAR, VALUEINT FROM INT_TIMES", Conn), R = Cmd.ExecuteReader
            While R.Read : Rows.Add({R.GetString(0), R.GetString(1), R.GetInt32(2).ToString}) : End While
        End Using
        Conn.Close()
        ' An empty table makes the reopened form lay the Zentaza set and show the reset message
        ' queued next.
        Sql("DELETE FROM INT_TIMES")
        Message("Intake Time Reset")
        Try
            Reopen()
            Assert.Empty(Answers)
            Assert.Equal("Zentaza", F.Intake_Name.Text)
            Assert.Equal("Morning", F.AM_LD.Text)
            ' Only the rows laid under index 0 are counted, which is where the fresh set is
            ' expected to go.
            Assert.Equal(23L, Sql("SELECT COUNT(*) FROM INT_TIMES WHERE VALUEINT = 0"))
        Finally
            Sql("DELETE FROM INT_TIMES")
            For Each R In Rows
                ' ITEM and VALUEINT are spliced into the text; only VALUECHAR is bound as a
                ' parameter.
                Sql("INSERT INTO INT_TIMES (ITEM, VALUECHAR, VALUEINT) VALUES ('" & R(0) & "', @VALUE, " & R(2) & ")", R(1))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Tray_Validation_Writes_The_Tray_Request_For_DispBatch()
        ' A tray selection is needed, because the request line carries the selected tray's text.
        F.Days8_Blue_Tray.SelectedIndex = 1
        Press(F.Validate_8_day_Blue)
        Dim Lines = Request_Lines("DSPREPRINT.TXT")
        Assert.Equal("P", Lines(0))
        ' The request is two lines: "P", then "T TRAYS-" followed by the tray text, the tray kind
        ' and the paper size, joined by "##".
        Assert.Equal("T TRAYS-" & F.Days8_Blue_Tray.Text & "##8 Day Blue##Letter", Lines(1))
        ' Request_Lines deleted the first file, so this read sees only the 7-day request.
        F.Prn_Tray1.SelectedIndex = 0
        Press(F.Validate_7_day_White)
        Assert.Equal("T TRAYS-" & F.Prn_Tray1.Text & "##7 Day White##Letter", Request_Lines("DSPREPRINT.TXT")(1))
    End Sub

    <Fact>
    Public Sub Offsets_Validation_Requests_A_Preview_And_Puts_The_Settings_Back_When_It_Closes()
        Dim Flag As String = Global.Common.SQL_Cls.DataDir & "\PREVIEW_ON.TXT"
        ' The workstation's preview setting before the click. After the preview closes, the
        ' setting must come back to this value.
        Dim Before As String = Local_Value("PRT PREVIEW", "VALUEINT")
        Press(F.Validate_OffSets)
        ' The third line of the preview request names the offsets job.
        Assert.Equal("T OFFSETS", Request_Lines("CFGPREVIEW.TXT")(2))
        Assert.True(Zentaza.My.MyProject.Forms.Generate_Preview.Visible)
        ' While the preview is pending, the setting reads 1.
        Assert.Equal("1", Local_Value("PRT PREVIEW", "VALUEINT"))
        ' DispBatch shows the preview (PREVIEW_ON.TXT), then the user closes it.
        File.WriteAllText(Flag, "")
        ' Writing PREVIEW_ON.TXT is expected to start the form's Timer1 and hide Generate_Preview.
        Pump_Until(Function() F.Timer1.Enabled)
        Assert.False(Zentaza.My.MyProject.Forms.Generate_Preview.Visible)
        File.Delete(Flag)
        ' Deleting the flag is expected to stop Timer1, and stopping it puts the preview setting
        ' back.
        Pump_Until(Function() Not F.Timer1.Enabled)
        Assert.Equal(Before, Local_Value("PRT PREVIEW", "VALUEINT"))
    End Sub

    <Fact>
    Public Sub Backup_History_Lists_The_Backups_With_Their_Details()
        Dim Msg As String = "Backup test " & Now.ToString("HHmmssff")
        ' A fixed timestamp later than any real backup makes this the entry the form shows. The
        ' Finally block deletes by the same timestamp.
        Sql("INSERT INTO HIST_BACKUP (TSTAMP, MSG) VALUES ('2099-01-01 10:00:00', @VALUE)", Msg, "ZENTAZAHIST")
        Sql("INSERT INTO HIST_BACKUP_DETAIL (TSTAMP, MSG) VALUES ('2099-01-01 10:00:00', @VALUE)", "DISPCFG copied", "ZENTAZAHIST")
        Try
            Reopen()
            Assert.Equal(Msg, F.Backup_HIstory.Text)
            ' The detail button is expected to show the detail row's text in a message box.
            Message("DISPCFG copied")
            Press(F.History_Details)
            Assert.Empty(Answers)
        Finally
            Sql("DELETE FROM HIST_BACKUP WHERE TSTAMP = '2099-01-01 10:00:00'", "", "ZENTAZAHIST")
            Sql("DELETE FROM HIST_BACKUP_DETAIL WHERE TSTAMP = '2099-01-01 10:00:00'", "", "ZENTAZAHIST")
        End Try
    End Sub

    <Fact>
    Public Sub Enabling_Pill_Photos_Without_Photos_Starts_The_Pill_Photos_Updater()
        ' The check only means something when no photos are stored. With photos already present,
        ' the test returns and counts as passed.
        If CLng(Sql("SELECT COUNT(*) FROM PILL_PHOTOS", "", Common_Module.Common.Pill_Photo_DataBase)) > 0 Then Return ' photos already there: no download asked
        ' Process ids running before the change, so only an updater started by this test is
        ' counted.
        Dim Before = Started("Pill_Photos_Updater")
        Message("Pill Photos will be downloaded")
        ' Setting Checked raises the form's change handler, which shows the download message and
        ' starts the updater.
        F.Use_Pill_Photos.Checked = True
        Assert.Empty(Answers)
        Dim Updater As New List(Of Integer)
        Pump_Until(Function()
                       Updater = Started("Pill_Photos_Updater").Except(Before).ToList
                       Return Updater.Count > 0
                   End Function, 10)
        For Each Id In Updater
            ' The updater is killed so it does not keep running after the test.
            Process.GetProcessById(Id).Kill()
        Next
        Assert.NotEmpty(Updater)
    End Sub

    <Fact>
    Public Sub The_eMAR_Facility_Code_Is_Mailed()
        ' One second earlier than now, so a mail written within the same second still passes the
        ' last-write-time filter in Mail_With.
        Dim Since As Date = Now.AddSeconds(-1)
        F.TabControl1.SelectedIndex = 5
        ' A code unique to this run lets Mail_With pick out this test's mail.
        F.LTC_Code.Text = "EMAR-" & Now.ToString("HHmmssff")
        Input("Return email", "nurse@facility.test")
        Press(F.eMail_LTC_Guid_Btn)
        Dim Mail As String = Mail_With(F.LTC_Code.Text, Since)
        Assert.NotNull(Mail)
        Assert.Contains("eMAR Facility Code", Mail)
        Assert.Contains("nurse@facility.test", Mail)
    End Sub

    <Fact>
    Public Sub Communication_Method_Test_Reaches_The_Vendor_Stand_In_And_Sets_The_Method()
        ' The stored method is read first and written back at the end, because the test leaves the
        ' dialog's choice saved.
        Dim Before As String = Local_Value("COMM METHOD", "VALUECHAR")
        Dim Result As String = "", Socket As String = ""
        Answer(Of Comm_Method)(Sub(D)
                                   D.Try_Ngrok.PerformClick()
                                   ' The result text fills in when the connection test finishes.
                                   ' Pump_Until keeps the dialog running meanwhile, and Answering
                                   ' keeps the timer from closing it.
                                   Pump_Until(Function() D.Ngrok_Result.Text.Length > 0)
                                   Result = D.Ngrok_Result.Text
                                   ' Set_NGrok is pressed only when it is visible after the test,
                                   ' which is what makes the method stored below.
                                   If D.Set_NGrok.Visible Then D.Set_NGrok.PerformClick()
                                   D.Try_Socket.PerformClick()
                                   Pump_Until(Function() D.Socket_Result.Text.Length > 0)
                                   Socket = D.Socket_Result.Text
                                   ' Button5 closes the dialog, which lets the menu click below
                                   ' return.
                                   D.Button5.PerformClick()
                               End Sub)
        F.SwitchWebServiceProviderToolStripMenuItem.PerformClick()
        Assert.StartsWith("Valid Connection", Result)
        Assert.StartsWith("Valid Socket Connection", Socket)
        Assert.Equal("WG", Local_Value("COMM METHOD", "VALUECHAR"))
        Common_Module.Common.Save_Local_Config_Element("COMM METHOD", Before, 0, "Y")
    End Sub

    <Fact>
    Public Sub Static_Workstation_Id_Is_Set_By_A_Security_Administrator_Kept_And_Mailed_To_Support()
        Dim Since As Date = Now.AddSeconds(-1)
        Dim Id As String = ""
        ' The stored id before the test. When it was empty, the new id is cleared again at the
        ' end.
        Dim Kept As String = Local_Value("STATIC WS_ID", "VALUECHAR")
        ' The clerk is refused; the administrator then signs in the same dialog.
        Answer(Of Secure_Access)(Sub(D)
                                     D.User_Id.Text = "CLERK19" : D.Password.Text = Admin_Pw
                                     D.OK_Button.PerformClick()
                                 End Sub)
        Message("You are not authorized to this function.")
        Secure()
        Answer(Of Static_WSID)(Sub(D)
                                   ' The id is read as generated, before Send_Mail asks for the
                                   ' return address.
                                   Id = D.WS_ID.Text
                                   D.Send_Mail.PerformClick()
                               End Sub)
        Input("Return email", "owner@pharmacy.test")
        Answer(Of Static_WSID)(Sub(D)
                                   ' Send_Mail is waited on until enabled again, the dialog's sign
                                   ' that sending is over, before OK closes it.
                                   Pump_Until(Function() D.Send_Mail.Enabled)
                                   D.OK_Button.PerformClick()
                               End Sub)
        F.SetStaticWorkStationIDToolStripMenuItem.PerformClick()
        ' Opened again in the same session it shows the id just saved, and LCL_CONFIG keeps it.
        Dim Again As String = ""
        ' The second opening passes the gate again and only reads the id the dialog shows.
        Secure()
        Answer(Of Static_WSID)(Sub(D)
                                   Again = D.WS_ID.Text
                                   D.OK_Button.PerformClick()
                               End Sub)
        F.SetStaticWorkStationIDToolStripMenuItem.PerformClick()
        ' The gate owns the refusal's message box: both are disposed now, not finalized at unload (Mono's finalizer then lays out freed fonts).
        Zentaza.My.MyProject.Forms.Secure_Access = Nothing
        Dim Stored As String = Local_Value("STATIC WS_ID", "VALUECHAR")
        ' Both the stored element and the in-memory GUID are cleared, so a later test does not see
        ' this id.
        If Kept = "" Then Common_Module.Common.Save_Local_Config_Element("STATIC WS_ID", "", 0, "Y") : Common_Module.Config.Common.Static_Machine_GUID = ""
        Assert.Empty(Answers)
        ' The generated id is expected to be 32 characters long.
        Assert.Equal(32, Id.Length)
        Assert.Equal(Id, Again)
        Assert.Equal(Id, Stored)
        Dim Mail As String = Mail_With(Id, Since)
        Assert.NotNull(Mail)
        Assert.Contains("owner@pharmacy.test", Mail)
    End Sub

    <Fact>
    Public Sub New_Language_Is_Translated_By_The_Stand_In_And_Saved()
        Dim Lang As String = ""
        ' Queued before Press, because the validation call reports back in a message box.
        Message("Valid Call")
        Press(F.Validate_Yandex)
        Answer(Of New_Language)(Sub(D)
                                    ' The second language in the list is chosen; its text names
                                    ' the new grid row.
                                    D.Lang.SelectedIndex = 1
                                    Lang = D.Lang.Text
                                    ' Terms the TRANSLATE table does not hold are typed in.
                                    For Each Box In {D.AM, D.PM, D.SP, D.HS, D.PRN, D.unused}
                                        ' Only empty boxes are filled, so translated terms stay as
                                        ' the dialog set them.
                                        If Box.Text.Trim.Length = 0 Then Box.Text = Box.Name & " " & Lang
                                    Next
                                    D.OK_Button.PerformClick()
                                End Sub)
        Press(F.Add_Language)
        Assert.Empty(Answers)
        ' The grid row is found by the language in cell 1. Its cell 0 begins the saved LANGUAGE
        ' value, followed by a colon.
        Dim Row = F.DGV_Language.Rows.Cast(Of DataGridViewRow).First(Function(R) "" & R.Cells(1).Value = Lang)
        Main_Module.Save_Config()
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM = 'LANGUAGE' AND VALUECHAR LIKE @VALUE", Row.Cells(0).Value & ":%"))
        ' Removing the row and saving again takes the language back out of CMN_CONFIG.
        F.DGV_Language.Rows.Remove(Row)
        Main_Module.Save_Config()
    End Sub

    <Fact>
    Public Sub New_Colour_Set_Is_Saved()
        Dim Name As String = "Colours " & Now.ToString("HHmmss")
        ' The installer lays the Zentaza colour set; the dialog starts on it.
        If Common_Module.Config.Common.Color_Sets.Count = 0 Then
            Common_Module.Common.Create_Default_Color_Set()
            Reopen()
        End If
        Answer(Of Color_Sel)(Sub(D)
                                 D.New_Set_Name.Text = Name
                                 ' The new set is created under the typed name, then OK closes the
                                 ' dialog. Save_Config below writes it to CMN_CONFIG.
                                 D.New_Color_Set.PerformClick()
                                 D.OK_Button.PerformClick()
                             End Sub)
        Press(F.Color_Select)
        Main_Module.Save_Config()
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM = 'COLOR SET NAME' AND VALUECHAR = @VALUE", Name))
        Answer(Of Color_Sel)(Sub(D)
                                 ' The second opening selects the new set by name and deletes it,
                                 ' and the next save removes its row.
                                 D.ColSet_NAme.SelectedItem = Name
                                 D.Delete_Set.PerformClick()
                                 D.OK_Button.PerformClick()
                             End Sub)
        Press(F.Color_Select)
        Main_Module.Save_Config()
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM = 'COLOR SET NAME' AND VALUECHAR = @VALUE", Name))
    End Sub

    <Fact>
    Public Sub Protected_Menu_Items_Save_Credentials_And_Multi_User_And_Unlock_The_Extract_Fields()
        ' Each protected item opens the gate, so a Secure answer is queued before every click.
        Secure()
        Answer(Of New_Creds)(Sub(D)
                                 D.Mail_Userid.Text = "sender@pharmacy.example" : D.Mail_Password.Text = "MailPw19"
                                 D.OK_Button.PerformClick()
                             End Sub)
        F.ManualCredentialsToolStripMenuItem.PerformClick()
        Secure()
        Answer(Of MultiUser)(Sub(D)
                                 ' The kind and path are stored as one value, "DIRECTORY|/tmp|",
                                 ' the form checked below.
                                 D.Multi_Kind.SelectedItem = "DIRECTORY" : D.Multi_Path.Text = "/tmp"
                                 D.OK_Button.PerformClick()
                             End Sub)
        F.MultiUserToolStripMenuItem.PerformClick()
        Secure()
        ' The extract item opens no dialog past the gate. Its effect is read from the fields it
        ' enables.
        F.ManualExtractFileToolStripMenuItem.PerformClick()
        ' The checked state is read before the click, so the toggle is proven by its change.
        Dim Prod As Boolean = F.ProdMode_MenuItem.Checked
        Secure()
        F.ProdMode_MenuItem.PerformClick()
        Assert.Empty(Answers)
        Assert.Equal("sender@pharmacy.example", Sql("SELECT VALUECHAR FROM CMN_CONFIG WHERE ITEM = 'MAIL_USERID'"))
        Assert.Equal("DIRECTORY|/tmp|", Sql("SELECT VALUECHAR FROM CMN_CONFIG WHERE ITEM = 'MULTI USER'"))
        Assert.True(F.ExtractFileName.Enabled AndAlso F.Comm_Folder.Enabled AndAlso F.Backup_Folder.Enabled)
        Assert.NotEqual(Prod, F.ProdMode_MenuItem.Checked)
    End Sub

    <Fact>
    Public Sub Restore_Item_Starts_DispRestore_And_Adjust_Custom_Set_Starts_Custom_Set_Maker()
        ' Each pair holds a menu item and the name of the program it is expected to start.
        For Each Run In {New With {.Item = F.RestoreIndividualBackupToolStripMenuItem, .Exe = "DispRestore"},
                         New With {.Item = F.AdjustCustomSetToolStripMenuItem, .Exe = "Custom_Set_Maker"}}
            Dim Before = Started(Run.Exe)
            Dim Program As New List(Of Integer)
            Secure()
            ' The dialog waits for the program (its thread is held): it is ended from here as the user would close it.
            Dim Killer As New Threading.Thread(Sub()
                                                   Dim Limit As Date = Now.AddSeconds(20)
                                                   While Program.Count = 0 AndAlso Now < Limit
                                                       Threading.Thread.Sleep(300)
                                                       Program = Started(Run.Exe).Except(Before).ToList
                                                   End While
                                                   Threading.Thread.Sleep(1500)
                                                   For Each Id In Program
                                                       Process.GetProcessById(Id).Kill()
                                                   Next
                                               End Sub)
            Killer.Start()
            Run.Item.PerformClick()
            ' Join ensures Program holds the killer thread's final list before it is asserted.
            Killer.Join()
            Assert.NotEmpty(Program)
        Next
        Assert.Empty(Answers)
    End Sub

    <Fact>
    Public Sub Pharmacists_And_Field_Titles_Are_Edited_In_Their_Dialogs_And_Saved()
        Dim Name As String = "Pharm " & Now.ToString("HHmmss")
        Answer(Of Pharmacist_Dlg)(Sub(D)
                                      D.Pharmacist_Name.Text = Name
                                      D.Add_Btn.PerformClick()
                                      D.OK_Button.PerformClick()
                                  End Sub)
        ' Button1 opens the pharmacist dialog answered above; Press is used because its page is
        ' not shown.
        Press(F.Button1)
        Dim Title As String = "Resident " & Now.ToString("ss")
        Dim Field As String = ""
        Answer(Of Hdr_Titles)(Sub(D)
                                  ' The field name of the first row is kept, to find the same
                                  ' title after the reopen.
                                  Field = "" & D.Titles_DGV.Rows(0).Cells(0).Value
                                  D.Titles_DGV.Rows(0).Cells("Label_Title").Value = Title
                                  D.OK_Button.PerformClick()
                              End Sub)
        Press(F.Hdr_Titles_Btn)
        Assert.Empty(Answers)
        ' Saving and reopening proves both edits were stored, not just held by the open form.
        Main_Module.Save_Config()
        Reopen()
        Assert.Contains(Name, F.Pharmacist.Items.Cast(Of String))
        Assert.Equal(Title, Common_Module.Config.Std.Field_Titles.First(Function(T) T.Field_Name = Field).Label_Title)
        ' The pharmacist is removed and the configuration saved again, so the test leaves no added
        ' name behind.
        F.Pharmacist.Items.Remove(Name)
        Main_Module.Save_Config()
    End Sub

    <Fact>
    Public Sub Customizer_Lists_The_Vendor_Sets_At_Every_Open_And_Applies_One()
        Dim Www As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.run/www/Customization"))
        Dim Name As String = "Test Pharmacy, Springfield, IL"
        Directory.CreateDirectory(Www)
        ' The list file holds one line per set: the set's name, then its file, separated by a
        ' comma.
        File.WriteAllText(Path.Combine(Www, "CustomList.txt"), Name & ",TestSet19.txt" & vbLf)
        File.WriteAllText(Path.Combine(Www, "TestSet19.txt"), "(0,""TOP"",""FILE_ID"",""Barcode"",""Arial"",""Regular"",10,5,5,100,""LEFT"","""")" & vbLf)
        Try
            Dim Listed As New List(Of String)
            ' The dialog is opened three times, and each time it must list the set again.
            For Each Open In {1, 2, 3}
                Answer(Of Customizer_Loader)(Sub(D)
                                                 ' Select_Button shows once the list has loaded, so
                                                 ' the items are read only after that.
                                                 Pump_Until(Function() D.Select_Button.Visible)
                                                 Listed.Add(String.Join("|", D.Custom_Selection.Items.Cast(Of String)))
                                                 ' Only the first opening applies the set; the other
                                                 ' two just close the dialog.
                                                 If Open = 1 Then D.Select_Button.PerformClick() : D.Button1.PerformClick() Else D.Close()
                                             End Sub)
                F.Customizer_MenuItem.PerformClick()
            Next
            Assert.Empty(Answers)
            Assert.Equal({Name, Name, Name}, Listed)
            Assert.True(Common_Module.Customizer)
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM CUSTOMSET WHERE SET_NO = (SELECT SET_NO FROM SETS WHERE SET_NAME = @VALUE) AND INFO = 'FILE_ID'", Name, "DISPCUST"))
        Finally
            Sql("DELETE FROM CUSTOMSET WHERE SET_NO = (SELECT SET_NO FROM SETS WHERE SET_NAME = @VALUE)", Name, "DISPCUST")
            Sql("DELETE FROM SETS WHERE SET_NAME = @VALUE", Name, "DISPCUST")
            Directory.Delete(Www, True)
            ' The list and instruction files the loader copied into DataDir are deleted along with
            ' the folder.
            File.Delete(Global.Common.SQL_Cls.DataDir & "\CustomList.txt") : File.Delete(Global.Common.SQL_Cls.DataDir & "\CustomInstr.txt")
        End Try
    End Sub

    <Fact>
    Public Sub Intake_Icons_Are_Saved_In_CMN_CONFIG()
        ' Deleting the icon rows makes the dialog's OK insert fresh rows. The constructor saved
        ' the originals, and Dispose restores them.
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM LIKE 'ICON %'")
        Answer(Of Icon_Chooser)(Sub(D) D.OK_Button.PerformClick())
        Press(F.Choose_Icons)
        Assert.Empty(Answers)
        ' The four intake icons are expected with an empty value and KEEP 'Y', and the PRN icon
        ' with KEEP 'N'.
        Assert.Equal(4L, Sql("SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM IN ('ICON AM', 'ICON PM', 'ICON SP', 'ICON HS') AND VALUECHAR = '' AND KEEP = 'Y'"))
        Assert.Equal("N", Sql("SELECT KEEP FROM CMN_CONFIG WHERE ITEM = 'ICON PRN'"))
    End Sub

    <Fact>
    Public Sub Socket_Test_Runs_Its_Worker_Once_Per_Click()
        Dim Runs As Integer
        Answer(Of Comm_Method)(Sub(D)
                                   D.Try_Socket.PerformClick()
                                   Pump_Until(Function() D.Socket_Result.Text.Length > 0)
                                   ' The handlers DoWork runs (Mono's BackgroundWorker keeps them in its DoWork field).
                                   Runs = CType(GetType(System.ComponentModel.BackgroundWorker).GetField("DoWork", BindingFlags.NonPublic Or BindingFlags.Instance).
                                                GetValue(D.Thread_Socket), [Delegate]).GetInvocationList.Length
                                   D.Button5.PerformClick()
                               End Sub)
        F.SwitchWebServiceProviderToolStripMenuItem.PerformClick()
        Assert.Empty(Answers)
        Assert.Equal(1, Runs)
    End Sub

    <Fact>
    Public Sub Resetting_The_Zentaza_Intake_Set_Keeps_A_Renamed_Set()
        ' The pharmacy renamed the built-in set: the reset lays a new Zentaza set beside it.
        Sql("UPDATE INT_TIMES SET VALUECHAR = 'Clinic19' WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = 'Zentaza'")
        Try
            Message("Intake Time Reset")
            ' The reset handler is called directly, with no sender or event arguments.
            Common_Module.Reset_Zentaza_Int_Time_Click(Nothing, Nothing)
            Assert.Empty(Answers)
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM INT_TIMES WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = 'Clinic19'"))
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM INT_TIMES WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = 'Zentaza'"))
        Finally
            ' The subquery is wrapped in the derived table T, because MySQL refuses a DELETE whose
            ' subquery reads the table being deleted from.
            Sql("DELETE FROM INT_TIMES WHERE VALUEINT = (SELECT * FROM (SELECT VALUEINT FROM INT_TIMES WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = 'Zentaza') T)")
            ' The renamed set gets its Zentaza name back once the added set is gone.
            Sql("UPDATE INT_TIMES SET VALUECHAR = 'Zentaza' WHERE ITEM = 'INTAKE NAME' AND VALUECHAR = 'Clinic19'")
        End Try
    End Sub

    <Fact>
    Public Sub Replacing_A_Custom_Set_With_One_That_Fails_To_Load_Keeps_The_Old_Set()
        Dim Name As String = "Replaced Set 19"
        Dim Line As String = "(0,""TOP"",""FILE_ID"",""Barcode"",""Arial"",""Regular"",10,5,5,100,""LEFT"","""")"
        Sql("INSERT INTO SETS (SET_NO, SET_NAME) VALUES (9919, @VALUE)", Name, "DISPCUST")
        ' The same line is reused as SQL values: "(0," becomes "(9919," and the double quotes
        ' become single quotes.
        Sql("INSERT INTO CUSTOMSET (SET_NO,SECTION,INFO,FORMAT,FONTNAME,FONTSTYLE,FONTSIZE,LOC_X,LOC_Y,MAX_WIDTH,JUSTIFY,TEXT) VALUES " & Line.Replace("(0,", "(9919,").Replace("""", "'"), "", "DISPCUST")
        ' The new set's second line holds two values only, so the table refuses it.
        File.WriteAllText(Global.Common.SQL_Cls.DataDir & "\CustomInstr.txt", Line & vbLf & "(0,""TOP"")" & vbLf)
        Try
            ' Answering Yes to "already Exists" makes the loader replace the existing set.
            Message("already Exists", "Yes")
            Using D As New Customizer_Loader
                ' The load is expected to report failure, and the old set's one row and its name
                ' must both remain.
                Assert.False(D.Do_Apply_Customization(Name))
            End Using
            Assert.Empty(Answers)
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM SETS WHERE SET_NAME = @VALUE", Name, "DISPCUST"))
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM CUSTOMSET WHERE SET_NO = 9919", "", "DISPCUST"))
        Finally
            Sql("DELETE FROM CUSTOMSET WHERE SET_NO = 9919", "", "DISPCUST")
            Sql("DELETE FROM SETS WHERE SET_NAME = @VALUE", Name, "DISPCUST")
            File.Delete(Global.Common.SQL_Cls.DataDir & "\CustomInstr.txt")
        End Try
    End Sub

    <Fact>
    Public Sub A_Workstation_Save_That_Fails_Keeps_The_Stored_Settings()
        Dim Before As String = F.Patient_Photo_Dir.Text
        F.Patient_Photo_Dir.Text = "/tmp/photos-19a"
        ' The first save stores 19a as the photo folder.
        Main_Module.Save_Local_Config()
        F.Patient_Photo_Dir.Text = "/tmp/photos-19b"
        ' The local store refuses one row, as it does when its file is locked or the disk is full.
        Local_Sql("CREATE TRIGGER Refuse_19 BEFORE INSERT ON LCL_CONFIG WHEN NEW.ITEM = 'COMM FOLDER' BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Try
            Main_Module.Save_Local_Config()
        Finally
            ' Dropped in Finally, so the trigger is removed even when the save throws.
            Local_Sql("DROP TRIGGER Refuse_19")
        End Try
        ' The photo folder still reads 19a, so the failed save left none of its new rows behind.
        Assert.Equal("/tmp/photos-19a", Local_Value("PHOTO DIR", "VALUECHAR"))
        F.Patient_Photo_Dir.Text = Before
        ' The original folder is saved back without the trigger.
        Main_Module.Save_Local_Config()
    End Sub

    <Fact>
    Public Sub New_Colour_Set_Reset_Values_Puts_Back_The_Opening_Colours()
        Using D As New New_Color_Set
            ' The dialog is shown so its controls are created before their colours are changed.
            D.Show()
            D.AM_Sel.BackColor = Color.Red
            D.Reset.PerformClick()
            ' Reset is expected to bring AM_Sel back to yellow, the colour the dialog opened with.
            Assert.Equal(Color.Yellow, D.AM_Sel.BackColor)
        End Using
    End Sub
End Class
