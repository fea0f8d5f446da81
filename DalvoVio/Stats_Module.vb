' Gathers usage statistics from the stats database into one delimited text message and posts it to
' a web service in the background. Build_Stats_Message reads the STATS2 summary rows and, once
' enough time has passed, the STATS_DETAIL rows. It returns an empty string when nothing should be
' sent. Thread_Stats runs Build_Stats_Message on a BackgroundWorker, posts the result and handles
' the reply in Message_Done, which deletes both tables only after the service reports success. The
' object disposes itself after handling a reply, when there is nothing to send, or when sending
' fails.
Imports System.IO
Imports System.Net.Mail
Imports Common.vb_Extensions
Imports Common.Non_SQL
Imports UAC_Module
Imports System.IO.File
Imports MySql.Data.MySqlClient
Imports DalvoVio.Main_Module


Module Stats_Module


#Region "Build message Stats"

    ''' <summary>
    ''' The layout has pharmacy and machine fields joined by "$$" and closed by "&amp;&amp;&amp;",
    ''' then one comma-separated entry per STATS2 row ended by "***". A detail block, when present,
    ''' starts with "%%%%%", the state and "$$", and uses "|" between its fields. Last_Tstmp tracks
    ''' the oldest summary timestamp.
    ''' </summary>
    Public Function Build_Stats_Message() As String

        Dim Last_Tstmp As Date = Now
        Dim Message As String = ""
        Dim Stat_Details As String = ""
        Dim x As Integer
        Dim Qty As Integer = 0
        Dim Y As Integer


        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)

        Y = 0
        With SQL

            If Common.OpenConnection2(.Conn, Common.Stats_DataBase, True, False) Then
                Try
                '
                ' Read the stats summary
                '
                .Cmd = .Conn.CreateCommand
                .Cmd.CommandText = "SELECT LAST_TSTMP,PRINT_TYPE,AUTO,MANUAL,REPRINT, MOIS FROM STATS2"
                .Rdr = .Cmd.ExecuteReader

                Last_Tstmp = Now

                Do While .Rdr.Read

                    ' The header is written only before the first summary row, so an empty STATS2
                    ' table leaves Message empty.
                    If Y = 0 Then
                        Message = Config.Common.Pharm_ID & "$$" & Config.Common.Pharm_Name & "$$"
                        Message += Config.Common.Pharm_Adr1 & "$$" & Config.Common.Pharm_Adr2 & "$$"
                        Message += Config.Common.Pharm_City & "$$" & Config.Common.Pharm_State & "$$"
                        Message += Config.Common.Pharm_Zip & "$$" & Config.Common.Pharm_Phone & "$$"
                        Message += Environment.MachineName & "$$"
                        Message += My.Application.Info.Version.ToString & "$$"
                        Message += Config.Common.Interface_Name & "$$"
                        Message += Config.Common.Pharm_DEA.ToString & "$$"
                        Message += Config.Common.Pharm_NPI.ToString & "&&&"
                    End If

                    If Cmn_NonSQL.REturn_Date(.Rdr(0)) < Last_Tstmp Then Last_Tstmp = Cmn_NonSQL.REturn_Date(.Rdr(0))

                    Message += .Rdr(0).ToString & "," & .Rdr(1).ToString & "," & .Rdr(2).ToString & "," & .Rdr(3).ToString & "," & .Rdr(4).ToString & "," & .Rdr(5).ToString & "***"

                    ' Qty sums the AUTO, MANUAL and REPRINT counts over all rows; for rows (2,1,0)
                    ' and (0,0,3) it is 6.
                    Qty += .Rdr(2) + .Rdr(3) + .Rdr(4)

                    Y += 1

                Loop
                .Rdr.Close()
                '
                'See if doing Stats
                '
                x = DateDiff(DateInterval.Hour, Last_Tstmp, Now)

                If Qty > 0 And x >= 12 Then 'just add 12 Hours since last stat


                    .Cmd.CommandText = "SELECT LAST_TSTMP,NDC, QTY, INTAKE_TIME, AGE_RANGE, MOIS FROM STATS_DETAIL"
                    .Rdr = .Cmd.ExecuteReader
                    Stat_Details = "%%%%%" & Config.Common.Pharm_State & "$$"
                    Dim Y2 As Date = Now
                    Do While .Rdr.Read

                        If Cmn_NonSQL.REturn_Date(.Rdr(0)) < Last_Tstmp Then Y2 = Cmn_NonSQL.REturn_Date(.Rdr(0))

                        Stat_Details += .Rdr(0) + "|" + .Rdr(1).ToString + "|" + .Rdr(2).ToString + "|" + .Rdr(3).ToString + "|" + .Rdr(4).ToString + "|" + .Rdr(5).ToString + "***"

                    Loop
                    .Rdr.Close()

                End If
                Finally
                ' The connection is closed even when a read throws, and the exception still
                ' reaches the caller.
                .Conn.Close()
                End Try


            End If
            '
            'If not enough stats then set to Nothing
            '
            If Qty = 0 Or x < 12 Or Config.Common.Comm_Method = "N" Or Config.Common.Comm_Method.Trim.Length = 0 Then
                Message = "" : Stat_Details = ""

            End If

            .Dispose()

        End With

        Return Message + Stat_Details

    End Function

#End Region

End Module
#Region "Web Dispatch Job"

Public Class Thread_Stats : Implements IDisposable


    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' This is the request payload. Send_Message_in_Thread sets its fixed fields and Run_Thread_Web
    ''' adds Parameters before it is serialized.
    ''' </summary>
    Dim Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc

    Dim disposed As Boolean = False


