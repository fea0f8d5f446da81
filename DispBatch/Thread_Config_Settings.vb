' Reads configuration rows from the local database and packs them, with pharmacy and version
' details, into a transmission record. The record is then sent over HTTP or through a socket
' client, each on its own BackgroundWorker. Send_Config_Settings is the entry point: it fills
' Xmit_Stats, then starts one worker and returns, or disposes at once when no channel applies.
' Every path ends in Dispose, which can append the buffered Log_Events to a shared log file,
' releases both workers and detaches the socket event handlers.
Imports System.Data.SQLite
Imports System.Net.Http
Imports System.Threading.Tasks
Imports Common
Imports Common.Non_SQL
Public Class Thread_Config_Settings
    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Starts from Reset_Xmit_Stats and is filled by Send_Config_Settings before either worker
    ''' reads it, so a worker must not be started before that method runs.
    ''' </summary>
    Dim Xmit_Stats As Xmit_Stats_Data_Struc = Cmn_NonSQL.Reset_Xmit_Stats
    Private disposed As Boolean = False
    ''' <summary>
    ''' Messages are only buffered here and are written out in Cleanup, so nothing reaches the log
    ''' file until the instance is disposed.
    ''' </summary>
    Dim Log_Events As New List(Of String)

    Public Function Get_Settings() As String
        Dim L_SQL_Connector As New SQL_Cls.SQL_Connectors(1)
        Get_Settings = ""
        Try
            If Common.OpenConnection2(L_SQL_Connector.Conn, Common.Config_DataBase, True, True) Then
                ' The three UNION ALL branches share four columns: CMN_CONFIG rows report 0 as
                ' their number, and STORES rows report STORE_NO.
                L_SQL_Connector.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT, CONFIG_NO FROM CONFIG WHERE KEEP = 'N' "
                L_SQL_Connector.Cmd.CommandText &= " UNION ALL "
                L_SQL_Connector.Cmd.CommandText &= "SELECT ITEM, VALUECHAR, VALUEINT, 0 FROM CMN_CONFIG WHERE KEEP = 'N' AND ITEM <> 'LANGUAGE' AND ITEM <> 'DRUG FORM'"
                L_SQL_Connector.Cmd.CommandText &= " UNION ALL "
                L_SQL_Connector.Cmd.CommandText &= "SELECT ITEM, VALUECHAR, VALUEINT, STORE_NO FROM STORES"
                L_SQL_Connector.Rdr = L_SQL_Connector.Cmd.ExecuteReader
                While L_SQL_Connector.Rdr.Read
                    ' Each row becomes "ITEM{?}VALUECHAR{?}VALUEINT{?}number{-}", with "##" in
                    ' VALUECHAR turned into "~~". For example, A / x##y / 5 / 2 yields
                    ' "A{?}x~~y{?}5{?}2{-}". If the connection cannot be opened, the result stays
                    ' empty.
                    Get_Settings &= CType(L_SQL_Connector.Rdr.Item(0), String) & "{?}" & CType(L_SQL_Connector.Rdr.Item(1), String).Replace("##", "~~") & "{?}" & CType(L_SQL_Connector.Rdr.Item(2), String) & "{?}" & CType(L_SQL_Connector.Rdr.Item(3), String) & "{-}"
                End While
            End If
        Finally
            ' Closing here runs even when the query throws, and the exception still propagates to
            ' the caller.
            If L_SQL_Connector.Rdr IsNot Nothing Then L_SQL_Connector.Rdr.Close()
            If L_SQL_Connector.Conn IsNot Nothing Then L_SQL_Connector.Conn.Close()
            L_SQL_Connector.Dispose()
        End Try
    End Function

    Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            Log_Events.Add("Trying to send Config Settings Socket")
            ' Handlers are attached before Socket_Client so its callbacks reach this instance;
            ' Dispose_Socket removes them again.
            AddHandler Stats_Client.OnError, AddressOf Thread_Config_Settings_Session_Rejected
            AddHandler Stats_Client.OnSuccess_S, AddressOf Receive_Config_Settings_Response
            Stats_Client.Socket_Client(Cmn_NonSQL.Return_Socket_Msg(Xmit_Stats))
        Catch ex As Exception
            ' Exceptions take the same route as a rejection from the client, so they are saved,
            ' logged and the instance is disposed.
            Thread_Config_Settings_Session_Rejected(ex.Message)
        End Try
    End Sub

    Private Sub Thread_Config_Settings_Session_Rejected(ByVal msg As String)
        Common.Save_Local_Web_Error("Config_Settings", System.Reflection.MethodBase.GetCurrentMethod().Name, msg, "Config Settings Send Socket")
        Log_Events.Add("Error Sending Config Settings Socket : " & msg)
        Dispose_Socket()
        Dispose()
    End Sub

    Public Sub Dispose_Socket()
        RemoveHandler Stats_Client.OnError, AddressOf Thread_Config_Settings_Session_Rejected
        RemoveHandler Stats_Client.OnSuccess_S, AddressOf Receive_Config_Settings_Response
    End Sub

    Private Sub Receive_Config_Settings_Response(ByVal Return_Struc As Xmit_Stats_Data_Struc)
        If Return_Struc.Processed_Ok Then
            Log_Events.Add("Success Sending Config Settings Socket")
            ' Only a processed response stamps LAST CONFIG SETTINGS with the current time; a
            ' negative response is only logged.
            Common.Save_Common_Config_Element("LAST CONFIG SETTINGS", Format(Now, "yyyy-MM-dd HH:mm:ss"), 0, "Y", "", False, -1)
        Else
            Log_Events.Add("Negative Response : " & Return_Struc.Return_Msg)
        End If
        Dispose_Socket()
        Dispose()
    End Sub

    Public Sub Send_Config_Settings(Cfg As Common_Config_Struc)
        Log_Events.Clear()

        ' A default, empty Cfg means the common config is reloaded from storage; otherwise the
        ' supplied config replaces Config.Common.
        If Not Cfg.Equals(New Common_Config_Struc) Then
            Config.Common = Cfg
        Else
            Common.Exec_Load_Common_Config(Config.Common)
        End If

        ' Sending happens only when the MySQL server name, upper-cased, equals
        ' Cmn_NonSQL.LocalHost or the major version is below 10; otherwise control falls through
        ' to Dispose.
        If Common.MySQL_Auth.Server.ToString.ToUpper = Cmn_NonSQL.LocalHost Or My.Application.Info.Version.Major < 10 Then
            Dim L_Version As String = My.Application.Info.Version.ToString & " Rev." & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart.ToString
            Xmit_Stats.Task = "CONFIG_SETTINGS"
            Xmit_Stats.Pharm_Name = Config.Common.Pharm_Info(0).Pharm_Name
            Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Info(0).Pharm_Phone
            ' Parameters begin with "PharmID|ComputerName{/}", and the settings string from
            ' Get_Settings is appended after that.
            Xmit_Stats.Parameters = Config.Common.Pharm_ID & "|" & My.Computer.Name & "{/}"
            Xmit_Stats.Return_Msg = ""
            Xmit_Stats.Version = L_Version
            Xmit_Stats.Parameters &= Get_Settings()
            ' The web path needs a "W" method, no "12P" in the disabled list and a non-blank URL.
            ' The socket path needs an "S" method not disabled by "S". Returning skips Dispose
            ' because the worker disposes the instance once it finishes.
            If Config.Common.Comm_Method.StartsWith("W") And Not Config.Common.Comm_Method_Disabled.Contains("12P") And Config.Common.Zentaza_Service_URL.Trim.Length > 0 Then
                Thread_Web.RunWorkerAsync()
                Return
            ElseIf Config.Common.Comm_Method.StartsWith("S") And Not Config.Common.Comm_Method_Disabled.Contains("S") Then
                Thread_Socket.RunWorkerAsync()
                Return
            End If
        End If
        Dispose()
    End Sub


    'IDisposable
    Protected Sub Cleanup(ByVal disposing As Boolean)
        ' Several paths call Dispose, so the flag makes any repeat call do nothing.
        If Not Me.disposed Then
            If disposing Then
                If Config.Common.Debug_Active Or Cmn_NonSQL.Zentaza_Employee Then
                    If Log_Events.Count > 0 Then
                        ' The shared lock serializes appends to Server_Requests.log, and errors
                        ' are swallowed so that logging cannot stop cleanup.
                        SyncLock Server_Request_FileLock
                            Try
                                ' Each block is appended as a timestamped header, the buffered
                                ' lines and then a blank line.
                                Using outputFile As New System.IO.StreamWriter(SQL_Cls.DataDir & "\Server_Requests.log", True)
                                    outputFile.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & "Config Settings Thread")
                                    For Each sLine As String In Log_Events
                                        outputFile.WriteLine(sLine)
                                    Next
                                    outputFile.WriteLine()
                                End Using
                            Catch ex As Exception

                            End Try
                        End SyncLock
                    End If
                End If
                Log_Events.Clear()
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
                Dispose_Socket()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' the Cleanup sub is called
        Cleanup(True)
        ' Take yourself off the Finalization queue
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Posts the payload from Return_HTTP_Stats_Msg as UTF-8 text/xml. A success status whose
    ''' parsed response is not Processed_Ok is neither logged nor stamped. HttpRequestException is
    ''' caught by the inner handler, and any other exception by the outer one.
    ''' </summary>
    Public Async Function Send_Config_Settings_Web_Async() As Task
        Dim L_URL As String = Config.Common.Zentaza_Service_URL
        Log_Events.Add("Trying to send Config Settings to " & L_URL)
        Try
            Dim stringPayload As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
            Dim httpContent As StringContent = New StringContent(stringPayload, System.Text.Encoding.UTF8, "text/xml")
            Dim L_Response As String
            Try
                Dim httpResponse As HttpResponseMessage = Await httpClient.PostAsync(L_URL, httpContent)
                L_Response = Await httpResponse.Content.ReadAsStringAsync
                If httpResponse.IsSuccessStatusCode Then
                    If Cmn_NonSQL.Return_HTTP_Stats_Response(L_Response).Processed_Ok Then
                        Log_Events.Add("Success sending Config Settings to " & L_URL)
                        Common.Save_Common_Config_Element("LAST CONFIG SETTINGS", Format(Now, "yyyy-MM-dd HH:mm:ss"), 0, "Y", "", False, -1)
                    End If
                Else
                    Log_Events.Add(String.Format("HTTP Error sending Config Settings to {0} : {1}", L_URL, httpResponse.StatusCode))
                    Common.Save_Local_Web_Error("Config_Settings", System.Reflection.MethodBase.GetCurrentMethod().Name, String.Format("HTTP error: {0}", httpResponse.StatusCode), "Config Settings Send Web")
                End If
            Catch ex As HttpRequestException
                Common.Save_Local_Web_Error("Config_Settings", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message, "HttpRequestException")
                Log_Events.Add("Error sending Config Settings to " & L_URL & " : " & ex.Message)
            End Try
        Catch ex As Exception
            Common.Save_Local_Web_Error("Config_Settings", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message, "Config Settings Send Web")
            Log_Events.Add("Error sending Config Settings to " & L_URL & " : " & ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' As an Async Sub, this returns to the worker at the first Await, so the worker finishes
    ''' before the post does; Dispose runs only after the send completes.
    ''' </summary>
    Public Async Sub Do_Config_Settings_Web() Handles Thread_Web.DoWork
        Await Send_Config_Settings_Web_Async()
        Dispose()
    End Sub

    End Class
