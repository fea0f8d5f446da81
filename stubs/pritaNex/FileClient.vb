' Stand-in for the COM file-transfer client pritaNex.FileClient (a vendor component that can't be
' had here). Only the members the suite calls: a real TCP session to the vendor server stand-in
' (stubs/VendorServer) that carries binary messages both ways and raises the type library's events.
' Wire form (both stand-ins): every message is a 4-byte big-endian length and its bytes. The client
' opens with a message holding its SecurityMode as text; the server answers with a 4-byte code,
' 0 = session accepted, anything else = rejected with that code. SecretKey is kept as set; frames
' travel as they are, on loopback.
Imports System.Net.Sockets
Imports System.Threading

''' <summary>Security mode of a session; smPassword is the vendor's AES password mode (1).</summary>
Public Enum ESecurityMode
    smNone = 0
    smPassword = 1
End Enum

''' <summary>Constant names of the older callers for the same modes.</summary>
Public NotInheritable Class DefineBS
    Public Const ENCRYPT_AES As Integer = ESecurityMode.smPassword
End Class

''' <summary>State of the session; callers compare SessionState with 2 (open).</summary>
Public Enum ESessionState
    ssClosed = 0
    ssOpening = 1
    ssOpen = 2
    ssClosing = 3
End Enum

Public Class FileClient
    Public Event OnSessionOpen As IFileClientEvents_OnSessionOpenEventHandler
    Public Event OnSessionRejected As IFileClientEvents_OnSessionRejectedEventHandler
    Public Event OnSessionClosed As IFileClientEvents_OnSessionClosedEventHandler
    Public Event OnBinaryMessage As IFileClientEvents_OnBinaryMessageEventHandler

    Public Property SecurityMode As ESecurityMode = ESecurityMode.smNone
    Public Property SecretKey As String = ""

    Private m_State As Integer = ESessionState.ssClosed
    Private m_Client As TcpClient
    Private m_Stream As NetworkStream
    Private ReadOnly m_Lock As New Object

    Public ReadOnly Property SessionState As ESessionState
        Get
            Return CType(m_State, ESessionState)
        End Get
    End Property

    ''' <summary>
    ''' Starts opening a session and returns at once; OnSessionOpen or OnSessionRejected(aCode)
    ''' follows from another thread. aUser and aPassword are taken as the component takes them.
    ''' </summary>
    Public Sub OpenSession(ByVal aHost As String, ByVal aPort As Integer, ByVal aUser As String, ByVal aPassword As String)
        If Interlocked.CompareExchange(m_State, ESessionState.ssOpening, ESessionState.ssClosed) <> ESessionState.ssClosed Then Return
        Dim t As New Thread(Sub() Run_Session(aHost, aPort))
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Run_Session(ByVal aHost As String, ByVal aPort As Integer)
        Dim code As Integer
        Try
            Dim client As New TcpClient
            client.Connect(aHost, aPort)
            SyncLock m_Lock
                m_Client = client
                m_Stream = client.GetStream()
            End SyncLock
            Write_Frame(System.Text.Encoding.ASCII.GetBytes(CInt(SecurityMode).ToString))
            Dim answer() As Byte = Read_Frame()
            If answer Is Nothing OrElse answer.Length <> 4 Then
                code = -1
            Else
                code = (CInt(answer(0)) << 24) Or (CInt(answer(1)) << 16) Or (CInt(answer(2)) << 8) Or answer(3)
            End If
        Catch ex As SocketException
            code = ex.ErrorCode
        Catch ex As Exception
            code = -1
        End Try
        If code <> 0 Then
            Drop_Connection()
            m_State = ESessionState.ssClosed
            RaiseEvent OnSessionRejected(code)
            Return
        End If
        ' A CloseSession while the session was opening wins.
        If Interlocked.CompareExchange(m_State, ESessionState.ssOpen, ESessionState.ssOpening) <> ESessionState.ssOpening Then
            Drop_Connection()
            Return
        End If
        RaiseEvent OnSessionOpen()
        Dim closeCode As Integer = 0
        Try
            Do
                Dim msg() As Byte = Read_Frame()
                If msg Is Nothing Then Exit Do
                Dim aValue As Object = msg
                RaiseEvent OnBinaryMessage(aValue)
            Loop While m_State = ESessionState.ssOpen
        Catch ex As Exception
            closeCode = -1
        End Try
        ' The session ended from the far side (or the line broke) while still open here.
        If Interlocked.CompareExchange(m_State, ESessionState.ssClosing, ESessionState.ssOpen) = ESessionState.ssOpen Then
            Drop_Connection()
            m_State = ESessionState.ssClosed
            RaiseEvent OnSessionClosed(closeCode)
        End If
    End Sub

    ''' <summary>Sends one message; False when no session is open or the write fails.</summary>
    Public Function SendBinaryMessage(ByVal aValue As Object) As Boolean
        If m_State <> ESessionState.ssOpen Then Return False
        Try
            Write_Frame(CType(aValue, Byte()))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub CloseSession()
        Dim was As Integer = Interlocked.Exchange(m_State, ESessionState.ssClosing)
        Drop_Connection()
        m_State = ESessionState.ssClosed
        If was = ESessionState.ssOpen Then RaiseEvent OnSessionClosed(0)
    End Sub

    Private Sub Drop_Connection()
        SyncLock m_Lock
            If m_Client IsNot Nothing Then m_Client.Close()
            m_Client = Nothing
            m_Stream = Nothing
        End SyncLock
    End Sub

    Private Sub Write_Frame(ByVal data() As Byte)
        Dim head() As Byte = {CByte((data.Length >> 24) And 255), CByte((data.Length >> 16) And 255), CByte((data.Length >> 8) And 255), CByte(data.Length And 255)}
        SyncLock m_Lock
            m_Stream.Write(head, 0, 4)
            m_Stream.Write(data, 0, data.Length)
        End SyncLock
    End Sub

    ''' <summary>Reads one message; Nothing when the far side has closed.</summary>
    Private Function Read_Frame() As Byte()
        Dim s As NetworkStream = m_Stream
        If s Is Nothing Then Return Nothing
        Dim head() As Byte = Read_Exact(s, 4)
        If head Is Nothing Then Return Nothing
        Dim length As Integer = (CInt(head(0)) << 24) Or (CInt(head(1)) << 16) Or (CInt(head(2)) << 8) Or head(3)
        Return Read_Exact(s, length)
    End Function

    Private Shared Function Read_Exact(ByVal s As NetworkStream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = s.Read(buffer, done, count - done)
            If n <= 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function
End Class
