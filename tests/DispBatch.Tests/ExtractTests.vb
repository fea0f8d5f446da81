Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' The manual extract (menu row 15) as a user runs it: each translator's sample extract from
''' Samples/ (made from the translator's field layout, one malformed line each) is the configured
''' extract file, Timer1 converts it; the conversion errors and the import review are answered
''' as they open. Patients the import adds are removed again (their names start with "ZZTEST").
''' </summary>
Public Class ExtractTests
    Implements IDisposable

    Private Shared ReadOnly Samples As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "Samples"))
    Private ReadOnly Saved_Config As Global.Common.Non_SQL.Config_Struc
    ''' <summary>The meds the review listed for its selected patient when it opened.</summary>
    Private Shared Review_Meds As Integer

    Public Sub New()
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_All_Databases(Nothing)
        Load_Config(False)
        Saved_Config = Config
        If Timer1 Is Nothing Then Timer1 = New Timer
        Import_Run_In_DB.Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Config = Saved_Config
        Import_Run_In_DB.Checked = False
        Delete_Test_Patients()
        ' The converted file and the translators' work files.
        For Each Work As String In {"ZENTAZA_CONVERTED.DAT", "PACMED_Clean.DAT", "PhServ_Sorted.DAT", "PhServ_Out.DAT", "PRISM_SORTED.DAT"}
            File.Delete(Path.Combine(Global.Common.SQL_Cls.DataDir, Work))
        Next
    End Sub

    Private Shared Function Sql(Text As String) As Object
        Return Run_Sql(Main_Module.Common, "ZENTAZASA", Text)
    End Function

    Private Shared Sub Delete_Test_Patients()
        ' Their NEXTPILL rows too: with PATIENT empty the next run hands out the same IDNO again.
        Sql("DELETE FROM NEXTPILL WHERE IDNO IN (SELECT IDNO FROM PATIENT WHERE LASTNAME LIKE 'ZZTEST%')")
        Sql("DELETE FROM MEDS WHERE IDNO IN (SELECT IDNO FROM PATIENT WHERE LASTNAME LIKE 'ZZTEST%')")
        Sql("DELETE FROM PATIENT WHERE LASTNAME LIKE 'ZZTEST%'")
    End Sub

    ''' <summary>
    ''' Sets the interface and the fixed extract file, clicks Manual Extract File and lets Timer1
    ''' run; returns the conversion errors shown. The review, when it opens, is run with OK.
    ''' </summary>
    Private Shared Function Run_Extract(Interface_Name As String, Sample As String) As List(Of String)
        Dim Shown As New List(Of String)
        Config.Common.Interface_Name = Interface_Name
        Config.Common.Extract_Manual_Pick = ""
        Config.Common.ExtractFileName = Path.Combine(Samples, Sample)
        Zentaza.My.MyProject.Forms.Menu_Dialog.ManualPrintItem_Click()
        Assert.Equal(1, Event_Count)
        Dim Tm As New Timer With {.Interval = 300}
        ' A form is answered once its Load is done (a tick may come in a DoEvents of the Load); a
        ' tick that throws stops Mono's timer for good, so what it throws is shown instead.
        Dim Loaded As Reflection.PropertyInfo = GetType(Form).GetProperty("IsLoaded", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        AddHandler Tm.Tick, Sub()
                                Try
                                    For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(O) CBool(Loaded.GetValue(O))).ToList
                                        If TypeOf F Is Conversion_Error_Dlg Then
                                            For Each R As DataGridViewRow In CType(F, Conversion_Error_Dlg).DataGridView2.Rows
                                                Shown.Add(CStr(R.Cells(0).Value))
                                            Next
                                            F.Close()
                                        ElseIf F.GetType.Name = "MessageBoxForm" Then
                                            Shown.Add(CStr(F.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(F)))
                                            F.Close()
                                        ElseIf TypeOf F Is Import_A AndAlso F.Visible Then
                                            With CType(F, Import_A)
                                                If .OK_Button.Visible Then
                                                    Review_Meds = .Meds_DGV.RowCount + .Other_Meds_DGV.RowCount
                                                    .OK_Button.PerformClick()
                                                Else
                                                    .Close_Button.PerformClick()
                                                End If
                                            End With
                                        End If
                                    Next
                                Catch ex As Exception
                                    Shown.Add("Answering the forms failed: " & ex.ToString)
                                End Try
                            End Sub
        Tm.Start()
        Extract_Module.Timer1_Tick(Timer1, EventArgs.Empty)
        Tm.Stop()
        Return Shown
    End Function

    Private Shared Sub Assert_Converted(Patient As String, ParamArray Drugs As String())
        Assert.StartsWith("P", SoftFile(0))
        Assert.Contains(SoftFile, Function(L) L.StartsWith("F") And L.ToUpper.Contains(Patient))
        For Each D As String In Drugs
            Assert.Contains(SoftFile, Function(L) L.StartsWith("M") And L.ToUpper.Contains(D))
        Next
    End Sub

    ''' <summary>
    ''' Each file translator: its sample converts to a P line, the patient's F line and an M line
    ''' per medication; the sample with one malformed line added shows that line's error.
    ''' </summary>
    <Theory>
    <InlineData("Enterprise Rx", "McKesson_Order1.dat", "ZZTEST, JANE", "ASPIRIN", "METFORMIN", "20260105~0800", "20260X05~0800", "DateTime Format invalid")>
    <InlineData("Prism", "Prism_Extract.dat", "ZZTESTPRI, PAUL", "SIMVASTATIN", "METOPROLOL", "~00093715310~", "~123~", "Invalid NDC : 123")>
    <InlineData("Prism", "Prism_Extract.dat", "ZZTESTPRI, PAUL", "SIMVASTATIN", "METOPROLOL", "ZZTESTPRI, PAUL~", "~", "Patient Name is empty")>
    <InlineData("PioneerRx", "Pioneer_20260105.DAT", "ZZTESTPIO, LINDA", "LEVOTHYROXINE", "WARFARIN", "~20260105~", "~2026X105~", "Time Format is invalid")>
    <InlineData("Pharmaserv", "pacmed_order1.dat", "ZZTESTPHS, MARK", "00093101901", "00904201359", "01/05/2026", "13/45/2026", "Invalid Date and Time")>
    <InlineData("Axys", "Axys_Extract.txt", "ZZTESTAXY", "LOSARTAN", "OMEPRAZOLE", "|20260105|", "|2026X105|", "Time Format is invalid")>
    <InlineData("PacMed Generic with NDC", "PacMed_Order.drg", "ZZTESTPAC, HENRY", "GABAPENTIN", "SERTRALINE", "~20260105~", "~2026X105~", "Date Format is invalid")>
    <InlineData("PharmacyRx", "FAC1.2026", "ZZTESTPRX, NORA", "00093101901", "00904201359", "01052026", "13452026", "Date Format is Invalid")>
    <InlineData("Liberty", "Liberty_Zentaza.txt", "ZZTESTLIB,ROSA", "ATORVASTATIN", "FUROSEMIDE", Nothing, Nothing, Nothing)>
    <InlineData("RxGenesys", "ZENTAZA_RxGenesys.dat", "ZZTESTGEN,OMAR", "AMLODIPINE 5MG,TAB,", "AMLODIPINE", Nothing, Nothing, Nothing)>
    Public Sub Translator_Converts_Sample_And_Shows_Malformed_Line(Interface_Name As String, Sample As String, Patient As String, Drug1 As String, Drug2 As String,
                                                                   Good As String, Bad As String, Expected_Error As String)
        Assert.Empty(Run_Extract(Interface_Name, Sample))
        Assert_Converted(Patient, Drug1, Drug2)
        Assert.True(File.Exists(Global.Common.SQL_Cls.DataDir & "\ZENTAZA_CONVERTED.DAT"))
        If Bad Is Nothing Then Exit Sub

        Dim Lines As List(Of String) = File.ReadAllLines(Path.Combine(Samples, Sample)).ToList
        Lines.Add(Lines(0).Replace(Good, Bad))
        Dim Malformed As String = Path.Combine(Path.GetTempPath(), Sample)
        File.WriteAllLines(Malformed, Lines)
        Try
            Assert.Contains(Run_Extract(Interface_Name, Malformed), Function(M) M.StartsWith(Expected_Error))
        Finally
            File.Delete(Malformed)
        End Try
    End Sub

    ''' <summary>
    ''' MicroMerchant's extract is the whole text AES-encrypted (ECB, base64) with the key and IV
    ''' the code holds (placeholders); its dated doses become intake codes, and an as-needed dose
    ''' keeps its fraction.
    ''' </summary>
    <Theory>
    <InlineData("2026-01-05@08:00^1;2026-01-06@08:00^1", ",1;0;0;0,")>
    <InlineData("1@PRN0.5", ",PRN0.5,")>
    Public Sub MicroMerchant_Decrypts_And_Converts_Doses(Doses As String, Intake As String)
        Dim Extract As String = Path.Combine(Path.GetTempPath(), "MicroMerchant.dat")
        Using Aes As New Security.Cryptography.AesManaged With {.Mode = Security.Cryptography.CipherMode.ECB, .Padding = Security.Cryptography.PaddingMode.PKCS7}
            Dim Plain As Byte() = Text.Encoding.UTF8.GetBytes(File.ReadAllText(Path.Combine(Samples, "MicroMerchant_Plain.txt")).Replace("2026-01-05@08:00^1;2026-01-06@08:00^1", Doses))
            Dim Enc As Byte() = Aes.CreateEncryptor(Text.Encoding.UTF8.GetBytes("YOUR_16_BYTE_KEY"), Text.Encoding.ASCII.GetBytes("YOUR_16_BYTE_IV_")).TransformFinalBlock(Plain, 0, Plain.Length)
            File.WriteAllText(Extract, Convert.ToBase64String(Enc))
        End Using
        Try
            Assert.Empty(Run_Extract("MicroMerchant", Extract))
            Assert_Converted("ZZTESTMM,ANNA", "LISINOPRIL")
            Assert.Contains(SoftFile, Function(L) L.StartsWith("MRX400,") And L.Contains(Intake & "00093111101,"))
        Finally
            File.Delete(Extract)
        End Try
    End Sub

    ''' <summary>An Axys location with a comma keeps the patient's facility in its own field.</summary>
    <Fact>
    Public Sub Axys_Location_With_Comma_Keeps_The_Facility()
        Dim Extract As String = Path.Combine(Path.GetTempPath(), "Axys_Location.txt")
        File.WriteAllLines(Extract, File.ReadAllLines(Path.Combine(Samples, "Axys_Extract.txt")).Select(Function(L) L.Replace("|W1|", "|W1, ROOM 12|")))
        Try
            Assert.Empty(Run_Extract("Axys", Extract))
            Dim F_Line As Global.Common.Non_SQL.F_Line_Struc = Main_Module.Common.Read_F_Line(SoftFile.First(Function(L) L.StartsWith("F")).Substring(1), False, 7)
            Assert.Equal("FAC1", F_Line.Facility)
        Finally
            File.Delete(Extract)
        End Try
    End Sub

    ''' <summary>
    ''' A sample with one line edited to a form the translator reads converts whole: a Prism dose time
    ''' in 12-hour form ("8:00 PM") does not stop the sort, and a PacMed as-needed medication (bag
    ''' type P) with a quantity of 0 is written.
    ''' </summary>
    <Theory>
    <InlineData("Prism", "Prism_Extract.dat", 0, "~20260105~2000~", "~20260105~8:00 PM~", "ZZTESTPRI, PAUL", "SIMVASTATIN", "METOPROLOL")>
    <InlineData("PacMed Generic with NDC", "PacMed_Order.drg", 1, "~2000~1~DR SMITH~RX1101~~TAKE ONE TABLET~20260104~~~~M~", "~2000~0~DR SMITH~RX1101~~TAKE ONE TABLET~20260104~~~~P~", "ZZTESTPAC, HENRY", "GABAPENTIN", "SERTRALINE")>
    Public Sub Edited_Sample_Line_Converts(Interface_Name As String, Sample As String, Line_No As Integer, Old_Text As String, New_Text As String,
                                           Patient As String, Drug1 As String, Drug2 As String)
        Dim Extract As String = Path.Combine(Path.GetTempPath(), Sample)
        Dim Lines As String() = File.ReadAllLines(Path.Combine(Samples, Sample))
        Lines(Line_No) = Lines(Line_No).Replace(Old_Text, New_Text)
        File.WriteAllLines(Extract, Lines)
        Try
            Assert.Empty(Run_Extract(Interface_Name, Extract))
            Assert_Converted(Patient, Drug1, Drug2)
        Finally
            File.Delete(Extract)
        End Try
    End Sub

    ''' <summary>
    ''' With "Import Next Run in Database" on, the review imports the converted patient and meds
    ''' into PATIENT and MEDS, and the toggle is off again. The next run with one med gone from the
    ''' extract replaces the patient and deletes that med from the profile.
    ''' </summary>
    <Fact>
    Public Sub Import_Review_Inserts_Then_Replaces_And_Deletes()
        Import_Run_In_DB.Checked = True
        Assert.Empty(Run_Extract("Enterprise Rx", "McKesson_Order1.dat"))
        Assert.False(Import_Run_In_DB.Checked)
        Assert.Equal(2, Review_Meds)
        Dim IDNO As Integer = CInt(Sql("SELECT IDNO FROM PATIENT WHERE LASTNAME = 'ZZTEST' AND FIRSTNAME = 'JANE'"))
        Assert.Equal("NEW", Patient_Import_List(0).Action)
        Assert.Equal("SUCCESS", Patient_Import_List(0).Result)
        Assert.Equal(2L, CLng(Sql("SELECT COUNT(*) FROM MEDS WHERE IDNO = " & IDNO & " AND NAME IN ('ASPIRIN CA', 'METFORMIN CA')")))

        Dim One_Med As String = Path.Combine(Path.GetTempPath(), "McKesson_One.dat")
        File.WriteAllLines(One_Med, File.ReadAllLines(Path.Combine(Samples, "McKesson_Order1.dat")).Where(Function(L) L.Contains("ASPIRIN")))
        Try
            Import_Run_In_DB.Checked = True
            Run_Extract("Enterprise Rx", One_Med)
        Finally
            File.Delete(One_Med)
        End Try
        Assert.Equal("REPLACE", Patient_Import_List(0).Action)
        Assert.Equal(2, Review_Meds)   ' the med in the file and the one missing from it
        Assert.Contains(Patient_Import_List(0).Meds, Function(M) M.Not_In_File And M.Action = "DELETE" And M.Result = "SUCCESS")
        Assert.Contains(Patient_Import_List(0).Meds, Function(M) M.Action = "REPLACE" And M.Result = "SUCCESS")
        Assert.Equal("ASPIRIN CA", CStr(Sql("SELECT GROUP_CONCAT(NAME) FROM MEDS WHERE IDNO = " & IDNO)))
    End Sub

    ''' <summary>A "REFRESH" message to the socket receiver sets Refresh_Myself (loopback).</summary>
    <Fact>
    Public Sub Socket_Receiver_Refresh_Sets_Refresh_Myself()
        Refresh_Myself = False
        Dim Free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Free.Start() : Dim Port As Integer = CType(Free.LocalEndpoint, Net.IPEndPoint).Port : Free.Stop()
        Using Receiver As New Socket_Receiver
            Assert.True(Receiver.StartListening_Socket("127.0.0.1", Port))
            ' The listener starts on the receiver's worker: connect once it listens.
            Dim Until As Date = Now.AddSeconds(60)
            Do Until CBool(GetType(Net.Sockets.TcpListener).GetProperty("Active", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Receiver.Listener_Socket)) OrElse Now > Until
                Threading.Thread.Sleep(100)
            Loop
            Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
                Dim Msg As Byte() = Text.Encoding.ASCII.GetBytes("REFRESH")
                Client.GetStream.Write(Msg, 0, Msg.Length)
            End Using
            Until = Now.AddSeconds(60)
            Do Until Refresh_Myself Or Now > Until
                Threading.Thread.Sleep(100)
            Loop
        End Using
        Assert.True(Refresh_Myself)
        Refresh_Myself = False
    End Sub

    ''' <summary>
    ''' Pioneer_HL7's client handler prints the message it reads and answers "OK" (run on a
    ''' loopback connection). A framed message (0x0B ... 0x1C 0x0D) whose second part comes in a
    ''' later segment, half a second after the first, is read to its end.
    ''' </summary>
    <Theory>
    <InlineData("MSH|^~\&|PIONEER|", "")>
    <InlineData(Chr(11) & "MSH|^~\&|PIONEER|" & vbCr, "PID|1||4711||ZZTESTPIO^LINDA" & vbCr & Chr(28) & vbCr)>
    Public Sub Pioneer_HL7_Prints_Message_And_Answers_OK(First_Part As String, Second_Part As String)
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        Dim Out As New StringWriter, Std_Out As TextWriter = Console.Out
        Console.SetOut(Out)
        Try
            Using Client As New Net.Sockets.TcpClient("127.0.0.1", CType(Listener.LocalEndpoint, Net.IPEndPoint).Port)
                Dim Server_Side As Net.Sockets.TcpClient = Listener.AcceptTcpClient
                Dim Msg As Byte() = Text.Encoding.ASCII.GetBytes(First_Part)
                Client.GetStream.Write(Msg, 0, Msg.Length)
                Threading.Thread.Sleep(200)
                Dim Rest As New Threading.Thread(Sub()
                                                     Threading.Thread.Sleep(500)
                                                     Dim Bytes As Byte() = Text.Encoding.ASCII.GetBytes(Second_Part)
                                                     Client.GetStream.Write(Bytes, 0, Bytes.Length)
                                                 End Sub)
                Rest.Start()
                Dim HL7 As New Pioneer_HL7
                GetType(Pioneer_HL7).GetMethod("HandleClientComm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(HL7, {Server_Side})
                Rest.Join()
                Dim Reply(1) As Byte
                Client.GetStream.Read(Reply, 0, 2)
                Assert.Equal("OK", Text.Encoding.ASCII.GetString(Reply))
            End Using
        Finally
            Console.SetOut(Std_Out)
            Listener.Stop()
        End Try
        Assert.Contains("You received the following message : " & First_Part & Second_Part, Out.ToString)
    End Sub
End Class
