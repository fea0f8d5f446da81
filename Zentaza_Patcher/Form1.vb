Imports System.IO
Imports System.Threading
Imports System.Diagnostics.Eventing.Reader
Imports System.ServiceProcess
''' <summary>
''' Runs the patch sequence, one step after another: Timer1 checks write access, the running apps
''' are listed, then patches are found, their programs stopped, each file downloaded, checked and
''' copied, and on close the apps are started again. Each step marks its own icon and label through
''' the delegates at the bottom of the class, which the other methods call through Me.Invoke.
''' </summary>
Public Class Form1


    Dim Start_Count As Integer

    ''' <summary>
    ''' Its Find_Good and Find_Fail events are handled by Launch_Find_Success and Launch_Find_Fail,
    ''' which start the install or report the error.
    ''' </summary>
    Private WithEvents Thread1 As Thread_Download_Patches
    ''' <summary>
    ''' A new instance is made for each patch in Download_Patch; its three events drive the progress
    ''' bar and clear Download_InProgress when the file is done or has failed.
    ''' </summary>
    Private WithEvents Downloader As WebFileDownloader

    ''' <summary>
    ''' Sum of Download_Size over Patch_List, filled by Install_Patches before any download starts,
    ''' so it is the denominator of every percentage shown.
    ''' </summary>
    Dim Total_Qty_to_Download As Long = 0
    ''' <summary>
    ''' Bytes of the patches already handled, raised after each one whatever its outcome, so the bar
    ''' still reaches 100 when some patches fail.
    ''' </summary>
    Dim Cum_Downloaded As Long = 0
    Dim Cur_File_Downloaded As Long = 0
    ''' <summary>
    ''' Install_Patches polls this flag every 100 ms; Download_Patch sets it and the Downloader's
    ''' complete and fail handlers clear it.
    ''' </summary>
    Public Download_InProgress As Boolean = False
    Public Sub Download_Progress(Qty_Downloaded As Long) Handles Downloader.AmountDownloadedChanged
        Cur_File_Downloaded = Qty_Downloaded
        ' Percent of all bytes, counting finished files plus the part of the current one. For
        ' example, with a total of 2000, 1000 already counted and 500 received, it shows 75.
        ' Math.Min keeps the value within 100.
        ProgressBar1.Value = CInt(Math.Min((Cum_Downloaded + Qty_Downloaded) / Total_Qty_to_Download * 100, 100))
    End Sub
    Public Sub Download_Fail(ex As Exception) Handles Downloader.FileDownloadFailed
        Error_Box.Items.Add(ex.Message)
        ' Disposing here and clearing the flag releases the wait loop in Install_Patches, which
        ' then sees the file is missing or of the wrong size.
        Downloader.Dispose()
        Download_InProgress = False
    End Sub

    Public Sub Download_Good() Handles Downloader.FileDownloadComplete
        Downloader.Dispose()
        Download_InProgress = False
    End Sub
    ''' <summary>
    ''' Returns True once the download has started, not when it ends; the caller must wait on
    ''' Download_InProgress. For example, component "DispBatch", extension "exe" and patch 7 are
    ''' saved as DispBatch_7.exe in the Patches folder. On an exception it reports the message to
    ''' Error_Box and returns False.
    ''' </summary>
    Public Function Download_Patch(Component As String, Extension As String, PatchNo As Integer) As Boolean
        Try
            Doevents()
            Downloader = New WebFileDownloader()
            ' Set before the transfer starts, so the wait loop in Install_Patches cannot see False
            ' before the file is done.
            Download_InProgress = True
            Debug("Try Downloading : " & Component & "." & Extension & " Patch #" & PatchNo.ToString)
            Try
                ' An earlier copy of this patch file is removed first, so the later FileExists and
                ' size checks judge only this download. If the delete fails, the error is ignored.
                If My.Computer.FileSystem.FileExists(DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension) Then
                    My.Computer.FileSystem.DeleteFile(DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension)
                End If
            Catch ex As Exception
            End Try
            ' The source path holds the patcher's own version, so each version of the patcher
            ' fetches the patches of its own folder.
            Debug("Downloading from : https://updates.example/download/Patches/" & My.Application.Info.Version.ToString & "/" & Component & "." & Extension)
            Debug("Saving To : " & DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension)
            Downloader.DownloadFileWithProgress("https://updates.example/download/Patches/" & My.Application.Info.Version.ToString & "/" & Component & "." & Extension, DataDir & "\Patches\" & Component & "_" & PatchNo.ToString & "." & Extension)
        Catch ex As Exception
            Debug("Error downloading : " & ex.Message)
            Me.Invoke(eb, ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Swallows any exception from DoEvents, so pumping messages can never stop the patch sequence.
    ''' </summary>
    Public Sub Doevents()
        Try
            My.Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A fresh finder is made on each call; it is disposed in Launch_Find_Success once the search
    ''' has worked.
    ''' </summary>
    Public Sub Launch_Find_Patch_Thread()
        Thread1 = New Thread_Download_Patches
        Thread1.Find_Patches()
    End Sub
    Public Sub Launch_Find_Fail(Msg As String) Handles Thread1.Find_Fail
        ' Marks the "looking for patches" step with the error image. SetButton puts Msg in
        ' Error_Box and shows the OK button, so the user closes the form.
        Me.Invoke(db, Closing_Icon.ErrorImage, Msg, Look_Patch_Icon)
        Debug("Error looking for Paches : " & Msg)
    End Sub
    Public Sub Launch_Find_Success() Handles Thread1.Find_Good
        Me.Invoke(db, Closing_Icon.InitialImage, "", Look_Patch_Icon)
        ' The finder is no longer needed once Patch_List is filled.
        If Not Thread1 Is Nothing Then Thread1.Dispose()

        If Patch_List.Count > 0 Then

            ' Patches are copied over the installed programs, so they are installed only when
            ' every program and the service could be stopped. Otherwise the closing step shows an
            ' error and the OK button and installs nothing.
            If Kill_zentaza() Then
                Me.Invoke(db, Closing_Icon.InitialImage, "", Closing_Icon)
                Thread.Sleep(300)
                Install_Patches()
            Else
                Me.Invoke(db, Closing_Icon.ErrorImage, "", Closing_Icon)
                Me.Invoke(dv, True, Close_Txt)
                Me.Invoke(dv, True, Label2)
                Me.Invoke(dv, True, ok_Button)
                Doevents()
            End If
        Else
            ' No patch: the message stays three seconds, then the form closes. All_CLosed is still
            ' False because Kill_zentaza never ran, so CloseMe relaunches nothing.
            Me.Invoke(dm, "      No Patches to Apply !", Color.Green)
            Debug("Patch Count = 0 , No Patches to Apply")
            Thread.Sleep(3000)
            Me.Invoke(dc)
        End If
    End Sub

    ''' <summary>
    ''' Opens PATCH.LOG in append mode and closes it for each message, so every line is on disk even
    ''' if the patcher ends soon after.
    ''' </summary>
    Public Sub Debug(Msg As Object)
        Dim log As New StreamWriter(DataDir & "\PATCH.LOG", True)
        log.WriteLine(Msg)
        log.Close()
        log.Dispose()
    End Sub
    ''' <summary>
    ''' Per patch: download, wait for the download events, check the file, then copy it into the
    ''' program folder. One failure marks the whole run unsuccessful but the loop goes on with the
    ''' next patch.
    ''' </summary>
    Public Sub Install_Patches()
        Me.Invoke(dv, True, Install_Txt)
        Doevents()
        Dim Successful As Boolean = True
        Me.Invoke(dv, True, Patch_Txt)
        ' The total must be summed before the first download, because Download_Progress divides by
        ' it.
        For I As Integer = 0 To Patch_List.Count - 1
            Total_Qty_to_Download += Patch_List(I).Download_Size
        Next
        ProgressBar1.Value = 0
        Me.Invoke(dv, True, ProgressBar1)
        Debug("Trying to Install Patches ....")
        For I As Integer = 0 To Patch_List.Count - 1
            Me.Invoke(dl, True, "Patch " & (I + 1).ToString & " of " & Patch_List.Count.ToString, Patch_Txt)

            Debug("Patch " & (I + 1).ToString & " of " & Patch_List.Count.ToString)
            If Download_Patch(Patch_List(I).Component, Patch_List(I).Extension, Patch_List(I).Patch_Version) Then
                ' Blocks this method until Download_Good or Download_Fail clears the flag.
                While Download_InProgress
                    Thread.Sleep(100)
                End While
                If My.Computer.FileSystem.FileExists(DataDir & "\Patches\" & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension) Then
                    Dim Fl_Info As FileInfo = My.Computer.FileSystem.GetFileInfo(DataDir & "\Patches\" & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension)
                    ' A size that differs from the expected Download_Size means the file is
                    ' incomplete, so it is deleted and never copied.
                    If Fl_Info.Length <> Patch_List(I).Download_Size Then
                        Successful = False
                        Me.Invoke(eb, {"Download Failed - File wrong Size : " & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension})
                        Debug("Patch not applied.  Wrong File Size : " & Patch_List(I).Component & "." & Patch_List(I).Extension & "Rev." & Patch_List(I).Patch_Version.ToString)
                        Debug(" FileSize : " & Fl_Info.Length.ToString & ", Expected Patch Size : " & Patch_List(I).Download_Size.ToString)
                        Try
                            My.Computer.FileSystem.DeleteFile(DataDir & "\Patches\" & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension)
                        Catch ex2 As Exception
                        End Try
                    ElseIf Fl_Info.Length = 0 Then
                        Successful = False
                        Me.Invoke(eb, {"Download Failed for : " & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension})
                        Try
                            My.Computer.FileSystem.DeleteFile(DataDir & "\Patches\" & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension)
                        Catch ex As Exception
                        End Try
                    Else
                        Try
                            ' Overwrite is True, and the patch number is dropped from the name, so
                            ' DispBatch_7.exe replaces DispBatch.exe in the program folder.
                            My.Computer.FileSystem.CopyFile(DataDir & "\Patches\" & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension, ProgramDir & "\" & Patch_List(I).Component & "." & Patch_List(I).Extension, True)
                            Me.Invoke(sb, {"Patch Applied : " & Patch_List(I).Component & "." & Patch_List(I).Extension & " V" & Patch_List(I).Patch_Version.ToString})
                            Debug("Successful Copy of " & Patch_List(I).Component & "." & Patch_List(I).Extension & "Rev." & Patch_List(I).Patch_Version.ToString)
                        Catch ex As Exception
                            Successful = False
                            Debug("Error Copying " & Patch_List(I).Component & "." & Patch_List(I).Extension & "Rev." & Patch_List(I).Patch_Version.ToString)
                            Debug("     Message = " & ex.Message)
                            Me.Invoke(eb, "Error Copying Patch in Program Files : " & ex.Message)
                        End Try
                    End If
                Else
                    Successful = False
                    Me.Invoke(eb, {"Download Failed - File Not found :  " & Patch_List(I).Component & "_" & Patch_List(I).Patch_Version.ToString & "." & Patch_List(I).Extension})
                    Debug("Error Download of " & Patch_List(I).Component & "." & Patch_List(I).Extension & "Rev." & Patch_List(I).Patch_Version.ToString)

                End If
                ' Counted even for failed patches, so the bar stays in step with the loop. For
                ' example, patches of 300 and 700 bytes give 30 after the first and 100 after the
                ' second.
                Cum_Downloaded += Patch_List(I).Download_Size
                Me.Invoke(dp, CInt(Math.Min(Cum_Downloaded / Total_Qty_to_Download * 100, 100)))
                Doevents()
            Else
                Successful = False
            End If
        Next
        Me.Invoke(dv, False, Patch_Txt)
        Me.Invoke(dv, True, Restart_txt)
        If Successful Then
            Me.Invoke(db, Closing_Icon.InitialImage, "", Install_Icon)
        Else
            Me.Invoke(db, Closing_Icon.ErrorImage, "", Install_Icon)
        End If

        If Successful Then
            Me.Invoke(dm, "All Patches Applied Successfully !", Color.Green)
        Else
            Me.Invoke(dm, "Error with Patching !", Color.Red)
        End If
        ' With no message in either box, the form closes after three seconds. With successes it
        ' starts the auto-close timer, which a hover stops. With errors only it waits for the OK
        ' button.
        If Error_Box.Items.Count = 0 And Success_Box.Items.Count = 0 Then
            Thread.Sleep(3000)
            Me.Invoke(dc)
        Else
            If Success_Box.Items.Count > 0 Then
                AddHandler Me.MouseHover, AddressOf Form1_MouseHover
                ' Timer_Close is started through Invoke, so it runs on the form's thread, where
                ' its Tick events are raised.
                Me.Invoke(New MethodInvoker(AddressOf Timer_Close.Start))
            End If
        End If
    End Sub

#Region "ReLaunchApps"
    ''' <summary>
    ''' Starts the two main programs again, minimized; called from CloseMe only when All_CLosed is
    ''' True.
    ''' </summary>
    Public Sub ReLaunch()
        ' Mono starts no program named with "\": the path takes this system's separator (unchanged on Windows)
        If My.Computer.FileSystem.FileExists(ProgramDir & "\DispBatch.exe") Then
            Shell((ProgramDir & "\DispBatch.exe").Replace("\", IO.Path.DirectorySeparatorChar), vbMinimizedFocus)
        End If
        ' DalvoVio is started again only when the patcher's major version is 10 or higher.
        If My.Computer.FileSystem.FileExists(ProgramDir & "\DalvoVio.exe") And My.Application.Info.Version.Major >= 10 Then
            Shell((ProgramDir & "\DalvoVio.exe").Replace("\", IO.Path.DirectorySeparatorChar), vbMinimizedFocus)
        End If
        ' The one-second pause runs before CloseMe closes the form, giving the programs time to
        ' start.
        Thread.Sleep(1000)
    End Sub
#End Region
#Region "KillZentaza"
    ''' <summary>
    ''' Returns False if any kill failed, but it still goes through the whole list, so every process
    ''' it can stop is stopped. WaitForExit after each Kill makes sure the process has ended before
    ''' its files are overwritten.
    ''' </summary>
    Public Function Kill_zentaza() As Boolean
        Me.Invoke(dv, True, Close_Txt)
        Dim Proc_List As Process()
        Kill_zentaza = True

        Proc_List = Process.GetProcesses
        For I As Integer = 0 To Proc_List.Length - 1
            ' Mono reads a process's name when first asked: one that exited since the list was taken is passed over
            Try : Call Proc_List(I).ProcessName.ToString() : Catch ex As InvalidOperationException : Continue For : End Try
            ' The first five checks use Contains, so any process whose name includes the text
            ' matches. The later ones need the whole trimmed name to be equal.
            If Proc_List(I).ProcessName.ToUpper.Contains("DISPBATCH") Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.ToUpper.Contains("ZENTAZACONFIG") Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Configuration Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.ToUpper.Contains("LTCCONFIG") Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Configuration Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.ToUpper.Contains("ZENTAZA MANUAL INTERFACE") Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Patient Profile Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.ToUpper.Contains("LTC_PATIENT_PROFILE") Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Patient Profile Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "ZENTAZA REPRINT" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Reprint Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "CUSTOM_SET_MAKER" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Custom_Set_Maker Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "MEDINFO_UPDATE" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Zentaza Med Info Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "RPTCONFIG" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Reporting Config Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "VISUAL_FILLER_AID" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Visual Fill Board Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "PICK_TO_LIGHT" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Pick-To-Light Process")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "SQL_EDITOR" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping SQL Editor")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "EMAR_DISPENSER" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Dispenser")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "ZENTAZAEMARSERVER" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping eMAR Server")
                    Kill_zentaza = False
                End Try
            End If
            If Proc_List(I).ProcessName.Trim.ToUpper = "DALVOVIO" Then
                Try
                    Proc_List(I).Kill()
                    Proc_List(I).WaitForExit()
                Catch ex As Exception
                    Error_Box.Items.Add("Error Stopping Server Task")
                    Kill_zentaza = False
                End Try
            End If
        Next

        Try
            ' If opening or stopping "Zentaza_Service" throws, the other service name is tried
            ' instead. Errors from either service never change the return value.
            Using MyService As New System.ServiceProcess.ServiceController("Zentaza_Service")
                If MyService.Status.Equals(ServiceProcess.ServiceControllerStatus.Running) Or MyService.Status.Equals(ServiceProcess.ServiceControllerStatus.StartPending) Then
                    MyService.Stop()
                    ' Waits until the service has fully stopped, so its files can be overwritten
                    ' too.
                    MyService.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)
                End If
            End Using
        Catch ex As Exception
            Try
                Using MyService As New System.ServiceProcess.ServiceController("ZentazaService")
                    If MyService.Status.Equals(ServiceProcess.ServiceControllerStatus.Running) Or MyService.Status.Equals(ServiceProcess.ServiceControllerStatus.StartPending) Then
                        MyService.Stop()
                        MyService.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)
                    End If
                End Using
            Catch ex2 As Exception
            End Try
        End Try

        If Kill_zentaza = True Then
            ' All_CLosed is set only here, so CloseMe relaunches the apps only after a run in
            ' which every kill worked.
            All_CLosed = True
        End If

    End Function
#End Region

    ''' <summary>
    ''' Starts with every step hidden except the privilege label; each step is shown as the sequence
    ''' reaches it.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Priv_Txt.Visible = True
        Priv_Icon.Visible = False
        Look_Patch_Icon.Visible = False
        Look_Patch_Txt.Visible = False
        Patch_Txt.Visible = False
        Closing_Icon.Visible = False
        Close_Txt.Visible = False
        Install_Icon.Visible = False
        Install_Txt.Visible = False
        Restart_Icon.Visible = False
        Restart_txt.Visible = False
        ok_Button.Visible = False
        Label2.Visible = False
        Error_Box.Visible = False
        ProgressBar1.Visible = False
        SuccessFul_Update.Visible = False
        Dim forceLTC As Boolean = False
        ' GetEnvironmentVariable returns Nothing when the variable is not set, so the outer check
        ' runs before the text is compared.
        If Not Environment.GetEnvironmentVariable("ZentazaDomain") Is Nothing Then
            If Environment.GetEnvironmentVariable("ZentazaDomain") = "LTC" Then
                forceLTC = True
            End If
        End If
        Try
            Dim exe_location As String = My.Application.Info.DirectoryPath
            ' LTC mode applies when the program runs from one of these folders or when
            ' ZentazaDomain is "LTC"; the data and program folders then move under Zentaza_LTC.
            ' Any error here is ignored and the folders stay as they were.
            If My.Application.Info.DirectoryPath.Contains("\Zentaza_LTC") Or My.Application.Info.DirectoryPath.Contains("\eMAR") Or My.Application.Info.DirectoryPath.Contains("\LTCConfig\bin\") Or forceLTC Then
                Run_In_LTC_Mode = True
                DataDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Zentaza_LTC"
                ProgramDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) & "\Zentaza_LTC"
            End If
        Catch ex As Exception
        End Try
        Try
            ' Download_Patch and the privilege test both write into the Patches folder, so it is
            ' created here first.
            If Not My.Computer.FileSystem.DirectoryExists(DataDir & "\Patches") Then My.Computer.FileSystem.CreateDirectory(DataDir & "\Patches")
        Catch ex As Exception
        End Try
        ' Exactly one argument sets Comm_Method; no argument, or more than one, gives "WG".
        If My.Application.CommandLineArgs.Count = 1 Then
            Comm_Method = My.Application.CommandLineArgs(0)
        Else
            Comm_Method = "WG"
        End If
    End Sub

    Private Sub ok_Button_Click(sender As Object, e As EventArgs) Handles ok_Button.Click
        ' Closes through CloseMe, so a run whose kills all worked still starts the programs again.
        Me.Invoke(dc)
    End Sub

    ''' <summary>
    ''' Lists the running programs in Running_Apps and shows the RunningApp dialog when the list is
    ''' not empty. It names fewer programs than Kill_zentaza stops: CUSTOM_SET_MAKER,
    ''' ZENTAZAEMARSERVER and DALVOVIO are not listed.
    ''' </summary>
    Public Function Make_Sure_All_Apps_Closed() As Boolean
        Dim P_Struc As Running_Process_Struc
        Dim Proc_List As Process()
        ' P_Struc is used without New, so Running_Process_Struc is a value type; each Add stores a
        ' copy of its current fields, and P_Struc can be reused for the next match.
        P_Struc.Running = True
        Proc_List = Process.GetProcesses
        For j As Integer = 0 To Proc_List.Length - 1
            ' Mono reads a process's name when first asked: one that exited since the list was taken is passed over
            Try : Call Proc_List(j).ProcessName.ToString() : Catch ex As InvalidOperationException : Continue For : End Try
            ' Names containing VSHOST are skipped, so a host copy such as DISPBATCH.VSHOST is not
            ' listed.
            If Not Proc_List(j).ProcessName.ToUpper.Contains("VSHOST") Then
                If Proc_List(j).ProcessName.ToUpper.Contains("DISPBATCH") Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Zentaza Main Application"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.ToUpper.Contains("ZENTAZACONFIG") Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Zentaza Config"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.ToUpper.Contains("LTCCONFIG") Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Zentaza Config"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.ToUpper.Contains("ZENTAZA MANUAL INTERFACE") Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Patient Profile"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.ToUpper.Contains("LTC_PATIENT_PROFILE") Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Patient Profile"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "ZENTAZA REPRINT" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Zentaza Reprint"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "MEDINFO_UPDATE" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Med Info & Med Photos"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "RPTCONFIG" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Reporting Config"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "VISUAL_FILLER_AID" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Visual Fill Board"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "PICK_TO_LIGHT" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "Pick-To-Light"
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "SQL_EDITOR" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    ' Unlike the other entries, this one shows the process name as it is, not a
                    ' display name.
                    P_Struc.Process_Name = Proc_List(j).ProcessName
                    Running_Apps.Add(P_Struc)
                End If
                If Proc_List(j).ProcessName.Trim.ToUpper = "EMAR_DISPENSER" Then
                    P_Struc.ProcessID = Proc_List(j).Id
                    P_Struc.Process_Name = "eMAR Dispenser"
                    Running_Apps.Add(P_Struc)
                End If
            End If
        Next j
        If Running_Apps.Count > 0 Then
            RunningApp.ShowDialog()
        End If
    End Function

    ''' <summary>
    ''' Checks write access by writing TEST.TXT in Patches, copying it into the program folder and
    ''' deleting that copy. Old test files are removed first, so a leftover file cannot make the
    ''' copy fail. The first failure jumps to Show_Result with False.
    ''' </summary>
    Public Function Can_Copy_To_Program_Folder() As Boolean
        Can_Copy_To_Program_Folder = True
        Dim Fl As String = DataDir & "\Patches\TEST.TXT"
        If My.Computer.FileSystem.FileExists(Fl) Then
            Try
                My.Computer.FileSystem.DeleteFile(Fl)
            Catch ex As Exception
                Can_Copy_To_Program_Folder = False
                GoTo Show_Result
            End Try
        End If
        If My.Computer.FileSystem.FileExists(ProgramDir & "\TEST.TXT") Then
            Try
                My.Computer.FileSystem.DeleteFile(ProgramDir & "\TEST.TXT")
            Catch ex As Exception
                Can_Copy_To_Program_Folder = False
                GoTo Show_Result
            End Try
        End If
        Try
            Dim log As New StreamWriter(Fl, False)
            log.WriteLine("Test")
            log.Close()
            log.Dispose()
            Debug("Success - Access to Patch Directory Valid !")
        Catch ex As Exception
            Debug("Access to Patch Directory NOT Valid")
            Can_Copy_To_Program_Folder = False
            GoTo Show_Result
        End Try
        Try
            My.Computer.FileSystem.CopyFile(Fl, ProgramDir & "\TEST.TXT")
            Debug("Success - Access to Program Files Directory Valid !")
        Catch ex As Exception
            Debug("Access to Program Files Directory NOT Valid")
            Can_Copy_To_Program_Folder = False
            GoTo Show_Result
        End Try
        Try
            My.Computer.FileSystem.DeleteFile(ProgramDir & "\TEST.TXT")
        Catch ex As Exception
            Can_Copy_To_Program_Folder = False
        End Try
Show_Result:
        If Can_Copy_To_Program_Folder Then
            ' The privilege icon shows the result; a failure also sets the red "Missing
            ' Privileges" message with the OK button.
            Me.Invoke(db, Closing_Icon.InitialImage, "", Priv_Icon)
        Else
            Me.Invoke(db, Closing_Icon.ErrorImage, "", Priv_Icon)
            Me.Invoke(dm, "Missing Privileges !", Color.Red)
        End If
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turned off first so the tick runs once; the whole sequence below runs from this single
        ' tick.
        Timer1.Enabled = False
        If Can_Copy_To_Program_Folder() Then
            Me.Invoke(dv, True, Look_Patch_Txt)
            ' Runs before the patch search and shows the RunningApp dialog, if any of the listed
            ' programs are running, before any program is stopped.
            Make_Sure_All_Apps_Closed()
            Launch_Find_Patch_Thread()
        End If
    End Sub
    Public Delegate Sub SetButtonCallback(ByVal ICON As Image, ByVal Text_Msg As String, ByVal Object_Icon As PictureBox)
    ''' <summary>
    ''' Marks a step as done or failed with the image given, adds a non-empty message to Error_Box,
    ''' hides the progress bar and shows the OK button.
    ''' </summary>
    Private Sub SetButton(ByVal ICON As Image, ByVal Text_Msg As String, ByVal Object_Icon As PictureBox)
        Object_Icon.Image = ICON
        Object_Icon.Visible = True
        If Text_Msg.Trim.Length > 0 Then
            Error_Box.Items.Add(Text_Msg)
        End If
        If Error_Box.Items.Count > 0 Then
            Error_Box.Visible = True
            Error_Box.SelectedIndex = 0
        End If
        ProgressBar1.Visible = False
        ok_Button.Visible = True
    End Sub

    Public Delegate Sub SetMsgCallback(ByVal Text_Msg As String, ByVal Col As Color)
    ''' <summary>
    ''' Shows the final message in its colour and shows Error_Box only when it holds messages.
    ''' </summary>
    Private Sub SetMsg(ByVal Text_Msg As String, ByVal Col As Color)
        SuccessFul_Update.Text = Text_Msg
        SuccessFul_Update.ForeColor = Col
        SuccessFul_Update.Visible = True
        ok_Button.Visible = True
        If Error_Box.Items.Count > 0 Then
            Error_Box.Visible = True
            Error_Box.SelectedIndex = 0
        Else
            Error_Box.Visible = False
        End If
    End Sub

    Public Delegate Sub SetProgressBarCallback(ByVal Qty As Single)
    ''' <summary>
    ''' The delegate's Single is passed to this Integer parameter; callers clamp the percent to 100
    ''' before the call.
    ''' </summary>
    Private Sub SetProgressBar(ByVal Qty As Integer)
        ProgressBar1.Value = Qty
        Doevents()
    End Sub

    Public Delegate Sub SetVisibleCallback(ByVal Vis As Boolean, ByVal Obj As Object)
    ''' <summary>
    ''' Obj is Object, so VISIBLE is late-bound and works on any control passed in.
    ''' </summary>
    Private Sub SetVisible(ByVal Vis As Boolean, ByVal Obj As Object)
        Obj.VISIBLE = Vis
        Doevents()
    End Sub

    Public Delegate Sub SetLabelCallback(ByVal Vis As Boolean, ByVal Lbl_Text As String, Obj As Object)
    ''' <summary>
    ''' Nothing as the text keeps the label's current text and changes only its visibility.
    ''' </summary>
    Private Sub SetLabel(ByVal Vis As Boolean, ByVal Lbl_Txt As String, Obj As Label)
        Obj.Visible = Vis
        If Not Lbl_Txt Is Nothing Then Obj.Text = Lbl_Txt
        Doevents()
    End Sub

    Public Delegate Sub SetErrorBoxCallback(ByVal Txt As String)
    Private Sub SetErrorBox(ByVal Txt As String)
        Error_Box.Items.Add(Txt)
    End Sub
    Dim Close_Count As Integer = 0
    ''' <summary>
    ''' The form closes on the tenth tick after Timer_Close starts.
    ''' </summary>
    Private Sub Timer_Close_Tick(sender As Object, e As EventArgs) Handles Timer_Close.Tick
        Close_Count += 1
        If Close_Count = 10 Then
            Timer_Close.Stop()
            Me.Invoke(dc)
        End If
    End Sub
    ''' <summary>
    ''' Added only when the success box has items; a hover stops the auto-close so the list can be
    ''' read.
    ''' </summary>
    Private Sub Form1_MouseHover(sender As Object, e As EventArgs)
        Timer_Close.Stop()
    End Sub

    Public Delegate Sub SetSuccessBoxCallback(ByVal Txt As String)
    Private Sub SetSuccessBox(ByVal Txt As String)
        Success_Box.Items.Add(Txt)
        Success_Box.Visible = True
        Success_Box.SelectedIndex = 0
    End Sub

    Dim All_CLosed As Boolean = False

    Public Delegate Sub CloseMeCallback()
    ''' <summary>
    ''' Relaunches the programs only when Kill_zentaza stopped every one of them, then closes the
    ''' form.
    ''' </summary>
    Private Sub CloseMe()
        If All_CLosed Then
            ReLaunch()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Made once per form; the other methods pass them to Me.Invoke so each control update runs on
    ''' the form's thread.
    ''' </summary>
    Dim dm As New SetMsgCallback(AddressOf SetMsg)
    Dim db As New SetButtonCallback(AddressOf SetButton)
    Dim dv As New SetVisibleCallback(AddressOf SetVisible)
    Dim dl As New SetLabelCallback(AddressOf SetLabel)
    Dim dp As New SetProgressBarCallback(AddressOf SetProgressBar)
    Dim eb As New SetErrorBoxCallback(AddressOf SetErrorBox)
    Dim sb As New SetSuccessBoxCallback(AddressOf SetSuccessBox)
    Dim dc As New CloseMeCallback(AddressOf CloseMe)

End Class
