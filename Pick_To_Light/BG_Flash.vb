''' <summary>
''' Runs pick-to-light test patterns on a background worker so the caller is not blocked while they
''' play. Flash_Them stores the pattern name, device number and board size in fields and starts the
''' worker. The worker's DoWork handler picks one pattern routine by exact string match. Each
''' routine opens the device through PTL and writes one byte per address: 1 to 48, with brightness
''' at 49, except the rack pattern, which uses 1 to 240. It repeats or steps until done or
''' cancelled, then resets or closes and clears the device and raises PTL_Stopped_Flashing.
''' PTL_Flashing is shared between caller and worker: routines clear it when they end, and Cleanup
''' cancels the worker and polls that flag before disposing it.
''' </summary>
Public Class BG_Flash
    Implements IDisposable

    ''' <summary>
    ''' Created with device 0; Flash_Them sets the real Device_No before the worker starts.
    ''' </summary>
    Public WithEvents PTL As New PTL_Class(0)
    ''' <summary>
    ''' Its DoWork is handled by Run_Thread, so every pattern routine runs on the worker's thread,
    ''' not the caller's.
    ''' </summary>
    Friend WithEvents Thread As New System.ComponentModel.BackgroundWorker()
    Public disposed As Boolean = False
    ''' <summary>
    ''' Raised from inside the pattern routines, so handlers run synchronously on the worker thread.
    ''' </summary>
    Public Event PTL_Stopped_Flashing()
    Private The_Test As String
    Private The_Device As Integer
    ''' <summary>
    ''' Written by both the caller (Flash_Them) and the worker; Cleanup spins until it reads False,
    ''' so every exit path of a routine must clear it.
    ''' </summary>
    Private PTL_Flashing As Boolean = False
    ''' <summary>
    ''' Reverses each block of sixteen: index 0 gives 15 and index 15 gives 0, then 16 to 31 gives
    ''' 31 down to 16. One_by_One only reads indexes 0 to 15.
    ''' </summary>
    Dim Col_Order() As Integer = {15, 14, 13, 12, 11, 10, 9, 8, 7, 6, 5, 4, 3, 2, 1, 0, 31, 30, 29, 28, 27, 26, 25, 24, 23, 22, 21, 20, 19, 18, 17, 16, 47, 46, 45, 44, 43, 42, 41, 40, 39, 38, 37, 36, 35, 34, 33, 32}
    ''' <summary>
    ''' Only the exact value "28" selects the seven-entry bit table; any other string is treated as
    ''' a 32 board.
    ''' </summary>
    Dim Board_28_Or_32 As String
    ''' <summary>
    ''' Overwritten by every write, so after a routine ends it holds only the status of the last
    ''' byte written.
    ''' </summary>
    Public FT_Status As Integer

    Public Sub Flash_Them(Test_to_Do As String, Device_No As Integer, Optional Board_Num As String = "32")
        Board_28_Or_32 = Board_Num
        The_Test = Test_to_Do
        The_Device = Device_No
        PTL.Device_No = Device_No
        ' Setting the flag before RunWorkerAsync means a Cleanup called straight after starting
        ' waits for the routine instead of seeing False and disposing at once.
        If Not Thread.IsBusy Then PTL_Flashing = True
        Thread.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Dispatches on The_Test; a name matching none of the branches does no device work and only
    ''' clears the flag.
    ''' </summary>
    Public Sub Run_Thread() Handles Thread.DoWork

        ' CancelAsync throws while this is False. Cleanup also sets it before cancelling.
        Thread.WorkerSupportsCancellation = True

        If The_Test = "CYAN BLINK" Then
            Cyan_Blink(The_Device)
        ElseIf The_Test = "ONLY 1" Then
            Only_1(The_Device, Board_28_Or_32)
        ElseIf The_Test = "ONE BY ONE" Then
            One_by_One(The_Device, Board_28_Or_32)
        ElseIf The_Test = "RANDOM BLINK" Then
            Random_Blink(The_Device)
        ElseIf The_Test = "ALL COLORS" Then
            All_Colors(The_Device, Board_28_Or_32)
        ElseIf The_Test = "RACK FLASH" Then
            Rack_Flash_In_Order(The_Device)
        End If
        PTL_Flashing = False

    End Sub

    ''' <summary>
    ''' Writes the values 1 to 240 to addresses 1 to 240 in turn, 200 ms apart, so a full run takes
    ''' about 48 seconds; cancellation is checked after every step.
    ''' </summary>
    Public Sub Rack_Flash_In_Order(ByVal Device_No As Integer)
        Dim Cmd As Byte
        Dim I As Integer

        If PTL.Initialize_Device(Device_No) Then
            PTL_Flashing = True
            For I = 1 To 240
                Cmd = I
                FT_Status = PTL.Write_Byte_to_Device(Cmd, I, False)
                System.Threading.Thread.Sleep(200)
                If Thread.CancellationPending Then
                    Exit For
                End If
            Next
        End If
        PTL.Close_Device()
        ' Called even when Initialize_Device failed, which the existing comment says it tolerates.
        PTL.Clear_PTL_Rack_Device()       'Function handles if Device open or closed
        RaiseEvent PTL_Stopped_Flashing()
        PTL_Flashing = False
    End Sub


    ''' <summary>
    ''' Repeats a fixed frame until cancelled: row 0 (addresses 1 to 16) gets 0 and rows 1 and 2
    ''' (addresses 17 to 48) get 255, then brightness goes to address 49.
    ''' </summary>
    Public Sub Cyan_Blink(ByVal Device_No As Integer)
        Dim Cmd As Byte
        Dim Row As Integer
        Dim Col As Byte
        Dim I As Integer

        If PTL.Initialize_Device(Device_No) Then
            PTL_Flashing = True
            Do
                For Row = 0 To 2
                    For Col = 1 To 16
                        If Row = 0 Then
                            Cmd = 0 'Red mode
                        Else
                            Cmd = 255   'Orange mode
                        End If
                        ' Address is Row * 16 + Col, e.g. Row 2, Col 5 gives 37, so the three rows
                        ' cover 1 to 48 without overlap.
                        FT_Status = PTL.Write_Byte_to_Device(Cmd, Row * 16 + Col, False)
                    Next
                Next
                FT_Status = PTL.Write_Byte_to_Device(Main_Module.Config.Common.PTL_Brightness, 49, False)
                PTL.Read_Device()

                ' Holds each frame about 750 ms (15 × 50 ms) while checking for cancellation every
                ' 50 ms.
                For I = 1 To 15
                    Main_Module.Common.DoEvents()
                    System.Threading.Thread.Sleep(50)
                    If Thread.CancellationPending Then Exit Do
                Next
            Loop
            PTL.Reset()
        End If
        PTL.Clear_PTL_Device()
        RaiseEvent PTL_Stopped_Flashing()
        PTL_Flashing = False
    End Sub

    ''' <summary>
    ''' Each frame lights one random column position with one random single bit, written identically
    ''' into all three rows, and holds it about 500 ms.
    ''' </summary>
    Public Sub Only_1(ByVal Device_No As Integer, Board_28_Or_32 As String)
        Dim Cmd As Byte
        Dim Byte_Val() As Integer = {1, 2, 4, 8, 16, 32, 64, 128}
        Dim Byte_Val_28() As Integer = {2, 4, 8, 16, 32, 64, 128}
        Dim B_V() As Integer
        Dim Max_Bytes As Integer = 8
        If Board_28_Or_32 = "28" Then
            Max_Bytes = 7
            B_V = Byte_Val_28
        Else
            B_V = Byte_Val
        End If
        ' Replaced at the top of every loop pass before it is read.
        Dim Byte_No As Integer = CInt(Rnd() * (Max_Bytes * 2))
        Dim R As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim I As Integer

        If PTL.Initialize_Device(Device_No) Then
            PTL_Flashing = True
            Do
                Byte_No = Math.Floor(Rnd() * (Max_Bytes * 2))   'Which color to uise Red, Orange, Yellow etc
                ' R runs 0 to Max_Bytes - 1, for example 0 to 7 on a 32 board.
                R = Int(Rnd() * Max_Bytes) 'Randomize byte pattern
                Col = 0
                For Row = 0 To 2
                    For I = 0 To 15

                        Col = Col + 1
                        If I = Byte_No Then
                            Cmd = B_V(R)
                        Else
                            Cmd = 0 'Red mode
                        End If
                        FT_Status = PTL.Write_Byte_to_Device(Cmd, Col, False)
                    Next
                Next
                FT_Status = PTL.Write_Byte_to_Device(Main_Module.Config.Common.PTL_Brightness, 49, False)
                PTL.Read_Device()
                For I = 1 To 5
                    Main_Module.Common.DoEvents()
                    System.Threading.Thread.Sleep(100)
                    If Thread.CancellationPending Then Exit Do
                Next
            Loop
            PTL.Close_Device()
        End If
        PTL.Clear_PTL_Device()
        RaiseEvent PTL_Stopped_Flashing()
        PTL_Flashing = False
    End Sub

    ''' <summary>
    ''' Each frame fills 48 random bytes, treated as three groups of sixteen, then forces every bit
    ''' position to be set in at least one of the three bytes at each column before writing.
    ''' </summary>
    Public Sub Random_Blink(ByVal Device_No As Integer)
        Dim Cmd As Byte
        ' Upper bound 48 gives indexes 0 to 48; only 1 to 48 are used so they match device
        ' addresses directly.
        Dim Byte_X(48) As Integer
        Dim Bytes1() As Integer
        Dim Bytes2() As Integer
        Dim Bytes3() As Integer
        Dim Byte1 As Byte
        Dim Byte2 As Byte
        Dim Byte3 As Byte
        Dim Row As Integer
        Dim Col As Integer
        Dim I As Integer
        Dim J As Integer
        Randomize()

        If PTL.Initialize_Device(Device_No) Then
            PTL_Flashing = True
            Do
                For I = 1 To 48
                    ' Rnd() * 255 rounded by CInt gives 0 to 255, so the value fits in Cmd.
                    Cmd = CInt(Rnd() * 255)
                    Byte_X(I) = Cmd
                Next

                For I = 1 To 16
                    ' Bytes I, I + 16 and I + 32 are the same column in rows 1, 2 and 3; BitArray
                    ' puts the lowest bit of the byte at index 0.
                    Dim bArr1 As BitArray = New BitArray(New Byte() {Byte_X(I)})
                    Dim bArr2 As BitArray = New BitArray(New Byte() {Byte_X(I + 16)})
                    Dim bArr3 As BitArray = New BitArray(New Byte() {Byte_X(I + 32)})
                    Bytes1 = bArr1.Cast(Of Boolean)().[Select](Function(bit) If((bit), 1, 0)).ToArray()
                    Bytes2 = bArr2.Cast(Of Boolean)().[Select](Function(bit) If((bit), 1, 0)).ToArray()
                    Bytes3 = bArr3.Cast(Of Boolean)().[Select](Function(bit) If((bit), 1, 0)).ToArray()
                    For J = 0 To 7
                        If Bytes1(J) = 0 And Bytes2(J) = 0 And Bytes3(J) = 0 Then
                            ' CInt rounds to even, so Rnd() * 2 yields 0, 1 or 2, with 1 about
                            ' twice as likely as each of the others.
                            Select Case CInt(Rnd() * 2)

                                Case 0
                                    Bytes1(J) = 1
                                Case 1
                                    Bytes2(J) = 1
                                Case 2
                                    Bytes3(J) = 1
                            End Select
                        End If
                    Next
                    ' Rebuilds the byte from its bits with weight 2 ^ J, matching BitArray order;
                    ' e.g. bits 1,0,1,0,0,0,0,0 give 1 + 4 = 5.
                    Byte_X(I) = 0
                    For J = 0 To 7
                        Byte_X(I) += Bytes1(J) * (2 ^ J)
                    Next
                    Byte_X(I + 16) = 0
                    For J = 0 To 7
                        Byte_X(I + 16) += Bytes2(J) * (2 ^ J)
                    Next
                    Byte_X(I + 32) = 0
                    For J = 0 To 7
                        Byte_X(I + 32) += Bytes3(J) * (2 ^ J)
                    Next
                Next

                For I = 1 To 48
                    FT_Status = PTL.Write_Byte_to_Device(Byte_X(I), I, False)
                Next

                FT_Status = PTL.Write_Byte_to_Device(Main_Module.Config.Common.PTL_Brightness, 49, False)
                PTL.Read_Device()
                ' Holds each frame about 1.1 seconds (11 × 100 ms) with a cancellation check each
                ' 100 ms.
                For I = 1 To 11
                    Main_Module.Common.DoEvents()
                    System.Threading.Thread.Sleep(100)
                    If Thread.CancellationPending Then Exit Do
                Next
            Loop
            PTL.Close_Device()
        End If
        PTL.Clear_PTL_Device()
        RaiseEvent PTL_Stopped_Flashing()
        PTL_Flashing = False
    End Sub


    ''' <summary>
    ''' Steps Byte_No from 1 to 128, lighting at most one bit in one column position per step, the
    ''' same in all three rows, pausing 15 ms between steps.
    ''' </summary>
    Public Sub One_by_One(ByVal Device_No As Integer, Board_28_Or_32 As String)
        Dim Cmd As Byte
        Dim Byte_Val() As Integer = {1, 2, 4, 8, 16, 32, 64, 128}
        Dim Byte_Val_28() As Integer = {2, 4, 8, 16, 32, 64, 128}
        Dim B_V() As Integer
        Dim Max_Bytes As Integer = 8
        If Board_28_Or_32 = "28" Then
            Max_Bytes = 7
            B_V = Byte_Val_28
        Else
            B_V = Byte_Val
        End If
        Dim Row As Integer
        Dim Col As Integer
        Dim I As Integer
        Dim Byte_No As Integer

        If PTL.Initialize_Device(Device_No) Then
            PTL_Flashing = True
            For Byte_No = 1 To 128

                Col = 0
                For Row = 1 To 3
                    For I = 0 To 15

                        Col = Col + 1
                        ' Maps Byte_No to a bit number 1 to Max_Bytes, e.g. 16 Mod 8 = 0 becomes
                        ' 8, and 9 Mod 8 gives 1.
                        Dim J As Integer = (Byte_No Mod Max_Bytes)
                        If J = 0 Then J = Max_Bytes
                        'Need to convert   display pattern to Column pattern of 16,15,14,13,12,... 0, 31,30,29... 16
                        If J + Max_Bytes * Col_Order(I) = Byte_No Then
                            Cmd = B_V(J - 1)
                        Else
                            Cmd = 0 'Red mode
                        End If
                        FT_Status = PTL.Write_Byte_to_Device(Cmd, Col, False)
                    Next
                Next
                FT_Status = PTL.Write_Byte_to_Device(Main_Module.Config.Common.PTL_Brightness, 49, False)
                PTL.Read_Device()
                Main_Module.Common.DoEvents()
                System.Threading.Thread.Sleep(15)
                If Thread.CancellationPending Then Exit For
            Next
            PTL.Close_Device()
        End If
        PTL.Clear_PTL_Device()
        RaiseEvent PTL_Stopped_Flashing()
        PTL_Flashing = False
    End Sub

    ''' <summary>
    ''' Shows eight colour steps for about two seconds each, each step written as one fixed value
    ''' per row across all 16 columns; the device is cleared only if Initialize_Device succeeded.
    ''' </summary>
    Public Sub All_Colors(ByVal Device_No As Integer, Board_28_Or_32 As String)
        Dim Cmd As Byte
        Dim Color As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim I As Integer

        If PTL.Initialize_Device(Device_No) Then
            PTL_Flashing = True
            For Color = 1 To 8
                Cmd = 0 'Red mode
                Col = 0
                For Row = 1 To 3
                    For I = 1 To 16
                        Col = Col + 1
                        ' Colour 7 jumps out before any write, so that step sends nothing, has no
                        ' pause and skips Read_Device.
                        If Color = 7 Then GoTo Next_Color
                        Select Case Color
                            Case 1  'Red
                                If Row = 1 Then
                                    Cmd = 0
                                ElseIf Row = 2 Then
                                    Cmd = 0
                                Else
                                    Cmd = 255
                                End If
                            Case 2  'Orange
                                If Row = 1 Then
                                    Cmd = 255
                                ElseIf Row = 2 Then
                                    Cmd = 0
                                Else
                                    Cmd = 0
                                End If
                            Case 3  ' Yellow
                                If Row = 1 Then
                                    Cmd = 0
                                ElseIf Row = 2 Then
                                    Cmd = 255
                                Else
                                    Cmd = 0
                                End If
                            Case 4  'Magenta
                                If Row = 1 Then
                                    Cmd = 255
                                ElseIf Row = 2 Then
                                    Cmd = 0
                                Else
                                    Cmd = 255
                                End If
                            Case 5  'Cyan
                                If Row = 1 Then
                                    Cmd = 0
                                ElseIf Row = 2 Then
                                    Cmd = 255
                                Else
                                    Cmd = 255
                                End If
                            Case 6  'White
                                If Row = 1 Then
                                    Cmd = 255
                                ElseIf Row = 2 Then
                                    Cmd = 255
                                Else
                                    Cmd = 0
                                End If
                            Case 8  'Black
                                Cmd = 0
                        End Select
                        ' Colour 8 hits only its own case, so every address gets 0.
                        FT_Status = PTL.Write_Byte_to_Device(Cmd, Col, False)
                    Next
                Next
                FT_Status = PTL.Write_Byte_to_Device(Main_Module.Config.Common.PTL_Brightness, 49, False)

                ' Waits 2 seconds in 100 ms slices; cancelling jumps to Stop_Flashing, skipping
                ' Read_Device and the Device_Cleared assignment.
                For I = 1 To 20
                    System.Threading.Thread.Sleep(100)
                    If Thread.CancellationPending Then GoTo Stop_Flashing
                Next
                PTL.Read_Device()
