Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' The Patient Profile's part-1 jobs on this machine: patients of each test (IDNO 99101-99103,
''' last names starting with MITEST) in ZENTAZASA, their log lines in ZENTAZAHIST, the grid rows
''' in MAN_CONFIG (the local ZENTAZASA.DB3); each test removes what it put there.
''' </summary>
Public Class ManualInterfaceTests
    Implements IDisposable

    ''' <summary>
    ''' The texts of the message boxes the answering timer handled. Tests clear it before a check
    ''' that must see only new boxes.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' The answering timer for this test, stopped first in Dispose.
    ''' </summary>
    Private ReadOnly Boxes As Windows.Forms.Timer
    ''' <summary>What to do with the next modal dialog of a given type that opens.</summary>
    Private Shared ReadOnly Dialog_Actions As New Dictionary(Of String, Action(Of Form))

    ''' <summary>
    ''' Returns the My.Forms default instance of Main. Because Dispose_Forms disposes it after each
    ''' test, the next access gives each test a new window.
    ''' </summary>
    Private Shared Function F() As Zentaza.Main
        Return Zentaza.My.MyProject.Forms.Main
    End Function

    ''' <summary>
    ''' Each test gets its own instance. Clean_Up runs before the inserts, so rows left by an
    ''' aborted run cannot collide with IDNO 99101-99103.
    ''' </summary>
    Public Sub New()
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_Sqlite_Tables(MM.Common.Manual_Interface_DataBase)   ' MAN_CONFIG (the installer lays it)
        Clean_Up()
        ' 99102 is suspended ('Y'). 99103 has a LOCKED value of 'NU1|WS7', which the tests treat
        ' as in use; the others are '0'.
        SA("INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, PID, FACILITY_ID, SUSPEND, LOCKED) VALUES " &
           "(99101, 'ANNA', 'MITEST', 'P1', 'MI HOME', 'N', '0'), (99102, 'BOB', 'MITEST2', 'P2', 'MI HOME', 'Y', '0'), " &
           "(99103, 'CARL', 'MITEST3', 'P3', 'MI OAK', 'N', 'NU1|WS7')")
        ' Only 99101 carries the drug MITESTOL that the searches look for, and 99102 has no
        ' medications at all.
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION) VALUES (99101, 1, 'RX991', '00000009901', 'MITESTOL', '10 MG'), (99103, 1, 'RX993', '00000009903', 'OTHERMED', '5 MG')")
        ' 99101 gets a row in each patient table, so the delete test can check that every one is
        ' emptied.
        SA("INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES) VALUES (99101, 'STD', '0800')")
        SA("INSERT INTO PATIENT_EXTRA (IDNO, S_SHEET) VALUES (99101, '')")
        SA("INSERT INTO PATIENT_PHOTOS (IDNO, PHOTO) VALUES (99101, '')")
        ' Starts last, once the data is in place.
        Boxes = Answer_Message_Boxes(Messages)
    End Sub

    ''' <summary>The program's start: its main window shown.</summary>
    Private Shared Sub Start()
        ' Showing Main runs its start. DoEvents lets the queued work finish before the test reads
        ' the grid.
        F.Show()
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Order matters. The box timer and the logoff timer stop before Main closes, the forms are
    ''' disposed, pending dialog actions are dropped, and then the rows are removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Stop()
        F.Auto_Logoff_Timer.Stop()
        MM.Config.Common.Security_Auto_Logoff = 0
        F.Close()
        Dispose_Forms()
        Dialog_Actions.Clear()
        Clean_Up()
    End Sub

    ''' <summary>
    ''' Disposes the program's forms (My.Forms, Main with them) at a fixture's end. Under Mono a form
    ''' left undisposed is finalized when the test domain unloads, after its owner's fonts, and lays
    ''' its owner out again: the unload times out and the run reports nothing.
    ''' </summary>
    Friend Shared Sub Dispose_Forms()
        Dim Forms = Zentaza.My.MyProject.Forms
        ' Reads every instance field of My.Forms, public or not. Fields holding Nothing or a
        ' non-form are skipped by the TryCast.
        For Each Fi In Forms.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            Dim Fm = TryCast(Fi.GetValue(Forms), Form)
            If Fm IsNot Nothing Then Fm.Dispose()
        Next
    End Sub

    Private Shared Sub Clean_Up()
        ' Clears every table the tests write for IDNO 99101-99103, EMAR_EVENT included.
        For Each Tb In {"PATIENT", "MEDS", "GROUPS", "PATIENT_EXTRA", "PATIENT_PHOTOS", "EMAR_EVENT"}
            SA("DELETE FROM " & Tb & " WHERE IDNO BETWEEN 99101 AND 99103")
        Next
        ' Details are deleted before MANUAL_LOG, because the subquery needs the MANUAL_LOG rows to
        ' find their CHANGE_IDs.
        DB("DELETE FROM MANUAL_LOG_DETAILS WHERE CHANGE_ID IN (SELECT CHANGE_ID FROM MANUAL_LOG WHERE IDNO BETWEEN 99101 AND 99103)", "ZENTAZAHIST")
        DB("DELETE FROM MANUAL_LOG WHERE IDNO BETWEEN 99101 AND 99103", "ZENTAZAHIST")
        ' These are the MAN_CONFIG items the tests change: the active filter and the column views.
        Man_Config("DELETE FROM MAN_CONFIG WHERE ITEM IN ('SHOW_ACTIVE', 'MAN INT VIEW MAIN', 'MAN INT VIEW MEDS', 'MAIN')")
    End Sub

    ''' <summary>
    ''' Runs on the manual interface database of the current MM.Common.
    ''' </summary>
    Private Shared Function SA(Text As String) As Object
        Return DB(Text, MM.Common.Manual_Interface_DataBase)
    End Function

    Private Shared Function DB(Text As String, Base As String) As Object
        Dim Conn As MySqlConnection = Nothing
        ' Fails the test if the connection does not open. The result is ExecuteScalar's first
        ' column of the first row, if there is one.
        Assert.True(MM.Common.OpenConnection2(Conn, Base, False, False))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = Text
            DB = Cmd.ExecuteScalar
        End Using
        Conn.Close()
    End Function

    Private Shared Function Man_Config(Text As String) As Object
        Dim Conn As System.Data.SQLite.SQLiteConnection = Nothing
        ' The SQLite overload of OpenConnection2, opened with the same database name, reaches the
        ' local file that holds MAN_CONFIG.
        Assert.True(MM.Common.OpenConnection2(Conn, MM.Common.Manual_Interface_DataBase, False, False))
        Using Cmd = Conn.CreateCommand
            Cmd.CommandText = Text
            Man_Config = Cmd.ExecuteScalar
        End Using
        Conn.Close()
    End Function

    ''' <summary>Answers every message box Yes (or closes it) and runs the queued dialog actions.</summary>
    Private Shared Function Answer_Message_Boxes(Texts As List(Of String)) As Windows.Forms.Timer
        ' Only visible dialogs with a queued action are handled. The action is removed before it
        ' runs, so a tick arriving while Act still has a dialog open cannot start it a second
        ' time.
        Return Test_Support.Answer_Message_Boxes(Texts, True, 200, Sub(Fm)
                                                                       If Fm.Visible AndAlso Dialog_Actions.ContainsKey(Fm.GetType.Name) Then
                                                                           Dim Act = Dialog_Actions(Fm.GetType.Name)
                                                                           Dialog_Actions.Remove(Fm.GetType.Name)
                                                                           Act(Fm)
                                                                       End If
                                                                   End Sub)
    End Function

    Private Shared Function Col(Name As String) As Integer
        ' Gives the position of the column in MM.Patient_Cols, or -1 if it is absent. Callers use
        ' it directly as a grid cell index, so it relies on the grid's columns keeping that order.
        Return MM.Patient_Cols.FindIndex(Function(G) G.Colname = Name)
    End Function

    ''' <summary>The last names of the test patients in the grid, in grid order.</summary>
    Private Shared Function Listed() As String
        ' The grid also lists the machine's other patients, so only last names starting with
        ' MITEST are kept. With all three shown, it returns "MITEST|MITEST2|MITEST3".
        Return String.Join("|", F.DataGridView2.Rows.Cast(Of DataGridViewRow).
                                Select(Function(R) R.Cells(Col("LASTNAME")).Value.ToString).Where(Function(N) N.StartsWith("MITEST")))
    End Function

    Private Shared Function Row(LastName As String) As DataGridViewRow
        ' First throws if no row has that last name, which fails the calling test.
        Return F.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Col("LASTNAME")).Value.ToString = LastName)
    End Function

    Private Shared Sub Select_Only(LastName As String)
        ' Setting CurrentCell can select that cell, so the selection is cleared again afterwards,
        ' leaving only the row chosen.
        F.DataGridView2.ClearSelection()
        F.DataGridView2.CurrentCell = Row(LastName).Cells(Col("LASTNAME"))
        F.DataGridView2.ClearSelection()
        Row(LastName).Selected = True
    End Sub

    <Fact>
    Public Sub Start_Lists_The_Patients_Suspended_In_Coral_In_Use_With_A_Lock_And_The_Active_Filter_Is_Kept()
        Start()
        Assert.True(F.Form_Loaded)
        Assert.StartsWith("Zentaza Patient Profile  v11.", F.Text)
        Assert.Equal("MITEST|MITEST2|MITEST3", Listed())
        ' Cell 1 of a suspended patient is coloured Coral.
        Assert.Equal(Color.Coral, Row("MITEST2").Cells(1).Style.BackColor)
        Assert.NotEqual(Color.Coral, Row("MITEST").Cells(1).Style.BackColor)
        Assert.NotSame(MM.No_Icon, Row("MITEST3").Cells(Col("LOCKED")).Value)
        ' The tooltip is built from LOCKED 'NU1|WS7' and reads "NU1 @ WS7".
        Assert.Equal("NU1 @ WS7", Row("MITEST3").Cells(Col("LOCKED")).ToolTipText)
        Assert.Same(MM.No_Icon, Row("MITEST").Cells(Col("LOCKED")).Value)
        ' Ticking the filter hides suspended MITEST2. It must also save SHOW_ACTIVE as 'True',
        ' which Load_ManualConfig reads back.
        F.Show_Active_Only.Checked = True
        Assert.Equal("MITEST|MITEST3", Listed())
        Assert.Equal("True", Man_Config("SELECT VALUECHAR FROM MAN_CONFIG WHERE ITEM = 'SHOW_ACTIVE'"))
        MM.Load_ManualConfig()
        Assert.True(MM.Manual_Config.Show_Active_Only)
    End Sub

    <Fact>
    Public Sub Column_Selection_Is_Saved_In_MAN_CONFIG_And_Reshapes_The_Grid()
        Start()
        Assert.DoesNotContain(F.DataGridView2.Columns.Cast(Of DataGridViewColumn), Function(C) C.Visible And C.HeaderText = "City")
        ' Queued before the menu click. The answering timer moves City from the source list to the
        ' target list and saves.
        Dialog_Actions("SelectColumnView") = Sub(Dlg)
                                                 Dim S = CType(Dlg, Zentaza.SelectColumnView)
                                                 S.sourcelst.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(1).Value.ToString = "City").Selected = True
                                                 S.selectbtn.PerformClick()
                                                 S.saveBtn.PerformClick()
                                             End Sub
        F.MainScreen_ColSelect_ToolStripMenuItem.PerformClick()
        ' The saved entry reads "CITY##-1" with a positive VALUEINT.
        Assert.Equal("CITY##-1", Man_Config("SELECT VALUECHAR FROM MAN_CONFIG WHERE ITEM = 'MAN INT VIEW MAIN' AND VALUEINT > 0 AND VALUECHAR LIKE 'CITY%'"))
        Assert.Contains(F.DataGridView2.Columns.Cast(Of DataGridViewColumn), Function(C) C.Visible And C.HeaderText = "City")
        Assert.Equal("MITEST|MITEST2|MITEST3", Listed())
        ' the medication columns the code alone reads, saved back hidden, are not offered afterwards
        Dialog_Actions("SelectColumnView") = Sub(Dlg) CType(Dlg, Zentaza.SelectColumnView).saveBtn.PerformClick()
        F.PatientInfo_ColSelect_ToolStripMenuItem.PerformClick()
        Assert.Equal("AM_HOA##-1", Man_Config("SELECT VALUECHAR FROM MAN_CONFIG WHERE ITEM = 'MAN INT VIEW MEDS' AND VALUECHAR LIKE 'AM_HOA%'"))
        Dim Offered As String = ""
        Dialog_Actions("SelectColumnView") = Sub(Dlg)
                                                 Dim S = CType(Dlg, Zentaza.SelectColumnView)
                                                 ' Collects names from both lists, so "offered"
                                                 ' covers columns shown and hidden.
                                                 Offered = String.Join("|", S.sourcelst.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value.ToString).
                                                                                Concat(S.targetlst.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value.ToString)))
                                                 S.CancelBtn.PerformClick()
                                             End Sub
        F.PatientInfo_ColSelect_ToolStripMenuItem.PerformClick()
        Assert.Contains("Rx Name", Offered)
        Assert.DoesNotContain("AM_HOA", Offered)
    End Sub

    <Fact>
    Public Sub Search_Narrows_The_List_And_Show_All_And_Refresh_Bring_Back_Everyone()
        Start()
        Dialog_Actions("Search_Dlg") = Sub(Dlg)
                                           Dim S = CType(Dlg, Zentaza.Search_Dlg)
                                           S.Drug_Name.Text = "MITESTOL"
                                           S.OK_Button.PerformClick()
                                       End Sub
        ' The search keeps only 99101, the one patient with MITESTOL, and makes Show all visible.
        F.Search_Button.PerformClick()
        Assert.Equal("MITEST", Listed())
        Assert.True(F.Showall_button.Visible)
        F.Showall_button.PerformClick()
        Assert.Equal("MITEST|MITEST2|MITEST3", Listed())
        ' Changed straight in the database, so only the Refresh reload can bring ANNIE into the
        ' grid.
        SA("UPDATE PATIENT SET FIRSTNAME = 'ANNIE' WHERE IDNO = 99101")
        F.Refresh_Btn.PerformClick()
        Assert.Equal("ANNIE", Row("MITEST").Cells(Col("FIRSTNAME")).Value)
    End Sub

    <Fact>
    Public Sub Search_By_Name_Or_Drug_Finds_A_Patient_Without_Medications()
        Start()
        Dialog_Actions("Search_Dlg") = Sub(Dlg)
                                           Dim S = CType(Dlg, Zentaza.Search_Dlg)
                                           S.PAtient.Text = "MITEST2"
                                           S.Drug_Name.Text = "MITESTOL"
                                           ' With both fields filled and AND_Patient clicked,
                                           ' MITEST is found by drug and MITEST2 by name, even
                                           ' though MITEST2 has no medications.
                                           S.AND_Patient.PerformClick()
                                           S.OK_Button.PerformClick()
                                       End Sub
        F.Search_Button.PerformClick()
        Assert.Equal("MITEST|MITEST2", Listed())
    End Sub

    <Fact>
    Public Sub Delete_Removes_A_Free_Patient_With_Its_Data_And_Refuses_One_In_Use()
        Start()
        ' Turned on so that deleting writes MANUAL_LOG lines, which are checked below.
        MM.Config.Common.Manual_Int_Log = True
        Select_Only("MITEST")
        F.DeleteButton.PerformClick()
        For Each Tb In {"PATIENT", "MEDS", "GROUPS", "PATIENT_EXTRA", "PATIENT_PHOTOS"}
            Assert.Equal(0L, CLng(SA("SELECT COUNT(*) FROM " & Tb & " WHERE IDNO = 99101")))
        Next
        ' Two log lines are checked: one for the patient and one whose new value names the drug
        ' MITESTOL.
        Assert.Equal("DELETE PATIENT|DELETE MED", String.Join("|", {DB("SELECT FIELD FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.IDNO = 99101 AND FIELD = 'DELETE PATIENT'", "ZENTAZAHIST"),
                                                                 DB("SELECT FIELD FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.IDNO = 99101 AND NEW_VALUE LIKE '%MITESTOL%'", "ZENTAZAHIST")}))
        Assert.Equal("MITEST2|MITEST3", Listed())
        ' Cleared so the next check sees only the refusal's message.
        Messages.Clear()
        Select_Only("MITEST3")
        F.DeleteButton.PerformClick()
        ' 99103 is in use, so its row must survive the delete.
        Assert.Equal(1L, CLng(SA("SELECT COUNT(*) FROM PATIENT WHERE IDNO = 99103")))
        ' The refusal must name both parts of the LOCKED value.
        Assert.Contains(Messages, Function(M) M.Contains("NU1") And M.Contains("WS7"))
    End Sub

    <Fact>
    Public Sub Suspend_Toggles_The_Patient_And_Its_Colour()
        Start()
        Select_Only("MITEST")
        ' Shows the context menu so its opening code sets Checked from the patient's state.
        F.Suspend_Patient.Show(F, New Point(10, 10))
        Assert.False(F.SuspendToolStripMenuItem.Checked)
        F.SuspendToolStripMenuItem.PerformClick()
        Assert.Equal("Y", SA("SELECT SUSPEND FROM PATIENT WHERE IDNO = 99101"))
        Assert.Equal(Color.Coral, Row("MITEST").Cells(1).Style.BackColor)
        Select_Only("MITEST")
        F.Suspend_Patient.Show(F, New Point(10, 10))
        Assert.True(F.SuspendToolStripMenuItem.Checked)
        F.SuspendToolStripMenuItem.PerformClick()
        Assert.Equal("N", SA("SELECT SUSPEND FROM PATIENT WHERE IDNO = 99101"))
        F.Suspend_Patient.Close()
    End Sub

    <Fact>
    Public Sub Reset_Sharing_Frees_The_Patient_In_Use()
        Start()
        F.ResetSharingToolStripMenuItem.PerformClick()
        ' Reset sharing must set LOCKED back to '0' and remove the lock icon.
        Assert.Equal("0", SA("SELECT LOCKED FROM PATIENT WHERE IDNO = 99103"))
        Assert.Same(MM.No_Icon, Row("MITEST3").Cells(Col("LOCKED")).Value)
    End Sub

    <Fact>
    Public Sub View_Logs_Shows_The_Log_Lines_The_Search_Finds()
        Start()
        ' Insert_Log returns the change ID that the details line is attached to.
        Dim Id As Integer = MM.Common.Insert_Log(99102, "MITEST2, BOB", "MIUSER", True, "MANUAL INT")
        MM.Common.Insert_Log_Details(Id, "ADDRESS", "1 OLD ST", "2 NEW ST", "MITEST2, BOB", True)
        Dim Shown As String = ""
        Dialog_Actions("View_Log_Search_Dlg") = Sub(Dlg)
                                                    Dim S = CType(Dlg, Zentaza.View_Log_Search_Dlg)
                                                    S.PAtient.Text = "MITEST2"
                                                    S.OK_Button.PerformClick()
                                                End Sub
        Dialog_Actions("View_Logs") = Sub(Dlg)
                                          Dim V = CType(Dlg, Zentaza.View_Logs)
                                          ' Each grid row is joined without its first cell, and
                                          ' the rows are joined with "|".
                                          Shown = String.Join("|", V.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(R) String.Join(",", R.Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(C) C.Value.ToString))))
                                          V.OK_Button.PerformClick()
                                      End Sub
        F.ViewLogsToolStripMenuItem.PerformClick()
        Assert.Equal("MITEST2, BOB,MIUSER,MANUAL INT,MITEST2, BOB,ADDRESS,1 OLD ST,2 NEW ST", Shown)
    End Sub

    <Fact>
    Public Sub Auto_Logoff_Counts_Idle_Seconds_And_Warns_In_The_Last_Thirty_And_A_Change_Notice_Reloads_The_Config()
        Start()
        ' The start's own writes to the local config file reach the watcher late; its notice would reload the config mid-count.
        F.FileSystemWatcher1.EnableRaisingEvents = False : F.FileSystemWatcher2.EnableRaisingEvents = False : MM.Event_Count = 0
        MM.Config.Common.Security_Auto_Logoff = 1
        ' Starting from 28 with logoff at 1, the first tick shows no warning and the second shows
        ' it with 30 in Seconds.
        MM.Auto_Timer_Count = 28
        ' Stopped so only the ticks invoked here change the count.
        F.Auto_Logoff_Timer.Stop()
        ' The handler is private, so it is reached through reflection and called with Main as the
        ' sender.
        Dim Tick = GetType(Zentaza.Main).GetMethod("Auto_Logoff_Timer_Tick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Tick.Invoke(F, {F, EventArgs.Empty})
        Assert.False(Zentaza.My.MyProject.Forms.Auto_Logoff.Visible)
        Tick.Invoke(F, {F, EventArgs.Empty})
        Assert.True(Zentaza.My.MyProject.Forms.Auto_Logoff.Visible)
        Assert.Equal("30", Zentaza.My.MyProject.Forms.Auto_Logoff.Seconds.Text)
        Zentaza.My.MyProject.Forms.Auto_Logoff.Cancel_Button.PerformClick()
        ' Cancelling the warning resets the idle count to 0.
        Assert.Equal(0, MM.Auto_Timer_Count)
        ' a change notice: the next tick loads the saved configuration again
        MM.Config.Common.Security_Auto_Logoff = 0
        MM.Config.Common.Pharm_Name = "MITEST CHANGED"
        ' A nonzero Event_Count stands for a pending change notice. The next tick must reload the
        ' saved config, replace the changed Pharm_Name and set the count back to 0.
        MM.Event_Count = 1
        Tick.Invoke(F, {F, EventArgs.Empty})
        Assert.Equal(0, MM.Event_Count)
        Assert.NotEqual("MITEST CHANGED", MM.Config.Common.Pharm_Name)
    End Sub
End Class
