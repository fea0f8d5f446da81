Imports System.IO
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' The Patient Profile's MVR blocks and the conversion's Error Report, printed by the pickup and
''' the dialog to the default printer (cups-pdf, ~/PDF).
''' </summary>
Partial Public Class PrintRequestTests

    ''' <summary>Print with Label + MVR: the STD block has no drawing code, the MVR block prints.</summary>
    <Fact>
    Public Sub Manual_Request_MVR_Block_Prints_The_Patients_MVR()
        Dim Request As String = Global.Common.SQL_Cls.DataDir & "\DISPMANUAL.TXT"
        Dim Block As Func(Of String, String) = Function(T) F_Text & vbCrLf & "T " & T & vbCrLf & "IMANUAL|2026-12-01 10:00:00" & vbCrLf & String.Join(vbCrLf, M_Texts)
        File.WriteAllText(Request, Cmn_NonSQL.AES_Encrypt(Block("STD") & vbCrLf & Block("MVR")))
        Dim Text As String = Print_And_Read(Request)
        Assert.Contains("Medication Verification Record", Text)
        Assert.Contains("QUILLBY, MARTA", Text)
        Assert.Contains("LORAZEPAM 1MG", Text)
    End Sub

    ''' <summary>
    ''' A Liberty extract whose D line has no such date: Utilities shows Error Report, its dialog
    ''' lists the line on the M line's intake code, and its print (through the preview) is a PDF.
    ''' </summary>
    <Fact>
    Public Sub Liberty_Bad_Dose_Date_Is_Listed_And_Printed_By_The_Error_Report()
        Dim Saved As String = Config.Common.Interface_Name
        Dim Extract As String = Path.GetTempFileName
        File.WriteAllLines(Extract, {"P,,,,,,", F_Text, M_Texts(0), "D,2026-12-32 08:00,1"})
        Dim Listed As New List(Of String)
        ' The preview's drawing keeps Mono's timers from firing: its Print button is posted instead, again until it is open, once it has drawn.
        Dim Click_Print As Action(Of PrintPreviewDialog) = Sub(P)
                                                               P.PrintPreviewControl.Refresh()
                                                               Dim Bar As ToolBar = P.Controls.OfType(Of ToolBar).First
                                                               GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Bar, {New ToolBarButtonClickEventArgs(Bar.Buttons(0))})
                                                           End Sub
        Dim Print_Preview As Action = Nothing
        Print_Preview = Sub()
                            Dim P As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog).FirstOrDefault(Function(D) D.Visible)
                            If P Is Nothing Then Zentaza.My.MyProject.Forms.Conversion_Zentaza_Error_Dlg.BeginInvoke(Print_Preview) Else Click_Print(P) : P.Close()
                        End Sub
        Dim Report As Timer = When_Open(Of Conversion_Zentaza_Error_Dlg)(
            Sub(F)
                Listed.AddRange(F.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells(2).Value) & "|" & CStr(R.Cells(3).Value)))
                F.BeginInvoke(Print_Preview)
                F.Prt_Report.PerformClick()
                F.Close()
            End Sub)
        Run_Sql(Main_Module.Common, "DISPCFG", "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST', 'T. Pharm Err', 0, 'Y')")
        Try
            Start_Tray()
            Timer1.Enabled = False
            Config.Common.Interface_Name = "Liberty"
            Extract_Module.Convert_Extract(Extract, Path.GetTempFileName)
            Dim M As Menu_Dialog = Zentaza.My.MyProject.Forms.Menu_Dialog
            M.Menu_Dialog_Load()
            M.Show()
            Dim Click As Action(Of Integer) = Sub(Row) GetType(Menu_Dialog).GetMethod("Menu_Dialog_ItemClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(M, {M.DGV_Menu, New DataGridViewCellEventArgs(1, Row)})
            Click(8)
            Assert.True(M.DGV_Menu.Rows(12).Visible)
            Assert.Equal("Error Report", CStr(M.DGV_Menu.Rows(12).Cells(1).Value).Trim)
            Dim Text As String = Printed_Text(Sub() Click(12))
            Assert.Single(Listed, Function(L) L.StartsWith("D,2026-12-32 08:00,1 : ") And L.EndsWith("|M8"))
            Assert.Contains("Conversion Warnings", Text)
            Assert.Contains("D,2026-12-32 08:00,1", Text)
        Finally
            Report.Stop()
            Run_Sql(Main_Module.Common, "DISPCFG", "DELETE FROM CMN_CONFIG WHERE ITEM = 'PHARMACIST' AND VALUECHAR = 'T. Pharm Err'")
            Config.Common.Interface_Name = Saved
            NotifyIcon1.Dispose() : NotifyIcon1 = Nothing : Timer1.Dispose() : Timer1 = Nothing
            Zentaza.My.MyProject.Forms.Menu_Dialog = Nothing
            Ret_Struc_Zentaza = Nothing
            File.Delete(Extract)
        End Try
    End Sub
End Class

Partial Public Class ExtractTests

    ''' <summary>
    ''' A Liberty dose on no such date is told (no warning of the extract's own format); a
    ''' McKesson row of 30 fields is refused with its warning and the progress window closes.
    ''' </summary>
    <Fact>
    Public Sub Failed_Conversion_Is_Told_And_Its_Window_Closes()
        Dim Bad As String = Path.Combine(Path.GetTempPath(), "Liberty_Bad_Date.txt")
        File.WriteAllLines(Bad, File.ReadAllLines(Path.Combine(Samples, "Liberty_Zentaza.txt")).Concat({"D,2026-12-32 08:00,1"}))
        Dim Short_Row As String = Path.Combine(Path.GetTempPath(), "McKesson_30.dat")
        File.WriteAllText(Short_Row, String.Join("~", File.ReadAllLines(Path.Combine(Samples, "McKesson_Order1.dat"))(0).Split("~"c).Take(30)))
        Try
            Assert.Contains(Run_Extract("Liberty", Bad), Function(M) M.Contains("could not be converted") And M.Contains("D,2026-12-32 08:00,1 : "))
            Assert.Contains(Run_Extract("Enterprise Rx", Short_Row), Function(M) M = "Line has fewer than the expected 41 fields")
            Assert.False(Application.OpenForms.OfType(Of Conversion_Progress).Any(Function(F) F.Visible))
        Finally
            File.Delete(Bad)
            File.Delete(Short_Row)
        End Try
    End Sub
End Class
