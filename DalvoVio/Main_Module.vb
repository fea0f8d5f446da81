''' <summary>
''' DalvoVio's host: the one SQL_Cls and Non_SQL instance, the tray menu, and the two timers. Timer2
''' takes the scheduled backup (on while the configuration asks for one into a folder and no backup
''' is running); Timer1 sends the stats every hour. A backup is DispBackup started with the backup
''' folder, or with DEBUG for the debug backup; Thread_Wait turns Timer2 back on once it has ended.
''' </summary>
Public Module Main_Module

    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Main_Menu As Menu_Dialog
    Public WithEvents Timer1 As New Timer With {.Interval = 3600000}
    Public WithEvents Timer2 As New Timer With {.Interval = 60000}
    Public WithEvents Backup_Wait As Thread_Wait
    Public Next_Backup As Date = Date.MaxValue
    Private UI_Context As Threading.SynchronizationContext

    ''' <summary>
    ''' Timer2 is on when BACKUP CHECK is set with a BACKUP FOLDER. Reset (at the start and after the
    ''' configuration changed) works out the next backup time anew and restarts the stats timer.
    ''' </summary>
    Public Sub Set_Timers(Reset As Boolean)
        If Reset Then
            Next_Backup = Next_Backup_Time(Now)
            Timer1.Stop()
            Timer1.Start()
        End If
        Timer2.Enabled = Config.Common.Backup_Check AndAlso Config.Common.Backup_Folder <> ""
    End Sub

    ''' <summary>
    ''' The first BACKUP TIME after From on a day BACKUP FREQUENCY names: every day, every week on
    ''' BACKUP DAY, every month on day BACKUP MONTH (a shorter month's last day). Date.MaxValue when
    ''' the frequency names none.
    ''' </summary>
    Public Function Next_Backup_Time(From As Date) As Date
        Dim At As TimeSpan
        If Not TimeSpan.TryParse(Config.Common.Backup_Time, At) Then Return Date.MaxValue
        For I As Integer = 0 To 62
            Dim Day As Date = From.Date.AddDays(I)
            If Day + At > From Then
                Select Case Config.Common.Backup_Frequency
                    Case "Every Day"
                        Return Day + At
                    Case "Every Week"
                        If Day.DayOfWeek.ToString = Config.Common.Backup_Day Then Return Day + At
                    Case "Every Month"
                        If Day.Day = Math.Min(Val(Config.Common.Backup_Month), Date.DaysInMonth(Day.Year, Day.Month)) Then Return Day + At
                End Select
            End If
        Next
        Return Date.MaxValue
    End Function

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If Now >= Next_Backup Then
            Next_Backup = Next_Backup_Time(Now)
            Take_Scheduled_Backup()
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim Stats As New Thread_Stats
        Stats.Send_Message_in_Thread()
    End Sub

    Public Sub Take_Scheduled_Backup()
        Start_DispBackup(Config.Common.Backup_Folder)
    End Sub

    Public Sub TakeBackupInDebugMode()
        Start_DispBackup("DEBUG")
    End Sub

    ''' <summary>
    ''' Timer2 stays off until Thread_Wait has seen DispBackup end, so no two backups overlap. The path
    ''' takes this system's separator: Mono starts no program named with "\" (unchanged on Windows).
    ''' </summary>
    Private Sub Start_DispBackup(Argument As String)
        Timer2.Enabled = False
        Process.Start((Global.Common.SQL_Cls.ProgramDir & "\DispBackup.exe").Replace("\", IO.Path.DirectorySeparatorChar), """" & Argument & """")
        UI_Context = Threading.SynchronizationContext.Current
        Backup_Wait = New Thread_Wait
        Backup_Wait.Wait_For_Backup_to_Complete()
    End Sub

    ''' <summary>Raised on Thread_Wait's worker: the timer is set on the thread that runs the tray.</summary>
    Private Sub Backup_Wait_Backup_Finished() Handles Backup_Wait.Backup_Finished
        UI_Context.Post(Sub(State) Set_Timers(False), Nothing)
    End Sub

End Module
