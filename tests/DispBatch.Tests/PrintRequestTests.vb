Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' The print requests DispBatch picks up from DataDir: each comes out of the default printer
''' (cups-pdf of scripts/env.sh, ~/PDF) with the patient's data, and the request file is gone.
''' </summary>
Public Class PrintRequestTests
    Implements IDisposable

    ''' <summary>
    ''' The patient line that heads each QOH and CSMDR request and is stored as the F line in the
    ''' MVR test; its surname and given name come back on the reports, as "surname, given" on most
    ''' and "given surname" on CSMDR.
    ''' </summary>
    Private Const F_Text As String = "FPR_TEST_1,QUILLBY,MARTA,,1941/03/02,12 ELM ST.,,SPRINGVALE,CA,90001,,2026-12-01,28,EN,,Elm Court,,,,F,,,,,,,"
    ''' <summary>
    ''' Two medication lines. The first has an intake code with 1.0 in its first and last slots
    ''' (morning and bedtime), and the second only in its last. The QOH assertions count on exactly
    ''' those rows.
    ''' </summary>
    Private Shared ReadOnly M_Texts As String() = {
        "M7001,OXYCODONE 5MG,TAB,WHITE ROUND,56,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,00406055262,2,1,Mallinckrodt,,,,,,,,,,,,,,28,,,,,,,,,,,",
        "M7002,LORAZEPAM 1MG,TAB,WHITE ROUND,28,Take 1 tablet by mouth at bedtime.,DR. PELLWOOD,0;0;0;1.0,00591024001,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"}
    ''' <summary>
    ''' The folder the default printer writes into. Printed_Text compares listings of it taken
    ''' before and after printing.
    ''' </summary>
    Private ReadOnly PDF_Dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
    ''' <summary>
    ''' Set only when the constructor laid the intake times, so Dispose removes them only when this
    ''' instance added them.
    ''' </summary>
    Private ReadOnly Made_Intake_Times As Boolean

    Public Sub New()
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_All_Databases(Nothing)
        Main_Module.Common.Validate_Config_DB(False)   ' the main configuration (CFG_MGR 0): the reports' printer settings
        Made_Intake_Times = Lay_Intake_Times(Main_Module.Common, Main_Module.Common.Config_DataBase)
        Load_Config(False)
        ' Created up front because Directory.GetFiles throws on a missing folder, which would
        ' break the first listing in Printed_Text.
        Directory.CreateDirectory(PDF_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Made_Intake_Times Then Remove_Intake_Times(Main_Module.Common, Main_Module.Common.Config_DataBase)
    End Sub

    ''' <summary>Runs the pickup as Timer1 does, and returns the text of the PDF it printed.</summary>
    Private Function Print_And_Read(Request As String) As String
        ' Check_Print_Requests is the pickup itself. Afterward the request must be gone, which
        ' shows the pickup consumed it rather than only printing it.
        Print_And_Read = Printed_Text(AddressOf Check_Print_Requests)
        Assert.False(File.Exists(Request), "request file left in DataDir")
    End Function

    Private Function Printed_Text(Print As Action) As String
        ' A snapshot of the files already present, so a PDF left by an earlier test is never
        ' mistaken for this one.
        Dim Before As New HashSet(Of String)(Directory.GetFiles(PDF_Dir))
        Print()
        Dim PDF As String = Nothing
        ' cups-pdf writes the file as Ghostscript makes it: it is whole once it ends with %%EOF.
        For i As Integer = 1 To 240
            ' A file counts only if it is new and complete. Polling 240 times at 500 ms gives the
            ' printer up to 120 seconds.
            PDF = Directory.GetFiles(PDF_Dir, "*.pdf").FirstOrDefault(Function(F) Not Before.Contains(F) AndAlso File.ReadAllText(F).TrimEnd.EndsWith("%%EOF"))
            If PDF IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        ' A null here means no complete PDF appeared within the two minutes.
        Assert.NotNull(PDF)
        ' "-layout" keeps the report's columns on one line, which lets the \s+ patterns in the QOH
        ' test match a row. The "-" sends the text to standard output.
        Dim P As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & PDF & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Printed_Text = P.StandardOutput.ReadToEnd
        ' Output is read to the end before waiting, so a full pipe buffer cannot block pdftotext
        ' while the test waits on it.
        P.WaitForExit()
    End Function

    <Fact>
    Public Sub QOH_Request_Prints_The_Quantities_Still_Due()
        Dim Request As String = Global.Common.SQL_Cls.DataDir & "\DSPREPRINT.TXT"
        ' The request is encrypted as a whole. Its second line, "T QOH", picks the report; then
        ' come a name|timestamp line and one line per medication.
        File.WriteAllText(Request, Cmn_NonSQL.AES_Encrypt(F_Text & vbCrLf & "T QOH" & vbCrLf & "IPR_TEST.DAT|20261201120000" & vbCrLf & String.Join(vbCrLf, M_Texts)))
        Dim Text As String = Print_And_Read(Request)
        Assert.Contains("Quantity On-Hand Report", Text)
        Assert.Contains("QUILLBY, MARTA", Text)
        ' Twice a day for 28 days: 56 due from the first morning, 55 from the first bedtime; once
        ' a day: 28 from the first bedtime.
        Assert.Matches("OXYCODONE 5MG\s+Morning\s+56\s+54", Text)
        Assert.Matches("BedTime\s+55\s+53", Text)
        Assert.Matches("BedTime\s+28\s+27", Text)
        ' A QOH request must print only its own report, not the calendar.
        Assert.DoesNotContain("Calendar", Text)
    End Sub

    <Fact>
    Public Sub CSMDR_Request_Prints_The_Patients_Controlled_Medications()
        Dim Request As String = Global.Common.SQL_Cls.DataDir & "\DSPREPRINT.TXT"
        ' The same request as the QOH test except for its report line, "T CSMDR".
        File.WriteAllText(Request, Cmn_NonSQL.AES_Encrypt(F_Text & vbCrLf & "T CSMDR" & vbCrLf & "IPR_TEST.DAT|20261201120000" & vbCrLf & String.Join(vbCrLf, M_Texts)))
        Dim Text As String = Print_And_Read(Request)
        Assert.Contains("CENTRALLY STORED MEDICATION AND DESTRUCTION RECORD", Text)
        Assert.Contains("MARTA QUILLBY", Text)
        Assert.Contains("OXYCODONE 5MG", Text)
        Assert.Contains("LORAZEPAM 1MG", Text)
    End Sub
    <Fact>
    Public Sub MVR_Request_Of_Common_Generator_Prints_The_Pack_Medications()
        Dim Stamp As String = "2026-12-01 10:00:00"
        ' The history row keyed by Stamp. MVR_File_Generate_New finds the patient's data by this
        ' stamp.
        Hist("INSERT INTO HISTORY (CALL_TSTMP, NAME, LABEL_TYPE, F_LINE) VALUES (@T, 'QUILLBY, MARTA', 'MAR', @L)", Stamp, F_Text)
        ' The upper bound is inclusive, so two medications give three rows: SEQ 0 holds the F line
        ' and SEQ 1 and 2 hold M_Texts(0) and M_Texts(1).
        For Seq As Integer = 0 To M_Texts.Length
            Hist("INSERT INTO HIST_SOFTFILE (CALL_TSTAMP, SEQ, LINE) VALUES (@T, " & Seq & ", @L)", Stamp, If(Seq = 0, F_Text, M_Texts(Seq - 1)))
        Next
        Try
            Dim Request As String = Global.Common.SQL_Cls.DataDir & "\ZENTAZA_MVR.TXT"
            ' Generating the MVR file is expected to leave ZENTAZA_MVR.TXT in DataDir, where
            ' Print_And_Read picks it up.
            Main_Module.Common.MVR_File_Generate_New(New List(Of String) From {Stamp}, Config, Main_Module.Common.History_DataBase, Nothing, "ALL")
            Dim Text As String = Print_And_Read(Request)
            Assert.Contains("Medication Verification Record", Text)
            Assert.Contains("QUILLBY, MARTA", Text)
            Assert.Contains("OXYCODONE 5MG", Text)
            ' The range spans 28 days from the start date, the count that follows that date in the
            ' patient line.
            Assert.Contains("2026-Dec-01 to 2026-Dec-28", Text)
        Finally
            ' Cleanup runs even when an assertion fails. Only @T matters in these deletes, so the
            ' line argument is empty.
            Hist("DELETE FROM HISTORY WHERE CALL_TSTMP = @T", Stamp, "")
            Hist("DELETE FROM HIST_SOFTFILE WHERE CALL_TSTAMP = @T", Stamp, "")
        End Try
    End Sub

    <Fact>
    Public Sub Calendar_Request_Prints_Due_Patients_By_Date()
        Dim Request As String = Global.Common.SQL_Cls.DataDir & "\DSPCALENDAR.TXT"
        ' The first line holds two flags; the next test flips both to get a page per facility.
        ' Each following line is surname|given|note|date|facility|number|text.
        File.WriteAllText(Request, Cmn_NonSQL.AES_Encrypt("True|False" & vbCrLf &
            "QUILLBY|MARTA|Call the family first|2026-12-20|Elm Court|17|Blister pack" & vbCrLf &
            "ABERNATHY|COLE||2026-12-22|Elm Court|18|"))
        Dim Text As String = Print_And_Read(Request)
        Assert.Contains("Zentaza Patient Profile Calendar", Text)
        Assert.Contains("QUILLBY, MARTA", Text)
        Assert.Contains("Call the family first", Text)
        Assert.Contains("ABERNATHY, COLE", Text)
        ' The expected heading is formatted under the same culture the report runs in, so the
        ' check does not depend on one locale.
        Assert.Contains(Format(#12/22/2026#, "dddd, MMM dd yyyy"), Text)
    End Sub

    <Fact>
    Public Sub Calendar_Page_Per_Facility_Starts_With_The_First_Facilitys_Entries()
        Dim Request As String = Global.Common.SQL_Cls.DataDir & "\DSPCALENDAR.TXT"
        File.WriteAllText(Request, Cmn_NonSQL.AES_Encrypt("False|True" & vbCrLf &
            "QUILLBY|MARTA||2026-12-20|Birch Manor|17|" & vbCrLf &
            "ABERNATHY|COLE||2026-12-22|Cedar House|18|"))
        ' pdftotext ends each page with a form feed, so splitting on it yields one string per
        ' page.
        Dim Pages As String() = Print_And_Read(Request).Split(ChrW(12))
        Assert.Contains("Facility : Birch Manor", Pages(0))
        Assert.Contains("QUILLBY, MARTA", Pages(0))
        Assert.Contains("Facility : Cedar House", Pages(1))
        Assert.Contains("ABERNATHY, COLE", Pages(1))
    End Sub

    <Fact>
    Public Sub Conversion_Warnings_Print_Their_Messages()
        ' This grid is what the conversion warnings report prints from. Clearing it first keeps
        ' rows from other uses out of the PDF.
        Dim Grid As DataGridView = Zentaza.My.MyProject.Forms.Conversion_Zentaza_Error_Dlg.DataGridView2
        Grid.Rows.Clear()
        Grid.Rows.Add("1", "2", "Unknown NDC 00406055262 for OXYCODONE 5MG", "NDC")
        ' No request file is involved, so the report is printed directly and Printed_Text is used
        ' without the pickup.
        Dim Text As String = Printed_Text(Sub() Print_Report("ERR", False, ""))
        Assert.Contains("Conversion Warnings", Text)
        Assert.Contains("Unknown NDC 00406055262 for OXYCODONE 5MG", Text)
    End Sub

    Private Shared Function Hist(Text As String, Stamp As String, Line As String) As Integer
        Dim Conn As MySqlConnection = Nothing
        Assert.True(Main_Module.Common.OpenConnection2(Conn, Main_Module.Common.History_DataBase, True, False))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = Text
            Cmd.Parameters.AddWithValue("@T", Stamp)
            Cmd.Parameters.AddWithValue("@L", Line)
            Hist = Cmd.ExecuteNonQuery()
        End Using
        Conn.Close()
    End Function
End Class
