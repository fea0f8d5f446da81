Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' The Patient Profile's part-3 jobs, each run from the main window's menus and buttons: the test
''' patients (IDNO 99401-99403, last names starting with MIXP; the CSV one CSVMIXP) in ZENTAZASA,
''' the files they write in DataDir; each test removes what it put there.
''' </summary>
Public Class ImportExportPrintTests
    Implements IDisposable

    ''' <summary>What to do with a dialog of a given type while it is open (True when done).</summary>
    Private Shared ReadOnly Actions As New Dictionary(Of String, Func(Of Form, Boolean))
    ''' <summary>Answers the message boxes (their texts kept in Said) and runs the Actions.</summary>
    Private ReadOnly Boxes As Windows.Forms.Timer
    ''' <summary>
    ''' Shared, like Actions, so the timer callback and the lambdas every test registers all write
    ''' to one list. Dispose clears it, so each test starts with no recorded message-box texts.
    ''' Tests then assert that a text is or is not among them.
    ''' </summary>
    Private Shared ReadOnly Said As New List(Of String)
    ''' <summary>
    ''' Read once for the class. It is the folder where export, print and calendar files are written
    ''' and read back, and where Clean_Up deletes them.
    ''' </summary>
    Private Shared ReadOnly DataDir As String = Global.Common.SQL_Cls.DataDir

    ''' <summary>
    ''' Returns the My.Forms default instance of the main window. Dispose closes it, and the next
    ''' test's constructor calls Show on it again.
    ''' </summary>
    Private Shared Function F() As Zentaza.Main
        Return Zentaza.My.MyProject.Forms.Main
    End Function

    Public Sub New()
        ' The databases and the manual interface SQLite tables are created and validated before
        ' any SQL runs. The INSERTs below need the tables to exist.
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_Sqlite_Tables(MM.Common.Manual_Interface_DataBase)
        ' Leftovers are removed before seeding, because the INSERTs use fixed IDNOs 99401 and
        ' 99402. A run that stopped before Dispose would otherwise make them collide with existing
        ' rows.
        Clean_Up()
        ' ANNA's comment gets a real CR LF through CONCAT, so the calendar and patient-list tests
        ' can see how a line break comes out. BOB has an empty comment and, further down, no
        ' medications.
        SA("INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, PID, BIRTHDATE, FACILITY_ID, SUSPEND, LOCKED, COMMENT, LAST_DISP_DATE) VALUES " &
           "(99401, 'ANNA', 'MIXP', 'X1', '1950-02-03', 'MIXP HOME', 'N', '0', CONCAT('Two lines^', CHAR(13), CHAR(10), 'of comment'), '2026-12-20'), " &
           "(99402, 'BOB', 'MIXP2', 'X2', '1960-04-05', 'MIXP HOME', 'N', '0', '', '2026-12-22')")
        ' Both medications belong to 99401. Pill 1 has INTAKE_TIME 1000 and SPC_PROCESS STD. The
        ' print test later expects 0800, which is the GROUPS row's INTAKE_TIMES for STD, not the
        ' medication's own time.
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, INTAKE_TIME, START_DATE, SPC_PROCESS) VALUES " &
           "(99401, 1, 'RX4011', '00000009941', 'MIXPOL', '10 MG', '1000', '2026-12-01', 'STD'), (99401, 2, 'RX4012', '00000009942', 'MIXPAM', '5 MG', '0010', '2026-12-02', '')")
        ' The GROUPS, PATIENT_EXTRA and PATIENT_PHOTOS rows give the export more than PATIENT and
        ' MEDS to carry. All of them are compared through Other_Data.
        SA("INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES (99401, 'STD', '0800', 'T1')")
        SA("INSERT INTO PATIENT_EXTRA (IDNO, S_SHEET) VALUES (99401, 'SHEET1')")
        ' The PHOTO value is arbitrary text. It only has to survive the export and import
        ' unchanged.
        SA("INSERT INTO PATIENT_PHOTOS (IDNO, PHOTO) VALUES (99401, 'UEhPVE8=')")
        ' Each tick runs the action registered under the name of a visible form's type. An action
        ' that returns False stays registered and is tried again on a later tick, for example
        ' while OK is still disabled. An action that returns True is removed, so it acts only once
        ' per registration.
        Boxes = Answer_Message_Boxes(Said, True, 200, Sub(Fm)
                                                          If Fm.Visible AndAlso Actions.ContainsKey(Fm.GetType.Name) Then
                                                              If Actions(Fm.GetType.Name)(Fm) Then Actions.Remove(Fm.GetType.Name)
                                                          End If
                                                      End Sub)
        ' Show followed by DoEvents lets the window's load handlers and first paint run before a
        ' test starts clicking.
        F.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The answering timer stops first, so no action fires on forms while they close. The
        ' auto-logoff timer stops before Close so it cannot tick on the closed window. Actions and
        ' Said are shared, so they are emptied for the next test. Clean_Up runs last, once nothing
        ' holds the rows.
        Boxes.Stop()
        F.Auto_Logoff_Timer.Stop()
        F.Close()
        ManualInterfaceTests.Dispose_Forms()
        Actions.Clear()
        Said.Clear()
        Clean_Up()
    End Sub

    Private Shared Sub Clean_Up()
        ' The child tables are emptied before PATIENT because their subquery finds the MIXP
        ' patients through PATIENT. CSV-imported patients get IDNOs outside 99401-99403 and are
        ' reached only through that LASTNAME match, for example CSVMIXP.
        For Each Tb In {"MEDS", "GROUPS", "PATIENT_EXTRA", "PATIENT_PHOTOS", "NEXTPILL"}
            SA("DELETE FROM " & Tb & " WHERE IDNO IN (SELECT IDNO FROM PATIENT WHERE LASTNAME LIKE '%MIXP%') OR IDNO BETWEEN 99401 AND 99403")
        Next
        SA("DELETE FROM PATIENT WHERE LASTNAME LIKE '%MIXP%' OR IDNO BETWEEN 99401 AND 99403")
        SA("DELETE FROM HL7 WHERE FILE LIKE 'MIXP%'")
        ' The eMAR tables are matched by the MIXP GUID prefix that every pack row in these tests
        ' uses. The last statement uses the LTCDSPSR schema on the default connection.
        SA("DELETE FROM PACK WHERE PACK_GUID LIKE 'MIXP%'", MM.Common.eMAR_DataBase)
        SA("DELETE FROM PACK_EVENT WHERE PACK_GUID LIKE 'MIXP%'", MM.Common.eMAR_DataBase)
        SA("DELETE FROM PACK_DETAIL WHERE PACK_GUID LIKE 'MIXP%'", MM.Common.eMAR_DataBase)
        SA("DELETE FROM LTCDSPSR.PACK WHERE PACK_GUID LIKE 'MIXP%'")
        ' Exports are found by pattern because their names carry a timestamp. The other files have
        ' fixed names, and each is deleted only if present.
        For Each Fl In IO.Directory.GetFiles(DataDir, "EXPORT ZENTAZA *.dat").Concat({DataDir & "\DISPMANUAL.TXT", DataDir & "\DSPCALENDAR.TXT", DataDir & "\MIXP.CSV", DataDir & "\IMPORT_CSV.DAT"})
            If IO.File.Exists(Fl) Then IO.File.Delete(Fl)
        Next
    End Sub

    ''' <summary>
    ''' Runs on the manual interface database unless Base names another. The returned object is
    ''' ignored for statements and read with ToString or CInt for scalar queries.
    ''' </summary>
    Private Shared Function SA(Text As String, Optional Base As String = Nothing) As Object
        Return Run_Sql(MM.Common, If(Base, MM.Common.Manual_Interface_DataBase), Text)
    End Function

    ''' <summary>Every row of a query as one "|"-joined text, in order.</summary>
    Private Shared Function Rows(Text As String) As String
        ' Uses its own connection and asserts that it opened. Fields are joined with "|" and rows
        ' with LF, so two patients give "99401|ANNA|…" LF "99402|BOB|…". A NULL field gives an
        ' empty text, and no rows give "".
        Dim Res As New List(Of String)
        Dim Conn As MySqlConnection = Nothing
        Assert.True(MM.Common.OpenConnection2(Conn, MM.Common.Manual_Interface_DataBase, False, False))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = Text
            Using R = Cmd.ExecuteReader
                While R.Read
                    Res.Add(String.Join("|", Enumerable.Range(0, R.FieldCount).Select(Function(I) R(I).ToString)))
                End While
            End Using
        End Using
        ' The connection is not in a Using block, so it is closed by hand after the reader and
        ' command are disposed.
        Conn.Close()
        Return String.Join(vbLf, Res)
    End Function

    ''' <summary>
    ''' The patient columns the export and import round trip must give back unchanged. The two fixed
    ''' IDNOs keep other patients out.
    ''' </summary>
    Private Const Patient_Data As String = "SELECT IDNO, FIRSTNAME, LASTNAME, BIRTHDATE, FACILITY_ID, COMMENT, LAST_DISP_DATE FROM PATIENT WHERE IDNO BETWEEN 99401 AND 99402 ORDER BY IDNO"
    ''' <summary>
    ''' Four tables are stacked into the same six columns. The '' and NULL padding keeps the UNION
    ''' column counts equal. ORDER BY 1, 2, 3 makes the text comparable before and after, whatever
    ''' order the import inserts in.
    ''' </summary>
    Private Const Other_Data As String = "SELECT IDNO, PILL_NO, RXNO, NAME, INTAKE_TIME, START_DATE FROM MEDS WHERE IDNO BETWEEN 99401 AND 99402 UNION ALL " &
        "SELECT IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP, '', NULL FROM GROUPS WHERE IDNO BETWEEN 99401 AND 99402 UNION ALL " &
        "SELECT IDNO, S_SHEET, '', '', '', NULL FROM PATIENT_EXTRA WHERE IDNO BETWEEN 99401 AND 99402 UNION ALL " &
        "SELECT IDNO, PHOTO, '', '', '', NULL FROM PATIENT_PHOTOS WHERE IDNO BETWEEN 99401 AND 99402 ORDER BY 1, 2, 3"

    Private Shared Sub Select_Only(LastName As String)
        ' The LASTNAME column's index comes from Patient_Cols rather than a fixed position. The
        ' match is exact, so "MIXP" picks ANNA and not "MIXP2".
        Dim Col As Integer = MM.Patient_Cols.FindIndex(Function(G) G.Colname = "LASTNAME")
        Dim Row = F.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Col).Value.ToString = LastName)
        ' Setting CurrentCell can select that cell, so the selection is cleared after it, and only
        ' then is the whole row selected. Menu actions then see exactly one patient.
        F.DataGridView2.CurrentCell = Row.Cells(Col)
        F.DataGridView2.ClearSelection()
        Row.Selected = True
    End Sub

    Private Shared Function All_Controls(C As Control) As IEnumerable(Of Control)
        ' Depth-first: each child comes before its own descendants. C itself is not included. It
        ' finds controls whose names are unknown, such as the folder browser's and the InputBox's
        ' buttons.
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All_Controls(X)))
    End Function

    ''' <summary>A click on a grid cell, as the grid reports it to the form.</summary>
    Private Shared Sub Click_Cell(Grid As DataGridView, Col As Integer, Row As Integer, Optional Handler As String = "OnCellClick")
        ' Calls the grid's protected handler through reflection, so the form's subscribed event
        ' handlers run as on a real click. Col and Row are zero-based indices. OnCellContentClick
        ' is passed where the form reacts to content clicks.
        GetType(DataGridView).GetMethod(Handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid, {New DataGridViewCellEventArgs(Col, Row)})
    End Sub

    ''' <summary>Clicks the dialog's OK once it is enabled (after the timer's tick: what it opens is answered too).</summary>
    Private Shared Function Click_OK(Fm As Form) As Boolean
        Dim OK = Fm.Controls.Find("OK_Button", True).Cast(Of Button).First
        ' Returning False keeps the action registered, so the next tick checks again until the
        ' dialog enables OK.
        If Not OK.Enabled Then Return False
        Fm.BeginInvoke(Sub() OK.PerformClick())
        Return True
    End Function

    Private Shared Function Import(File As String, Mode As String) As Zentaza.Import_Dialog
        ' Mode is the name of the radio button to check: Imp_Standard, Imp_Refresh_Meds or
        ' Imp_CSV. The file path is typed into the dialog before OK.
        Actions("Import_A") = Function(Fm)
                                  CType(Fm.Controls.Find(Mode, True)(0), RadioButton).Checked = True
                                  CType(Fm, Zentaza.Import_A).Import_File.Text = File
                                  Return Click_OK(Fm)
                              End Function
        Actions("Import_Dialog") = AddressOf Click_OK
        ' The click returns after the dialogs have been answered and closed. The Import_Dialog
        ' instance is then returned so the caller can read its count boxes.
        F.Import_Data.PerformClick()
        Return Zentaza.My.MyProject.Forms.Import_Dialog
    End Function

    ''' <summary>Export of the given patients into DataDir: the file written.</summary>
    Private Shared Function Export(ParamArray IDs As String()) As String
        Actions("Export_Dialog") = Function(Fm)
                                       Dim Grid = CType(Fm, Zentaza.Export_Dialog).DataGridView2
                                       ' Column 6 is compared with the IDNO texts. Every row is
                                       ' set selected or unselected, so only the given patients
                                       ' are exported.
                                       For Each R As DataGridViewRow In Grid.Rows
                                           R.Selected = IDs.Contains(R.Cells(6).Value.ToString)
                                       Next
                                       ' OK is enabled here and its click posted, so the action
                                       ' returns before the export starts. The dialogs the export
                                       ' opens are then answered by later ticks.
                                       CType(Fm, Zentaza.Export_Dialog).OK_Button.Enabled = True
                                       Fm.BeginInvoke(Sub() CType(Fm, Zentaza.Export_Dialog).OK_Button.PerformClick())
                                       Return True
                                   End Function
        Actions("DialogForm") = Function(Fm)       ' the folder browser: DataDir is offered
                                    Dim OK = All_Controls(Fm).OfType(Of Button).First(Function(B) B.Text = "OK")
                                    Fm.BeginInvoke(Sub() OK.PerformClick())
                                    Return True
                                End Function
        Actions("Export_B") = AddressOf Click_OK
        F.Export_Data.PerformClick()
        ' Single fails on no file and on more than one. Clean_Up has removed earlier exports, so
        ' exactly this run's file is expected.
        Return IO.Directory.GetFiles(DataDir, "EXPORT ZENTAZA *.dat").Single
    End Function

    <Fact>
    Public Sub Export_Then_Import_Into_An_Emptied_Database_Gives_Back_The_Same_Patients()
        ' Snapshots are taken before export, so the comparison after import covers every column in
        ' both queries.
        Dim Before_P As String = Rows(Patient_Data), Before_O As String = Rows(Other_Data)
        Dim Exported = Export("99401", "99402")
        ' The file name ends in the export's timestamp: date with dashes, time with dots.
        Assert.Matches("EXPORT ZENTAZA \d{4}-\d\d-\d\d \d\d\.\d\d\.\d\d\.dat$", Exported)

        ' Only the rows go and the exported file stays, so the import has to rebuild the patients
        ' into empty tables.
        Clean_Up_Rows()
        Dim Dlg = Import(Exported, "Imp_Standard")
        ' The counts read back: 2 patients inserted, and 2 medications, both belonging to 99401.
        Assert.Equal("2", Dlg.Rec_Insert.Text)
        Assert.Equal("2", Dlg.Med_Insert.Text)
        Assert.Equal(Before_P, Rows(Patient_Data))
        Assert.Equal(Before_O, Rows(Other_Data))
        Assert.Contains("MIXP2", F.DataGridView2.Rows.Cast(Of DataGridViewRow).SelectMany(Function(R) R.Cells.Cast(Of DataGridViewCell)).Select(Function(C) If(C.Value, "").ToString))

        ' Again in "refresh meds": no patient is created, a med removed comes back, one added goes.
        SA("DELETE FROM MEDS WHERE IDNO = 99401 AND PILL_NO = 2")
        ' Pill 3 is new in the database, pill 2 is gone from it, and patient 99402 is removed.
        ' Each of these tests one refresh-meds rule against the same file.
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO) VALUES (99401, 3, 'RX4013')")
        SA("DELETE FROM PATIENT WHERE IDNO = 99402")
        Dlg = Import(Exported, "Imp_Refresh_Meds")
        ' 99402 is in the file but not in the database, so it is counted as ignored and not
        ' created. Pill 2 is inserted back, and pill 3 is deleted because the file lacks it.
        Assert.Equal("1", Dlg.Rec_Ignore.Text)
        Assert.Equal("1", Dlg.Med_Insert.Text)
        Assert.Equal("1", Dlg.Med_Delete.Text)
        ' GROUP_CONCAT ordered by PILL_NO gives "RX4011,RX4012" only when pill 3 is gone and pill
        ' 2 is restored.
        Assert.Equal("RX4011,RX4012", SA("SELECT GROUP_CONCAT(RXNO ORDER BY PILL_NO) FROM MEDS WHERE IDNO = 99401"))
        Assert.Equal(0, CInt(SA("SELECT COUNT(*) FROM PATIENT WHERE IDNO = 99402")))
    End Sub

    <Fact>
    Public Sub Export_Keeps_The_Caller_Of_A_Patient_Without_Medications()
        ' 99402 has no MEDS rows, so this checks that the CALLER column travels with a patient
        ' that has no medication lines.
        SA("UPDATE PATIENT SET CALLER = 'JANE MIXP' WHERE IDNO = 99402")
        Dim Exported = Export("99402")
        Clean_Up_Rows()
        Assert.Equal("1", Import(Exported, "Imp_Standard").Rec_Insert.Text)
        Assert.Equal("JANE MIXP", SA("SELECT CALLER FROM PATIENT WHERE LASTNAME = 'MIXP2'"))
    End Sub

    Private Shared Sub Clean_Up_Rows()
        For Each Tb In {"PATIENT", "MEDS", "GROUPS", "PATIENT_EXTRA", "PATIENT_PHOTOS"}
            SA("DELETE FROM " & Tb & " WHERE IDNO BETWEEN 99401 AND 99402")
        Next
    End Sub

    <Fact>
    Public Sub A_CSV_Import_Adds_Its_Patients()
        Dim Csv As String = DataDir & "\MIXP.CSV"
        ' Ten quoted fields per line. The first three are first name, last name and birth date,
        ' written in mixed case. The import stores the names in upper case, as the assertion
        ' shows. The last name contains MIXP so Clean_Up finds these patients.
        IO.File.WriteAllText(Csv, """Carla"",""Csvmixp"",""1971-07-08"",""x3"",""555-0101"",""Jane"",""Doe"",""555-0202"",""House"",""Greg""" & vbCrLf &
                                  """Dan"",""Csvmixp"",""1972-01-02"",""x4"",""555-0103"",""Jane"",""Doe"",""555-0202"",""House"",""Greg""" & vbCrLf)
        Dim Dlg = Import(Csv, "Imp_CSV")
        Assert.Equal("2", Dlg.Rec_Insert.Text)
        Assert.Equal("CARLA|CSVMIXP|1971-07-08" & vbLf & "DAN|CSVMIXP|1972-01-02",
                     Rows("SELECT FIRSTNAME, LASTNAME, BIRTHDATE FROM PATIENT WHERE LASTNAME = 'CSVMIXP' ORDER BY FIRSTNAME"))
    End Sub

    <Fact>
    Public Sub Print_Current_Writes_A_Request_Of_The_Chosen_Documents()
        ' Only ANNA's row is selected, so the request file describes patient 99401 alone.
        Select_Only("MIXP")
        Actions("PrintAll_Dialog") = Function(Fm)
                                         Dim Grid = CType(Fm, Zentaza.PrintAll_Dialog).DataGridView2
                                         ' The last twelve columns are the documents: Label, MAR, MOR, POS, POC ..., ticked by their headers
                                         For C = Grid.ColumnCount - 12 To Grid.ColumnCount - 1
                                             ' Every document box is cleared first, so only the
                                             ' two ticked below are requested. The T lines then
                                             ' read exactly MAR and POS.
                                             Grid.Rows(0).Cells(C).Value = False
                                         Next
                                         For Each H In {"MAR", "POS"}
                                             Grid.Rows(0).Cells(Grid.Columns.Cast(Of DataGridViewColumn).Single(Function(C) C.HeaderText = H).Index).Value = True
                                         Next
                                         Return Click_OK(Fm)
                                     End Function
        F.PrintCurrent_Btn.PerformClick()
        ' The request file is AES-encrypted text. It is decrypted and split at CR LF into its
        ' typed lines, each starting with a letter.
        Dim Lines = Split(MM.Cmn_NonSQL.AES_Decrypt(IO.File.ReadAllText(DataDir & "\DISPMANUAL.TXT")), vbCrLf)
        Assert.Equal({"T MAR", "T POS"}, Lines.Where(Function(L) L.StartsWith("T ")).ToArray)
        ' Two F lines for ANNA, one for each chosen document.
        Assert.Equal(2, Lines.Count(Function(L) L.StartsWith("FMANUAL,MIXP,ANNA,,1950-02-03,")))
        ' Lines(0) is an F line and Lines(3) an M line. Each is parsed with its leading type
        ' letter removed.
        Dim FL = MM.Common.Read_F_Line(Lines(0).Substring(1), False, 7)
        Assert.Equal("MIXP HOME", FL.Facility)
        Assert.Equal(99401, FL.MI_IDNO)
        Dim M = MM.Common.Read_M_Line(Lines(3).Substring(1))
        Assert.Equal("RX4011", M.Rx_No)
        ' The expected 0800 is the STD group's INTAKE_TIMES, not pill 1's own 1000. The request
        ' carries the group's time for a medication in a special process.
        Assert.Equal("0800", M.Custom_Intake_Time)
        ' Four M lines: 2 medications × 2 documents.
        Assert.Equal(4, Lines.Count(Function(L) L.StartsWith("M")))
    End Sub

    <Fact>
    Public Sub Select_All_On_The_MOR_Column_Ticks_The_Facility_MOR_Box()
        Select_Only("MIXP")
        ' Set inside the dialog's action while it is open, then read after PerformClick returns,
        ' once the dialog is gone.
        Dim MOR_Box As Boolean, CDR_Box As Boolean
        Actions("PrintAll_Dialog") = Function(Fm)
                                         Dim Pd = CType(Fm, Zentaza.PrintAll_Dialog)
                                         Dim Shown As Boolean = Pd.MOR_ToolStripMenuItem.Checked
                                         Pd.MOR_ToolStripMenuItem.Checked = True
                                         Pd.FacilityCListBox.SelectedItem = "MIXP HOME"
                                         ' What a right-click on an MOR cell sets before the menu opens.
                                         Pd.Label_MenuStrip1.Tag = "MOR"
                                         ' Runs with the MOR column shown, the facility chosen and
                                         ' the tag set, as the menu would find them. The MOR
                                         ' facility box should then be ticked and the
                                         ' controlled-drug box left unticked.
                                         Pd.SelectAllToolStripMenuItem.PerformClick()
                                         MOR_Box = Pd.Chk_Fac_MOR.Checked
                                         CDR_Box = Pd.Chk_Fac_Ctrl_Drug.Checked
                                         ' The column choice is saved on close: put back as it was.
                                         Pd.MOR_ToolStripMenuItem.Checked = Shown
                                         ' Cancel is used, so no print request is made.
                                         Fm.BeginInvoke(Sub() Pd.Cancel_Button.PerformClick())
                                         Return True
                                     End Function
        F.PrintCurrent_Btn.PerformClick()
        Assert.True(MOR_Box)
        Assert.False(CDR_Box)
    End Sub

    <Fact>
    Public Sub Print_Patient_List_Prints_The_Facility_Patients_To_PDF()
        ' The PDF folder under HOME. Files already there are noted so that only files made by this
        ' print are read.
        Dim PDF As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim Before = If(IO.Directory.Exists(PDF), IO.Directory.GetFiles(PDF, "*.pdf"), {})
        Actions("Print_Suspended") = Function(Fm)
                                         Dim Ps = CType(Fm, Zentaza.Print_Suspended)
                                         Ps.Include_Comments.Checked = True
                                         Fm.BeginInvoke(Sub() Ps.Print.PerformClick())
                                         Return True
                                     End Function
        ' The facility is added to the configuration for the print to use. Finally removes the
        ' last entry, which relies on nothing else being appended meanwhile.
        MM.Config.Common.Facilities.Add(New Common.Non_SQL.Facility_Struc With {.Facility_ID = "MIXP HOME", .Facility_name = "Mixp Home"})
        Try
            F.PrintPatientListToolStripMenuItem1.PerformClick()
        Finally
            MM.Config.Common.Facilities.RemoveAt(MM.Config.Common.Facilities.Count - 1)
        End Try
        ' cups-pdf makes the folder with its first file and writes the file in place (another job's may come too):
        ' the new files are read until one holds the whole list.
        Dim Text As String = ""
        ' Reads the captured Text, so each call checks the latest file's output. The list is whole
        ' only when all four texts appear.
        Dim Whole = Function() {"MIXP, ANNA", "MIXP2, BOB", "Two lines", "MIXP HOME"}.All(Function(W) Text.Contains(W))
        ' Up to 300 rounds with 200 ms sleeps, about one minute. Each round converts every new
        ' PDF, because a file may still be half written or belong to another job.
        For I = 1 To 300
            For Each Made In If(IO.Directory.Exists(PDF), IO.Directory.GetFiles(PDF, "*.pdf"), {}).Except(Before)
                Dim P = Process.Start(New ProcessStartInfo("pdftotext", """" & Made & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                ' Standard output is read to the end before WaitForExit. Waiting first could block
                ' the tool once the redirected pipe is full.
                Text = P.StandardOutput.ReadToEnd
                P.WaitForExit()
                If Whole() Then Exit For
            Next
            If Whole() Then Exit For
            Threading.Thread.Sleep(200)
        Next
        ' The asserts come after the loop, so a timeout still reports which text is missing.
        Assert.Contains("MIXP, ANNA", Text)
        Assert.Contains("MIXP2, BOB", Text)
        Assert.Contains("Two lines", Text)
        ' the facility column whole on the page
        Assert.Contains("MIXP HOME", Text)
    End Sub

    <Fact>
    Public Sub Calendar_Writes_The_Listed_Patients_Due_Dates_For_DispBatch()
        F.CalendarToolStripMenuItem.PerformClick()
        Dim Lines = Split(MM.Cmn_NonSQL.AES_Decrypt(IO.File.ReadAllText(DataDir & "\DSPCALENDAR.TXT")), vbCrLf)
        Assert.Matches("^(True|False)\|(True|False)$", Lines(0))
        Assert.Contains("MIXP2|BOB||2026-12-22|MIXP HOME|99402|", Lines)
        ' Fields in order: last name, first name, comment, last dispensing date, facility, IDNO,
        ' and an empty last field. ANNA's CR LF comes out as a single space: "Two lines^ of
        ' comment".
        Assert.Contains("MIXP|ANNA|Two lines^ of comment|2026-12-20|MIXP HOME|99401|", Lines)
    End Sub

    <Fact>
    Public Sub Post_Import_Maintenance_Deletes_The_Selected_Duplicate_Medication()
        ' Pill 3 repeats pill 1's NDC, name and description, so 99401 has a duplicate. The result
        ' "1,2" shows that pill 3 is the one deleted.
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, START_DATE) VALUES (99401, 3, 'RX4013', '00000009943', 'MIXPOL', '10 MG', '2026-12-03')")
        Actions("Post_Import") = Function(Fm)
                                     Dim Pi = CType(Fm, Zentaza.Post_Import)
                                     Pi.All_Meds_Btn.PerformClick()
                                     ' Only this test's patient: the other duplicates in the base stay.
                                     For Each N As TreeNode In Pi.TreeView1.Nodes
                                         ' Every patient node not containing MIXP is unchecked
                                         ' along with its medication nodes, so the OK deletes only
                                         ' this test's duplicate.
                                         If Not N.Text.Contains("MIXP") Then
                                             N.Checked = False
                                             For Each Med As TreeNode In N.Nodes
                                                 Med.Checked = False
                                             Next
                                         End If
                                     Next
                                     ' OK and Cancel are queued in one posted call: the deletion
                                     ' runs first, then the dialog closes.
                                     Fm.BeginInvoke(Sub()
                                                        Pi.OK_Button.PerformClick()
                                                        Pi.Cancel_Button.PerformClick()
                                                    End Sub)
                                     Return True
                                 End Function
        F.PostImportMaintenanceToolStripMenuItem.PerformClick()
        Assert.Equal("1,2", SA("SELECT GROUP_CONCAT(PILL_NO ORDER BY PILL_NO) FROM MEDS WHERE IDNO = 99401"))
    End Sub

    <Fact>
    Public Sub HL7_Errors_Marks_The_Ignored_Message_And_Leaves_The_Other()
        ' Two error rows for the same patient, told apart only by FILE. The refresh must show the
        ' HL7 button once such rows exist.
        SA("INSERT INTO HL7 (RXNO, NAME, PATIENT, ERROR, FILE, ACTION) VALUES ('RX1', 'MIXPOL', 'MIXP, ANNA', 'Unknown NDC', 'MIXP1.HL7', ''), " &
           "('RX2', 'MIXPAM', 'MIXP, ANNA', 'Unknown NDC', 'MIXP2.HL7', '')")
        F.Refresh_Btn.PerformClick()
        Assert.True(F.HL7_Button.Visible)
        Actions("HL7_Errors") = Function(Fm)
                                    Dim Grid = CType(Fm, Zentaza.HL7_Errors).DataGridView1
                                    Dim Row = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(5).Value.ToString = "MIXP1.HL7")
                                    Click_Cell(Grid, 0, Row.Index, "OnCellContentClick")
                                    Dim Apply = CType(Fm, Zentaza.HL7_Errors).Apply_Btn
                                    Fm.BeginInvoke(Sub() Apply.PerformClick())
                                    Return True
                                End Function
        F.HL7_Button.PerformClick()
        Assert.Equal("MIXP1.HL7|I" & vbLf & "MIXP2.HL7|", Rows("SELECT FILE, ACTION FROM HL7 WHERE FILE LIKE 'MIXP%' ORDER BY FILE"))
    End Sub

    ''' <summary>eMAR, Confirm Delivery: ticks the pack, confirms and closes.</summary>
    Private Shared Sub Confirm_Pack(Guid As String)
        ' Column 1 holds the pack GUID and a click on column 0 ticks the pack. Confirm and Cancel
        ' are queued together, so the confirm finishes before the dialog closes. Any repack dialog
        ' the confirm opens is answered by later ticks.
        Actions("eMAR_Confirm") = Function(Fm)
                                      Dim Ec = CType(Fm, Zentaza.eMAR_Confirm)
                                      Dim Row = Ec.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(1).Value.ToString = Guid)
                                      Click_Cell(Ec.DataGridView1, 0, Row.Index)
                                      Fm.BeginInvoke(Sub()
                                                         Ec.Confirm_Dlv_Btn.PerformClick()
                                                         Ec.Cancel_Button.PerformClick()
                                                     End Sub)
                                      Return True
                                  End Function
        F.ConfirmDeliveryOfBlisterPacksToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Confirm_Delivery_Confirms_The_Ticked_Pack()
        ' Two new packs (N) for ANNA. Only the ticked one should turn C.
        SA("INSERT INTO PACK (PACK_GUID, PACK_ID, LTC, IDNO, FIRSTNAME, LASTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, CALL_TSTMP, PRINT_TYPE, PRINT_TMST, PRINT_INFO, STATUS) VALUES " &
           "('MIXP-PACK-1', '7', '', 99401, 'ANNA', 'MIXP', '1950-02-03', '2026-12-01', '2026-12-07', '2026-11-30', 'SCH', '2026-11-30', '', 'N'), " &
           "('MIXP-PACK-2', '8', '', 99401, 'ANNA', 'MIXP', '1950-02-03', '2026-12-08', '2026-12-14', '2026-11-30', 'SCH', '2026-11-30', '', 'N')", MM.Common.eMAR_DataBase)
        Confirm_Pack("MIXP-PACK-1")
        Assert.Equal("MIXP-PACK-1|C" & vbLf & "MIXP-PACK-2|N", Rows("SELECT PACK_GUID, STATUS FROM " & MM.Common.eMAR_DataBase & ".PACK WHERE PACK_GUID LIKE 'MIXP%' ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub Cancel_Delivery_Lists_Every_Confirmed_Pack_From_Today()
        ' The dates are relative to today, so both packs are confirmed today on any run. The
        ' second pack starts a week later, yet it is still expected in the list.
        SA("INSERT INTO PACK (PACK_GUID, PACK_ID, LTC, IDNO, FIRSTNAME, LASTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, CALL_TSTMP, PRINT_TYPE, PRINT_TMST, PRINT_INFO, STATUS) VALUES " &
           "('MIXP-PACK-6', '10', '', 99401, 'ANNA', 'MIXP', '1950-02-03', CURDATE(), CURDATE() + INTERVAL 6 DAY, NOW(), 'SCH', NOW(), '', 'N'), " &
           "('MIXP-PACK-7', '11', '', 99401, 'ANNA', 'MIXP', '1950-02-03', CURDATE() + INTERVAL 7 DAY, CURDATE() + INTERVAL 13 DAY, NOW(), 'SCH', NOW(), '', 'N')", MM.Common.eMAR_DataBase)
        Confirm_Pack("MIXP-PACK-6")
        Confirm_Pack("MIXP-PACK-7")
        Dim Listed As New List(Of String)
        Actions("eMAR_Confirm") = Function(Fm)
                                      Dim Ec = CType(Fm, Zentaza.eMAR_Confirm)
                                      Fm.BeginInvoke(Sub()
                                                         ' Said is cleared here, just before the tab changes.
                                                         ' Messages from the two confirmations are dropped,
                                                         ' and Said then holds only what the tab's load
                                                         ' shows.
                                                         Said.Clear()
                                                         Ec.TabControl.SelectedIndex = 1
                                                         Listed.AddRange(Ec.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value.ToString).Where(Function(G) G.StartsWith("MIXP")))
                                                         Ec.Cancel_Button.PerformClick()
                                                     End Sub)
                                      Return True
                                  End Function
        F.ConfirmDeliveryOfBlisterPacksToolStripMenuItem.PerformClick()
        Assert.Equal({"MIXP-PACK-6", "MIXP-PACK-7"}, Listed)
        ' the tab's load says nothing
        Assert.Empty(Said)
    End Sub

    ''' <summary>
    ''' Manage Beacons: associates a beacon at the given battery level with a confirmed pack running from tomorrow to 7 days
    ''' later; the beacon then recorded for the pack here and in the cloud's LTCPACK ("" where refused).
    ''' </summary>
    Private Shared Function Associate_Beacon(Battery As Integer) As String()
        ' The cloud's stand-in databases LORA and LTCDSPSR, as scripts/env.sh lays them on this machine.
        SA("INSERT INTO LORA.LORA VALUES ('MIXPBEACON000001', " & Battery & ")")
        ' The LORA row is inserted before Try, and Finally removes both cloud rows. The eMAR PACK
        ' row is left for Clean_Up, which matches its MIXP prefix.
        Try
            SA("INSERT INTO LTCDSPSR.LTCPACK VALUES ('MIXP-PACK-3', '9', 'ANNA', 'MIXP', '')")
            ' A confirmed (C) pack from tomorrow to eight days on, with no beacon yet. The beacon
            ' choice depends on this pack length.
            SA("INSERT INTO PACK (PACK_GUID, PACK_ID, LTC, IDNO, FIRSTNAME, LASTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, CALL_TSTMP, PRINT_TYPE, PRINT_TMST, PRINT_INFO, STATUS, LORA_BEACON) VALUES " &
               "('MIXP-PACK-3', '9', '', 99401, 'ANNA', 'MIXP', '1950-02-03', '" & Format(Today.AddDays(1), "yyyy-MM-dd") & "', '" & Format(Today.AddDays(8), "yyyy-MM-dd") &
               "', NOW(), 'SCH', NOW(), '', 'C', '')", MM.Common.eMAR_DataBase)
            Actions("eMAR_Beacons") = Function(Fm)
                                          Dim Eb = CType(Fm, Zentaza.eMAR_Beacons)
                                          Dim Row = Eb.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(1).Value.ToString = "MIXP-PACK-3")
                                          Click_Cell(Eb.DataGridView1, 0, Row.Index)
                                          Eb.Beacon_Guid.Text = "MIXPBEACON000001"
                                          ' Asserted while the dialog is open: the button is
                                          ' usable once a pack is ticked and a serial typed.
                                          Assert.True(Eb.Assocaite_Beacon_Btn.Enabled)
                                          Fm.BeginInvoke(Sub()
                                                             Eb.Assocaite_Beacon_Btn.PerformClick()
                                                             Eb.Cancel_Button.PerformClick()
                                                         End Sub)
                                          Return True
                                      End Function
            F.ManageBeaconsToolStripMenuItem.PerformClick()
            ' Local value first, cloud value second. Each is read back after the dialog closed.
            Return {SA("SELECT LORA_BEACON FROM PACK WHERE PACK_GUID = 'MIXP-PACK-3'", MM.Common.eMAR_DataBase).ToString,
                    SA("SELECT LORA_BEACON FROM LTCDSPSR.LTCPACK WHERE PACK_GUID = 'MIXP-PACK-3'").ToString}
        Finally
            SA("DELETE FROM LTCDSPSR.LTCPACK WHERE PACK_GUID = 'MIXP-PACK-3'")
            SA("DELETE FROM LORA.LORA WHERE DEVICE_SERIAL = 'MIXPBEACON000001'")
        End Try
    End Function

    <Fact>
    Public Sub Manage_Beacons_Associates_The_Pack_Here_And_In_The_Cloud_Database()
        ' At 90 % the beacon is recorded in both places.
        Assert.Equal({"MIXPBEACON000001", "MIXPBEACON000001"}, Associate_Beacon(90))
    End Sub

    <Fact>
    Public Sub Manage_Beacons_Takes_A_Beacon_At_30_Percent_For_A_Week_Long_Pack()
        ' A pack of 8 days or less needs 20 %: the limits of longer packs (30, 35, 40 %) are not its own.
        Assert.Equal({"MIXPBEACON000001", "MIXPBEACON000001"}, Associate_Beacon(30))
        ' The refusal message is matched as a substring of any recorded box text.
        Assert.DoesNotContain(Said, Function(T) T.Contains("Battery Level only at"))
    End Sub

    ''' <summary>A confirmed pack (ID 1) and a new one (ID 9, MIXP-PACK-5) with the same medication that may replace it.</summary>
    Private Shared Sub Add_Repack_Pair()
        ' Pack 1 (MIXP-PACK-4) is confirmed and spans both weeks. Pack 9 (MIXP-PACK-5) is new and
        ' covers the second week. Their PACK_DETAIL rows carry the same RX, NDC, drug and intake
        ' code.
        SA("INSERT INTO PACK (PACK_GUID, PACK_ID, LTC, IDNO, FIRSTNAME, LASTNAME, BIRTHDATE, DATE_DEBUT, DATE_FIN, CALL_TSTMP, PRINT_TYPE, PRINT_TMST, PRINT_INFO, STATUS) VALUES " &
           "('MIXP-PACK-4', '1', '', 99401, 'ANNA', 'MIXP', '1950-02-03', '2026-12-01', '2026-12-14', '2026-11-30', 'SCH', '2026-11-30', '', 'C'), " &
           "('MIXP-PACK-5', '9', '', 99401, 'ANNA', 'MIXP', '1950-02-03', '2026-12-08', '2026-12-14', '2026-12-07', 'SCH', '2026-12-07', '', 'N')", MM.Common.eMAR_DataBase)
        SA("INSERT INTO PACK_DETAIL (PACK_GUID, RX_NO, NDC_NO, DRUG_NAME, INTAKE_CODE) VALUES ('MIXP-PACK-4', 'RX4011', '00000009941', 'MIXPOL', '1;0;0;0'), " &
           "('MIXP-PACK-5', 'RX4011', '00000009941', 'MIXPOL', '1;0;0;0')", MM.Common.eMAR_DataBase)
    End Sub

    <Fact>
    Public Sub Confirming_A_Repack_Records_The_Pack_It_Replaces()
        Add_Repack_Pair()
        Dim Offered As String = ""
        Actions("Repacks_Confirm") = Function(Fm)
                                         Dim Rc = CType(Fm, Zentaza.Repacks_Confirm)
                                         ' The button text names the pack being replaced, by its
                                         ' PACK_ID 1.
                                         Offered = Rc.Repack_Button_0.Text
                                         Fm.BeginInvoke(Sub() Rc.Repack_Button_0.PerformClick())
                                         Return True
                                     End Function
        Confirm_Pack("MIXP-PACK-5")
        Assert.Equal("Confirm Re-Pack of Pack ID = 1", Offered)
        ' Both packs end confirmed, and only the new pack records the replaced GUID in
        ' REPACK_GUID.
        Assert.Equal("MIXP-PACK-4|C|" & vbLf & "MIXP-PACK-5|C|MIXP-PACK-4", Rows("SELECT PACK_GUID, STATUS, REPACK_GUID FROM " & MM.Common.eMAR_DataBase & ".PACK WHERE PACK_GUID LIKE 'MIXP%' ORDER BY 1"))
    End Sub

    <Theory>
    <InlineData("Repack_Button_0")>
    <InlineData("No_Repack_Btn")>
    Public Sub A_Repack_Choice_The_Database_Refuses_Leaves_The_Pack_Unconfirmed(Btn_Name As String)
        Add_Repack_Pair()
        ' The trigger makes any update of MIXP-PACK-5 fail with the text "refused". Both the
        ' repack button and the no-repack button then end in that error.
        SA("CREATE TRIGGER MIXP_REFUSE BEFORE UPDATE ON PACK FOR EACH ROW IF NEW.PACK_GUID = 'MIXP-PACK-5' THEN SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'refused'; END IF", MM.Common.eMAR_DataBase)
        Try
            Actions("Repacks_Confirm") = Function(Fm)
                                             Dim Bt = Fm.Controls.Find(Btn_Name, True).Cast(Of Button).First
                                             Fm.BeginInvoke(Sub() Bt.PerformClick())
                                             Return True
                                         End Function
            Confirm_Pack("MIXP-PACK-5")
        Finally
            ' Dropped in Finally, so the trigger never stays in the eMAR database for later tests,
            ' even if the confirm throws.
            SA("DROP TRIGGER MIXP_REFUSE", MM.Common.eMAR_DataBase)
        End Try
        ' The error names PACK_ID 9 with the database's text. The summary then counts 0 packs
        ' confirmed.
        Assert.Contains(Said, Function(T) T.Contains("Error Confirming Pack ID :9 : refused"))
        Assert.Contains(Said, Function(T) T.Contains("0 Packs Confirmed !"))
    End Sub

    <Fact>
    Public Sub Merge_Patients_Folds_The_Duplicate_Profile_Into_The_Lowest_IDNO()
        ' 99403 matches ANNA's first name, last name and birth date, making it a duplicate
        ' profile. Its RX4011 repeats 99401's pill 1, and RX4033 exists only here.
        SA("INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, PID, BIRTHDATE, FACILITY_ID, SUSPEND, LOCKED) VALUES (99403, 'ANNA', 'MIXP', 'X3', '1950-02-03', 'MIXP HOME', 'N', '0')")
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, INTAKE_TIME, START_DATE) VALUES " &
           "(99403, 1, 'RX4011', '00000009941', 'MIXPOL', '10 MG', '1000', '2026-12-01'), (99403, 2, 'RX4033', '00000009944', 'MIXPEX', '1 MG', '1000', '2026-12-05')")
        Dim Mp As New Zentaza.Merge_Patients      ' nothing in the program opens it
        Mp.Show()
        ' Exactly one node's Tag starts with the last and first names, and that group is checked
        ' for merging.
        Mp.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(N) N.Tag.ToString.StartsWith("MIXP|ANNA|")).Checked = True
        Mp.OK_Button.PerformClick()
        Mp.Close()
        ' Only the lowest IDNO, 99401, survives. RX4011 is not doubled, and RX4033 is added as
        ' pill 3 after 99401's two pills.
        Assert.Equal("99401", Rows("SELECT IDNO FROM PATIENT WHERE LASTNAME = 'MIXP'"))
        Assert.Equal("1|RX4011" & vbLf & "2|RX4012" & vbLf & "3|RX4033", Rows("SELECT PILL_NO, RXNO FROM MEDS WHERE IDNO IN (99401, 99403) ORDER BY IDNO, PILL_NO"))
    End Sub

    <Fact>
    Public Sub Mail_LTC_Code_Mails_The_Facility_eMAR_ID()
        ' The mail folder, four levels above the test binaries. The GUID is made unique with the
        ' clock's ticks, so earlier .eml files in the folder never match.
        Dim Mail_Dir As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.run/mail"))
        Dim Guid As String = "MIXP-GUID-" & Now.Ticks
        Dim Sent As String = Nothing
        MM.Config.Common.Facilities.Add(New Common.Non_SQL.Facility_Struc With {.Facility_ID = "MIXP HOME", .Facility_name = "Mixp Home", .Facility_eMAR_Cie = "D", .Facility_GUID = Guid})
        Try
            Dim Ml As New Zentaza.Mail_LTC_Code   ' nothing in the program opens it
            Ml.Show()
            Ml.Facility_List.SelectedItem = "Mixp Home"
            ' Choosing the facility by its name fills the code box with that facility's GUID.
            Assert.Equal(Guid, Ml.LTC_Code.Text)
            Actions("Form") = Function(Fm)               ' the InputBox (a plain Form under Mono)
                                          All_Controls(Fm).OfType(Of TextBox).First.Text = "nurse@facility.test"
                                          ' The ampersand is removed before comparing because a
                                          ' button caption may carry an access-key marker.
                                          Dim OK = All_Controls(Fm).OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = "OK")
                                          Fm.BeginInvoke(Sub() OK.PerformClick())
                                          Return True
                                      End Function
            Ml.Send_Mail.PerformClick()
            ' Polls up to 300 times, 200 ms apart, for a mail holding this GUID. DoEvents keeps
            ' the window's messages and the answering timer running while waiting.
            For I = 1 To 300
                Sent = IO.Directory.GetFiles(Mail_Dir, "*.eml").Select(Function(P) IO.File.ReadAllText(P)).FirstOrDefault(Function(T) T.Contains(Guid))
                If Sent IsNot Nothing Then Exit For
                Application.DoEvents()
                Threading.Thread.Sleep(200)
            Next
            Ml.Close()
        Finally
            ' The facility is removed even if an assertion inside Try fails. It is removed by last
            ' index, as in the patient-list test.
            MM.Config.Common.Facilities.RemoveAt(MM.Config.Common.Facilities.Count - 1)
        End Try
        ' The asserts come after Finally, so the configuration is restored first. The mail must
        ' carry the typed recipient and the code label.
        Assert.NotNull(Sent)
        Assert.Contains("nurse@facility.test", Sent)
        Assert.Contains("eMAR Facility Code", Sent)
    End Sub
End Class
