' Collects a pipe-delimited description of the machine and its configuration and sends it to a
' stats server over HTTP or a socket. Sending happens only when the new string differs from the
' stored one or the last send is over seven days old. Send_Install_Info fills the shared
' Xmit_Stats payload and starts one of two BackgroundWorkers. Each worker calls Get_Info, compares
' the first 21 fields with the saved installation string, and then either transmits or disposes
' the instance. A reply marked Processed_Ok saves the sent string and today's date as local config
' elements. Progress messages collect in Log_Events and are written to a log file only in Cleanup.
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Compression
Imports System.Management
Imports System.Net
Imports System.Net.Http
Imports Common
Imports Common.Non_SQL
Imports Common.SQL_Cls
Imports Zentaza.Main_Module

''' <summary>
''' The failure and no-change paths end in Dispose, which disposes both workers and detaches the
''' socket handlers. The disposed flag turns later Cleanup calls into no-ops.
''' </summary>
Public Class Thread_Installation_Info
    Implements IDisposable

    Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Payload shared by both workers. Send_Install_Info sets task, pharmacy, phone and version,
    ''' and the worker sets Parameters. Both result handlers then save Parameters.
    ''' </summary>
    Private Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Private disposed As Boolean = False ' To detect redundant calls
    Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker
    Private Const ThreadName As String = "Installation_Info"
    ''' <summary>
    ''' Holds the construction time until Send_Install_Info overwrites it from the config. The
    ''' workers resend whenever it is more than seven days before Now.
    ''' </summary>
    Private Last_Install_Info As Date = Now
    ''' <summary>
    ''' Buffered progress lines, written to Server_Requests.log by Cleanup only when the debug flag
    ''' or the employee check there is true.
    ''' </summary>
    Private Log_Events As New List(Of String)

    ''' <summary>
    ''' Builds 21 pipe-separated fields in fixed order: computer name, OS serial, OS architecture,
    ''' OS caption and build, time zone, RAM GB, free GB on C:, CPU name, antivirus, comm method,
    ''' machine GUID, three config counts, pharmacy ID, interface, backup schedule, set name, active
    ''' patients, version and default printer. Each lookup sits in its own Try, so a failure leaves
    ''' that field empty or -1 while later fields keep their positions. The workers compare by
    ''' position.
    ''' </summary>
    Public Function Get_Info() As String
        Dim mc As ManagementClass
        Dim objMOC As System.Management.ManagementObjectCollection
        Dim objMO As System.Management.ManagementObject
        Dim Field_By As ManagementObjectCollection.ManagementObjectEnumerator
        Dim Field_By1 As ManagementObjectCollection.ManagementObjectEnumerator
        Dim Field_By2 As ManagementObjectCollection.ManagementObjectEnumerator
        Dim Output = ""
        Dim Temp_Str = ""
        Dim Temp_Str2 = ""
        Dim Temp_Str3 = ""

        Output = My.Computer.Name & "|"
        Try
            mc = New ManagementClass("Win32_OperatingSystem")
            If Environment.Is64BitOperatingSystem Then
                ' On 64-bit Windows these context values ask WMI for the 64-bit provider, so a
                ' 32-bit process still reads native values.
                mc.Options.Context.Add("__ProviderArchitecture", 64)
                mc.Options.Context.Add("__RequiredArchitecture", True)
            End If
            objMOC = mc.GetInstances
            Field_By = objMOC.GetEnumerator
            Do While (Field_By.MoveNext())
                objMO = Field_By.Current
                If objMO.Item("Caption") IsNot Nothing Then
                    ' Shortens the caption, for example "Microsoft Windows 10 Professional"
                    ' becomes "Windows 10 Pro". The build is appended only when the caption
                    ' exists.
                    Temp_Str = objMO.Item("Caption").ToString.Replace("Microsoft ", "").Replace("Professional", "Pro").Replace("Professionnel", "Pro").Replace("Edition", "").Replace("for Workstations", "for WS")
                    If objMO.Item("BuildNumber") IsNot Nothing Then
                        Temp_Str = Temp_Str & ", Build:" & objMO.Item("BuildNumber").ToString
                    End If
                End If
                If objMO.Item("OSArchitecture") IsNot Nothing Then Temp_Str2 = objMO.Item("OSArchitecture").ToString
                If objMO.Item("SerialNumber") IsNot Nothing Then Temp_Str3 = objMO.Item("SerialNumber").ToString
            Loop
        Catch

        End Try
        ' Written as serial, architecture, caption, the reverse of the read order. After a WMI
        ' failure each keeps whatever was read before the exception, or stays empty.
        Output = Output & Temp_Str3 & "|"
        Output = Output & Temp_Str2 & "|"
        Output = Output & Temp_Str & "|"

        Dim iPos1 As Integer
        Dim iPos2 As Integer
        Dim TimeZone_ex As Exception
        Try
            mc = New ManagementClass("Win32_TimeZone")
            If Environment.Is64BitOperatingSystem Then
                mc.Options.Context.Add("__ProviderArchitecture", 64)
                mc.Options.Context.Add("__RequiredArchitecture", True)
            End If
            objMOC = mc.GetInstances
            Field_By1 = objMOC.GetEnumerator
            Do While (Field_By1.MoveNext)
                objMO = Field_By1.Current
                If objMO.Item("Caption") IsNot Nothing Then
                    Temp_Str = objMO.Item("Caption").ToString.Replace("Microsoft ", "").Replace("Professional", "Pro").Replace("Professionnel", "Pro").Replace("Edition", "").Replace("for Workstations", "for WS")
                End If
            Loop
            ' Strips every parenthesised group. For example, "(UTC-05:00) Eastern Time (US &
            ' Canada)" loses "(UTC-05:00)" and then "(US & Canada)", and Trim leaves "Eastern
            ' Time". The loop ends once either bracket is missing.
            Do
                iPos1 = Temp_Str.IndexOf("(")
                iPos2 = Temp_Str.IndexOf(")")
                If iPos1 >= 0 And iPos2 >= 0 And iPos2 > 1 Then
                    Temp_Str2 = Temp_Str.Substring(iPos1, iPos2 - iPos1 + 1)
                    Temp_Str = Temp_Str.Replace(Temp_Str2, "")
                End If
            Loop While (iPos1 >= 0 And iPos2 >= 0)
            Output = Output & Temp_Str.Trim & "|"
        Catch TimeZone_ex
            Output = Output & "|"
        End Try

        Dim Free_GBytes As Long = -1
        Dim Total_GBytes As Integer
        Try
            ' Bytes divided by 2^30 and rounded, so 17,179,869,184 bytes gives 16. A value of -1
            ' marks a failed read.
            Total_GBytes = CInt(Math.Round(My.Computer.Info.TotalPhysicalMemory / (2 ^ 30), 0))
        Catch
            Total_GBytes = -1
        End Try
        Output = Output & Total_GBytes.ToString & "|"
        Try
            ' Free_GBytes stays -1 when no drive root starts with C:\. An exception from any
            ' drive, such as one that is not ready, also gives -1.
            For Each dDrive As DriveInfo In DriveInfo.GetDrives
                If dDrive.RootDirectory.ToString.StartsWith("C:\") Then
                    Free_GBytes = CLng(Math.Round(dDrive.TotalFreeSpace / (2 ^ 30), 0))
                End If
            Next
        Catch
            Free_GBytes = -1
        End Try
        Output = Output & Free_GBytes.ToString & "|"
        ' Cleared so a failed processor query appends nothing instead of the leftover time zone
        ' text.
        Temp_Str = ""
        Try
            mc = New ManagementClass("Win32_Processor")
            If Environment.Is64BitOperatingSystem Then
                mc.Options.Context.Add("__ProviderArchitecture", 64)
                mc.Options.Context.Add("__RequiredArchitecture", True)
            End If
            objMOC = mc.GetInstances
            Field_By2 = objMOC.GetEnumerator
            Do While (Field_By2.MoveNext())
                objMO = Field_By2.Current
                If objMO.Item("Name") IsNot Nothing Then
                    Temp_Str = objMO.Item("Name").ToString.Replace("Processor", "")
                End If
            Loop
        Catch
        End Try
        ' Removes trademark marks and filler words from the CPU name. No separator is added here;
        ' the next line supplies it.
        Output = Output & Temp_Str.Replace("(R)", "").Replace("(TM)", "").Replace(" CPU", "").Replace(" Vega Graphics", "").Replace(" COMPUTE ", "")


        Output = Output.Replace(" ", " ").Replace(" ", " ").Replace(" ", " ") & "|"
        Dim ret_AV As AntiVirus_Info = Cmn_NonSQL.Get_AntiVirus
        Output = Output & ret_AV.Name & "|"

        Output = Output & Full_Config.Common.Comm_Method & "|"
        Output = Output & Machine_GUID & "|"
        Output = Output & Full_Config.Std.Count.ToString & "|"
        Output = Output & Full_Config.Common.Facilities.Count.ToString & "|"
        Output = Output & Full_Config.Common.Intake_Times.Count.ToString & "|"

        Output = Output & Full_Config.Common.Pharm_ID & "|"
        Output = Output & Full_Config.Common.Interface_Name & " at " & Full_Config.Common.ExtractFileName & " : " & Full_Config.Common.Extract_Manual_Pick & "|"
        Output = Output & "Every Day " & Full_Config.Common.Backup_Time.Substring(0, 5) & " " & Full_Config.Common.Backup_Folder & "|"

        Dim Sets_List As New List(Of String)
        Dim Ix As Integer
        For Ix = 0 To Full_Config.Std.Count - 1
            Sets_List.Add(Full_Config.Std.Item(Ix).FilterName)
        Next
        For Ix = 0 To Full_Config.Common.Facilities.Count - 1
            ' Facilities on the standard set add nothing, so only custom set names join the filter
            ' names.
            If Full_Config.Common.Facilities(Ix).Facility_Custom_Set <> "-- Standard --" Then
                Sets_List.Add(Full_Config.Common.Facilities(Ix).Facility_Custom_Set)
            End If
        Next
        ' After sorting, duplicates sit next to each other. Each removal restarts the scan, so
        ' ["A","A","B"] becomes ["A","B"].
        Sets_List.Sort()
        Do While True
            For Ix = 0 To Sets_List.Count - 2
                If Sets_List.Item(Ix) = Sets_List.Item(Ix + 1) Then
                    Sets_List.RemoveAt(Ix + 1)
                    Continue Do
                End If
            Next
            Exit Do
        Loop
        ' Exactly one distinct name is reported by name. Two or more names, and also none, report
        ' "Multiple Sets".
        If Sets_List.Count = 1 Then
            Output = Output & Sets_List.Item(0) & "|"
        Else
            Output = Output & "Multiple Sets" & "|"
        End If

        Dim iConn = New SQL_Connectors(1)
        Dim Active_Pts As Integer = 0
        ' Active_Pts stays 0 when the connection does not open or the count query throws, so 0
        ' also covers those failures.
        If Common.OpenConnection2(iConn.Conn, Common.Manual_Interface_DataBase, True, True) Then
            iConn.Cmd.CommandText = "SELECT COUNT(*) FROM PATIENT WHERE SUSPEND = 'N'"
            Try
                Active_Pts = CInt(iConn.Cmd.ExecuteScalar)
            Catch
            End Try
            iConn.Conn.Close()
        End If
        iConn.Dispose()
        Output = Output & Active_Pts.ToString & "|"
        ' Same version text Send_Install_Info puts in Xmit_Stats.Version: assembly version, "
        ' Rev." and the executable's file major part.
        Output = Output & My.Application.Info.Version.ToString & " Rev." & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart.ToString & "|"

        Dim ThisMachine_Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim ThisPrinter_Key As Microsoft.Win32.RegistryKey
        Dim ThisPrinter_Str As New PrintDocument
        Dim ManufStr As String = ""
        Dim DriverStr As String = ""


        Try
            ' Looks up the default printer's registry entry. When the key is absent, the inner Try
            ' blocks swallow the resulting errors and both strings stay empty.
            ThisPrinter_Key = ThisMachine_Key.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\Printers\" & ThisPrinter_Str.PrinterSettings.DefaultPageSettings.PrinterSettings.PrinterName, False)
            Try
                If ThisPrinter_Key.GetValue("Manufacturer") IsNot Nothing Then ManufStr = ThisPrinter_Key.GetValue("Manufacturer").ToString
            Catch ex As Exception
            End Try
            Try
                DriverStr = ThisPrinter_Key.GetValue("Printer Driver").ToString
            Catch ex As Exception
            End Try
            ' The slash appears only when both values are present. This last field has no trailing
            ' separator.
            If ManufStr.Trim.Length > 0 And DriverStr.Trim.Length > 0 Then
                Output = Output & ManufStr & "/" & DriverStr
            Else
                Output = Output & ManufStr & DriverStr
            End If
        Catch ex As Exception
        End Try

        ' WMI is not there under Mono: mc stays Nothing.
        If mc IsNot Nothing Then mc.Dispose()

        ' Collapses runs of spaces anywhere in the string, left behind by the word removals above,
        ' down to single spaces.
        Do While Output.Contains("  ")
            Output = Output.Replace("  ", " ")
        Loop

        Return Output

    End Function

    ''' <summary>
    ''' Socket path. It uses the same change test as the web worker, but the result arrives through
    ''' Stats_Client events rather than inline.
    ''' </summary>
    Public Sub Run_Installation_Thread_Socket() Handles Thread_Socket.DoWork
        Xmit_Stats.Parameters = Get_Info()
        Dim New_Config_Info() As String = Split(Xmit_Stats.Parameters, "|")
        Dim Prev_Config_Info() As String = Split(Full_Config.Common.Installation_Info, "|")
        Dim Config_Changed As Boolean = False
        Dim i As Integer

        If Xmit_Stats.Parameters.Trim.Length > 0 Then
            ' Fields 0 to 20 are all the fields Get_Info writes, and a stored string with fewer
            ' than 21 fields counts as changed. An empty Parameters skips the test, leaving only
            ' the seven-day rule.
            If New_Config_Info.Length >= 21 And Prev_Config_Info.Length >= 21 Then
                For i = 0 To 20
                    If New_Config_Info(i) <> Prev_Config_Info(i) Then
                        Config_Changed = True
                    End If
                Next
            Else
                Config_Changed = True
            End If
        End If

        If Config_Changed Or Last_Install_Info < Now.AddDays(-7) Then
            Try
                Log_Events.Add("Trying to send Installation Info Socket")
                ' Handlers are attached before Socket_Client so the reply reaches this instance.
                ' Both callbacks detach them through Dispose_Socket.
                AddHandler Stats_Client.OnSuccess_S, AddressOf Receive_Installation_Response
                AddHandler Stats_Client.OnError, AddressOf Installation_Session_Rejected
                Stats_Client.Socket_Client(Cmn_NonSQL.Return_Socket_Msg(Xmit_Stats))
            Catch ex As Exception
                ' A throw during setup or sending goes through the same rejection path, which
                ' logs, detaches and disposes.
                Installation_Session_Rejected(ex.Message)
            End Try
        Else
            ' Nothing to send, so dispose now to flush the log and release the workers.
            Dispose()
        End If

    End Sub

    Public Sub Dispose_Socket()
        RemoveHandler Stats_Client.OnError, AddressOf Installation_Session_Rejected
        RemoveHandler Stats_Client.OnSuccess_S, AddressOf Receive_Installation_Response
    End Sub

    ''' <summary>
    ''' Reached from OnError or the catch above. It records the failure locally and ends the
    ''' instance without saving anything.
    ''' </summary>
    Private Sub Installation_Session_Rejected(ByVal Msg As String)
        Log_Events.Add("Error sending Installation Info Socket")

        Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, Msg, "Installation Info Socket Fail")
        Dispose_Socket()
        Dispose()
    End Sub

    Public Sub Receive_Installation_Response(Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)
        Log_Events.Add("Success sending Installation Info Socket")
        ' Only a reply marked Processed_Ok saves the sent string and today's date; otherwise the
        ' stored values are left unchanged.
        If Return_Struc.Processed_Ok = True Then
            Common.Save_Local_Config_Element("INSTALL_INFO", Xmit_Stats.Parameters, 0, "Y", pUserProfile.Logon_User_Id, False)
            Common.Save_Local_Config_Element("LAST INSTALLATION INFO", Format(Now, "yyyy-MM-dd"), 0, "Y", pUserProfile.Logon_User_Id, False)
        End If
        Dispose_Socket()
        Dispose()
    End Sub

    ''' <summary>
    ''' Entry point. It fills the shared payload, then starts at most one worker depending on the
    ''' communication method.
    ''' </summary>
    Public Sub Send_Install_Info(Cfg As Non_SQL.Config_Struc)

        Xmit_Stats.Task = "INSTALLATION_INFO"
        ' Packs name, city, state, zip, DEA and NPI of the current store into one pipe-separated
        ' field.
        Xmit_Stats.Pharm_Name = Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_Name & "|" & Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_City & "|" & Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_State & "|" & Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_Zip & "|" & Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_DEA & "|" & Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_NPI
        Xmit_Stats.Pharm_Phone = Cfg.Common.Pharm_Info(Main_Module.Curr_Store_Ix).Pharm_Phone
        Xmit_Stats.Version = My.Application.Info.Version.ToString & " Rev." & FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart.ToString()
        Xmit_Stats.Return_Msg = ""
        ' Must be set before a worker starts, since both workers read it for the seven-day check.
        Last_Install_Info = Cfg.Common.Last_Installation_Info

        ' Web is chosen when the method starts with W or is blank, "12P" is not disabled and a
        ' service URL is set. A blank method with an empty URL falls to the socket test, which
        ' needs S, so nothing starts.
        If (Cfg.Common.Comm_Method.StartsWith("W") Or Cfg.Common.Comm_Method.Trim.Length = 0) And Not Cfg.Common.Comm_Method_Disabled.Contains("12P") And Cfg.Common.Zentaza_Service_URL.Trim.Length > 0 Then
            Thread_Web.RunWorkerAsync()
            Return
        End If

        ' If neither branch matches, no worker runs and this method returns without disposing.
        If Cfg.Common.Comm_Method.StartsWith("S") And Not Cfg.Common.Comm_Method_Disabled.Contains("S") Then
            Thread_Socket.RunWorkerAsync()
            Return
        End If
    End Sub

    ' IDisposable
    Protected Sub Cleanup(disposing As Boolean)
        ' The flag makes repeat calls do nothing, so callbacks and error paths may each call
        ' Dispose.
        If Not Me.disposed Then
            If disposing Then
                ' Dispose other disposable objects owned by this instance.
                If Config.Common.Debug_Active = True Or Cmn_NonSQL.Zentaza_Employee() Then
                    If Log_Events.Count > 0 Then
                        ' The shared lock serialises appends to the common log across instances;
                        ' write errors are ignored.
                        SyncLock Main_Module.Server_Request_FileLock
                            Try
                                Using sw As StreamWriter = New StreamWriter(DataDir & "\Server_Requests.log", True)
                                    sw.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss") & " : " & ThreadName)
                                    For Each Msg In Log_Events
                                        sw.WriteLine(Msg)
                                    Next
                                    sw.WriteLine()
                                End Using
                            Catch ex As Exception : End Try
                        End SyncLock
                    End If
                End If
                Log_Events.Clear()

                Thread_Web.Dispose()
                If Thread_Socket IsNot Nothing Then Thread_Socket.Dispose()
                ' Detaches the socket handlers on every disposing call, including paths where they
                ' were never attached.
                Dispose_Socket()
            End If
        End If
        Me.disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True) ' Pass true because dispose was explicitly called
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Web path. As an Async Sub DoWork handler, it returns to the BackgroundWorker at the first
    ''' Await and the rest runs as a continuation.
    ''' </summary>
    Private Async Sub Installation_Info_Thread_Web_Async() Handles Thread_Web.DoWork
        Try
            Xmit_Stats.Parameters = Get_Info()
            Dim New_Config_Info() As String = Split(Xmit_Stats.Parameters, "|")
            Dim Prev_Config_Info() As String = Split(Full_Config.Common.Installation_Info, "|")
            Dim Config_Changed As Boolean = False
            Dim i As Integer

            If Xmit_Stats.Parameters.Trim.Length > 0 Then
                ' Stops at the first differing field, which gives the same result as the socket
                ' worker's full loop.
                If New_Config_Info.Length >= 21 AndAlso Prev_Config_Info.Length >= 21 Then
                    For i = 0 To 20
                        If New_Config_Info(i) <> Prev_Config_Info(i) Then
                            Config_Changed = True
                            Exit For
                        End If
                    Next
                Else
                    Config_Changed = True
                End If
            End If

            If Config_Changed = True OrElse Last_Install_Info < Now.AddDays(-7) Then
                Dim Msg As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
                Log_Events.Add("Trying to send Installation Info on " & Config.Common.Zentaza_Service_URL)
                ' Posted as UTF-8 text/xml, with the body built by Return_HTTP_Stats_Msg.
                Dim content = New StringContent(Msg, System.Text.Encoding.UTF8, "text/xml")

                Try
                    Dim response As HttpResponseMessage = Await httpClient.PostAsync(Full_Config.Common.Zentaza_Service_URL, content)
                    Dim responseContent As String = Await response.Content.ReadAsStringAsync()

                    ' A 2xx reply is parsed, and only Processed_Ok saves INSTALL_INFO and the
                    ' date. A non-2xx reply logs, records the status and disposes.
                    If response.IsSuccessStatusCode = True Then
                        Dim Return_Struc As Xmit_Stats_Data_Struc = Cmn_NonSQL.Return_HTTP_Stats_Response(responseContent)
                        If Return_Struc.Processed_Ok = True Then
                            Log_Events.Add("Success sending Installation Info on " & Config.Common.Zentaza_Service_URL)
                            Common.Save_Local_Config_Element("INSTALL_INFO", Xmit_Stats.Parameters, 0, "Y", pUserProfile.Logon_User_Id, False)
                            Common.Save_Local_Config_Element("LAST INSTALLATION INFO", Format(Now, "yyyy-MM-dd"), 0, "Y", pUserProfile.Logon_User_Id, False)
                        End If
                    Else
                        Log_Events.Add("Error sending Installation_Info on " & Config.Common.Zentaza_Service_URL & " : " & "HTTP POST failed with status: " & response.StatusCode.ToString())
                        Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, "HTTP POST failed with status: " & response.StatusCode.ToString(), Config.Common.Zentaza_Service_URL)
                        Dispose()
                    End If

                Catch wex As WebException
                    ' Both catches record and log the error but do not call Dispose.
                    Common.Save_Local_Web_Exception(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, wex, Full_Config.Common.Zentaza_Service_URL)
                    Log_Events.Add("Error sending Installation Info on " & Config.Common.Zentaza_Service_URL & " : " & wex.Message)

                Catch ex As Exception
                    Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message, Full_Config.Common.Zentaza_Service_URL)
                    Log_Events.Add("Error sending Installation Info on " & Config.Common.Zentaza_Service_URL & " : " & ex.Message)
                End Try
            Else
                Dispose()
            End If

        Catch ex As Exception
            ' Any failure outside the POST, such as in Get_Info or while building the message, is
            ' logged and ends the instance.
            Log_Events.Add("Fatal error in Installation_Info_Thread_Web: " & ex.Message)
            Dispose()
        End Try
    End Sub
End Class
