' Computes a dashboard severity on a background task from configuration flags, pending patches,
' mail and a cached C: free-space check, writing into Traffic_Light_Settings. The completion event
' is posted to the synchronization context captured at construction, and a version counter drops
' results from runs that a later call has superseded.
Imports System.Threading
Imports System.IO

''' <summary>
''' Defaults mean no mail, 100 GB free, no disk status and green severity.
''' </summary>
Public Class TrafficResult_Class
    Public ShowMail As Boolean
    Public Disk_Status As String
    Public Disk_Space As Long
    Public DashBoard_Severity As Integer = 0
    Public Sub New()
        ShowMail = False
        Disk_Space = 100
        Disk_Status = ""
    End Sub
End Class

Public Class TrafficLightService
    ''' <summary>
    ''' Captured when the service is constructed, so it is the UI context only if the service is
    ''' created on the UI thread.
    ''' </summary>
    Private ReadOnly _uiCtx As SynchronizationContext = SynchronizationContext.Current

    Private _trafficUpdateVersion As Integer
    ''' <summary>
    ''' Starting eight hours back makes the first Validate_Disk_Space call pass the four-hour check.
    ''' </summary>
    Private Last_Disk_Check As Date = Now.AddHours(-8)
    Dim ClassUser As New Admin_User

    'Event which gets raised on the UI thread
    Public Event TrafficSettingsReady As EventHandler(Of TrafficResult_Class)

    Protected Overridable Sub OnTrafficSettingsReady(result As TrafficResult_Class)
        RaiseEvent TrafficSettingsReady(Me, result)
    End Sub

    Public Sub Validate_Disk_Space()
        If Last_Disk_Check < Now.AddHours(-4) Then
            Try
                Dim allDrives() As System.IO.DriveInfo = DriveInfo.GetDrives()
                For kk = 0 To allDrives.Length - 1
                    ' Free bytes divided by 2^30 and rounded give whole gigabytes, e.g.
                    ' 12,884,901,888 bytes gives 12; without a C:\ drive the previous value stays.
                    If allDrives(kk).RootDirectory.ToString.StartsWith("C:\") Then Traffic_Light_Settings.Disk_Space = Math.Round(allDrives(kk).TotalFreeSpace / 1073741824, 0)
                Next
            Catch ex As Exception
                ' A failure records -1, which the thresholds below classify as red.
                Traffic_Light_Settings.Disk_Space = -1
            End Try
            ' Under 5 GB is red, 5 to 14 is yellow, and 15 or more sets no status.
            If Traffic_Light_Settings.Disk_Space < 5 Then
                Traffic_Light_Settings.Disk_Status = "R"
            ElseIf Traffic_Light_Settings.Disk_Space < 15 Then
                Traffic_Light_Settings.Disk_Status = "Y"
            Else
                Traffic_Light_Settings.Disk_Status = ""
            End If
            ' Updated even after a failure, so a failed check waits four hours before it is
            ' retried.
            Last_Disk_Check = Now
        End If
    End Sub

    Public Sub Set_Traffic_Lights_Async()
        ' Each call takes a new version; the post-back compares it with the latest, so a
        ' superseded run never raises the event.
        Dim version = Interlocked.Increment(_trafficUpdateVersion)

        'Background task which computes the alert level
        Task.Run(Sub()

                     Dim Patch_Items As Integer = 0

                     'Get a number of Patches
                     If Not String.IsNullOrWhiteSpace(Config.Common.Patches_Info) Then
                         ' The patch count is the number of '|' segments, e.g. "a|b|c" gives 3.
                         Patch_Items = Config.Common.Patches_Info.Split("|").Length()
                     End If

                     'caches the disk Status
                     Validate_Disk_Space()


                     '-----------------------
                     Dim Error_Exist As Boolean = Config.Common.Archive_Errors OrElse Config.Common.History_Errors OrElse Config.Common.Archive_Cleanup
                     Dim Drug_db_flag As Boolean = (Config.Common.Alert_Drug_DB > Drug_Alert_Number) OrElse
                            (Config.Common.Use_Pill_Photos AndAlso Config.Common.Alert_Pill_Photos > 50)

                     'cache the mail message
                     Traffic_Light_Settings.ShowMail = License.Mail.Trim.Length > 0

                     Dim Nb_Yellow As Integer = 0
                     Dim Nb_Red As Integer = 0
                     '-----------------------

                     If Not String.IsNullOrEmpty(Config.Common.Backup_Alert) Then Nb_Red += 1
                     If Patch_Items > 0 AndAlso ClassUser.Valid_Admin_User Then Nb_Yellow += 1



                     '-----------------------
                     If Traffic_Light_Settings.Disk_Status = "Y" Then
                         Nb_Yellow += 1
                     ElseIf Traffic_Light_Settings.Disk_Status = "R" Then
                         Nb_Red += 1
                     End If


                     If Error_Exist Then Nb_Yellow += 1
                     If Drug_db_flag Then Nb_Yellow += 1


                     ' Two warnings alone already give red, e.g. low disk plus pending patches for
                     ' an admin gives severity 2.
                     If Nb_Yellow = 0 AndAlso Nb_Red = 0 Then
                         'GREEN Alert
                         Traffic_Light_Settings.DashBoard_Severity = 0
                     ElseIf Nb_Yellow = 1 AndAlso Nb_Red = 0 Then
                         'YELLOW alert
                         Traffic_Light_Settings.DashBoard_Severity = 1
                     Else
                         'Red Alert
                         Traffic_Light_Settings.DashBoard_Severity = 2
                     End If

                     'Return data to the UI thread.
                     Dim Post_Back As SendOrPostCallback = Sub()
                                                               If version = Volatile.Read(_trafficUpdateVersion) Then
                                                                   OnTrafficSettingsReady(Traffic_Light_Settings)
                                                               End If
                                                           End Sub
                     If _uiCtx IsNot Nothing Then
                         _uiCtx.Post(Post_Back, Nothing)
                     Else
                         Post_Back(Nothing)
                     End If
                 End Sub)
    End Sub

End Class
