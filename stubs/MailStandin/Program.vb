' STAND-IN, not part of the suite. It stands in for the mail server the suite sends through
' (System.Net.Mail.SmtpClient to smtp.gmail.com on Port_eMail with EnableSsl, i.e. STARTTLS), which
' can't be had here. It listens on loopback (default 127.0.0.1:587; the host name reaches it through
' the host table), offers STARTTLS with the stand-in certificate and AUTH LOGIN/PLAIN, takes any
' login (it has no accounts to check), delivers nothing, and writes each message it accepts to the
' mail folder as <time>-<n>.eml: the envelope (login, sender, recipients) as X-Standin-* lines, then
' the message exactly as received.
' Usage: mono MailStandin.exe <port> <mail folder> <certificate .pfx>
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

''' <summary>
''' Accepts each loopback connection and serves it on its own background thread, so sessions run
''' side by side; the only shared value they change is the message counter, which is bumped with
''' Interlocked. Serve keeps one session's state. Once TLS is on, the EHLO reply offers AUTH instead
''' of STARTTLS. MAIL and RSET clear the envelope. Any exception ends just that connection, with a
''' console line. Each message is written under a .part name and then renamed, so the folder never
''' shows it half written.
''' </summary>
Module Program
    Private Mail_Dir As String
    Private Certificate_File As String
    Private Count As Integer

    Sub Main(ByVal Args As String())
        Dim Port As Integer = CInt(Args(0))
        Mail_Dir = Path.GetFullPath(Args(1))
        Directory.CreateDirectory(Mail_Dir)
        Certificate_File = Args(2)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("MailStandin on 127.0.0.1:" & Port & " writing to " & Mail_Dir)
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
                Dim Secure As Boolean = False
                Dim User As String = ""
                Dim From As String = ""
                Dim Rcpt As New List(Of String)
                Send(Net, "220 smtp stand-in ESMTP ready")
                While True
                    Dim Line As String = Read_Line(Net)
                    If Line Is Nothing Then Return
                    Dim Verb As String = Line.Split(" "c)(0).ToUpper
                    Select Case Verb
                        Case "EHLO", "HELO"
                            If Secure Then
                                Send(Net, "250-smtp stand-in" & vbCrLf & "250-AUTH LOGIN PLAIN" & vbCrLf & "250 8BITMIME")
                            Else
                                Send(Net, "250-smtp stand-in" & vbCrLf & "250-STARTTLS" & vbCrLf & "250 8BITMIME")
                            End If
                        Case "STARTTLS"
                            Send(Net, "220 Ready to start TLS")
                            Dim Tls As New SslStream(Net, False)
                            Tls.AuthenticateAsServer(New X509Certificate2(Certificate_File, ""), False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                            Net = Tls
                            Secure = True
                        Case "AUTH"
                            Dim Parts As String() = Line.Split(" "c)
                            If Parts(1).ToUpper = "PLAIN" Then
                                Dim Plain As String = If(Parts.Length > 2, Parts(2), "")
                                If Plain.Length = 0 Then
                                    Send(Net, "334 ")
                                    Plain = Read_Line(Net)
                                End If
                                User = Encoding.UTF8.GetString(Convert.FromBase64String(Plain)).Split(ChrW(0))(1)
                            Else
                                Send(Net, "334 VXNlcm5hbWU6")
                                User = Encoding.UTF8.GetString(Convert.FromBase64String(Read_Line(Net)))
                                Send(Net, "334 UGFzc3dvcmQ6")
                                Read_Line(Net)
                            End If
                            Send(Net, "235 Authentication accepted")
                        ' MAIL and RCPT are taken here before any AUTH, unlike Gmail, which
                        ' refuses to relay until the client has logged in.
                        Case "MAIL"
                            From = Line.Substring(Line.IndexOf(":"c) + 1).Trim
                            Rcpt.Clear()
                            Send(Net, "250 OK")
                        Case "RCPT"
                            Rcpt.Add(Line.Substring(Line.IndexOf(":"c) + 1).Trim)
                            Send(Net, "250 OK")
                        Case "DATA"
                            Send(Net, "354 End data with <CR><LF>.<CR><LF>")
                            Dim Message As New StringBuilder
                            Message.Append("X-Standin-Auth-User: " & User & vbCrLf)
                            Message.Append("X-Standin-Mail-From: " & From & vbCrLf)
                            Message.Append("X-Standin-Rcpt-To: " & String.Join(", ", Rcpt) & vbCrLf)
                            Dim Data As String = Read_Line(Net)
                            While Data IsNot Nothing AndAlso Data <> "."
                                If Data.StartsWith("..") Then Data = Data.Substring(1)
                                Message.Append(Data & vbCrLf)
                                Data = Read_Line(Net)
                            End While
                            Dim Name As String = Format(Now, "yyyyMMdd-HHmmss-fff") & "-" & Interlocked.Increment(Count) & ".eml"
                            File.WriteAllText(Path.Combine(Mail_Dir, Name & ".part"), Message.ToString)
                            File.Move(Path.Combine(Mail_Dir, Name & ".part"), Path.Combine(Mail_Dir, Name))
                            Console.WriteLine("Mail from " & From & " to " & String.Join(", ", Rcpt) & ": " & Name)
                            Send(Net, "250 OK queued as " & Name)
                        Case "RSET"
                            From = "" : Rcpt.Clear()
                            Send(Net, "250 OK")
                        Case "NOOP"
                            Send(Net, "250 OK")
                        Case "QUIT"
                            Send(Net, "221 Bye")
                            Return
                        Case Else
                            Send(Net, "502 Command not implemented")
                    End Select
                End While
            End Using
        Catch ex As Exception
            Console.WriteLine("Connection error: " & ex.Message)
        End Try
    End Sub

    Private Sub Send(ByVal Net As Stream, ByVal Text As String)
        Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Text & vbCrLf)
        Net.Write(Bytes, 0, Bytes.Length)
        Net.Flush()
    End Sub

    Private Function Read_Line(ByVal Net As Stream) As String
        Dim Line As New MemoryStream
        Dim B As Integer = Net.ReadByte()
        While B >= 0 AndAlso B <> 10
            If B <> 13 Then Line.WriteByte(CByte(B))
            B = Net.ReadByte()
        End While
        If B < 0 AndAlso Line.Length = 0 Then Return Nothing
        Return Encoding.UTF8.GetString(Line.ToArray)
    End Function
End Module
