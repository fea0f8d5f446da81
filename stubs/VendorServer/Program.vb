' Stand-in for the vendor's servers that the COM file client pritaNex.FileClient talks to (outside
' services that can't be had here). Listens on loopback, on the stats port (51489) and the key port
' (53622), speaking the wire form of stubs/pritaNex/FileClient.vb: 4-byte big-endian length + bytes;
' first the client's SecurityMode as text, answered by a 4-byte code (0 = accepted; sessions that
' are not in password mode 1 are rejected with code 1); then one reply per message.
' Messages are those Common's Non_SQL builds (Return_Stats_Msg / Return_Key_Response, "##" fields)
' and the replies are read by Return_Stats_Response / Return_Key_Response:
'  - key port: licence-key requests (any task but the ones below) are always refused; EULA and BAA
'    acceptances are stored and acknowledged; REFRESHDB_* and REFRESH_PHOTOS get the records of
'    files/drug_data.txt and files/pill_photos.txt that are newer than the date sent.
'  - stats port: VERSION* gets the newest version held in files/patches/ and files/support_userids.txt;
'    PATCH / PATCH_PATCHER get the files of files/patches/<sender's version>/; everything else
'    (stats, errors, configuration, installation info ...) is stored and acknowledged.
' Folder: VENDOR_DIR (default: the first argument, else ./vendor) with store/ and files/ below it.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Const Stats_Port As Integer = 51489
    Const Key_Port As Integer = 53622
    Private Store_Dir As String
    Private Files_Dir As String
    Private Stored_Count As Integer = 0

    Sub Main(ByVal args() As String)
        Dim root As String = Environment.GetEnvironmentVariable("VENDOR_DIR")
        If String.IsNullOrEmpty(root) Then root = If(args.Length > 0, args(0), "vendor")
        Store_Dir = Path.Combine(root, "store")
        Files_Dir = Path.Combine(root, "files")
        Directory.CreateDirectory(Store_Dir)
        Directory.CreateDirectory(Files_Dir)
        Dim stats As New TcpListener(IPAddress.Loopback, Stats_Port)
        Dim keys As New TcpListener(IPAddress.Loopback, Key_Port)
        stats.Start()
        keys.Start()
        Console.WriteLine("vendor server on 127.0.0.1:" & Stats_Port & " and :" & Key_Port & ", folder " & Path.GetFullPath(root))
        Start_Thread(Sub() Accept_Loop(keys, AddressOf Answer_Key))
        Accept_Loop(stats, AddressOf Answer_Stats)
    End Sub

    Private Sub Start_Thread(ByVal work As ThreadStart)
        Dim t As New Thread(work)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Accept_Loop(ByVal listener As TcpListener, ByVal answer As Func(Of String, String))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Start_Thread(Sub() Serve(client, answer))
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient, ByVal answer As Func(Of String, String))
        Try
            Using client
                Dim s As NetworkStream = client.GetStream()
                Dim hello() As Byte = Read_Frame(s)
                If hello Is Nothing Then Return
                Dim code As Integer = If(Encoding.ASCII.GetString(hello).Trim = "1", 0, 1)
                Write_Frame(s, New Byte() {0, 0, 0, CByte(code)})
                If code <> 0 Then Return
                Do
                    Dim msg() As Byte = Read_Frame(s)
                    If msg Is Nothing Then Exit Do
                    Dim text As String = Encoding.UTF8.GetString(msg)
                    Dim reply As String = answer(text)
                    Console.WriteLine(Now.ToString("s") & " " & Split(text, "##")(0) & " -> " & reply.Length & " chars")
                    Write_Frame(s, Encoding.UTF8.GetBytes(reply))
                Loop
            End Using
        Catch ex As Exception
            Console.WriteLine(Now.ToString("s") & " session ended: " & ex.Message)
        End Try
    End Sub

