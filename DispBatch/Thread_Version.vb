' Checks the application's version against a remote service over either HTTP or a socket session,
' and reports the outcome in an about box. Get_Version copies the request data, starts a timeout
' timer and hands the work to one of two background workers. Each path ends in Version_Good or
' Version_Fail, which store the result under Version_Lock and dispose the instance. The timer
' ticks on the about box's thread, counts toward a timeout, and updates the label there once the
' check completes or expires. Version_Check_Completed, Xmit_Version and Version_Timer_Count are
' shared with the rest of the program.
Imports pritaNex

Public Class Thread_Version : Implements IDisposable
    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker
    Private WithEvents Stats_Client As New FileClient
    Private Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Private Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc
    ''' <summary>
    ''' A 333 ms interval times 75 ticks gives roughly 25 seconds (24,975 ms) before the check is
    ''' declared failed.
    ''' </summary>
    Private WithEvents Version_Timer As New System.Timers.Timer(333)
    Private Version_Timer_Max_Count As Integer = 75
    ''' <summary>
    ''' Guards the shared completion flag, result and tick count, which are written from the worker,
    ''' callback and timer threads.
    ''' </summary>
    Private ReadOnly Version_Lock As New Object
    Private AsyncState As Object
    Private Request As System.Net.HttpWebRequest
    Private Response As System.Net.HttpWebResponse
    Private DataStream As System.IO.Stream
    Private Reader As System.IO.StreamReader
    Private Const ThreadName As String = "Version"
    Private WithEvents BigSpeed As New Common.BigSpeed

#Region "Web Client"
    ''' <summary>
    ''' Success path: marks the check complete and stores the reply, then persists the check. It
    ''' saves the returned support user ids only when they differ from the configured ones.
    ''' </summary>
    Sub Version_Good(ByVal Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)
        SyncLock Version_Lock
            Version_Check_Completed = True
            Xmit_Version = Return_Struc
        End SyncLock
        Common.Save_Version_Check()
        If Xmit_Version.Parameters = Config.Common.Support_Userids Then 'Do nothing
        Else
            Common.Save_Support_Userids(Xmit_Version.Parameters)
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Failure path: keeps the reply but replaces its version with the running application's own
    ''' version. It also sets the tick count to the timeout limit.
    ''' </summary>
    Sub Version_Fail(ByVal Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)
        SyncLock Version_Lock
            Version_Check_Completed = True
            Xmit_Version = Return_Struc
            Xmit_Version.Version = My.Application.Info.Version.ToString
            Version_Timer_Count = Version_Timer_Max_Count
        End SyncLock
        Me.Dispose()
    End Sub

    Private Sub Version_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Version_Timer.Elapsed
        SyncLock Version_Lock
            ' While the check is pending, each tick adds one, and the 75th tick reaches the limit
            ' and writes the no-connection message in red. Once the check is complete, the next
            ' tick hides the label and stops the timer.
            If Version_Check_Completed = False Then
                Version_Timer_Count = Version_Timer_Count + 1
                If Version_Timer_Count >= Version_Timer_Max_Count Then
                    Version_Check_Completed = True
                    Version_Timer.Enabled = False
                    Xmit_Version.Return_Msg = "No Connection to Zentaza Server for Version info"
                    Xmit_Version.Processed_Ok = False
                    Xmit_Version.Version = My.Application.Info.Version.ToString
                    AboutBox.Checking_Version.Text = Xmit_Version.Return_Msg
                    AboutBox.Checking_Version.ForeColor = Color.Red
                End If
            Else
                AboutBox.Checking_Version.Visible = False
                Version_Timer.Enabled = False
                Version_Check_Completed = True
            End If
        End SyncLock
        Common.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs as the BeginGetResponse callback. It reads the whole body as text, parses it into the
    ''' stats structure and branches on Processed_Ok. Any exception, including a failed
    ''' EndGetResponse, takes the failure path and logs the error, while a completed read clears the
    ''' stored web error.
    ''' </summary>
    Public Sub Version_Completed(ByVal Result As IAsyncResult)
        Try
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream
            Reader = New System.IO.StreamReader(DataStream)
            Dim temp As String = Reader.ReadToEnd
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()
            Dim Fileserver_Return As New Common.Non_SQL.Xmit_Stats_Data_Struc
            Fileserver_Return = Cmn_NonSQL.Return_HTTP_Stats_Response(temp)
            If Not Fileserver_Return.Processed_Ok Then
                Version_Fail(Fileserver_Return)
            Else
                Version_Good(Fileserver_Return)
            End If
            Common.Delete_Local_Web_Error(ThreadName)
        Catch ex As Exception
            Version_Fail(Return_Struc)
            Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message, Config.Common.Zentaza_Service_URL)
        Finally
            ' Closes whatever was opened if an exception interrupted the reads above.
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
        End Try
    End Sub

    Public Sub Do_Version_Web() Handles Thread_Web.DoWork
        Dim temp As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
        Try
            ' ContentLength must be the UTF-8 byte count, not the string length, since non-ASCII
            ' characters take more than one byte.
            Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(temp)
            Request = System.Net.HttpWebRequest.Create(Config.Common.Zentaza_Service_URL)
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = byteArray.Length
            Request.Method = "POST"
            Request.Timeout = 60000
            Request.KeepAlive = False
            DataStream = Request.GetRequestStream
            DataStream.Write(byteArray, 0, byteArray.Length)
            DataStream.Close()
            ' The response is handled asynchronously, so this worker finishes here and the outcome
            ' arrives in Version_Completed.
            Request.BeginGetResponse(New AsyncCallback(AddressOf Version_Completed), AsyncState)
        Catch ex As Exception
            Version_Fail(Return_Struc)
            Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message, Config.Common.Zentaza_Service_URL)
        End Try
    End Sub
