Imports System.IO
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Xunit
Imports RM = Reprint.Reprint_Module
Imports Zentaza.TestSupport

''' <summary>
''' Zentaza Reprint's jobs on this machine: the history tables in MariaDB (made by Common's Create_*
''' and Validate_* code from DISPDDL), packs of each test put in history under names starting with
''' RPTEST and printed in 2011, the request files in DataDir. Each test removes what it put there.
''' </summary>
Public Class ReprintTests
    Implements IDisposable

    ''' <summary>
    ''' T1 to T3 are the CALL_TSTMP keys that tie each test pack's HISTORY row to its rows in the
    ''' other history tables. The pack-list test expects T1 back, fraction included, in the grid's
    ''' timestamp cell.
    ''' </summary>
    Private Const T1 As String = "2011-01-10 09:15:00.10"  ' RPTEST, JOHN: printed (white)
    Private Const T2 As String = "2011-01-11 10:30:00.20"  ' RPTEST2, MARY: never printed (light yellow)
    Private Const T3 As String = "2011-01-12 11:00:00.30"  ' RPTEST3, ANN: no printout (light goldenrod)
    ''' <summary>
    ''' M1 and M2 are the medication lines of T1's stored file (HIST_FILEDATA SEQ 2 and 3). MAR
    ''' requests must carry them verbatim after their header lines, and Med_Selection must list each
    ''' as name, form and strength.
    ''' </summary>
    Private Const M1 As String = "M101,ASPIRIN,TAB,81MG,28,TAKE ONE DAILY,DR WHO,1000,00000000001,2"
    Private Const M2 As String = "M102,TYLENOL,TAB,500MG,10,AS NEEDED,DR WHO,PRN,00000000002,0"
    ''' <summary>
    ''' Holds the text of each message box the timer answers, so tests can assert that it stays
    ''' empty or holds exactly one expected text.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Stopped first in Dispose, so it answers no box while the form closes.
    ''' </summary>
    Private ReadOnly Boxes As Windows.Forms.Timer

    ''' <summary>
    ''' Reads the project's default Reprint instance. Dispose sets that instance to Nothing, so the
    ''' next test's F.Show builds a fresh form.
    ''' </summary>
    Private Shared Function F() As Global.Reprint.Reprint
        Return Global.Reprint.My.MyProject.Forms.Reprint
    End Function

    Public Sub New()
        RM.Common.Create_Databases()
        RM.Common.Validate_All_Databases(Nothing)
        ' Clean_Up runs before the inserts, so rows left by an aborted run cannot collide with
        ' these keys or show in the grid.
        Clean_Up()
        ' @PC is bound to this machine's name, so only T1's pack has this computer as CALLER; the
        ' others name another computer. The fourth pack (label type MAR, empty paper settings) is
        ' expected to stay out of the default pack list.
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, DATERANGE, LABEL_TYPE, RESULT, FILENAME, F_LINE, FACILITY, CALLER, PAPERTYPE, PAPERSIZE, CONFIG) VALUES " &
             "('" & T1 & "', 'RPTEST, JOHN', '2011/01/14 - 2011/01/20', 'STD', 'Success', 'RPTEST_F1.TXT', 'F1001,RPTEST,JOHN', 'RPT MAPLE', @PC, 'BLISTER', 'LETTER', 'CFG1'), " &
             "('" & T2 & "', 'RPTEST2, MARY', '2011/01/21 - 2011/01/27', 'PRN', 'Success', 'RPTEST_F2.TXT', 'F1002,RPTEST2,MARY', 'RPT OAK', 'RPT-OTHERPC', 'BLISTER', '', 'CFG1'), " &
             "('" & T3 & "', 'RPTEST3, ANN', '2011/01/14 - 2011/01/20', 'STD', 'Success', 'RPTEST_F3.TXT', 'F1003,RPTEST3,ANN', 'RPT OAK', 'RPT-OTHERPC', 'BLISTER', 'LETTER', 'CFG1'), " &
             "('2011-01-12 12:00:00.00', 'RPTEST4, BOB', '2011/01/14 - 2011/01/20', 'MAR', 'Success', 'RPTEST_F4.TXT', 'F1004,RPTEST4,BOB', 'RPT OAK', 'RPT-OTHERPC', '', '', '')")
        ' SNRPTEST0002 is the serial the serial search finds for T2, and the VFA_PAGES row below
        ' maps the QR code rptest-pack-0002 to that same serial and T2.
        Hist("INSERT INTO HIST_SERIAL (CALL_TSTMP, SHEET_NO, SERIAL) VALUES ('" & T1 & "', 1, 'SNRPTEST0001'), ('" & T2 & "', 1, 'SNRPTEST0002')")
        ' T1 has rows in HIST_SERIAL, HIST_DETAIL and HIST_PRINTOUT, T2 only in HIST_SERIAL, and
        ' T3 only in HIST_DETAIL. These combinations give the three print states named beside the
        ' constants.
        Hist("INSERT INTO HIST_DETAIL (CALL_TSTMP, DATERANGE, SERIAL) VALUES ('" & T1 & "', '', 'SNRPTEST0001'), ('" & T3 & "', '', 'SNRPTEST0003')")
        Hist("INSERT INTO HIST_PRINTOUT (CALL_TSTMP, PRINT_TYPE, INFO) VALUES ('" & T1 & "', 'STD', 'RPTEST')")
        Hist("INSERT INTO HIST_MEDS (CALL_TSTMP, GUID, DRUG_NAME) VALUES ('" & T1 & "', 'RPTEST', 'ASPIRIN')")
        ' These two tables key on CALL_TSTAMP, not CALL_TSTMP, which Clean_Up and the removal test
        ' follow.
        Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES ('" & T1 & "', 1, 'RPTEST')")
        Hist("INSERT INTO HIST_SOFTFILE_DETAIL (CALL_TSTAMP, NB_CELLS, PRINT_DETAIL) VALUES ('" & T1 & "', 2, 'RPTEST')")
        ' FILE_SEQ 990101 links the stored file RPTEST_F1.TXT (T1's FILENAME) to its lines: the F
        ' line, then M1 and M2, in SEQ order, as the MAR request is expected to repeat them.
        Hist("INSERT INTO HIST_FILEDATA_ROOT (FILE_SEQ, FILENAME) VALUES (990101, 'RPTEST_F1.TXT')")
        Hist("INSERT INTO HIST_FILEDATA (FILE_SEQ, SEQ, DATA) VALUES (990101, 1, 'F1001,RPTEST,JOHN'), (990101, 2, '" & M1 & "'), (990101, 3, '" & M2 & "')")
        Hist("INSERT INTO VFA_PAGES (PACK_GUID, FILENO, PAGENO, SERIAL, TSTAMP) VALUES ('rptest-pack-0002', 'RPTEST_F2.TXT', 1, 'SNRPTEST0002', '" & T2 & "')")
        ' Started before F.Show, so boxes raised while the form loads are answered and recorded
        ' instead of blocking the test.
        Boxes = Answer_Message_Boxes(Messages, True)
        F.Show()
        F.Timer1.Enabled = False            ' the grid is loaded by each test
        ' Fills the grid once with no search, so each test starts from the full list and reloads
        ' it only when it needs a filter.
        RM.DataGrid_Load()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The order matters: both timers stop and the logoff limit drops to 0 before the form
        ' closes, so no tick reaches a closing form or the next test.
        Boxes.Stop()
        F.Auto_Logoff_Timer.Stop()
        RM.Config.Common.Security_Auto_Logoff = 0
        F.Close()
        Global.Reprint.My.MyProject.Forms.Reprint = Nothing
        Clean_Up()
    End Sub

    ''' <summary>
    ''' Deletes by timestamp range rather than by T1 to T3, so the fourth pack and the archive
    ''' test's pack go too. Each of the five tables is cleared in both the history and the archive
    ''' database.
    ''' </summary>
    Private Shared Sub Clean_Up()
        For Each Tb In {"HISTORY", "HIST_SERIAL", "HIST_DETAIL", "HIST_PRINTOUT", "HIST_MEDS"}
            Hist("DELETE FROM " & Tb & " WHERE CALL_TSTMP >= '2011-01-01' AND CALL_TSTMP < '2011-02-01'")
            Hist("DELETE FROM " & Tb & " WHERE CALL_TSTMP >= '2011-01-01' AND CALL_TSTMP < '2011-02-01'", "ZENTAZAARCH")
        Next
        Hist("DELETE FROM HIST_SOFTFILE WHERE CALL_TSTAMP >= '2011-01-01' AND CALL_TSTAMP < '2011-02-01'")
        Hist("DELETE FROM HIST_SOFTFILE_DETAIL WHERE CALL_TSTAMP >= '2011-01-01' AND CALL_TSTAMP < '2011-02-01'")
        Hist("DELETE FROM HIST_FILEDATA WHERE FILE_SEQ = 990101")
        Hist("DELETE FROM HIST_FILEDATA_ROOT WHERE FILE_SEQ = 990101")
        Hist("DELETE FROM VFA_PAGES WHERE PACK_GUID LIKE 'rptest%'")
        ' Removing both request files lets each test see only what its own click wrote, and lets
        ' the controlled-drug test assert that none was written.
        File.Delete(Global.Common.SQL_Cls.DataDir & "\DSPREPRINT.TXT")
        File.Delete(Global.Common.SQL_Cls.DataDir & "\DSPORIG.TXT")
    End Sub

    Private Shared Function Hist(Text As String, Optional DB As String = "ZENTAZAHIST") As Object
        Return Run_Sql(RM.Common, DB, Text, "@PC", Environment.MachineName)
    End Function

    ''' <summary>The names listed in the grid that belong to the tests' packs.</summary>
    Private Shared Function Listed() As String
        ' Only names starting with RPTEST count, so other data in the same database does not
        ' change the result. Ordinal sorting fixes the order: "RPTEST," sorts before "RPTEST2"
        ' because ',' (0x2C) is below '2' (0x32).
        Return String.Join("|", F.DataGridView2.Rows.Cast(Of DataGridViewRow).
                                Select(Function(R) R.Cells(0).Value.ToString).Where(Function(N) N.StartsWith("RPTEST")).OrderBy(Function(N) N, StringComparer.Ordinal))
    End Function

    Private Shared Function Selected() As String
        ' Unlike Listed, this does not filter by RPTEST. An empty selection gives "".
        Return String.Join("|", F.DataGridView2.SelectedRows.Cast(Of DataGridViewRow).
                                Select(Function(R) R.Cells(0).Value.ToString).OrderBy(Function(N) N, StringComparer.Ordinal))
    End Function

    Private Shared Function Row(Name As String) As DataGridViewRow
        ' First throws when no row has that name, so a missing pack fails the test here.
        Return F.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(0).Value.ToString = Name)
    End Function

    Private Shared Sub Select_Only(Name As String)
        ' Clearing first makes the button act on this one pack, whatever the grid selected on
        ' load.
        F.DataGridView2.ClearSelection()
        Row(Name).Selected = True
    End Sub

    Private Shared Function Request(File_Name As String) As String
        ' Request files are stored AES-encrypted. Decrypting them with the program's own Non_SQL
        ' lets tests compare plain text.
        Return New Global.Common.Non_SQL().AES_Decrypt(File.ReadAllText(Global.Common.SQL_Cls.DataDir & "\" & File_Name))
    End Function

    ''' <summary>
    ''' Processes window messages in 20 ms steps until Until returns True or Ms pass. With Until
    ''' Nothing it waits the whole time, and it never fails by itself, so callers assert afterwards.
    ''' </summary>
    Private Shared Sub Pump(Ms As Integer, Optional Until As Func(Of Boolean) = Nothing)
        Dim Stop_At = Now.AddMilliseconds(Ms)
        While Now < Stop_At AndAlso (Until Is Nothing OrElse Not Until())
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub Pack_List_Shows_Printed_Packs_Coloured_By_Their_Print_State()
        ' Clicking Refresh reloads the grid as a user would. The fourth pack is absent from the
        ' expected list.
        F.Refresh_Button.PerformClick()
        Assert.Equal("RPTEST, JOHN|RPTEST2, MARY|RPTEST3, ANN", Listed())
        Assert.Equal(Color.LightYellow, Row("RPTEST2, MARY").DefaultCellStyle.BackColor)
        Assert.Equal(Color.LightGoldenrodYellow, Row("RPTEST3, ANN").DefaultCellStyle.BackColor)
        Assert.NotEqual(Color.LightYellow, Row("RPTEST, JOHN").DefaultCellStyle.BackColor)
        Assert.NotEqual(Color.LightGoldenrodYellow, Row("RPTEST, JOHN").DefaultCellStyle.BackColor)
        ' The cells after the name are, in order: facility, date range, label type, timestamp,
        ' result, file name and F line, as inserted for T1.
        Assert.Equal({"RPT MAPLE", "2011/01/14 - 2011/01/20", "STD", T1, "Success", "RPTEST_F1.TXT", "F1001,RPTEST,JOHN"},
                     Row("RPTEST, JOHN").Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(C) C.Value.ToString))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Searches_Narrow_The_List_By_Name_Facility_Serial_And_This_Computer()
        ' Lower-case searches find upper-case names and facilities. StartsWith is used for "rpt
        ' oak" because the fourth pack shares that facility.
        RM.DataGrid_Load("rptest2")
        Assert.Equal("RPTEST2, MARY", Listed())
        RM.DataGrid_Load("rpt oak")
        Assert.StartsWith("RPTEST2, MARY|RPTEST3, ANN", Listed())
        ' Nothing and "" leave name and the other criterion out, so only the serial narrows the
        ' list.
        RM.DataGrid_Load(Nothing, "SNRPTEST0002", "")
        Assert.Equal("RPTEST2, MARY", Listed())
        ' Only T1's pack has this computer as CALLER. The item's text then flips to "Show ALL
        ' Data", and a second click brings back the full list.
        F.ShowMyDataOnlyToolStripMenuItem.PerformClick()
        Assert.Equal("RPTEST, JOHN", Listed())
        Assert.Equal("Show ALL Data", F.ShowMyDataOnlyToolStripMenuItem.Text)
        F.ShowMyDataOnlyToolStripMenuItem.PerformClick()
        Assert.Equal("RPTEST, JOHN|RPTEST2, MARY|RPTEST3, ANN", Listed())
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Select_Takes_The_Packs_Of_The_Date_Range_And_Facility_And_Clear_Drops_Them()
        ' The range equals the DATERANGE of the T1 and T3 packs. With RPT OAK only T3's pack
        ' matches, and Any Facility adds T1's. T2's range lies outside it.
        F.St_Date.Value = #1/14/2011# : F.End_Date.Value = #1/20/2011#
        F.Facility.Text = "RPT OAK"
        F.Select_Btn.PerformClick()
        Assert.Equal("RPTEST3, ANN", Selected())
        F.Facility.Text = "Any Facility"
        F.Select_Btn.PerformClick()
        Assert.Equal("RPTEST, JOHN|RPTEST3, ANN", Selected())
        F.Clr_Btn.PerformClick()
        Assert.Equal("", Selected())
    End Sub

    <Fact>
    Public Sub MAR_Reprint_Writes_The_Selected_Pack_Encrypted_And_Is_Refused_While_It_Is_Pending()
        Select_Only("RPTEST, JOHN")
        F.MAR_Button.PerformClick()
        ' The request holds the F line, a "T MAR" line, an "I" line joining the file name and T1
        ' with "|", then the stored M lines. The empty last element yields a closing CRLF.
        Dim Expected = String.Join(vbCrLf, {"F1001,RPTEST,JOHN", "T MAR", "IRPTEST_F1.TXT|" & T1, M1, M2, ""})
        Assert.Equal(Expected, Request("DSPREPRINT.TXT"))
        Assert.DoesNotContain("RPTEST", File.ReadAllText(Global.Common.SQL_Cls.DataDir & "\DSPREPRINT.TXT"))

        ' DSPREPRINT.TXT still exists, so this second request is refused and the file keeps the
        ' first request.
        Select_Only("RPTEST3, ANN")
        F.MOR_Button.PerformClick()
        ' The refusal box can come after the click returns, so the test waits up to a second for
        ' it.
        Pump(1000, Function() Messages.Count > 0)
        Assert.Contains("Printing in Progress", Messages.Single)
        Assert.Equal(Expected, Request("DSPREPRINT.TXT"))
    End Sub

    <Fact>
    Public Sub MAR_Reprint_Skips_The_Empty_Lines_Of_The_Stored_File()
        ' An empty DATA row at SEQ 4 must leave no line in the request: the expected text is the
        ' same as without it.
        Hist("INSERT INTO HIST_FILEDATA (FILE_SEQ, SEQ, DATA) VALUES (990101, 4, '')")
        Select_Only("RPTEST, JOHN")
        F.MAR_Button.PerformClick()
        Assert.Equal(String.Join(vbCrLf, {"F1001,RPTEST,JOHN", "T MAR", "IRPTEST_F1.TXT|" & T1, M1, M2, ""}), Request("DSPREPRINT.TXT"))
    End Sub

    <Fact>
    Public Sub Remove_Deletes_The_Pack_From_The_Seven_History_Tables()
        Select_Only("RPTEST, JOHN")
        F.RemoveEntryToolStripMenuItem.PerformClick()
        ' The confirmation box, answered by the timer, mentions FOREVER, and the deletion goes
        ' ahead.
        Assert.Contains("FOREVER", Messages.Single)
        For Each Tb In {"HISTORY", "HIST_SERIAL", "HIST_DETAIL", "HIST_MEDS", "HIST_PRINTOUT"}
            Assert.Equal(0L, CLng(Hist("SELECT COUNT(*) FROM " & Tb & " WHERE CALL_TSTMP = '" & T1 & "'")))
        Next
        For Each Tb In {"HIST_SOFTFILE", "HIST_SOFTFILE_DETAIL"}
            Assert.Equal(0L, CLng(Hist("SELECT COUNT(*) FROM " & Tb & " WHERE CALL_TSTAMP = '" & T1 & "'")))
        Next
        ' T2's serial row is still there, which shows that only the selected pack's rows were
        ' deleted.
        Assert.Equal(1L, CLng(Hist("SELECT COUNT(*) FROM HIST_SERIAL WHERE CALL_TSTMP = '" & T2 & "'")))
        Assert.Equal("RPTEST2, MARY|RPTEST3, ANN", Listed())
    End Sub

    <Fact>
    Public Sub Auto_Logoff_Warns_In_The_Last_Half_Minute_And_A_Config_Change_Reloads_The_Config()
        ' Kept so that the end of the test can show the config reload put the setting back.
        Dim Stored = RM.Config.Common.Security_Auto_Logoff
        F.Auto_Logoff_Timer.Stop()          ' only the test ticks: a tick of its own would take the change notice below unseen
        RM.Config.Common.Security_Auto_Logoff = 1
        ' With a one-minute limit, a count of 40 lies in the last half minute, so the first tick
        ' opens the warning.
        RM.Auto_Timer_Count = 40
        RM.Event_Count = 0                  ' no config change pending
        RM.Auto_Logoff_Timer_Tick()
        Assert.True(Global.Reprint.My.MyProject.Forms.Auto_Logoff.Visible)
        RM.Auto_Logoff_Timer_Tick()
        Assert.Equal("18", Global.Reprint.My.MyProject.Forms.Auto_Logoff.Seconds.Text)
        Global.Reprint.My.MyProject.Forms.Auto_Logoff.Cancel_Button.PerformClick()
        ' Cancelling the warning resets the count to 0.
        Assert.Equal(0, RM.Auto_Timer_Count)

        ' The saved config (DataDir\DISPCFG.DB3) changes: the next tick loads it again.
        RM.Event_Count = 0
        ' Touching the config file's write time is what must raise Event_Count outside this
        ' thread, hence the wait of up to a minute. The tick that follows reloads the config,
        ' resets Event_Count to 0 and brings Security_Auto_Logoff back to Stored.
        File.SetLastWriteTime(Global.Common.SQL_Cls.DataDir & "\" & RM.Common.Config_DataBase & ".DB3", Now)
        Pump(60000, Function() RM.Event_Count > 0)
        Assert.True(RM.Event_Count > 0)
        RM.Auto_Logoff_Timer_Tick()
        Assert.Equal(0, RM.Event_Count)
        Assert.Equal(Stored, RM.Config.Common.Security_Auto_Logoff)
    End Sub

    <Fact>
    Public Sub QR_Search_Lists_The_Scanned_Pack()
        ' The dialog is modal, so its answer is set up before the click. The callback enters the
        ' QR code of the VFA_PAGES row and presses OK from inside the modal loop.
        Using When_Open(Of Global.Reprint.QR_Search)(Sub(D)
                                                         D.QR_Code.Text = "rptest-pack-0002"
                                                         D.OK_Button.PerformClick()
                                                     End Sub)
            F.Button1.PerformClick()
        End Using
        Assert.Equal("RPTEST2, MARY", Listed())
        ' Only the scanned pack is listed, and Showall_button appears so the user can return to
        ' the full list.
        Assert.True(F.Showall_button.Visible)
        Pump(30000, Function() F.MAR_Button.Visible)      ' the print buttons follow the pack listed
        Assert.True(F.MAR_Button.Visible)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Med_Selection_Requests_Only_The_Checked_Medications()
        Select_Only("RPTEST, JOHN")
        ' With MAR_Select checked, the MAR button opens Med_Selection first. Checking only the
        ' second medication leaves M2 as the sole med line, and this request has no closing CRLF.
        F.MAR_Select.Checked = True
        Using When_Open(Of Global.Reprint.Med_Selection)(Sub(D)
                                                             Dim Patient = D.TreeView1.Nodes.Cast(Of TreeNode).Single
                                                             Assert.Equal({"ASPIRIN, TAB, 81MG", "TYLENOL, TAB, 500MG"}, Patient.Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
                                                             Patient.Nodes(1).Checked = True
                                                             D.OK_Button.PerformClick()
                                                         End Sub)
            F.MAR_Button.PerformClick()
        End Using
        Assert.Equal(String.Join(vbCrLf, {"F1001,RPTEST,JOHN", "T MAR", "IRPTEST_F1.TXT|" & T1, M2}), Request("DSPREPRINT.TXT"))
    End Sub

    <Fact>
    Public Sub Controlled_Drug_Report_Of_A_Pack_Without_Controlled_Meds_Requests_Nothing()
        Select_Only("RPTEST, JOHN")
        ' T1's meds include no controlled drug, so the button only shows a box and writes no
        ' request.
        F.Ctrl_Drug_Button.PerformClick()
        Pump(1000, Function() Messages.Count > 0)
        Assert.Contains("No Controlled Meds in the Selection", Messages.Single)
        Assert.False(File.Exists(Global.Common.SQL_Cls.DataDir & "\DSPREPRINT.TXT"))
    End Sub

    <Fact>
    Public Sub Print_All_Requests_Every_Print_Of_The_Selected_Packs()
        Select_Only("RPTEST, JOHN")
        F.Printall_Btn.PerformClick()
        ' DSPORIG.TXT holds "False", then one "|"-joined line per selected pack: timestamp, paper
        ' type, paper size, label type, config, name and the history database it came from.
        Assert.Equal("False" & vbCrLf & T1 & "|BLISTER|LETTER|STD|CFG1|RPTEST, JOHN|ZENTAZAHIST" & vbCrLf, Request("DSPORIG.TXT"))
    End Sub

    <Fact>
    Public Sub Archive_Search_Takes_1_To_1000_Hits_And_Lists_Them_From_The_Archive()
        ' This pack exists only in the archive database. Finding it must switch DB_To_Use to
        ' ZENTAZAARCH.
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, DATERANGE, LABEL_TYPE, RESULT, FILENAME, F_LINE, FACILITY) VALUES " &
             "('2011-01-05 08:00:00.00', 'RPTEST5, OLD', '2011/01/07 - 2011/01/13', 'STD', 'Success', 'RPTEST_F5.TXT', 'F1005,RPTEST5,OLD', 'RPT OAK')", "ZENTAZAARCH")
        Dim Refused As Boolean
        Using When_Open(Of Global.Reprint.Search_Dlg)(Sub(D)
                                                          D.PAtient.Text = "RPTEST-NOBODY"
                                                          D.Validate_Button.PerformClick()
                                                          ' A name with no hits leaves OK disabled. Refused
                                                          ' records this before the valid search.
                                                          Refused = Not D.OK_Button.Enabled
                                                          D.PAtient.Text = "rptest5"
                                                          D.Validate_Button.PerformClick()
                                                          D.OK_Button.PerformClick()
                                                      End Sub)
            F.ConsultArchiveToolStripMenuItem.PerformClick()
        End Using
        Assert.True(Refused)
        Assert.Equal("RPTEST5, OLD", Listed())
        Assert.Equal("ZENTAZAARCH", RM.DB_To_Use)
        Assert.Empty(Messages)
    End Sub
End Class
