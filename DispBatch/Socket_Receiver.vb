' Listens for TCP connections and turns any message containing REFRESH into a request by setting
' Main_Module.Refresh_Myself. StartListening_Socket resolves the host, starts the TcpListener and
' launches a BackgroundWorker whose DoWork loop accepts clients and hands each to its own thread
' running HandleClient_Socket. Stop_Listener_Socket is shared between these: it starts True, the
' worker clears it once listening, and StopListening_Socket sets it again before stopping the
' listener. Dispose stops listening only if that flag shows it is active.
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Public Class Socket_Receiver
    Implements IDisposable          ' this is to prevent the socker front end dotnet timYout server objects not exiting
    Public Listener_Socket As TcpListener
    Private WithEvents Bgw_Thread_Socket As BackgroundWorker
    Private ipAddress As System.Net.IPEndPoint
    Private client_Socket As System.Net.Sockets.TcpClient
    Private clientThread_Socket As Thread
    Private Stop_Listener_Socket As Boolean = True     ' this tells us when we should stop listening
    Private disposedValue As Boolean ' To detect redundant Dispose calls

    ''' <summary>
    ''' Runs on the worker thread; if the listener cannot start, the flag stays True and the accept
    ''' loop is skipped.
    ''' </summary>
    Public Sub BackGround_Listener_Socket() Handles Bgw_Thread_Socket.DoWork
        Try
            Listener_Socket.Start()
            Thread.Sleep(200)
            Stop_Listener_Socket = False
        Catch ex As Exception
            Stop_Listener_Socket = True
            Listener_Socket = Nothing
            Threading.Thread.Sleep(200)
        End Try
        Try
            While Not Stop_Listener_Socket
                ' AcceptTcpClient blocks; stopping the listener makes it throw, which ends the
                ' loop through the outer Catch.
                client_Socket = Listener_Socket.AcceptTcpClient
                ' Each client gets its own thread, so one slow sender does not hold up accepting
                ' the next.
                clientThread_Socket = New Thread(New ParameterizedThreadStart(AddressOf HandleClient_Socket))
                clientThread_Socket.Start(client_Socket)
            End While
        Catch ex As Exception
        End Try
    End Sub
    Public Function StartListening_Socket(ip As String, Port As Integer) As Boolean
        Try     ' starts a listening thread
            ' The host name or address is resolved through DNS and only the first address returned
            ' is bound.
            Dim hostip As System.Net.IPAddress = System.Net.Dns.GetHostEntry(ip).AddressList(0)
            ipAddress = New System.Net.IPEndPoint(hostip, Port)
            ' An existing listener is reused, keeping the endpoint it was created with.
            If Listener_Socket Is Nothing Then Listener_Socket = New TcpListener(ipAddress)
            Listener_Socket.Start()
            Bgw_Thread_Socket = New BackgroundWorker
            Bgw_Thread_Socket.WorkerSupportsCancellation = True
            Bgw_Thread_Socket.RunWorkerAsync()
        Catch ex As Exception
            Listener_Socket = Nothing
            Return False
        End Try
        Return True         ' we have managed to start a socket
    End Function
    Public Sub StopListening_Socket()
        Try
            Stop_Listener_Socket = True
            Thread.Sleep(200)
            Listener_Socket.Stop()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub HandleClient_Socket(client As Object)
        Dim tcpClient As TcpClient = CType(client, TcpClient)
        Dim networkStream As NetworkStream = tcpClient.GetStream()
        ' VB array bounds are upper indexes, so this buffer holds ReceiveBufferSize + 1 bytes,
        ' e.g. 8193 for 8192.
        Dim message(tcpClient.ReceiveBufferSize) As Byte
        Dim bytesRead As Integer
        Dim data As String = ""
        Try
            ' Keeps reading only while more data is already buffered, decoding each chunk as
            ' ASCII, so the message is whatever has arrived by then.
            Do
                bytesRead = networkStream.Read(message, 0, message.Length)
                data = data + Encoding.ASCII.GetString(message, 0, bytesRead)
            Loop While networkStream.DataAvailable
            If data IsNot Nothing Then
                ' The match is a substring test, so REFRESH anywhere in the text sets the flag.
                If data.Contains("REFRESH") Then Main_Module.Refresh_Myself = True
            End If
            tcpClient.Close()
        Catch ex As Exception
            tcpClient.Close()
        End Try
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Stops the listener only when the accept loop has marked it active.
                If Stop_Listener_Socket = False Then StopListening_Socket()
                Listener_Socket = Nothing
                If Bgw_Thread_Socket IsNot Nothing Then Bgw_Thread_Socket.Dispose()
                client_Socket = Nothing
                clientThread_Socket = Nothing
            End If
            Me.disposedValue = True
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
