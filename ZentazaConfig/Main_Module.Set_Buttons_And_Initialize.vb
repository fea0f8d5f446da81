Imports Zentaza.Zentaza_Common
Imports Common_Non_SQL
Imports Zentaza_Common.Zentaza_Configuration
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Math
Imports System.Reflection
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports Zentaza_Common

Partial Module Main_Module
    ''' <summary>
    ''' Checks the form against a fixed order of rules. The ElseIf chain stops at the first failure,
    ''' so Not_Ok_Msg holds at most one message, and a later rule is not checked until the earlier
    ''' ones pass. Prescriber duplicates and ACC eMAR paths are checked only when the chain passed.
    ''' The message and Configuration_Change then decide whether OK and Save are enabled, and some
    ''' controls are shown or hidden from the current options.
    ''' </summary>
    Public Sub Set_Buttons()
        Not_Ok_Msg = ""
        If Form1.Dflt_ph_name.Text.Trim.Length = 0 Or Form1.Dflt_Ph_Adr1.Text.Trim.Length = 0 Or Form1.Dflt_ph_City.Text.Trim.Length = 0 _
                Or Form1.Dflt_Ph_State.SelectedIndex <= 0 Or Form1.Dflt_Ph_Email.Text.Trim.Length <= 0 Or Form1.Dflt_Ph_Phone.Text.Trim.Length < 10 _
                Or Form1.Pharm_NPI.Text.Trim.Length < 10 Or Form1.Pharmacist.Text.Trim.Length < 4 Or Not System.Text.RegularExpressions.Regex.IsMatch(Form1.Dflt_Ph_Email.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") _
                Or Form1.Dflt_Ph_State.SelectedIndex <= 0 Or Form1.Dflt_ph_Zip.Text.Trim.Length = 0 Then
            ' Switches to the tab holding the pharmacy address fields so the user sees what is
            ' missing.
            Form1.TabControl1.SelectedIndex = 3
            Not_Ok_Msg = "Please provide Address Information for your Pharmacy"
        ElseIf Form1.interface_name.Text = "Pharmaserv" And Not Form1.ExtractFileName.Text.Contains("pacmed_order*.dat") And Not Form1.File_On_Demand.Checked Then
            ' Each interface rule is a plain substring test. The asterisks are literal characters,
            ' so the field must contain that text itself: "C:\in\pacmed_order*.dat" passes while
            ' "C:\in\pacmed_order1.dat" fails. Contains compares case-sensitively, and a leading
            ' backslash in a pattern needs a folder separator just before the name. Checking
            ' File_On_Demand skips these rules.
            Not_Ok_Msg = "Extract File Name must have a value of 'pacmed_order*.dat' for this interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "PharmNet" And Not Form1.ExtractFileName.Text.Contains("*.dat") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of '*.dat' for this interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "PharmacyRx" And Not Form1.ExtractFileName.Text.Contains("\*.20*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of '*.20*' for PharmacyRX interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "RNA" And Not Form1.ExtractFileName.Text.Contains("\*.txt*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of '*.txt' for RNA interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "Win-Rx" And Not Form1.ExtractFileName.Text.Contains("\ZENTAZA*.DAT") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'ZENTAZA*.dat' for WinRX interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "Epic" And Not Form1.ExtractFileName.Text.Contains("Zentaza*.*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'Zentaza*.*' for Epic interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "RxKey" And Not Form1.ExtractFileName.Text.Contains("\RxKey_Zentaza*.dat") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'RxKey_Zentaza*.dat' for RxKey interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "NewLeaf" And Not Form1.ExtractFileName.Text.Contains("\NewLeafRx_Zentaza*.dat") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'NewLeafRx_Zentaza*.dat' for NewLeaf interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "PioneerRx" And Not Form1.ExtractFileName.Text.Contains("\*.DAT") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of '*.dat' for Pioneer_RX interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "PacMed Generic with NDC" And Not Form1.ExtractFileName.Text.ToUpper.Contains(".DRG") And Not Form1.File_On_Demand.Checked Then
            ' This rule upper-cases the field first, so ".drg" passes in any letter case, unlike
            ' the exact-case rules above it.
            Not_Ok_Msg = "Extract File Name must have a value of '*.drg' for PacMed Generic interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "QS/1" And Not Form1.ExtractFileName.Text.Contains("\ZENTAZA*.*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'ZENTAZA*.*' for QS1 interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "PDX" And Not Form1.ExtractFileName.Text.Contains("\ZENTAZA*.*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'ZENTAZA*.*' for PDX interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "OpusRx" And Not Form1.ExtractFileName.Text.Contains("\*.txt") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of '*.txt' for Opus Rx interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "Enterprise Rx" And Not Form1.ExtractFileName.Text.Contains("Order*.dat") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of 'Order*.dat' for this interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "SharpRx" And Not Form1.ExtractFileName.Text.Contains("*.txt") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "Extract File Name must have a value of '*.txt' for this interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "Zentaza ( Default )" And Form1.ExtractFileName.Text.Contains("*") And Not Form1.File_On_Demand.Checked Then
            ' These interfaces take the opposite rule: any asterisk fails, so the field must name
            ' one fixed file unless File_On_Demand is checked.
            Not_Ok_Msg = "WildCard are not supported for this Interface.  Please choose a Static FileName"
        ElseIf Form1.interface_name.Text = "RX-30" And Form1.ExtractFileName.Text.Contains("*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "WildCard are not supported for this Interface.  Please choose a Static FileName"
        ElseIf Form1.interface_name.Text = "Liberty" And Form1.ExtractFileName.Text.Contains("*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "WildCard are not supported for this Interface.  Please choose a Static FileName"
        ElseIf Form1.interface_name.Text = "MicroMerchant" And Form1.ExtractFileName.Text.Contains("*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "WildCard are not supported for this Interface.  Please choose a Static FileName"
        ElseIf Form1.interface_name.Text = "SpeedScript" And Form1.ExtractFileName.Text.Contains("*") And Not Form1.File_On_Demand.Checked Then
            Not_Ok_Msg = "WildCard are not supported for this Interface.  Please choose a Static FileName"
        ElseIf Form1.interface_name.Text = "SpeedScript" And Not Form1.ExtractFileName.Text.ToUpper.Contains(".CSV") And Not Form1.File_On_Demand.Checked Then
            ' SpeedScript reaches this rule only when the name has no asterisk. The name must then
            ' be a fixed name containing .CSV in any letter case, for example "C:\in\order.csv".
            Not_Ok_Msg = "Extract File Name must have a value of '*order.csv' for this interface.  Please choose an extract file name before you can save your changes."
        ElseIf Form1.interface_name.Text = "Tag Software" And Not Form1.ExtractFileName.Text.ToUpper.Contains(".CSV") Then
            ' Unlike the other interface rules, this one does not look at File_On_Demand, so it
            ' holds even when the file is chosen manually.
            Not_Ok_Msg = "Extract File Name must have a value of '*.csv' for this interface.  Please choose an extract file name before you can save your changes."
        ElseIf Not Form1.interface_name.Text = "Zentaza ( Default )" And Not Form1.interface_name.Text = "QS/1 HL7" And Form1.ExtractFileName.Text.Trim.Length = 0 And Not Form1.File_On_Demand.Checked Then
            ' Catches an empty name that passed the rules above. For example, with RX-30 and an
            ' empty field, the wildcard rule finds no asterisk, so this rule gives the message.
            ' Zentaza ( Default ) and QS/1 HL7 are exempt.
            Not_Ok_Msg = "Extract File Name Required for all Non-Zentaza and HL7 interfaces if not in Manually Select File"
        ElseIf Form1.ExtractFileName.Text.Trim.Length = 0 And Form1.Extract_File_On_Demand.Checked Then
            ' This uses Extract_File_On_Demand, an option separate from File_On_Demand, and it
            ' applies to every interface, Zentaza ( Default ) included.
            Not_Ok_Msg = "Extract File Name cannot be empty with the Fetct Extract File option"
        ElseIf Valid_Connection = False Then
            ' Valid_Connection comes from Initialize_Data. Because it is checked after the field
            ' rules, a field error hides a failed connection until that error is fixed.
            Not_Ok_Msg = "Valid Connection to Database Required to Save Configuration"
        ElseIf Form1.Backup_Check.Checked And (Form1.Backup_Frequency.SelectedIndex = 0 Or Form1.Backup_Folder.Text.Trim.Length = 0 Or (Form1.Backup_Frequency.SelectedIndex = 2 And Form1.Backup_Day.SelectedIndex = 0) Or (Form1.Backup_Frequency.SelectedIndex = 3 And Form1.Backup_Month.SelectedIndex = 0)) Then
            ' Backup_Frequency index 0 counts as no frequency. Index 2 also needs a Backup_Day
            ' other than index 0, and index 3 a Backup_Month other than index 0. For example,
            ' frequency index 2 with Backup_Day at 0 fails.
            Not_Ok_Msg = "Backup Criterias invalid.  Please complete all information, including Backup Folder"
        ElseIf (Form1.Presc_FN.Text.Trim.Length = 0 Or Form1.Presc_LN.Text.Trim.Length = 0) And Form1.Presc_FullName.Text.Trim.Length > 0 Then
            ' Applies only when a prescriber full name is present. With it blank, empty first and
            ' last names are accepted.
            Not_Ok_Msg = "Prescriber information missing"
        ElseIf (Form1.Cells_Imprint.Checked Or Form1.Cells_Mfg.Checked Or Form1.Cells_Presc.Checked Or Form1.Cells_RX.Checked) And (Form1.Cells_Batch.Checked Or Form1.Cells_Expiry.Checked) _
            And Form1.Blister_Limit_Meds.Value > 1 Then
            ' Unlike the address and file rules, the cell rules uncheck options on the form and
            ' show the message at once, and apply only when Blister_Limit_Meds is above 1.
            Form1.Cells_Imprint.Checked = False
            Form1.Cells_Mfg.Checked = False : Form1.Cells_RX.Checked = False : Form1.Cells_Presc.Checked = False
            Not_Ok_Msg = "Imprint / Manufacturer / RxNo / Prescriber can not be used with Expiry and/or Batch in Cells"
            ' The options named in the message are unchecked first, so a later Set_Buttons call no
            ' longer matches this rule unless the user checks them again.
            MsgBox(Not_Ok_Msg)
        ElseIf (Form1.Cells_Imprint.Checked And Form1.Cells_Mfg.Checked) And Form1.Blister_Limit_Meds.Value > 1 Then
            ' In each pair rule only one option is cleared: Imprint gives way to Manufacturer,
            ' RxNo and Prescriber, and Manufacturer gives way to Prescriber.
            Form1.Cells_Imprint.Checked = False
            Not_Ok_Msg = "Imprint / Manufacturer can Not be used together"
            MsgBox(Not_Ok_Msg)
        ElseIf (Form1.Cells_Imprint.Checked And Form1.Cells_RX.Checked) And Form1.Blister_Limit_Meds.Value > 1 Then
            Form1.Cells_Imprint.Checked = False
            Not_Ok_Msg = "Imprint / RxNo can Not be used together"
            MsgBox(Not_Ok_Msg)
        ElseIf (Form1.Cells_Imprint.Checked And Form1.Cells_Presc.Checked) And Form1.Blister_Limit_Meds.Value > 1 Then
            Form1.Cells_Imprint.Checked = False
            Not_Ok_Msg = "Imprint / Prescriber can Not be used together"
            MsgBox(Not_Ok_Msg)
        ElseIf (Form1.Cells_Mfg.Checked And Form1.Cells_Presc.Checked) And Form1.Blister_Limit_Meds.Value > 1 Then
            Form1.Cells_Mfg.Checked = False
            Not_Ok_Msg = "Manufacturer / Prescriber can Not be used together"
            MsgBox(Not_Ok_Msg)
        End If

        ' Runs whatever the validation result, so the duplicate option tracks the interface
        ' choice.
        If Form1.interface_name.Text = "Pharmaserv" Or Form1.interface_name.Text = "QS/1" Then
            Form1.PhServ_Dups.Visible = True
        Else
            Form1.PhServ_Dups.Visible = False


        End If

        If Not_Ok_Msg = "" Then
            ' Count - 2 keeps Item(j + 1) in range, since j runs from the first entry to the
            ' second to last.
            For j = 0 To Config.Common.Prescribers.Count - 2
                ' Names are compared as last name joined to first name with no separator, and only
                ' against the next entry. A duplicate is caught only when the two entries are
                ' neighbours in the list. With fewer than two prescribers the loop does not run.
                If Config.Common.Prescribers.Item(j).Prescriber_LastName & Config.Common.Prescribers.Item(j).Prescriber_FirstName = Config.Common.Prescribers.Item(j + 1).Prescriber_LastName & Config.Common.Prescribers.Item(j + 1).Prescriber_FirstName Then
                    ' The loop goes on after a match, so with several duplicate pairs the message
                    ' names the last one. The name shows last and first name run together, for
                    ' example "SmithJohn is a duplicate Prescriber Names.".
                    Not_Ok_Msg = Config.Common.Prescribers.Item(j).Prescriber_LastName & Config.Common.Prescribers.Item(j).Prescriber_FirstName & " is a duplicate Prescriber Names."
                End If
            Next
        End If


        ' The message does not say which facility lacks the path. Any facility with eMAR type "A"
        ' and an empty path blocks saving.
        If Not_Ok_Msg = "" Then
            For j = 0 To Config.Common.Facilities.Count - 1
                ' In VB, comparing a string to "" with = is also true for Nothing, so an unset
                ' path fails just as an empty one does. Every match sets the same message, so
                ' continuing the loop changes nothing.
                If Config.Common.Facilities.Item(j).Facility_eMAR_Cie = "A" And Config.Common.Facilities.Item(j).Facility_eMAR_ACC_Path = "" Then
                    Not_Ok_Msg = "A Path is required for ACC eMAR"
                End If
            Next
        End If

        Form1.Why_OK_Not_Enabled.Visible = False
        ' Why_OK_Not_Enabled is made visible only in this branch. It tells the user that a rule
        ' failed, while the text itself stays in Not_Ok_Msg.
        If Not_Ok_Msg <> "" Then ' If Not Enough Information Entered so that Pill Counts will be generated, then Do not Enable OK Button
            Form1.Why_OK_Not_Enabled.Visible = True
            Form1.OK_Button.Enabled = False
            Form1.Save_Btn.Enabled = False
        ElseIf Not Configuration_Change Then
            Form1.OK_Button.Enabled = False
            Form1.Save_Btn.Enabled = False
        Else
            Form1.Why_OK_Not_Enabled.Visible = False
            Form1.Save_Btn.Enabled = True
            Form1.OK_Button.Enabled = True
        End If

        ' The colour set button is offered when at least one of the four colour options is on.
        If Form1.Color_Compress.Checked Or Form1.Color_PRN.Checked Or Form1.Color_Std.Checked Or Form1.Color_Reports.Checked Then
            Form1.Color_Select.Visible = True
        Else
            Form1.Color_Select.Visible = False
        End If
        ' Repeats what Cells_Instr_CheckChanged does, so the control is right even when
        ' Set_Buttons runs without that event having fired.
        If Form1.Cells_Instr.Checked Then
            Form1.Blister_Limit_Meds.Enabled = False ' In Instruction Mode, no pills are dispensed.
        Else
            Form1.Blister_Limit_Meds.Enabled = True
        End If

        If Form1.Terminal_Mode.Checked Then
            ' Always_Import is unchecked before it is hidden so a hidden option cannot stay on in
            ' terminal mode.
            Form1.Always_Import.Checked = False
            Form1.Always_Import.Visible = False
            Form1.QM_Manual_Always_Import.Visible = False
        Else
            Form1.Always_Import.Visible = True
            Form1.QM_Manual_Always_Import.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Loads everything the form needs, in an order the steps depend on. First the database
    ''' connection test, then the date format lists, the Common configuration, the single-instance
    ''' check and the login. After that come the configuration manager, the chosen configuration and
    ''' the controls that follow from it. Any early Return leaves the later steps undone, and
    ''' Re_Authenticate False keeps the current login.
    ''' </summary>
    Sub Initialize_Data(Re_Authenticate As Boolean)

        ' Test_DBMS_Connection gives an empty string on success. On failure nothing else loads,
        ' and Valid_Connection stays False, so Set_Buttons blocks saving.
        Valid_Connection = Common.Test_DBMS_Connection(True).Trim.Length = 0
        If Not Valid_Connection Then
            MsgBox("Invalid Database Connection.  Please fix this connection before doing anything else")
            Return
        End If

        ' Index 0, "Nothing", means no date. Every other entry shows the same sample date in a
        ' different layout, so the user picks a format by how it looks.
        Date_Format_List.Add("Nothing")
        Date_Format_List.Add("Jan 31") : Date_Format_List.Add("Jan-31, 2020") : Date_Format_List.Add("January 31")
        Date_Format_List.Add("January 31, 2020") : Date_Format_List.Add("Fri Jan-31") : Date_Format_List.Add("Fri Jan-31, 2020")
        Date_Format_List.Add("Fri January 31") : Date_Format_List.Add("Fri January 31, 2020") : Date_Format_List.Add("Friday Jan-31")
        Date_Format_List.Add("Friday Jan-31, 2020") : Date_Format_List.Add("Friday January 31") : Date_Format_List.Add("Friday January 31, 2020")
        Date_Format_List.Add("2020/01/31") : Date_Format_List.Add("01/31/2020") : Date_Format_List.Add("31/01/2020")
        Date_Format_List.Add("Fri 2020/01/31") : Date_Format_List.Add("Friday 2020/01/31") : Date_Format_List.Add("Fri 01/31/ 2020")
        Date_Format_List.Add("Friday 01/31/2020") : Date_Format_List.Add("Fri 31/01/2020") : Date_Format_List.Add("Friday 31/01/2020")
        Date_Format_List.Add("Fri") : Date_Format_List.Add("Friday") : Date_Format_List.Add("Fri 31") : Date_Format_List.Add("Friday 31")
        Date_Format_List.Add("Fri 31/01") : Date_Format_List.Add("Friday 31/01") : Date_Format_List.Add("Fri 01/31")
        Date_Format_List.Add("Friday 01/31") : Date_Format_List.Add("Jan-31 Fri") : Date_Format_List.Add("Jan-31, 2020 Fri")
        Date_Format_List.Add("January 31 Fri") : Date_Format_List.Add("January 31, 2020 Fri") : Date_Format_List.Add("Jan-31 Friday")
        Date_Format_List.Add("Jan-31, 2020 Friday") : Date_Format_List.Add("January 31 Friday") : Date_Format_List.Add("January 31, 2020 Friday")
        Date_Format_List.Add("2020/01/31 Fri") : Date_Format_List.Add("2020/01/31 Friday") : Date_Format_List.Add("01/31/ 2020 Fri")
        Date_Format_List.Add("01/31/2020 Friday") : Date_Format_List.Add("31/01/2020 Fri") : Date_Format_List.Add("31/01/2020 Friday")
        Date_Format_List.Add("31 Fri") : Date_Format_List.Add("31 Friday") : Date_Format_List.Add("31/01 Fri")
        Date_Format_List.Add("31/01 Friday") : Date_Format_List.Add("01/31 Fri") : Date_Format_List.Add("01/31 Friday")
        ' Both combo boxes get the same items in the same order, so an index means the same format
        ' in each. Index 0 is "Nothing".
        For j = 0 To Date_Format_List.Count - 1
            Form1.Date_Format.Items.Add(Date_Format_List.Item(j))
            Form1.Fac_Date_Format.Items.Add(Date_Format_List.Item(j))
        Next


        ' Seeds the VB Rnd generator from the system timer.
        Randomize()

        ' Only the Common part of the loaded result is kept. The Multi_User, Security and
        ' Intake_Times reads below all depend on it.
        Config.Common = Common.Exec_Load_Config(False, True, False, False).Common

        ' Config.Common must be loaded first because Multi_User comes from it. The count includes
        ' the running process, so more than 1 means another copy is open.
        If Not Cmn_NonSQL.Check_Multi_User_Allowed(Config.Common.Multi_User) AndAlso Process.GetProcessesByName("TelbeTo").Length > 1 Then
            MsgBox("Configuration Already Started")
            ' Close alone does not end this Sub, so Return is needed to skip the rest of the
            ' loading.
            Form1.Close()
            Return
        End If
        ' Rebuilds Custom_SetName from the seven built-in entries and the SETS table, then
        ' Facility_Custom_Set from that list. This happens before any configuration is loaded into
        ' the form.
        Reset_Filternames()
        If Config.Common.Security Then
            ' With Re_Authenticate False, the usrProfile already held is kept and no login is
            ' asked for.
            If Re_Authenticate Then
                usrProfile = LoginForm1.Execute_Authentification("CONFIGURATION", Config.Common.Security_Chars)
                ' A user without rights to this function, or one logged on as ADMIN, closes the
                ' form and stops loading. The connection test and Config.Common load have already
                ' run by then.
                If Not usrProfile.pUserProfile.Function_Authorized Then
                    Form1.Close()
                    Return
                ElseIf usrProfile.pUserProfile.User_Name = "ADMIN" Then
                    MsgBox("ADMIN user id is currently disabled. Please Logon with a valid userid.")
                    Form1.Close()
                    Return
                End If
            End If
        Else
            ' Without security, the session runs as the Public user.
            usrProfile.Authenticate_User("Public", "Public", "", Config.Common)
        End If
        ' Curr_Cfg_No, taken from the configuration manager, selects the configuration that
        ' Load_Config puts on the form.
        Cfg_Mgr = Common.Get_Config_Mgr(-1)
        Curr_Cfg_No = Cfg_Mgr.Cfg_No
        ' The screen shows one intake-time set; a fresh database gets the Zentaza set first.
        If Config.Common.Intake_Times.Count = 0 Then Reset_Zentaza_Int_Time_Click(Nothing, Nothing)

        ' Load_Config must run before the handler calls below, which set the dependent controls
        ' from the loaded values.
        Load_Config(Curr_Cfg_No)
        Set_Menu_Visibility()


        ' Event handlers are called directly with Nothing arguments to bring dependent controls in
        ' line with the loaded settings.
        PRN_Num_CheckedChanged(Form1, Nothing)
        interface_name_SelectedIndexChanged(Form1, Nothing)

        ArialNarrow9Reg = New Font("Arial Narrow", 9, FontStyle.Regular)
        ArialNarrow10Bold = New Font("Arial Narrow", 10, FontStyle.Bold)

        Form1.ToolTip1.Active = True
        FontSize_KeyPress(Form1, Nothing)
        ' Refreshes the date-format tool tip and forces compression on when separate interval
        ' labels or non-continuous labels are set. It also shows the 28- or 32-cell tray tab for
        ' the loaded layout.
        Date_Format_CheckedChanged(Form1, Nothing)
        ' Form1 is not a RadioButton, so Expiry_Period_ValueChanged takes its Else branch and sets
        ' the expiry radio buttons from the loaded day counts. For example, Expiry_Period 90 and
        ' Expiry_PRN 0, with no STD or Both option checked, selects Cell_STD and Hdr_STD.
        Expiry_Period_ValueChanged(Form1, Nothing)
        Form1.TabControl1.SelectedIndex = 0
        Form1.TabControl2.SelectedIndex = 0

        ' Cleared last, after all the loading steps, so that Set_Buttons keeps Save and OK
        ' disabled until the user changes something.
        Configuration_Change = False
    End Sub
    Public Sub Initialize_Form(ByVal ReAuthenticate As Boolean)
        ' Set_Buttons still runs if Initialize_Data returned early, so buttons reflect the failed
        ' connection.
        Initialize_Data(ReAuthenticate)
        ' Runs after the load, so an address error can still switch TabControl1 to the address tab
        ' after Initialize_Data set it back to the first page.
        Set_Buttons()
    End Sub

    Sub Add_eMAR_Handlers()
        ' Called before AddHandler so repeated calls do not stack a second subscription, as long
        ' as Remove_eMAR_Handlers detaches this handler.
        Remove_eMAR_Handlers()
        AddHandler Form1.Cells_Instr.CheckedChanged, AddressOf Cells_Instr_CheckChanged
    End Sub

End Module
