' Looks up, by either an HTTP POST to a configured service URL or a binary socket session, whether
' a patch entry applies and loads the chosen entry into Patch1. Find_Patches fills the shared
' Xmit_Stats request, starts the one-second poll timer and hands the work to one of two background
' workers. The web callback or the socket handlers parse the reply and call Patch_Find_Good or
' Patch_Find_Fail, which only set the Patch_Check_Completed flag. The timer tick reads that flag,
' raises Find_Good or Find_Fail, then disposes the object, which may append the collected log
' lines to a file.
Imports System.ComponentModel
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Timers
Imports Common
Public Class Thread_Patch_Patcher
    Implements IDisposable

    Friend WithEvents Thread_Web As New BackgroundWorker
    Friend WithEvents Thread_Socket As New BackgroundWorker
    Private disposed As Boolean = False
    Private Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Public BigSpeed As New Common.BigSpeed
    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread once a second, so with Patch_Timer_Max_Count at 30
    ''' a lookup that never reports is failed after about 30 seconds.
    ''' </summary>
    Private WithEvents Patch_Find_Timer As New System.Timers.Timer(1000)
    ''' <summary>
    ''' Holds "N" while pending, "G" after success and "F" after failure; it is written by
    ''' Patch_Find_Good and Patch_Find_Fail and read by the timer tick.
    ''' </summary>
    Private Patch_Check_Completed As String = "N"
    Private Patch_Timer_Count As Integer = 0
    Private Patch_Timer_Max_Count As Integer = 30
    Private WithEvents Patch_BS_Client As New pritaNex.FileClient
    Private AsyncState As Object
    Public Event Find_Fail(ByVal Msg As String)
    Public Event Find_Good()
    Public Vers_Info As FileVersionInfo
    ''' <summary>
    ''' Lines gathered during one lookup; Find_Patches clears them and Cleanup writes them out.
    ''' </summary>
    Private Log_Events As New List(Of String)

    ''' <summary>
    ''' Parameters holds entries separated by "|", each with five ";" fields: component, extension,
    ''' patch version, download size and the application version it targets.
    ''' </summary>
    Public Sub Patch_Find_Good(ByVal Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)
        ' Patch1 is reset first, so a reply with no qualifying entry leaves it empty while the
        ' lookup still counts as good.
        Patch1.Component = ""
        Patch1.Extension = ""
        Patch1.Patch_Version = 0
        Patch1.Downloaded = False
        Patch1.Download_Size = 0
        If Return_Struc.Parameters.Trim.Length > 0 Then
            Dim A1() As String = Split(Return_Struc.Parameters, "|")
            For x As Integer = 0 To A1.Length - 1
                Dim A2() As String = Split(A1(x), ";")
                If A2.Length = 5 Then
                    ' If the component file is already present, it is taken only when the major
                    ' version of Zentaza_Patcher.exe differs and the entry targets this
                    ' application's version. A missing file is always taken.
                    If My.Computer.FileSystem.FileExists(SQL_Cls.ProgramDir & "\" & A2(0) & "." & A2(1)) Then
                        Vers_Info = FileVersionInfo.GetVersionInfo(SQL_Cls.ProgramDir & "\" & "Zentaza_Patcher.exe")
                        If Vers_Info.FileMajorPart.ToString <> A2(2) And A2(4) = My.Application.Info.Version.ToString Then
                            Patch1.Component = A2(0)
                            Patch1.Extension = A2(1)
                            Patch1.Patch_Version = CInt(A2(2))
                            Patch1.Downloaded = False
                            Patch1.Download_Size = CInt(A2(3))
                        End If
                    Else
                        Patch1.Component = A2(0)
                        Patch1.Extension = A2(1)
                        Patch1.Patch_Version = CInt(A2(2))
                        Patch1.Downloaded = False
                        Patch1.Download_Size = CInt(A2(3))
                    End If
                End If
            Next
        End If
        ' Set after parsing so the timer sees success only once Patch1 is filled.
        Patch_Check_Completed = "G"
    End Sub

    Public Sub Patch_Find_Fail(ByVal Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)
        Patch_Check_Completed = "F"
    End Sub

    ''' <summary>
    ''' The timer never raises the events directly from the workers; it polls the flag so a late or
    ''' missing reply is turned into a failure by count alone.
    ''' </summary>
    Private Sub Patch_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Patch_Find_Timer.Elapsed
        If Patch_Check_Completed = "N" Then
            Patch_Timer_Count += 1
            ' Patch_Find_Fail sets the flag to "F", so Find_Fail is raised on the following tick,
            ' about 31 seconds after Find_Patches.
            If Patch_Timer_Count >= Patch_Timer_Max_Count Then
                Xmit_Stats.Return_Msg = "Could Not connect to Server"
                Patch_Find_Fail(Xmit_Stats)
            End If
        ElseIf Patch_Check_Completed = "G" Then
            Patch_Find_Timer.Stop()
            RaiseEvent Find_Good()
            ' Dispose runs after Find_Good's handlers return, so handlers can still read Patch1
            ' and Vers_Info.
            Me.Dispose()
        ElseIf Patch_Check_Completed = "F" Then
            Patch_Find_Timer.Stop()
            RaiseEvent Find_Fail(Xmit_Stats.Return_Msg)
            Me.Dispose()
        End If
    End Sub

#Region "Web Stuff"

    ''' <summary>
    ''' Shared between the DoWork handler and the response callback, which runs on another thread
    ''' after BeginGetResponse.
    ''' </summary>
    Dim Request As HttpWebRequest
    Dim Response As HttpWebResponse
    Dim DataStream As Stream
    Dim Reader As StreamReader

    ''' <summary>
    ''' Callback for BeginGetResponse; reads the whole reply as text and lets Return_Stats_Response
    ''' turn it into Xmit_Stats before choosing success or failure.
    ''' </summary>
    Public Sub VersionCompleted(ByVal Result As IAsyncResult)
        Try
            Response = CType(Request.EndGetResponse(Result), HttpWebResponse)
            DataStream = Response.GetResponseStream()
            Reader = New System.IO.StreamReader(DataStream)
            Dim Msg As String = Reader.ReadToEnd()
            DataStream.Close()
            Reader.Close()
            Response.Close()
            ' The streams are closed before parsing, so any parsing exception only reaches the
            ' catch with resources already released.
            Request.Abort()
            Xmit_Stats = Cmn_NonSQL.Return_Stats_Response(Msg)
            If Xmit_Stats.Processed_Ok Then
                Log_Events.Add("Success in Finding Patch Patcher with " & Config.Common.Zentaza_Service_URL)
                Patch_Find_Good(Xmit_Stats)
            Else
                Log_Events.Add("Failure in Finding Patch Patcher with " & Config.Common.Zentaza_Service_URL & " : " & Xmit_Stats.Return_Msg)
                Patch_Find_Fail(Xmit_Stats)
            End If
        Catch Ex As Exception
            Log_Events.Add("Failure in Finding Patch Patcher with " & Config.Common.Zentaza_Service_URL & " : " & Ex.Message)
            If DataStream IsNot Nothing Then DataStream.Close()
            If Reader IsNot Nothing Then Reader.Close()
            If Response IsNot Nothing Then Response.Close()
            If Request IsNot Nothing Then Request.Abort()
            Patch_Find_Fail(Xmit_Stats)
        End Try
    End Sub

    ''' <summary>
    ''' Posts the UTF-8 request text and returns as soon as the response is requested; the result
    ''' arrives in VersionCompleted.
    ''' </summary>
    Public Sub Do_Work_Web_Patch_Patcher() Handles Thread_Web.DoWork
        Dim msg As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
        Try
            Dim Data As Byte() = Encoding.UTF8.GetBytes(msg)
            Log_Events.Add("Trying to Find Patch to Patcher with " & Config.Common.Zentaza_Service_URL)
            Request = CType(WebRequest.Create(Config.Common.Zentaza_Service_URL), HttpWebRequest)
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = Data.Length
            Request.Method = "POST"
            Request.Timeout = 60000
            Request.KeepAlive = False
            DataStream = Request.GetRequestStream()
            DataStream.Write(Data, 0, Data.Length)
            DataStream.Close()
            ' Request is assigned before this call, so VersionCompleted can rely on it to end the
            ' response.
            Request.BeginGetResponse(AddressOf VersionCompleted, AsyncState)
        Catch Ex As Exception
            Log_Events.Add("Failure in Finding Patch Patcher with " & Config.Common.Zentaza_Service_URL & " : " & Ex.Message)
            Xmit_Stats.Return_Msg = "Error Calling Web Service :  " & Ex.Message
            If DataStream IsNot Nothing Then DataStream.Close()
            If Reader IsNot Nothing Then Reader.Close()
            If Response IsNot Nothing Then Response.Close()
            If Request IsNot Nothing Then Request.Abort()
            Patch_Find_Fail(Xmit_Stats)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opening the session only starts the exchange; Send_it_Stats runs when the session opens and
    ''' Receive_Stats_Response when a reply arrives.
    ''' </summary>
    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Log_Events.Add("Trying to Find Patch to Patcher Socket")
        Try
            BigSpeed.open_stats_Session(Patch_BS_Client, "stats-server.example")
        Catch ex As Exception
            Stats_Session_Rejected()
        End Try
    End Sub

    ''' <summary>
    ''' Reached from the session-rejected event, from a failure to open the session and from a
    ''' failed send, so every socket failure ends in Patch_Find_Fail.
    ''' </summary>
    Private Sub Stats_Session_Rejected() Handles Patch_BS_Client.OnSessionRejected
        Patch_BS_Client.CloseSession()
        Xmit_Stats.Return_Msg = "Socket Session Rejected"
        Log_Events.Add("Error Finding Patch to Patcher Socket")
        Xmit_Stats.Processed_Ok = False
        Patch_Find_Fail(Xmit_Stats)
    End Sub


    ''' <summary>
    ''' Messages are acted on only while the session is open; the session is closed before the reply
    ''' is parsed.
    ''' </summary>
    Private Sub Receive_Stats_Response(ByRef return_msg As Byte()) Handles Patch_BS_Client.OnBinaryMessage
        If Patch_BS_Client.SessionState = pritaNex.ESessionState.ssOpen Then
            Log_Events.Add("Success Finding Patch to Patcher Socket")
            Patch_BS_Client.CloseSession()
            Xmit_Stats = Cmn_NonSQL.Return_Stats_Response(return_msg)
            If Xmit_Stats.Processed_Ok = True Then
                Patch_Find_Good(Xmit_Stats)
            Else
                Patch_Find_Fail(Xmit_Stats)
            End If
            Exit Sub
        End If
    End Sub

    Private Sub Send_it_Stats() Handles Patch_BS_Client.OnSessionOpen
        Dim Results As Common.Non_SQL.Xmit_Stats_Data_Struc
        ' The request is ASCII-encoded here, unlike the UTF-8 body used on the web path.
        Dim byte_array As Byte() = ASCIIEncoding.ASCII.GetBytes(Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats))
        If Not Patch_BS_Client.SendBinaryMessage(byte_array) Then
            Results.Return_Msg = "Error sending Data to Server"
            Stats_Session_Rejected()
        End If
        ' The sent bytes are zeroed after SendBinaryMessage returns.
        Array.Clear(byte_array, 0, byte_array.Length)
    End Sub

    Public Sub Find_Patches()
        ' The timer starts before any worker, so even an immediate failure below is reported
        ' through the next tick.
        Patch_Find_Timer.Start()
        Log_Events.Clear()
        Xmit_Stats.Parameters = ""
        Xmit_Stats.Processed_Ok = True
        Xmit_Stats.Return_Msg = ""
        Xmit_Stats.Status_Active = True
        Xmit_Stats.Task = "PATCH_PATCHER"
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Info(Curr_Store_Ix).Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Info(Curr_Store_Ix).Pharm_Phone
        ' The web path is taken when the method starts with "W" or is blank, "12P" is not disabled
        ' and a URL is set; otherwise a method starting with "S" uses the socket unless "S" is
        ' disabled.
        If (Config.Common.Comm_Method.StartsWith("W") Or Config.Common.Comm_Method.Trim.Length = 0) And (Not Config.Common.Comm_Method_Disabled.Contains("12P") And Config.Common.Zentaza_Service_URL.Trim.Length > 0) Then
            Thread_Web.RunWorkerAsync()
            Exit Sub
        End If
        If Config.Common.Comm_Method.StartsWith("S") And Not Config.Common.Comm_Method_Disabled.Contains("S") Then
            Thread_Socket.RunWorkerAsync()
            Exit Sub
        End If
        Log_Events.Add("No Valid Communication Method to Find Patch to Patcher")
        Xmit_Stats.Return_Msg = "No Valid Communication Method to look for Patches"
        Xmit_Stats.Processed_Ok = False
        ' With neither method usable, the failure is flagged at once and raised by the timer.
        Patch_Find_Fail(Xmit_Stats)
    End Sub

    Protected Sub Cleanup(ByVal disposing As Boolean)
        ' The disposed flag makes repeated calls do nothing.
        If disposed Then
            Exit Sub
        End If
        If disposing Then
            ' The log is written only in debug mode or when some method is disabled, and only if
            ' anything was logged.
            If (Config.Common.Debug_Active Or Config.Common.Comm_Method_Disabled.Trim.Length > 0) And Log_Events.Count > 0 Then
                ' Opens in append mode, so each lookup adds a timestamped block followed by a
                ' blank line.
                Dim fs As New StreamWriter(SQL_Cls.DataDir & "\Server_Requests.log", True)
                fs.WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss") & " : Patch Patcher Thread")
                For X As Integer = 0 To Log_Events.Count - 1
                    fs.WriteLine(Log_Events.Item(X))
                Next X
                fs.WriteLine()
                fs.Close()
                fs.Dispose()
            End If
            Log_Events.Clear()
            If Patch_BS_Client.SessionState = pritaNex.ESessionState.ssOpen Then Patch_BS_Client.CloseSession()
            Thread_Web.Dispose()
            Thread_Socket.Dispose()
        End If
        disposed = True
    End Sub

    ''' <summary>
    ''' Called by the timer tick after either event, so the object is not meant to be reused.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Call Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
