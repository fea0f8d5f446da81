' Reports an unhandled exception to the web service. Send_Unhandled loads the configuration, packs
' the exception details into one pipe-separated Parameters string and starts the worker. Do_Work
' then posts the string, and Unhandled_Completed reads the reply and raises Thread_Completed.
' Failures are appended to a local log file and passed to Send_Error, and both the completion
' handler and every failure path call Dispose. The class keeps its own Common and Cmn_NonSQL
' objects, released in Cleanup, and its own Config.
Option Explicit On

Imports System.Net

Public Class Thread_Unhandled

    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Dim Common As New Common.SQL_Cls(Nothing)
    Dim Config As Common.Non_SQL.Config_Struc
    Dim Cmn_NonSQL As New Common.Non_SQL
    Dim Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Dim disposed As Boolean = False  ' To detect redundant calls
    Private AsyncState As Object
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As IO.Stream
    Private Reader As IO.StreamReader

    ''' <summary>
    ''' Raised only after a reply is read without an exception, so listeners are not told about
    ''' failures.
    ''' </summary>
    Public Event Thread_Completed()

    ''' <summary>
    ''' The reply body is read but not parsed. On error, a WebException's own Response is closed as
    ''' well before the failure is logged and reported.
    ''' </summary>
    Public Sub Unhandled_Completed(ByVal Result As IAsyncResult)
        Try
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream
            Reader = New IO.StreamReader(DataStream)
            Dim responseFromServer As String = Reader.ReadToEnd
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()
            RaiseEvent Thread_Completed()
        Catch ex As Exception
            If TypeOf ex Is WebException AndAlso DirectCast(ex, WebException).Response IsNot Nothing Then DirectCast(ex, WebException).Response.Close()
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
            Log_Unhandled("Error :" & ex.Message)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Config.Common.Comm_Method, ex.Message)
        End Try
        Dispose()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; Xmit_Stats must already hold the task and parameters set in
    ''' Send_Unhandled.
    ''' </summary>
    Sub Do_Work() Handles Thread_Web.DoWork
        Try
            Dim MESSAGE As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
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
            Request.BeginGetResponse(New AsyncCallback(AddressOf Unhandled_Completed), AsyncState)
        Catch ex As Exception
            Log_Unhandled("Error :" & ex.Message)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Config.Common.Comm_Method, ex.Message)
            Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line to a fixed log file (the True argument selects append), creating the file
    ''' when it is absent.
    ''' </summary>
    Public Sub Log_Unhandled(ByVal Msg As String)
        Dim tf As New IO.StreamWriter("C:\ProgramData\Zentaza\Unhandled.log", True)
        tf.WriteLine(Msg)
        tf.Close()
        tf.Dispose()
    End Sub


    ''' <summary>
    ''' A Cfg equal to a default Common_Config_Struc counts as "no configuration passed", so one is
    ''' loaded through Exec_Load_Config instead. Parameters becomes
    ''' Interface_Name|Pharm_City|version{/} followed by the seven detail fields and a timestamp,
    ''' all joined by "|".
    ''' </summary>
    Public Sub Send_Unhandled(ByVal Cfg As Common.Non_SQL.Common_Config_Struc, ByVal Sender As String, ByVal Msg As String, ByVal Print_Caller As String, ByVal InnerException As String, ByVal baseException As String, ByVal TargetSite As String, ByVal Stack As String)
        If Not Cfg.Equals(New Common.Non_SQL.Common_Config_Struc()) Then
            Config.Common = Cfg
        Else
            Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
        End If

        Xmit_Stats.Task = "UNHANDLED_6.0"
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Stats.Parameters = Config.Common.Interface_Name & "|" & Config.Common.Pharm_City & "|" & My.Application.Info.Version.ToString & "{/}"
        Xmit_Stats.Return_Msg = ""
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Try
            ' Each field has "##" replaced by "~~", so "A##B" is sent as "A~~B". A Nothing
            ' argument makes Replace throw, and then the report is logged locally instead of being
            ' sent.
            Xmit_Stats.Parameters &= Sender.Replace("##", "~~") & "|" & Msg.Replace("##", "~~") & "|" & Print_Caller.Replace("##", "~~") _
                         & "|" & InnerException.Replace("##", "~~") & "|" & baseException.Replace("##", "~~") _
                         & "|" & TargetSite.Replace("##", "~~") & "|" & Stack.Replace("##", "~~") _
                         & "|" & Format(Now, "yyyy-MM-dd HH:mm:ss")
            Thread_Web.RunWorkerAsync()
        Catch ex As Exception
            Log_Unhandled("Error :" & ex.Message)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Config.Common.Comm_Method, ex.Message)
            Dispose()
        End Try

    End Sub


#Region "IDisposable Support"

    ''' <summary>
    ''' Disposes the worker, Common and Cmn_NonSQL only on the first call.
    ''' </summary>
    Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Thread_Web.Dispose()
                Common.Dispose()
                Cmn_NonSQL.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        Cleanup(True)
        System.GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
