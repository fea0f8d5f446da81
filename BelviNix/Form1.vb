' Removes an installed suite before an update. Once the form loads, a one-shot timer runs the
' whole sequence on the UI thread. The sequence checks the .NET Framework level, then compares the
' installed edition ("SA" or "CS", which Validate_Version fills) with the installer's edition and,
' for client-server, MySQL_Version; the application ends if the user does not accept. It then
' records running suite processes in Running_Apps, ends them, stops the services, silently
' uninstalls the package and deletes the program and data files, marking each stage's icon as it
' goes. The registry Uninstall entry read by Get_Version_from_Register gives the installed version
' and is also the sign that the package is still present.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SQLite
Imports System.ServiceProcess
Imports System.Security.Permissions
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security.Cryptography
Imports System.IO.Path
Imports System.Collections.ObjectModel
Public Class Form1

    ''' <summary>
    ''' Passed as the process file name when the .NET check fails; any error starting it is
    ''' swallowed, so the run continues either way.
    ''' </summary>
    Dim Strap_File As String = "https://www.microsoft.com/en-us/download/details.aspx?id=30653"
    ''' <summary>
    ''' Opens Conn on DataDir\&lt;DB&gt;.DB3 and reports success. A connection in any state other
    ''' than Closed is returned True untouched. Conn is ByRef, so the caller's own object is the one
    ''' opened, and the caller closes it.
    ''' </summary>
    Public Function OpenConnection2(ByRef Conn As SQLiteConnection, DB As String) As Boolean
        ' The local files are plain here (the code held a placeholder): the Linux SQLite interop has
        ' no encryption codec and refuses any non-empty password.
        Dim PW As String = ""
        If Conn.State = ConnectionState.Closed Then
            Conn.ConnectionString = "Data Source=" & DataDir & "\" & DB & ".DB3"
            Try
                Conn.SetPassword(PW)
                Conn.Open()
                Return True
            Catch ex As SQLiteException
                ' NotADb is what SQLite reports when the key does not match the file. The file is
                ' then reopened with no password and, if that works, PW is set on it; if changing
                ' the password fails, a plain open is tried once more. Any other SQLite error
                ' gives False, and exceptions that are not SQLiteException reach the caller.
                If ex.ErrorCode = SQLiteErrorCode.NotADb Then
                    Try
                        Conn.SetPassword("")
                        Conn.Open()
                        Conn.ChangePassword(PW)
                        Return True
                    Catch ex2 As Exception
                        Try
                            Conn.SetPassword("")
                            Conn.Open()
                            Return True
                        Catch ex3 As Exception
                            Return False
                        End Try
                    End Try
                Else
                    Return False
                End If
            End Try
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Deletes the program folder and data leftovers; the result is True only if no tracked
    ''' deletion failed. Files in ProgramDir go one by one first, and the folder itself is removed
    ''' only when all of them went, so one locked file leaves the folder in place. Only IOException
    ''' is caught in that first loop, so other errors reach the caller.
    ''' </summary>
    Public Function Clean_Folders() As Boolean
        Clean_Folders = True
        If My.Computer.FileSystem.DirectoryExists(ProgramDir) Then
            Dim filePaths As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(ProgramDir)
            For i = 0 To filePaths.Count - 1
                Try
                    My.Computer.FileSystem.DeleteFile(filePaths(i))
                Catch ex As IO.IOException
                    Clean_Folders = False
                End Try
            Next
        End If
        If Clean_Folders = True And
           My.Computer.FileSystem.DirectoryExists(ProgramDir) Then
            Try
                My.Computer.FileSystem.DeleteDirectory(ProgramDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Catch ex As Exception
                Clean_Folders = False
            End Try
        End If
        ' Removing this database is best effort and never changes the result.
        If My.Computer.FileSystem.FileExists(DataDir & "\DISPDDL.DB3") Then
            Try
                My.Computer.FileSystem.DeleteFile(DataDir & "\DISPDDL.DB3")
            Catch ex As Exception
            End Try
        End If
        ' News files count toward the result. Any non-IO error, including one while listing the
        ' folder, is caught by the outer Try, which ends the loop without changing the result.
        If My.Computer.FileSystem.DirectoryExists(DataDir & "\News") Then
            Try
                Dim filePaths As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(DataDir & "\News")
                For i = 0 To filePaths.Count - 1
                    Try
                        My.Computer.FileSystem.DeleteFile(filePaths(i))
                    Catch ex As IO.IOException
                        Clean_Folders = False
                    End Try
                Next
            Catch ex As Exception
            End Try
        End If
    End Function
    ''' <summary>
    ''' Works out the installed version and edition and shows the version on Main. The registry
    ''' entry wins. Only when it is empty is the version read from the DISPCFG database, and only
    ''' when both that file and System.Data.Sqlite.dll in the temp folder exist.
    ''' </summary>
    Public Sub Validate_Version()
        Dim DB As String = "DISPCFG"
        Dim Ver As String = ""
        Ver = Get_Version_from_Register()
        If Ver = "" Then
            If My.Computer.FileSystem.FileExists(DataDir & "\" & DB & ".DB3") And
               My.Computer.FileSystem.FileExists(System.IO.Path.GetTempPath().ToString & "System.Data.Sqlite.dll") Then
                Try
                    Dim Conn As New SQLiteConnection
                    Dim Command As SQLiteCommand
                    If OpenConnection2(Conn, DB) Then
                        Command = Conn.CreateCommand
                        ' LCL_CONFIG is tried before CONFIG; a missing table or row leaves Ver
                        ' empty, so the fallback query runs.
                        Command.CommandText = "SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'VERSION'"
                        Try
                            Ver = Command.ExecuteScalar
                            If Ver Is Nothing Then
                                Ver = ""
                            End If
                        Catch ex As Exception
                            Ver = ""
                        End Try
                        If Ver = "" Then
                            Command.CommandText = "SELECT VALUECHAR FROM CONFIG WHERE ITEM = 'VERSION'"
                            Try
                                Ver = Command.ExecuteScalar
                                If Ver Is Nothing Then
                                    Ver = ""

                                End If
                            Catch ex As Exception
                                Ver = ""
                            End Try
                        End If
                        Conn.Close()
                    End If
                Catch ex2 As Exception
                    Ver = ""
                End Try
            End If
        End If
        ' A value without a dot, including an empty one, is treated as no install.
        If Ver.Contains(".") Then
            Dim VerList() As String

            VerList = Split(Ver, ".")
            ' The edition comes from the major number of a four-part version: 2 to 7 gives SA, and
            ' 10 or more gives CS. A major of 8, 9 or below 2, or any other part count, leaves
            ' Cur_Installed_Version_Type as it was.
            If VerList.Length = 4 Then
                If CInt(VerList(0)) >= 2 And CInt(VerList(0)) <= 7 Then
                    Cur_Installed_Version_Type = "SA"
                ElseIf CInt(VerList(0)) >= 10 Then
                    Cur_Installed_Version_Type = "CS"
                End If
            End If
            If My.Computer.FileSystem.FileExists(ProgramDir & "\DispBatch.exe") Then
                Ver = Ver & " Rev." & FileVersionInfo.GetVersionInfo(ProgramDir & "\DispBatch.exe").FileMajorPart.ToString
            End If
            Main.Installed_Version.Text = Ver.ToString
            If Ver.StartsWith("10.") Or Ver.StartsWith("11.") Then
                Main.Installed_Version.Text += " Client-Server"
            End If
        Else
            Main.Installed_Version.Text = "Unknown"
            ' Copying the installer's edition makes the edition comparison in Do_Tasks match, so
            ' an unknown install is never reported as the other edition.
            Cur_Installed_Version_Type = Installer_Version_Type
        End If
    End Sub
    ''' <summary>
    ''' Runs the whole sequence; each stage shows its icon only after it ends, with InitialImage
    ''' meaning success and ErrorImage failure. The DoEvents calls repaint the form, since all of
    ''' this runs on the UI thread inside the timer tick.
    ''' </summary>
    Sub Do_Tasks()
        Dim Good As Boolean = True
        'check net framework version (4.5)
        'if invalid run 4.5 Web Redistributable
        Dim Current_Dot_Net_Version As String = "4.5"
        ' Starting this is not awaited; the uninstall carries on whatever the outcome.
        If Not Validate_DotNet_Version(Current_Dot_Net_Version) Then
            Try
                Dim startInfo As New System.Diagnostics.ProcessStartInfo()
                startInfo.FileName = Strap_File
                startInfo.Verb = "runas"
                startInfo.RedirectStandardOutput = False
                startInfo.RedirectStandardError = False
                startInfo.CreateNoWindow = False
                startInfo.UseShellExecute = False
                Dim p As New System.Diagnostics.Process()
                p.StartInfo = startInfo
                p.Start()
            Catch ex As Exception
            End Try
        End If

        ' A fresh standalone target passes. An empty current edition with a CS installer falls
        ' through to the mismatch branch, where its Else side labels it Client Server.
        If Cur_Installed_Version_Type = "" And
            Installer_Version_Type = "SA" Then
            Good = True
        ElseIf Cur_Installed_Version_Type = Installer_Version_Type And
               Installer_Version_Type = "CS" And
               MySQL_Version <> "" AndAlso
           (New Version(Installer_Version_No) >= New Version("11.2.0.0") And New Version(MySQL_Version) < New Version("5.7.28.0") Or
            New Version(Installer_Version_No) >= New Version("11.3.0.0") And New Version(MySQL_Version) < New Version("5.7.31.0")) Then
            Good = False
            Invalid_MySQL.Cur_Version.Text = MySQL_Version
            If New Version(Installer_Version_No) >= New Version("11.3.0.0") And New Version(MySQL_Version) < New Version("5.7.31.0") Then
                Invalid_MySQL.Installer_Version.Text = "5.7.31 or above "
            ElseIf New Version(Installer_Version_No) >= New Version("11.2.0.0") And New Version(MySQL_Version) < New Version("5.7.28.0") Then
                Invalid_MySQL.Installer_Version.Text = "5.7.28 or above "
            End If

            ' Dropping TopMost and hiding the form keeps it from covering the modal dialog; both
            ' are restored once it closes.
            Me.TopMost = False
            Me.Visible = False
            Invalid_MySQL.ShowDialog()
            Me.Visible = True
            Me.TopMost = True
        ElseIf Cur_Installed_Version_Type <> Installer_Version_Type Then
            If Cur_Installed_Version_Type = "SA" Then
                Invalid_Version.Cur_Version.Text = "Standalone"
                Invalid_Version.Installer_Version.Text = "Client Server"
            Else
                Invalid_Version.Cur_Version.Text = "Client Server"
                Invalid_Version.Installer_Version.Text = "Standalone"
            End If
            Me.TopMost = False
            Me.Visible = False
            ' Only OK from the mismatch dialog lets the uninstall go on; any other result leads to
            ' End below.
            Good = (Invalid_Version.ShowDialog() = Windows.Forms.DialogResult.OK)
            Me.Visible = True
            Me.TopMost = True
        End If
        ' When Good is False, the Else branch calls End, which stops the application at once,
        ' before Timer2_Tick can close the form.
        If Good Then
            Valid_Version_Icon.Image = Valid_Version_Icon.InitialImage
            Valid_Version_Icon.Visible = True
            Close_Txt.Visible = True
            My.Application.DoEvents()

            ' Make_Sure_All_Apps_Closed fills Running_Apps, which Kill_Zentaza reads, so it must
            ' run first. Uninstall and cleaning come after the kill so no suite process holds the
            ' files.
            Make_Sure_All_Apps_Closed()

            ' Ends the processes just recorded and stops the services so nothing holds files
            ' during the uninstall.
            Kill_Zentaza()
            Closing_Icon.Image = Valid_Version_Icon.InitialImage
            Closing_Icon.Visible = True
            ' Short pauses let each status change be seen before the next step starts.
            Thread.Sleep(300)
            UnInstall_txt.Visible = True
            My.Application.DoEvents()
            ' Folder cleaning runs only after a successful uninstall, so a failed uninstall leaves
            ' every file in place.
            If Uninstall_package() Then
                UnInstall_Icon.Image = Valid_Version_Icon.InitialImage
                UnInstall_Icon.Visible = True
                Clean_Txt.Visible = True
                My.Application.DoEvents()
                If Clean_Folders() Then
                    Clean_Icon.Image = Valid_Version_Icon.InitialImage
                Else
                    Clean_Icon.Image = Valid_Version_Icon.ErrorImage
                End If
                Clean_Icon.Visible = True

                Try
                    My.Application.DoEvents()
                Catch ex As Exception
                End Try

                Thread.Sleep(300)
            Else
                UnInstall_Icon.Image = Valid_Version_Icon.ErrorImage
                UnInstall_Icon.Visible = True
            End If
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' Scans all processes and records each suite process in Running_Apps with a display name, then
    ''' shows RunningApp modally if any were found, so the following steps wait until it closes.
    ''' Running_Apps is not cleared first, so entries from an earlier call stay. Names containing
    ''' VSHOST are skipped. The first three names match by substring, the rest by exact trimmed
    ''' upper-case name, so "Pick_To_Light " matches but "Pick_To_Light2" does not.
    ''' </summary>
    Public Function Make_Sure_All_Apps_Closed() As Boolean
        Dim Running_App As New Running_Process_Struc
        Running_App.Running = True
        pList = Process.GetProcesses()

        For j = 0 To pList.Length - 1
            ' Mono reads the name when first asked (then keeps it): a process gone since the list
            ' was taken has none and is skipped.
            Try
                Dim Name_Now As String = pList(j).ProcessName
            Catch ex As InvalidOperationException
                Continue For
            End Try
            If pList(j).ProcessName.ToUpper.Contains("VSHOST") = False Then
                If pList(j).ProcessName.ToUpper.Contains("DISPBATCH") Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Main Zentaza Application"
                    Running_Apps.Add(Running_App)
                End If

                If pList(j).ProcessName.ToUpper.Contains("ZENTAZACONFIG") Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Zentaza Config"
                    Running_Apps.Add(Running_App)
                End If

                If pList(j).ProcessName.ToUpper.Contains("ZENTAZA MANUAL INTERFACE") Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Patient Profile"
                    Running_Apps.Add(Running_App)
                End If
                If pList(j).ProcessName.Trim().ToUpper() = "ZENTAZA REPRINT" Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Zentaza Reprint"
                    Running_Apps.Add(Running_App)
                End If
                If pList(j).ProcessName.Trim().ToUpper() = "MEDINFO_UPDATE" Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Med Info & Med Photos"
                    Running_Apps.Add(Running_App)
                End If
                If pList(j).ProcessName.Trim().ToUpper() = "RPTCONFIG" Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Reporting Config"
                    Running_Apps.Add(Running_App)
                End If
                If pList(j).ProcessName.Trim().ToUpper() = "VISUAL_FILLER_AID" Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Visual Fill Board"
                    Running_Apps.Add(Running_App)
                End If
                If pList(j).ProcessName.Trim().ToUpper() = "PICK_TO_LIGHT" Then
                    Running_App.ProcessID = pList(j).Id
                    Running_App.Process_Name = "Pick-To-Light"
                    Running_Apps.Add(Running_App)
                End If
                If pList(j).ProcessName.Trim().ToUpper() = "SQL_EDITOR" Then
                    Running_App.ProcessID = pList(j).Id
                    ' This entry keeps the process's own name as its label rather than a fixed
                    ' one.
                    Running_App.Process_Name = pList(j).ProcessName
                    Running_Apps.Add(Running_App)
                End If
            End If
        Next

        If Running_Apps.Count > 0 Then
            RunningApp.ShowDialog()
        End If

    End Function
    ''' <summary>
    ''' Returns False when the package still looks installed, when DalvoVio.exe remains, or when
    ''' sc.exe cannot be started. Stopping and deleting the service is attempted in every case.
    ''' </summary>
    Public Function Uninstall_package() As Boolean
        Dim Clear_Cache As Boolean = True
        Dim Remove_Plus As Boolean = False
        Dim Remove_Task_Service As Boolean = False
        Dim p As New System.Diagnostics.Process
        Dim Error_Message As String = ""

        p.StartInfo.Verb = "runas"
        If My.Computer.FileSystem.FileExists(ProgramDir & "\DalvoVio.exe") Then
            Remove_Task_Service = True
        End If
        ' The package counts as installed if the executable in ProgramDir exists or the registry
        ' Uninstall entry has a version. msiexec then removes that same product code silently
        ' (/qn), with any restart suppressed.
        If My.Computer.FileSystem.FileExists(ProgramDir & "\DispBatch.exe") Or
           Get_Version_from_Register().Trim.Length > 0 Then
            p.StartInfo.FileName = "msiexec.exe"
            p.StartInfo.Arguments = "/qn /x {61d1db0c-f121-45a3-973c-5a9ac5bbe5b7} REBOOT=ReallySuppress"
            p.StartInfo.RedirectStandardOutput = True
            p.StartInfo.RedirectStandardError = True
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.UseShellExecute = False
            Try
                p.Start()
                ' Polling in 100 ms steps waits for msiexec to finish; its standard output is read
                ' only after it exits and is kept as the error text.
                Do Until p.HasExited = True
                    p.WaitForExit(100)

                Loop
                Thread.Sleep(100)
                Error_Message = p.StandardOutput.ReadToEnd
                p.Close()
            Catch ex As Exception
                ' No msiexec.exe (not Windows): the test below then counts the uninstall as failed.
                Error_Message = ex.Message
            End Try
        End If

        ' The same test after the uninstall decides failure: if either sign of the package
        ' remains, the result becomes False, and the message carries msiexec's output or the start
        ' error.
        If My.Computer.FileSystem.FileExists(ProgramDir & "\DispBatch.exe") Or
           Get_Version_from_Register().Trim.Length > 0 Then
            Error_Box.Text = "Error Uninstalling Package.  Auto Update Aborted : " & Error_Message
            Error_Box.Visible = False
            Clear_Cache = False
        End If

        If Remove_Plus = True Then
            p.StartInfo.Arguments = "/qn /x {FADB1E1C-793B-4075-9FC8-ECDD15AA1DF3} REBOOT=ReallySuppress"
            p.Start()
            Do Until p.HasExited = True
                p.WaitForExit(100)

            Loop
            Thread.Sleep(100)
            Error_Message = p.StandardOutput.ReadToEnd
            p.Close()
        End If
        ' A DalvoVio.exe still present after the uninstall also makes the result False.
        If My.Computer.FileSystem.FileExists(ProgramDir & "\DalvoVio.exe") Or
            Error_Box.Text = "Error Uninstalling Package.  Auto Update Aborted : " & Error_Message Then
            Error_Box.Visible = False
            Clear_Cache = False
        End If
        Try
            ' Service removal is reached whatever the uninstall result. A Running service is sent
            ' Stop, and its status is read again after a 2-second wait.
            Dim SvsController As ServiceController = New ServiceController("Zentaza_Service")
            Dim ServiceStatus As ServiceControllerStatus
            ServiceStatus = SvsController.Status
            If ServiceStatus = ServiceControllerStatus.Running Then
                Try
                    SvsController.Stop()
                    Thread.Sleep(2000)
                    ServiceStatus = SvsController.Status
                Catch ex As Exception
                End Try
            End If
            Dim x As Integer = 0
            ' The status is not read again inside this loop. If the value read after Stop still
            ' shows Running, the loop waits about five seconds, and Exit Try then leaves the outer
            ' Try, so sc.exe is not started; any other status goes straight on.
            Do While ServiceStatus = ServiceControllerStatus.Running
                x = x + 1
                Thread.Sleep(1000)
                If x = 5 Then
                    Exit Try
                End If
            Loop
            Try
                ' sc.exe is started with DELETE and is not waited for; only a failure to start it
                ' turns the result False. An error reading the status, such as for a service that
                ' does not exist, is swallowed by the outermost Try.
                p.StartInfo.FileName = "C:\Windows\System32\sc.exe"
                p.StartInfo.Arguments = "DELETE Zentaza_Service"
                p.StartInfo.RedirectStandardOutput = True
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.CreateNoWindow = True
                p.StartInfo.UseShellExecute = False
                Try
                    p.Start()
                Catch ex As Exception
                    Clear_Cache = False
                End Try

            Catch ex As Exception
                Clear_Cache = False
            End Try
        Catch ex As Exception
        End Try
        p.Dispose()
        Return Clear_Cache
    End Function
    ''' <summary>
    ''' For each process recorded in Running_Apps, CloseMainWindow asks it to close, and after 200
    ''' ms it is killed regardless. An id that no longer exists makes GetProcessById throw. It then
    ''' asks each of three services to stop when it is Running or StartPending; Stop does not wait,
    ''' and errors such as a missing service are ignored.
    ''' </summary>
    Public Sub Kill_Zentaza()
        Dim Process_List As Process
        For i = 0 To Running_Apps.Count - 1
            Try
                Process_List = Process.GetProcessById(Running_Apps(i).ProcessID)
                If Process_List IsNot Nothing Then
                    Process_List.CloseMainWindow()
                    Thread.Sleep(200)
                    Process_List.Kill()
                End If
            Catch ex As Exception
                ' Not running
            End Try
        Next

        Try
            Dim SvsController As ServiceController = New ServiceController("Zentaza_Service")
            If SvsController.Status.Equals(ServiceControllerStatus.Running) Or
               SvsController.Status.Equals(ServiceControllerStatus.StartPending) Then
                SvsController.Stop()
            End If
        Catch ex As Exception

        End Try
        Try
            Dim SvsController2 As ServiceController = New ServiceController("Zentaza_HL7_Service")
            If SvsController2.Status.Equals(ServiceControllerStatus.Running) Or
                SvsController2.Status.Equals(ServiceControllerStatus.StartPending) Then
                SvsController2.Stop()
            End If
        Catch ex As Exception

        End Try
        Try
            Dim SvsController2 As ServiceController = New ServiceController("Zentaza_HL7_Listener")
            If SvsController2.Status.Equals(ServiceControllerStatus.Running) Or
            SvsController2.Status.Equals(ServiceControllerStatus.StartPending) Then
                SvsController2.Stop()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Hides every status icon and label except the first, then starts Timer2, so the work begins
    ''' from a tick after the form has loaded rather than inside Load.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Valid_Version_Icon.Visible = False
        Valid_Version_Txt.Visible = True
        Closing_Icon.Visible = False
        Close_Txt.Visible = False
        UnInstall_Icon.Visible = False
        UnInstall_txt.Visible = False
        Clean_Icon.Visible = False
        Clean_Txt.Visible = False
        Timer2.Start()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Disabling first makes the tick run only once; Do_Tasks blocks the UI thread until it is
        ' done, and the form closes a second after.
        Timer2.Enabled = False
        Do_Tasks()
        Thread.Sleep(1000)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the .NET Framework 4 Release value and compares the mapped version string with DotNet
    ''' as text. For example, Release 461808 maps to "4.7.2", which is not less than "4.5", so the
    ''' result is True. A missing key or value gives False.
    ''' </summary>
    Public Function Validate_DotNet_Version(DotNet As String) As Boolean


        Dim ksNETFrameworkv4Full As String = "SOFTWARE\Wow6432Node\Microsoft\NET Framework Setup\NDP\v4\Full\"

        ' The x86 Program Files folder is taken as the sign of a 64-bit OS, where the Wow6432Node
        ' path is read.
        If Not Directory.Exists("C:\Program Files (x86)") Then
            ' 32 bit OS
            ksNETFrameworkv4Full = "SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\"
        End If
        Dim rk As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(ksNETFrameworkv4Full)
        ' Is the key present and does it contain the Release field ?
        If (Not (rk) Is Nothing) AndAlso (rk.GetValue("Release") IsNot Nothing) Then
            ' Evaluate the Release key value to determine .NET Framework version
            Return (CheckFor45PlusVersion(CInt(rk.GetValue("Release"))) >= DotNet)
        Else
            ' Release key absent, assume .NET Framework 4.0 
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns DisplayVersion from the package's Uninstall entry under the 32-bit registry view, or
    ''' empty when the key or value is absent. The braced code matches the product code msiexec
    ''' removes in Uninstall_package, and an empty result is what callers treat as not installed.
    ''' </summary>
    Function Get_Version_from_Register() As String
        Dim sKeyName As String = "SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall\{61D1DB0C-F121-45A3-973C-5A9AC5BBE5B7}"
        Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey(sKeyName)

        ' Is the key present and does it contain the DisplayVersion field ?
        If (Not (rk) Is Nothing) AndAlso (rk.GetValue("DisplayVersion") IsNot Nothing) Then
            Return CStr(rk.GetValue("DisplayVersion"))
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Maps a Release value to the highest version whose minimum it reaches, checking from the top
    ''' down. For example, 394802 gives "4.6.2", and anything below 378389 gives "4.0".
    ''' </summary>
    Function CheckFor45PlusVersion(releaseKey As Integer) As String
        If (releaseKey >= 528040) Then
            Return "4.8"
        ElseIf (releaseKey >= 461808) Then
            Return "4.7.2"
        ElseIf (releaseKey >= 461308) Then
            Return "4.7.1"
        ElseIf (releaseKey >= 460798) Then
            Return "4.7"
        ElseIf (releaseKey >= 394802) Then
            Return "4.6.2"
        ElseIf (releaseKey >= 394254) Then
            Return "4.6.1"
        ElseIf (releaseKey >= 393295) Then
            Return "4.6"
        ElseIf (releaseKey >= 379893) Then
            Return "4.5.2"
        ElseIf (releaseKey >= 378675) Then
            Return "4.5.1"
        ElseIf (releaseKey >= 378389) Then
            Return "4.5"
        Else
            Return "4.0"
        End If

    End Function
End Class
