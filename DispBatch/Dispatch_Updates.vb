Imports System.Net
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO
Imports Common

''' <summary>
''' Runs one BAA key exchange at a time. Xmit_BAA fills Xmit_Key and starts a 333 ms watchdog timer.
''' It then sends the request either over a socket session through Key_client or as an asynchronous
''' HTTP POST. Whichever path finishes first reports through BAA_Success, and BAA_Response plus
''' BAA_Timer_Count stop the watchdog from reporting again.
''' </summary>
Public Class Thread_BAA
    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Shared state for the request fields going out and the parsed reply coming back. It is
    ''' overwritten by each reply handler.
    ''' </summary>
    Private Xmit_Key As Common.Non_SQL.Xmit_Key_Data_Struc
    Public WithEvents Key_client As New pritaNex.FileClient
    Private Key_AsyncState As Object
    Private WithEvents Key_Timer As New System.Timers.Timer(333)
    Private BAA_Response As Boolean
    ''' <summary>
    ''' With the 333 ms interval, 75 ticks give about 25 seconds before the watchdog reports a
    ''' failure.
    ''' </summary>
    Private BAA_Timer_Max_Count As Integer = 75
    Private BAA_Timer_Count As Integer = 0

    Public Event BAA_Success(ByVal Result As Boolean)

    Private Request As System.Net.HttpWebRequest
    Private Response As System.Net.HttpWebResponse
    Private DataStream As System.IO.Stream
    Private Reader As System.IO.StreamReader

    Private Const ThreadName = "BAA"

    Private BigSpeed As New Common.BigSpeed

    ''' <summary>
    ''' Async callback for the HTTP path started in Xmit_BAA. It reads the whole reply body as one
    ''' string, parses it into Xmit_Key, clears any saved web error for this task, and reports the
    ''' parsed Valid_Call flag.
    ''' </summary>
    Public Sub BAA_Call_Completed(ByVal Result As System.IAsyncResult)
        Try
            Response = CType(Request.EndGetResponse(Result), System.Net.HttpWebResponse)
            DataStream = Response.GetResponseStream()
            Reader = New System.IO.StreamReader(DataStream)
            Dim myResponse As String = Reader.ReadToEnd()
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()

            Xmit_Key = Cmn_NonSQL.Return_HTTP_Key_Response(myResponse)
            BAA_Response = True
            Common.Delete_Local_Web_Error(ThreadName)
            RaiseEvent BAA_Success(Xmit_Key.Valid_Call)
        Catch ex As Exception
            Common.Save_Local_Web_Error(ThreadName,
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        ex.Message,
                                        Config.Common.Zentaza_Service_URL)
            ' Pushing the count past the maximum makes Key_Timer_Tick's guard false, so the
            ' watchdog stops without raising a second failure.
            BAA_Timer_Count = BAA_Timer_Max_Count + 1
            If Reader IsNot Nothing Then Reader.Close()
            If DataStream IsNot Nothing Then DataStream.Close()
            If Response IsNot Nothing Then Response.Close()
            ' A failure is only reported if no reply was parsed yet. An exception thrown by a
            ' BAA_Success handler after a good reply therefore does not also report False.
            If Not (BAA_Response) Then
                RaiseEvent BAA_Success(False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the socket session opened in Xmit_BAA comes up. It sends Xmit_Key as UTF-8 text;
    ''' the reply arrives later in Receive_Key_Response.
    ''' </summary>
    Private Sub Send_it_Key() Handles Key_client.OnSessionOpen
        Dim Data As Byte()
        Data = System.Text.Encoding.UTF8.GetBytes(Cmn_NonSQL.Return_Key_Response(Xmit_Key))
        If Not (Key_client.SendBinaryMessage(Data)) Then
            ' Setting the count to the maximum silences the watchdog, because its guard needs the
            ' count to be below the maximum.
            BAA_Timer_Count = BAA_Timer_Max_Count
            RaiseEvent BAA_Success(False)
            Common.Save_Local_Web_Error(ThreadName,
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        "",
                                        "Socket Fail")
            Key_client.CloseSession()
        End If
    End Sub

    Private Sub BAA_Session_Rejected() Handles Key_client.OnSessionRejected
        Key_client.CloseSession()
        RaiseEvent BAA_Success(False)
        ' 150 is above BAA_Timer_Max_Count, so the watchdog stops without reporting a second
        ' failure.
        BAA_Timer_Count = 150

        Common.Save_Local_Web_Error(ThreadName,
                                    System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                    "",
                                    "Socket Fail")
    End Sub

    ''' <summary>
    ''' Acts only while the session is still open. Closing the session first means any later message
    ''' is ignored, so at most one reply is parsed per session. This overload of Return_Key_Response
    ''' turns the raw bytes back into the key structure.
    ''' </summary>
    Private Sub Receive_Key_Response(ByRef return_msg As Byte()) Handles Key_client.OnBinaryMessage
        If Key_client.SessionState = pritaNex.ESessionState.ssOpen Then
            Key_client.CloseSession()
            Xmit_Key = Cmn_NonSQL.Return_Key_Response(return_msg)
            BAA_Response = True
            RaiseEvent BAA_Success(Xmit_Key.Valid_Call)
        End If
    End Sub

    ''' <summary>
    ''' Entry point. It resets the watchdog state before sending, so each call starts a fresh
    ''' 25-second window.
    ''' </summary>
    Public Sub Xmit_BAA(ByVal Params As String)
        ' This local byte array shadows the HttpWebRequest field of the same name. That is why the
        ' web request below is always reached through Me.Request.
        Dim Request As Byte()
        Dim request_string As String

        BAA_Timer_Count = 0
        BAA_Response = False
        Key_Timer.Start()
        Xmit_Key.Task = ThreadName
        Xmit_Key.Parameters = Params
        Xmit_Key.CPU_Id = Machine_GUID
        Xmit_Key.Pharm_ID = Config.Common.Pharm_ID
        Xmit_Key.Version = My.Application.Info.Version.ToString
        Xmit_Key.In_Key = ""
        Xmit_Key.Key_Status = " "c
        ' The pharmacy details are packed into one pipe-delimited field in this order: name,
        ' address lines, city, state, zip, current pharmacist, email.
        Xmit_Key.Pharm_Name = Config.Common.Pharm_Name + "|" +
                              Config.Common.Pharm_Adr1 + "|" +
                              Config.Common.Pharm_Adr2 + "|" +
                              Config.Common.Pharm_City + "|" +
                              Config.Common.Pharm_State + "|" +
                              Config.Common.Pharm_Zip + "|" +
                              Config.Common.Pharmacist(Curr_Pharmacist) + "|" +
                              Config.Common.Pharm_eMail
        Xmit_Key.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Key.Return_Key = ""
        Xmit_Key.Return_Msg = ""

        ' "S" selects the socket transport; any other value falls through to HTTP.
        If Config.Common.Comm_Method = "S" Then
            ' When the local services are running, the session goes to this machine's name;
            ' otherwise it goes to the Zentaza host.
            If Cmn_NonSQL.Services_Running Then
                BigSpeed.Open_Key_Session(Key_client, My.Computer.Name)
            Else
                BigSpeed.Open_Key_Session(Key_client, Cmn_NonSQL.Zentaza_Host)
            End If
        Else
            Try
                request_string = Cmn_NonSQL.Return_HTTP_Key_Msg(Xmit_Key)
                Request = System.Text.Encoding.UTF8.GetBytes(request_string)
                Me.Request = System.Net.WebRequest.Create(Config.Common.Zentaza_Service_URL)
                Me.Request.ContentType = "text/xml; charset=utf-8"
                ' ContentLength must equal the byte count, not the string length. Multi-byte UTF-8
                ' characters make the two differ.
                Me.Request.ContentLength = Request.Length
                Me.Request.Method = "POST"
                Me.Request.Timeout = 60000
                Me.Request.KeepAlive = False
                DataStream = Me.Request.GetRequestStream()
                DataStream.Write(Request, 0, Request.Length)
                DataStream.Close()
                ' Only the send happens here. The reply is handled on a callback thread in
                ' BAA_Call_Completed, so this method returns before the outcome is known.
                Me.Request.BeginGetResponse(New AsyncCallback(AddressOf BAA_Call_Completed), Key_AsyncState)
            Catch ex As Exception
                ' Setting the count to the maximum keeps the already started watchdog from raising
                ' a second failure after this one.
                BAA_Timer_Count = BAA_Timer_Max_Count
                Common.Save_Local_Web_Error(ThreadName,
                            System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                            ex.Message,
                                            Config.Common.Zentaza_Service_URL)
                RaiseEvent BAA_Success(False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped on every tick and restarted only while no reply has arrived and the
    ''' limit is not reached. For example, the 75th tick raises False once and leaves the timer
    ''' stopped.
    ''' </summary>
    Private Sub Key_Timer_Tick(sender As Object, e As EventArgs) Handles Key_Timer.Elapsed
        Key_Timer.Stop()

        If Not (BAA_Response) AndAlso BAA_Timer_Count < BAA_Timer_Max_Count Then
            BAA_Timer_Count += 1
            If BAA_Timer_Count >= BAA_Timer_Max_Count Then
                RaiseEvent BAA_Success(False)
            Else
                Key_Timer.Start()
            End If
        End If
    End Sub
#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The guard flag makes repeated Dispose calls harmless.
        If Not Me.disposedValue Then
            If disposing Then
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
                Key_Timer.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class

''' <summary>
''' Downloads an update installer on a background worker and records the outcome in the local CANNOT
''' DOWNLOAD config element.
''' </summary>
Public Class Thread_Download
    Implements IDisposable

    Friend WithEvents Thread As New BackgroundWorker
    Private disposed As Boolean = False
    Private New_Version As String

    ''' <summary>
    ''' Only Downloader has completion handlers. Download2 fetches the change notes, and its result
    ''' never affects the recorded outcome.
    ''' </summary>
    Private WithEvents Downloader As New WebFileDownloader
    Private WithEvents Download2 As New WebFileDownloader

    ''' <summary>
    ''' A finished installer download resets the failure counter to 0, then disposes this object, so
    ''' each instance serves one download.
    ''' </summary>
    Public Sub Download_Success() Handles Downloader.FileDownloadComplete
        Common.Save_Local_Config_Element("CANNOT DOWNLOAD", "", 0, "Y")
        Dispose()
    End Sub

    Public Sub Download_Fail() Handles Downloader.FileDownloadFailed
        ' Each failure adds one to the stored counter, so repeated failed attempts accumulate, for
        ' example 2 becomes 3.
        Common.Save_Local_Config_Element("CANNOT DOWNLOAD", "", Config.Common.Cannot_Download + 1, "Y")
        Dispose()
    End Sub

    ''' <summary>
    ''' Builds file names from Version. For example, "2.1" saves the installer as
    ''' Zentaza_Installer_2.1.exe in SQL_Cls.DataDir. In LTC mode, the eMAR installer is fetched and
    ''' no change notes are downloaded.
    ''' </summary>
    Public Sub Download_Package(ByVal Version As String)
        Dim HTTP_Return As Boolean = True

        Try
            Common.DoEvents()
            If Common.Run_In_LTC_Mode Then
                Downloader.DownloadFileWithProgress("https://downloads.vendor-updates.example/download/Zentaza_eMAR_Installer_" + Version + ".exe",
                                                    SQL_Cls.DataDir + "\Zentaza_Installer_" + Version + ".exe")
            Else
                Download2.DownloadFileWithProgress("https://downloads.vendor-updates.example/download/Changes_" + Version + ".txt",
                                    SQL_Cls.DataDir + "\Changes_" + Version + ".txt")
                Downloader.DownloadFileWithProgress("https://downloads.vendor-updates.example/download/Zentaza_Installer_" + Version + ".exe",
                                                    SQL_Cls.DataDir + "\Zentaza_Installer_" + Version + ".exe")
            End If

        Catch ex As Exception
            ' An exception thrown while starting either download is counted as a failed download.
            HTTP_Return = False
        End Try
        If Not HTTP_Return Then
            Download_Fail()
        End If
    End Sub

    Public Sub Run_Thread() Handles Thread.DoWork
        Download_Package(New_Version)
    End Sub

    ''' <summary>
    ''' The version is kept in a field because the DoWork handler takes no argument. Calling this
    ''' again while the worker is still busy makes RunWorkerAsync throw.
    ''' </summary>
    Public Sub Download(ByVal Version As String)
        New_Version = Version
        Thread.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Disposes the worker and both downloaders once; the disposed flag ignores later calls.
    ''' </summary>
    Protected Sub Cleanup(disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Thread.Dispose()
                Downloader.Dispose()
                Download2.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
