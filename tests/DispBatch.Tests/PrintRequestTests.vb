Imports System.IO
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module

''' <summary>
''' The print requests DispBatch picks up from DataDir: each comes out of the default printer
''' (cups-pdf of scripts/env.sh, ~/PDF) with the patient's data, and the request file is gone.
''' </summary>
Public Class PrintRequestTests

    Private Const F_Text As String = "FPR_TEST_1,QUILLBY,MARTA,,1941/03/02,12 ELM ST.,,SPRINGVALE,CA,90001,,2026-12-01,28,EN,,Elm Court,,,,F,,,,,,,"
    Private Shared ReadOnly M_Texts As String() = {
        "M7001,OXYCODONE 5MG,TAB,WHITE ROUND,56,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,00406055262,2,1,Mallinckrodt,,,,,,,,,,,,,,28,,,,,,,,,,,",
        "M7002,LORAZEPAM 1MG,TAB,WHITE ROUND,28,Take 1 tablet by mouth at bedtime.,DR. PELLWOOD,0;0;0;1.0,00591024001,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"}
    Private ReadOnly PDF_Dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Public Sub New()
        If Not Basic_Config_Loaded Then Load_Config(False)
        Directory.CreateDirectory(PDF_Dir)
    End Sub

    ''' <summary>Runs the pickup as Timer1 does, and returns the text of the PDF it printed.</summary>
    Private Function Print_And_Read(Request As String) As String
        Dim Before As New HashSet(Of String)(Directory.GetFiles(PDF_Dir))
        Check_Print_Requests()
        Assert.False(File.Exists(Request), "request file left in DataDir")
        Dim PDF As String = Nothing
        For i As Integer = 1 To 60
            PDF = Directory.GetFiles(PDF_Dir, "*.pdf").FirstOrDefault(Function(F) Not Before.Contains(F) AndAlso New FileInfo(F).Length > 0)
            If PDF IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(PDF)
        Threading.Thread.Sleep(1000)
        Dim P As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & PDF & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Text As String = P.StandardOutput.ReadToEnd
        P.WaitForExit()
        Return Text
    End Function

    <Fact>
    Public Sub CSMDR_Request_Prints_The_Patients_Controlled_Medications()
        Dim Request As String = Global.Common.SQL_Cls.DataDir & "\DSPREPRINT.TXT"
        File.WriteAllText(Request, Cmn_NonSQL.AES_Encrypt(F_Text & vbCrLf & "T CSMDR" & vbCrLf & "IPR_TEST.DAT|20261201120000" & vbCrLf & String.Join(vbCrLf, M_Texts)))
        Dim Text As String = Print_And_Read(Request)
        Assert.Contains("CENTRALLY STORED MEDICATION AND DESTRUCTION RECORD", Text)
        Assert.Contains("MARTA QUILLBY", Text)
        Assert.Contains("OXYCODONE 5MG", Text)
        Assert.Contains("LORAZEPAM 1MG", Text)
    End Sub
End Class
