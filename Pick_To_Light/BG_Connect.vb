''' <summary>
''' Runs a single device test away from the calling thread. Do_Test stores the device number and
''' starts the background worker. Its DoWork handler asks the PTL object to test that device, raises
''' Connect_Test_Done with the number and the reply, then disposes itself.
''' </summary>
Public Class BG_Connect
    Implements IDisposable
    Private WithEvents PTL As PTL_Class = New PTL_Class(Config.Common.PTL_Delay)
    Friend WithEvents Thread As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
    Public Event Connect_Test_Done(ByVal Device_No As Integer, ByVal Device_Type As Char)
    Public disposed As Boolean = False
    Dim The_Device As Integer

    Public Sub Run_Thread() Handles Thread.DoWork
        Dim Reply As Char

        Thread.WorkerSupportsCancellation = False
        Reply = PTL.Test_Device(The_Device)           'CallBack to Test when communication is back established.
        ' The event fires on the worker's thread, not on the caller's.
        RaiseEvent Connect_Test_Done(The_Device, Reply)
        Dispose()

    End Sub

    Protected Overloads Sub Cleanup(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                Thread.Dispose()
            End If

        End If
        disposed = True
    End Sub

    Public Sub Do_Test(ByVal Device_No As Integer)
        ' This is set before the worker starts because Run_Thread reads the field on the worker
        ' thread.
        The_Device = Device_No
        Thread.RunWorkerAsync()
    End Sub

    Public Overridable Overloads Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        GC.SuppressFinalize(Me)

    End Sub


End Class
