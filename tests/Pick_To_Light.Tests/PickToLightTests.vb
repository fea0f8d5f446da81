Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' Pick-To-Light's jobs on this machine, against the FTDI stand-in's devices (state files in a
''' folder of this test run) and a history label made the way DispBatch stores it: PTLTEST, JOHN,
''' printed 2014-01-11, ASPIRIN (one in the morning, NDC 00000000001, in drawer 5 of the rack) and
''' METFORMIN (morning and evening, in no drawer) and ZINC (special instructions, XXXX). Each test removes what it put in history, stats
''' and config.
''' </summary>
Public Class PickToLightTests
    Implements IDisposable

    ''' <summary>
    ''' Clean_Up deletes every history row dated 2014-01-11, so this timestamp falls inside that
    ''' window. It is also the key that ties the HISTORY row to its HIST_SOFTFILE lines and its
    ''' HIST_SOFTFILE_DETAIL row.
    ''' </summary>
    Private Const T1 As String = "2014-01-11 09:00:00.10"
    Private Const F1 As String = "FF1,PTLTEST,JOHN,,1950/01/01,,,,,,,2014/01/16,28"
    ' The stand-in keeps its devices for the whole run, each writing to the folder it started in.
    Private Shared ReadOnly Devices As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ftdi")
    ''' <summary>
    ''' Holds the text of every message box that Answer_Message_Boxes closes. The wrong-barcode test
    ''' waits on this list and searches it.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Timer returned by Answer_Message_Boxes. Dispose stops it only after the form is closed, so
    ''' boxes raised while closing are still answered.
    ''' </summary>
    Private ReadOnly Boxes As Windows.Forms.Timer
    Private ReadOnly Lcl_Saved As New List(Of Object())

    ''' <summary>
    ''' Uses the project's default Form1 instance. Dispose sets it to Nothing, so the next test's
    ''' first call builds a new form instead of reusing a closed one.
    ''' </summary>
    Private Shared Function F() As Zentaza.Form1
        Return Zentaza.My.MyProject.Forms.Form1
    End Function

    ''' <summary>
    ''' Holds what Lay_Intake_Times returned. Dispose removes intake times only when this test laid
    ''' them, and leaves existing ones alone.
    ''' </summary>
    Private ReadOnly Made_Intake_Times As Boolean

    ''' <summary>
    ''' Steps run in a fixed order: device folder, then databases, then leftover cleanup, then
    ''' history and config rows, then the message-box timer, and the form is shown last. The form
    ''' therefore finds its label, rack config and devices already in place when it first loads.
    ''' </summary>
    Public Sub New()
        ' Must be set before the form opens any device, so the device state files land in the
        ' folder that Device reads.
        Environment.SetEnvironmentVariable("ZENTAZA_FTDI_DIR", Devices)
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_Config_DB(False)
        MM.Common.Validate_SQlite_Config_DB(False)
        Made_Intake_Times = Lay_Intake_Times(MM.Common, "DISPCFG")
        ' Removes rows left by an earlier run that stopped early, so the inserts below do not
        ' clash with them.
        Clean_Up()
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, DATERANGE, LABEL_TYPE, RESULT, FILENAME, F_LINE, FACILITY, CALLER, PAPERTYPE, PAPERSIZE, CONFIG, NBMEDS, PTL_FILLED, VERSION) VALUES " &
             "('" & T1 & "', 'PTLTEST, JOHN', '2014/01/16 - 2014/02/12', 'STD', 'Success', 'PTL_F1.TXT', '" & F1 & "', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 2, 'N', '')")
        Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES ('" & T1 & "', 0, '" & F1 & "'), " &
             "('" & T1 & "', 1, 'M101,ASPIRIN,TAB,81MG,28,TAKE ONE DAILY,DR WHO,1;0;0;0,00000000001,2'), " &
             "('" & T1 & "', 2, 'M102,METFORMIN,TAB,500MG,56,TAKE ONE TWICE DAILY,DR WHO,1;0;1;0,00000000002,2'), " &
             "('" & T1 & "', 3, 'M103,ZINC,TAB,50MG,28,AS DIRECTED,DR WHO,XXXX,00000000003,2')")
        Hist("INSERT INTO HIST_SOFTFILE_DETAIL (CALL_TSTAMP, NB_CELLS, PRINT_DETAIL) VALUES ('" & T1 & "', 28, 'Standard')")
        ' Saves the current PTL and VFA_ settings before they are replaced.
        Lcl("SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM LCL_CONFIG WHERE ITEM LIKE 'PTL%' OR ITEM LIKE 'VFA_%'", Lcl_Saved)
        Lcl("DELETE FROM LCL_CONFIG WHERE ITEM LIKE 'PTL%' OR ITEM LIKE 'VFA_%'")
        ' '1^^Green' maps a count of one to green. PTL_RACK_NDC stores drawer 5 in VALUEINT, and
        ' VALUECHAR holds NDC|strength|…|barcode|batch|expiry; the tests read the strength 4,
        ' barcode DRAWER5 and batch B1 back from it.
        Lcl("INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR', '1^^Green', 1, 'Y', -1), ('PTL NDC LEVEL', '', 11, 'Y', -1), " &
            "('PTL_RACK_NDC', '00000000001|4|F|DRAWER5|B1|12/2030|', 5, 'Y', 0)")
        ' Started before Show, so a box raised while the form loads is answered too.
        Boxes = Answer_Message_Boxes(Messages)
        F.Show()
        ' Lets the form finish its load and the device discovery it triggers before a test starts.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Made_Intake_Times Then Remove_Intake_Times(MM.Common, "DISPCFG")
        ' Module-level state survives into the next test in the same process, so it is zeroed
        ' here.
        MM.Meds_Flashed = 0
        F.Close()
        Boxes.Stop()
        ' Clears the default instance so F() builds a fresh Form1 for the next test.
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        Clean_Up()
        ' Removes whatever the test wrote, including PTL_SIZE and changed rack rows, before the
        ' saved rows go back.
        Lcl("DELETE FROM LCL_CONFIG WHERE ITEM LIKE 'PTL%' OR ITEM LIKE 'VFA_%'")
        For Each Saved In Lcl_Saved
            Lcl("INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES (@P0, @P1, @P2, @P3, @P4)", Nothing, Saved)
        Next
        ' Only manual (AUTO = 0) PTL stats are removed; other stats rows in DISPSTATS are kept.
        Hist("DELETE FROM STATS2 WHERE PRINT_TYPE = 'PTL' AND AUTO = 0", "DISPSTATS")
    End Sub

    ''' <summary>
    ''' Deletes by the whole day, not by T1 exactly, so any row the updater wrote that day with
    ''' another timestamp goes too. Rack stats rows have no timestamp here and are matched by the
    ''' test patient's name.
    ''' </summary>
    Private Shared Sub Clean_Up()
        Hist("DELETE FROM HISTORY WHERE CALL_TSTMP >= '2014-01-11' AND CALL_TSTMP < '2014-01-12'")
        Hist("DELETE FROM HIST_SOFTFILE WHERE CALL_TSTAMP >= '2014-01-11' AND CALL_TSTAMP < '2014-01-12'")
        Hist("DELETE FROM HIST_SOFTFILE_DETAIL WHERE CALL_TSTAMP >= '2014-01-11' AND CALL_TSTAMP < '2014-01-12'")
        Hist("DELETE FROM PTL_RACK_STATS WHERE PATIENT_NAME LIKE 'PTLTEST%'", "DISPSTATS")
    End Sub

    ''' <summary>
    ''' ZENTAZAHIST is the default; tests pass "DISPSTATS" for the stats tables. Assertions compare
    ''' the returned object with a single value.
    ''' </summary>
    Private Shared Function Hist(Text As String, Optional DB As String = "ZENTAZAHIST") As Object
        Return Run_Sql(MM.Common, DB, Text)
    End Function

    ''' <summary>Runs Text on this machine's DISPCFG.DB3 (parameters @P0.. from Values), rows into Into.</summary>
    Private Shared Function Lcl(Text As String, Optional Into As List(Of Object()) = Nothing, Optional Values As Object() = Nothing) As Object
        ' Opens a new connection for each call, on the DISPCFG.DB3 in SQL_Cls.DataDir, so each
        ' call sees what the form has committed.
        Using Lite As New SQLite.SQLiteConnection("Data Source=" & Global.Common.SQL_Cls.DataDir & "/DISPCFG.DB3")
            Lite.Open()
            Using Cmd = Lite.CreateCommand
                Cmd.CommandText = Text
                If Values IsNot Nothing Then
                    For I = 0 To Values.Length - 1
                        Cmd.Parameters.AddWithValue("@P" & I, Values(I))
                    Next
                End If
                ' With no list, ExecuteScalar returns the first column of the first row, or
                ' Nothing when there are no rows, as for INSERT and DELETE.
                If Into Is Nothing Then Return Cmd.ExecuteScalar
                Using Rdr = Cmd.ExecuteReader
                    While Rdr.Read
                        ' Sized per row from FieldCount. GetValues puts DBNull into columns that
                        ' are NULL.
                        Dim Row(Rdr.FieldCount - 1) As Object
                        Rdr.GetValues(Row)
                        Into.Add(Row)
                    End While
                End Using
            End Using
        End Using
        Return Nothing
    End Function

    ''' <summary>One value (key=value line) of a device's state file.</summary>
    Private Shared Function Device(Name As String, Key As String) As String
        ' Reads the file again on each call, so a value written by a device since the last read is
        ' seen. Matching on Key & "=" keeps "row1" from hitting "row10=...". For
        ' "row1=G...G...G...G..." it returns "G...G...G...G...". A missing key gives Nothing, and
        ' a missing file throws.
        For Each Line In File.ReadAllLines(Path.Combine(Devices, Name & ".txt"))
            If Line.StartsWith(Key & "=") Then Return Line.Substring(Key.Length + 1)
        Next
        Return Nothing
    End Function

    Private Shared Sub Select_Label()
        F.DGV_Patient.ClearSelection()
        ' First throws if the label row is absent. Column 0 holds the patient name as stored in
        ' HISTORY.NAME.
        F.DGV_Patient.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(0).Value.ToString = "PTLTEST, JOHN").Selected = True
        ' Lets the selection-change handlers run before the caller checks the board.
        Application.DoEvents()
    End Sub

    Private Shared Sub Select_Med(Index As Integer)
        F.DGV_Med.ClearSelection()
        ' ClearSelection first, so only one medication row is selected when the handlers run.
        F.DGV_Med.Rows(Index).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>Runs Act each time a form of type T is open, from inside the modal loop.</summary>
    Private Shared Function When_Open(Of T As Form)(Act As Action(Of T)) As Windows.Forms.Timer
        ' Each_Time:=True runs Act on every opening and on every tick while the form stays open.
        ' The report and pill-rack tests depend on this: each handler looks at the dialog's state
        ' to tell its first pass from its second.
        Return Test_Support.When_Open(Act, Each_Time:=True)
    End Function

    <Fact>
    Public Sub A_Selected_Medication_Lights_The_Cells_The_Board_Shows()
        Select_Label()
        Select_Med(1)                                   ' METFORMIN: morning and evening, every day
        Assert.NotNull(F.CB_1_1_1.Image)                ' week 1, morning, day 1
        Assert.Null(F.CB_1_2_1.Image)
        ' 28 days on the 28-cell board: four weeks of four intake columns, morning and evening lit green.
        For Row = 1 To 7
            ' Worked example: 1;0;1;0 lights columns 1 and 3 of each week, giving "G.G." per week,
            ' and four weeks give "G.G.G.G.G.G.G.G.". The same pattern holds on all seven day
            ' rows.
            Assert.Equal("G.G.G.G.G.G.G.G.", Device("board28", "row" & Row))
        Next
        ' METFORMIN has no PTL_RACK_NDC row, so no drawer is lit.
        Assert.Contains("Not found in any Drawer", F.Result.Text)
        F.Clr_Button.PerformClick()
        ' Clearing puts out every cell of the row.
        Assert.Equal("................", Device("board28", "row1"))
    End Sub

    <Fact>
    Public Sub A_Medication_In_The_Rack_Lights_Its_Drawer_Once_Its_Barcode_Is_Scanned()
        Select_Label()
        Dim Asked As New List(Of String)
        Using Tm = When_Open(Of Zentaza.Barcode_Validation)(Sub(D)
                                                                   ' Records the barcode the dialog is waiting for and
                                                                   ' the drawer lit on the rack while it waits. The
                                                                   ' drawer is therefore lit before the scan is
                                                                   ' confirmed.
                                                                   Asked.Add(D.Lookup_Barcode & "|" & Device("rack", "drawer"))
                                                                   ' Answers with the barcode stored for drawer 5, so
                                                                   ' the scan is accepted.
                                                                   D.Drawer_Barcode.Text = "DRAWER5"
                                                               End Sub)
            Select_Med(0)                               ' ASPIRIN, drawer 5
        End Using
        Assert.Equal({"DRAWER5|5"}, Asked)
        Assert.Contains("NDC : 00000000001 Found in Drawer #5", F.Result.Text)
        Assert.Equal("5", Device("rack", "drawer"))
        ' ASPIRIN's 1;0;0;0 lights only the first column of each week.
        Assert.Equal("G...G...G...G...", Device("board28", "row1"))
    End Sub

    ''' <summary>Waits (pumping messages) until Done holds or 60 seconds pass.</summary>
    Private Shared Sub Wait_For(Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(60)
        ' Returns quietly on timeout; each caller asserts on its own afterwards.
        While Not Done() And Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Private Shared Sub Scan_Drawer_5_And_Select_Aspirin()
        Using Tm = When_Open(Of Zentaza.Barcode_Validation)(Sub(D) D.Drawer_Barcode.Text = "DRAWER5")
            Select_Med(0)
        End Using
    End Sub

    <Fact>
    Public Sub Packs_Marked_As_Filled_Record_The_Drawer_Each_Medication_Came_From()
        Select_Label()
        ' ZINC and METFORMIN are selected before ASPIRIN, so the pack holds more than the one
        ' medication kept in a drawer.
        Select_Med(2)
        Select_Med(1)
        Scan_Drawer_5_And_Select_Aspirin()
        F.Pack_filled.PerformClick()
        ' Drawer 5 and batch B1 come from ASPIRIN's PTL_RACK_NDC row.
        Assert.Equal("5|B1", Hist("SELECT CONCAT(DRAWER_NO, '|', BATCH) FROM PTL_RACK_STATS WHERE PATIENT_NAME = 'PTLTEST, JOHN' AND MED_NAME = 'ASPIRIN'", "DISPSTATS"))
    End Sub

    <Fact>
    Public Sub Device_Discovery_Shows_Which_Devices_Answer()
        Assert.Equal("Connected", F.PTL32_Board_Status.Text)
        ' Only the devices named in this file answer. With these two, the 28-cell board and the
        ' rack stay connected, while the 32-cell board and the pump drop out.
        File.WriteAllLines(Path.Combine(Devices, "devices"), {"C", "R"})
        Try
            F.Refresh_Btn.PerformClick()
            Assert.Equal("Disconnected", F.PTL32_Board_Status.Text)
            Assert.Equal("Connected", F.PTL28_Board_Status.Text)
            Assert.Equal("Connected", F.PTL_Rack_Status.Text)
            Assert.Equal("Disconnected", F.Pump_Status.Text)
            Assert.Equal(0, F.PTL28.Device_No)
            Assert.False(F.Test32CellsBoardToolStripMenuItem.Enabled)
            Assert.False(F.Pump_GroupBox.Enabled)
        Finally
            ' Deletes the file and refreshes inside Finally, so every device answers again for
            ' later tests even if an assertion fails. The devices last for the whole run.
            File.Delete(Path.Combine(Devices, "devices"))
            F.Refresh_Btn.PerformClick()
        End Try
        Assert.Equal("Connected", F.Pump_Status.Text)
    End Sub

    <Fact>
    Public Sub The_Pump_Runs_At_The_Drawers_Strength_And_A_New_Speed_Is_Kept_For_The_Drawer()
        F.Pump_On_Off.Value = 1
        Assert.Equal("1", Device("pump", "on"))
        Select_Label()
        Scan_Drawer_5_And_Select_Aspirin()
        ' Selecting ASPIRIN sets the pump to drawer 5's stored strength, 4.
        Assert.Equal(4, F.Fan_Speed.Value)              ' the strength stored for drawer 5
        Assert.Equal("4", Device("pump", "speed"))
        F.Fan_Speed.Value = 2
        Assert.Equal("2", Device("pump", "speed"))
        ' The new speed replaces the strength field of drawer 5's row and leaves the other fields
        ' as they were.
        Assert.Equal("00000000001|2|F|DRAWER5|B1|12/2030|", Lcl("SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'PTL_RACK_NDC' AND VALUEINT = 5"))
        F.Pump_On_Off.Value = 0
        Assert.Equal("0", Device("pump", "on"))
    End Sub

    <Fact>
    Public Sub The_Rack_Setup_Report_Prints_To_PDF()
        Dim Pdf_Dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Counts the files first, so only a file made by this test satisfies the wait below.
        Dim Before As Integer = If(Directory.Exists(Pdf_Dir), Directory.GetFiles(Pdf_Dir).Length, 0)
        ' The preview's own print button: under Mono the first button of its ToolBar.
        Using Preview = When_Open(Of PrintPreviewDialog)(Sub(D)
                                                             Dim Bar As ToolBar = D.Controls.OfType(Of ToolBar).First
                                                             ' The first toolbar button has no click method of
                                                             ' its own, so the toolbar's non-public OnButtonClick
                                                             ' is called with that button.
                                                             Bar.GetType.GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Bar, {New ToolBarButtonClickEventArgs(Bar.Buttons(0))})
                                                             D.Close()
                                                         End Sub)
            Using Tm = When_Open(Of Zentaza.Reports_PTL)(Sub(D)
                                                                ' On its first tick the report dialog checks Rack
                                                                ' Setup and shows the preview. A later tick, after
                                                                ' the preview has closed, finds the box already
                                                                ' checked and closes the dialog.
                                                                If D.Rpt_Rack_Setup.Checked Then D.Close() : Exit Sub
                                                                D.Rpt_Rack_Setup.Checked = True
                                                                D.Rpt_Show_Btn.PerformClick()
                                                            End Sub)
                F.ReportingToolStripMenuItem.PerformClick()
            End Using
        End Using
        ' The PDF can appear after the dialogs have closed, so the test waits for it.
        Wait_For(Function() Directory.Exists(Pdf_Dir) AndAlso Directory.GetFiles(Pdf_Dir).Length > Before)
        Assert.True(Directory.GetFiles(Pdf_Dir).Length > Before)
    End Sub

    <Fact>
    Public Sub The_Brightness_Chosen_Is_Kept_And_The_Board_Tests_Run_Until_Stopped()
        Dim Board32 As String = Path.Combine(Devices, "board32.txt")
        ' Baseline frame count. The 32-cell file may not exist yet if that board has drawn nothing
        ' in this run.
        Dim Frames32 As Integer = If(File.Exists(Board32), CInt(Device("board32", "frames")), 0)
        Using Tm = When_Open(Of Zentaza.Brightness)(Sub(D)
                                                           ' OK stops the dialog's flash, whose worker takes a stop only once it runs (a frame shown).
                                                           Wait_For(Function() File.Exists(Board32) AndAlso CInt(Device("board32", "frames")) > Frames32)
                                                           D.Level.Value = 100
                                                           D.OK_Button.PerformClick()
                                                       End Sub)
            F.AdjustBrightnessToolStripMenuItem.PerformClick()
        End Using
        ' OK stores the level in the shared PTL config.
        Assert.Equal(100, CInt(MM.Config.Common.PTL_Brightness))
        Select_Label()
        Select_Med(1)
        ' The stored level is sent to the 28-cell board when a medication lights.
        Assert.Equal("100", Device("board28", "brightness"))
        ' Test 28 Cells Board: one lit cell at a time until Stop.
        Dim Frames As Integer = CInt(Device("board28", "frames"))
        Using Tm = When_Open(Of Zentaza.Tester_7)(Sub(D)
                                                         D.Only_1_Btn.PerformClick()
                                                         ' More than two new frames shows the single-cell
                                                         ' test is stepping, not drawing just once.
                                                         Wait_For(Function() CInt(Device("board28", "frames")) > Frames + 2)
                                                         D.Stop_Btn.PerformClick()
                                                         D.Close()
                                                     End Sub)
            F.Test28CellsBoardToolStripMenuItem.PerformClick()
        End Using
        Assert.True(CInt(Device("board28", "frames")) > Frames + 2)
        ' Stop leaves the board dark.
        Assert.Equal("................", Device("board28", "row1"))
    End Sub

    <Fact>
    Public Sub A_Drawer_Picked_On_The_Rack_View_Is_Set_Up_With_Its_Medication()
        Dim Lit_Drawer As String = ""
        Using Tm = When_Open(Of Zentaza.Pill_Rack)(Sub(D)
                                                          ' Drawer 12 is index 11. On the first pass the rack
                                                          ' view opens, and the double-click handler runs with
                                                          ' TextBox12 as the sender. Once that has chosen
                                                          ' drawer 12, the next pass records the lit drawer,
                                                          ' enters NDC and barcode, saves and closes.
                                                          If D.Drawer_No.SelectedIndex <> 11 Then
                                                              ' Double-click drawer 12 on the rack view.
                                                              Using View = When_Open(Of Zentaza.Rack_View)(Sub(V) V.GetType.GetMethod("TextBox151_DoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(V, {V.TextBox12, EventArgs.Empty}))
                                                                  D.View_Btn.PerformClick()
                                                              End Using
                                                          Else
                                                              Lit_Drawer = Device("rack", "drawer")
                                                              D.NDC.Text = "00000000002"
                                                              D.Barcode.Text = "DRAWER12"
                                                              D.Save_Btn.PerformClick()
                                                              D.Close()
                                                          End If
                                                      End Sub)
            F.PillRackToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal("12", Lit_Drawer)
        ' The test sets only NDC and barcode. Strength 5, the empty batch and 12/2099 are the
        ' values the dialog already held.
        Assert.Equal("00000000002|5|F|DRAWER12||12/2099|", Lcl("SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'PTL_RACK_NDC' AND VALUEINT = 12"))
        ' Saving updates the in-memory rack list as well as DISPCFG.
        Assert.Contains(MM.NDC_Rack_List, Function(R) R.Drawer_No = 12 And R.NDC = "00000000002")
    End Sub

    <Fact>
    Public Sub Qty_To_Colour_Configuration_Is_Used_By_The_Boards()
        Using Tm = When_Open(Of Zentaza.Qty_Color_Cfg)(Sub(D)
                                                              ' Maps a count of one to blue, replacing the green
                                                              ' row laid by the constructor.
                                                              D.NumericUpDown1.Value = 1
                                                              D.ComboBox1.SelectedIndex = D.ComboBox1.Items.IndexOf("Blue")
                                                              D.RB_C.Checked = True
                                                              D.OK_Button.PerformClick()
                                                          End Sub)
            F.QtyToColorConfigToolStripMenuItem.PerformClick()
        End Using
        Select_Label()
        Select_Med(1)
        ' METFORMIN's count of one now lights blue.
        Assert.Equal("B.B.B.B.B.B.B.B.", Device("board28", "row1"))
    End Sub

    <Fact>
    Public Sub A_Count_Of_No_Colour_Lights_The_Other_Colour_Cyan()
        ' Replaces the in-memory map directly, with no config rows involved.
        MM.Qty_To_Color.Clear()
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 2, .Color = "Green"})
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 99, .Color = "Cyan"})
        Select_Label()
        Select_Med(1)                                   ' METFORMIN: one, a count no colour has
        ' With entries only for 2 and 99, a count of one matches neither. The lit cells take C,
        ' the colour listed for 99.
        Assert.Equal("C.C.C.C.C.C.C.C.", Device("board28", "row1"))
    End Sub

    <Fact>
    Public Sub Close_Keeps_The_Window_Size_And_Stops_The_Pump()
        F.Pump_On_Off.Value = 1
        Assert.Equal("1", Device("pump", "on"))
        F.Size = New Size(1200, 800)
        ' Closing stores the size as "1200|800|…" in PTL_SIZE and switches the pump off.
        F.Close_Btn.PerformClick()
        Assert.StartsWith("1200|800|", CStr(Lcl("SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'PTL_SIZE'")))
        Assert.Equal("0", Device("pump", "on"))
    End Sub

    <Fact>
    Public Sub A_Wrong_Drawer_Barcode_Puts_The_Lights_Out_And_Warns()
        Select_Label()
        Using Tm = When_Open(Of Zentaza.Barcode_Validation)(Sub(D)
                                                                   D.Drawer_Barcode.Text = "DRAWER9"
                                                                   ' Calls the Enter handler directly to submit
                                                                   ' DRAWER9, which is not drawer 5's DRAWER5.
                                                                   D.GetType.GetMethod("Drawer_Barcode_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(D, {D.Drawer_Barcode, New KeyEventArgs(Keys.Enter)})
                                                               End Sub)
            Select_Med(0)
        End Using
        ' The warning box may arrive after the dialog closes. Boxes answers it and records its
        ' text.
        Wait_For(Function() Messages.Count > 0)
        Assert.Contains(Messages, Function(M) M.Contains("Invalid Barcode Scanning for Drawer / NDC"))
        Assert.Equal("", F.Result.Text)
        ' Rack drawer 0 means no drawer is lit.
        Assert.Equal("0", Device("rack", "drawer"))
        Assert.Equal("................", Device("board28", "row1"))
    End Sub

    <Fact>
    Public Sub Devices_That_Stop_Answering_Show_The_Device_Error_And_Retry_Finds_The_Devices_Left()
        Select_Label()
        ' Only one device keeps answering; the asserts show the 32-cell board stays connected.
        File.WriteAllLines(Path.Combine(Devices, "devices"), {"B"})
        Dim Shown As String = ""
        Try
            Using Tm = When_Open(Of Zentaza.PTL_Error)(Sub(D)
                                                              Shown = D.Status_Error.Text & "|" & D.Device_Index.Text
                                                              ' Retry runs discovery again. Only the devices still
                                                              ' answering come back as Connected.
                                                              D.Retry.PerformClick()
                                                          End Sub)
                Select_Med(1)
            End Using
            Assert.Equal("DEVICE_NOT_FOUND|2", Shown)                ' the rack (index 2) is put out first
            Assert.Equal("Disconnected", F.PTL_Rack_Status.Text)
            Assert.Equal("Disconnected", F.PTL28_Board_Status.Text)
            Assert.Equal("Connected", F.PTL32_Board_Status.Text)
        Finally
            File.Delete(Path.Combine(Devices, "devices"))
        End Try
    End Sub

    <Fact>
    Public Sub Special_Instructions_Flash_The_Board_Until_Another_Medication_Is_Selected()
        Select_Label()
        ' ZINC's XXXX makes every cell of the board flash.
        Select_Med(2)                                   ' ZINC: special instructions, every cell
        Assert.True(MM.Blinking)
        Assert.True(F.Blink_Timer.Enabled)
        ' The blink timer toggles the board, so the test waits for a lit phase before checking.
        Wait_For(Function() Device("board28", "row1") = "CCCCCCCCCCCCCCCC")
        Assert.Equal("CCCCCCCCCCCCCCCC", Device("board28", "row1"))
        ' Selecting another medication stops the blinking and lights that medication's normal
        ' pattern.
        Select_Med(1)
        Assert.False(MM.Blinking)
        Assert.Equal("G.G.G.G.G.G.G.G.", Device("board28", "row1"))
    End Sub
End Class