#Region "Key port"
    Private Function Answer_Key(ByVal msg As String) As String
        Dim f() As String = Split(msg, "##")
        If f.Length < 10 Then Return Key_Reply("", "", "", "", "", "", False, "I", "", "Invalid Request", "", "")
        ' Task, In_Key, Parameters, Valid, Status, Return_Key, Return_Msg sit at the same places in
        ' every layout; the 10-field layouts carry Pharm_ID first, the longer ones Pharm_Name.
        Dim task As String = f(0), params As String = f(5)
        Dim name As String, cpu As String, id As String
        If f.Length >= 11 Then
            name = f(1) : cpu = f(2) : id = f(3)
        Else
            id = f(1) : name = f(2) : cpu = f(3)
        End If
        Dim version As String = If(f.Length >= 11, f(10), "")
        Dim phone As String = If(f.Length >= 12, f(11), "")
        Select Case True
            Case task = "EULA" Or task = "BAA"
                Dim saved As String = Store(task, msg)
                Return Key_Reply(task, name, cpu, id, f(4), params, True, "A", "", "Stored as " & saved, version, phone)
            Case task.StartsWith("REFRESHDB")
                Dim rows As String = Newer_Records("drug_data.txt", 11, params)
                Return Key_Reply(task, name, cpu, id, f(4), params, True, "A", rows, "", version, phone)
            Case task = "REFRESH_PHOTOS"
                Dim rows As String = Newer_Records("pill_photos.txt", 2, params)
                Return Key_Reply(task, name, cpu, id, f(4), params, True, "A", rows, "", version, phone)
            Case Else
                ' Licence keys are never issued here.
                Return Key_Reply(task, name, cpu, id, f(4), params, False, "R", "", "Key request refused", version, phone)
        End Select
    End Function

    ''' <summary>The 12-field layout that Return_Key_Response reads.</summary>
    Private Function Key_Reply(ByVal task As String, ByVal name As String, ByVal cpu As String, ByVal id As String, ByVal inKey As String,
                               ByVal params As String, ByVal valid As Boolean, ByVal status As String, ByVal returnKey As String,
                               ByVal returnMsg As String, ByVal version As String, ByVal phone As String) As String
        Return String.Join("##", New String() {task, name, cpu, id, inKey, params, valid.ToString, status, returnKey, returnMsg, version, phone})
    End Function

    ''' <summary>
    ''' The lines of a served file whose "|" field at dateField is later than since, joined by "^^"
    ''' with a closing "^^" (the reader takes a Return_Key without "^^" for "nothing new").
    ''' </summary>
    Private Function Newer_Records(ByVal fileName As String, ByVal dateField As Integer, ByVal since As String) As String
        Dim file As String = Path.Combine(Files_Dir, fileName)
        If Not IO.File.Exists(file) Then Return ""
        Dim rows As New StringBuilder
        For Each line As String In IO.File.ReadAllLines(file)
            Dim cols() As String = Split(line, "|")
            If cols.Length > dateField AndAlso String.CompareOrdinal(cols(dateField).Trim, since.Trim) > 0 Then
                rows.Append(line).Append("^^")
            End If
        Next
        Return rows.ToString
    End Function
#End Region

#Region "Stats port"
    Private Function Answer_Stats(ByVal msg As String) As String
        ' Zentaza_Patcher's patcher sends its stats message in the SOAP envelope of the web service: the fields are in <Msg>
        If msg.Contains("<Msg>") Then msg = msg.Substring(msg.IndexOf("<Msg>") + 5).Split({"</Msg>"}, StringSplitOptions.None)(0)
        Dim f() As String = Split(msg, "##")
        ' Parameters may hold "##" of their own: the fields after them are found from the
        ' Processed_Ok / Status_Active pair followed by the version.
        Dim at As Integer = -1
        For i As Integer = f.Length - 3 To 1 Step -1
            If Is_Bool(f(i)) AndAlso Is_Bool(f(i + 1)) AndAlso Is_Version(f(i + 2)) Then at = i : Exit For
        Next
        If at < 0 Then Return Stats_Reply(f(0), "", False, "", "Invalid Request", "", "")
        Dim task As String = f(0)
        Dim params As String = String.Join("##", f, 1, at - 1)
        Dim version As String = f(at + 2)
        Dim name As String = If(f.Length > at + 4, f(at + 4), "")
        Dim phone As String = If(f.Length > at + 5, f(at + 5), "")
        If task.StartsWith("VERSION") Then
            Dim users As String = Served_Text("support_userids.txt")
            Return Stats_Reply(task, users, True, Newest_Version(version), "", name, phone)
        ElseIf task = "PATCH" Or task = "PATCH_PATCHER" Then
            Return Stats_Reply(task, Patch_List(version, task = "PATCH_PATCHER"), True, version, "", name, phone)
        Else
            Dim saved As String = Store(task, msg)
            Return Stats_Reply(task, "", True, version, "Stored as " & saved, name, phone)
        End If
    End Function

    ''' <summary>The 8-field layout that Return_Stats_Response reads.</summary>
    Private Function Stats_Reply(ByVal task As String, ByVal params As String, ByVal ok As Boolean, ByVal version As String,
                                 ByVal returnMsg As String, ByVal name As String, ByVal phone As String) As String
        Return String.Join("##", New String() {task, params, ok.ToString, "True", version, returnMsg, name, phone})
    End Function

    Private Function Is_Bool(ByVal s As String) As Boolean
        Return s.Equals("True", StringComparison.OrdinalIgnoreCase) Or s.Equals("False", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>A version as the threads send it: "11.0.0.0", or with the patch, "11.0.0.0 Rev.3".</summary>
    Private Function Is_Version(ByVal s As String) As Boolean
        Dim v As Version = Nothing
        Return Version.TryParse(s.Split(" "c)(0), v)
    End Function

    ''' <summary>The newest of the versions held (folders of files/patches), or the sender's own.</summary>
    Private Function Newest_Version(ByVal senders As String) As String
        Dim best As Version = Nothing
        Version.TryParse(senders, best)
        Dim dir As String = Path.Combine(Files_Dir, "patches")
        If Directory.Exists(dir) Then
            For Each d As String In Directory.GetDirectories(dir)
                Dim v As Version = Nothing
                If Version.TryParse(Path.GetFileName(d), v) AndAlso (best Is Nothing OrElse v > best) Then best = v
            Next
        End If
        Return If(best Is Nothing, senders, best.ToString)
    End Function

    ''' <summary>
    ''' "name;extension;patch version;size;application version" for each file held for the
    ''' sender's version, joined by "|"; the patch version is the file version's major part.
    ''' PATCH_PATCHER asks for the patcher alone.
    ''' </summary>
    Private Function Patch_List(ByVal version As String, ByVal patcherOnly As Boolean) As String
        Dim dir As String = Path.Combine(Files_Dir, "patches", version)
        If Not Directory.Exists(dir) Then Return ""
        Dim entries As New List(Of String)
        For Each file As String In Directory.GetFiles(dir)
            Dim name As String = Path.GetFileNameWithoutExtension(file)
            If patcherOnly AndAlso Not name.Equals("Zentaza_Patcher", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim major As Integer = 0
            Try
                major = FileVersionInfo.GetVersionInfo(file).FileMajorPart
            Catch ex As Exception
            End Try
            entries.Add(name & ";" & Path.GetExtension(file).TrimStart("."c) & ";" & major & ";" & New FileInfo(file).Length & ";" & version)
        Next
        Return String.Join("|", entries)
    End Function
#End Region

    Private Function Served_Text(ByVal fileName As String) As String
        Dim file As String = Path.Combine(Files_Dir, fileName)
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file).Trim, "")
    End Function

    ''' <summary>Keeps one message as a file under store/TASK/; returns its name.</summary>
    Private Function Store(ByVal task As String, ByVal msg As String) As String
        Dim safe As String = String.Join("_", task.Split(Path.GetInvalidFileNameChars()))
        If safe.Trim.Length = 0 Then safe = "_"
        Dim dir As String = Path.Combine(Store_Dir, safe)
        Directory.CreateDirectory(dir)
        Dim name As String = Now.ToString("yyyyMMdd-HHmmss-fff") & "-" & Interlocked.Increment(Stored_Count) & ".txt"
        IO.File.WriteAllText(Path.Combine(dir, name), msg)
        Return safe & "/" & name
    End Function

    Private Sub Write_Frame(ByVal s As NetworkStream, ByVal data() As Byte)
        Dim head() As Byte = {CByte((data.Length >> 24) And 255), CByte((data.Length >> 16) And 255), CByte((data.Length >> 8) And 255), CByte(data.Length And 255)}
        s.Write(head, 0, 4)
        s.Write(data, 0, data.Length)
    End Sub

    Private Function Read_Frame(ByVal s As NetworkStream) As Byte()
        Dim head() As Byte = Read_Exact(s, 4)
        If head Is Nothing Then Return Nothing
        Return Read_Exact(s, (CInt(head(0)) << 24) Or (CInt(head(1)) << 16) Or (CInt(head(2)) << 8) Or head(3))
    End Function

    Private Function Read_Exact(ByVal s As NetworkStream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = s.Read(buffer, done, count - done)
            If n <= 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function
End Module
