' Asks a remote service which patch is available, over HTTP or a socket session, and reports the
' outcome through the Find_Good or Find_Fail event. Find_Patches fills Xmit_Stats and starts one
' background worker, and the web or socket reply handler parses the response into Patch1 through
' Patch_Find_Good, or calls Patch_Find_Fail. Both handlers only set Patch_Check_Completed. A
' one-second timer polls that flag under Patch_Lock, raises the event and disposes the instance,
' so events arrive on the timer's thread.
Imports Common.Non_SQL
Imports Common.SQL_Cls
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Timers

Public Class Thread_Download_Patches
    Implements IDisposable
    Friend WithEvents Thread_Web As New BackgroundWorker
    Friend WithEvents Thread_Socket As New BackgroundWorker

    Private disposed As Boolean = False
    Private Xmit_Stats As Xmit_Stats_Data_Struc
    Dim BigSpeed As New Common.BigSpeed
    Private WithEvents Patch_Find_Timer As New System.Timers.Timer(1000)
    ''' <summary>
    ''' Result flag shared between the reply handlers and the timer: "N" means still waiting, "G"
    ''' means patches were parsed, "F" means failed. Nothing here sets it back to "N".
    ''' </summary>
    Private Patch_Check_Completed As String = "N"
    Dim Patch_Timer_Count As Int32 = 0
    Private ReadOnly Patch_Lock As New Object
    ''' <summary>
    ''' With the 1000 ms timer interval, 30 waiting ticks give the service about 30 seconds before
    ''' the request is failed.
    ''' </summary>
    Dim Patch_Timer_Max_Count As Int32 = 30
    Private WithEvents Patch_BS_Client As New pritaNex.FileClient
    Dim AsyncState As Object

    Public Event Find_Fail(ByVal Msg As String)
    Public Event Find_Good()
    Public Vers_Info As FileVersionInfo
    Dim Request As HttpWebRequest
    Dim Response As HttpWebResponse
    Dim DataStream As Stream
    Dim Reader As StreamReader

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Clears Patch1 and then scans every "|"-separated entry, so Patch1 ends up holding the last
    ''' entry that qualifies, or stays empty when none does.
    ''' </summary>
    Public Sub Patch_Find_Good(ByVal Return_Struc As Xmit_Stats_Data_Struc)

        Patch1.Component = ""
        Patch1.Extension = ""
        Patch1.Patch_Version = 0
        Patch1.Downloaded = False
        Patch1.Download_Size = 0

        If Return_Struc.Parameters.Trim.Length > 0 Then
            Dim Patches() As String = Split(Return_Struc.Parameters, "|")
            For i1 As Integer = 0 To Patches.Length - 1
                Dim Component() As String = Split(Patches(i1), ";")
                ' Entries must have exactly five ";" fields, in the order
                ' component;extension;version;size;application version. Other entries are skipped.
                ' A non-numeric version or size makes CInt throw.
                If Component.Length = 5 Then
                    ' When the component's file already exists locally, the entry is kept only if
                    ' its version differs from the major version read from Zentaza_Patcher.exe and
                    ' its fifth field equals this application's version.
                    If My.Computer.FileSystem.FileExists(ProgramDir & "\" & Component(0) & "." & Component(1)) Then
                        Vers_Info = System.Diagnostics.FileVersionInfo.GetVersionInfo(ProgramDir & "\Zentaza_Patcher.exe")
                        If Vers_Info.FileMajorPart.ToString <> Component(2) And Component(4) = My.Application.Info.Version.ToString Then
                            Patch1.Component = Component(0)
                            Patch1.Extension = Component(1)
                            Patch1.Patch_Version = CInt(Component(2))
                            Patch1.Downloaded = False
                            Patch1.Download_Size = CInt(Component(3))
                        End If
                    Else
                        ' When the file is missing, the entry is taken unconditionally. For
                        ' example, "Upd;exe;3;10240;x" yields Component "Upd", Extension "exe",
                        ' Patch_Version 3 and Download_Size 10240.
                        Patch1.Component = Component(0)
                        Patch1.Extension = Component(1)
                        Patch1.Patch_Version = CInt(Component(2))
                        Patch1.Downloaded = False
                        Patch1.Download_Size = CInt(Component(3))
                    End If
                End If
            Next
        End If
        ' Only after Patch1 is fully written does the flag let the timer raise Find_Good.
        Patch_Check_Completed = "G"
    End Sub

    Public Sub Patch_Find_Fail(ByVal Return_Struc As Xmit_Stats_Data_Struc)
        Patch_Check_Completed = "F"
    End Sub


    ''' <summary>
    ''' Runs on a timer thread. The lock keeps the flag and Xmit_Stats.Return_Msg consistent with
    ''' the reply handlers that write them.
    ''' </summary>
    Private Sub Patch_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Patch_Find_Timer.Elapsed
        SyncLock Patch_Lock
            If Patch_Check_Completed = "N" Then
                Patch_Timer_Count += 1
                ' On the 30th tick the request is failed. The Find_Fail event itself fires on the
                ' next tick, when the "F" branch runs.
                If Patch_Timer_Count >= Patch_Timer_Max_Count Then
                    Xmit_Stats.Return_Msg = "Could Not connect to Server"
                    Patch_Find_Fail(Xmit_Stats)
                End If
            ElseIf Patch_Check_Completed = "G" Then
                Patch_Find_Timer.Stop()
                RaiseEvent Find_Good()
                ' Dispose releases the workers, so Find_Patches cannot be run again on this
                ' instance.
                Dispose()
            ElseIf Patch_Check_Completed = "F" Then
                Patch_Find_Timer.Stop()
                RaiseEvent Find_Fail(Xmit_Stats.Return_Msg)
                Dispose()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Callback for BeginGetResponse. It reads the whole body as the XML reply and closes every
    ''' stream before taking the lock, so the lock is held only while parsing.
    ''' </summary>
    Public Sub VersionCompleted(ByVal Result As IAsyncResult)
        Try
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream
            Reader = New StreamReader(DataStream)
            Dim Received_XML_String As String = Reader.ReadToEnd

            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()

            SyncLock Patch_Lock
                Xmit_Stats = Cmn_NonSQL.Return_Stats_Response(Received_XML_String)
                If Xmit_Stats.Processed_Ok Then
                    Patch_Find_Good(Xmit_Stats)
                Else
                    Patch_Find_Fail(Xmit_Stats)
                End If
            End SyncLock
        Catch ex As Exception
            ' Any of these may still be Nothing, depending on where the failure happened, so each
            ' one is checked before it is closed.
            If DataStream IsNot Nothing Then DataStream.Close()
            If Reader IsNot Nothing Then Reader.Close()
            If Response IsNot Nothing Then Response.Close()
            If Request IsNot Nothing Then Request.Abort()
            SyncLock Patch_Lock
                Xmit_Stats.Return_Msg = "Error Reading Web Service Response :  " & ex.Message
                Patch_Find_Fail(Xmit_Stats)
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the Thread_Web worker. It only sends the request; the reply is handled later by
    ''' VersionCompleted on another thread.
    ''' </summary>
    Public Sub Do_Work_Web() Handles Thread_Web.DoWork
        Dim Send_Xml_Stats As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
        Try
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(Send_Xml_Stats)
            Request = HttpWebRequest.Create(Config.Common.Zentaza_Service_URL)
            Request.ContentType = "text/xml; charset=utf-8"
            ' The content length is the UTF-8 byte count, not the character count, so non-ASCII
            ' text in the message is sized correctly.
            Request.ContentLength = bytes.Length
            Request.Method = "POST"
            Request.Timeout = 60000
            Request.KeepAlive = False

            DataStream = Request.GetRequestStream
            DataStream.Write(bytes, 0, bytes.Length)

            DataStream.Close()

            ' Returns at once. A reply that never arrives is caught by the 30-tick timer rather
            ' than by this call.
            Request.BeginGetResponse(AddressOf VersionCompleted, AsyncState)
        Catch ex As Exception
            Xmit_Stats.Return_Msg = "Error Calling Web Service :  " & ex.Message
            If DataStream IsNot Nothing Then DataStream.Close()
            If Reader IsNot Nothing Then Reader.Close()
            If Response IsNot Nothing Then Response.Close()
            If Request IsNot Nothing Then Request.Abort()
            Patch_Find_Fail(Xmit_Stats)
        End Try
    End Sub

    ''' <summary>
    ''' Opening the session leads to Send_it_Stats through OnSessionOpen. An exception while opening
    ''' is routed to the same rejection path as a refused session.
    ''' </summary>
    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            BigSpeed.open_stats_Session(Patch_BS_Client, "statshost.example")
        Catch ex As Exception
            Stats_Session_Rejected()
        End Try
    End Sub

    ''' <summary>
    ''' Shared failure path for refused sessions, open errors and send errors. It closes the session
    ''' and marks the request failed.
    ''' </summary>
    Private Sub Stats_Session_Rejected() Handles Patch_BS_Client.OnSessionRejected
        Patch_BS_Client.CloseSession()
        Xmit_Stats.Return_Msg = "Socket Session Rejected"
        Xmit_Stats.Processed_Ok = False
        Patch_Find_Fail(Xmit_Stats)
    End Sub

    Private Sub Receive_Stats_Response(ByRef return_msg() As Byte) Handles Patch_BS_Client.OnBinaryMessage
        ' Messages arriving in any session state other than open are ignored.
        If Patch_BS_Client.SessionState = pritaNex.ESessionState.ssOpen Then
            ' The session is closed before parsing because only one reply is expected.
            Patch_BS_Client.CloseSession()
            SyncLock Patch_Lock
                Xmit_Stats = Cmn_NonSQL.Return_Stats_Response(return_msg)
                If Xmit_Stats.Processed_Ok Then
                    Patch_Find_Good(Xmit_Stats)
                Else
                    Patch_Find_Fail(Xmit_Stats)
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Sends the request as ASCII bytes once the session is open. The reply arrives later through
    ''' Receive_Stats_Response.
    ''' </summary>
    Private Sub Send_it_Stats() Handles Patch_BS_Client.OnSessionOpen
        Dim Return_Struc1 As New Xmit_Stats_Data_Struc
        Dim Return_Str As String = Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats)
        Dim Return_Msg() As Byte = System.Text.Encoding.ASCII.GetBytes(Return_Str)
        If Not Patch_BS_Client.SendBinaryMessage(Return_Msg) Then
            Return_Struc1.Return_Msg = "Error sending Data to Server"
            Stats_Session_Rejected()
            ' This line runs after the rejection, so a timer tick that comes later reports the
            ' send error instead of "Socket Session Rejected".
            Xmit_Stats.Return_Msg = Return_Struc1.Return_Msg
            Return
        End If
    End Sub

    Public Sub Find_Patches()
        ' The timer starts before any worker runs, so even the immediate failure below is reported
        ' through Find_Fail on the next tick.
        Patch_Find_Timer.Start()
        Xmit_Stats.Parameters = ""
        If Common.Run_In_LTC_Mode Then
            ' "EMAR" goes to the service as the request parameter only in LTC mode. Otherwise the
            ' parameter is empty.
            Xmit_Stats.Parameters = "EMAR"
        End If
        Xmit_Stats.Processed_Ok = True
        Xmit_Stats.Return_Msg = ""
        Xmit_Stats.Status_Active = True
        Xmit_Stats.Task = "PATCH_PATCHER"
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone

        'Call web server to find patches
        If Config.Common.Comm_Method = "WP" Or Config.Common.Comm_Method = "WG" Or Config.Common.Comm_Method = "W" Or Config.Common.Comm_Method.Trim.Length = 0 Then
            ' The web path is used for "WP", "WG", "W" or a blank setting. The socket path is used
            ' only for "S".
            Thread_Web.RunWorkerAsync()
        ElseIf Config.Common.Comm_Method = "S" Then
            Thread_Socket.RunWorkerAsync()
        Else
            Xmit_Stats.Return_Msg = "No Valid Communication Method to look for Patches"
            Xmit_Stats.Processed_Ok = False
            Patch_Find_Fail(Xmit_Stats)
        End If
    End Sub

    ''' <summary>
    ''' The flag guards against disposing the workers twice. The timer and socket client are not
    ''' released here.
    ''' </summary>
    Protected Sub Cleanup(ByVal disposing As Boolean)

        ' Check to see if Dispose has already been called.
        If Not Me.disposed Then
            If disposing Then
                ' Dispose managed resources.
                Me.Thread_Web.Dispose()
                Me.Thread_Socket.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