#End Region

#Region "Socket Client"
    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            ' With services running, the session targets this machine by name; otherwise it
            ' targets a fixed host.
            If Cmn_NonSQL.Services_Running Then
                BigSpeed.open_stats_Session(Stats_Client, My.Computer.Name)
            Else
                BigSpeed.open_stats_Session(Stats_Client, "statsdns.example")
            End If
        Catch ex As Exception
            ' An exception while opening the session is treated like a rejected session.
            Version_Session_Rejected()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the session, logs a socket failure and takes the failure path. This is also reached
    ''' when sending fails.
    ''' </summary>
    Private Sub Version_Session_Rejected() Handles Stats_Client.OnSessionRejected
        Stats_Client.CloseSession()
        Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "Socket Fail")
        Version_Fail(Return_Struc)
    End Sub

    Private Sub Receive_Stats_Response(ByRef return_msg() As Byte) Handles Stats_Client.OnBinaryMessage
        ' Only a message arriving in session state 2 is treated as the reply; in any other state
        ' it is ignored.
        If Stats_Client.SessionState = 2 Then
            Stats_Client.CloseSession()
            Common.Delete_Local_Web_Error(ThreadName)
            Dim Response As Common.Non_SQL.Xmit_Stats_Data_Struc = Cmn_NonSQL.Return_Stats_Response(return_msg)
            If Response.Processed_Ok Then
                Version_Good(Response)
            Else
                Version_Fail(Response)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires once the session opens. The message is ASCII-encoded, so characters outside ASCII are
    ''' replaced before sending.
    ''' </summary>
    Private Sub Send_it_Stats() Handles Stats_Client.OnSessionOpen
        Dim temp As String = Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats)
        Dim byteArray() As Byte = System.Text.Encoding.ASCII.GetBytes(temp)
        If Stats_Client.SendBinaryMessage(byteArray) = True Then
        Else
            Dim res As Common.Non_SQL.Xmit_Stats_Data_Struc
            res.Return_Msg = "Error sending Data to Server"
            Version_Session_Rejected()
        End If
    End Sub
#End Region

    Public Sub Get_Version(ByVal Data As Common.Non_SQL.Xmit_Stats_Data_Struc)
        Xmit_Stats.Parameters = Data.Parameters
        Xmit_Stats.Processed_Ok = Data.Processed_Ok
        Xmit_Stats.Return_Msg = Data.Return_Msg
        Xmit_Stats.Status_Active = Data.Status_Active
        Xmit_Stats.Task = Data.Task
        Xmit_Stats.Version = Data.Version
        Xmit_Stats.Pharm_Name = Data.Pharm_Name
        Xmit_Stats.Pharm_Phone = Data.Pharm_Phone
        ' Marshals Elapsed onto the about box's thread so the tick handler may update its label.
        Version_Timer.SynchronizingObject = AboutBox
        Version_Timer.Start()
        ' A method starting with "W" or a blank one uses HTTP, exactly "S" uses the socket, and
        ' anything else fails at once. For example, " " trims to empty and goes to HTTP.
        If Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.Trim.Length = 0 Then
            Thread_Web.RunWorkerAsync()
        ElseIf Config.Common.Comm_Method = "S" Then
            Thread_Socket.RunWorkerAsync()
        Else
            Version_Fail(Return_Struc)
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean  ' To detect redundant calls
    ''' <summary>
    ''' disposedValue makes repeat calls skip disposing the workers again.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
