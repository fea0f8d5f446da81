' Sends the accumulated statistics to a central service by one of three routes, chosen in
' Send_Message_in_Thread from the configured communication method: a web POST, a socket session or
' an e-mail attachment. Each route runs on its own background worker and builds the same text with
' Build_Stats_Message; a blank text makes the instance dispose itself without sending.
' Send_Message_in_Thread must run first, because it fills the header fields of Xmit_Stats and the
' worker then adds Parameters. When the reply reports the data processed, or the mail send raised
' no error, Delete_Stats empties the STATS2 and STATS_DETAIL tables, and a support type containing
' "F" empties them in any case. The completion and failure handlers call Dispose, so an instance
' serves one send.
Option Explicit On

Imports System.Net
Imports System.Threading.Thread
Imports System.Net.Mail
Imports Common.Non_SQL
Imports pritaNex

Public Class Thread_Stats
    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Mail As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Raises the session-open, rejected and binary-message events that drive the socket route
    ''' through Send_it_Stats, Stats_Session_Rejected and Receive_Stats_Response.
    ''' </summary>
    Private WithEvents Stats_Client As FileClient = New pritaNex.FileClient
    Private Xmit_Stats As Xmit_Stats_Data_Struc
    Dim disposed As Boolean = False  ' To detect redundant calls
    Dim BigSpeed As New Common.BigSpeed
    ''' <summary>
    ''' Passed as the state object to BeginGetResponse; Stats_Completed does not read it.
    ''' </summary>
    Private AsyncState As Object

    Private message As MailMessage
    ''' <summary>
    ''' The web request objects are fields because Stats_Completed runs later on a thread-pool
    ''' thread and must reach them, including in its Finally block.
    ''' </summary>
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As IO.Stream
    Private Reader As IO.StreamReader
    Private Const ThreadName As String = "Stats"

    ''' <summary>
    ''' Handles SendCompleted for the mail route. The table rows are deleted when e.Error is
    ''' Nothing, and the stats files are removed whatever the outcome.
    ''' </summary>
    Public Sub Async_Message_Completed(Sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)

        ' Disposing the message and its attachments releases the open handle on the STATS_ file,
        ' so the Delete_STATS_Files call below can remove it.
        message.Dispose()
        ' Sender is the SmtpClient created in Send_Mail, which is disposed here because Send_Mail
        ' returns before the send finishes.
        CType(Sender, SmtpClient).Dispose()
        If IsNothing(e.Error) Then
            Delete_Stats()
        End If
        ' With a support type containing "F", the tables are emptied even after a failed send.
        If License.Support_Type.Contains("F") Then Delete_Stats()
        Delete_STATS_Files()
        Dispose()
    End Sub

    Sub Send_By_Mail() Handles Thread_Mail.DoWork
        Send_Mail()
    End Sub

    ''' <summary>
    ''' Writes the statistics to a file, attaches it to a message and starts an asynchronous SMTP
    ''' send over SSL, whose outcome arrives in Async_Message_Completed. An empty path from
    ''' Create_Stats_File means there is nothing to send.
    ''' </summary>
    Private Sub Send_Mail()
        Dim File_name As String = Create_Stats_File()

        If File_name.Trim.Length > 0 Then
            Dim Fm As New System.Net.Mail.MailAddress(Config.Common.MAil_Userid, "Zentaza Info")

            Dim To_Addr As String = "stats.inbox@mail.example"
            Dim To_clinic As New MailAddress(To_Addr)

            message = New MailMessage(Fm, To_clinic)
            Dim SMTP As New SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)

            ' UseDefaultCredentials is set only when not running on Mono, but the Credentials
            ' assigned below replace the default credentials either way.
            If Type.GetType("Mono.Runtime") Is Nothing Then SMTP.UseDefaultCredentials = True
            SMTP.EnableSsl = True

            message.Subject = "ZENTAZA STATS"
            SMTP.Credentials = New NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)
            message.Sender = Fm
            message.IsBodyHtml = False
            Try

                ' Removing the handler before adding it keeps it from being attached twice;
                ' RemoveHandler on a handler that is not attached has no effect.
                RemoveHandler SMTP.SendCompleted, AddressOf Async_Message_Completed
                ' The attachment holds the file open until message is disposed in the completion
                ' handler.
                message.Attachments.Add(New System.Net.Mail.Attachment(File_name))

                ' Passed as the UserState of SendAsync; Async_Message_Completed does not read it.
                Dim Tokenize As String = "Async Mail"
                'if a new mail cmd is issued, msg existing may or may not be sent
                'only 1 msg can go at a time
                AddHandler SMTP.SendCompleted, AddressOf Async_Message_Completed
                SMTP.SendAsync(message, Tokenize)
            Catch ex As SmtpException
                ' When SendAsync throws an SmtpException, the completion handler never runs, so
                ' this block unhooks it and releases the message and client itself.
                RemoveHandler SMTP.SendCompleted, AddressOf Async_Message_Completed
                message.Dispose()
                SMTP.Dispose()
                Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message, "Mail Fail")
                Dispose()
            End Try
        Else
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Deletes each file in the data directory whose path contains "STATS_2". Names from
    ''' Create_Stats_File are STATS_ followed by a timestamp that begins with the year, so they
    ''' match. Files that cannot be deleted, such as one still attached to an unsent message, are
    ''' skipped silently.
    ''' </summary>
    Sub Delete_STATS_Files()
        Dim Files = My.Computer.FileSystem.GetFiles(SQL_Cls.DataDir)
        For n = 0 To Files.Count - 1
            If Files(n).ToString.Contains("STATS_2") Then
                Try
                    My.Computer.FileSystem.DeleteFile(Files(n))
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the full path of a new text file holding the statistics message, or an empty string
    ''' when the message is blank. The name is DataDir\STATS_ followed by a 17-digit timestamp down
    ''' to milliseconds and .txt, so files written in quick succession get distinct names.
    ''' </summary>
    Public Function Create_Stats_File() As String
        Dim Output As String = ""
        'cleanup
        Delete_STATS_Files()

        Dim Stats_Msg As String = Build_Stats_Message()

        If Stats_Msg.Trim.Length > 0 Then

            'create new stats file
            Output = SQL_Cls.DataDir & "\STATS_" & Format(Now, "yyyyMMddHHmmssfff") & ".txt"
            Dim tf As New IO.StreamWriter(Output)
            tf.WriteLine(Stats_Msg)
            tf.Close()
            tf.Dispose()
        End If

        Return Output
    End Function

    ''' <summary>
    ''' Empties STATS2 and STATS_DETAIL. Each DELETE has its own Try, so when the first fails the
    ''' error goes to Send_Error and the second still runs. If the connection does not open, nothing
    ''' is deleted and nothing is reported.
    ''' </summary>
    Public Sub Delete_Stats()
        Dim Sql As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql.Conn, Common.Stats_DataBase, True, False) Then
            Sql.Cmd = Sql.Conn.CreateCommand
            Sql.Cmd.CommandText = "DELETE FROM STATS2"
            Try
                Sql.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Common.Send_Error("Thread_Stats - Delete Stats", Sql.Cmd.CommandText, ex.Message)
            End Try
            Sql.Cmd.CommandText = "DELETE FROM STATS_DETAIL"
            Try
                Sql.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Common.Send_Error("Thread_Stats - Delete Stats", Sql.Cmd.CommandText, ex.Message)
            End Try
            Sql.Conn.Close()
        End If
        Sql.Dispose()
    End Sub

    ''' <summary>
    ''' BeginGetResponse callback for the web route. It reads the whole reply, parses it with
    ''' Return_HTTP_Stats_Response and deletes the rows only when Processed_Ok is set. Success
    ''' clears the saved local web error for this thread name. Any exception is saved as a local web
    ''' error instead, including the one EndGetResponse raises after Stats_Timeout aborts the
    ''' request.
    ''' </summary>
    Public Sub Stats_Completed(ByVal Result As IAsyncResult)
        Try
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream
            Reader = New IO.StreamReader(DataStream)
            Dim responseFromServer As String = Reader.ReadToEnd
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()
            Dim Local_Data As Non_SQL.Xmit_Stats_Data_Struc = Cmn_NonSQL.Return_HTTP_Stats_Response(responseFromServer)
            If Local_Data.Processed_Ok Then
                'data was saved so delete it.  
                Delete_Stats()
            End If

            Common.Delete_Local_Web_Error(ThreadName)
        Catch ex As System.Exception
            Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message, "End Stats WebService at " & Config.Common.Zentaza_Service_URL)
        Finally
            ' Closing an already closed reader, stream or response has no effect, so these calls
            ' matter only when an exception left one of them open.
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
        End Try
        If License.Support_Type.Contains("F") Then Delete_Stats()
        Dispose()
    End Sub

    ''' <summary>
    ''' Runs once, either when the response wait handle is signalled or when the timeout elapses.
    ''' Only the timeout case aborts the request, and that makes Stats_Completed fail into its
    ''' Catch.
    ''' </summary>
    Private Sub Stats_Timeout(ByVal State As Object, ByVal TimedOut As Boolean)
        If TimedOut Then CType(State, HttpWebRequest).Abort()
    End Sub

    ''' <summary>
    ''' Posts the statistics as a UTF-8 XML body. The body is written synchronously, and only the
    ''' response is awaited asynchronously.
    ''' </summary>
    Sub Do_Stats_Work_Web() Handles Thread_Web.DoWork

        Xmit_Stats.Parameters = Build_Stats_Message()
        If Xmit_Stats.Parameters.Trim.Length > 0 Then

            Dim MESSAGE As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)

            Try
                Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(MESSAGE)
                Request = System.Net.WebRequest.Create(Config.Common.Zentaza_Service_URL)
                Request.ContentType = "text/xml; charset=utf-8"
                Request.ContentLength = bytes.Length
                Request.Method = "POST"
                ' 60 * 1000 = 60,000 ms. Timeout does not apply to BeginGetResponse, so the wait
                ' registered below enforces the same limit on the response.
                Request.Timeout = 60 * 1000
                Request.ReadWriteTimeout = 60 * 1000
                Request.KeepAlive = False

                DataStream = Request.GetRequestStream()
                DataStream.Write(bytes, 0, bytes.Length)
                DataStream.Close()
                Dim Pending As IAsyncResult = Request.BeginGetResponse(New AsyncCallback(AddressOf Stats_Completed), AsyncState)
                ' With executeOnlyOnce set to True, Stats_Timeout fires a single time, after the
                ' response completes or after Request.Timeout ms.
                System.Threading.ThreadPool.RegisterWaitForSingleObject(Pending.AsyncWaitHandle, New System.Threading.WaitOrTimerCallback(AddressOf Stats_Timeout), Request, Request.Timeout, True)

            Catch ex As System.Exception
                Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, ex.Message, Config.Common.Zentaza_Service_URL)
                If DataStream IsNot Nothing Then DataStream.Close()
                Dispose()
            End Try
        Else
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Builds the message and then opens a session. The host is this machine when the local
    ''' services are running, otherwise a fixed host name. Sending continues in Send_it_Stats once
    ''' OnSessionOpen fires.
    ''' </summary>
    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork

        Xmit_Stats.Parameters = Build_Stats_Message()

        If Xmit_Stats.Parameters.Trim.Length > 0 Then
            Try
                If Cmn_NonSQL.Services_Running() Then
                    BigSpeed.open_stats_Session(Stats_Client, My.Computer.Name)
                Else
                    BigSpeed.open_stats_Session(Stats_Client, "statsdns.example")
                End If
            Catch ex As Exception
                Stats_Session_Rejected()
            End Try
        Else
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Common failure path for the socket route. It handles OnSessionRejected and is also called
    ''' when opening the session throws or SendBinaryMessage returns False.
    ''' </summary>
    Private Sub Stats_Session_Rejected() Handles Stats_Client.OnSessionRejected
        Stats_Client.CloseSession()
        Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "Socket Fail")
        Dispose()
    End Sub

    ''' <summary>
    ''' Handles the server's reply. The reply is parsed and the local web error cleared only while
    ''' SessionState is 2; in any other state the handler goes straight to the support-type check
    ''' and Dispose.
    ''' </summary>
    Private Sub Receive_Stats_Response(ByRef return_msg() As Byte) Handles Stats_Client.OnBinaryMessage

        If Stats_Client.SessionState = 2 Then
            Stats_Client.CloseSession()

            Common.Delete_Local_Web_Error(ThreadName)

            'data was saved so delete it.  
            If Cmn_NonSQL.Return_Stats_Response(return_msg).Processed_Ok Then Delete_Stats()
        End If
        If License.Support_Type.Contains("F") Then Delete_Stats()
        Dispose()
    End Sub

    ''' <summary>
    ''' ASCII encoding turns any character outside ASCII into '?' before sending.
    ''' </summary>
    Private Sub Send_it_Stats() Handles Stats_Client.OnSessionOpen
        Dim local_data As Xmit_Stats_Data_Struc

        'SEND IT OUT!!!!!!
        Dim msg_array As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats))

        If Not Stats_Client.SendBinaryMessage(msg_array) Then
            local_data.Return_Msg = "Error sending Data to Server"
            Stats_Session_Rejected()
        End If


    End Sub

    ''' <summary>
    ''' Entry point that fills the header fields, copies Comm_Method into Return_Msg and starts one
    ''' worker. A Comm_Method starting with "W" or blank after trimming selects the web route,
    ''' exactly "S" the socket route and exactly "M" mail. Any other value starts no worker. Calling
    ''' again while the chosen worker is still busy makes RunWorkerAsync throw.
    ''' </summary>
    Public Sub Send_Message_in_Thread()

        Xmit_Stats.Task = "STATS3"
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Xmit_Stats.Return_Msg = Config.Common.Comm_Method

        If Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.Trim.Length = 0 Then
            Thread_Web.RunWorkerAsync()
        ElseIf Config.Common.Comm_Method = "S" Then
            Thread_Socket.RunWorkerAsync()
        ElseIf Config.Common.Comm_Method = "M" Then
            Thread_Mail.RunWorkerAsync()
        End If

    End Sub

#Region "IDisposable Support"

    ''' <summary>
    ''' Disposes the web and socket workers once; the flag is set even when disposing is False.
    ''' </summary>
    Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Thread_Web.Dispose()
                Thread_Socket.Dispose()

            End If
        End If
        Me.disposed = True
    End Sub

    ''' <summary>
    ''' Called from the route completion and failure paths; a repeated call leaves the workers alone
    ''' because of the disposed flag.
    ''' </summary>
    Public Overridable Sub Dispose() Implements IDisposable.Dispose

        Cleanup(True)
        System.GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
