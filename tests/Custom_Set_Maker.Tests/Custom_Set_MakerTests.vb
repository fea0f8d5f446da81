Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.TestSupport

''' <summary>
''' A DataDir of its own (DISPDDL.DB3, STDSETS.DB3 made by Common's Validate_SQlite_Database as
''' the installer's file would be, a saved login whose store ID "CS4" makes every database name
''' carry its suffix: DISPCUST_CS4 ...) and a communication folder; dropped when the tests are done.
''' </summary>
Public Class Scratch_Store
    Implements IDisposable

    Public Const Store As String = "CS4"
    Private ReadOnly Saved_DataDir As String = Global.Common.SQL_Cls.DataDir
    Public ReadOnly Comm_Folder As String

    Public Sub New()
        Lay_Scratch_DataDir(Path.Combine(Path.GetTempPath, "zentaza_csm_" & Guid.NewGuid.ToString("N")), Saved_DataDir, Store, "STDSETS")
        Comm_Folder = Path.Combine(Global.Common.SQL_Cls.DataDir, "Communication_Folder")
        Directory.CreateDirectory(Comm_Folder)
        Drop_Store(Store)
        Dim Common As New Global.Common.SQL_Cls(Nothing)
        Common.Create_Databases()
        Common.Validate_SQlite_Config_DB(False)
        Common.Validate_Config_DB(False)
        Common.Validate_Customization_DB(False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        End_Scratch_DataDir(Store, Saved_DataDir)
    End Sub
End Class

''' <summary>
''' Custom Set Maker's jobs as the program does them: Form1 opened as the program opens it, its
''' controls changed and its buttons clicked, message boxes and the name prompt answered.
''' </summary>
Public Class Custom_Set_MakerTests
    Implements IClassFixture(Of Scratch_Store), IDisposable

    Private Const Set_Name As String = "Test Set CS4"
    Private ReadOnly S As Scratch_Store
    Private F As Form1
    Private ReadOnly Msgs As New List(Of String)
    Private ReadOnly Boxes As Timer

    Public Sub New(S As Scratch_Store)
        Me.S = S
        ' Each test sees only the change notices of its own saves.
        For Each Notice In Directory.GetFiles(S.Comm_Folder) : File.Delete(Notice) : Next
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'COMM FOLDER'")
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('COMM FOLDER', @V, 0, 'Y')", "DISPCFG", S.Comm_Folder)
        ' A configured pharmacy has its pharmacist (the form shows the first one).
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'PHARMACIST'")
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST', 'Jane Doe', 0, 'Y')")
        ' and its intake times (the Zentaza set, as ZentazaConfig's reset writes it).
        Sql("DELETE FROM INT_TIMES")
        For Each Row In {"INT DEFAULT|True", "INT COLOR SET|Zentaza", "INTAKE NAME|Zentaza", "AM SHORT|Mo", "AM LONG|Morning", "AM START|1/1/2011 04:00",
                         "PM SHORT|Nn", "PM LONG|Noon", "NOON START|1/1/2011 12:00", "SP SHORT|Ev", "SP LONG|Evening", "EV START|1/1/2011 16:00",
                         "HS SHORT|Bd", "HS LONG|BedTime", "BED START|1/1/2011 20:00"}
            Sql("INSERT INTO INT_TIMES (ITEM, VALUECHAR, VALUEINT) VALUES ('" & Row.Split("|"c)(0) & "', @V, 0)", "DISPCFG", Row.Split("|"c)(1))
        Next
        Sql("DELETE FROM CUSTOMSET", "DISPCUST") : Sql("DELETE FROM SETS", "DISPCUST")
        ' One custom set: the patient's file ID as a Code 128 barcode in the top header and in each
        ' blister cell.
        Sql("INSERT INTO SETS (SET_NO, SET_NAME) VALUES (8, @V)", "DISPCUST", Set_Name)
        Sql("INSERT INTO CUSTOMSET (SET_NO, SECTION, INFO, LOC_X, LOC_Y, JUSTIFY, FORMAT, FONTSTYLE, FONTNAME, FONTSIZE, MAX_WIDTH, TEXT) VALUES " &
            "(8, 'TOPHD', 'FILEID', 20, 5, 'LEFT', '', 'REGULAR', 'Code 128', 60, 400, ''), " &
            "(8, 'BLIST', 'FILEID', 20, 40, 'LEFT', '', 'REGULAR', 'Code 128', 48, 200, '')", "DISPCUST")
        Boxes = Answer_Dialogs()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Stop()
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        Zentaza.My.MyProject.Forms.Form1 = Nothing
    End Sub

    Private Shared Function Sql(Text As String, Optional DB As String = "DISPCFG", Optional Value As String = "") As Object
        Using Conn = Connect()
            Conn.ChangeDatabase(DB & "_" & Scratch_Store.Store)
            Using Cmd As New MySqlCommand(Text, Conn)
                Cmd.Parameters.AddWithValue("@V", Value)
                Return Cmd.ExecuteScalar
            End Using
        End Using
    End Function

    Private Shared Function Rows(Set_No As Object) As String
        Dim L As New List(Of String)
        Using Conn = Connect()
            Conn.ChangeDatabase("DISPCUST_" & Scratch_Store.Store)
            Using Cmd As New MySqlCommand("SELECT SECTION, INFO, LOC_X, FONTNAME FROM CUSTOMSET WHERE SET_NO = @N ORDER BY SECTION, INFO", Conn)
                Cmd.Parameters.AddWithValue("@N", Set_No)
                Using R = Cmd.ExecuteReader
                    While R.Read : L.Add(R(0) & " " & R(1) & " " & R(2) & " " & R(3)) : End While
                End Using
            End Using
        End Using
        Return String.Join("|", L)
    End Function

    ''' <summary>
    ''' Answers each modal dialog: a message box (Mono's is a form of its own) is closed with its
    ''' text kept; the name prompt (InputBox) gets Answer and OK.
    ''' </summary>
    Private Answer As String = ""
    Private Function Answer_Dialogs() As Timer
        Return Answer_Message_Boxes(Msgs, Interval:=200, Other:=Sub(Fm)
                                                            If Fm.Modal Then
                                                                Fm.Controls.OfType(Of TextBox).First.Text = Answer
                                                                Fm.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                                            End If
                                                        End Sub)
    End Function

    ''' <summary>Form1 as the program starts it: a new instance, shown, so Form1_Load runs.</summary>
    Private Function Open_Form() As Form1
        If F IsNot Nothing AndAlso Not F.IsDisposed Then F.Close()
        Zentaza.My.MyProject.Forms.Form1 = Nothing
        F = Zentaza.My.MyProject.Forms.Form1
        F.Show()
        Application.DoEvents()
        Return Pick(Set_Name)
    End Function

    Private Function Pick(Name As String) As Form1
        F.FilterName.SelectedIndex = F.FilterName.Items.IndexOf(Name)
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>What a scanner set to Format reads from the panel as painted.</summary>
    Private Shared Function Scan(P As Control, Optional Format As ZXing.BarcodeFormat = ZXing.BarcodeFormat.CODE_128) As String
        Using Bmp As New Bitmap(P.Width, P.Height)
            P.DrawToBitmap(Bmp, New Rectangle(0, 0, P.Width, P.Height))
            Dim Reader As New ZXing.BarcodeReader
            Reader.Options.PossibleFormats = {Format}
            Reader.Options.TryHarder = True
            Dim R = Reader.Decode(Bmp)
            Return If(R Is Nothing, Nothing, R.Text)
        End Using
    End Function

    <Fact>
    Public Sub Picked_Set_Loads_Its_Fields_And_The_Preview_Draws_Scannable_Barcodes()
        Open_Form()
        Assert.Equal("None (Default)", F.FilterName.Items(0))
        Assert.Equal("FILEID", F.dgvTopHD.Rows(0).Cells(0).Value)
        Assert.Equal("12345", Scan(F.TopHdr))
        Assert.Equal("12345", Scan(F.BlistAM))
        ' A built-in set reads the local STDSETS file (no rows here: the installer lays them).
        Pick("#3 - Silver")
        Assert.Equal(0, F.dgvTopHD.RowCount)
        Assert.False(F.Copy_Btn.Visible)
    End Sub

    <Fact>
    Public Sub Code_39_And_Code_128_Fields_Preview_And_Save_Each_With_Its_Own_Font()
        Sql("UPDATE CUSTOMSET SET FONTNAME = '3_of_9' WHERE SET_NO = 8 AND SECTION = 'TOPHD'", "DISPCUST")
        Open_Form()
        Assert.Equal("12345", Scan(F.TopHdr, ZXing.BarcodeFormat.CODE_39))
        Assert.Equal("12345", Scan(F.BlistAM))
        ' The user gives each field the other font, then saves.
        For Each Field In {New With {.Tab = 0, .Grid = F.dgvTopHD, .Font = "Code 128"}, New With {.Tab = 3, .Grid = F.dgvBlist, .Font = "3_of_9"}}
            F.TabControl1.SelectedIndex = Field.Tab
            Field.Grid.Rows(0).Selected = True
            F.cb_FontName.SelectedItem = Field.Font
        Next
        F.Save_Btn.PerformClick()
        Assert.Equal("BLIST FILEID 20 3_of_9|TOPHD FILEID 20 Code 128", Rows(8))
        Open_Form()
        Assert.Equal("12345", Scan(F.TopHdr))
        Assert.Equal("12345", Scan(F.BlistAM, ZXing.BarcodeFormat.CODE_39))
    End Sub

    <Fact>
    Public Sub Failed_Save_Over_A_Set_Keeps_Its_Stored_Rows()
        Open_Form()
        ' A position cell left empty makes the insert fail.
        F.dgvTopHD.Rows(0).Cells(1).Value = Nothing
        F.Save_Btn.PerformClick()
        Assert.Contains(Msgs, Function(M) M.Contains("Error Saving Set"))
        Assert.Equal("BLIST FILEID 20 Code 128|TOPHD FILEID 20 Code 128", Rows(8))
        Assert.Equal(Set_Name, Sql("SELECT SET_NAME FROM SETS WHERE SET_NO = 8", "DISPCUST"))
    End Sub

    <Fact>
    Public Sub Removing_The_Only_Header_Field_Empties_The_Grid()
        Sql("INSERT INTO CUSTOMSET (SET_NO, SECTION, INFO, LOC_X, LOC_Y, JUSTIFY, FORMAT, FONTSTYLE, FONTNAME, FONTSIZE, MAX_WIDTH, TEXT) VALUES " &
            "(8, 'HDR1', 'RXNAME', 0, 0, 'LEFT', '', 'REGULAR', 'Arial', 8, 800, '')", "DISPCUST")
        Open_Form()
        F.TabControl1.SelectedIndex = 1
        Assert.Equal(1, F.HeaderGrid1.RowCount)
        F.HeaderGrid1.Rows(0).Selected = True
        F.but_Remove.PerformClick()
        Assert.Equal(0, F.HeaderGrid1.RowCount)
    End Sub

    ''' <summary>Three header fields of 270 (810 in all) on the header's tab.</summary>
    Private Sub Open_Header_Of_Three()
        Sql("INSERT INTO CUSTOMSET (SET_NO, SECTION, INFO, LOC_X, LOC_Y, JUSTIFY, FORMAT, FONTSTYLE, FONTNAME, FONTSIZE, MAX_WIDTH, TEXT) VALUES " &
            "(8, 'HDR1', 'RXNAME', 0, 0, 'LEFT', '', 'REGULAR', 'Arial', 8, 270, ''), " &
            "(8, 'HDR1', 'RXDESC', 270, 0, 'LEFT', '', 'REGULAR', 'Arial', 8, 270, ''), " &
            "(8, 'HDR1', 'RXINSTR', 540, 0, 'LEFT', '', 'REGULAR', 'Arial', 8, 270, '')", "DISPCUST")
        Open_Form()
        F.TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>The user types a width in the first header field.</summary>
    Private Sub Type_Width(Width As String)
        F.HeaderGrid1.CurrentCell = F.HeaderGrid1.Rows(0).Cells(3)
        F.HeaderGrid1.BeginEdit(True)
        F.HeaderGrid1.EditingControl.Text = Width
        F.HeaderGrid1.EndEdit()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub Width_Edits_That_Refit_The_Header_Leave_Its_Validation_Attached_Once()
        Open_Header_Of_Three()
        ' The user types a width of 300 in the first field, then 350: each time the row passes 820,
        ' so the header is refitted.
        Type_Width("300")
        Type_Width("350")
        ' The grid's validation handlers: the form's check runs once for each edit.
        Dim Key = GetType(DataGridView).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).First(Function(Fi) Fi.Name.ToUpper.Contains("CELLVALIDATING")).GetValue(Nothing)
        Dim Handlers = CType(GetType(System.ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(F.HeaderGrid1), System.ComponentModel.EventHandlerList)(Key)
        Assert.Single(Handlers.GetInvocationList)
    End Sub

    <Fact>
    Public Sub A_Width_That_Passes_820_Is_Kept_And_The_Others_Refit_Around_It()
        Open_Header_Of_Three()
        ' 300 + 270 + 270 = 840: the other two shrink so the row ends at 800.
        Type_Width("300")
        Dim G = F.HeaderGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(3).Value & "@" & R.Cells(1).Value)
        Assert.Equal("300@0|250@300|250@550", String.Join("|", G))
    End Sub

    <Fact>
    Public Sub Added_Field_Joins_The_Grid_And_Remove_Takes_It_Out()
        Open_Form()
        F.TabControl1.SelectedIndex = 0
        F.New_Field.PerformClick()
        F.cbo_Info.SelectedItem = "PATIENTNAME"
        F.Num_Locx.Value = 300
        F.Num_LocY.Value = 10
        F.but_Add.PerformClick()
        Assert.Equal(2, F.dgvTopHD.RowCount)
        Assert.Equal("PATIENTNAME", F.dgvTopHD.Rows(1).Cells(0).Value)
        Assert.Equal(300, F.dgvTopHD.Rows(1).Cells(1).Value)
        F.but_Remove.PerformClick()
        Assert.Equal(1, F.dgvTopHD.RowCount)
    End Sub

    <Fact>
    Public Sub Save_Rewrites_The_Set_Notifies_The_Comm_Folder_And_Reloads()
        Open_Form()
        F.dgvTopHD.Rows(0).Cells(1).Value = 44
        F.Save_Btn.PerformClick()
        Assert.Equal("BLIST FILEID 20 Code 128|TOPHD FILEID 44 Code 128", Rows(8))
        Assert.Single(Directory.GetFiles(S.Comm_Folder, "CFG_CHANGE_*.txt"))
        Open_Form()
        Assert.Equal(44, F.dgvTopHD.Rows(0).Cells(1).Value)
        ' A built-in set is saved under a new name.
        Answer = "Saved From Silver"
        Pick("#3 - Silver")
        F.Save_Btn.PerformClick()
        Assert.Contains("Saved From Silver", F.FilterName.Items.Cast(Of String))
        Assert.Equal(9, CInt(Sql("SELECT SET_NO FROM SETS WHERE SET_NAME = @V", "DISPCUST", "Saved From Silver")))
        Assert.Contains(Msgs, Function(M) M.Contains("Custom Set Saved Successfully"))
    End Sub

    <Fact>
    Public Sub Copy_Makes_A_New_Set_With_The_Same_Rows_And_Delete_Removes_It()
        Open_Form()
        Answer = "Copy Of Test"
        F.Copy_Btn.PerformClick()
        Dim No = Sql("SELECT SET_NO FROM SETS WHERE SET_NAME = @V", "DISPCUST", "Copy Of Test")
        Assert.Equal(Rows(8), Rows(No))
        Pick("Copy Of Test")
        F.Del_Set_Btn.PerformClick()
        Assert.Null(Sql("SELECT SET_NO FROM SETS WHERE SET_NAME = @V", "DISPCUST", "Copy Of Test"))
        Assert.Equal("", Rows(No))
        Assert.DoesNotContain("Copy Of Test", F.FilterName.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Export_Writes_The_Set_To_DataDir()
        Open_Form()
        F.ButExport.PerformClick()
        Dim Lines = File.ReadAllLines(Path.Combine(Global.Common.SQL_Cls.DataDir, "Test_Set_CS4.txt"))
        Assert.Equal({"(1,""TOPHD"",""FILEID"","""",""Code 128"",""REGULAR"",60,20,5,400,""LEFT"","""")",
                      "(1,""BLIST"",""FILEID"","""",""Code 128"",""REGULAR"",48,20,40,200,""LEFT"","""")"}, Lines)
    End Sub

    <Fact>
    Public Sub Preview_Request_Writes_The_Encrypted_Sample_Label_For_DispBatch()
        Open_Form()
        F.but_Print.PerformClick()
        Dim Nonsql As New Global.Common.Non_SQL
        Dim Lines = File.ReadAllLines(Path.Combine(Global.Common.SQL_Cls.DataDir, "CFGPREVIEW.TXT")).Select(Function(L) Nonsql.AES_Decrypt(L)).ToList
        Assert.Equal("P", Lines(0))
        Assert.StartsWith("FID_12345,BLOW,JOE,", Lines(1))
        Assert.Contains(Set_Name, Lines(1))
        Assert.Equal("T STD PRN", Lines(2))
        Assert.StartsWith("M123123, MINOCYCLINE 100MG", Lines(3))
        Assert.Equal(10, Lines.Count)
    End Sub
End Class
