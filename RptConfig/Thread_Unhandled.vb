' Reports an unhandled error to a remote server, first choosing between an HTTP POST and a binary
' socket session. Send_Unhandled loads the common config, packs the error details into Xmit_Stats
' and starts one of two BackgroundWorkers. The web worker posts the message and finishes in the
' async callback Unhandled_Completed. A WebException there falls back to the socket worker unless
' "S" is disabled. The socket worker opens a session, sends when it opens, and stops on a reply or
' rejection. Messages gathered in Unhandled_Events are written out by Cleanup, which most end
' points reach through Dispose.
Imports System.Net
Imports System.ComponentModel
Imports pritaNex
Imports System.Text
Imports System.IO

Public Class Thread_Unhandled
    Implements IDisposable
    ''' <summary>
    ''' Runs the HTTP send. Because RunWorkerAsync throws while a worker is busy, each instance is
    ''' meant to drive a single report.
    ''' </summary>
    Friend WithEvents Thread_Web As New BackgroundWorker
    Dim Config As Common.Non_SQL.Config_Struc

    ''' <summary>
    ''' Filled once by Send_Unhandled and read by both the HTTP and socket paths, so both send the
    ''' same report.
    ''' </summary>
    Dim Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Dim disposed As Boolean = False
    ''' <summary>
    ''' Passed as the state object to BeginGetResponse. The callback never reads it.
    ''' </summary>
    Dim AsyncState As Object
    Dim Request As HttpWebRequest
    Dim Response As HttpWebResponse
    Dim DataStream As Stream
    Dim Reader As StreamReader
    Public Event Thread_Completed()
    Const ThreadName As String = "Unhandled"
    Friend WithEvents Thread_Socket As New BackgroundWorker
    Private WithEvents Stats_Client As New FileClient
    Public BigSpeed As New Common.BigSpeed
    ''' <summary>
    ''' Status lines for this report. Cleanup writes them to Server_Requests.log only when debugging
    ''' is on or some method is disabled.
    ''' </summary>
    Private Unhandled_Events As New List(Of String)


    Public Sub Unhandled_Completed(ByVal Result As IAsyncResult)
        Try
            ' EndGetResponse throws a WebException for HTTP error statuses. The catch below closes
            ' the response carried by that exception.
            Response = DirectCast(Request.EndGetResponse(Result), HttpWebResponse)

            DataStream = Response.GetResponseStream
            Reader = New StreamReader(DataStream)
            Dim responseFromServer As String = Reader.ReadToEnd
            DataStream.Close()
            Reader.Close()
            Response.Close()
            ' Aborting after the body has been read releases the connection, since KeepAlive is
            ' off.
            Request.Abort()
            RaiseEvent Thread_Completed()
            Unhandled_Events.Add("Successfully Sent Unhandled Data to Server " & Config.Common.Comm_Method)
        Catch ex As Exception
            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then DirectCast(ex, WebException).Response.Close()
            If Response IsNot Nothing Then Response.Close()
            Log_Unhandled("Error :" & ex.Message)
            Unhandled_Events.Add("Error sending Unhandled Data to Server " & Config.Common.Comm_Method & " : " & ex.Message)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Config.Common.Comm_Method, ex.Message)
        End Try
        ' Runs on success and on failure, so Cleanup always flushes the status lines for the HTTP
        ' path.
        Me.Dispose()
    End Sub
    Public Sub Do_Work_Web_Unhandled() Handles Thread_Web.DoWork
        Try


            Dim Req_String As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(Req_String)


            ' Request is kept in a field so that Unhandled_Completed can call EndGetResponse on
            ' the same object.
            Request = DirectCast(WebRequest.Create(Config.Common.Zentaza_Service_URL), HttpWebRequest)
            Request.ContentType = "text/xml; charset=utf-8"
            ' This is the UTF-8 byte count, not the character count, so multibyte characters in
            ' the report are sized correctly.
            Request.ContentLength = byteArray.Length
            Request.Method = "POST"
            ' 60000 ms is 60 s. In .NET, HttpWebRequest.Timeout governs only synchronous calls, so
            ' it does not bound BeginGetResponse.
            Request.Timeout = 60000
            Request.KeepAlive = False
            DataStream = Request.GetRequestStream()
            DataStream.Write(byteArray, 0, byteArray.Length)
            DataStream.Close()
            ' Returns at once and the worker finishes. Completion then runs on a thread-pool
            ' callback.
            Request.BeginGetResponse(AddressOf Unhandled_Completed, AsyncState)
        Catch ex As WebException
            Common.Save_Local_Web_Exception(ThreadName, System.Reflection.MethodBase.GetCurrentMethod().Name, ex, Config.Common.Zentaza_Service_URL)
            Unhandled_Events.Add("Error sending Unhandled Data to Server " & Config.Common.Comm_Method & " : " & ex.Message)

            ' Contains is a substring test, so any "S" anywhere in the disabled list blocks the
            ' socket fallback.
            If Not Config.Common.Comm_Method_Disabled.Contains("S") Then
                Unhandled_Events.Add(" Trying Socket .........")
                Thread_Socket.RunWorkerAsync()
            End If
        Catch ex As Exception
            Log_Unhandled("Error :" & ex.Message)
            Unhandled_Events.Add("Error sending Unhandled Data to Server " & Config.Common.Comm_Method & " : " & ex.Message)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Config.Common.Comm_Method, ex.Message)
        End Try
    End Sub
    Sub Run_Unhandled_Thread_Socket() Handles Thread_Socket.DoWork
        ' An empty Parameters means there is nothing to send, so the instance disposes without
        ' opening a session.
        If Xmit_Stats.Parameters.Trim.Length > 0 Then
            Try
                ' The stats session targets this machine when the local services are running,
                ' otherwise a fixed remote host.
                If Cmn_NonSQL.Services_Running Then
                    BigSpeed.open_stats_Session(Stats_Client, My.Computer.Name)
                Else
                    BigSpeed.open_stats_Session(Stats_Client, "stats-host.example")
                End If
            Catch ex As Exception
                ' A failure to open is handled exactly like a server-side session rejection.
                Unhandled_Session_Rejected()
            End Try
        Else
            Me.Dispose()
        End If

    End Sub
    Private Sub Unhandled_Session_Rejected() Handles Stats_Client.OnSessionRejected
        Unhandled_Events.Add("Error sending Stats by Socket - Session Rejected")
        Stats_Client.CloseSession()
        Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "Unhandled Socket Fail")
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Any binary reply counts as success. The payload is not inspected.
    ''' </summary>
    Private Sub Receive_Unhandled_Response(ByRef return_msg As Byte()) Handles Stats_Client.OnBinaryMessage

        If Stats_Client.SessionState = ESessionState.ssOpen Then
            Unhandled_Events.Add("Successfully sent Stats by Socket Server ")
            Stats_Client.CloseSession()
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Fires on OnSessionOpen, so the message is sent only after the session is established.
    ''' </summary>
    Private Sub Send_it_Unhandled() Handles Stats_Client.OnSessionOpen
        Dim Req_String As String = Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats)
        ' ASCII encoding turns non-ASCII characters in the report into "?".
        Dim Req_Byte As Byte() = System.Text.Encoding.ASCII.GetBytes(Req_String)
        If Not Stats_Client.SendBinaryMessage(Req_Byte) Then
            Unhandled_Events.Add("Error sending Data to Server")
            Unhandled_Session_Rejected()
        End If
        ' Zeroes the buffer after the send attempt.
        System.Array.Clear(Req_Byte, 0, Req_Byte.Length)
    End Sub

    Public Sub Log_Unhandled(ByVal Msg As String)
        ' Appends to the file, creating it if needed.
        Dim str_out As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Unhandled.log", True)
        str_out.WriteLine(Msg)
        str_out.Close()
        str_out.Dispose()
    End Sub
    Public Sub Send_Unhandled(ByVal Cfg As Common.Non_SQL.Common_Config_Struc, ByVal Sender As String, ByVal Msg As String, ByVal Print_Caller As String, ByVal InnerException As String, ByVal baseException As String, ByVal TargetSite As String, ByVal Stack As String)
        ' A default (empty) Cfg makes the common config load from storage instead.
        If Not Cfg.Equals(New Common.Non_SQL.Common_Config_Struc) Then
            Config.Common = Cfg
        Else
            Common.Exec_Load_Common_Config(Config.Common, True)
        End If

        ' Always uses the first pharmacy entry in the config.
        Dim Pharm_Idx As Integer = 0
        Unhandled_Events.Clear()
        ' ServicePointManager is process-wide, so this forces TLS 1.2 for every later request in
        ' the process.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Dim Version As String = My.Application.Info.Version.ToString & " Rev." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath).FileMajorPart.ToString
        Xmit_Stats.Task = "UNHANDLED_6.0"
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Info(Pharm_Idx).Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Info(Pharm_Idx).Pharm_Phone
        Xmit_Stats.Parameters = Config.Common.Interface_Name & "|" & Config.Common.Pharm_Info(Pharm_Idx).Pharm_City & "|" & Version & "|" & My.Computer.Name & "{/}"
        Xmit_Stats.Return_Msg = ""
        Xmit_Stats.Version = Version

        Dim Temp_Except As String = ""
        Try
            ' A Nothing baseException throws here and leaves Temp_Except as "".
            Temp_Except = baseException.ToString
        Catch ex As Exception
        End Try
        ' "##" becomes "~~" in every field, and fields are joined with "|". After Print_Caller
        ' comes a single-space field, and the line ends with a local timestamp.
        Xmit_Stats.Parameters = Xmit_Stats.Parameters & Sender.Replace("##", "~~") & "|" & Msg.Replace("##", "~~") & "|" & Print_Caller.Replace("##", "~~") & "| |" & Temp_Except.Replace("##", "~~") & "|" & TargetSite.Replace("##", "~~") & "|" & Stack.Replace("##", "~~") & "|" & Format(Now, "yyyy-MM-dd HH:mm:ss")
        Try
            ' A method starting with "W" or left blank goes to HTTP, but only if "12P" is not
            ' disabled and a service URL exists. So "" with a URL and no disables goes to HTTP,
            ' while "S" goes to the socket.
            If (Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.Trim.Length = 0) And Not Config.Common.Comm_Method_Disabled.Contains("12P") And Config.Common.Zentaza_Service_URL.Trim.Length > 0 Then
                Thread_Web.RunWorkerAsync()
            ElseIf Config.Common.Comm_Method.StartsWith("S") And Not Config.Common.Comm_Method_Disabled.Contains("S") Then
                Thread_Socket.RunWorkerAsync()
            Else
                Unhandled_Events.Add("No Valid Communication Method to send Unhandled Data to Server")
                Me.Dispose()
            End If
        Catch ex As Exception
            Log_Unhandled("Error :" & ex.Message)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Config.Common.Comm_Method, ex.Message)
            Me.Dispose()
        End Try

    End Sub

    Protected Sub Cleanup(ByVal disposing As Boolean)

        ' The disposed flag makes repeated Dispose calls from several end points harmless.
        If Not Me.disposed Then
            If disposing Then

                ' With debugging off and nothing disabled, the collected events are discarded
                ' without being logged.
                If Config.Common.Debug_Active Or Config.Common.Comm_Method_Disabled.Trim.Length > 0 Then
                    If Unhandled_Events.Count > 0 Then
                        Dim str_out As StreamWriter = New StreamWriter(Global.Common.SQL_Cls.DataDir & "\Server_Requests.log", True)
                        str_out.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & "Unhandled Thread")
                        For intcnt As Integer = 0 To Unhandled_Events.Count - 1
                            str_out.WriteLine(Unhandled_Events(intcnt))
                        Next
                        str_out.WriteLine()
                        str_out.Close()
                        str_out.Dispose()
                    End If

                End If
                Unhandled_Events.Clear()
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