Next_Color:
            Next
            ' Reached only when all eight colours finish without cancellation.
            PTL.Device_Cleared = True
Stop_Flashing:
            PTL.Close_Device()
            PTL.Clear_PTL_Device()
        End If
        RaiseEvent PTL_Stopped_Flashing()
        PTL_Flashing = False
    End Sub

    '--------------------
    ' Protected implementation of Dispose pattern.
    Protected Sub Cleanup(ByVal disposing As Boolean)
        ' Check to see if Dispose has already been called.
        If Not Me.disposed Then
            ' If disposing equals true, dispose all managed 
            ' and unmanaged resources.
            If disposing Then
                ' Set again here because CancelAsync throws if the worker does not support
                ' cancellation, e.g. when Run_Thread has not yet run.
                Thread.WorkerSupportsCancellation = True
                Thread.CancelAsync()
                ' Polls every 100 ms until the running routine clears PTL_Flashing. How long this
                ' takes depends on the routine's wait between cancellation checks, up to about 200
                ' ms for the rack pattern plus the time of the writes in progress.
                Do
                    System.Threading.Thread.Sleep(100)
                Loop Until PTL_Flashing = False
                Thread.Dispose()
            End If
        End If
        ' Set whether or not disposing is True, so a second call does nothing.
        Me.disposed = True

    End Sub

    ''' <summary>
    ''' Always cancels and waits for the worker, so Dispose blocks the caller until the current
    ''' pattern has stopped.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
