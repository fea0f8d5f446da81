Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.ComponentModel
Imports System.Management
Imports Common

Public Class Pioneer_HL7
  Implements IDisposable

  Private serverSocket As TcpListener
  Private ipHostInfo As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
  Private localIpV4 As IPAddress
  Friend WithEvents Thread As BackgroundWorker
  Friend WithEvents Thread_Srv As BackgroundWorker
  Private listenThread As Threading.Thread

  Event Test_Comm_Event(ByVal PC_Name As String, ByVal IP As String)

  Sub Start_Listener()
    ' IsConnected refreshes ipHostInfo, so it must run before GetLocalIP reads the address list.
    If IsConnected() Then localIpV4 = getLocalIP()
    If localIpV4 IsNot Nothing Then
      listenThread = New Threading.Thread(AddressOf ListenForClients)
      listenThread.Start()
    Else
      ' The host lookup failed or found no 192.* address, so no listener thread is started (its
      ' TcpListener on no address would throw on that thread and end the program).
      Dispose()
    End If
  End Sub

  Private Function GetLocalIP() As IPAddress

    For Each ipAddress As IPAddress In ipHostInfo.AddressList
      ' Only IPv4 addresses whose text begins with "192" qualify, e.g. 192.168.1.20. The first
      ' match wins, and Nothing is returned when none match.
      If (ipAddress.AddressFamily = AddressFamily.InterNetwork) AndAlso (ipAddress.ToString().Substring(0, 3) = "192") Then
        Return ipAddress
      End If
    Next
    Return Nothing
  End Function

  Private Function IsConnected() As Boolean
    Try
      ipHostInfo = Dns.GetHostEntry(Dns.GetHostName())
    Catch ex As Exception
      Return False
    End Try

    Return True

  End Function

  Private Sub ListenForClients()

    ' Binds only the chosen local address on the fixed port 4445.
    serverSocket = New TcpListener(localIpV4, 4445)
    serverSocket.Start()

    While True

      Dim tcpClient As TcpClient = serverSocket.AcceptTcpClient()
      ' Each client gets its own thread, so a slow sender does not hold up the next accept.
      Dim listenThread As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf HandleClientComm))
      listenThread.Start(tcpClient)
      ' The 200 ms pause limits accepts to about five per second.
      Threading.Thread.Sleep(200)

    End While

  End Sub

  Private Sub HandleClientComm(client As Object)

    Dim tcpClient As TcpClient = CType(client, TcpClient)
    Dim clientStream As NetworkStream = tcpClient.GetStream()

    ' An upper bound of 1024 gives 1025 bytes per read.
    Dim bytes_2_Rcv(1024) As Byte
    Dim i As Integer = 0
    Dim data As New StringBuilder

    Dim UtfString As String
    Dim UtfBytes As Byte()

    Try

      If (clientStream.CanRead) Then

        Do

          ' Reading goes on while bytes are buffered and, for a framed message (start block 0x0B),
          ' until its end block 0x1C has come or the peer closes. Non-ASCII bytes decode as '?'.
          i = clientStream.Read(bytes_2_Rcv, 0, bytes_2_Rcv.Length)
          data.AppendFormat("{0}", Encoding.ASCII.GetString(bytes_2_Rcv, 0, i))

        Loop While clientStream.DataAvailable OrElse (i > 0 AndAlso data.Chars(0) = Chr(11) AndAlso data.ToString.IndexOf(Chr(28)) < 0)

        Console.WriteLine("You received the following message : " & data.ToString())

      Else
        Console.WriteLine("Sorry.  You cannot read from this NetworkStream.")
      End If


      ' The two-byte "OK" reply is sent even when the stream was not readable.
      UtfString = "OK"
      UtfBytes = System.Text.Encoding.UTF8.GetBytes(UtfString)

      clientStream.Write(UtfBytes, 0, UtfBytes.Length)
      clientStream.Flush()

    Catch ex As Exception
      Log_Server_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, "", ex.Message)
      tcpClient.Close()
    End Try

    tcpClient.Close()

  End Sub

  ''' <summary>
  ''' Appends one five-line entry. Any failure while logging is swallowed, so callers never see it.
  ''' </summary>
  Sub Log_Server_Error(Fnct As String, SQL As String, Msg As String)
    Try

      Dim myWriter As New System.IO.StreamWriter(SQL_Cls.DataDir & "\EMAR_SERVER_ERROR.TXT", True)
      myWriter.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss"))
      myWriter.WriteLine("Function : " & Fnct)
      myWriter.WriteLine("SQL : " & SQL)
      myWriter.WriteLine("Error Message : " & Msg)
      myWriter.WriteLine(" - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -")
      myWriter.Close()
      myWriter.Dispose()

    Catch ex As Exception

    End Try

  End Sub

#Region "IDisposable Support"
  Private disposedValue As Boolean = False ' Pour détecter les appels redondants.

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    ' The flag makes repeated Dispose calls release the workers only once.
    If Not Me.disposedValue Then
      If disposing Then
        If Thread IsNot Nothing Then
          Thread.Dispose()
        End If
        If Thread_Srv IsNot Nothing Then
          Thread_Srv.Dispose()
        End If
      End If

    End If
    Me.disposedValue = True
  End Sub

  ' Ce code a été ajouté pour implémenter correctement le modèle supprimable.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(disposing As Boolean).
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class
