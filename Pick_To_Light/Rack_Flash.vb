Public Class Rack_Flash
    Implements IDisposable

    Public WithEvents PTL_Rack As New PTL_Class(0)

    Friend WithEvents Thread As New System.ComponentModel.BackgroundWorker
    Private disposed As Boolean = False
    Public Event PTL_Stopped_Flashing()

    Private The_Device As Integer
    Private Rack_Flashing As Boolean = False
    Public FT_Status As Integer
    Public Lights_To_Flash As New List(Of Byte)
    '**********************************************************************
    ' Function Name: Flash_Them
    '   Purpose: Initialize and set off the Device
    '   Parameters: Device_No - The device to start in a background worker thread
    '   Returns:  Nothing
    '**********************************************************************
    Public Sub Flash_Them(Device_No As Integer)
        The_Device = Device_No
        ' RunWorkerAsync throws InvalidOperationException if the worker is still busy.
        Thread.WorkerSupportsCancellation = True
        If Not Thread.IsBusy Then Rack_Flashing = True
        Thread.RunWorkerAsync()

    End Sub

    Public Sub Run_Thread() Handles Thread.DoWork
        ' CancelAsync in Cleanup requires this to be True.
        Thread.WorkerSupportsCancellation = True
        Rack_Flash_In_Order(The_Device)

    End Sub
    '**********************************************************************
    ' Function Name: Rack_Flash_In_Order
    '   Purpose: Light the LEDs in Lights_To_Flash one after another, one each second
    '   Parameters:  Device_No - The PTL Device address
    '   Returns:  Nothing.  FT_Status holds the status of the last write.
    'When flashing is stopped a PTL_Stopped_Flashing event is sent.
    '**********************************************************************
    Public Sub Rack_Flash_In_Order(Device_No As Integer)
        Try
        'Get the device status
        If PTL_Rack.Initialize_Device(Device_No) = True Then
            Rack_Flashing = True
            Dim OntheList As Integer = 0
            Do
                FT_Status = PTL_Rack.Write_Byte_to_Device(Lights_To_Flash.Item(OntheList), 1, False)
                System.Threading.Thread.Sleep(1000)
                'Increment for the next time
                OntheList += 1
                ' Wraps to the start, so a three-item list lights items 0, 1, 2, 0, 1 and so on.
                If OntheList >= Lights_To_Flash.Count Then
                    OntheList = 0
                End If
                ' Checked only after the write and the one-second sleep, so a cancel can take
                ' about a second to be seen.
                If Thread.CancellationPending = True Then
                    Exit Do
                End If
            Loop
        End If
        Finally
        PTL_Rack.Close_Device()
        ' Raised from the DoWork handler, so it runs on a worker thread; handlers that touch
        ' Windows Forms controls must marshal to the UI thread.
        RaiseEvent PTL_Stopped_Flashing()
        ' Cleared only after the device is closed and the event raised, so the wait in Cleanup
        ' returns only once both are done.
        Rack_Flashing = False
        End Try

    End Sub


    '**********************************************************************
    ' Function Name: Cleanup
    '   Purpose: clean the class up for disposal otherwise garbage collector may not
    '      collect it.
    '   Parameters: disposing indicates if it's being disposed of
    '   Returns:  Nothing
    '**********************************************************************
    Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                If Thread.IsBusy Then
                    Thread.CancelAsync()
                    ' Loop until done, cancelpending will tell you that whoever is
                    ' running has seen a cancel and stopped
                    Do
                        System.Threading.Thread.Sleep(100)
                    Loop While Rack_Flashing = True
                End If
                Thread.Dispose()
            End If
        End If
        ' Set on every call, so later calls do nothing.
        disposed = True
    End Sub
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Cleanup(disposing As Boolean) above.
        Cleanup(True)
        System.GC.SuppressFinalize(Me)
    End Sub

End Class
