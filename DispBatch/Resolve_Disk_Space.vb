' Reports and frees space on the C: drive through a dialog. On load, Show_Temp_Files_Space totals
' the files under the local application data Temp folder and shows the size in MB. The temp-delete
' handler and the Disk Cleanup handler each read free space with Get_Current_Drive_Space before
' and after their work, then show the difference as MB gained. Disk_Space, FL and Myfi are shared
' scratch state that Show_Temp_Files_Space resets or overwrites on each call.
Imports System.Collections.ObjectModel
Imports System.IO

Public Class Resolve_Disk_Space

    Private FL As ReadOnlyCollection(Of String)
    Private Myfi As FileInfo

    ''' <summary>
    ''' Running byte total, turned into whole MB at the end of Show_Temp_Files_Space.
    ''' </summary>
    Private Disk_Space As Long = 0
    ''' <summary>
    ''' The drive list is read once when the form is created, but TotalFreeSpace is queried afresh
    ''' on each call to Get_Current_Drive_Space.
    ''' </summary>
    Private Drive_Info() As DriveInfo = DriveInfo.GetDrives

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub Empty_Bin_Click(sender As System.Object, e As System.EventArgs)

        Dim pc As Process = New Process
        Dim si As ProcessStartInfo = New ProcessStartInfo

        si.WindowStyle = ProcessWindowStyle.Normal
        si.FileName = "powershell.exe"
        si.Arguments = "Clear-RecycleBin"
        ' runas asks Windows to start PowerShell elevated, so a UAC prompt may appear.
        si.Verb = "runas"

        pc.StartInfo = si
        pc.Start()

    End Sub

    ''' <summary>
    ''' Returns free space on the drive whose root starts with C:\ in whole MB, 0 if no such drive
    ''' is listed, or -1 if reading the drives throws; for example 5,368,709,120 free bytes /
    ''' 1048576 gives 5120.
    ''' </summary>
    Function Get_Current_Drive_Space() As Long

        Dim _NewfreeSpace As Long = 0

        Try

            For cnt As Integer = 0 To Drive_Info.Length - 1
                If Drive_Info(cnt).RootDirectory.ToString.StartsWith("C:\") Then _NewfreeSpace = Math.Round(Drive_Info(cnt).TotalFreeSpace / 1048576, 0)

            Next

        Catch ex As Exception
            _NewfreeSpace = -1
        End Try

        Return _NewfreeSpace

    End Function


    Private Sub Del_Temp_Files_Click(sender As System.Object, e As System.EventArgs) Handles Del_Temp_Files.Click

        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        Dim Initial_Space As Long = Get_Current_Drive_Space()

        Try

            ' Top-level subfolders are deleted whole first; a failure on one, such as a file in
            ' use, is swallowed and the loop moves on.
            Dim col As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetDirectories(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Temp"), FileIO.SearchOption.SearchTopLevelOnly, "*.*")

            For count As Integer = 0 To col.Count - 1
                Try
                    My.Computer.FileSystem.DeleteDirectory(col(count), FileIO.DeleteDirectoryOption.DeleteAllContents)
                    ' Progress is index/total*100 after each delete, so with 4 folders it shows 0,
                    ' 25, 50, 75 and does not reach 100 inside the loop.
                    ProgressBar1.Value = Math.Min(CInt(count / col.Count * 100), 100)
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try

        Try

            ' Second pass removes files left anywhere below Temp, including those in folders whose
            ' deletion failed above.
            Dim col As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Temp"), FileIO.SearchOption.SearchAllSubDirectories, "*.*")

            For count As Integer = 0 To col.Count - 1
                Try
                    My.Computer.FileSystem.DeleteFile(col(count))
                    ProgressBar1.Value = Math.Min(CInt(count / col.Count * 100), 100)
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try

        Dim Final_Space As Long = Get_Current_Drive_Space()

        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

        Show_Temp_Files_Space()

        ' Both readings are whole MB, so a gain smaller than the rounding step can read as No
        ' Change.
        If Final_Space = Initial_Space Then
            Temp_Gained.Text = "No Change"
        Else
            Temp_Gained.Text = (Final_Space - Initial_Space).ToString & "Mb gained"
        End If

    End Sub

    Private Sub Resolve_Disk_Space_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Temp_Gained.Text = ""
        W1_Gained.Text = ""
        ProgressBar1.Visible = False
        Show_Temp_Files_Space()

    End Sub

    Sub Show_Temp_Files_Space()

        Disk_Space = 0

        Try

            ' If the scan or a size lookup throws, the loop stops and the partial total gathered
            ' so far is still shown.
            FL = My.Computer.FileSystem.GetFiles(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Temp"), FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            For count As Integer = 0 To FL.Count - 1
                Myfi = Get_File_Info(FL(count))
                Disk_Space += Myfi.Length
            Next
        Catch ex As Exception

        End Try

        ' Bytes to MB; assigning the quotient to a Long rounds it to a whole number, so 1,572,864
        ' bytes shows 2 Mb.
        Disk_Space = Disk_Space / (1048576)

        Temp_Space.Text = Disk_Space.ToString & " Mb"

    End Sub

    Private Async Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim Initial_Space As Long = Get_Current_Drive_Space()

        W1_Gained.Text = ""
        Button3.Enabled = False

        Using pc As Process = New Process
        Dim si As ProcessStartInfo = New ProcessStartInfo

        si.WindowStyle = ProcessWindowStyle.Hidden
        ' /d c points Disk Cleanup at the C: drive, the same drive Get_Current_Drive_Space
        ' measures.
        si.FileName = "cleanmgr.exe"
        si.Arguments = "/d c"
        si.Verb = "runas"

        pc.StartInfo = si
        Try
            ' Win32Exception covers a start that fails, such as a declined elevation prompt; the
            ' button is re-enabled so the user can try again.
            pc.Start()
        Catch ex As System.ComponentModel.Win32Exception
            Button3.Enabled = True
            Return
        End Try

        ' Polls once a second until cleanmgr exits without blocking the window; the rest of this
        ' handler runs after that.
        Do While Not pc.HasExited
            Await Threading.Tasks.Task.Delay(1000)
        Loop
        End Using

        Button3.Enabled = True

        Dim Final_Space As Long = Get_Current_Drive_Space()

        ' Only a positive gain is reported; no change or a loss leaves the label empty.
        If (Final_Space - Initial_Space > 0) Then W1_Gained.Text = (Final_Space - Initial_Space).ToString & "Mb gained"

    End Sub

End Class