''' <summary>
''' Clears both stats tables after the service has acknowledged them. Each DELETE has its own Try,
''' so a failure on STATS2 is reported through Send_Error and STATS_DETAIL is still cleared.
''' </summary>
Public Sub Delete_Stats()


        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)

        '
        'Connect to MySQL
        '
        With SQL

            If Common.OpenConnection2(.Conn, Common.Stats_DataBase, True, False) Then
                .Cmd = .Conn.CreateCommand

                .Cmd.CommandText = "DELETE FROM STATS2"

                Try
                    .Cmd.ExecuteNonQuery()
                Catch Ex As Exception
                    Common.Send_Error("Thread_Stats - Delete Stats", .Cmd.CommandText, Ex.Message)
                End Try

                .Cmd.CommandText = "DELETE FROM STATS_DETAIL"

                Try
                    .Cmd.ExecuteNonQuery()
                Catch Ex As Exception
                    Common.Send_Error("Thread_Stats - Delete Stats", .Cmd.CommandText, Ex.Message)
                End Try
                .Conn.Close()

            End If
            .Dispose()
        End With


    End Sub

    ''' <summary>
    ''' These are held as fields because the response is read in a thread-pool callback after DoWork
    ''' has returned.
    ''' </summary>
    Dim AsyncState As Object
    Dim message As System.Net.Mail.MailMessage
    Dim Request As System.Net.HttpWebRequest
    Dim Response As System.Net.HttpWebResponse
    Dim DataStream As Stream
    Dim Reader As StreamReader


    ''' <summary>
    ''' EndGetResponse throws if Response_Timeout aborted the request or the server failed. The
    ''' Catch then reports the error, and the stats rows are kept for a later send.
    ''' </summary>
    Public Sub Message_Done(ByVal Result As IAsyncResult)
        Try

            Response = DirectCast(Request.EndGetResponse(Result), System.Net.HttpWebResponse)

            DataStream = Response.GetResponseStream()

            Reader = New StreamReader(DataStream)

            Dim callback As String = Reader.ReadToEnd

            DataStream.Close() : Reader.Close() : Response.Close() : Request.Abort()


            '
            ' See if Ok to clean up
            '
            If Cmn_NonSQL.Return_HTTP_Stats_Response(callback).Processed_Ok Then

                '
                'Got Positive Ack, so Delete Transmitted Records
                '
                Delete_Stats()

            End If

        Catch ex As Exception
            Common.Send_Error("Thread Stats", Config.Common.Comm_Method, ex.Message)
        Finally
            ' Closes again for paths that threw before the closes above; closing an already closed
            ' stream, reader or response has no effect.
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
        End Try

        Me.Dispose()

    End Sub
    ''' <summary>
    ''' HttpWebRequest.Timeout is not applied to BeginGetResponse, so this wait callback aborts the
    ''' request when no response arrives within the timeout. Abort makes the pending callback run
    ''' and fail in EndGetResponse.
    ''' </summary>
    Private Sub Response_Timeout(ByVal state As Object, ByVal timedOut As Boolean)
        If timedOut Then DirectCast(state, System.Net.HttpWebRequest).Abort()
    End Sub

    Public Sub Run_Thread_Web() Handles Thread_Web.DoWork

        Dim Data As String

        ' An empty result means too little data or sending is disabled, and then nothing is
        ' posted.
        Xmit_Stats.Parameters = DalvoVio.Stats_Module.Build_Stats_Message

        If Xmit_Stats.Parameters.Trim.Length > 0 Then

            Data = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)

            Try

                Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(Data)
                Me.Request = DirectCast(System.Net.WebRequest.Create(Config.Common.Zentaza_Service_URL), System.Net.HttpWebRequest)
                Request.ContentType = "text/xml; charset=utf-8"
                Request.ContentLength = byteArray.Length
                Request.Method = "POST"
                Request.Timeout = 60000
                Request.KeepAlive = False
                DataStream = Request.GetRequestStream

                DataStream.Write(byteArray, 0, byteArray.Length)
                DataStream.Close()

                ' The body is already written, and the response is awaited asynchronously so
                ' DoWork can return; Message_Done disposes this object later.
                Dim Pending As IAsyncResult = Request.BeginGetResponse(AddressOf Message_Done, AsyncState)
                ' With executeOnlyOnce set to True, the timeout check fires at most once, after
                ' 60000 ms without a response.
                System.Threading.ThreadPool.RegisterWaitForSingleObject(Pending.AsyncWaitHandle, AddressOf Response_Timeout, Request, Request.Timeout, True)

            Catch ex As Exception
                Common.Send_Error("Thread Stats", Config.Common.Comm_Method, ex.Message)
                If DataStream IsNot Nothing Then
                    Try
                        DataStream.Close()
                    Catch
                    End Try
                End If
                Me.Dispose()
            End Try

        Else
            Me.Dispose()

        End If

    End Sub


    Public Sub Send_Message_in_Thread()


        Xmit_Stats.Task = "STATS3"
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Xmit_Stats.Return_Msg = Config.Common.Comm_Method

        '
        'Has to be Web, else get outta here !
        '
        If Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.Trim.Length = 0 Then

            Thread_Web.RunWorkerAsync()

        End If

    End Sub
''' <summary>
''' The disposed flag lets only the first call dispose Thread_Web, since several paths of the send
''' sequence call Dispose.
''' </summary>
Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not disposed Then
            If disposing Then
                Thread_Web.Dispose()
            End If
        End If
        disposed = True
    End Sub

    Public Overridable Sub Dispose() Implements System.IDisposable.Dispose
        ' don't change this code.  Put cleanup code in Protected Sub Cleanup and call from here.
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub


End Class


#End Region
