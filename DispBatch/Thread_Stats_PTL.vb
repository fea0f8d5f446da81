' Sends a caller-supplied statistics string to the configured web service under task STATSPTL and,
' when the reply reports it processed, empties the STATS_PTL table. Send_Message_in_Thread fills
' Xmit_Stats and starts the worker, Run_Thread posts the XML body, and Message_Done parses the
' reply and disposes the instance. Failures are swallowed without logging.
Option Explicit On

Imports System.Net
Imports System.Threading.Thread
Imports System.Net.Mail
Imports Common.Non_SQL
Imports pritaNex

Public Class Thread_Stats_PTL
    Implements IDisposable

    Friend WithEvents Thread As New System.ComponentModel.BackgroundWorker

    Private Xmit_Stats As Xmit_Stats_Data_Struc
    Dim disposed As Boolean = False  ' To detect redundant calls
    Private AsyncState As Object
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As IO.Stream
    Private Reader As IO.StreamReader

    ''' <summary>
    ''' BeginGetResponse callback. Any exception, including one from EndGetResponse, is discarded
    ''' and the rows are kept, but Dispose still runs.
    ''' </summary>
    Public Sub Message_Done(ByVal Result As IAsyncResult)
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
        Catch ex As Exception
        End Try
        Dispose()
    End Sub

    ''' <summary>
    ''' Timeout bounds the synchronous request-stream write; the response is awaited through
    ''' BeginGetResponse with no separate timer here.
    ''' </summary>
    Sub Run_Thread() Handles Thread.DoWork
        Dim MESSAGE As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
        Try
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(MESSAGE)
            Request = System.Net.WebRequest.Create(Config.Common.Zentaza_Service_URL)
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = bytes.Length
            Request.Method = "POST"
            Request.Timeout = 60 * 1000
            Request.KeepAlive = False

            DataStream = Request.GetRequestStream()
            DataStream.Write(bytes, 0, bytes.Length)
            DataStream.Close()
            ' The IAsyncResult is not kept, because Message_Done receives it as its argument.
            Request.BeginGetResponse(New AsyncCallback(AddressOf Message_Done), AsyncState)
        Catch ex As Exception
            Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Msg is sent as given, blank or not; no worker is chosen by communication method, and the web
    ''' route is always used.
    ''' </summary>
    Public Sub Send_Message_in_Thread(ByVal Msg As String)

        Xmit_Stats.Task = "STATSPTL"
        Xmit_Stats.Parameters = Msg
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Thread.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' When the connection does not open nothing happens, and a failed DELETE is ignored.
    ''' </summary>
    Public Sub Delete_Stats()
        Dim Sql As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sql.Conn, Common.Stats_DataBase, True, False) Then
            Sql.Cmd = Sql.Conn.CreateCommand
            Sql.Cmd.CommandText = "DELETE FROM STATS_PTL"
            Try
                Sql.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            Sql.Conn.Close()
        End If
        Sql.Dispose()
    End Sub

#Region "IDisposable Support"

    Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Thread.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose

        Cleanup(True)
        System.GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
