Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' DispBatch's tray jobs on this machine: the suite's tables in MariaDB (Common's Create_* and
''' Validate_* code), two pharmacists of each test in CMN_CONFIG, the web stand-in of scripts/env.sh
''' as the key server. No LICENSE row exists: the tests begin behind the licence check.
''' </summary>
Public Class DispBatchTests
    Implements IDisposable

    Private Shared ReadOnly Pharmacists As String() = {"T. Pharm One", "T. Pharm Two"}
    ' A 16x16 icon, laid into DataDir as the installer lays AppIcon.ico.
    Private Const Icon_B64 As String = "AAABAAEAEBAAAAEAIABUAAAAFgAAAIlQTkcNChoKAAAADUlIRFIAAAAQAAAAEAgGAAAAH/P/YQAAABtJREFUeJxj+P//PwMlmCLNowaMGjBqwGAyAADFrf0fVPp5iwAAAABJRU5ErkJggg=="
    Private ReadOnly Temp_Dir As String = Path.Combine(Path.GetTempPath(), "DispBatchTests")

    Public Sub New()
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_All_Databases(Nothing)
        Main_Module.Common.Validate_SQlite_Config_DB(False)   ' the local LCL_CONFIG the pharmacist choice is saved in
        Dim Icon_File As String = Path.Combine("/usr/share/Zentaza", "AppIcon.ico")
        If Not File.Exists(Icon_File) Then File.WriteAllBytes(Icon_File, Convert.FromBase64String(Icon_B64))
        Close_Tray()   ' what an earlier run left: its pharmacists, a signed agreement
        For Each P As String In Pharmacists
            Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST', @VALUE, 0, 'Y')", P)
        Next
        Directory.CreateDirectory(Temp_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close_Tray()
        Main_Module.Common.Save_Local_Config_Element("ACTIVE PHARMACIST", "", 0, "Y")
        Global.Common.SQL_Cls.ProgramDir = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Zentaza"
        Directory.Delete(Temp_Dir, True)
    End Sub

    ''' <summary>
    ''' Closes what the tray start and the tests opened (forms, icon, timer) and takes out the test
    ''' pharmacists and the agreement rows (the start lays them, a sign-off marks them accepted).
    ''' </summary>
    Friend Shared Sub Close_Tray()
        With Zentaza.My.MyProject.Forms
            .Menu_Dialog = Nothing : .EULA = Nothing : .BAA = Nothing : .License_Details = Nothing : .Stats_View2 = Nothing
        End With
        If NotifyIcon1 IsNot Nothing Then NotifyIcon1.Visible = False : NotifyIcon1.Dispose() : NotifyIcon1 = Nothing
        If Timer1 IsNot Nothing Then Timer1.Dispose() : Timer1 = Nothing
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'PHARMACIST' AND VALUECHAR LIKE 'T. Pharm%'")
        Sql("DELETE FROM EULA", "", "DISPSTATS")
        Sql("DELETE FROM BAA", "", "DISPSTATS")
    End Sub

    Friend Shared Function Sql(Text As String, Optional Value As String = "", Optional DB As String = "DISPCFG") As Object
        Return Run_Sql(Main_Module.Common, DB, Text, "@VALUE", Value)
    End Function

    ''' <summary>Runs the form's own handler, as a click or a key press on it would.</summary>
    Private Shared Sub Run_Handler(Target As Object, Name As String, ParamArray Args As Object())
        Target.GetType.GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Target, Args)
    End Sub

    ''' <summary>Answers each message box that opens while Act runs, or after it until the first one (at most Wait_Ms; Mono's is a form of its own), and keeps its text.</summary>
    Private Shared Function Answer_Message_Boxes(Act As Action, Optional Wait_Ms As Integer = 0) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Tm As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                    If F.GetType.Name = "MessageBoxForm" Then
                                        Texts.Add(String.Join(" ", F.Controls.Cast(Of Control).Select(Function(C) C.Text)) & " " &
                                                  F.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(F))
                                        F.Close()
                                    End If
                                Next
                            End Sub
        Tm.Start()
        ' xunit may run this test on another thread than the one that made the first control; Mono's
        ' WinForms context posts to that first thread, which no longer pumps, so a web request started
        ' here with that context would never see its answer. The program has one UI thread.
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Act()
        Dim Until As Date = Now.AddMilliseconds(Wait_Ms)
        Do While Now < Until AndAlso Texts.Count = 0
            Application.DoEvents() : Threading.Thread.Sleep(50)
        Loop
        Tm.Stop()
        Return Texts
    End Function

    <Fact>
    Public Sub Tray_Start_Loads_Config_And_Licence_And_Menu_Hides_Licensed_Row()
        Start_Tray()
        Assert.True(Basic_Config_Loaded)
        Assert.Equal("No License Found", License.Msg)
        Assert.Contains("No License Found", License_Events(License_Events.Count - 1))
        Assert.True(NotifyIcon1.Visible)
        Assert.True(Timer1.Enabled)
        Assert.Equal(Pharmacists.ToList, Config.Common.Pharmacist.FindAll(Function(P) P.StartsWith("T. Pharm")))

        NotifyIcon1_MouseClick(NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Dim M As Menu_Dialog = Zentaza.My.MyProject.Forms.Menu_Dialog
        Application.DoEvents()
        Assert.True(M.Visible)
        Assert.Equal(17, M.DGV_Menu.Rows.Count)
        Assert.False(M.DGV_Menu.Rows(0).Visible)   ' Patient Profile needs a licence with A or M
        Assert.True(M.DGV_Menu.Rows(5).Visible)

        ' A second click with the menu open: Patient Profile, eMAR Dashboard, the Utilities rows stay hidden.
        NotifyIcon1_MouseClick(NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        M = Zentaza.My.MyProject.Forms.Menu_Dialog
        Application.DoEvents()
        Assert.True(M.Visible)
        For Each Row In {0, 2, 9, 10, 11, 12, 13, 14}
            Assert.False(M.DGV_Menu.Rows(Row).Visible, CStr(M.DGV_Menu.Rows(Row).Cells(1).Value))
        Next
    End Sub

    <Fact>
    Public Sub Launch_Row_Starts_The_Program_From_ProgramDir()
        Global.Common.SQL_Cls.ProgramDir = Temp_Dir
        Dim Marker As String = Path.Combine(Temp_Dir, "started")
        File.WriteAllText(Path.Combine(Temp_Dir, "RptConfig.exe"), "#!/bin/sh" & vbLf & "touch '" & Marker & "'" & vbLf)
        Process.Start("chmod", "+x '" & Path.Combine(Temp_Dir, "RptConfig.exe") & "'").WaitForExit()
        Load_Config(False)
        Zentaza.My.MyProject.Forms.Menu_Dialog.ReportingMenuItem_Click()
        Dim Until As Date = Now.AddSeconds(60)
        Do Until File.Exists(Marker) OrElse Now > Until
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(File.Exists(Marker))
    End Sub

    <Fact>
    Public Sub Launch_Row_Of_A_Missing_Program_Says_So()
        Global.Common.SQL_Cls.ProgramDir = Temp_Dir
        Load_Config(False)
        Dim Texts = Answer_Message_Boxes(Sub() Zentaza.My.MyProject.Forms.Menu_Dialog.ReportingMenuItem_Click(), 500)
        Assert.Contains(Texts, Function(T) T.Contains("Could Not find the Configuration Program"))
    End Sub

    <Fact>
    Public Sub Utilities_Row_Opens_Its_Rows_And_Pharmacist_Choice_Is_Saved()
        Start_Tray()
        Dim M As Menu_Dialog = Zentaza.My.MyProject.Forms.Menu_Dialog
        M.Menu_Dialog_Load()
        M.Show()
        Application.DoEvents()
        Assert.False(M.DGV_Menu.Rows(Menu_Dialog.Menu_View_Stats).Visible)
        Run_Handler(M, "Menu_Dialog_ItemClick", M.DGV_Menu, New DataGridViewCellEventArgs(1, 8))
        Assert.True(M.DGV_Menu.Rows(9).Visible)
        Assert.True(M.DGV_Menu.Rows(Menu_Dialog.Menu_View_Stats).Visible)
        Assert.False(M.DGV_Menu.Rows(11).Visible)  ' Modify Password: security is off

        Assert.True(M.Pharmacist_List.Visible)
        M.Pharmacist_List.SelectedIndex = M.Pharmacist_List.Items.IndexOf("T. Pharm Two")
        Load_Config(False)
        Assert.Equal("T. Pharm Two", Config.Common.Active_Pharmacist)
    End Sub

    <Fact>
    Public Sub Print_Statistics_List_The_STATS2_Counters()
        Sql("DELETE FROM STATS2 WHERE PRINT_TYPE = 'TEST_PT'", "", "DISPSTATS")
        Sql("INSERT INTO STATS2 (MOIS, PRINT_TYPE, AUTO, MANUAL, REPRINT, LAST_TSTMP) VALUES ('2026-12', 'TEST_PT', 3, 2, 1, NOW())", "", "DISPSTATS")
        Try
            Load_Config(False)
            Dim S As Stats_View2 = Zentaza.My.MyProject.Forms.Stats_View2
            S.Show()
            Application.DoEvents()
            Dim Row As DataGridViewRow = S.Stats_DGV.Rows.Cast(Of DataGridViewRow).Single(Function(R) CStr(R.Cells(1).Value) = "TEST_PT")
            Assert.Equal({"2026-12", "3", "2", "1"}, {CStr(Row.Cells(0).Value), CStr(Row.Cells(2).Value), CStr(Row.Cells(3).Value), CStr(Row.Cells(4).Value)})
            S.Close()
        Finally
            Sql("DELETE FROM STATS2 WHERE PRINT_TYPE = 'TEST_PT'", "", "DISPSTATS")
        End Try
    End Sub

    <Fact>
    Public Sub EULA_Submit_Waits_For_Box_Signature_And_Reading_To_The_End_Then_Sends()
        Start_Tray()
        Dim E As EULA = Zentaza.My.MyProject.Forms.EULA
        E.Show()
        Application.DoEvents()
        Assert.False(E.OK_Button.Enabled)
        Assert.Equal("Please check the 'I accept' checkbox", E.Errors.Text)
        E.CheckBox1.Checked = True
        E.E_SIGN.Text = "J. Signer"
        Assert.Equal("Please read the entire agreement", E.Errors.Text)
        Assert.False(E.OK_Button.Enabled)

        E.RichTextBox1.Text = String.Join(vbLf, Enumerable.Range(1, 600).Select(Function(I) "Clause " & I))
        E.RichTextBox1.SelectionStart = E.RichTextBox1.TextLength
        E.RichTextBox1.ScrollToCaret()
        Application.DoEvents()
        Run_Handler(E, "RichTextBox1_Leave", E.RichTextBox1, EventArgs.Empty)
        Assert.True(E.OK_Button.Enabled)

        ' Submit sends the agreement to the vendor (the web stand-in acknowledges it; the setting
        ' names its service over http, so no certificate for the service's host is needed).
        Config.Common.Zentaza_Service_URL = "http://zentaza.ngrok.example/Service1.asmx"
        Dim Texts = Answer_Message_Boxes(Sub() E.OK_Button.PerformClick(), 120000)
        Assert.Contains(Texts, Function(T) T.Contains("License Agreement successfully sent"))
    End Sub

    ''' <summary>Starts the tray and opens License Details on this workstation, as About's button does.</summary>
    Friend Shared Function Open_Licence_Details() As License_Details
        Start_Tray()
        Dim L As License_Details = Zentaza.My.MyProject.Forms.License_Details
        L.WS_ID.Text = Machine_GUID
        L.Show()
        Application.DoEvents()
        Return L
    End Function

    <Fact>
    Public Sub Licence_Details_Show_No_Licence_And_Trial_Request_Is_Refused()
        Dim L As License_Details = Open_Licence_Details()
        Dim Texts = Answer_Message_Boxes(Sub() L.Send_New_Request.PerformClick(), 120000)
        Assert.Contains(Texts, Function(T) T.Contains("Error Sending Request"))
        Assert.Null(Sql("SELECT LICENSE FROM LICENSE WHERE WS_ID = @VALUE", Machine_GUID, "DISPSTATS"))
        Assert.Equal("No License Found", Main_Module.Common.Get_Current_License(Machine_GUID).Msg)
    End Sub

    ''' <summary>Test Connection with a port that is not a number saves and tests what was typed, as the installer's dialog does.</summary>
    <Fact>
    Public Sub MySQL_Setup_Test_With_A_Port_Not_A_Number_Saves_And_Tests_It()
        Dim Saved As Global.Common.SQL_Cls.DBMS_Auth_Struc = Main_Module.Common.Load_MySql_Auth()
        Try
            Using F As New MySQL_Setup
                F.Show()
                Application.DoEvents()
                F.Server_Name.Text = "LOCALHOST"
                F.Port_No.Text = "33O6"
                Answer_Message_Boxes(Sub() F.Test_Conn.PerformClick())
                Assert.Equal("33O6", Main_Module.Common.Load_MySql_Auth().Port)
            End Using
        Finally
            Main_Module.Common.Save_Connection_Detail(Saved)   ' the dialog saves what it tests
        End Try
    End Sub
End Class
