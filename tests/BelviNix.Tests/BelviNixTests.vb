Imports System.Data.SQLite
Imports System.IO
Imports BelviNix
Imports Xunit

''' <summary>
''' BelviNix's jobs on this machine. DataDir and ProgramDir point at a folder of each test; the
''' installer packages lie in the temp folder, as the downloader leaves them there.
''' </summary>
Public Class BelviNixTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder name is built for every instance, and xUnit makes a new instance for each
    ''' test, so no two tests share Data or Program folders.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "BelviNix.Tests." & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Files written outside Dir, in the shared temp folder, are tracked here because deleting Dir
    ''' does not reach them.
    ''' </summary>
    Private ReadOnly Made As New List(Of String)

    ''' <summary>
    ''' The shared Module1.DataDir and ProgramDir are pointed into this test's folder. Only DataDir
    ''' is created, so a test that needs ProgramDir makes it itself. Running_Apps is cleared because
    ''' it is shared state that a test before this one may have filled.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        Module1.DataDir = Path.Combine(Dir, "Data")
        Module1.ProgramDir = Path.Combine(Dir, "Program")
        Directory.CreateDirectory(Module1.DataDir)
        Module1.Running_Apps.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As String In Made
            If File.Exists(F) Then File.Delete(F)
        Next
        ' Tracked temp files go first, then the whole test folder is removed recursively.
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Writes a placeholder package under the given name and moves its last-write time back by
    ''' Days_Old days; the package-choice test depends on that age, not on the file's content.
    ''' </summary>
    Private Function In_Temp(Name As String, Days_Old As Integer) As String
        Dim F As String = Path.Combine(Path.GetTempPath(), Name)
        File.WriteAllText(F, "msi")
        File.SetLastWriteTime(F, Now.AddDays(-Days_Old))
        Made.Add(F)
        Return F
    End Function

    ''' <summary>Runs Act when a form of type T is open, from inside the modal loop.</summary>
    Private Shared Function When_Open(Of T As Form)(Act As Action(Of T)) As Timer
        ' A WinForms timer ticks on the UI message loop, so it keeps firing while a modal
        ' ShowDialog loop runs. It polls every 300 ms and keeps ticking until the caller disposes
        ' it if no form of type T ever opens.
        Dim Tm As New Timer With {.Interval = 300}
        AddHandler Tm.Tick, Sub()
                                For Each F As Form In Application.OpenForms
                                    ' The timer is stopped before Act runs, so a tick during Act,
                                    ' for example while a click is handled, cannot run Act a
                                    ' second time on the same form.
                                    If TypeOf F Is T Then Tm.Stop() : Act(DirectCast(F, T)) : Exit For
                                Next
                            End Sub
        Tm.Start()
        Return Tm
    End Function

    <Fact>
    Public Sub Installed_Version_Comes_From_DISPCFG()
        Using Conn As New SQLiteConnection("Data Source=" & Path.Combine(Module1.DataDir, "DISPCFG.DB3"))
            Conn.Open()
            Using Cmd As SQLiteCommand = Conn.CreateCommand
                Cmd.CommandText = "CREATE TABLE LCL_CONFIG (ITEM TEXT, VALUECHAR TEXT); INSERT INTO LCL_CONFIG VALUES ('VERSION', '11.2.0.0')"
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Read only when the SQLite library lies in the temp folder under the name the code checks.
        Dim Lib_In_Temp As String = Path.Combine(Path.GetTempPath(), "System.Data.Sqlite.dll")
        ' The copy is tracked for deletion only when this test made it; a library already lying in
        ' the temp folder is left where it is.
        If Not File.Exists(Lib_In_Temp) Then
            File.Copy(GetType(SQLiteConnection).Assembly.Location, Lib_In_Temp)
            Made.Add(Lib_In_Temp)
        End If
        Module1.Installer_Version_Type = "SA"

        Dim F1 As New Form1
        F1.Validate_Version()

        ' The result is read from the default instance of Main through My.Forms, not from F1. The
        ' installed type comes back as CS while the installer type was set to SA.
        Assert.Equal("11.2.0.0 Client-Server", Global.BelviNix.My.MyProject.Forms.Main.Installed_Version.Text)
        Assert.Equal("CS", Module1.Cur_Installed_Version_Type)
    End Sub

    <Fact>
    Public Sub Edition_Switch_Goes_On_Once_Confirmed()
        ' The installed type CS and the installer type SA differ, and the test expects the
        ' Invalid_Version dialog to appear for that mismatch.
        Module1.Cur_Installed_Version_Type = "CS"
        Module1.Installer_Version_Type = "SA"
        Dim Shown As String = ""
        ' The dialog's two labels are captured as shown, and OK is then clicked to confirm the
        ' switch.
        Dim Tm As Timer = When_Open(Of Invalid_Version)(Sub(D)
                                                            Shown = D.Cur_Version.Text & " > " & D.Installer_Version.Text
                                                            D.OK_Button.PerformClick()
                                                        End Sub)
        Dim F1 As New Form1
        ' Do_Tasks shows the form, whose Load starts its own run of Do_Tasks a second later (Timer2).
        AddHandler F1.Load, Sub() F1.Timer2.Stop()
        F1.Do_Tasks()
        Tm.Dispose()

        Assert.Equal("Client Server > Standalone", Shown)
        ' Nothing was installed, so the uninstall passes and the folders are cleaned.
        Assert.True(F1.Clean_Icon.Visible)
        ' Assert.Same compares references, so the Clean icon must hold that very image object, not
        ' an equal copy of it.
        Assert.Same(F1.Valid_Version_Icon.InitialImage, F1.Clean_Icon.Image)
    End Sub

    <Fact>
    Public Sub DotNet_Check_Without_Registry_Key_Is_False()
        ' The key is absent here; the check must not read from the missing key.
        Assert.False(New Form1().Validate_DotNet_Version("4.5"))
    End Sub

    <Fact>
    Public Sub Newest_Package_Under_720_Days_Is_Chosen_And_The_Others_Deleted()
        Dim Older As String = In_Temp("Zentaza_Installer_5.2.0.0.msi", 30)
        Dim Newer As String = In_Temp("Zentaza_Installer_5.3.0.0.msi", 2)
        Dim Too_Old As String = In_Temp("Zentaza_Installer_6.0.0.0.msi", 800)
        Dim Other As String = In_Temp("Zentaza_Installer_11.4.0.0.msi", 1)
        Dim M As New Main

        Assert.Equal("5.3.0.0", M.This_Installer_MSI("VERSION", "SA"))
        Assert.Equal("Zentaza_Installer_5.3.0.0.msi", M.This_Installer_MSI("NAME", "SA"))
        Assert.True(File.Exists(Newer))
        ' Or, unlike OrElse, checks all three files, so any survivor fails the assertion.
        Assert.False(File.Exists(Older) Or File.Exists(Too_Old) Or File.Exists(Other))
    End Sub

    <Fact>
    Public Sub Running_Suite_Program_Is_Listed_Until_It_Exits()
        ' /bin/sleep is copied under the name Pick_To_Light so that the running process carries
        ' that process name. chmod gives it execute rights, and the argument 60 keeps it alive for
        ' 60 seconds.
        Dim Fake As String = Path.Combine(Dir, "Pick_To_Light")
        File.Copy("/bin/sleep", Fake)
        Process.Start("chmod", "755 " & Fake).WaitForExit()
        Dim P As Process = Process.Start(Fake, "60")
        ' Waits at most 600 × 100 ms = 60 s for the started process to report the copied name.
        For i As Integer = 1 To 600
            If Process.GetProcessById(P.Id).ProcessName = "Pick_To_Light" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Dim Listed As String = ""
        ' The user closes the program while the dialog waits; the dialog then closes itself.
        Dim Tm As Timer = When_Open(Of RunningApp)(Sub(D)
                                                       Listed = D.Txt1.Text
                                                       P.Kill()
                                                       P.WaitForExit()
                                                   End Sub)

        Dim F1 As New Form1
        F1.Make_Sure_All_Apps_Closed()
        Tm.Dispose()

        ' The dialog shows Pick-To-Light, with hyphens, for the process named Pick_To_Light. After
        ' the process is killed, Running_Apps still holds an entry for its process ID under that
        ' name.
        Assert.Equal("Pick-To-Light", Listed)
        Assert.Equal("Pick-To-Light", Module1.Running_Apps.Find(Function(A) A.ProcessID = P.Id).Process_Name)
    End Sub

    <Fact>
    Public Sub Uninstall_Then_Clean_Wipes_ProgramDir_And_Setup_Files()
        ' ProgramDir gets a nested file, and DataDir gets DISPDDL.DB3 plus a News folder holding
        ' one file; the assertions below check what is removed and what is kept.
        Directory.CreateDirectory(Path.Combine(Module1.ProgramDir, "Sub"))
        File.WriteAllText(Path.Combine(Module1.ProgramDir, "Sub", "x.dll"), "x")
        File.WriteAllText(Path.Combine(Module1.DataDir, "DISPDDL.DB3"), "x")
        Directory.CreateDirectory(Path.Combine(Module1.DataDir, "News"))
        File.WriteAllText(Path.Combine(Module1.DataDir, "News", "n.txt"), "x")
        Dim F1 As New Form1

        ' Unlike the next test, ProgramDir holds no DispBatch.exe here, and Uninstall_package
        ' returns True.
        Assert.True(F1.Uninstall_package())
        Assert.True(F1.Clean_Folders())
        Assert.False(Directory.Exists(Module1.ProgramDir))
        Assert.False(File.Exists(Path.Combine(Module1.DataDir, "DISPDDL.DB3")))
        ' Directory.GetFiles throws when the folder is missing, so this assertion also requires
        ' that the News folder is kept while its files are removed.
        Assert.Empty(Directory.GetFiles(Path.Combine(Module1.DataDir, "News")))
    End Sub

    <Fact>
    Public Sub Uninstall_Without_Msiexec_Counts_As_Failed()
        Directory.CreateDirectory(Module1.ProgramDir)
        File.WriteAllText(Path.Combine(Module1.ProgramDir, "DispBatch.exe"), "x")

        ' DispBatch.exe is present and msiexec is absent on this host, so the uninstall must
        ' report False and leave the file untouched.
        Assert.False(New Form1().Uninstall_package())
        Assert.True(File.Exists(Path.Combine(Module1.ProgramDir, "DispBatch.exe")))
    End Sub

    <Fact>
    Public Sub Install_Without_Msiexec_Reports_Package_Not_Found()
        ' Either outcome event sets the same signal. Found starts True, so only Package_Not_Found
        ' can turn it False.
        Dim Outcome As New Threading.ManualResetEvent(False)
        Dim Found As Boolean = True
        Dim T As New Thread_Start
        AddHandler T.Package_Not_Found, Sub()
                                            Found = False
                                            Outcome.Set()
                                        End Sub
        AddHandler T.Package_Ok, Sub() Outcome.Set()

        ' The outcome arrives through an event, and waiting on the signal works whether that event
        ' fires during this call or later.
        T.Start_Install("Zentaza_Installer_5.3.0.0.msi")

        ' WaitOne returns False after 10 s if neither event fired, which fails the test.
        Assert.True(Outcome.WaitOne(10000))
        Assert.False(Found)
    End Sub
End Class
