' Collects logged errors from a local SQLite error database, sends them to a reporting service
' over HTTP or a socket session, and deletes the sent rows once the reply reports them processed.
' Send_Error_Messages is the entry point: it builds the Xmit_Stats message, appends the rows
' formatted by Get_DB_Errors, and starts one of two BackgroundWorkers. The HTTP path finishes in
' the Error_Completed callback and the socket path in the Stats_Client event handlers; both call
' Delete_DB_Errors on success, which needs the Max_Web_Date and Max_Oth_Date values that
' Get_DB_Errors stored. Every path ends in Dispose, which writes the buffered Log_Events to a
' debug log once.
Imports System.IO
Imports pritaNex
Imports pritaNex.FileClient
Imports Common.Non_SQL.Xmit_Stats_Data_Struc
Imports System.Text
Imports System.Net

Public Class Thread_Error
    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker
    Private BigSpeed As New Common.BigSpeed
    Private WithEvents Stats_Client As pritaNex.FileClient
    Private Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Private disposed As Boolean = False

    ''' <summary>
    ''' Passed as the state object to BeginGetResponse; Error_Completed does not read it.
    ''' </summary>
    Private AsyncState As Object
    Private Procedure As String
    Private Arg As String
    Private Cmd As String

    ''' <summary>
    ''' The request objects are fields so the worker and the asynchronous callback share them, and
    ''' the callback's catch block can close whichever streams were opened.
    ''' </summary>
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As Stream
    Private Reader As StreamReader
    Private Errors_Sent As Integer = 0
    ''' <summary>
    ''' Holds the TO_TSTMP of the last row read; the queries sort ascending, so this is the latest
    ''' timestamp that was sent and becomes the upper bound for Delete_DB_Errors.
    ''' </summary>
    Private Max_Web_Date As String = ""
    Private Max_Oth_Date As String = ""

    Private Store_No As Integer = 0
    ''' <summary>
    ''' Messages are buffered here and written to disk only in Cleanup, and only when Debug_Active
    ''' is set.
    ''' </summary>
    Private Log_Events As New List(Of String)

    ''' <summary>
    ''' Returns an empty string when the database cannot be opened or both tables yield no rows;
    ''' Send_Error_Messages treats that as nothing to send.
    ''' </summary>
    Public Function Get_DB_Errors() As String
        Dim SQLite_Conn As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim DB_Did_Open As Boolean = False
        Dim return_msg As String = ""
        Dim max_rec As Integer = 0
        DB_Did_Open = OpenConnection2(SQLite_Conn.Conn, Error_DataBase, True, True)
        If DB_Did_Open = True Then
            ' Only repeated web errors (CNT greater than 1) are read, oldest last-occurrence
            ' first.
            SQLite_Conn.Cmd.CommandText = "SELECT ARG, ERROR, CNT, METHOD, FROM_TSTMP, TO_TSTMP FROM WEB_ERROR" & _
                    " WHERE CNT > 1" & _
                    " ORDER BY TO_TSTMP "
            SQLite_Conn.Rdr = SQLite_Conn.Cmd.ExecuteReader
            While SQLite_Conn.Rdr.Read = True
                Max_Web_Date = SQLite_Conn.Rdr.Item(5)
                ' A row with CNT 3, FROM_TSTMP F and TO_TSTMP T becomes "|(3) F -
                ' T|method|arg|error{-}"; "##" inside fields is replaced by "~~".
                return_msg += "|(" + SQLite_Conn.Rdr.Item(2).ToString + ") " + SQLite_Conn.Rdr.Item(4) + " - " + SQLite_Conn.Rdr.Item(5) + "|" + SQLite_Conn.Rdr.Item(3).Replace("##", "~~") + _
                    "|" + SQLite_Conn.Rdr.Item(0).Replace("##", "~~") + _
                    "|" + SQLite_Conn.Rdr.Item(1).Replace("##", "~~") + "{-}"
            End While
            SQLite_Conn.Rdr.Close()
            If max_rec < 1000 Then
                SQLite_Conn.Cmd.CommandText = "Select ARG, ERROR, CNT, METHOD, FROM_TSTMP, TO_TSTMP FROM OTH_ERROR" & _
                    " ORDER BY TO_TSTMP"
                SQLite_Conn.Rdr = SQLite_Conn.Cmd.ExecuteReader
                While SQLite_Conn.Rdr.Read = True
                    max_rec += 1
                    Max_Oth_Date = SQLite_Conn.Rdr.Item(5)
                    ' A single occurrence carries only its first timestamp, e.g.
                    ' "|F|method|arg|error{-}", since its range would be one point.
                    If SQLite_Conn.Rdr.Item(2) = 1 Then
                        return_msg += "|" + SQLite_Conn.Rdr.Item(4) + _
                        "|" + SQLite_Conn.Rdr.Item(3).Replace("##", "~~") + _
                        "|" + SQLite_Conn.Rdr.Item(0).Replace("##", "~~") + _
                        "|" + SQLite_Conn.Rdr.Item(1).Replace("##", "~~") + "{-}"
                    Else
                        return_msg += "|(" + SQLite_Conn.Rdr.Item(2).ToString + ") " + SQLite_Conn.Rdr.Item(4) + " - " + SQLite_Conn.Rdr.Item(5) + _
                        "|" + SQLite_Conn.Rdr.Item(3).Replace("##", "~~") + _
                        "|" + SQLite_Conn.Rdr.Item(0).Replace("##", "~~") + _
                        "|" + SQLite_Conn.Rdr.Item(1).Replace("##", "~~") + "{-}"
                    End If
                    ' Stops after 1000 OTH_ERROR rows, so Max_Oth_Date is then the TO_TSTMP of the
                    ' 1000th row.
                    If max_rec = 1000 Then
                        Exit While
                    End If
                End While
                SQLite_Conn.Rdr.Close()
            End If
            SQLite_Conn.Conn.Close()
        End If
        SQLite_Conn.Dispose()
        Return return_msg
    End Function

    Public Sub Delete_DB_Errors()
        Dim SQLite_Conn As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim DB_Did_Open As Boolean = False
        Dim web_cnt As Integer = 0
        DB_Did_Open = OpenConnection2(SQLite_Conn.Conn, Error_DataBase, True, True)
        If DB_Did_Open = True Then
            ' Both deletes share one transaction, so either both tables are trimmed or neither is.
            SQLite_Conn.Trx = SQLite_Conn.Conn.BeginTransaction
            Try
                SQLite_Conn.Cmd.Transaction = SQLite_Conn.Trx
                ' The "<=" bound keeps rows whose TO_TSTMP is later than anything sent, such as
                ' errors logged while the send was in flight.
                SQLite_Conn.Cmd.CommandText = "DELETE FROM WEB_ERROR" & _
                    " WHERE CNT > 1" & _
                    " AND TO_TSTMP <= @max_date"
                SQLite_Conn.Cmd.Parameters.Clear()
                SQLite_Conn.Cmd.Parameters.AddWithValue("@max_date", Max_Web_Date)
                SQLite_Conn.Cmd.ExecuteNonQuery()
                SQLite_Conn.Cmd.CommandText = "DELETE FROM OTH_ERROR" & _
                    " WHERE TO_TSTMP <= @max_date"
                SQLite_Conn.Cmd.Parameters.Clear()
                SQLite_Conn.Cmd.Parameters.AddWithValue("@max_date", Max_Oth_Date)
                SQLite_Conn.Cmd.ExecuteNonQuery()
                SQLite_Conn.Cmd.Parameters.Clear()
                SQLite_Conn.Trx.Commit()
            Catch ex As Exception
                Try
                    SQLite_Conn.Trx.Rollback()
                Catch
                End Try
                ' The connection is disposed here because the rethrow skips the Dispose at the end
                ' of the method.
                SQLite_Conn.Dispose()
                Throw
            End Try
            SQLite_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM WEB_ERROR "
            web_cnt += SQLite_Conn.Cmd.ExecuteScalar
            SQLite_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM OTH_ERROR "
            web_cnt += SQLite_Conn.Cmd.ExecuteScalar
            ' ERROR.LOG is removed only when both tables are empty; a failed delete is ignored.
            If web_cnt = 0 Then
                Try
                    My.Computer.FileSystem.DeleteFile(Common.SQL_Cls.DataDir & "\ERROR.LOG")
                Catch ex As Exception

                End Try
            End If
            SQLite_Conn.Conn.Close()
        End If
        SQLite_Conn.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on the thread that completes the asynchronous response; it parses the reply and deletes
    ''' the sent errors only when Processed_Ok is set.
    ''' </summary>
    Public Sub Error_Completed(ByVal Result As System.IAsyncResult)
        Dim Status_str As String
        Dim Xmit_Stat As Common.Non_SQL.Xmit_Stats_Data_Struc
        Try
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream
            Reader = New StreamReader(DataStream)
            Status_str = Reader.ReadToEnd
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()
            Xmit_Stat = Return_HTTP_Stats_Response(Status_str)
            If Xmit_Stat.Processed_Ok = True Then
                Log_Events.Add("Success sending Errors to " & Config.Common.Zentaza_Service_URL)
                Delete_DB_Errors()
            End If
        Catch ex As Exception
            Log_Events.Add("Error sending Errors to " & Config.Common.Zentaza_Service_URL & " : " & ex.Message)
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
            ' A WebException for an HTTP error status carries its own response, which is closed to
            ' release the connection.
            If TypeOf ex Is WebException AndAlso CType(ex, WebException).Response IsNot Nothing Then CType(ex, WebException).Response.Close()
        End Try
        ' Dispose runs on success and on failure, ending the HTTP path.
        Dispose()
    End Sub

    ''' <summary>
    ''' Runs on Thread_Web; it posts the serialized message and returns once the response is
    ''' requested, leaving completion and Dispose to Error_Completed.
    ''' </summary>
    Public Sub Do_Work_Web_Error_WS() Handles Thread_Web.DoWork
        Dim msg_str As String = ""
        Dim byteArray() As Byte
        Try
            Log_Events.Add("Trying to send Errors to " & Config.Common.Zentaza_Service_URL)
            msg_str = Return_HTTP_Stats_Msg(Xmit_Stats)
            byteArray = System.Text.Encoding.UTF8.GetBytes(msg_str)
            Request = WebRequest.Create(Config.Common.Zentaza_Service_URL)
            Request.ContentType = "text/xml; charset=utf-8"
            ' ContentLength must equal the UTF-8 byte count, not the string length, because
            ' non-ASCII characters take more than one byte.
            Request.ContentLength = byteArray.Length()
            Request.Method = "POST"
            Request.Timeout = 60000
            Request.KeepAlive = False
            DataStream = Request.GetRequestStream
            DataStream.Write(byteArray, 0, byteArray.Length)
            DataStream.Close()
            ' On success Dispose is not called here; the callback calls it after the reply is
            ' handled.
            Request.BeginGetResponse(AddressOf Error_Completed, AsyncState)
        Catch ex As Exception
            Log_Events.Add("Error sending Errors to " & Config.Common.Zentaza_Service_URL & " : " & ex.Message)
            Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Thread_Socket; opening the session only starts the exchange, and the rest is driven
    ''' by the OnSessionOpen, OnBinaryMessage and OnSessionRejected events.
    ''' </summary>
    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            Log_Events.Add("Trying to send Errors Socket")
            Stats_Client = New pritaNex.FileClient
            ' Connects through this machine's name when Services_Running reports true, otherwise
            ' through the relay host.
            If Services_Running() = True Then
                BigSpeed.open_stats_Session(Stats_Client, My.Computer.Name)
            Else
                BigSpeed.open_stats_Session(Stats_Client, "statsrelay.example")
            End If
        Catch ex As Exception
            Thread_Error_Session_Rejected(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both a session rejected by the client and local send failures, closing the session
    ''' and ending the socket path.
    ''' </summary>
    Private Sub Thread_Error_Session_Rejected(ByVal msg As String) Handles Stats_Client.OnSessionRejected
        Stats_Client.CloseSession()
        Log_Events.Add("Error Sending Errors Socket : " & msg)
        Dispose()
    End Sub

    Private Sub Receive_Stats_Response(ByRef return_msg() As Byte) Handles Stats_Client.OnBinaryMessage
        Dim Xmit_Stat As Common.Non_SQL.Xmit_Stats_Data_Struc
        ' Acts only while the session is open. Dispose still runs in every case.
        If Stats_Client.SessionState = ESessionState.ssOpen Then
            ' Closing the session first means a later message fails the state check above and is
            ' not processed again.
            Stats_Client.CloseSession()
            Xmit_Stat = Return_Stats_Response(return_msg)
            If Xmit_Stat.Processed_Ok = True Then
                Log_Events.Add("Success Sending Errors Socket")
                Delete_DB_Errors()
            End If
        End If
        Dispose()
    End Sub

    ''' <summary>
    ''' Fires when the session opens and sends the whole message as one binary frame.
    ''' </summary>
    Private Sub Send_it_Stats() Handles Stats_Client.OnSessionOpen
        Dim message_array() As Byte
        ' ASCII encoding turns any non-ASCII character in the error text into '?'.
        message_array = Encoding.ASCII.GetBytes(Return_Stats_Msg(Xmit_Stats))
        If Stats_Client.SendBinaryMessage(message_array) = False Then
            Thread_Error_Session_Rejected("Error Sending Error Data on Socket")
        End If
        ' The buffer is zeroed once the send call returns.
        Array.Clear(message_array, 0, message_array.Length)
    End Sub

    ''' <summary>
    ''' Entry point; it sends only when at least one error row was appended, otherwise it disposes
    ''' straight away.
    ''' </summary>
    Public Sub Send_Error_Messages(ByVal Cfg As Common.Non_SQL.Common_Config_Struc)
        Dim app_ver_str As String = ""
        Dim len As Integer

        Log_Events.Clear()
        ' The passed configuration is used unless it equals Nothing, in which case the common
        ' configuration is loaded instead.
        If Cfg.Equals(Nothing) = False Then
            Config.Common = Cfg
        Else
            Exec_Load_Common_Config(Config.Common, True)
        End If
        Store_No = 0
        app_ver_str = My.Application.Info.Version.ToString & " Rev." & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath).FileMajorPart.ToString
        ' ServicePointManager is process-wide, so this TLS 1.2 setting also applies to other web
        ' requests in the process.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        Xmit_Stats.Task = "CATCH_ERROR_59"
        ' Store_No is 0, so the first Pharm_Info entry identifies the sender.
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Info(Store_No).Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Info(Store_No).Pharm_Phone
        Xmit_Stats.Parameters = Config.Common.Interface_Name & "|" & Config.Common.Pharm_Info(Store_No).Pharm_City & "|" & app_ver_str & "|" & My.Computer.Name & "{/}"
        Xmit_Stats.Return_Msg = ""
        Xmit_Stats.Version = app_ver_str
        ' The header length is recorded so a longer string after appending shows that
        ' Get_DB_Errors returned rows.
        len = Xmit_Stats.Parameters.Length
        Xmit_Stats.Parameters &= Get_DB_Errors()
        If Xmit_Stats.Parameters.Length > len Then
            ' Web is chosen when Comm_Method starts with "W", "12P" is not disabled and a service
            ' URL is set; socket when it starts with "S" and "S" is not disabled; otherwise
            ' nothing is sent.
            If Config.Common.Comm_Method.StartsWith("W") And Config.Common.Comm_Method_Disabled.Contains("12P") = False And Config.Common.Zentaza_Service_URL.Trim.Length > 0 Then
                Thread_Web.RunWorkerAsync()
            ElseIf Config.Common.Comm_Method.StartsWith("S") And Config.Common.Comm_Method_Disabled.Contains("S") = False Then
                Thread_Socket.RunWorkerAsync()
            Else
                Dispose()
            End If
        Else
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs its body once; later calls from other completion paths find disposed already set and do
    ''' nothing.
    ''' </summary>
    Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not (Me.disposed) Then
            If disposing Then
                If Config.Common.Debug_Active = True And Log_Events.Count > 0 Then
                    ' The log is opened in append mode, adding a timestamped "Errors Thread" block
                    ' followed by a blank line.
                    Dim log As New IO.StreamWriter(Common.SQL_Cls.DataDir & "\Server_Requests.log", True)
                    log.WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss") & " : Errors Thread")
                    For x As Integer = 0 To Log_Events.Count - 1
                        log.WriteLine(Log_Events.Item(x))
                    Next
                    log.WriteLine()
                    log.Close()
                    log.Dispose()
                End If
                Log_Events.Clear()
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        ' Set even when disposing is False, so a later call with True no longer writes the log.
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        ' Take yourself off the Finalization queue
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

End Class
