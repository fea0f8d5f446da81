' Sends a BAA request built from local configuration to a server, either over a
' pritaNex.FileClient socket session or as an HTTP POST, and reports the outcome through the
' BAA_Success event. Xmit_BAA fills the shared Xmit_Key structure and starts one path. The socket
' path continues in the session-open, rejection and binary-message handlers; the HTTP path
' continues in BAA_Call_Completed and is watched by Key_Timer. Each reply replaces Xmit_Key and
' sets BAA_Response, which stops the timer from reporting a timeout. Progress lines collected in
' Log_Events go to a log file on Dispose when debugging is active.
Imports System.IO

Public Class Thread_BAA
    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Holds the outgoing request fields set in Xmit_BAA and is overwritten by the parsed server
    ''' reply on either path.
    ''' </summary>
    Private Xmit_Key As Common.Non_SQL.Xmit_Key_Data_Struc
    Public WithEvents Key_client As pritaNex.FileClient
    Private Key_AsyncState As Object
    ''' <summary>
    ''' Ticks every 333 ms; with BAA_Timer_Max_Count at 75, an unanswered HTTP request is reported
    ''' as failed after about 75 × 333 ms ≈ 25 seconds.
    ''' </summary>
    Private WithEvents Key_Timer As New Timers.Timer(333)
    ''' <summary>
    ''' Set once any reply has been parsed, whether or not Valid_Call is true; the timer checks it
    ''' to stop counting.
    ''' </summary>
    Private BAA_Response As Boolean
    Private BAA_Timer_Max_Count As Integer = 75
    Private BAA_Timer_Count As Integer = 0

    Public Event BAA_Success(ByVal Result As Boolean)

    Private Request As Net.HttpWebRequest
    Private Response As Net.HttpWebResponse
    Private DataStream As Stream
    Private Reader As StreamReader
    Private Const ThreadName As String = "BAA"
    Private BigSpeed As New Common.BigSpeed
    Private Log_Events As New List(Of String)

    ''' <summary>
    ''' Runs as the BeginGetResponse callback on a thread-pool thread, so BAA_Success may be raised
    ''' off the UI thread.
    ''' </summary>
    Public Sub BAA_Call_Completed(ByVal Result As IAsyncResult)
        Try
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream
            Reader = New StreamReader(DataStream)
            Dim data As String = Reader.ReadToEnd
            Request.Abort()
            Xmit_Key = Common_Module.Cmn_NonSQL.Return_HTTP_Key_Response(data)
            If Xmit_Key.Valid_Call Then
                Log_Events.Add("Successful BAA sent with Server " & Common_Module.Config.Common.Zentaza_Service_URL)
            End If
            ' Set before the event so the next timer tick stops without counting; an invalid key
            ' still counts as a response.
            BAA_Response = True
            Common_Module.Common.Delete_Local_Web_Error(ThreadName)
            RaiseEvent BAA_Success(Xmit_Key.Valid_Call)
        Catch ex As Exception
            Log_Events.Add("Error sending BAA with Server " & Common_Module.Config.Common.Zentaza_Service_URL & " : " & ex.Message)
            Common_Module.Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message, Common_Module.Config.Common.Zentaza_Service_URL)
            ' No event is raised here; the counter becomes 76, so the next tick finds 77 >= 75 and
            ' raises BAA_Success(False).
            BAA_Timer_Count = BAA_Timer_Max_Count + 1
            Exit Sub
        Finally
            ' Runs on both the success path and the Exit Sub path, so the reader, stream and
            ' response are closed either way.
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Raised when the socket session opens: sends Xmit_Key as prepared by Xmit_BAA, encoded as
    ''' UTF-8; the reply arrives later in Receive_Key_Response.
    ''' </summary>
    Private Sub Send_it_Key() Handles Key_client.OnSessionOpen
        Dim outMsg As Byte() = Text.Encoding.UTF8.GetBytes(Common_Module.Cmn_NonSQL.Return_Key_Response(Xmit_Key))
        If Not Key_client.SendBinaryMessage(outMsg) Then
            Log_Events.Add("Error sending BAA Socket")
            RaiseEvent BAA_Success(False)
            Common_Module.Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "Socket Fail")
            Key_client.CloseSession()
        End If
        ' The buffer is zeroed whether or not the send succeeded.
        Array.Clear(outMsg, 0, outMsg.Length)
    End Sub

    Private Sub BAA_Session_Rejected() Handles Key_client.OnSessionRejected
        Key_client.CloseSession()
        Log_Events.Add("Error sending BAA Socket : Session rejected")
        RaiseEvent BAA_Success(False)
        ' Puts the counter far past BAA_Timer_Max_Count, so any running Key_Timer ends its wait on
        ' the next tick instead of restarting.
        BAA_Timer_Count = 150
        Common_Module.Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "Socket Fail")
    End Sub

    Private Sub Receive_Key_Response(ByRef return_msg As Byte()) Handles Key_client.OnBinaryMessage
        ' Only a message that arrives while SessionState equals 2 is handled; anything else is
        ' ignored and leaves BAA_Response unchanged.
        If Key_client.SessionState = 2 Then
            Key_client.CloseSession()
            ' The byte overload parses the reply into Xmit_Key, replacing the request fields.
            Xmit_Key = Common_Module.Cmn_NonSQL.Return_Key_Response(return_msg)

            If Xmit_Key.Valid_Call Then
                Log_Events.Add("Success sending BAA Socket")
            End If
            BAA_Response = True
            RaiseEvent BAA_Success(Xmit_Key.Valid_Call)
        End If
    End Sub

    ''' <summary>
    ''' Resets the counter, flag and log so each call starts clean, then fills Xmit_Key and picks a
    ''' transport.
    ''' </summary>
    Public Sub Xmit_BAA(ByVal Params As String)
        Log_Events.Clear()
        ' ServicePointManager is process-wide, so this forces TLS 1.2 for every later HTTP
        ' connection in the application, not just this request.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        BAA_Timer_Count = 0
        BAA_Response = False
        Xmit_Key.Task = ThreadName
        Xmit_Key.Parameters = Params
        Xmit_Key.CPU_Id = Machine_GUID
        Xmit_Key.Pharm_ID = Config.Common.Pharm_ID
        Xmit_Key.Version = My.Application.Info.Version.ToString
        Xmit_Key.In_Key = ""
        Xmit_Key.Key_Status = " "
        ' Packs the first pharmacy entry into one pipe-separated string in the order name|address
        ' 1|address 2|city|state|zip|pharmacist|email, with the pharmacist chosen by
        ' Curr_Pharmacist.
        Xmit_Key.Pharm_Name = Config.Common.Pharm_Info(0).Pharm_Name & "|" & Config.Common.Pharm_Info(0).Pharm_Adr1 & "|" & Config.Common.Pharm_Info(0).Pharm_Adr2 & "|" & Config.Common.Pharm_Info(0).Pharm_City & "|" & Config.Common.Pharm_Info(0).Pharm_State & "|" & Config.Common.Pharm_Info(0).Pharm_Zip & "|" & Config.Common.Pharm_Info(0).Pharmacist(Curr_Pharmacist).Pharmacist & "|" & Config.Common.Pharm_Info(0).Pharm_eMail
        Xmit_Key.Pharm_Phone = Config.Common.Pharm_Info(0).Pharm_Phone
        Xmit_Key.Return_Key = ""
        Xmit_Key.Return_Msg = ""

        ' The socket is used when Comm_Method starts with "S" and "S" is not disabled. Otherwise
        ' HTTP is used when "12P" is not disabled and a service URL is set. If neither applies,
        ' the user gets a message box and no event is raised.
        If Config.Common.Comm_Method.StartsWith("S") And Not Config.Common.Comm_Method_Disabled.Contains("S") Then
            Log_Events.Add("Trying to send BAA Socket")
            Try
                ' Assigning the WithEvents field attaches this class's Handles methods to the new
                ' client, so the session events of this instance reach them.
                Key_client = New pritaNex.FileClient
                ' With local services running the session opens to this machine by name, otherwise
                ' to Zentaza_Host.
                If Cmn_NonSQL.Services_Running Then
                    BigSpeed.Open_Key_Session(Key_client, My.Computer.Name)
                Else
                    BigSpeed.Open_Key_Session(Key_client, Cmn_NonSQL.Zentaza_Host)
                End If
            Catch ex As Exception
                Log_Events.Add("Error sending BAA to Socket Service : " & ex.Message)
                ' Key_Timer is not started on the socket path, so the failure is reported directly
                ' by the event below.
                BAA_Timer_Count = BAA_Timer_Max_Count
                Common_Module.Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message, Config.Common.Zentaza_Service_URL)
                RaiseEvent BAA_Success(False)
                Exit Sub
            End Try
        ElseIf Not Config.Common.Comm_Method_Disabled.Contains("12P") And Config.Common.Zentaza_Service_URL.Trim.Length > 0 Then
            Try
                Dim post_data As String = Cmn_NonSQL.Return_HTTP_Key_Msg(Xmit_Key)
                Log_Events.Add("Trying to send BAA using " & Config.Common.Zentaza_Service_URL)
                Dim byteArray As Byte() = Text.Encoding.UTF8.GetBytes(post_data)
                Request = System.Net.HttpWebRequest.Create(Config.Common.Zentaza_Service_URL)
                Request.ContentType = "text/xml; charset=utf-8"
                ' ContentLength is the UTF-8 byte count, which is larger than the character count
                ' when the text holds non-ASCII characters.
                Request.ContentLength = byteArray.Length
                Request.Method = "POST"
                ' Timeout governs only synchronous calls; the asynchronous wait below is bounded
                ' by Key_Timer instead.
                Request.Timeout = 60000
                Request.KeepAlive = False
                DataStream = Request.GetRequestStream()

                DataStream.Write(byteArray, 0, byteArray.Length)
                ' The request body must be written in full and its stream closed before the
                ' response is requested.
                DataStream.Close()
                Request.BeginGetResponse(New AsyncCallback(AddressOf BAA_Call_Completed), Key_AsyncState)
                ' Started only after the request is sent, so the count measures time spent waiting
                ' for the response.
                Key_Timer.Start()
            Catch webex As Net.WebException
                Common_Module.Common.Save_Local_Web_Exception(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, webex, Config.Common.Zentaza_Service_URL)
                Log_Events.Add("Error sending BAA on " & Config.Common.Zentaza_Service_URL & " : " & webex.Message)
                BAA_Timer_Count = BAA_Timer_Max_Count
                RaiseEvent BAA_Success(False)
            Catch ex As Exception
                Log_Events.Add("Error sending BAA on " & Config.Common.Zentaza_Service_URL & " : " & ex.Message)
                BAA_Timer_Count = BAA_Timer_Max_Count
                Common_Module.Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message, Config.Common.Zentaza_Service_URL)
                RaiseEvent BAA_Success(False)
                Exit Sub
            End Try
        Else
            Log_Events.Add("No Valid Method to send BAA")
            MsgBox("No Valid Method to send BAA to Zentaza Server.  Please send by email of Fax to our support Team")
        End If
    End Sub

    ''' <summary>
    ''' Elapsed fires on a thread-pool thread. Stopping first and restarting only while still
    ''' waiting keeps ticks from overlapping, and once BAA_Response is set the timer simply stays
    ''' stopped.
    ''' </summary>
    Private Sub Key_Timer_Tick(sender As Object, e As System.EventArgs) Handles Key_Timer.Elapsed
        Key_Timer.Stop()
        If Not BAA_Response Then
            BAA_Timer_Count += 1
            If BAA_Timer_Count >= BAA_Timer_Max_Count Then
                RaiseEvent BAA_Success(False)
            Else
                Key_Timer.Start()
            End If
        End If
    End Sub

#Region "  Thread Routines  "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Config.Common.Debug_Active And Log_Events.Count > 0 Then
                    ' Appends to Server_Requests.log in the data directory, one block per disposed
                    ' instance, each headed by a timestamp line.
                    Dim swLogFile As New StreamWriter(Common.SQL_Cls.DataDir & "\Server_Requests.log", True)
                    swLogFile.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & "BAA" & " Thread")
                    For i = 0 To Log_Events.Count - 1
                        swLogFile.WriteLine(Log_Events(i))
                    Next
                    swLogFile.WriteLine()
                    swLogFile.Close()
                    swLogFile.Dispose()
                End If
                Log_Events.Clear()
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        ' Set even when disposing is False, so a later Dispose(True) skips writing the log and
        ' disposing the workers.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


#End Region
End Class
