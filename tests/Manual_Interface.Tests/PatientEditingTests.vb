Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports PI = Zentaza.Patient_Info_Module
Imports Zentaza.TestSupport

''' <summary>
''' The Patient Profile's part-2 jobs (patient and medication editing) on this machine: patients
''' 99201-99203 and new ones named MIEDIT*, the drug NDC 99999000xx in ZENTAZA, log lines in
''' ZENTAZAHIST; each test removes what it put there.
''' </summary>
Public Class PatientEditingTests
    Implements IDisposable

    ''' <summary>
    ''' Every text the message-box timer answers lands here, together with the markers "UNHANDLED"
    ''' and "FAILED …" added below. Tests assert on it to prove that a message appeared or that
    ''' nothing crashed.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' The timer that Answer_Message_Boxes returns. It keeps running for the whole test and is
    ''' stopped first thing in Dispose.
    ''' </summary>
    Private ReadOnly Boxes As Windows.Forms.Timer
    ''' <summary>What to do with the next modal dialog of a given type that opens.</summary>
    Private Shared ReadOnly Dialog_Actions As New Dictionary(Of String, Action(Of Form))
    ''' <summary>
    ''' This is a WHERE fragment for Clean_Up. It matches the fixed ids and any patient whose last
    ''' name starts with MIEDIT, so patients that tests create with generated ids are swept too.
    ''' Because the subquery reads PATIENT, PATIENT must be cleaned after every table that uses this
    ''' fragment.
    ''' </summary>
    Private Const IDs As String = "IDNO BETWEEN 99201 AND 99203 OR IDNO IN (SELECT IDNO FROM PATIENT WHERE LASTNAME LIKE 'MIEDIT%')"

    ''' <summary>
    ''' Returns the program's default Main instance. After Restart sets it to Nothing, the next call
    ''' builds a new Main, so every use of F after that reaches the new window.
    ''' </summary>
    Private Shared Function F() As Zentaza.Main
        Return Zentaza.My.MyProject.Forms.Main
    End Function

    ''' <summary>
    ''' Dispose calls Remove_Intake_Times only when this holds what Lay_Intake_Times returned as
    ''' True.
    ''' </summary>
    Private ReadOnly Made_Intake_Times As Boolean

    ''' <summary>
    ''' xUnit makes one instance per test, so this runs before each test and Dispose runs after it.
    ''' The databases are made and validated before anything touches them.
    ''' </summary>
    Public Sub New()
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_Sqlite_Tables(MM.Common.Manual_Interface_DataBase)
        MM.Common.Validate_Config_DB(False)
        MM.Common.Validate_SQlite_Config_DB(False)
        Made_Intake_Times = Lay_Intake_Times(MM.Common, MM.Common.Config_DataBase)
        ' Cleaning before seeding removes rows left by an earlier run that ended without Dispose.
        ' Otherwise the inserts below would meet an existing IDNO 99201.
        Clean_Up()
        ' Seeds the one fixed patient with LOCKED '0' and no facility. Several tests assert that
        ' LOCKED is back to '0' after editing, and several rely on the patient having no facility.
        SA("INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, PID, FACILITY_ID, SUSPEND, LOCKED, CITY) VALUES " &
           "(99201, 'ANNA', 'MIEDITA', 'P1', '', 'N', '0', 'OLDTOWN')")
        ' Seeds the patient's one medication. Its INTAKE_TIME holds four ';'-separated quantities
        ' for morning, noon, evening and bedtime: the evening edit below turns '1;0;0;1' into
        ' '1;0;1;1'. REPEATABILITY is the refills count, and SPC_PROCESS 'STD' is its group.
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, DRUG_FORM, INTAKE_TIME, INSTRUCTIONS, REPEATABILITY, ON_HOLD, PROFILE_ONLY, MANUAL_INPUT, SPC_PROCESS, START_DATE, END_DATE) VALUES " &
           "(99201, 1, 'RX9921', '99999000011', 'MIDRUGA', '10 MG', 'TAB', '1;0;0;1', 'TAKE ONE', 3, 'FALSE', 'N', 'Y', 'STD', '2020-01-01', '2099-12-31')")
        ' Adds two drugs to the drug database. 99999000011 matches the seeded medication.
        ' 99999000022 is the one that lookups, additions and the mass change move to. Clean_Up
        ' removes both through the '99999000%' pattern.
        DB("INSERT INTO NDC (NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_FORM, DRUG_MFG, BRAND_NAME, GENERIC_NAME, ACTIVE) VALUES " &
           "('99999000011', 'MIDRUGA', '10 MG', 'TAB', 'MI LABS', 'MIBRAND', 'MIGENERIC', 'TRUE'), ('99999000022', 'MIDRUGB', '20 MG', 'CAP', 'MI LABS', 'MIBRANDB', 'MIGENB', 'TRUE')", MM.Common.Drug_DataBase)
        ' The timer is started only after seeding, so no dialog can appear before the data exists.
        Boxes = Answer_Message_Boxes(Messages)
    End Sub

    ''' <summary>
    ''' DoEvents lets Main's load and show handlers run before a test clicks anything on it.
    ''' </summary>
    Private Shared Sub Start()
        F.Show()
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>The program closed and started again.</summary>
    Private Shared Sub Restart()
        ' Closing Main and clearing the default instance makes Start build a fresh Main. The fresh
        ' window shows what the previous one saved to the database, not what it held in memory.
        F.Close()
        Zentaza.My.MyProject.Forms.Main = Nothing
        Start()
    End Sub

    ''' <summary>
    ''' Intake times come off and the timer stops before forms close, so no tick acts on a closing
    ''' form. Dialog_Actions is shared across instances, so it is emptied; an action left unused
    ''' here would otherwise answer a dialog in the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Made_Intake_Times Then Remove_Intake_Times(MM.Common, MM.Common.Config_DataBase)
        Boxes.Stop()
        F.Auto_Logoff_Timer.Stop()
        F.Close()
        ManualInterfaceTests.Dispose_Forms()
        Dialog_Actions.Clear()
        Clean_Up()
    End Sub

    ''' <summary>
    ''' Detail rows are deleted before their MANUAL_LOG rows because they are found through the
    ''' CHANGE_IDs of those rows. The reverse order would leave the details unreachable.
    ''' </summary>
    Private Shared Sub Clean_Up()
        DB("DELETE FROM MANUAL_LOG_DETAILS WHERE CHANGE_ID IN (SELECT CHANGE_ID FROM MANUAL_LOG WHERE PATIENT_NAME LIKE 'MIEDIT%' OR IDNO = 99201)", "ZENTAZAHIST")
        DB("DELETE FROM MANUAL_LOG WHERE PATIENT_NAME LIKE 'MIEDIT%' OR IDNO = 99201", "ZENTAZAHIST")
        ' PATIENT comes last because IDs finds MIEDIT patients through a subquery on PATIENT.
        ' Deleting it first would leave their medications, groups and extras behind.
        For Each Tb In {"MEDS", "GROUPS", "PATIENT_EXTRA", "PATIENT_PHOTOS", "PATIENT"}
            SA("DELETE FROM " & Tb & " WHERE " & IDs)
        Next
        DB("DELETE FROM NDC WHERE NDC_NO LIKE '99999000%'", MM.Common.Drug_DataBase)
        ' IO.File.Delete does not throw when the file is absent, so this also runs when no test
        ' made the file.
        IO.File.Delete(Global.Common.SQL_Cls.DataDir & "\SS99201.xlsx")
    End Sub

    ''' <summary>
    ''' Runs SQL against the manual-interface database, which holds PATIENT, MEDS, GROUPS and
    ''' PATIENT_EXTRA.
    ''' </summary>
    Private Shared Function SA(Text As String) As Object
        Return DB(Text, MM.Common.Manual_Interface_DataBase)
    End Function

    ''' <summary>
    ''' Tests use the returned object as one value: they compare it with strings or pass it to CLng,
    ''' so each query they send yields a single cell.
    ''' </summary>
    Private Shared Function DB(Text As String, Base As String) As Object
        Return Run_Sql(MM.Common, Base, Text)
    End Function

    ''' <summary>Answers every message box Yes (or closes it) and runs the queued dialog actions.</summary>
    Private Shared Function Answer_Message_Boxes(Texts As List(Of String)) As Windows.Forms.Timer
        ' Test_Support calls this callback for forms on each tick. Texts is the same list as
        ' Messages, so the markers added here are visible to the assertions.
        Return Test_Support.Answer_Message_Boxes(Texts, True, 200, Sub(Fm)
                                                                       ' the program's crash screen: noted and closed without ending the program (its end leaves the open dialog's loop
                                                                       ' running under Mono), so that the test goes on to fail
                                                                       If Fm.Visible AndAlso TypeOf Fm Is Zentaza.Unhandled Then Texts.Add("UNHANDLED") : CType(Fm, Zentaza.Unhandled).Ex.ExitApplication = False : Fm.Close()
                                                                       ' Actions are keyed by the dialog's type name, so at
                                                                       ' most one action waits per dialog type. Queuing
                                                                       ' again under the same name replaces the earlier
                                                                       ' one.
                                                                       If Fm.Visible AndAlso Dialog_Actions.ContainsKey(Fm.GetType.Name) Then
                                                                           Dim Act = Dialog_Actions(Fm.GetType.Name)
                                                                           ' The action is taken out before it runs, so it
                                                                           ' answers one opening only. A dialog that opens
                                                                           ' again stays unanswered unless something queues a
                                                                           ' new action, as the double-click test does.
                                                                           Dialog_Actions.Remove(Fm.GetType.Name)
                                                                           ' Run outside the tick, so that boxes and dialogs the action opens are answered too.
                                                                           Fm.BeginInvoke(Sub()
                                                                                              Try
                                                                                                  Act(Fm)
                                                                                              Catch ex As Exception
                                                                                                  ' On failure the exception text is recorded and the
                                                                                                  ' dialog is closed. Its ShowDialog then returns, so
                                                                                                  ' the test reaches its assertions instead of
                                                                                                  ' hanging.
                                                                                                  Texts.Add("FAILED " & ex.ToString)
                                                                                                  Fm.Close()
                                                                                              End Try
                                                                                          End Sub)
                                                                       End If
                                                                   End Sub)
    End Function

    ''' <summary>
    ''' Gives the index of the named column in MM.Patient_Cols, or -1 when no column has that
    ''' Colname. Row and Select_Only index the grid's cells with it.
    ''' </summary>
    Private Shared Function Col(Name As String) As Integer
        Return MM.Patient_Cols.FindIndex(Function(G) G.Colname = Name)
    End Function

    ''' <summary>
    ''' First throws when no row carries that last name. A patient missing from the grid therefore
    ''' fails the test at this point.
    ''' </summary>
    Private Shared Function Row(LastName As String) As DataGridViewRow
        Return F.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Col("LASTNAME")).Value.ToString = LastName)
    End Function

    ''' <summary>
    ''' Setting CurrentCell also selects that cell, so the selection is cleared again. Afterwards
    ''' exactly one whole row, the patient's, is selected when Edit is pressed.
    ''' </summary>
    Private Shared Sub Select_Only(LastName As String)
        F.DataGridView2.ClearSelection()
        F.DataGridView2.CurrentCell = Row(LastName).Cells(Col("LASTNAME"))
        F.DataGridView2.ClearSelection()
        Row(LastName).Selected = True
    End Sub

    ''' <summary>Opens the patient screen of LastName (Edit), runs Act on it, then presses OK (Cancel when nothing changed).</summary>
    Private Shared Sub Edit_Patient(LastName As String, Act As Action(Of Zentaza.PatientInfo))
        ' The action must be queued before the click. EditButton's PerformClick opens PatientInfo
        ' modally and returns only after it closes, while the timer runs the action in the
        ' meantime.
        Select_Only(LastName)
        Dialog_Actions("PatientInfo") = Sub(Dlg)
                                            Dim P = CType(Dlg, Zentaza.PatientInfo)
                                            Act(P)
                                            If P.OK_Button.Enabled Then P.OK_Button.PerformClick() Else P.Cancel_Button.PerformClick()
                                        End Sub
        ' Returns only after PatientInfo has closed, so assertions after Edit_Patient see what the
        ' dialog saved.
        F.EditButton.PerformClick()
    End Sub

    ''' <summary>A click on a pattern of an intake list: the item checked and selected.</summary>
    Private Shared Sub Check(L As CheckedListBox, Item As Integer)
        ' Checking alone would not match a user's click; the item is also made the selected one,
        ' as a click would do.
        L.SetItemChecked(Item, True)
        L.SelectedIndex = Item
    End Sub

    ''' <summary>The next medication screen: drug MIDRUGB looked up by its NDC, Qty in the morning every day, OK.</summary>
    Private Shared Sub Add_MIDRUGB_On_Next_DrugInfo(Qty As Integer, Rx_No As String)
        ' Queued under "DrugInfo", while Edit_Patient queues under "PatientInfo", so both can wait
        ' at once. The DrugInfo action fires when a button inside PatientInfo opens the medication
        ' screen.
        Dialog_Actions("DrugInfo") = Sub(Dlg)
                                         Dim D = CType(Dlg, Zentaza.DrugInfo)
                                         ' The NDC lookup fills the drug's fields from the drug
                                         ' database row seeded in the constructor. Choose_Button
                                         ' then takes the found drug before quantities are set.
                                         D.NDC_COde.Text = "99999000022"
                                         D.Lookup_NDC.PerformClick()
                                         D.Choose_Button.PerformClick()
                                         D.AM_Qty.Value = Qty
                                         Check(D.AM_ListBox, 0)
                                         D.Rx_No.Text = Rx_No
                                         D.OK_Button.PerformClick()
                                     End Sub
    End Sub

    ''' <summary>
    ''' Finds the row by the PI.Loc_RxName cell. First throws when no medication has that name, and
    ''' only that row stays selected.
    ''' </summary>
    Private Shared Sub Select_Med(P As Zentaza.PatientInfo, Name As String)
        P.Med_GridView.ClearSelection()
        P.Med_GridView.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells(PI.Loc_RxName).Value) = Name).Selected = True
    End Sub

    ''' <summary>Opens medication Name of patient MIEDITA in the medication screen (the handler of its double-click) and runs Act on the screen.</summary>
    Private Shared Sub Open_Med(Name As String, Act As Action(Of Zentaza.DrugInfo))
        ' The DrugInfo action is queued first. It is used when the edit handler, called inside
        ' PatientInfo, opens the medication screen.
        Dialog_Actions("DrugInfo") = Sub(Dlg) Act(CType(Dlg, Zentaza.DrugInfo))
        Edit_Patient("MIEDITA", Sub(P)
                                    Select_Med(P, Name)
                                    ' Calling the handler directly stands for the double-click. It
                                    ' returns after DrugInfo closes, before Edit_Patient presses
                                    ' OK or Cancel.
                                    P.Edit_Med_Button_Click(P, EventArgs.Empty)
                                End Sub)
    End Sub

    <Fact>
    Public Sub New_Patient_Is_Saved_With_Its_Address_And_Logged_And_Edit_Changes_It_After_A_Restart()
        Start()
        ' The logging assertions below depend on this flag, and it is set again after Restart as
        ' well.
        MM.Config.Common.Manual_Int_Log = True
        Dialog_Actions("PatientInfo") = Sub(Dlg)
                                            Dim P = CType(Dlg, Zentaza.PatientInfo)
                                            P.LastNameTextBox.Text = "MIEDITNEW"
                                            P.FirstNameTextBox.Text = "NORA"
                                            P.Adress1TxtBox.Text = "1 MAIN ST"
                                            P.City_TextBox.Text = "NEWTOWN"
                                            P.Allergies.Text = "PEANUTS"
                                            P.OK_Button.PerformClick()
                                        End Sub
        F.NewButton.PerformClick()
        ' MySQL's CONCAT_WS joins with '|' and skips NULL columns. A column left NULL would
        ' shorten the string rather than make it NULL.
        Assert.Equal("NORA|1 MAIN ST|NEWTOWN|PEANUTS", SA("SELECT CONCAT_WS('|', FIRSTNAME, ADRESS1, CITY, ALLERGIES) FROM PATIENT WHERE LASTNAME = 'MIEDITNEW'"))
        ' Creating a patient is expected to leave exactly one detail row, whose FIELD is 'NEW
        ' PATIENT'.
        Assert.Equal("NEW PATIENT", DB("SELECT FIELD FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.PATIENT_NAME LIKE 'MIEDITNEW%'", "ZENTAZAHIST"))
        ' Restart makes Edit read the new patient back from the database, so the city check inside
        ' the dialog proves it was stored.
        Restart()
        MM.Config.Common.Manual_Int_Log = True
        Edit_Patient("MIEDITNEW", Sub(P)
                                      Assert.Equal("NEWTOWN", P.City_TextBox.Text)
                                      P.City_TextBox.Text = "OTHERTOWN"
                                  End Sub)
        Assert.Equal("OTHERTOWN", SA("SELECT CITY FROM PATIENT WHERE LASTNAME = 'MIEDITNEW'"))
        ' The edit's log keeps the value before the change: CITY goes from NEWTOWN to OTHERTOWN,
        ' and OLD_VALUE is NEWTOWN.
        Assert.Equal("NEWTOWN", DB("SELECT OLD_VALUE FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.PATIENT_NAME LIKE 'MIEDITNEW%' AND FIELD = 'CITY'", "ZENTAZAHIST"))
    End Sub

    <Fact>
    Public Sub Medications_Are_Added_Through_The_NDC_Lookup_Changed_And_Deleted()
        Start()
        ' add: the NDC looked up in the drug database, two in the morning
        Add_MIDRUGB_On_Next_DrugInfo(2, "RX9922")
        Dim Rx_Name As String = ""
        ' NewMEd_Button opens DrugInfo, which the queued action fills with MIDRUGB. The row is
        ' then read back from the grid before PatientInfo saves.
        Edit_Patient("MIEDITA", Sub(P)
                                    P.NewMEd_Button.PerformClick()
                                    ' the Rx Name column the screen shows (RXNAME) of the added row
                                    Select_Med(P, "MIDRUGB")
                                    ' Rx_Name is a local captured by the lambda, so its value can
                                    ' be asserted after the dialog closes.
                                    Rx_Name = CStr(P.Med_GridView.SelectedRows(0).Cells(MM.Meds_Cols.FindIndex(Function(G) G.Colname = "RXNAME")).Value)
                                End Sub)
        Assert.Equal("MIDRUGB", Rx_Name)
        ' AM_Qty 2 in the morning gives '2;0;0;0'. The description and form come from the NDC row
        ' of 99999000022.
        Assert.Equal("MIDRUGB|20 MG|CAP|2;0;0;0", SA("SELECT CONCAT_WS('|', NAME, DESCRIPTION, DRUG_FORM, INTAKE_TIME) FROM MEDS WHERE IDNO = 99201 AND RXNO = 'RX9922'"))
        ' change the first one's evening quantity, delete the new one
        Restart()
        ' The evening quantity fills the third slot: '1;0;0;1' becomes '1;0;1;1'. The Instructions
        ' check shows the screen loaded the stored medication.
        Dialog_Actions("DrugInfo") = Sub(Dlg)
                                         Dim D = CType(Dlg, Zentaza.DrugInfo)
                                         Assert.Equal("TAKE ONE", D.Instructions.Text)
                                         D.Ev_Qty.Value = 1
                                         Check(D.Ev_ListBox, 0)
                                         D.OK_Button.PerformClick()
                                     End Sub
        Edit_Patient("MIEDITA", Sub(P)
                                    Select_Med(P, "MIDRUGA")
                                    P.Edit_Med_Button_Click(P, EventArgs.Empty)
                                    Select_Med(P, "MIDRUGB")
                                    ' No Delete_Discontinue action is queued here; the patient has
                                    ' no facility. MIDRUGB must be gone after OK, leaving one row
                                    ' for GROUP_CONCAT.
                                    P.Del_Med_Button.PerformClick()
                                End Sub)
        Assert.Equal("MIDRUGA 1;0;1;1", SA("SELECT GROUP_CONCAT(CONCAT(NAME, ' ', INTAKE_TIME)) FROM MEDS WHERE IDNO = 99201"))
    End Sub
    <Fact>
    Public Sub DrugInfo_Shows_Custom_Dates_On_The_Calendar_Translates_And_Reports_A_Missing_Updater()
        ' Set before Start, so the seeded rows are what the program reads when the medication
        ' opens.
        SA("UPDATE PATIENT SET LANGUAGE = 'FR' WHERE IDNO = 99201")
        Dim D1 As Date = Today.AddDays(3), D2 As Date = Today.AddDays(5)
        ' The morning slot takes the form '1~start:end' with yyMMdd dates; the other three slots
        ' are 0. For D1 three days ahead and D2 five days ahead, the screen lists exactly D1 and
        ' D2 as the selected morning dates.
        SA("UPDATE MEDS SET INTAKE_TIME = '1~" & Format(D1, "yyMMdd") & ":" & Format(D2, "yyMMdd") & ";0;0;0' WHERE IDNO = 99201")
        DB("UPDATE NDC SET DRUG_BATCH = 'B77', DRUG_EXPIRY = '2030-01' WHERE NDC_NO = '99999000011'", MM.Common.Drug_DataBase)
        Start()
        Dim Shown As String = ""
        Open_Med("MIDRUGA", Sub(D)
                                Shown = String.Join("|", D.AM_ListBox.CheckedIndices.Cast(Of Integer)) & " " & D.MonthCalendar_AM.Visible & " " &
                                        String.Join(",", Zentaza.DrugInfo_Module.Selected_Dates_AM.Select(Function(X) Format(X, "yyyy-MM-dd"))) & " " & D.Med_Edit.Visible
                                ' FL_Instr is read after Translate. The assertions expect the text
                                ' to end with the original "TAKE ONE]" and the bracket not to be
                                ' empty.
                                D.Translate_Btn.PerformClick()
                                Shown &= " [" & D.FL_Instr.Text & "]"
                                ' Med_Edit's click is expected to add "Could Not find the Update
                                ' Med Info Program" to Messages. Cancel then closes the screen
                                ' unchanged.
                                D.Med_Edit.PerformClick()
                                D.Cancel_Button.PerformClick()
                            End Sub)
        ' Expected: the checked morning pattern is Chk_Custom, the calendar shows, and the two
        ' custom dates are listed.
        Assert.Equal(Zentaza.DrugInfo_Module.Chk_Custom & " True " & Format(D1, "yyyy-MM-dd") & "," & Format(D2, "yyyy-MM-dd") & " True", Shown.Substring(0, Shown.IndexOf(" [")))
        ' the translation stand-in's French of the instructions
        Assert.EndsWith("TAKE ONE]", Shown)
        Assert.NotEqual(" []", Shown.Substring(Shown.IndexOf(" [")))
        Assert.Contains(Messages, Function(M) M.Contains("Could Not find the Update Med Info Program"))
    End Sub

    <Fact>
    Public Sub Hold_And_Discontinue_Mark_The_Medication_And_Save_It()
        Start()
        Edit_Patient("MIEDITA", Sub(P)
                                    ' Context_Row tells the hold menu item which grid row it acts
                                    ' on, as a right-click would set it. Row 0 is the only
                                    ' medication.
                                    PI.Context_Row = 0
                                    P.HoldMedToolStripMenuItem.PerformClick()
                                End Sub)
        ' Holding marks ON_HOLD 'TRUE'. HOLD_DATE ends up as the medication's seeded END_DATE,
        ' 2099-12-31.
        Assert.Equal("TRUE 2099-12-31", SA("SELECT CONCAT(ON_HOLD, ' ', DATE(HOLD_DATE)) FROM MEDS WHERE IDNO = 99201"))
        ' an eMAR facility's medication is discontinued through Delete_Discontinue
        Restart()
        ' an eMAR facility of this test's own (2D eMAR from company D), with the GUID ZentazaConfig gives every facility it saves
        MM.Config.Common.Facilities.Add(New Common.Non_SQL.Facility_Struc With {.Facility_ID = "MIEDIT EMAR", .Facility_name = "Miedit eMAR", .Facility_eMAR_Cie = "D", .Facility_eMAR_2D = True, .Facility_GUID = Guid.NewGuid.ToString})
        Dim Fac As Common.Non_SQL.Facility_Struc = MM.Config.Common.Facilities.FirstOrDefault(Function(X) X.Facility_ID = "MIEDIT EMAR")
        Assert.False(Fac.Facility_ID Is Nothing, "a facility is configured")
        Try
            ' With this facility, Del_Med_Button goes through Delete_Discontinue, which has an
            ' action queued below.
            SA("UPDATE PATIENT SET FACILITY_ID = '" & Fac.Facility_ID & "' WHERE IDNO = 99201")
            Dim Med_Shown As String = ""
            Dialog_Actions("Delete_Discontinue") = Sub(Dlg)
                                                       Dim D = CType(Dlg, Zentaza.Delete_Discontinue)
                                                       Med_Shown = D.Med_Data.Text
                                                       ' The discontinue date is set to tomorrow. The
                                                       ' medication is then expected to be gone from MEDS,
                                                       ' so COUNT is 0.
                                                       D.DateTimePicker1.Value = Today.AddDays(1)
                                                       D.OK_Button.PerformClick()
                                                   End Sub
            Edit_Patient("MIEDITA", Sub(P)
                                        Select_Med(P, "MIDRUGA")
                                        P.Del_Med_Button.PerformClick()
                                    End Sub)
            Assert.Equal("MIDRUGA 10 MG", Med_Shown)
        Finally
            MM.Config.Common.Facilities.Remove(Fac)
        End Try
        Assert.Equal(0L, CLng(SA("SELECT COUNT(*) FROM MEDS WHERE IDNO = 99201")))
    End Sub

    <Fact>
    Public Sub Med_Grouping_Saves_The_Intake_Times_Of_A_Group()
        Start()
        ' an intake-time set of this test's own for the group to take
        Dim Times As New Common.Non_SQL.Int_Times_Struc With {.Int_Name = "MIEDIT TIMES"}
        ' The new set is appended last. The action picks the combo's last item, expecting the list
        ' to follow Intake_Times' order, and the set is taken out again in Finally.
        MM.Config.Common.Intake_Times.Add(Times)
        Dim Names As String = ""
        Dialog_Actions("Meds_Grouping") = Sub(Dlg)
                                              Dim G = CType(Dlg, Zentaza.Meds_Grouping)
                                              ' The STD list must contain the seeded MIDRUGA, and
                                              ' OK is expected to store a GROUPS row for STD.
                                              Names = String.Join("|", G.STD_Lv.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
                                              G.Int_Time_STD.SelectedIndex = G.Int_Time_STD.Items.Count - 1
                                              G.OK_Button.PerformClick()
                                          End Sub
        Try
            Edit_Patient("MIEDITA", Sub(P) P.Int_Time_Cust.PerformClick())
        Finally
            MM.Config.Common.Intake_Times.Remove(Times)
        End Try
        Assert.Contains("MIDRUGA", Names)
        Assert.Equal("STD", SA("SELECT SPC_PROCESS FROM GROUPS WHERE IDNO = 99201"))
    End Sub

    <Fact>
    Public Sub Med_Grouping_Lets_Each_Numbered_Slot_Of_A_Med_Be_Dragged()
        ' '##' separates two intakes inside each slot. Here the morning holds 1 and 2, each with
        ' its own instruction, and SPC_PROCESS gives each intake its group, split by '|'.
        SA("UPDATE MEDS SET INTAKE_TIME = '1##2;0##0;0##0;0##0', INSTRUCTIONS = 'TAKE ONE##TAKE TWO', SPC_PROCESS = 'STD|STD' WHERE IDNO = 99201")
        Start()
        Dim Cursors_Shown As New List(Of String)
        Dialog_Actions("Meds_Grouping") = Sub(Dlg)
                                              Dim G = CType(Dlg, Zentaza.Meds_Grouping)
                                              For Each Item As ListViewItem In G.STD_Lv.Items    ' the mouse rests on each slot
                                                  ' OnItemMouseHover is protected, so it is called by
                                                  ' reflection to stand for the mouse resting on each
                                                  ' item.
                                                  GetType(ListView).GetMethod("OnItemMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                      Invoke(G.STD_Lv, {New ListViewItemMouseHoverEventArgs(Item)})
                                                  Cursors_Shown.Add(Item.Text & If(G.STD_Lv.Cursor Is Cursors.Hand, " Hand", " No"))
                                              Next
                                              G.Cancel_Button.PerformClick()
                                          End Sub
        Edit_Patient("MIEDITA", Sub(P) P.Int_Time_Cust.PerformClick())
        ' Both numbered slots of the one medication are expected to show the Hand cursor. Sorting
        ' removes any dependence on item order.
        Assert.Equal({"(1) MIDRUGA Hand", "(2) MIDRUGA Hand"}, Cursors_Shown.OrderBy(Function(S) S))
    End Sub

    <Fact>
    Public Sub Groups_Of_Two_Intake_Times_Are_Saved_From_The_Open_Patient()
        ' a second medication in group GR1, the groups on two intake-time sets
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, DRUG_FORM, INTAKE_TIME, INSTRUCTIONS, REPEATABILITY, ON_HOLD, PROFILE_ONLY, MANUAL_INPUT, SPC_PROCESS, START_DATE, END_DATE) VALUES " &
           "(99201, 2, 'RX9923', '99999000022', 'MIDRUGB', '20 MG', 'CAP', '0;1;0;0', 'TAKE TWO', 1, 'FALSE', 'N', 'Y', 'GR1', '2020-01-01', '2099-12-31')")
        ' Two groups, each with an intake-time set, plus a second medication in GR1 (noon quantity
        ' 1). This should make the patient show Mult_Intake_Times after grouping.
        SA("INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES) VALUES (99201, 'STD', 'Zentaza'), (99201, 'GR1', 'Zentaza')")
        Start()
        Dim Times As New Common.Non_SQL.Int_Times_Struc With {.Int_Name = "MIEDIT TIMES"}
        MM.Config.Common.Intake_Times.Add(Times)
        Dialog_Actions("Meds_Grouping") = Sub(Dlg)
                                              Dim G = CType(Dlg, Zentaza.Meds_Grouping)
                                              ' Only GR1 is moved to the new set. STD keeps its
                                              ' own, so the groups end on two different
                                              ' intake-time sets.
                                              G.Int_Time_GR1.SelectedItem = "MIEDIT TIMES"
                                              G.OK_Button.PerformClick()
                                          End Sub
        Dim Multiple As Boolean
        Try
            Edit_Patient("MIEDITA", Sub(P)
                                        P.Int_Time_Cust.PerformClick()
                                        Multiple = P.Mult_Intake_Times.Visible
                                    End Sub)
        Finally
            MM.Config.Common.Intake_Times.Remove(Times)
        End Try
        Assert.True(Multiple)
        Assert.Equal("MIEDIT TIMES", SA("SELECT INTAKE_TIMES FROM GROUPS WHERE IDNO = 99201 AND SPC_PROCESS = 'GR1'"))
        ' The patient is expected to be unlocked again once the edit closes.
        Assert.Equal("0", SA("SELECT LOCKED FROM PATIENT WHERE IDNO = 99201"))
    End Sub

    <Fact>
    Public Sub A_New_Patient_With_A_Medication_Opens_Again_In_Edit_With_Its_Medication_And_Is_Released()
        Start()
        ' Empty Rx number. The action waits until NewMEd_Button inside the new patient's screen
        ' opens DrugInfo.
        Add_MIDRUGB_On_Next_DrugInfo(1, "")
        Dialog_Actions("PatientInfo") = Sub(Dlg)
                                            Dim P = CType(Dlg, Zentaza.PatientInfo)
                                            P.LastNameTextBox.Text = "MIEDITMEDS"
                                            P.FirstNameTextBox.Text = "NORA"
                                            P.NewMEd_Button.PerformClick()
                                            P.OK_Button.PerformClick()
                                        End Sub
        F.NewButton.PerformClick()
        Dim Shown As New List(Of Object)
        ' the medication (its hours saved, no facility's hours to default to) opened: a second intake time in the evening
        Dialog_Actions("DrugInfo") = Sub(Dlg)
                                         Dim D = CType(Dlg, Zentaza.DrugInfo)
                                         ' New_Time adds a second intake. Its evening quantity 1
                                         ' is expected to store '1##0;0##0;0##1;0##0', with both
                                         ' morning hours '08:00' joined by '|'.
                                         D.New_Time.PerformClick()
                                         D.Ev_Qty.Value = 1
                                         Check(D.Ev_ListBox, 0)
                                         D.OK_Button.PerformClick()
                                     End Sub
        Edit_Patient("MIEDITMEDS", Sub(P)
                                       ' what the grid paints of the medication: its cells' formatted values
                                       For Each C As DataGridViewCell In P.Med_GridView.Rows(0).Cells
                                           ' FormattedValue runs the grid's formatting for each
                                           ' cell, so painting problems show as UNHANDLED.
                                           Shown.Add(C.FormattedValue)
                                       Next
                                       Select_Med(P, "MIDRUGB")
                                       P.Edit_Med_Button_Click(P, EventArgs.Empty)
                                   End Sub)
        Assert.DoesNotContain("UNHANDLED", Messages)
        Assert.Contains("MIDRUGB", Shown)
        Assert.Equal("1##0;0##0;0##1;0##0 08:00|08:00", SA("SELECT CONCAT(INTAKE_TIME, ' ', AM_HOA) FROM MEDS T1, PATIENT T2 WHERE T1.IDNO = T2.IDNO AND LASTNAME = 'MIEDITMEDS'"))
        Assert.Equal("0", SA("SELECT LOCKED FROM PATIENT WHERE LASTNAME = 'MIEDITMEDS'"))
    End Sub

    <Fact>
    Public Sub An_Imported_PRN_Medication_Of_A_Patient_Without_Facility_Opens_With_The_Default_Hours()
        Start()
        ' a PRN medication imported as DispBatch's import writes it: no hold date, no hours
        Dim Med = MM.Common.Search_Med_From_M_Line(MM.Common.Read_M_Line("RX9924,MIDRUGB,CAP,20 MG,10,TAKE AS NEEDED,,PRN2,99999000022"), MM.Config.Common.Interface_Name, 99201)
        Med.Med_No = MM.Common.Get_Next_Pill_No(99201)
        MM.Common.DO_Import_Insert(Med)
        ' The trailing space shows the four hour columns are empty strings: a NULL in CONCAT would
        ' make it NULL, and CONCAT_WS would then drop it with its separator. HOLD_DATE reads as
        ' 0001-01-01.
        Assert.Equal("0001-01-01 PRN2 ", SA("SELECT CONCAT_WS(' ', DATE(HOLD_DATE), INTAKE_TIME, CONCAT(AM_HOA, PM_HOA, SP_HOA, HS_HOA)) FROM MEDS WHERE RXNO = 'RX9924'"))
        Dim Hours As String = ""
        Open_Med("MIDRUGB", Sub(D)
                                ' With no stored hours and no facility, the four times are
                                ' expected to show the defaults, and Error_Info to stay empty.
                                Hours = String.Join(" ", {D.Morning_Time, D.Noon_Time, D.Evening_Time, D.Bed_Time}.Select(Function(T) Format(T.Value, "HH:mm"))) & "|" & D.Error_Info.Text
                                D.Cancel_Button.PerformClick()
                            End Sub)
        Assert.DoesNotContain("UNHANDLED", Messages)
        ' and no intake error: its four slots hold no quantity
        Assert.Equal("08:00 11:30 17:30 20:00|", Hours)
    End Sub

    <Fact>
    Public Sub Drug_Information_Steps_Only_Between_The_Intakes_It_Has()
        Start()
        ' per step: the intake shown, its morning quantity, and whether "<==", "Next ==>" and "Delete Current" are enabled
        Dim States As New List(Of String)
        Open_Med("MIDRUGA", Sub(D)
                                ' The record joins the current intake number, morning quantity and
                                ' three enabled flags. Trace: the seed starts at intake 0 with
                                ' quantity 1 and all buttons off. New_Time gives 1 0 True False
                                ' True, Previous gives 0 1 False True True, and Next returns to
                                ' intake 1.
                                Dim State = Sub() States.Add(String.Join(" ", Zentaza.DrugInfo_Module.Cur_Intake_No, CInt(D.AM_Qty.Value), D.Previous_Time.Enabled, D.Next_Time.Enabled, D.Delete_Current.Enabled))
                                State()
                                D.New_Time.PerformClick()
                                State()
                                D.Previous_Time.PerformClick()
                                State()
                                D.Next_Time.PerformClick()
                                State()
                                D.Cancel_Button.PerformClick()
                            End Sub)
        Assert.DoesNotContain("UNHANDLED", Messages)
        Assert.Equal({"0 1 False False False", "1 0 True False True", "0 1 False True True", "1 0 True False True"}, States)
    End Sub

    <Fact>
    Public Sub A_Cancelled_New_On_An_Empty_Patient_Table_Leaves_The_Next_New_Its_Own_Number()
        ' PATIENT empty for this test: its rows kept aside
        SA("RENAME TABLE PATIENT TO PATIENT_MIKEEP")
        SA("CREATE TABLE PATIENT LIKE PATIENT_MIKEEP")
        Dim Ids As New List(Of Integer)
        Try
            Start()
            For I As Integer = 1 To 2
                Dialog_Actions("PatientInfo") = Sub(Dlg)
                                                    ' The id is read when each New dialog opens. After
                                                    ' the first dialog is cancelled, the second must
                                                    ' still be given a larger number.
                                                    Ids.Add(PI.IDNO)
                                                    CType(Dlg, Zentaza.PatientInfo).Cancel_Button.PerformClick()
                                                End Sub
                F.NewButton.PerformClick()
            Next
        Finally
            SA("DROP TABLE PATIENT")
            SA("RENAME TABLE PATIENT_MIKEEP TO PATIENT")
        End Try
        Assert.Equal(2, Ids.Count)
        Assert.True(Ids(1) > Ids(0))
    End Sub

    <Fact>
    Public Sub Patient_Information_Shows_Its_Buttons_At_Its_First_Size()
        Start()
        Dim Grid_Bottom, Ok_Top, Ok_Bottom, Height As Integer
        Edit_Patient("MIEDITA", Sub(P)
                                    Grid_Bottom = P.Med_GridView.Bottom
                                    Ok_Top = P.OK_Button.Top
                                    Ok_Bottom = P.OK_Button.Bottom
                                    Height = P.ClientSize.Height
                                End Sub)
        ' inside the window, not under the medications grid
        Assert.InRange(Ok_Bottom, 1, Height)
        Assert.True(Grid_Bottom < Ok_Top, "grid bottom " & Grid_Bottom & ", OK top " & Ok_Top)
    End Sub

    <Fact>
    Public Sub One_Double_Click_On_A_Medication_Opens_It_Once_And_Keeps_The_Refills_Typed()
        Start()
        Dim Opened As Integer
        ' The action queues itself again after each opening. A second DrugInfo would therefore be
        ' answered and counted too, so Opened being 1 proves a single opening.
        Dim Answer As Action(Of Form) = Sub(Dlg)
                                             Dim D = CType(Dlg, Zentaza.DrugInfo)
                                             Opened += 1
                                             D.Refills.Text = "7"
                                             D.OK_Button.PerformClick()
                                             Dialog_Actions("DrugInfo") = Answer
                                         End Sub
        Dialog_Actions("DrugInfo") = Answer
        Edit_Patient("MIEDITA", Sub(P)
                                    Select_Med(P, "MIDRUGA")
                                    Dim Cell = P.Med_GridView.SelectedRows(0).Cells(MM.Meds_Cols.FindIndex(Function(G) G.Colname = "RXNAME"))
                                    ' the events Mono's grid raises for one double-click on a cell
                                    Dim Raise = Sub(Name As String, Args As Object) GetType(DataGridView).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(P.Med_GridView, {Args})
                                    Raise("OnCellDoubleClick", New DataGridViewCellEventArgs(Cell.ColumnIndex, Cell.RowIndex))
                                    Raise("OnCellContentDoubleClick", New DataGridViewCellEventArgs(Cell.ColumnIndex, Cell.RowIndex))
                                    Raise("OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(Cell.ColumnIndex, Cell.RowIndex, 3, 3, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
                                    ' Removes the re-queued Answer so it cannot answer a later
                                    ' dialog.
                                    Dialog_Actions.Remove("DrugInfo")
                                End Sub)
        Assert.Equal(1, Opened)
        ' The Refills text of 7 is expected to be saved as REPEATABILITY, replacing the seeded 3.
        Assert.Equal(7L, CLng(SA("SELECT REPEATABILITY FROM MEDS WHERE IDNO = 99201")))
    End Sub

    <Fact>
    Public Sub NDC_Mass_Change_Moves_The_Ticked_Prescriptions_To_The_Chosen_Drug_And_Logs_It()
        Start()
        MM.Config.Common.Manual_Int_Log = True
        ' the configured drug forms MedInfo offers
        MM.Config.Common.Drug_Forms.Add(New Common.Non_SQL.Drug_Forms_Struc With {.Form = "TAB"})
        MM.Config.Common.Drug_Forms.Add(New Common.Non_SQL.Drug_Forms_Struc With {.Form = "CAP"})
        Dialog_Actions("Mass_NDC_Chg") = Sub(Dlg)
                                             Dim M = CType(Dlg, Zentaza.Mass_NDC_Chg)
                                             ' Srch_NDC is private, so it is set by reflection.
                                             ' Fill_Grid then lists the prescriptions of drug
                                             ' 99999000011, and Select_All ticks them all.
                                             GetType(Zentaza.Mass_NDC_Chg).GetField("Srch_NDC", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(M, "99999000011")
                                             M.Fill_Grid()
                                             M.Select_All.PerformClick()
                                             ' the replacement as MedInfo's NDC lookup fills it (under the test runner MedInfo would
                                             ' look up the runner's own arguments when shown)
                                             Dim I = Zentaza.My.MyProject.Forms.MedInfo
                                             I.NDC_Code.Text = "99999000022"
                                             ' The private lookup is invoked with False as its
                                             ' third argument, on MedInfo's default instance,
                                             ' which the mass change reads for the replacement
                                             ' drug.
                                             GetType(Zentaza.MedInfo).GetMethod("Lookup_NDC_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(I, {I, EventArgs.Empty, False})
                                             ' New_Med_Chosen is set the way choosing a drug
                                             ' would. Set_Buttons then updates the buttons before
                                             ' Apply is pressed.
                                             GetType(Zentaza.Mass_NDC_Chg).GetField("New_Med_Chosen", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(M, True)
                                             M.Set_Buttons()
                                             M.Apply.PerformClick()
                                             M.Cancel_Button.PerformClick()
                                         End Sub
        F.NDCMassiveChangeToolStripMenuItem.PerformClick()
        ' The ticked prescription is expected to carry the new NDC and drug name, and the log to
        ' hold a NEW_VALUE with that NDC.
        Assert.Equal("99999000022 MIDRUGB", SA("SELECT CONCAT(NDC, ' ', NAME) FROM MEDS WHERE IDNO = 99201"))
        Assert.NotNull(DB("SELECT T2.NEW_VALUE FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.IDNO = 99201 AND T2.NEW_VALUE LIKE '%99999000022%'", "ZENTAZAHIST"))
    End Sub

    <Fact>
    Public Sub Additional_Info_Sheet_Is_Kept_In_PATIENT_EXTRA_And_Starts_From_The_Template()
        ' IDNO -1 holds the template. The test deletes it at the end only when it did not exist
        ' before.
        Dim Had_Template As Boolean = CLng(SA("SELECT COUNT(*) FROM PATIENT_EXTRA WHERE IDNO = -1")) > 0
        Start()
        ' the template, then the patient's sheet made from it
        Dialog_Actions("ReoGridEditor") = Sub(Dlg) Dlg.Close()
        F.DefineAdditionInfoTemplateToolStripMenuItem.PerformClick()
        ' The stored template sheet is checked only by its leading characters.
        Assert.True(CStr(SA("SELECT S_SHEET FROM PATIENT_EXTRA WHERE IDNO = -1")).StartsWith("504B"))
        Dialog_Actions("ReoGridEditor") = Sub(Dlg) Dlg.Close()
        Edit_Patient("MIEDITA", Sub(P) P.Extra_Info.PerformClick())
        Assert.True(CStr(SA("SELECT S_SHEET FROM PATIENT_EXTRA WHERE IDNO = 99201")).Length > 0)
        Restart()
        ' After Restart, the grid's ADDINFO cell must not hold the No_Icon object; the reference
        ' comparison shows the patient has a sheet.
        Assert.NotSame(MM.No_Icon, Row("MIEDITA").Cells(Col("ADDINFO")).Value)
        If Not Had_Template Then SA("DELETE FROM PATIENT_EXTRA WHERE IDNO = -1")
    End Sub

    <Fact>
    Public Sub Startup_Caps_Refills_And_Synchronises_Meds_With_The_Drug_Database()
        ' Refills of 150 exceed what start-up allows, and the name and brand differ from the NDC
        ' row, so both start-up jobs have something to change.
        SA("UPDATE MEDS SET REPEATABILITY = 150, NAME = 'OLDNAME', BRAND_NAME = '' WHERE IDNO = 99201")
        Start()
        ' Start-up lowers the refills off the test thread. This polls up to 600 times at 100 ms,
        ' about a minute, before asserting 99.
        For I As Integer = 1 To 600
            If CLng(SA("SELECT REPEATABILITY FROM MEDS WHERE IDNO = 99201")) = 99 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(99L, CLng(SA("SELECT REPEATABILITY FROM MEDS WHERE IDNO = 99201")))
        MM.Config.Common.Man_Int_Main_Synchro = True
        MM.Config.Common.Manual_Int_Log = True
        ' Apply_Med_Changes runs on a fresh Thread_Startup, with synchronisation and logging on.
        ' It copies MIDRUGA and MIBRAND from the drug database and logs OLDNAME under source 'MED
        ' SYNCHRO'.
        Call New Zentaza.Thread_Startup().Apply_Med_Changes()
        Assert.Equal("MIDRUGA MIBRAND", SA("SELECT CONCAT(NAME, ' ', BRAND_NAME) FROM MEDS WHERE IDNO = 99201"))
        Assert.Equal("OLDNAME", DB("SELECT T2.OLD_VALUE FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.IDNO = 99201 AND T1.SOURCE = 'MED SYNCHRO' AND T2.FIELD = 'RX NAME'", "ZENTAZAHIST"))
    End Sub

    <Fact>
    Public Sub A_Medication_Whose_Save_Fails_Is_Kept_As_It_Was()
        Start()
        ' four intakes a day: their four morning hours (23 characters) do not fit AM_HOA, so the insert fails
        Open_Med("MIDRUGA", Sub(D)
                                For I As Integer = 1 To 3
                                    ' Three more intakes make four. Their morning hours, like
                                    ' '08:00|08:00|08:00|08:00', are 23 characters.
                                    D.New_Time.PerformClick()
                                    D.AM_Qty.Value = 1
                                    Check(D.AM_ListBox, 0)
                                Next
                                D.OK_Button.PerformClick()
                            End Sub)
        Assert.DoesNotContain("UNHANDLED", Messages)
        ' After the failed save, no crash is expected, and the row keeps its seeded '1;0;0;1'.
        Assert.Equal("MIDRUGA 1;0;0;1", SA("SELECT GROUP_CONCAT(CONCAT(NAME, ' ', INTAKE_TIME)) FROM MEDS WHERE IDNO = 99201"))
    End Sub

    <Fact>
    Public Sub Deleting_The_First_Intake_Keeps_The_Hours_Of_The_Other()
        ' Two morning intakes with their own instructions and hours. Deleting the first, which is
        ' current when the screen opens, should leave '2;0;0;0', 'TAKE TWO' and '09:00'.
        SA("UPDATE MEDS SET INTAKE_TIME = '1##2;0##0;0##0;0##0', INSTRUCTIONS = 'TAKE ONE##TAKE TWO', AM_HOA = '08:00|09:00' WHERE IDNO = 99201")
        Start()
        Open_Med("MIDRUGA", Sub(D)
                                D.Delete_Current.PerformClick()
                                D.OK_Button.PerformClick()
                            End Sub)
        Assert.DoesNotContain("UNHANDLED", Messages)
        Assert.Equal("2;0;0;0 TAKE TWO 09:00", SA("SELECT CONCAT_WS(' ', INTAKE_TIME, INSTRUCTIONS, AM_HOA) FROM MEDS WHERE IDNO = 99201"))
    End Sub
End Class
