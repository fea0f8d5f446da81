Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.TestSupport

''' <summary>
''' ZentazaConfig's jobs on this machine: Form1 opened as the program opens it (Form1_Load),
''' a change made in its controls, Save_Config, the form opened again, the change shown again.
''' Tables in MariaDB come from Common's Create_* and Validate_* code (DISPDDL).
''' </summary>
Public Class ZentazaConfigTests
    Implements IDisposable

    ''' <summary>
    ''' The form under test; Reopen and the security test swap it for a fresh instance, and Dispose
    ''' closes whichever one is current.
    ''' </summary>
    Private F As Form1
    ''' <summary>
    ''' The CMN_CONFIG rows this test changes, keyed by item, each held as KEEP followed by
    ''' VALUECHAR; an item with no row is held as Nothing, so Dispose skips it.
    ''' </summary>
    Private ReadOnly Saved As New Dictionary(Of String, Object)

    Public Sub New()
        ' xUnit builds a new instance for every test, so the databases are created and checked
        ' before each test, and before the CMN_CONFIG and INT_TIMES queries below read them.
        Common_Module.Common.Create_Databases()
        Common_Module.Common.Validate_All_Databases(Nothing)
        Common_Module.Common.Validate_Config_DB(False)
        Common_Module.Common.Validate_SQlite_Config_DB(False)
        ' Other suites' tests may leave security or pill photos on; these jobs start without the
        ' logon (job 1 turns it on) and without the pill-photo download prompt.
        For Each Item In {"SECURITY USE", "USE PILL PHOTOS"}
            ' CONCAT puts the one-letter KEEP flag in front of the value. For example, KEEP 'Y'
            ' with VALUECHAR "True" gives "YTrue", which Dispose splits back into "Y" and "True".
            Saved(Item) = Sql("SELECT CONCAT(KEEP, VALUECHAR) FROM CMN_CONFIG WHERE ITEM = @VALUE", Item)
            ' With no Keep given, Set_Cmn writes 'Y' for SECURITY USE and 'N' for the other item.
            Set_Cmn(Item, "False")
        Next
        ' The screen needs one intake-time set; a fresh install gets the Zentaza set.
        If CInt(Sql("SELECT COUNT(*) FROM INT_TIMES")) = 0 Then Lay_Intake_Times(Common_Module.Common, "DISPCFG")
        ' Opened only after the settings above are written, so Form1_Load reads them.
        F = Open_Form()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        F.Close()
        ' Clearing the default instance makes the next Open_Form build a new Form1 instead of
        ' handing back the closed one.
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        For Each Item In Saved.Keys
            Dim Row As String = If(Saved(Item), "").ToString
            ' Restores the row with its own KEEP flag. An item that had no row keeps the "False"
            ' row the constructor wrote.
            If Row.Length > 0 Then Set_Cmn(Item, Row.Substring(1), Row.Substring(0, 1))
        Next
    End Sub

    ''' <summary>
    ''' A fresh instance fills its controls from the tables through Form1_Load, so the checks that
    ''' follow see what was saved rather than what is still in the closed form's controls.
    ''' </summary>
    Private Function Reopen() As Form1
        F.Close()
        F = Open_Form()
        Return F
    End Function

    ''' <summary>
    ''' Answers the next modal dialog (InputBox, Secure_Access ...) once it shows: its text box gets
    ''' Text (when not Nothing) and its OK button is clicked.
    ''' </summary>
    Private Shared Sub Answer_Next_Dialog(Text As String)
        ' A Forms timer ticks on the UI thread. The modal dialog's own message loop keeps it
        ' ticking, so the handler runs while the call that opened the dialog is still blocked. It
        ' must therefore be started before that call.
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each Frm As Form In Application.OpenForms
                                   If Frm.Modal Then
                                       ' Stopped at once so the handler answers only one dialog.
                                       T.Stop()
                                       Dim Boxes = All_Controls(Frm).OfType(Of TextBox).ToList
                                       ' The first text box in control-tree order gets the text;
                                       ' Nothing leaves the box as it is.
                                       If Text IsNot Nothing AndAlso Boxes.Count > 0 Then Boxes(0).Text = Text
                                       ' First throws when the dialog has no button whose text is
                                       ' exactly "OK".
                                       All_Controls(Frm).OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
    End Sub

    Private Shared Function All_Controls(C As Control) As IEnumerable(Of Control)
        ' Recursive and depth-first: each control comes before its own children, and those
        ' children come before its next sibling. This lets text boxes nested in panels be found.
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All_Controls(X)))
    End Function

    ''' <summary>Leave, as when the user tabs out of a field (the facility and prescriber fields save on Leave).</summary>
    Private Shared Sub Leave(C As Control)
        ' OnLeave is protected, so it is reached through Raise, which uses reflection.
        Raise(C, "OnLeave", EventArgs.Empty)
    End Sub

    ''' <summary>An event that only the user's gesture raises (Leave, a grid row deleted with the Delete key ...).</summary>
    Private Shared Sub Raise(C As Control, Method As String, Args As EventArgs)
        ' The method is looked up on the control's runtime type. NonPublic with Instance also
        ' finds protected methods inherited from Control, such as OnLeave.
        C.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {Args})
    End Sub

    Private Sub Fill_Pharmacy()
        ' The Contains check keeps a repeated call from adding the pharmacist twice.
        If Not F.Pharmacist.Items.Contains("Jane Doe") Then F.Pharmacist.Items.Add("Jane Doe")
        F.Pharmacist.SelectedItem = "Jane Doe"
        ' Fills every field the pharmacy check needs; the pharmacy test shows Save enabled and
        ' Not_Ok_Msg empty afterwards.
        F.Dflt_ph_name.Text = "Test Pharmacy" : F.Dflt_Ph_Adr1.Text = "1 Main St" : F.Dflt_ph_City.Text = "Springfield"
        F.Dflt_Ph_State.SelectedItem = "IL - Illinois" : F.Dflt_ph_Zip.Text = "62701" : F.Dflt_Ph_Phone.Text = "2175550100"
        F.Dflt_Ph_Email.Text = "rx@pharmacy.com" : F.Pharm_NPI.Text = "1234567890" : F.Dflt_ph_DEA.Text = "AB1234563"
    End Sub

    <Fact>
    Public Sub With_Security_On_The_Form_Opens_After_The_CONFIGURATION_Logon()
        Dim Cleanup = {"DELETE FROM USERS WHERE USER_ID = 9909", "DELETE FROM USER_BY_ROLES WHERE USER_ID = 9909",
                       "DELETE FROM FUNCTION_BY_ROLES WHERE ROLE_ID = 9909", "DELETE FROM FUNCTIONS WHERE FUNC_ID = 9909"}
        ' The cleanup deletes also run before the inserts, so rows with ID 9909 left behind by a
        ' run that stopped before the last lines are cleared first.
        For Each Cmd In Cleanup.Concat({"INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, FAILED_ATTEMPTS, LAST_TMST) " &
                         "VALUES (9909, 'CTEST9', 'Config Tester', @VALUE, 'N', 'N', 'ctest9@example.com', 0, NOW())",
                         "INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID) VALUES (9909, 9909)", "INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID) VALUES (9909, 9909)",
                         "INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES (9909, 'CONFIGURATION')"})
            ' "Cfg9Pass" binds to @VALUE, the password in the USERS insert. The other statements
            ' have no @VALUE.
            Sql(Cmd, "Cfg9Pass", "DISPSECU")
        Next
        Set_Cmn("SECURITY USE", "True")
        F.Close()
        ' The constructor's form was opened with security off. It is dropped so that the next open
        ' goes through the logon.
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               ' The handler waits until the logon form is visible, fills in the
                               ' test user and clicks OK, then stops.
                               Dim Login = Application.OpenForms.OfType(Of LoginForm1).FirstOrDefault
                               If Login Is Nothing OrElse Not Login.Visible Then Exit Sub
                               T.Stop()
                               Login.UsernameTextBox.Text = "CTEST9" : Login.PasswordTextBox.Text = "Cfg9Pass"
                               Login.OK.PerformClick()
                           End Sub
        T.Start()
        ' Form1_Load shows the logon during this open, which the timer started above answers.
        F = Open_Form()
        Assert.True(Common_Module.usrProfile.pUserProfile.Function_Authorized)
        Assert.EndsWith("User : CTEST9", F.Text)
        ' Security and the 9909 rows are reset here as well as by Dispose, so later tests on this
        ' machine start without the logon.
        Set_Cmn("SECURITY USE", "False")
        For Each Cmd In Cleanup
            Sql(Cmd, "", "DISPSECU")
        Next
    End Sub

    <Fact>
    Public Sub Pharmacy_Identity_Is_Saved_And_Save_Stays_Disabled_Until_Valid()
        F.Dflt_ph_name.Text = ""
        ' A blank pharmacy name disables Save and moves the form to tab index 3.
        Assert.False(F.Save_Btn.Enabled)
        Assert.Equal(3, F.TabControl1.SelectedIndex)
        Fill_Pharmacy()
        Assert.Equal("", Common_Module.Not_Ok_Msg)
        Assert.True(F.Save_Btn.Enabled)
        ' The save click brings up a dialog, which is answered with OK and no text.
        Answer_Next_Dialog(Nothing)
        F.Save_Btn.PerformClick()
        Reopen()
        Assert.Equal("Test Pharmacy", F.Dflt_ph_name.Text)
        Assert.Equal("IL - Illinois", F.Dflt_Ph_State.Text)
        Assert.Equal("1234567890", F.Pharm_NPI.Text)
        Assert.Contains("Jane Doe", F.Pharmacist.Items.Cast(Of String))
        F.Pharm_NPI.Text = "12345"
        ' A five-digit NPI makes the pharmacy invalid again and shows the explanation control.
        Assert.False(F.Save_Btn.Enabled)
        Assert.True(F.Why_OK_Not_Enabled.Visible)
        ' A top-level domain of more than four letters is a valid address.
        F.Pharm_NPI.Text = "1234567890" : F.Dflt_Ph_Email.Text = "rx@pharmacy.health"
        Assert.True(F.Save_Btn.Enabled)
    End Sub

    <Fact>
    Public Sub Configuration_Blister_And_Label_Options_Are_Saved_In_CONFIG()
        F.Custom_SetName.SelectedItem = "#3 - Silver"
        F.Date_Format.SelectedIndex = 5
        F.Prefix_Tag.Checked = True
        ' Toggled rather than set, so the test checks a real change whatever value is stored. Rx
        ' keeps the value expected after the reopen.
        F.Cells_RX.Checked = Not F.Cells_RX.Checked
        Dim Rx As Boolean = F.Cells_RX.Checked
        F.Serial_Random.Checked = True
        F.Days8_YB_tray.SelectedItem = "4"
        F.Sort_Sequence.SelectedIndex = 2
        ' Save_Config is called directly, so no dialog needs answering.
        Main_Module.Save_Config()
        ' A checked Prefix_Tag is stored as "TAG" under MED PREFIX for the current configuration
        ' number.
        Assert.Equal("TAG", Sql("SELECT VALUECHAR FROM CONFIG WHERE ITEM = 'MED PREFIX' AND CONFIG_NO = " & Common_Module.Curr_Cfg_No))
        Reopen()
        Assert.Equal("#3 - Silver", F.Custom_SetName.Text)
        Assert.Equal(5, F.Date_Format.SelectedIndex)
        Assert.True(F.Prefix_Tag.Checked)
        Assert.Equal(Rx, F.Cells_RX.Checked)
        Assert.True(F.Serial_Random.Checked)
        Assert.Equal("4", F.Days8_YB_tray.Text)
        ' Sort_Sequence index 2 shows as "Drug Name".
        Assert.Equal("Drug Name", F.Sort_Sequence.Text)
    End Sub

    <Fact>
    Public Sub Common_Options_Are_Saved_In_CMN_CONFIG()
        F.Backup_Copies.Value = 7
        F.Archive_Period.SelectedIndex = 4
        F.Reprint_Retention.Value = 30
        F.FTP_Port.Value = 2222
        ' A time-based code does not collide with rows from earlier runs; for example,
        ' 14:03:07.123 gives "Z140307123".
        Dim Sig As String = "Z" & Now.ToString("HHmmssfff")
        F.SIG_Codes.Rows.Add(Sig, "Twice a day")
        ' Rows.Add does not raise UserAddedRow, which only user input raises, so the event is
        ' raised here through reflection.
        Raise(F.SIG_Codes, "OnUserAddedRow", New DataGridViewRowEventArgs(F.SIG_Codes.Rows(F.SIG_Codes.Rows.Count - 1)))
        Main_Module.Save_Config()
        Reopen()
        ' NumericUpDown.Value is a Decimal, hence the D suffixes.
        Assert.Equal(7D, F.Backup_Copies.Value)
        Assert.Equal("4 Years", F.Archive_Period.Text)
        Assert.Equal(30D, F.Reprint_Retention.Value)
        Assert.Equal(2222D, F.FTP_Port.Value)
        ' Concatenating with "" turns a Nothing or DBNull cell into a string before it is
        ' compared.
        Dim Row = F.SIG_Codes.Rows.Cast(Of DataGridViewRow).First(Function(R) "" & R.Cells(0).Value = Sig)
        Assert.Equal("Twice a day", Row.Cells(1).Value)
        F.SIG_Codes.Rows.Remove(Row)
        ' Removing the row in code does not raise UserDeletedRow either. The raised event is what
        ' the next Save_Config acts on.
        Raise(F.SIG_Codes, "OnUserDeletedRow", New DataGridViewRowEventArgs(Row))
        Main_Module.Save_Config()
        ' MySQL's COUNT(*) comes back as a Long.
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM SIGS WHERE SIG = @VALUE", Sig))
    End Sub

    <Fact>
    Public Sub New_Facility_Is_Saved_In_FACILITIES()
        Dim Id As String = "TF" & Now.ToString("HHmmssfff")
        F.TabControl1.SelectedIndex = 5
        ' The new-facility button asks for the ID in a dialog, so the answer is queued before the
        ' click.
        Answer_Next_Dialog(Id)
        F.New_Facility_Btn.PerformClick()
        Assert.Equal(Id, F.Fac_ID.Text)
        F.Facility_Name.Text = "Sunny Home"
        ' Facility fields are saved on Leave, so each text change is followed by one.
        Leave(F.Facility_Name)
        F.Facility_City.Text = "Springfield"
        Leave(F.Facility_City)
        Main_Module.Save_Config()
        Reopen()
        F.TabControl1.SelectedIndex = 5
        ' Selecting the ID fills the facility fields from the saved row.
        F.Fac_ID.SelectedItem = Id
        Assert.Equal("Sunny Home", F.Facility_Name.Text)
        Assert.Equal("Springfield", F.Facility_City.Text)
        ' Remove: the ID goes from the list and from the table at the next save.
        F.Facility_Remove_Btn.PerformClick()
        Main_Module.Save_Config()
        Reopen()
        Assert.DoesNotContain(Id, F.Fac_ID.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub New_Prescriber_Is_Saved_In_PRESCRIBERS()
        Dim Last As String = "Test" & Now.ToString("HHmmssfff")
        ' Until the pharmacy is valid (a fresh machine has none) the form keeps the user on its tab.
        Fill_Pharmacy()
        F.TabControl1.SelectedIndex = 6
        F.Presc_NewBtn.PerformClick()
        F.Presc_FN.Text = "John"
        F.Presc_LN.Text = Last
        F.Presc_City.Text = "Springfield"
        ' Only the city gets a Leave, yet the names read back after the reopen as well.
        Leave(F.Presc_City)
        Main_Module.Save_Config()
        Reopen()
        F.TabControl1.SelectedIndex = 6
        ' The prescriber list shows names as "Last, First".
        F.Presc_FullName.SelectedItem = Last & ", John"
        Assert.Equal("Springfield", F.Presc_City.Text)
        Assert.Equal("John", F.Presc_FN.Text)
        F.Presc_RmvBtn.PerformClick()
        Main_Module.Save_Config()
        Reopen()
        Assert.DoesNotContain(Last & ", John", F.Presc_FullName.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Workstation_Settings_Are_Saved_In_LCL_CONFIG()
        ' Index 0 of Print_Preview reads "No", and index 3 of ShowPrtSel_Action reads "Labels
        ' only".
        F.Print_Preview.SelectedIndex = 0
        F.ShowPrtSel_Action.SelectedIndex = 3
        F.Patient_Photo_Dir.Text = "/tmp/zentaza-photos"
        Main_Module.Save_Config()
        Reopen()
        Assert.Equal("No", F.Print_Preview.Text)
        Assert.Equal("Labels only", F.ShowPrtSel_Action.Text)
        Assert.Equal("/tmp/zentaza-photos", F.Patient_Photo_Dir.Text)
    End Sub
End Class

''' <summary>What both test classes of this project use.</summary>
Friend Module Config_Test_Support

    ''' <summary>One CMN_CONFIG setting; KEEP as its writer gives it (SecurityCenter 'Y', Save_Config 'N').</summary>
    Friend Sub Set_Cmn(Item As String, Value As String, Optional Keep As String = "")
        ' An empty Keep picks the flag by item: 'Y' for SECURITY USE, 'N' otherwise.
        If Keep = "" Then Keep = If(Item = "SECURITY USE", "Y", "N")
        ' Deleting before inserting leaves a single row for the item, however many there were.
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = '" & Item & "'")
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('" & Item & "', @VALUE, 0, '" & Keep & "')", Value)
    End Sub

    ''' <summary>Form1 as the program starts it: a new instance, shown, so Form1_Load runs.</summary>
    Friend Function Open_Form() As Form1
        ' Reading My.Forms.Form1 after this creates a new instance.
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        Dim Frm As Form1 = Zentaza.My.MyProject.Forms.Form1
        ' Show runs Form1_Load. DoEvents then handles the messages it queued before the tests read
        ' the controls.
        Frm.Show()
        Application.DoEvents()
        Return Frm
    End Function

    Friend Function Sql(Text As String, Optional Value As String = "", Optional DB As String = "DISPCFG") As Object
        ' Value is bound to @VALUE. The DISPCFG database is used unless another is named.
        Return Run_Sql(Common_Module.Common, DB, Text, "@VALUE", Value)
    End Function
End Module
