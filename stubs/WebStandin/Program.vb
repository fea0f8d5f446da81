' STAND-IN, not part of the suite. It stands in for the vendor's web endpoints, which can't be had
' here, on one loopback port (default 127.0.0.1:8088), reached as the HTTP proxy (http_proxy, which
' Mono's WebClient/HttpWebRequest honour; https goes through CONNECT and is answered with the
' stand-in certificate) or directly through the URL settings:
'  - the SOAP service at Config.Common.Zentaza_Service_URL (any POST carrying a <Msg>): stats, error
'    reports, installation info and the like are acknowledged and logged; EULA and BAA agreements are
'    recorded and accepted; REFRESH_PHOTOS / REFRESHDB_60 return the records of files/pill_photos.txt
'    ("ID|PHOTO|LAST_UPDT") and files/drug_data.txt (14-15 "|" fields, LAST_UPDT 12th) in the served
'    folder newer than the date asked for; PATCH (Zentaza_Patcher's Patch_WS/Service1.asmx) and PATCH_PATCHER
'    list the files under download/Patches/<version>/ as Name;Ext;FileMajor;Size;AppVer; VERSION*
'    answers the newest version held there and files/support_userids.txt. Every licence-key request
'    (KEY RESET or any other key task) is refused: this stand-in issues no key.
'  - the fixed download URLs (MASTER_DRUG.zip, MASTER_DRUG_PHOTOS.zip, download/Patches/..., installers,
'    change notes, Customization/...): files of the served folder, whatever the host, path matched
'    without regard to case; a missing file gives 404.
'  - Yandex.Translate (translate.yandex.net/api/v1.5/tr/translate): no translation is made; the reply
'    is the text itself marked with the target language, e.g. "[es] house".
' Usage: mono WebStandin.exe <port> <served folder> <log folder> [<certificate .pfx>]
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module Program
    Private Root As String
    Private LogDir As String
    Private Certificate_File As String = ""
    Private ReadOnly LogLock As New Object

    Sub Main(ByVal Args As String())
        Dim Port As Integer = CInt(Args(0))
        Root = Path.GetFullPath(Args(1))
        LogDir = Path.GetFullPath(Args(2))
        Directory.CreateDirectory(Root)
        Directory.CreateDirectory(LogDir)
        If Args.Length > 3 Then Certificate_File = Args(3)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("WebStandin on 127.0.0.1:" & Port & " serving " & Root)
        While True
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Dim Worker As New Thread(Sub() Serve(Client))
            Worker.IsBackground = True
            Worker.Start()
        End While
    End Sub

    Private Sub Serve(ByVal Client As TcpClient)
        Try
            Using Client
                Dim Net As Stream = Client.GetStream()
                Dim Request As HttpRequest = HttpRequest.Read(Net)
                If Request Is Nothing Then Return
                If Request.Method = "CONNECT" Then
                    Dim HostPort As String() = Request.Target.Split(":"c)
                    If Not File.Exists(Certificate_File) AndAlso HostPort(1) <> "80" Then
                        Reply(Net, 502, "text/plain", Encoding.ASCII.GetBytes("no certificate"))
                        Return
                    End If
                    Dim Ok As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Net.Write(Ok, 0, Ok.Length)
                    If HostPort(1) <> "80" Then
                        Dim Tls As New SslStream(Net, False)
                        Tls.AuthenticateAsServer(New X509Certificate2(Certificate_File, ""), False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                        Net = Tls
                    End If
                    Request = HttpRequest.Read(Net)
                    If Request Is Nothing Then Return
                    If Request.Host.Length = 0 Then Request.Host = HostPort(0)
                End If
                Answer(Net, Request)
                Net.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine("Connection error: " & ex.Message)
        End Try
    End Sub

    Private Sub Answer(ByVal Net As Stream, ByVal Request As HttpRequest)
        Dim Body As String = Encoding.UTF8.GetString(Request.Body)
        Console.WriteLine(Request.Method & " " & Request.Host & Request.Path)
        If Request.Method = "POST" AndAlso Body.Contains("<Msg>") Then
            Reply(Net, 200, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(Soap(Request.Path, Body)))
        ElseIf Request.Path.ToLower.StartsWith("/api/v1.5/tr/translate") Then
            Dim Query = System.Web.HttpUtility.ParseQueryString(Request.Query)
            Dim Lang As String = If(Query("lang"), "")
            Dim Target As String = Lang.Substring(Lang.IndexOf("-"c) + 1)
            Dim Xml As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf &
                "<Translation code=""200"" lang=""" & System.Security.SecurityElement.Escape(Lang) & """><text>" &
                System.Security.SecurityElement.Escape("[" & Target & "] " & If(Query("text"), "")) & "</text></Translation>"
            Reply(Net, 200, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(Xml))
        Else
            Dim Found As String = Find_File(Request.Path)
            If Found Is Nothing Then
                Reply(Net, 404, "text/plain", Encoding.ASCII.GetBytes("Not Found"))
            Else
                Reply_File(Net, Found, Request.Method = "HEAD")
            End If
        End If
    End Sub

#Region "SOAP"
    ''' <summary>
    ''' Reads the message as Non_SQL.Return_HTTP_*_Msg writes it ("&amp;" first, then "&lt;"/"&gt;")
    ''' and answers in the form Return_HTTP_*_Response reads.
    ''' </summary>
    Private Function Soap(ByVal Url_Path As String, ByVal Body As String) As String
        Dim Start As Integer = Body.IndexOf("<Msg>") + 5
        Dim Msg As String = Body.Substring(Start, Body.IndexOf("</Msg>", Start) - Start)
        Msg = Msg.Replace("&amp;", "&").Replace("&gt;", ">").Replace("&lt;", "<")
        Dim Fields As String() = Split(Msg, "##")
        Log(Url_Path & " " & Msg)
        If Body.Contains("<Key_Message") Then
            Return Envelope("Key_Message", "<Msg>" & Escape(Key_Answer(Fields)) & "</Msg>")
        End If
        Return Envelope("Zentaza_Message", Escape(Stats_Answer(Fields)))
    End Function

    Private Function Escape(ByVal Text As String) As String
        Return Text.Replace("<", "&lt;").Replace(">", "&gt;").Replace("&", "&amp;")
    End Function

    Private Function Envelope(ByVal Method As String, ByVal Result As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"">" &
            "<soap:Body><" & Method & "Response xmlns=""Zentaza_Server""><" & Method & "Result>" & Result &
            "</" & Method & "Result></" & Method & "Response></soap:Body></soap:Envelope>"
    End Function

    ''' <summary>
    ''' Stats message: Task, Parameters, Processed_Ok, Status_Active, Version, Return_Msg, Pharm_Name,
    ''' Pharm_Phone[|DEA]. The answer keeps the sender's fields and says Processed_Ok.
    ''' </summary>
    Private Function Stats_Answer(ByVal F As String()) As String
        If F.Length <> 8 Then Return String.Join("##", {"", "", "False", "True", "", "Invalid Message", "", ""})
        Dim Parameters As String = ""
        Dim Version As String = F(4)
        Select Case F(0).ToUpper
            Case "PATCH"
                Parameters = Patch_List(F(4), "")
            Case "PATCH_PATCHER"
                Parameters = Patch_List(F(4), "Zentaza_Patcher")
            Case Else
                If F(0).ToUpper.StartsWith("VERSION") Then
                    Dim Users As String = Find_File("/files/support_userids.txt")
                    If Users IsNot Nothing Then Parameters = File.ReadAllText(Users).Trim
                    Version = Newest_Version(F(4))
                End If
        End Select
        Return F(0) & "##" & Parameters & "##True##True##" & Version & "##Received##" & F(6) & "##" & F(7)
    End Function

    ''' <summary>
    ''' The newest version held (folders of download/Patches), or the sender's own.
    ''' </summary>
    Private Function Newest_Version(ByVal Senders As String) As String
        Dim Best As Version = Nothing
        Version.TryParse(Senders, Best)
        Dim Folder As String = Find_File("/download/Patches")
        If Folder IsNot Nothing AndAlso Directory.Exists(Folder) Then
            For Each Held As String In Directory.GetDirectories(Folder)
                Dim V As Version = Nothing
                If Version.TryParse(Path.GetFileName(Held), V) AndAlso (Best Is Nothing OrElse V > Best) Then Best = V
            Next
        End If
        Return If(Best Is Nothing, Senders, Best.ToString)
    End Function

    ''' <summary>
    ''' Name;Ext;FileMajor;Size;AppVer of each file under download/Patches/AppVer/, joined by "|".
    ''' </summary>
    Private Function Patch_List(ByVal App_Version As String, ByVal Only_Name As String) As String
        Dim Folder As String = Find_File("/download/Patches/" & App_Version)
        If Folder Is Nothing OrElse Not Directory.Exists(Folder) Then Return ""
        Dim Items As New List(Of String)
        For Each Patch As String In Directory.GetFiles(Folder)
            Dim Name As String = Path.GetFileNameWithoutExtension(Patch)
            If Only_Name.Length > 0 AndAlso Not Name.Equals(Only_Name, StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim Major As Integer = 0
            Try
                Major = FileVersionInfo.GetVersionInfo(Patch).FileMajorPart
            Catch
            End Try
            Items.Add(Name & ";" & Path.GetExtension(Patch).TrimStart("."c) & ";" & Major & ";" & New FileInfo(Patch).Length & ";" & App_Version)
        Next
        Return String.Join("|", Items)
    End Function

    ''' <summary>
    ''' Key message (12 fields): Task, Pharm_Name, CPU_Id, Pharm_ID, In_Key, Parameters, Valid_Call,
    ''' Key_Status, Return_Key, Return_Msg, Version, Pharm_Phone.
    ''' </summary>
    Private Function Key_Answer(ByVal F As String()) As String
        If F.Length <> 12 Then Return String.Join("##", {"", "", "", "", "", "", "False", "I", "", "Invalid Message", "", ""})
        Dim Valid As Boolean = True
        Dim Status As String = "A"
        Dim Return_Key As String = ""
        Dim Return_Msg As String
        Select Case F(0).ToUpper
            Case "EULA", "BAA"
                Return_Msg = F(0) & " recorded"
            Case "REFRESH_PHOTOS"
                Return_Key = Records_Since("files/pill_photos.txt", 2, F(5))
                Return_Msg = "Photos"
            Case "REFRESHDB_60"
                Return_Key = Records_Since("files/drug_data.txt", 11, F(5))
                Return_Msg = "Drugs"
            Case Else
                ' Licence keys: always refused.
                Valid = False
                Status = "I"
                Return_Msg = "Request refused"
        End Select
        Return F(0) & "##" & F(1) & "##" & F(2) & "##" & F(3) & "##" & F(4) & "##" & F(5) & "##" & Valid.ToString & "##" &
            Status & "##" & Return_Key & "##" & Return_Msg & "##" & F(10) & "##" & F(11)
    End Function

    ''' <summary>
    ''' Lines of a "|" file whose date field is later than Since, each ended by "^^".
    ''' </summary>
    Private Function Records_Since(ByVal Name As String, ByVal Date_Field As Integer, ByVal Since As String) As String
        Dim Data As String = Find_File("/" & Name)
        If Data Is Nothing Then Return ""
        Dim Since_Date As Date
        Dim Has_Since As Boolean = Date.TryParse(Since, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Since_Date)
        Dim Out As New StringBuilder
        For Each Line As String In File.ReadAllLines(Data)
            Dim Parts As String() = Line.Split("|"c)
            If Parts.Length <= Date_Field Then Continue For
            Dim Line_Date As Date
            Dim Newer As Boolean
            If Has_Since AndAlso Date.TryParse(Parts(Date_Field).Trim, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Line_Date) Then
                Newer = Line_Date > Since_Date
            Else
                Newer = String.CompareOrdinal(Parts(Date_Field).Trim, Since) > 0
            End If
            If Newer Then Out.Append(Line).Append("^^")
        Next
        Return Out.ToString
    End Function

    Private Sub Log(ByVal Text As String)
        SyncLock LogLock
            File.AppendAllText(Path.Combine(LogDir, "requests.log"), Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & Text.Replace(vbCr, " ").Replace(vbLf, " ") & vbLf)
        End SyncLock
    End Sub
#End Region

#Region "HTTP"
    ''' <summary>
    ''' The file under the served folder for a URL path, each part matched without regard to case.
    ''' </summary>
    Private Function Find_File(ByVal Url_Path As String) As String
        Dim Current As String = Root
        For Each Part As String In Uri.UnescapeDataString(Url_Path).Split("/"c)
            If Part.Length = 0 Then Continue For
            If Part = ".." OrElse Not Directory.Exists(Current) Then Return Nothing
            Dim Match As String = Nothing
            For Each Entry As String In Directory.GetFileSystemEntries(Current)
                If Path.GetFileName(Entry) = Part Then Match = Entry : Exit For
                If Match Is Nothing AndAlso Path.GetFileName(Entry).Equals(Part, StringComparison.OrdinalIgnoreCase) Then Match = Entry
            Next
            If Match Is Nothing Then Return Nothing
            Current = Match
        Next
        If Current = Root Then Return Nothing
        Return Current
    End Function

    Private Sub Reply(ByVal Net As Stream, ByVal Status As Integer, ByVal Content_Type As String, ByVal Content As Byte())
        Write_Head(Net, Status, Content_Type, Content.Length)
        Net.Write(Content, 0, Content.Length)
    End Sub

    Private Sub Reply_File(ByVal Net As Stream, ByVal File_Path As String, ByVal Head_Only As Boolean)
        If Directory.Exists(File_Path) Then
            Reply(Net, 403, "text/plain", Encoding.ASCII.GetBytes("Forbidden"))
            Return
        End If
        Using Source As New FileStream(File_Path, FileMode.Open, FileAccess.Read, FileShare.Read)
            Write_Head(Net, 200, "application/octet-stream", Source.Length)
            If Not Head_Only Then Source.CopyTo(Net)
        End Using
    End Sub

    Private Sub Write_Head(ByVal Net As Stream, ByVal Status As Integer, ByVal Content_Type As String, ByVal Length As Long)
        Dim Reason As String = If(Status = 200, "OK", If(Status = 404, "Not Found", "Error"))
        Dim Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & " " & Reason & vbCrLf &
            "Content-Type: " & Content_Type & vbCrLf & "Content-Length: " & Length & vbCrLf &
            "Connection: close" & vbCrLf & vbCrLf)
        Net.Write(Head, 0, Head.Length)
    End Sub
#End Region
End Module

''' <summary>
''' One HTTP/1.1 request: request line, headers, and a body sent with Content-Length or chunked.
''' </summary>
Public Class HttpRequest
    Public Method As String
    Public Target As String
    Public Host As String = ""
    Public Path As String
    Public Query As String = ""
    Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Body As Byte() = New Byte() {}

    Public Shared Function Read(ByVal Net As Stream) As HttpRequest
        Dim First As String = Read_Line(Net)
        If String.IsNullOrEmpty(First) Then Return Nothing
        Dim Parts As String() = First.Split(" "c)
        Dim Request As New HttpRequest With {.Method = Parts(0).ToUpper, .Target = Parts(1)}
        Dim Line As String = Read_Line(Net)
        While Not String.IsNullOrEmpty(Line)
            Dim Colon As Integer = Line.IndexOf(":"c)
            If Colon > 0 Then Request.Headers(Line.Substring(0, Colon).Trim) = Line.Substring(Colon + 1).Trim
            Line = Read_Line(Net)
        End While
        Dim Url As String = Request.Target
        If Url.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse Url.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Dim Absolute As New Uri(Url)
            Request.Host = Absolute.Host
            Url = Absolute.PathAndQuery
        ElseIf Request.Headers.ContainsKey("Host") Then
            Request.Host = Request.Headers("Host").Split(":"c)(0)
        End If
        Dim Mark As Integer = Url.IndexOf("?"c)
        If Mark >= 0 Then
            Request.Query = Url.Substring(Mark + 1)
            Url = Url.Substring(0, Mark)
        End If
        Request.Path = Url
        If Request.Headers.ContainsKey("Expect") AndAlso Request.Headers("Expect").ToLower.Contains("100-continue") Then
            Dim Go_On As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Net.Write(Go_On, 0, Go_On.Length)
        End If
        If Request.Headers.ContainsKey("Content-Length") Then
            Request.Body = Read_Bytes(Net, CInt(Request.Headers("Content-Length")))
        ElseIf Request.Headers.ContainsKey("Transfer-Encoding") AndAlso Request.Headers("Transfer-Encoding").ToLower.Contains("chunked") Then
            Dim All As New MemoryStream
            Dim Size As Integer = Convert.ToInt32(Read_Line(Net).Split(";"c)(0).Trim, 16)
            While Size > 0
                Dim Chunk As Byte() = Read_Bytes(Net, Size)
                All.Write(Chunk, 0, Chunk.Length)
                Read_Line(Net)
                Size = Convert.ToInt32(Read_Line(Net).Split(";"c)(0).Trim, 16)
            End While
            Read_Line(Net)
            Request.Body = All.ToArray
        End If
        Return Request
    End Function

    Private Shared Function Read_Line(ByVal Net As Stream) As String
        Dim Line As New MemoryStream
        Dim B As Integer = Net.ReadByte()
        While B >= 0 AndAlso B <> 10
            If B <> 13 Then Line.WriteByte(CByte(B))
            B = Net.ReadByte()
        End While
        If B < 0 AndAlso Line.Length = 0 Then Return Nothing
        Return Encoding.UTF8.GetString(Line.ToArray)
    End Function

    Private Shared Function Read_Bytes(ByVal Net As Stream, ByVal Count As Integer) As Byte()
        Dim Data(Count - 1) As Byte
        Dim Done As Integer = 0
        While Done < Count
            Dim N As Integer = Net.Read(Data, Done, Count - Done)
            If N <= 0 Then Exit While
            Done += N
        End While
        Return Data
    End Function
End Class
