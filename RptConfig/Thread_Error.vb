' Collects logged errors from a local SQLite error database into one delimited batch, sends it to
' a remote service over HTTP POST or a socket session, and removes the sent rows once the reply is
' acknowledged. Send_Error_Messages is the entry point: it sets up the configuration, builds the
' Xmit_Stats header, appends the output of Get_DB_Errors and starts one of the two
' BackgroundWorkers. Get_DB_Errors stores the newest TO_TSTMP of each table in Max_Web_Date and
' Max_Oth_Date, and Delete_DB_Errors uses them as cutoffs, so a read must come before a delete on
' the same instance. Completion handlers and the no-send branches call Dispose, which writes
' Log_Events to a log file when debugging is on.
Imports System.IO
Imports System.Net
Imports Common
Imports Common.Non_SQL
Imports Common.SQL_Cls

Public Class Thread_Error
    Implements IDisposable
    '********************************************************************************************************************************************************
    ' This class batches and sends errors that have a cnt > 1                                                                                                *
    '********************************************************************************************************************************************************

    Friend WithEvents Thread_Web As New ComponentModel.BackgroundWorker
    ''' <summary>
    ''' At most one of the two workers is started per Send_Error_Messages call, depending on the
    ''' configured communication method.
    ''' </summary>
    Friend WithEvents Thread_Socket As New ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Declared WithEvents so the session-open, binary-message and rejection events reach the
    ''' handlers below; a new client is created on each socket run.
    ''' </summary>
    Private WithEvents Stats_Client As pritaNex.FileClient
    ''' <summary>
    ''' Filled on the calling thread in Send_Error_Messages and read later on the worker thread to
    ''' build the outgoing message.
    ''' </summary>
    Dim Xmit_Stats As Global.Common.Non_SQL.Xmit_Stats_Data_Struc
    Public BigSpeed As New BigSpeed
    Dim disposed As Boolean = False
    Dim AsyncState As Object
    Dim Procedure As String
    Dim Arg As String
    Dim Cmd As String
    ''' <summary>
    ''' Request and Response are shared between the DoWork handler and the asynchronous callback
    ''' Error_Completed.
    ''' </summary>
    Dim Request As HttpWebRequest
    Dim Response As HttpWebResponse
    Dim DataStream As IO.Stream
    Dim Reader As IO.StreamReader

    Dim Errors_Sent As Integer = 0
    ''' <summary>
    ''' Stay empty until Get_DB_Errors reads a row; they then hold the last TO_TSTMP read, which is
    ''' the newest one because both queries sort ascending.
    ''' </summary>
    Dim Max_Web_Date As String = ""
    Dim Max_Oth_Date As String = ""
    Dim Store_No As Integer = 0
    ''' <summary>
    ''' Messages gathered during a run and written out by Cleanup.
    ''' </summary>
    Dim Log_Events As New List(Of String)

    '********************************************************************************************************************************************************
    ' This routine returns the last few logged errors                                                                                                       *
    '********************************************************************************************************************************************************
    Public Function Get_DB_Errors() As String

        Dim SQLite_Conn As New SQLite_Connectors(1)
        Dim Return_Errors As String = ""
        Dim Rows As Integer = 0

        ' If the connection does not open, the result is empty, which Send_Error_Messages treats
        ' as nothing to send.
        If Common.OpenConnection2(SQLite_Conn.Conn, Common.Error_DataBase, True, True) Then

            SQLite_Conn.Cmd.CommandText = "SELECT ARG, ERROR, CNT, METHOD, FROM_TSTMP, TO_TSTMP FROM WEB_ERROR WHERE CNT > 1 ORDER BY TO_TSTMP "

            SQLite_Conn.Rdr = SQLite_Conn.Cmd.ExecuteReader
            While SQLite_Conn.Rdr.Read
                Max_Web_Date = CType(SQLite_Conn.Rdr.Item(5), String)
                ' Builds one record per row, e.g. CNT 3 gives "|(3) from -
                ' to|method|arg|error{-}", with any "##" in the text fields replaced by "~~".
                Return_Errors += "|(" + SQLite_Conn.Rdr.Item(2).ToString + ") " + SQLite_Conn.Rdr.Item(4) + " - " + SQLite_Conn.Rdr.Item(5) + "|" + SQLite_Conn.Rdr.Item(3).Replace("##", "~~") + "|" + SQLite_Conn.Rdr.Item(0).Replace("##", "~~") + "|" + SQLite_Conn.Rdr.Item(1).Replace("##", "~~") + "{-}"
            End While
            SQLite_Conn.Rdr.Close()
            ' Rows is not incremented in the WEB_ERROR loop, so it is still 0 here; the 1000-row
            ' cap applies only to OTH_ERROR.
            If Rows < 1000 Then
                SQLite_Conn.Cmd.CommandText = "Select ARG, ERROR, CNT, METHOD, FROM_TSTMP, TO_TSTMP FROM OTH_ERROR ORDER BY TO_TSTMP"

                SQLite_Conn.Rdr = SQLite_Conn.Cmd.ExecuteReader
                While SQLite_Conn.Rdr.Read
                    ' At most 1000 rows go per send, but rows sharing the last row's TO_TSTMP are
                    ' still taken, since the delete removes every row up to Max_Oth_Date.
                    If Rows >= 1000 AndAlso SQLite_Conn.Rdr.Item(5).ToString <> Max_Oth_Date Then Exit While
                    Rows += 1
                    Max_Oth_Date = CType(SQLite_Conn.Rdr.Item(5), String)
                    ' Rows seen only once leave out the count and the end stamp, e.g.
                    ' "|from|method|arg|error{-}".
                    If SQLite_Conn.Rdr.Item(2) = 1 Then
                        Return_Errors += "|" + SQLite_Conn.Rdr.Item(4) + "|" + SQLite_Conn.Rdr.Item(3).Replace("##", "~~") + "|" + SQLite_Conn.Rdr.Item(0).Replace("##", "~~") + "|" + SQLite_Conn.Rdr.Item(1).Replace("##", "~~") + "{-}"
                    Else

                        Return_Errors += "|(" + SQLite_Conn.Rdr.Item(2).ToString + ") " + SQLite_Conn.Rdr.Item(4) + " - " + SQLite_Conn.Rdr.Item(5) + "|" + SQLite_Conn.Rdr.Item(3).Replace("##", "~~") + "|" + SQLite_Conn.Rdr.Item(0).Replace("##", "~~") + "|" + SQLite_Conn.Rdr.Item(1).Replace("##", "~~") + "{-}"
                    End If
                End While
                SQLite_Conn.Rdr.Close()
            End If
            SQLite_Conn.Conn.Close()
        End If
        SQLite_Conn.Dispose()
        Return Return_Errors

    End Function

    '********************************************************************************************************************************************************
    ' This routine deletes the last few logged errors                                                                                                       *
    '********************************************************************************************************************************************************
    Public Sub Delete_DB_Errors()

        Dim SQLite_Conn As New SQLite_Connectors(1)
        Dim Tot_Rows As Integer = 0
        If Common.OpenConnection2(SQLite_Conn.Conn, Common.Error_DataBase, True, True) Then

            ' Both deletes share one transaction, so either both tables are trimmed or neither is;
            ' on failure it rolls back, disposes the connection and rethrows to the caller.
            SQLite_Conn.Trx = SQLite_Conn.Conn.BeginTransaction
            Try
                SQLite_Conn.Cmd.Transaction = SQLite_Conn.Trx
                ' Uses the same CNT > 1 filter as the read, so single-count WEB_ERROR rows, which
                ' were never sent, are kept.
                SQLite_Conn.Cmd.CommandText = "DELETE FROM WEB_ERROR WHERE CNT > 1 AND TO_TSTMP <= @Max_Date"
                SQLite_Conn.Cmd.Parameters.Clear()
                SQLite_Conn.Cmd.Parameters.AddWithValue("@Max_Date", Max_Web_Date)
                SQLite_Conn.Cmd.ExecuteNonQuery()
                SQLite_Conn.Cmd.CommandText = "DELETE FROM OTH_ERROR WHERE TO_TSTMP <= @Max_Date"
                SQLite_Conn.Cmd.Parameters.Clear()
                SQLite_Conn.Cmd.Parameters.AddWithValue("@Max_Date", Max_Oth_Date)
                SQLite_Conn.Cmd.ExecuteNonQuery()
                SQLite_Conn.Trx.Commit()
            Catch
                SQLite_Conn.Trx.Rollback()
                SQLite_Conn.Dispose()
                Throw
            End Try
            ' After the commit, ERROR.LOG is removed only when both tables are empty; a failed
            ' file delete is ignored.
            SQLite_Conn.Cmd.Parameters.Clear()
            SQLite_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM WEB_ERROR "
            Tot_Rows += SQLite_Conn.Cmd.ExecuteScalar
            SQLite_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM OTH_ERROR "
            Tot_Rows += SQLite_Conn.Cmd.ExecuteScalar
            If Tot_Rows = 0 Then
                Try
                    My.Computer.FileSystem.DeleteFile(Global.Common.SQL_Cls.DataDir & "\ERROR.LOG")
                Catch ex As Exception

                End Try
            End If
            SQLite_Conn.Conn.Close()
        End If
        SQLite_Conn.Dispose()
    End Sub

    '********************************************************************************************************************************************************
    ' This routine will callback when complete and send the HTTP Request                                                                                    *
    '********************************************************************************************************************************************************
    Public Sub Error_Completed(ByVal Result As IAsyncResult)

        Try
            ' Errors such as a timeout or a failed HTTP status surface here and fall to the Catch,
            ' so no rows are deleted.
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream()
            Reader = New IO.StreamReader(DataStream)
            Dim ReturnD As String = Reader.ReadToEnd
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()
            ' Rows are removed only when the reply reports Processed_Ok; otherwise they stay for
            ' the next send.
            If Cmn_NonSQL.Return_HTTP_Stats_Response(ReturnD).Processed_Ok Then
                Log_Events.Add("Success sending Errors to " & Config.Common.Zentaza_Service_URL)
                Delete_DB_Errors()
            End If
        Catch ex As Exception
            Log_Events.Add("Error sending Errors to " & Config.Common.Zentaza_Service_URL & " : " & ex.Message)
        End Try
        ' Runs after success or failure, flushing Log_Events.
        Dispose()
    End Sub

    '********************************************************************************************************************************************************
    ' This routine will run in the context of a Thread and send the messages to the Zentaza Web Server                                                      *
    '********************************************************************************************************************************************************
    Public Sub Do_Work_Web_Error_WS() Handles Thread_Web.DoWork
        Try
            Log_Events.Add("Trying to send Errors to " & Config.Common.Zentaza_Service_URL)
            Dim Post_Data As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
            ' ContentLength must be the UTF-8 byte count, not the character count; for example "é"
            ' is one character but two bytes.
            Dim PostBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(Post_Data)
            Request = DirectCast(WebRequest.Create(Config.Common.Zentaza_Service_URL), HttpWebRequest)
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = PostBytes.Length
            Request.Method = "POST"
            Request.Timeout = 60000
            Request.KeepAlive = False

            DataStream = Request.GetRequestStream()
            DataStream.Write(PostBytes, 0, PostBytes.Length)
            DataStream.Close()
            ' DoWork returns once the response is pending, so the worker finishes early and
            ' Error_Completed runs later on a pool thread; AsyncState is never assigned, so
            ' Nothing is passed.
            Request.BeginGetResponse(New AsyncCallback(AddressOf Error_Completed), AsyncState)
        Catch ex As Exception
            ' A failure before the response is requested is only logged; Dispose is not called on
            ' this path.
            Log_Events.Add("Error sending Errors to " & Config.Common.Zentaza_Service_URL & " : " & ex.Message)
        End Try
    End Sub
    Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            Log_Events.Add("Trying to send Errors Socket")
            Stats_Client = New pritaNex.FileClient
            ' Opens the session to the local machine name when the services are running, otherwise
            ' to a fixed server name; the send itself happens in Send_it_Stats once the session
            ' opens.
            If Cmn_NonSQL.Services_Running() Then
                BigSpeed.open_stats_Session(Stats_Client, My.Computer.Name)
            Else
                BigSpeed.open_stats_Session(Stats_Client, "stats-server.example")
            End If
        Catch ex As Exception
            ' Exceptions take the same path as a rejected session: close, log and Dispose.
            Thread_Error_Session_Rejected(ex.Message)
        End Try
    End Sub
    Private Sub Thread_Error_Session_Rejected(msg As String) Handles Stats_Client.OnSessionRejected
        Stats_Client.CloseSession()
        Log_Events.Add("Error Sending Errors Socket : " & msg)
        Dispose()
    End Sub
    Private Sub Receive_Stats_Response(ByRef return_msg As Byte()) Handles Stats_Client.OnBinaryMessage
        ' Acts on the reply only when SessionState is 2; Dispose still follows, so a reply in any
        ' other state ends the run without deleting rows.
        If Stats_Client.SessionState = 2 Then
            Stats_Client.CloseSession()
            If Cmn_NonSQL.Return_Stats_Response(return_msg).Processed_Ok Then
                Log_Events.Add("Success Sending Errors Socket")
                Delete_DB_Errors()
            End If
        End If
        Dispose()
    End Sub
    Private Sub Send_it_Stats() Handles Stats_Client.OnSessionOpen
        ' ASCII encoding turns any non-ASCII character in the message into "?".
        Dim msg As Byte() = System.Text.Encoding.ASCII.GetBytes(Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats))
        If Not Stats_Client.SendBinaryMessage(msg) Then
            Thread_Error_Session_Rejected("Error Sending Error Data on Socket")
        End If
        Array.Clear(msg, 0, msg.Length)
    End Sub
    Public Sub Send_Error_Messages(Cfg As Common_Config_Struc)

        Log_Events.Clear()
        ' A Cfg equal to a default-valued structure means no configuration was passed, so the
        ' shared one is loaded instead.
        If Not Cfg.Equals(New Common_Config_Struc) Then
            Config.Common = Cfg
        Else
            Common.Exec_Load_Common_Config(Config.Common, True)
        End If

        Store_No = 0
        Dim Version As String = My.Application.Info.Version.ToString & " Rev." & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart.ToString
        ' Sets TLS 1.2 for the whole process before any web request is made.
        ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12


        Xmit_Stats.Task = "CATCH_ERROR_59"
        ' Store_No is 0, so the first Pharm_Info entry supplies the name, phone and city.
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Info(Store_No).Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Info(Store_No).Pharm_Phone
        Xmit_Stats.Parameters = Config.Common.Interface_Name & "|" & Config.Common.Pharm_Info(Store_No).Pharm_City & "|" & Version & "|" & My.Computer.Name & "{/}"
        Xmit_Stats.Return_Msg = ""
        Xmit_Stats.Version = Version
        ' If Get_DB_Errors adds nothing, Parameters keeps its header length, nothing is sent and
        ' the object is disposed.
        Dim Len_Before As Integer = Xmit_Stats.Parameters.Length
        Xmit_Stats.Parameters &= Get_DB_Errors()
        If Xmit_Stats.Parameters.Length > Len_Before Then
            ' The web path needs a method starting with "W", no "12P" in the disabled list and a
            ' non-blank URL; And evaluates every operand, so the URL is trimmed even when the
            ' method is not "W".
            If Config.Common.Comm_Method.StartsWith("W") And Not Config.Common.Comm_Method_Disabled.Contains("12P") And Config.Common.Zentaza_Service_URL.Trim.Length > 0 Then
                Thread_Web.RunWorkerAsync()
            ElseIf Config.Common.Comm_Method.StartsWith("S") And Not Config.Common.Comm_Method_Disabled.Contains("S") Then
                Thread_Socket.RunWorkerAsync()
            Else
                Dispose()
            End If
        Else
            Dispose()
        End If
    End Sub

    '********************************************************************************************************************************************************
    ' IDisposable Stuff                                                                                                                                     *
    '********************************************************************************************************************************************************
    Protected Sub Cleanup(ByVal disposing As Boolean)

        ' If you need thread safety, use a lock around these 
        ' operations, as well as in your methods that use the resource.
        If Not (Me.disposed) Then
            If (disposing) Then
                ' The log is appended only when debugging is active and there are events, under a
                ' timestamped header in Server_Requests.log.
                If Config.Common.Debug_Active And Log_Events.Count > 0 Then
                    Dim Log As New StreamWriter(Global.Common.SQL_Cls.DataDir & "\Server_Requests.log", True)
                    Log.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : Errors Thread")
                    For i As Integer = 0 To Log_Events.Count - 1
                        Log.WriteLine(Log_Events(i))
                    Next
                    Log.WriteLine()
                    Log.Close()
                    Log.Dispose()
                End If
                Log_Events.Clear()
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        ' The flag is set after the first call, so later calls skip the cleanup.
        Me.disposed = True
    End Sub

    ''' <summary>
    ''' Called from worker and callback threads as well as from the caller's thread.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        Cleanup(True)

        ' Take yourself off the Finalization queue 
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)

    End Sub
End Class
