' Sends an EULA key request to a remote service and reports the outcome through the EULA_Success
' event. Xmit_EULA fills the shared Xmit_Key structure and starts a polling timer. It then either
' opens a socket session through BigSpeed or posts the request over HTTP with an asynchronous
' callback. Socket replies arrive through the Key_client session events and HTTP replies through
' EULA_Call_Completed, and each success path parses the reply back into Xmit_Key. EULA_Response
' and EULA_Timer_Count are shared by those handlers and the timer, which reports False if no
' handler has recorded a response within the tick limit.
Imports System.ComponentModel
Imports System.Net
Imports pritaNex
Imports Common.Non_SQL


Public Class Thread_EULA
    Implements IDisposable

    Friend WithEvents Thread_Web As New BackgroundWorker
    Friend WithEvents Thread_Socket As New BackgroundWorker
    Private Xmit_Key As Xmit_Key_Data_Struc
    Public WithEvents Key_client As New FileClient
    Private Key_AsyncState As Object
    ''' <summary>
    ''' The interval is 333 ms, so 75 ticks give the caller about 24,975 ms, or roughly 25 seconds,
    ''' before a timeout is reported.
    ''' </summary>
    Private WithEvents Key_Timer As New System.Timers.Timer(333)
    ''' <summary>
    ''' Set to True by every path that reports its own result, except the catch in
    ''' EULA_Call_Completed. While it stays False, the timer keeps counting.
    ''' </summary>
    Private EULA_Response As Boolean
    Private EULA_Timer_Max_Count As Integer = 75
    Private EULA_Timer_Count As Integer = 0
    ''' <summary>
    ''' Result carries Xmit_Key.Valid_Call after a parsed reply and False on any failure or timeout.
    ''' It can be raised from timer and HTTP callback threads, so handlers may run off the UI
    ''' thread.
    ''' </summary>
    Public Event EULA_Success(ByVal Result As Boolean)
    Private BigSpeed As New Common.BigSpeed
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As IO.Stream
    Private Reader As IO.StreamReader
    Private disposedValue As Boolean = False
    Private Const ThreadName As String = "EULA"

    ''' <summary>
    ''' This is the completion callback passed to BeginGetResponse in Xmit_EULA. It reads the whole
    ''' response body as text before closing the stream, reader and response.
    ''' </summary>
    Sub EULA_Call_Completed(ByVal Result As IAsyncResult)

        Try
            Response = DirectCast(Request.EndGetResponse(Result), HttpWebResponse)
            DataStream = Response.GetResponseStream()
            Reader = New IO.StreamReader(DataStream)
            Dim responseString = Reader.ReadToEnd()
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()
            ' The parsed reply replaces the request data in Xmit_Key, so Valid_Call reflects the
            ' server's answer.
            Xmit_Key = Main_Module.Cmn_NonSQL.Return_HTTP_Key_Response(responseString)
            EULA_Response = True
            RaiseEvent EULA_Success(Xmit_Key.Valid_Call)
            ' A successful call clears the web error saved under the same ThreadName by earlier
            ' failures.
            Main_Module.Common.Delete_Local_Web_Error(ThreadName)
        Catch ex As Exception
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
            ' EULA_Response stays False here, so the next timer tick pushes the count to 77,
            ' passes the 75 limit and raises EULA_Success(False) for this failure.
            EULA_Timer_Count = EULA_Timer_Max_Count + 1
            Main_Module.Common.Save_Local_Web_Error(ThreadName,
                                            System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                            ex.Message, Main_Module.Config.Common.Zentaza_Service_URL)
        End Try

    End Sub

    ''' <summary>
    ''' Runs once the session opened by Xmit_EULA is up. It sends the request built from the
    ''' Xmit_Key fields filled there.
    ''' </summary>
    Private Sub Send_it_Key() Handles Key_client.OnSessionOpen

        Dim msg = Main_Module.Cmn_NonSQL.Return_Key_Response(Xmit_Key), buffer = System.Text.Encoding.UTF8.GetBytes(msg)
        Dim Success = Key_client.SendBinaryMessage(buffer)
        If Not Success Then
            EULA_Response = True
            RaiseEvent EULA_Success(False)
            Main_Module.Common.Save_Local_Web_Error(ThreadName,
                                            System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                            "", "Socket Fail")
            ' After a failed send, the session is closed so that no late reply reaches
            ' Receive_Key_Response.
            Key_client.CloseSession()
        End If

    End Sub

    Private Sub EULA_Session_Rejected() Handles Key_client.OnSessionRejected
        Key_client.CloseSession()
        ' The failure is reported here, so the flag keeps the timer from reporting it again.
        EULA_Response = True
        RaiseEvent EULA_Success(False)
        Main_Module.Common.Save_Local_Web_Error(ThreadName,
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        "", "Socket Fail")
        ' Any value at or above the 75-tick limit also counts the call as expired.
        EULA_Timer_Count = 150
    End Sub

    Private Sub Receive_Key_Response(ByRef return_msg As Byte()) Handles Key_client.OnBinaryMessage
        ' Responses that arrive on a session that is not open are ignored.
        If Key_client.SessionState = ESessionState.ssOpen Then
            ' The session is closed before parsing, so at most one reply per session passes the
            ' open-state check.
            Key_client.CloseSession()
            Xmit_Key = Main_Module.Cmn_NonSQL.Return_Key_Response(return_msg)
            EULA_Response = True
            RaiseEvent EULA_Success(Xmit_Key.Valid_Call)
        End If
    End Sub

    Public Sub Xmit_EULA(ByVal Params As String)

        ' The counter and flag are reset before any transport starts, so a reused instance does
        ' not inherit a previous call's timeout or response.
        EULA_Timer_Count = 0
        EULA_Response = False
        Key_Timer.Start()

        Xmit_Key.Task = ThreadName
        Xmit_Key.Parameters = Params
        Xmit_Key.CPU_Id = Main_Module.Machine_GUID
        Xmit_Key.Pharm_ID = Main_Module.Config.Common.Pharm_ID
        Xmit_Key.Version = My.Application.Info.Version.ToString
        Xmit_Key.In_Key = ""
        Xmit_Key.Key_Status = " "c
        ' The name field packs eight pipe-separated values: name, two address lines, city, state,
        ' zip, the current pharmacist and e-mail.
        Xmit_Key.Pharm_Name = Main_Module.Config.Common.Pharm_Name & "|" & Main_Module.Config.Common.Pharm_Adr1 & "|" & _
            Main_Module.Config.Common.Pharm_Adr2 & "|" & Main_Module.Config.Common.Pharm_City &
            "|" & Main_Module.Config.Common.Pharm_State & "|" & Main_Module.Config.Common.Pharm_Zip & "|" & Main_Module.Config.Common.Pharmacist(Main_Module.Curr_Pharmacist) & "|" &
            Main_Module.Config.Common.Pharm_eMail
        Xmit_Key.Pharm_Phone = Main_Module.Config.Common.Pharm_Phone
        Xmit_Key.Return_Key = ""
        Xmit_Key.Return_Msg = ""

        ' The value "S" selects the socket session. Any other value uses the HTTP POST.
        If Main_Module.Config.Common.Comm_Method = "S" Then
            ' When the local services are running, the session targets this machine's name instead
            ' of the remote host.
            If Main_Module.Cmn_NonSQL.Services_Running Then
                BigSpeed.Open_Key_Session(Key_client, My.Computer.Name)
            Else
                BigSpeed.Open_Key_Session(Key_client, Main_Module.Cmn_NonSQL.Zentaza_Host)
            End If
        Else
            Try
                Dim postData As String = Main_Module.Cmn_NonSQL.Return_HTTP_Key_Msg(Xmit_Key)
                Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(postData)
                Request = DirectCast(WebRequest.Create(Main_Module.Config.Common.Zentaza_Service_URL), HttpWebRequest)
                Request.ContentType = "text/xml; charset=utf-8"
                Request.ContentLength = byteArray.Length
                Request.Method = "POST"
                Request.Timeout = 60000
                Request.KeepAlive = False
                DataStream = Request.GetRequestStream
                DataStream.Write(byteArray, 0, byteArray.Length)
                DataStream.Close()
                ' The method returns here. The outcome is reported later by EULA_Call_Completed or
                ' by the timer.
                Request.BeginGetResponse(AddressOf EULA_Call_Completed, Key_AsyncState)
            Catch ex As Exception
                ' The failure is reported here, so the flag keeps the timer from reporting it again.
                EULA_Timer_Count = EULA_Timer_Max_Count
                EULA_Response = True
                RaiseEvent EULA_Success(False)
                Main_Module.Common.Save_Local_Web_Error(ThreadName,
                                                System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                ex.Message, Main_Module.Config.Common.Zentaza_Service_URL)
            End Try
        End If

    End Sub

    Private Sub Key_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Key_Timer.Elapsed
        ' The timer is stopped on entry and restarted only while still waiting, so ticks never
        ' overlap and polling ends once a response is flagged or the limit is reached.
        Key_Timer.Stop()
        If Not EULA_Response Then
            EULA_Timer_Count += 1
            If EULA_Timer_Count >= EULA_Timer_Max_Count Then
                RaiseEvent EULA_Success(False)
            Else
                Key_Timer.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a call with disposing True releases the workers, the timer and the socket session. Any
    ''' later call does nothing because disposedValue is already set.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)

        If Not disposedValue Then
            If disposing Then
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
                Key_Timer.Dispose()
                Key_client.CloseSession()
            End If
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
