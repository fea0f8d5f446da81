Imports System.ComponentModel
Imports System.Threading

Public Class Thread_Wait
    Implements IDisposable

    Event Backup_Finished()

    Friend WithEvents Thread_Wait1 As BackgroundWorker = New BackgroundWorker
    Public Sub Thread_Wait1_Do_Work() Handles Thread_Wait1.DoWork
        Thread.Sleep(30000)

        Dim backup_thread As Process() = Backup_Processes()

        While backup_thread.Length > 0
            Thread.Sleep(5000)
            backup_thread = Backup_Processes()
        End While

        RaiseEvent Backup_Finished()

    End Sub

    ''' <summary>
    ''' The running DispBackup processes. Mono names every managed program after its runtime
    ''' (mono-sgen), so there DispBackup is known by its command line.
    ''' </summary>
    Private Function Backup_Processes() As Process()
        If Type.GetType("Mono.Runtime") Is Nothing Then Return Process.GetProcessesByName("DispBackup")
        Return Process.GetProcesses.Where(AddressOf Runs_DispBackup).ToArray
    End Function

    Private Function Runs_DispBackup(P As Process) As Boolean
        Try
            Return IO.File.ReadAllText("/proc/" & P.Id & "/cmdline").Contains("DispBackup.exe")
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Wait_For_Backup_to_Complete()
        Thread_Wait1.RunWorkerAsync()
    End Sub

#Region "Dispose Code"
    Private disposed As Boolean = False

    ' Protected implementation of Dispose pattern.
    Protected Sub Cleanup(disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Dispose managed resources.
                Thread_Wait1.Dispose()
            End If
        End If
        Me.disposed = True
    End Sub

    ' The publically-available Dispose method.
    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
