Imports System.IO
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' The Visual Fill Board's jobs on this machine: history labels made the way DispBatch stores them
''' (HISTORY, HIST_SOFTFILE with the F line at SEQ 0, HIST_SOFTFILE_DETAIL), printed in January 2014
''' for patients named VFATEST*. Each test removes what it put in history, stats and config.
''' </summary>
Public Class VisualFillerAidTests
    Implements IDisposable

    ''' <summary>
    ''' All timestamps fall on 2014-01-10 and differ in their fractional seconds. Clean_Up deletes
    ''' that whole day. Each timestamp is the key that ties a label's rows in HISTORY,
    ''' HIST_SOFTFILE, HIST_SOFTFILE_DETAIL and HIST_DETAIL together.
    ''' </summary>
    Private Const T1 As String = "2014-01-10 09:00:00.10"  ' VFATEST, JOHN: standard, not filled
    Private Const T2 As String = "2014-01-10 09:05:00.20"  ' VFATEST2, MARY: PRN label
    Private Const T3 As String = "2014-01-10 09:10:00.30"  ' VFATEST3, ANN: filled
    Private Const T4 As String = "2014-01-10 09:15:00.40"  ' VFATEST4, BOB: V6 label
    Private Const T5 As String = "2014-01-10 09:20:00.50"  ' VFATEST5, EVE: compressed, from file data
    Private Const T6 As String = "2014-01-10 09:25:00.60"  ' VFATEST6, SAM: 56 days, two passes
    Private Const T7 As String = "2014-01-10 09:30:00.70"  ' VFATEST7, KIM: interval and weekday slots
    ''' <summary>
    ''' The last two fields match the label's DATERANGE: start 2014/01/16 and 28 days, which runs
    ''' from 16 January to 12 February inclusive.
    ''' </summary>
    Private Const F1 As String = "FF1,VFATEST,JOHN,,1950/01/01,,,,,,,2014/01/16,28"
    ''' <summary>
    ''' Answer_Message_Boxes adds the texts of every message box shown during a test here.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    Private ReadOnly Boxes As Windows.Forms.Timer
    ''' <summary>
    ''' The VFA_ rows of LCL_CONFIG as they were before the test; Dispose deletes every VFA_ row and
    ''' writes these back.
    ''' </summary>
    Private ReadOnly Lcl_Saved As New List(Of Object())
    ''' <summary>
    ''' This month's VFA count before the test, or Nothing when there was no row. Dispose either
    ''' restores the count or deletes the row that closing the board created.
    ''' </summary>
    Private ReadOnly Stats_Auto As Object

    Private Shared Function F() As Zentaza.Form1
        ' This is the project's default Form1 instance; Dispose sets it to Nothing so that the
        ' next test gets a new form.
        Return Zentaza.My.MyProject.Forms.Form1
    End Function

    ''' <summary>
    ''' True only when the constructor laid the intake times, so Dispose removes only the ones it
    ''' added.
    ''' </summary>
    Private ReadOnly Made_Intake_Times As Boolean

    ''' <summary>
    ''' xunit builds a new instance for each test, so this setup and Dispose run around every test.
    ''' </summary>
    Public Sub New()
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_Config_DB(False)
        MM.Common.Validate_SQlite_Config_DB(False)
        Made_Intake_Times = Lay_Intake_Times(MM.Common, "DISPCFG")
        ' Runs before the inserts so that rows left by an earlier run without Dispose do not
        ' remain alongside them.
        Clean_Up()
        ' Seven labels: only T3 has PTL_FILLED 'Y', T2's LABEL_TYPE is 'PRN', T4's VERSION is '6',
        ' and T6 covers 56 days (16 January to 12 March).
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, DATERANGE, LABEL_TYPE, RESULT, FILENAME, F_LINE, FACILITY, CALLER, PAPERTYPE, PAPERSIZE, CONFIG, NBMEDS, PTL_FILLED, VERSION) VALUES " &
             "('" & T1 & "', 'VFATEST, JOHN', '2014/01/16 - 2014/02/12', 'STD', 'Success', 'VFA_F1.TXT', '" & F1 & "', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 2, 'N', ''), " &
             "('" & T2 & "', 'VFATEST2, MARY', '2014/01/16 - 2014/02/12', 'PRN', 'Success', 'VFA_F2.TXT', 'FF2,VFATEST2,MARY,,1950/01/01,,,,,,,2014/01/16,28', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', ''), " &
             "('" & T3 & "', 'VFATEST3, ANN', '2014/01/16 - 2014/02/12', 'STD', 'Success', 'VFA_F3.TXT', 'FF3,VFATEST3,ANN,,1950/01/01,,,,,,,2014/01/16,28', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'Y', ''), " &
             "('" & T4 & "', 'VFATEST4, BOB', '2014/01/16 - 2014/02/12', 'STD', 'Success', 'VFA_F4.TXT', 'FF4,VFATEST4,BOB,,1950/01/01,,,,,,,2014/01/16,28', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', '6'), " &
             "('" & T5 & "', 'VFATEST5, EVE', '2014/01/16 - 2014/02/12', 'STD', 'Success', 'VFA_F5.TXT', 'FF5,VFATEST5,EVE,,1950/01/01,,,,,,,2014/01/16,28', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', ''), " &
             "('" & T6 & "', 'VFATEST6, SAM', '2014/01/16 - 2014/03/12', 'STD', 'Success', 'VFA_F6.TXT', 'FF6,VFATEST6,SAM,,1950/01/01,,,,,,,2014/01/16,56', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', ''), " &
             "('" & T7 & "', 'VFATEST7, KIM', '2014/01/16 - 2014/02/12', 'STD', 'Success', 'VFA_F7.TXT', 'FF7,VFATEST7,KIM,,1950/01/01,,,,,,,2014/01/16,28', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 2, 'N', '')")
        ' SEQ 0 holds each label's F line and the M lines follow. The four slots of a code such as
        ' 1;0;1;0 are morning, noon, evening and bedtime. T4 and T5 have only their F line here.
        Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES " &
             "('" & T1 & "', 0, '" & F1 & "'), " &
             "('" & T1 & "', 1, 'M101,ASPIRIN,TAB,81MG,28,TAKE ONE DAILY,DR WHO,1;0;0;0,00000000001,2'), " &
             "('" & T1 & "', 2, 'M102,METFORMIN,TAB,500MG,56,TAKE ONE TWICE DAILY,DR WHO,1;0;1;0,00000000002,2'), " &
             "('" & T2 & "', 0, 'FF2,VFATEST2,MARY,,1950/01/01,,,,,,,2014/01/16,28'), ('" & T2 & "', 1, 'M201,TYLENOL,TAB,500MG,10,AS NEEDED,DR WHO,PRN2,00000000003,0'), " &
             "('" & T3 & "', 0, 'FF3,VFATEST3,ANN,,1950/01/01,,,,,,,2014/01/16,28'), ('" & T3 & "', 1, 'M301,LISINOPRIL,TAB,10MG,28,TAKE ONE DAILY,DR WHO,0;0;0;1,00000000004,2'), " &
             "('" & T4 & "', 0, 'FF4,VFATEST4,BOB,,1950/01/01,,,,,,,2014/01/16,28'), " &
             "('" & T5 & "', 0, 'FF5,VFATEST5,EVE,,1950/01/01,,,,,,,2014/01/16,28'), " &
             "('" & T6 & "', 0, 'FF6,VFATEST6,SAM,,1950/01/01,,,,,,,2014/01/16,56'), ('" & T6 & "', 1, 'M601,ASPIRIN,TAB,81MG,56,TAKE ONE DAILY,DR WHO,0;0;0;1,00000000001,2'), " &
             "('" & T6 & "', 2, 'M602,WARFARIN,TAB,5MG,8,HALF ON MON AND WED,DR WHO,0.5(MO)(WE);0;0;0,00000000009,2'), " &
             "('" & T7 & "', 0, 'FF7,VFATEST7,KIM,,1950/01/01,,,,,,,2014/01/16,28'), ('" & T7 & "', 1, 'M701,DIGOXIN,TAB,125MCG,28,DAILY AT NOON,DR WHO,1SPC02140301;1;0;0,00000000005,2'), " &
             "('" & T7 & "', 2, 'M702,WARFARIN,TAB,5MG,8,NOON ON MON AND WED,DR WHO,0;1(MO)(WE);0(FR);0,00000000009,2')")
        ' PRINT_DETAIL is the text the board shows in Hist_Print_Detail when the label is
        ' selected.
        Hist("INSERT INTO HIST_SOFTFILE_DETAIL (CALL_TSTAMP, NB_CELLS, PRINT_DETAIL) VALUES ('" & T1 & "', 28, 'Standard'), ('" & T2 & "', 28, 'PRN - LRB'), " &
             "('" & T3 & "', 28, 'Standard'), ('" & T4 & "', 28, 'Standard'), ('" & T5 & "', 28, 'Compressed - Morning 4:1 Column'), ('" & T6 & "', 28, 'Standard'), ('" & T7 & "', 28, 'Standard')")
        ' The PRN label's two serials hold 6 and 4 cells, which give the 10 the PRN test expects.
        Hist("INSERT INTO HIST_DETAIL (CALL_TSTMP, DATERANGE, SERIAL, PRN_DRUG_NAME, PRN_NB_CELLS) VALUES ('" & T2 & "', '', 'SNVFA1', 'TYLENOL', 6), ('" & T2 & "', '', 'SNVFA2', 'TYLENOL', 4)")
        ' The file behind EVE's compressed label holds another patient first and a PRN line.
        Hist("INSERT INTO HIST_FILEDATA_ROOT (FILE_SEQ, FILENAME) VALUES (990501, 'VFA_F5.TXT')")
        ' FILE_SEQ 990501 links these lines to the root row for VFA_F5.TXT. The compressed-label
        ' test expects only DIGOXIN from them.
        Hist("INSERT INTO HIST_FILEDATA (FILE_SEQ, SEQ, DATA) VALUES (990501, 1, 'FF9,VFAOTHER,JIM,,1950/01/01,,,,,,,2014/01/16,28'), " &
             "(990501, 2, 'M901,WARFARIN,TAB,5MG,28,DAILY,DR WHO,1;0;0;0,00000000009,2'), (990501, 3, 'FF5,VFATEST5,EVE,,1950/01/01,,,,,,,2014/01/16,28'), " &
             "(990501, 4, 'M501,DIGOXIN,TAB,125MCG,28,DAILY,DR WHO,1;0;0;0,00000000005,2'), (990501, 5, 'M502,ZOFRAN,TAB,4MG,10,AS NEEDED,DR WHO,PRN1,00000000006,0')")
        ' LCL_CONFIG lives in the SQLite file DISPCFG.DB3 under DataDir, not on the server.
        Using Lite As New SQLite.SQLiteConnection("Data Source=" & Global.Common.SQL_Cls.DataDir & "/DISPCFG.DB3")
            Lite.Open()
            Using Cmd = Lite.CreateCommand
                Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM LCL_CONFIG WHERE ITEM LIKE 'VFA_%'"
                Using Rdr = Cmd.ExecuteReader
                    While Rdr.Read
                        Lcl_Saved.Add({Rdr(0), Rdr(1), Rdr(2), Rdr(3), Rdr(4)})
                    End While
                End Using
            End Using
        End Using
        ' Hist binds @MOIS to the current year and month, so this reads this month's row;
        ' ExecuteScalar gives Nothing when there is none.
        Stats_Auto = Hist("SELECT AUTO FROM STATS2 WHERE PRINT_TYPE = 'VFA' AND MOIS = @MOIS", "DISPSTATS")
        ' The timer closes every message box, so a modal box cannot stop the test, and its texts
        ' land in Messages.
        Boxes = Answer_Message_Boxes(Messages)
        F.Show()
        ' DoEvents lets the form finish loading and fill its patient list before any test selects
        ' a row.
        Application.DoEvents()
        ' Qty_To_Color is shared state, so each test starts empty and adds only the quantities it
        ' needs.
        MM.Qty_To_Color.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Made_Intake_Times Then Remove_Intake_Times(MM.Common, "DISPCFG")
        MM.Config.Common.Debug_Active = False
        MM.Meds_Flashed = 0
        ' The form is closed before STATS2 is restored below, because closing the board adds to
        ' this month's VFA count.
        F.Close()
        Boxes.Stop()
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        Clean_Up()
        Using Lite As New SQLite.SQLiteConnection("Data Source=" & Global.Common.SQL_Cls.DataDir & "/DISPCFG.DB3")
            Lite.Open()
            Using Cmd = Lite.CreateCommand
                ' Deletes every VFA_ row, including any that a test added, before the saved rows
                ' are inserted again.
                Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM LIKE 'VFA_%'"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES (@I, @C, @V, @K, @N)"
                For Each Saved In Lcl_Saved
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@I", Saved(0)) : Cmd.Parameters.AddWithValue("@C", Saved(1)) : Cmd.Parameters.AddWithValue("@V", Saved(2))
                    Cmd.Parameters.AddWithValue("@K", Saved(3)) : Cmd.Parameters.AddWithValue("@N", Saved(4))
                    Cmd.ExecuteNonQuery()
                Next
            End Using
        End Using
        If Stats_Auto Is Nothing Then
            Hist("DELETE FROM STATS2 WHERE PRINT_TYPE = 'VFA' AND MOIS = @MOIS", "DISPSTATS")
        Else
            ' The saved count is put back as a number written into the SQL text.
            Hist("UPDATE STATS2 SET AUTO = " & CInt(Stats_Auto) & " WHERE PRINT_TYPE = 'VFA' AND MOIS = @MOIS", "DISPSTATS")
        End If
        File.Delete(Global.Common.SQL_Cls.DataDir & "/VFB.LOG")
    End Sub

    Private Shared Sub Clean_Up()
        ' Deleting by the whole day also covers the labels the tests add at T10, T11 and through
        ' Add_Label.
        Hist("DELETE FROM HISTORY WHERE CALL_TSTMP >= '2014-01-10' AND CALL_TSTMP < '2014-01-11'")
        Hist("DELETE FROM HIST_SOFTFILE WHERE CALL_TSTAMP >= '2014-01-10' AND CALL_TSTAMP < '2014-01-11'")
        Hist("DELETE FROM HIST_SOFTFILE_DETAIL WHERE CALL_TSTAMP >= '2014-01-10' AND CALL_TSTAMP < '2014-01-11'")
        Hist("DELETE FROM HIST_DETAIL WHERE CALL_TSTMP >= '2014-01-10' AND CALL_TSTMP < '2014-01-11'")
        Hist("DELETE FROM HIST_FILEDATA WHERE FILE_SEQ IN (990501, 990502)")
        Hist("DELETE FROM HIST_FILEDATA_ROOT WHERE FILE_SEQ IN (990501, 990502)")
        Hist("DELETE FROM VFA_PAGES WHERE PACK_GUID = 'VFAPACK1'")
        Hist("DELETE FROM VFA_BLISTER WHERE PACK_GUID = 'VFAPACK1'")
        ' PTL_RACK_STATS rows are found by the VFATEST name prefix in DISPSTATS.
        Hist("DELETE FROM PTL_RACK_STATS WHERE PATIENT_NAME LIKE 'VFATEST%'", "DISPSTATS")
    End Sub

    Private Shared Function Hist(Text As String, Optional DB As String = "ZENTAZAHIST") As Object
        ' Every call binds @MOIS as the year, a colon and the two-digit month (month 3 gives
        ' "03"), even for SQL that does not use it.
        Return Run_Sql(MM.Common, DB, Text, "@MOIS", Now.Year.ToString & ":" & Now.Month.ToString("00"))
    End Function

    Private Shared Function Row(Name As String) As DataGridViewRow
        ' Matches on the first cell's text; First throws when no row has that name.
        Return F.DGV_Patient.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(0).Value.ToString = Name)
    End Function

    Private Shared Sub Select_Label(Name As String)
        ' Clearing first leaves only this row selected, and DoEvents lets the selection handlers
        ' load its medications.
        F.DGV_Patient.ClearSelection()
        Row(Name).Selected = True
        Application.DoEvents()
    End Sub

    Private Shared Sub Select_Med(Index As Integer)
        F.DGV_Med.ClearSelection()
        F.DGV_Med.Rows(Index).Selected = True
        Application.DoEvents()
    End Sub

    Private Shared Function Meds() As String
        Return String.Join("|", F.DGV_Med.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(0).Value.ToString))
    End Function

    <Fact>
    Public Sub Patient_List_Shows_Labels_Green_When_Filled_And_Yellow_For_PRN()
        ' The list is loaded again first. A filled label is green, a PRN label yellow, and any
        ' other label has no colour.
        F.Refresh_List.PerformClick()
        Assert.Equal(Color.LightGreen, Row("VFATEST3, ANN").Cells(1).Style.BackColor)
        Assert.Equal(Color.Yellow, Row("VFATEST2, MARY").Cells(1).Style.BackColor)
        Assert.Equal(Color.Empty, Row("VFATEST, JOHN").Cells(1).Style.BackColor)
        ' MM.Pos_File is the grid column that holds the label's FILENAME.
        Assert.Equal("VFA_F1.TXT", Row("VFATEST, JOHN").Cells(MM.Pos_File).Value)
    End Sub

    <Fact>
    Public Sub Selecting_A_Label_Lists_Its_Medications()
        Select_Label("VFATEST, JOHN")
        Assert.Equal("ASPIRIN|METFORMIN", Meds())
        Assert.Equal("Standard", F.Hist_Print_Detail.Text)
        Assert.Equal("28", F.Num_Days.Text)
        Assert.True(F.Pack_filled.Visible)
    End Sub

    <Fact>
    Public Sub A_Compressed_Label_Lists_Its_Own_Patient_From_File_Data_Without_PRN_Lines()
        ' Only the lines after this patient's own F line are read, and the PRN line for ZOFRAN is
        ' left out, so DIGOXIN is the only medication listed.
        Select_Label("VFATEST5, EVE")
        Assert.Equal("DIGOXIN", Meds())
        Assert.Equal("Compressed - Morning 4:1 Column", F.Hist_Print_Detail.Text)
    End Sub

    <Fact>
    Public Sub Selecting_A_Medication_Colours_Its_Cells()
        ' A quantity of 1 is shown in green.
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        Select_Label("VFATEST, JOHN")
        Select_Med(1)                                   ' METFORMIN: morning and evening, every day
        Assert.Contains("Morning : Qty = 1, Every Day", F.Result.Text)
        Assert.Contains("Evening : Qty = 1, Every Day", F.Result.Text)
        ' Day 1 (row 0): the morning and evening cells lit green (green plane only), noon and bedtime dark.
        For Col = 0 To 3
            ' METFORMIN's code 1;0;1;0 lights column 0 (morning) and column 2 (evening).
            Dim Lit As Boolean = (Col = 0 Or Col = 2)
            ' Row 0 is day 1. Across the tests, column offset 0 is the red plane, 16 the green and
            ' 32 the blue.
            Assert.False(MM.PTL_Matrix(0, Col))
            Assert.Equal(Lit, MM.PTL_Matrix(0, Col + 16))
            Assert.False(MM.PTL_Matrix(0, Col + 32))
        Next
        Assert.NotNull(F.CB_1_1_1.Image)                ' week 1, morning column, day 1
        Assert.Null(F.CB_1_2_1.Image)
        Assert.NotNull(F.CB_1_3_1.Image)
        Assert.Null(F.CB_1_4_1.Image)
        Assert.Equal(Color.LightGreen, F.DGV_Med.Rows(1).Cells(0).Style.BackColor)
        ' 56 is the quantity field of METFORMIN's M line.
        Assert.Equal("56", F.DGV_Med.Rows(1).Cells(2).Value.ToString)
        F.Clr_Button.PerformClick()
        Assert.Null(F.CB_1_1_1.Image)
        Assert.Equal("", F.Result.Text)
    End Sub

    <Fact>
    Public Sub A_56_Day_Label_Is_Shown_In_Two_Passes()
        ' A 56-day label fills two passes of 28 days, so Next becomes visible.
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        Select_Label("VFATEST6, SAM")
        Select_Med(0)
        Assert.True(F.Next_Btn.Visible)
        Assert.False(F.Prev_Btn.Visible)
        Assert.Equal("Days 1-7", F.GroupBox_AM_8.Text)
        F.Next_Btn.PerformClick()
        Assert.Equal(2, MM.Flash_Pass_Number)
        Assert.Equal("Days 29-35", F.GroupBox_AM_8.Text)
        Assert.True(F.Prev_Btn.Visible)
        Assert.False(F.Next_Btn.Visible)
        ' M601's code 0;0;0;1 is bedtime only, so on pass 2 day 29 sits in row 0, column 3 of the
        ' green plane.
        Assert.True(MM.PTL_Matrix(0, 3 + 16))                   ' day 29, bedtime
        F.Prev_Btn.PerformClick()
        Assert.Equal(1, MM.Flash_Pass_Number)
    End Sub

    <Theory>
    <InlineData("Column")>
    <InlineData("Calendar")>
    Public Sub Compressed_Labels_By_Time_Of_30_Days_On_28_Cells_Are_Shown_In_Two_Passes(Layout As String)
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        ' Two labels for the same patient, one morning and one evening, are shown as one
        ' "Multiple" label.
        Const T10 As String = "2014-01-10 09:45:00.10", T11 As String = "2014-01-10 09:50:00.20"
        ' With 30 days on 28 cells, the second pass holds only days 29 and 30.
        Const F10 As String = "FF10,VFATEST10,IDA,,1950/01/01,,,,,,,2014/01/16,30"
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, DATERANGE, LABEL_TYPE, RESULT, FILENAME, F_LINE, FACILITY, CALLER, PAPERTYPE, PAPERSIZE, CONFIG, NBMEDS, PTL_FILLED, VERSION) VALUES " &
             "('" & T10 & "', 'VFATEST10, IDA', '2014/01/16 - 2014/02/14', 'STD', 'Success', 'VFA_F10.TXT', '" & F10 & "', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', ''), " &
             "('" & T11 & "', 'VFATEST10, IDA', '2014/01/16 - 2014/02/14', 'STD', 'Success', 'VFA_F10.TXT', '" & F10 & "', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', '')")
        Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES ('" & T10 & "', 0, '" & F10 & "'), ('" & T11 & "', 0, '" & F10 & "')")
        Hist("INSERT INTO HIST_SOFTFILE_DETAIL (CALL_TSTAMP, NB_CELLS, PRINT_DETAIL) VALUES ('" & T10 & "', 28, 'Compressed - Morning 4:1 " & Layout & "'), ('" & T11 & "', 28, 'Compressed - Evening 4:1 " & Layout & "')")
        Hist("INSERT INTO HIST_FILEDATA_ROOT (FILE_SEQ, FILENAME) VALUES (990502, 'VFA_F10.TXT')")
        Hist("INSERT INTO HIST_FILEDATA (FILE_SEQ, SEQ, DATA) VALUES (990502, 1, '" & F10 & "'), (990502, 2, 'M701,METFORMIN,TAB,500MG,60,TWICE DAILY,DR WHO,1;0;1;0,00000000002,2')")
        F.Refresh_List.PerformClick()
        Select_Label("VFATEST10, IDA")
        Select_Med(0)
        Assert.Equal("Compressed - Multiple 4:1 " & Layout, F.Hist_Print_Detail.Text)
        Assert.True(F.Next_Btn.Visible)                         ' days 1-28, then 29-30
        F.Next_Btn.PerformClick()
        ' On pass 2, row 0 shows day 29, and row 2 would be day 31, which does not exist.
        Assert.True(MM.PTL_Matrix(0, 16))                       ' day 29, morning, in day 1's cell
        Assert.False(MM.PTL_Matrix(2, 16))                      ' day 3 not shown on this pass
    End Sub

    <Fact>
    Public Sub A_PRN_Medication_Lights_As_Many_Cells_As_Its_Label_Printed()
        ' A quantity of 2 is shown in red.
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 2, .Color = "Red"})
        Select_Label("VFATEST2, MARY")
        Select_Med(0)
        Assert.Equal("10", F.Num_Days.Text)                     ' 6 + 4 cells in HIST_DETAIL
        Assert.Equal("PRN", MM.Matrix_Function)
        ' Matrix_Function is "PRN" here, and the text gives the quantity and the cell count from
        ' HIST_DETAIL.
        Assert.Contains("PRN Qty of 2 for 10 cells", F.Result.Text)
        Dim Found As New List(Of Control)
        ' FindControlRecursive adds the PictureBoxes of all four slot groups to Found.
        For Each Gb In {F.GroupBox_AM_8, F.GroupBox_PM_8, F.GroupBox_SP_8, F.GroupBox_HS}
            MM.FindControlRecursive(Found, Gb, GetType(PictureBox))
        Next
        Assert.Equal(10, Found.Cast(Of PictureBox).Count(Function(P) P.Image IsNot Nothing))
    End Sub

    <Fact>
    Public Sub With_The_Bottle_Scan_Preferred_A_Medication_Fills_Once_Its_Bottle_Matches()
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        ' The timer answers the modal Preferences dialog from inside its message loop; disposing
        ' it afterwards stops any further ticks.
        Using Tm = When_Open(Of Zentaza.Preferences)(Sub(D)
                                                            D.NDC_Chk.Checked = True
                                                            D.OK_Button.PerformClick()
                                                        End Sub)
            F.PreferencesToolStripMenuItem.PerformClick()
        End Using
        Assert.True(MM.Config.Common.Visual_Filler_NDC_Chk)
        Select_Label("VFATEST, JOHN")
        Dim Asked As String = ""
        ' The first scan is a bottle that does not match, to record the error message; the second
        ' matches, so the medication can fill.
        Using Tm = When_Open(Of Zentaza.NDC_Validation)(Sub(D)
                                                               Asked = D.Lookup_NDC
                                                               D.Pill_Bottle.Text = "312345678906"     ' another drug's bottle
                                                               Asked &= "|" & D.Msg2.Text
                                                               D.Pill_Bottle.Text = "300000000001"     ' UPC of NDC 0000000000(1)
                                                           End Sub)
            Select_Med(0)
        End Using
        ' The result joins what the dialog looked up with the message shown after the wrong
        ' bottle.
        Assert.Equal("000000000|Invalid Pill Bottle Barcode Scanned !", Asked)
        Assert.True(MM.PTL_Matrix(0, 16))
        Assert.Equal(Color.LightGreen, F.DGV_Med.Rows(0).Cells(0).Style.BackColor)
    End Sub

    <Fact>
    Public Sub A_GS1_Bottle_Code_Of_GTIN_And_Serial_Is_Accepted()
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        ' The setting is turned on directly, without going through the Preferences dialog.
        MM.Config.Common.Visual_Filler_NDC_Chk = True
        Select_Label("VFATEST, JOHN")
        Dim Shown As String = Nothing
        Using Tm = When_Open(Of Zentaza.NDC_Validation)(Sub(D)
                                                               D.Pill_Bottle.Text = "010030000000000121ABC123"   ' (01)00300000000001(21)ABC123
                                                               Shown = D.Msg2.Text
                                                               ' Cancel is pressed only when a message shows, so a
                                                               ' rejected code ends the dialog instead of leaving
                                                               ' it open.
                                                               If Shown <> "" Then D.Cancel_Button.PerformClick()
                                                           End Sub)
            Select_Med(0)
        End Using
        Assert.Equal("", Shown)
        Assert.True(MM.PTL_Matrix(0, 16))                       ' ASPIRIN's morning, day 1
    End Sub

    <Fact>
    Public Sub A_Medication_Picked_With_The_Mouse_Asks_For_Its_Bottle_Once()
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        MM.Config.Common.Visual_Filler_NDC_Chk = True
        Select_Label("VFATEST, JOHN")
        Dim Asked As Integer = 0
        ' Each_Time answers the dialog on every pick; only 2 dialogs for 2 presses meets the
        ' "once" in the test's name.
        Using Tm = When_Open(Of Zentaza.NDC_Validation)(Sub(D)
                                                               Asked += 1
                                                               D.Pill_Bottle.Text = "300000000001"     ' UPC of NDC 0000000000(1)
                                                           End Sub, Each_Time:=True)
            Press_Mouse_On_Med(1)
            Press_Mouse_On_Med(0)
        End Using
        Assert.Equal(2, Asked)
        Assert.Equal(2, MM.Meds_Flashed)
        Assert.True(MM.PTL_Matrix(0, 16))                       ' ASPIRIN's morning, day 1
    End Sub

    ''' <summary>A press of the left mouse button on a med row, as the grid takes it from the mouse.</summary>
    Private Shared Sub Press_Mouse_On_Med(Index As Integer)
        ' The point 5 pixels inside the first cell's rectangle lands on that row.
        Dim Cell As Rectangle = F.DGV_Med.GetCellDisplayRectangle(0, Index, False)
        ' OnMouseDown is protected, so it is called through reflection to give the grid a real
        ' left-button press.
        F.DGV_Med.GetType.GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F.DGV_Med, {New MouseEventArgs(MouseButtons.Left, 1, Cell.X + 5, Cell.Y + 5, 0)})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub A_Configuration_Changed_Elsewhere_Is_Reloaded_At_The_Next_Label()
        MM.Config.Common.Visual_Filler_Color_Use = "CHANGED"
        ' With Config_Change set, selecting the next label reloads the configuration, clears the
        ' flag and replaces the changed value.
        MM.Config_Change = True
        Select_Label("VFATEST, JOHN")
        Assert.False(MM.Config_Change)
        Assert.NotEqual("CHANGED", MM.Config.Common.Visual_Filler_Color_Use)
    End Sub

    <Fact>
    Public Sub Pack_Filled_Marks_The_Label_And_Records_Each_Medication()
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 1, .Color = "Green"})
        Select_Label("VFATEST, JOHN")
        ' With no medication picked, the click only shows a message and PTL_FILLED stays 'N'.
        F.Pack_filled.PerformClick()
        Assert.Contains(Messages, Function(M) M.Contains("Not all Meds have been selected"))
        Assert.Equal("N", Hist("SELECT PTL_FILLED FROM HISTORY WHERE CALL_TSTMP = '" & T1 & "'"))
        Select_Med(0)
        Select_Med(1)
        F.Pack_filled.PerformClick()
        Assert.Equal("Y", Hist("SELECT PTL_FILLED FROM HISTORY WHERE CALL_TSTMP = '" & T1 & "'"))
        ' 84 is 28 for ASPIRIN (one a day for 28 days) plus 56 for METFORMIN (two a day).
        Assert.Equal(84D, CDec(Hist("SELECT SUM(QTY) FROM PTL_RACK_STATS WHERE PATIENT_NAME = 'VFATEST, JOHN' AND DRAWER_NO = -1", "DISPSTATS")))
        ' One stats row is written for each medication.
        Assert.Equal(2L, CLng(Hist("SELECT COUNT(*) FROM PTL_RACK_STATS WHERE PATIENT_NAME = 'VFATEST, JOHN'", "DISPSTATS")))
        Assert.False(F.Pack_filled.Visible)
        ' Closing the board adds the medications shown to this month's VFA count.
        Dim Before As Integer = If(Stats_Auto Is Nothing, 0, CInt(Stats_Auto))
        F.Close()
        ' Both medications were shown, so closing the board adds 2 to the count.
        Assert.Equal(Before + 2, CInt(Hist("SELECT AUTO FROM STATS2 WHERE PRINT_TYPE = 'VFA' AND MOIS = @MOIS", "DISPSTATS")))
    End Sub

    ''' <summary>A 2014/01/16 label with these M lines, laid as print history stores it; the board's list is read again.</summary>
    Private Shared Sub Add_Label(Tstamp As String, Name As String, Days As Integer, ParamArray M_Lines As String())
        ' A name "X, Y" becomes the two fields "X,Y". With 7 days, the F line ends in
        ' "2014/01/16,7".
        Dim F_Line As String = "FF7," & Name.Replace(", ", ",") & ",,1950/01/01,,,,,,,2014/01/16," & Days
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, DATERANGE, LABEL_TYPE, RESULT, FILENAME, F_LINE, FACILITY, CALLER, PAPERTYPE, PAPERSIZE, CONFIG, NBMEDS, PTL_FILLED, VERSION) VALUES " &
             "('" & Tstamp & "', '" & Name & "', '2014/01/16 - 2014/01/22', 'STD', 'Success', 'VFA_F7.TXT', '" & F_Line & "', '', 'PC', 'BLISTER', 'LETTER', 'CFG1', 1, 'N', '')")
        Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES ('" & Tstamp & "', 0, '" & F_Line & "')")
        For i = 0 To M_Lines.Length - 1
            ' M lines take SEQ 1 onward, after the F line at SEQ 0.
            Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES ('" & Tstamp & "', " & (i + 1) & ", '" & M_Lines(i) & "')")
        Next
        Hist("INSERT INTO HIST_SOFTFILE_DETAIL (CALL_TSTAMP, NB_CELLS, PRINT_DETAIL) VALUES ('" & Tstamp & "', 28, 'Standard')")
        ' The list is read again so that the new label can be selected.
        F.Refresh_List.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Pack_Filled_Records_A_Half_Tablet_Under_A_Comma_Decimal_Culture()
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 0.5, .Color = "Green"})
        Add_Label("2014-01-10 09:55:00.30", "VFATEST12, LUC", 7, "M701,WARFARIN,TAB,5MG,4,HALF DAILY,DR WHO,0&COMMA5;0;0;0,00000000009,2")   ' 0,5 a day, as a comma-decimal pharmacy writes it
        Dim Culture = Thread.CurrentThread.CurrentCulture
        ' fr-FR writes decimals with a comma, so the half tablet must not depend on the thread's
        ' culture; the culture is put back in Finally.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Try
            Select_Label("VFATEST12, LUC")
            Select_Med(0)
            F.Pack_filled.PerformClick()
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
        End Try
        Assert.Equal("Y", Hist("SELECT PTL_FILLED FROM HISTORY WHERE NAME = 'VFATEST12, LUC'"))
        ' 3.5 is 0.5 a day for the label's 7 days.
        Assert.Equal(3.5D, CDec(Hist("SELECT QTY FROM PTL_RACK_STATS WHERE PATIENT_NAME = 'VFATEST12, LUC' AND MED_NAME = 'WARFARIN'", "DISPSTATS")))
    End Sub

    <Fact>
    Public Sub Split_By_Time_Setting_Stays_When_Its_Save_Fails()
        Dim Saved = Hist("SELECT VALUEINT FROM CMN_CONFIG WHERE ITEM = 'PTL_MOT'", "DISPCFG")
        ' Before the save, PTL_MOT holds 1.
        Hist("DELETE FROM CMN_CONFIG WHERE ITEM = 'PTL_MOT'; INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PTL_MOT','',1,'Y')", "DISPCFG")
        ' The trigger fails any insert of PTL_MOT with SQLSTATE 45000, so Save_Config throws.
        Hist("CREATE TRIGGER VFA_TEST_NO_PTL_MOT BEFORE INSERT ON CMN_CONFIG FOR EACH ROW IF NEW.ITEM = 'PTL_MOT' THEN SIGNAL SQLSTATE '45000'; END IF", "DISPCFG")
        Try
            Using Cfg As New Zentaza.Split_By_Time_Cfg
                Assert.ThrowsAny(Of Exception)(Sub() Cfg.Save_Config())
            End Using
            ' The value is still 1, so the failed save left the old setting in place.
            Assert.Equal(1, CInt(Hist("SELECT VALUEINT FROM CMN_CONFIG WHERE ITEM = 'PTL_MOT'", "DISPCFG")))
        Finally
            Hist("DROP TRIGGER VFA_TEST_NO_PTL_MOT", "DISPCFG")
            ' Restores the value saved at the start, or leaves no row when there was none before.
            Hist("DELETE FROM CMN_CONFIG WHERE ITEM = 'PTL_MOT'" & If(Saved Is Nothing, "", "; INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PTL_MOT',''," & CInt(Saved) & ",'Y')"), "DISPCFG")
        End Try
    End Sub

    <Fact>
    Public Sub A_Form_That_Goes_In_No_Pack_Is_Left_Out_Even_Repeated()
        ' VENTOLIN, an inhaler, appears twice, and both lines are left out.
        Add_Label("2014-01-10 10:00:00.40", "VFATEST8, KIM", 28, "M801,ASPIRIN,TAB,81MG,28,TAKE ONE DAILY,DR WHO,1;0;0;0,00000000001,2",
                  "M802,VENTOLIN,INHALER,100MCG,1,TWO PUFFS,DR WHO,1;0;0;0,00000000007,2", "M802,VENTOLIN,INHALER,100MCG,1,TWO PUFFS,DR WHO,1;0;0;0,00000000007,2")
        Add_Label("2014-01-10 10:05:00.50", "VFATEST9, TOM", 28, "M901,VENTOLIN,INHALER,100MCG,1,TWO PUFFS,DR WHO,1;0;0;0,00000000007,2")
        Select_Label("VFATEST8, KIM")
        Assert.Equal("ASPIRIN", Meds())
        Select_Label("VFATEST9, TOM")
        ' A label with only the inhaler lists nothing and shows no Pack filled button.
        Assert.Equal("", Meds())
        Assert.False(F.Pack_filled.Visible)            ' nothing to fill
    End Sub

    <Fact>
    Public Sub Qty_To_Colour_Configuration_Is_Saved_And_Used_By_The_Board()
        Using Tm = When_Open(Of Zentaza.Qty_Color_Cfg)(Sub(D)
                                                              D.NumericUpDown1.Value = 1
                                                              D.ComboBox1.SelectedIndex = D.ComboBox1.Items.IndexOf("Blue")
                                                              ' RB_C stores "C" as Visual_Filler_Color_Use.
                                                              D.RB_C.Checked = True
                                                              D.OK_Button.PerformClick()
                                                          End Sub)
            F.QtyToColorConfigToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal("C", MM.Config.Common.Visual_Filler_Color_Use)
        Assert.Contains(MM.Qty_To_Color, Function(Q) Q.Qty = 1 And Q.Color = "Blue")
        Select_Label("VFATEST, JOHN")
        Select_Med(0)                                   ' ASPIRIN, one in the morning: blue plane only
        ' ASPIRIN's quantity of 1 now maps to blue, so only the blue plane is lit.
        Assert.True(MM.PTL_Matrix(0, 32))
        Assert.False(MM.PTL_Matrix(0, 16))
    End Sub

    <Fact>
    Public Sub A_Four_Character_Code_With_Letters_Gives_Its_Quantity_To_The_Colour_Scan()
        Using D As New Zentaza.Qty_Color_Cfg
            ' The letters in "prn2" do not stop its digit from counting: the quantities sum to 2.
            Assert.Equal(2, D.Get_Intake_Qties("prn2").Sum)
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>                                  ' from the pack pages saved for the label
    Public Sub A_Count_Of_No_Colour_Takes_The_First_Other_Colour(Pages As Boolean)
        If Pages Then
            ' ASPIRIN's line carries no med guid: one page, case 1 holding one.
            Hist("INSERT INTO VFA_PAGES (PACK_GUID, FILENO, PAGENO, PACK_DATES, MOT_TIME, TP_COLORS, DATA) VALUES ('VFAPACK1', 'VFA_F1.TXT', 1, 'Days 1-7', '1', '', '1|1')")
            Hist("INSERT INTO VFA_BLISTER (PACK_GUID, MED_GUID) VALUES ('VFAPACK1', '')")
        End If
        ' There is no colour for a quantity of 1. The expected red plane is the first of the two
        ' quantity-99 entries, listed before blue.
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 2, .Color = "Green"})
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 99, .Color = "Red"})
        MM.Qty_To_Color.Add(New Global.Common.Non_SQL.PTL_Qty_Color_Struc With {.Qty = 99, .Color = "Blue"})
        Select_Label("VFATEST, JOHN")
        Select_Med(0)                                   ' ASPIRIN, one in the morning: red, not blue
        ' VFA_DATA holds one entry only when the pack page was inserted.
        Assert.Equal(Pages, MM.VFA_DATA.Count = 1)
        Assert.True(MM.PTL_Matrix(0, 0))
        Assert.False(MM.PTL_Matrix(0, 32))
    End Sub

    <Theory>
    <InlineData("VFATEST, JOHN", 1, "METFORMIN|00000000002")>
    <InlineData("VFATEST6, SAM", 1, "WARFARIN|00000000009|False|0.5|True")>   ' half a tablet, Mondays (item 8)
    Public Sub View_Med_Shows_The_Selected_Medication(Label As String, Med As Integer, Expected As String)
        Select_Label(Label)
        Select_Med(Med)
        Dim Shown As String = ""
        ' The dialog's values are read while it is open, then the dialog is closed so the click
        ' returns.
        Using Tm = When_Open(Of Zentaza.DrugInfo)(Sub(D)
                                                         Shown = D.Drug_Name.Text & "|" & D.NDC_COde.Text & "|" & D.MonthCalendar_AM.Visible & "|" & D.AM_Qty.Value & "|" & D.AM_ListBox.GetItemChecked(8)
                                                         D.Close()
                                                     End Sub)
            F.Hist_View_Med.PerformClick()
        End Using
        ' StartsWith lets the first case check only the name and code.
        Assert.StartsWith(Expected, Shown)
    End Sub

    <Theory>
    <InlineData(0, "Noon : Qty = 1, Every Day")>        ' the morning's every other day starts past the 28 days
    <InlineData(1, "Noon : Qty = 1 on Mon, Wed")>       ' the evening's Fridays hold no pill: no line of their own
    Public Sub Each_Slot_Of_An_Intake_Code_Shows_Its_Own_Line(Med As Integer, Expected As String)
        Select_Label("VFATEST7, KIM")
        Select_Med(Med)
        ' Assert.Single needs the expected line to appear exactly once among the non-empty lines.
        Assert.Single(F.Result.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries), Function(L) L = Expected)
    End Sub

    <Fact>
    Public Sub Debug_Log_Records_A_V6_Label_Read()
        ' The log is written only while Debug_Active is on; Dispose turns it off and deletes
        ' VFB.LOG.
        MM.Config.Common.Debug_Active = True
        Select_Label("VFATEST4, BOB")
        Dim Log As String = File.ReadAllText(Global.Common.SQL_Cls.DataDir & "/VFB.LOG")
        Assert.Contains("Reading File Number VFA_F4.TXT for Patient VFATEST4, BOB in V6 Mode", Log)
        Assert.Contains("Softfile Result from FileData", Log)
        Assert.True(MM.V6_Mode)
    End Sub

    <Fact>
    Public Sub A_Label_Read_After_A_V6_Label_Shows_Its_Own_Print_Detail()
        ' Selecting a V6 label, then the compressed one, then a standard one must leave V6_Mode
        ' off and show the last label's own print detail.
        Select_Label("VFATEST4, BOB")
        Select_Label("VFATEST5, EVE")
        Select_Label("VFATEST, JOHN")
        Assert.False(MM.V6_Mode)
        Assert.Equal("Standard", F.Hist_Print_Detail.Text)
    End Sub

End Class
