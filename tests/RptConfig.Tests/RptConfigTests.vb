Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.TestSupport

''' <summary>
''' A DataDir of its own (DISPDDL.DB3 and a saved login whose store ID "RC7" makes every database
''' name carry its suffix: DISPCFG_RC7 ...), its tables made by Common's Create_* and Validate_*
''' code; dropped again when the tests are done.
''' </summary>
Public Class Scratch_Store
    Implements IDisposable

    Public Const Store As String = "RC7"
    ''' <summary>
    ''' Read before Lay_Scratch_DataDir moves DataDir, so Dispose can put the original back.
    ''' </summary>
    Private ReadOnly Saved_DataDir As String = Global.Common.SQL_Cls.DataDir

    Public Sub New()
        Lay_Scratch_DataDir(Path.Combine(Path.GetTempPath, "zentaza_rpt_" & Guid.NewGuid.ToString("N")), Saved_DataDir, Store)
        ' Drops schemas left by an aborted run, so the Create_* and Validate_* calls build them
        ' fresh.
        Drop_Store(Store)
        ' The program's own SQL_Cls (Main_Module.Common) is made now, on this DataDir.
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_SQlite_Config_DB(False)
        Main_Module.Common.Validate_Config_DB(False)
        Main_Module.Common.Validate_Image_DB()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        End_Scratch_DataDir(Store, Saved_DataDir)
    End Sub
End Class

''' <summary>
''' RptConfig's jobs as the program does them: Form1 opened as the program opens it (Form1_Load),
''' its controls changed, its buttons clicked; DispBatch's side of the preview (PREVIEW_ON.TXT
''' while the preview shows) played by the test.
''' </summary>
Public Class RptConfigTests
    Implements IClassFixture(Of Scratch_Store), IDisposable

    Private Const User As String = "RPTCFG7"
    Private Const User_Id As Integer = 9907
    Private Const Pw As String = "Rpt7pass"
    Private F As Form1

    ''' <summary>
    ''' xUnit builds the fixture once for the class but this constructor for each test. It empties
    ''' REPORTING and PREVIEW and turns security and auto-logoff off, so each test starts from the
    ''' same defaults.
    ''' </summary>
    Public Sub New(S As Scratch_Store)
        Sql("DELETE FROM REPORTING") : Sql("DELETE FROM PREVIEW")
        Set_Common("SECURITY USE", "False", 0)
        Set_Common("SECURITY AUTO_LOGOFF", "", 0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clearing the default instances makes the next test's forms new ones. Deleting
        ' PREVIEW_ON.TXT keeps a failed preview test from leaving DispBatch's signal behind.
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        With Zentaza.My.MyProject.Forms
            .Form1 = Nothing : .LoginForm1 = Nothing : .Auto_Logoff = Nothing : .Generate_Preview = Nothing : .RxList_Field_Change = Nothing
        End With
        File.Delete(Path.Combine(Global.Common.SQL_Cls.DataDir, "PREVIEW_ON.TXT"))
    End Sub

    Private Shared Function Sql(Text As String, Optional DB As String = "DISPCFG", Optional Value As String = "") As Object
        ' @ID always binds User_Id and @VALUE binds Value, so callers may use either placeholder.
        ' DB names the database by base name.
        Return Run_Sql(Main_Module.Common, DB, Text, "@ID", User_Id, "@VALUE", Value)
    End Function

    Private Shared Sub Set_Common(Item As String, Value As String, Int_Value As Integer)
        ' Deleting before inserting keeps one CMN_CONFIG row per item. Int_Value carries the
        ' numeric setting, such as the one-minute logoff limit.
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = '" & Item & "'")
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('" & Item & "', @VALUE, " & Int_Value & ", 'Y')", , Value)
    End Sub

    Private Shared Function Rpt(Item As String) As String
        ' Reads only configuration 0, the one the save and preview tests change.
        Return CStr(Sql("SELECT VALUECHAR FROM REPORTING WHERE ITEM = @VALUE AND CONFIG_NO = 0", , Item))
    End Function

    ''' <summary>Security on, and a user allowed the function the program asks for.</summary>
    Private Shared Sub Add_User(Fn_Name As String)
        Set_Common("SECURITY USE", "True", 0)
        ' Each string pairs a table with its key column, so one loop clears this id's earlier rows
        ' from all four security tables.
        For Each Tb In {"USERS WHERE USER_ID", "USER_BY_ROLES WHERE USER_ID", "FUNCTION_BY_ROLES WHERE ROLE_ID", "FUNCTIONS WHERE FUNC_ID"}
            Sql("DELETE FROM " & Tb & " = @ID", "DISPSECU")
        Next
        Sql("INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, FAILED_ATTEMPTS, LAST_TMST) " &
            "VALUES (@ID, '" & User & "', 'Report Tester', '" & Pw & "', 'N', 'N', 'rpt7@example.com', 0, '" & Format(Now, "yyyy-MM-dd HH:mm") & "')", "DISPSECU")
        ' User, role and function all use User_Id, so the user is granted exactly one function,
        ' Fn_Name.
        Sql("INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID) VALUES (@ID, @ID)", "DISPSECU")
        Sql("INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID) VALUES (@ID, @ID)", "DISPSECU")
        Sql("INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES (@ID, '" & Fn_Name & "')", "DISPSECU")
    End Sub

    ''' <summary>Runs Act when a form of type T is open, from inside the modal loop.</summary>
    Private Shared Function When_Open(Of T As Form)(Act As Action(Of T)) As Timer
        ' Polls every 300 ms. It stops before Act runs, so a modal Act with its own message loop
        ' is not entered again by the next tick. The Visible check skips forms built but not yet
        ' shown.
        Dim Tm As New Timer With {.Interval = 300}
        AddHandler Tm.Tick, Sub()
                                For Each Frm As Form In Application.OpenForms
                                    If TypeOf Frm Is T AndAlso Frm.Visible Then Tm.Stop() : Act(DirectCast(Frm, T)) : Exit For
                                Next
                            End Sub
        Tm.Start()
        Return Tm
    End Function

    ''' <summary>Pumps the message loop until Done or 20 seconds.</summary>
    Private Shared Sub Wait_Until(Done As Func(Of Boolean))
        ' Fails the test if Done is still False after 20 seconds, so callers need no assert of
        ' their own.
        Dim Limit As Date = Now.AddSeconds(20)
        While Not Done() AndAlso Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Assert.True(Done())
    End Sub

    ''' <summary>Form1 as the program starts it: a new instance, shown, so Form1_Load runs.</summary>
    Private Function Open_Form() As Form1
        ' Clearing the default instance makes the next access build a new Form1, so Form1_Load
        ' runs on fresh state as at program start.
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        F = Zentaza.My.MyProject.Forms.Form1
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>Brings the tab pages holding C to the front, as the user does before clicking C.</summary>
    Private Shared Sub Show(C As Control)
        ' Walks every ancestor, selecting each tab page on the way, so controls on nested tab
        ' controls are reached too.
        Dim P As Control = C.Parent
        While P IsNot Nothing
            If TypeOf P Is TabPage Then DirectCast(P.Parent, TabControl).SelectedTab = DirectCast(P, TabPage)
            P = P.Parent
        End While
        Application.DoEvents()
    End Sub

    ''' <summary>Picks File_Name in the next file dialog (Nothing: none); message boxes that open are closed and kept in Messages.</summary>
    Private Shared Function Choose_File(File_Name As String, Messages As List(Of String)) As Timer
        Return Answer_Message_Boxes(Messages, Other:=Sub(Frm)
                                                        If Frm.GetType.Name = "DialogForm" AndAlso Frm.Visible AndAlso File_Name IsNot Nothing Then
                                                            ' Mono's dialog: the file name box is the last plain ComboBox, then its Open button
                                                            ' (clicked after this tick, so a message it raises is answered by the next one).
                                                            Dim Ctls = All_Controls(Frm).ToList
                                                            Ctls.OfType(Of ComboBox).Last(Function(C) C.GetType Is GetType(ComboBox)).Text = File_Name
                                                            ' Cleared after first use, so a later tick does not
                                                            ' fill in another dialog.
                                                            File_Name = Nothing
                                                            Frm.BeginInvoke(New Action(AddressOf Ctls.OfType(Of Button).First(Function(B) B.Text = "Open").PerformClick))
                                                        End If
                                                    End Sub)
    End Function

    Private Shared Function All_Controls(C As Control) As IEnumerable(Of Control)
        ' Flattens the control tree depth-first, each control before its children.
        Return C.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All_Controls(X)))
    End Function

    Private Sub Login_When_Asked()
        ' Set up before Open_Form, because the login dialog is modal and opens while the form
        ' loads.
        When_Open(Of LoginForm1)(Sub(L)
                                     L.UsernameTextBox.Text = User
                                     L.PasswordTextBox.Text = Pw
                                     L.OK.PerformClick()
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Start_Asks_For_Report_Settings_Login_Then_Shows_The_Default_Configuration()
        Add_User("REPORT SETTINGS")
        Login_When_Asked()
        Open_Form()
        Assert.Equal("REPORT SETTINGS", Zentaza.My.MyProject.Forms.LoginForm1.Fn_Name)
        Assert.True(Main_Module.usrProfile.pUserProfile.Function_Authorized)
        Assert.Equal("MAIN CONFIG", F.Config_List.Text)
        Assert.True(F.Dflt_Config_Lbl.Visible)
        Assert.False(Main_Module.Configuration_Change)
    End Sub

    <Fact>
    Public Sub Changed_MAR_Option_Is_Saved_And_Loads_Back()
        ' Flipping the box from whatever it starts as keeps the test independent of the store's
        ' default. The second Open_Form loads the values back from REPORTING.
        Open_Form()
        Dim Was As Boolean = F.MAR_Small_Font.Checked
        F.MAR_Small_Font.Checked = Not Was
        F.Mar_Title.Text = "Resident MAR"
        Assert.True(F.Save_Btn.Enabled)
        F.Save_Btn.PerformClick()
        Assert.Equal((Not Was).ToString, Rpt("MAR SMALL FONT"))
        F.Close()

        Open_Form()
        Assert.Equal(Not Was, F.MAR_Small_Font.Checked)
        Assert.Equal("Resident MAR", F.Mar_Title.Text)
    End Sub

    <Fact>
    Public Sub RxList_Field_Width_Changed_In_Its_Editor_Is_Saved()
        Open_Form()
        Show(F.selectbtn)
        F.RxList_Avail_Fields.ClearSelection()
        F.RxList_Avail_Fields.Rows(0).Selected = True
        F.selectbtn.PerformClick()
        F.RxList_In_Fields.Rows(0).Selected = True
        When_Open(Of RxList_Field_Change)(Sub(D)
                                              D.Field_Width.Value = 77
                                              D.OK_Button.PerformClick()
                                          End Sub)
        ' OnCellContentDoubleClick is protected, so reflection raises the same event a double
        ' click on column 1 of row 0 would, which opens the field editor.
        GetType(DataGridView).GetMethod("OnCellContentDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(F.RxList_In_Fields, {New DataGridViewCellEventArgs(1, 0)})
        Assert.Equal(77, CInt(F.RxList_In_Fields.Rows(0).Cells(2).Value))
        F.OK_Button.PerformClick()
        Assert.True(F.IsDisposed)
        ' The saved RXLIST FIELD value is "|"-separated: the order number 0 first and the width at
        ' index 2, matching Cells(2) in the grid.
        Assert.StartsWith("0|", CStr(Sql("SELECT VALUECHAR FROM REPORTING WHERE ITEM = 'RXLIST FIELD' AND VALUEINT = 0")))
        Assert.Equal("77", CStr(Sql("SELECT VALUECHAR FROM REPORTING WHERE ITEM = 'RXLIST FIELD' AND VALUEINT = 0")).Split("|"c)(2))
    End Sub

    <Fact>
    Public Sub RxList_Field_Selected_After_A_Middle_One_Is_Deselected_Takes_The_Next_Order_Number()
        Open_Form()
        Show(F.selectbtn)
        For I As Integer = 1 To 4
            ' On the fourth pass the middle field is deselected before another is selected.
            ' Afterwards the order numbers must read 0, 1, 2, with no gap and no duplicate.
            If I = 4 Then F.RxList_In_Fields.Rows(1).Selected = True : F.deselectBtn.PerformClick()
            F.RxList_Avail_Fields.ClearSelection()
            F.RxList_Avail_Fields.Rows(0).Selected = True
            F.selectbtn.PerformClick()
        Next
        Assert.Equal({0, 1, 2}, F.RxList_In_Fields.Rows.Cast(Of DataGridViewRow).Select(Function(R) CInt(R.Cells(0).Value)))
    End Sub

    <Fact>
    Public Sub Preview_Writes_CFGPREVIEW_Waits_For_DispBatch_Then_Restores()
        Open_Form()
        ' Saved as True so the test can see the preview switch it to False and back.
        F.MAR_Automatic.Checked = True
        F.Save_Btn.PerformClick()
        Dim Cfg_Preview As String = Path.Combine(Global.Common.SQL_Cls.DataDir, "CFGPREVIEW.TXT")
        Dim Preview_On As String = Path.Combine(Global.Common.SQL_Cls.DataDir, "PREVIEW_ON.TXT")
        File.Delete(Cfg_Preview)

        Show(F.MAR_Preview)
        F.MAR_Preview.PerformClick()
        ' Each CFGPREVIEW.TXT line is encrypted on its own: the first must decrypt to "P" and the
        ' third to "T MAR".
        Dim Lines() As String = File.ReadAllLines(Cfg_Preview)
        Assert.Equal("P", Main_Module.Cmn_NonSQL.AES_Decrypt(Lines(0)))
        Assert.Equal("T MAR", Main_Module.Cmn_NonSQL.AES_Decrypt(Lines(2)))
        ' While DispBatch prints the preview, nothing prints by itself.
        Assert.Equal("False", Rpt("MAR AUTOMATIC"))
        Assert.False(F.MAR_Preview.Enabled)

        ' Creating PREVIEW_ON.TXT plays DispBatch showing the preview, which hides
        ' Generate_Preview. Deleting it plays the preview's end, after which the button comes back
        ' and MAR AUTOMATIC is restored.
        File.WriteAllText(Preview_On, "")
        Wait_Until(Function() Not Zentaza.My.MyProject.Forms.Generate_Preview.Visible)
        File.Delete(Preview_On)
        Wait_Until(Function() F.MAR_Preview.Enabled)
        Assert.Equal("True", Rpt("MAR AUTOMATIC"))
    End Sub

    <Fact>
    Public Sub Cancel_Puts_Back_The_Configuration_Copied_Before_Preview()
        Open_Form()
        F.Mar_Title.Text = "Before"
        F.Save_Btn.PerformClick()
        F.Mar_Title.Text = "During preview"
        ' The preview saves the unsaved "During preview", which During checks. Cancel then
        ' restores "Before", the copy taken when the preview began.
        MAR_Preview_Through_DispBatch(Sub() Assert.Equal("During preview", Rpt("MAR TITLE")))

        F.Cancel_Button.PerformClick()
        Assert.True(F.IsDisposed)
        Assert.Equal("Before", Rpt("MAR TITLE"))
    End Sub

    ''' <summary>Show Preview of the MAR, DispBatch's side played here; During runs while it is asked for.</summary>
    Private Sub MAR_Preview_Through_DispBatch(Optional During As Action = Nothing)
        Show(F.MAR_Preview)
        F.MAR_Preview.PerformClick()
        During?.Invoke()
        File.WriteAllText(Path.Combine(Global.Common.SQL_Cls.DataDir, "PREVIEW_ON.TXT"), "")
        Wait_Until(Function() Not Zentaza.My.MyProject.Forms.Generate_Preview.Visible)
        File.Delete(Path.Combine(Global.Common.SQL_Cls.DataDir, "PREVIEW_ON.TXT"))
        Wait_Until(Function() F.MAR_Preview.Enabled)
    End Sub

    <Fact>
    Public Sub Cancel_After_A_Later_Preview_Keeps_What_Was_Saved_Since_The_First()
        Open_Form()
        F.Mar_Title.Text = "First"
        F.Save_Btn.PerformClick()
        MAR_Preview_Through_DispBatch()
        F.Cancel_Button.PerformClick()
        ' saved meanwhile elsewhere (another workstation's RptConfig)
        Sql("UPDATE REPORTING SET VALUECHAR = 'Saved since' WHERE ITEM = 'MAR TITLE' AND CONFIG_NO = 0")

        ' This session's preview copies "Saved since", so its Cancel restores that and not the
        ' first session's "First".
        Open_Form()
        MAR_Preview_Through_DispBatch()
        F.Cancel_Button.PerformClick()
        Assert.Equal("Saved since", Rpt("MAR TITLE"))
    End Sub

    <Fact>
    Public Sub Auto_Logoff_Warns_Then_Closes_Without_Saving()
        Add_User("REPORT SETTINGS")
        Set_Common("SECURITY AUTO_LOGOFF", "", 1)
        Login_When_Asked()
        Open_Form()
        F.Mar_Title.Text = "Saved"
        F.Save_Btn.PerformClick()
        F.Mar_Title.Text = "Left unsaved"

        ' 30 seconds before the minute runs out, the warning counts down; nobody answers it.
        Main_Module.Auto_Timer_Count = 29
        When_Open(Of Auto_Logoff)(Sub(D)
                                      ' Its own clock (ticks on pool threads) stops first: these 30 ticks stand for its 30 seconds.
                                      DirectCast(GetType(Auto_Logoff).GetField("_Timer1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(D), Timers.Timer).Stop()
                                      For I As Integer = 1 To 30
                                          D.Auto_Logoff_Timer_Tick(D, EventArgs.Empty)
                                      Next
                                  End Sub)
        ' After 30 unanswered ticks the form closes itself. MAR TITLE still reading "Saved" proves
        ' the unsaved text was dropped.
        Wait_Until(Function() F.IsDisposed)
        Assert.Equal("Saved", Rpt("MAR TITLE"))
    End Sub

    <Fact>
    Public Sub Header_Image_Over_1_MB_Is_Refused_A_Smaller_One_Is_Kept()
        Dim Big As String = Path.Combine(Global.Common.SQL_Cls.DataDir, "logo_big.bmp")
        Dim Small As String = Path.Combine(Global.Common.SQL_Cls.DataDir, "logo_small.png")
        ' An uncompressed 600x600 BMP exceeds 1,000,000 bytes, as the next assert checks, while
        ' the 20x20 PNG stays far under the limit.
        Using B As New Bitmap(600, 600) : B.Save(Big, Imaging.ImageFormat.Bmp) : End Using
        Using B As New Bitmap(20, 20) : B.Save(Small, Imaging.ImageFormat.Png) : End Using
        Assert.True(New FileInfo(Big).Length > 1000000)
        Open_Form()
        Show(F.MAr_Top_Image_Choose)
        F.OpenFileDialog1.InitialDirectory = Global.Common.SQL_Cls.DataDir
        Dim Messages As New List(Of String)

        Dim Tm = Choose_File(Big, Messages)
        F.MAr_Top_Image_Choose.PerformClick()
        Wait_Until(Function() Messages.Count > 0)
        Tm.Dispose()
        Assert.Contains(Messages, Function(M) M.Contains("Maximum file Size for Images Is 1 MegaByte"))
        ' The refused file leaves the image field empty.
        Assert.Equal("", F.MAR_Top_Image.Text)

        Tm = Choose_File(Small, Messages)
        F.MAr_Top_Image_Choose.PerformClick()
        Tm.Dispose()
        ' The small image is taken: its path shows in the field and one IMAGES row is stored under
        ' it.
        Assert.Equal(Small, F.MAR_Top_Image.Text)
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM IMAGES WHERE FILENAME = @VALUE", "DISPIMG", Small)))
        ' A too large file chosen later leaves the image that was there.
        Messages.Clear()
        Tm = Choose_File(Big, Messages)
        F.MAr_Top_Image_Choose.PerformClick()
        Wait_Until(Function() Messages.Count > 0)
        Tm.Dispose()
        Assert.Equal(Small, F.MAR_Top_Image.Text)
        F.Save_Btn.PerformClick()
        Assert.Equal(Small, Rpt("MAR TOP1 IMAGE"))
    End Sub

    <Fact>
    Public Sub Cancelled_Login_Closes_The_Form_Before_Any_Configuration_Loads()
        Add_User("REPORT SETTINGS")
        Dim Messages As New List(Of String)
        ' With Nothing no file is picked. The timer only answers message boxes, here to catch the
        ' refusal after the cancelled login.
        Dim Boxes = Choose_File(Nothing, Messages)
        When_Open(Of LoginForm1)(Sub(L) L.Cancel.PerformClick())
        Open_Form()
        Wait_Until(Function() F.IsDisposed OrElse Not F.Visible)
        Boxes.Dispose()
        Assert.Contains(Messages, Function(M) M.Contains("You are not authorized to this function"))
        ' The form closed before any configuration loaded, so the list stays empty.
        Assert.Equal(0, F.Config_List.Items.Count)
    End Sub

End Class
