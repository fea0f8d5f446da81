Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports Xunit
Imports Zentaza

''' <summary>
''' Zentaza_Patcher's job against the web stand-in (scripts/env.sh: http_proxy to 127.0.0.1:8088,
''' serving .run/www). DataDir and ProgramDir point at a folder of each test; the patch set is laid
''' under download/Patches/&lt;version the code sends&gt;/ of the served folder and taken away after.
''' </summary>
Public Class PatcherTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "Zentaza_Patcher.Tests." & Guid.NewGuid.ToString("N"))
    Private ReadOnly Served As String
    Private ReadOnly Patch_Name As String = "Zentaza_Test_" & Guid.NewGuid.ToString("N").Substring(0, 8)

    Public Sub New()
        ' the code asks for the patches of My.Application.Info's version: the entry assembly's, else its own
        Dim Version As String = If(Reflection.Assembly.GetEntryAssembly(), GetType(Form1).Assembly).GetName().Version.ToString
        Dim Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Served = Path.Combine(Root, ".run", "www", "download", "Patches", Version)
        Directory.CreateDirectory(Served)
        Module1.DataDir = Path.Combine(Dir, "Data")
        Module1.ProgramDir = Path.Combine(Dir, "Program")
        Directory.CreateDirectory(Path.Combine(Module1.DataDir, "Patches"))
        Directory.CreateDirectory(Module1.ProgramDir)
        Module1.Patch_List.Clear()
        Module1.Running_Apps.Clear()
        File.WriteAllText(Path.Combine(Served, Patch_Name & ".txt"), "patch notes " & Patch_Name)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(Served, Patch_Name & ".txt"))
        If Directory.GetFileSystemEntries(Served).Length = 0 Then Directory.Delete(Served)
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    End Sub

    <Fact>
    Public Sub Finds_Downloads_And_Applies_The_Served_Patch()
        Dim F As New Form1
        F.Show()
        Dim Until As Date = Now.AddSeconds(60)
        ' The run's last step (from its own thread, after the result shows): the close countdown starts.
        While Not F.Timer_Close.Enabled AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Try
            Assert.Equal("All Patches Applied Successfully !", F.SuccessFul_Update.Text)
            Assert.Equal("patch notes " & Patch_Name, File.ReadAllText(Path.Combine(Module1.ProgramDir, Patch_Name & ".txt")))
            Assert.Contains("Patch Applied : " & Patch_Name & ".txt V0", F.Success_Box.Items.Cast(Of String))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PageKite_Run_Asks_And_Downloads_Over_Tls()
        Dim Over_Tls As New List(Of String)
        ServicePointManager.ServerCertificateValidationCallback = Function(Req, Cert, Chain, Errors)
                                                                      SyncLock Over_Tls : Over_Tls.Add(TryCast(Req, HttpWebRequest)?.RequestUri.AbsolutePath) : End SyncLock
                                                                      Return Errors = SslPolicyErrors.None
                                                                  End Function
        Dim F As New Form1
        Try
            F.Show()
            ' As started with the argument WP (its start takes WG where it is given none).
            Module1.Comm_Method = "WP"
            Dim Until As Date = Now.AddSeconds(60)
            While Not F.Timer_Close.Enabled AndAlso Now < Until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Assert.Equal("patch notes " & Patch_Name, File.ReadAllText(Path.Combine(Module1.ProgramDir, Patch_Name & ".txt")))
            Assert.Contains("/Patch_WS/Service1.asmx", Over_Tls)
            Assert.Contains("/download/Patches/" & Path.GetFileName(Served) & "/" & Patch_Name & ".txt", Over_Tls)
        Finally
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Patch_Of_Wrong_Size_Is_Not_Applied()
        Dim F As New Form1
        ' Its start timer would begin a patch run of its own at the first message pump a second on.
        F.Timer1.Stop()
        Dim H As IntPtr = F.Handle
        Dim P As Module1.Download_Patch_Struc
        P.Component = Patch_Name
        P.Extension = "txt"
        P.Patch_Version = 3
        P.Download_Size = New FileInfo(Path.Combine(Served, Patch_Name & ".txt")).Length + 1
        Module1.Patch_List.Add(P)
        F.Install_Patches()
        Assert.Equal("Error with Patching !", F.SuccessFul_Update.Text)
        Assert.Contains("Download Failed - File wrong Size : " & Patch_Name & "_3.txt", F.Error_Box.Items.Cast(Of String))
        Assert.False(File.Exists(Path.Combine(Module1.ProgramDir, Patch_Name & ".txt")))
        Assert.False(File.Exists(Path.Combine(Module1.DataDir, "Patches", Patch_Name & "_3.txt")))
        F.Dispose()
    End Sub

End Class
