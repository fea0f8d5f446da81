'**********************************************************************
' Class Name: PTL_Class
'   Purpose: Drives one Pick-To-Light USB device (an FTDI chip) through the D2XX driver's managed
'   wrapper FTD2XX_NET: the 32-cell board, the 28-cell board, the pill rack or the vacuum pump.
'   Every command is two bytes, the address then the value, and the device answers each with one
'   byte. Address 0 asks the device what it is: B 32-cell board, C 28-cell board, R pill rack,
'   P pump.
'     Boards: addresses 1 to 48 take the frame, one byte per column with one bit per row, in three
'       colour planes of 16 columns (1-16, 17-32, 33-48); address 49 takes the brightness and shows
'       the frame.
'     Rack: the value is the drawer to light, 0 for none.
'     Pump: 1 at address 1 switches it on, 5 + speed at address 1 sets the speed, 11 at address 2
'       switches it off.
'   A failed driver call raises Device_Error(message, device, status) with the FT_STATUS value.
'**********************************************************************
Public Class PTL_Class

    ''' <summary>
    ''' The constructor's delay that does nothing more when a device is closed.
    ''' </summary>
    Public Const Do_Nothing_When_Finished As Integer = 0

    Public Event Device_Error(ByVal Err_Msg As String, ByVal Device_Index As Integer, ByVal State_Error As Integer)

    ''' <summary>
    ''' The device index this object drives; -1 when the unit is not found.
    ''' </summary>
    Public Device_No As Integer = -1
    ''' <summary>
    ''' The index the board was found at.
    ''' </summary>
    Public Board As Integer = -1
    ''' <summary>
    ''' True while the board is known to be dark, so Clear_PTL_Device has nothing to send. Any write
    ''' sets it back to False.
    ''' </summary>
    Public Device_Cleared As Boolean = False
    ''' <summary>
    ''' Milliseconds before the first look for a device's answer, and after which it is given up.
    ''' </summary>
    Public Device_Wait_Time_First As Integer = 0
    Public Device_Wait_Time_Last As Integer = 250

    Private Const Baud_Rate As UInteger = 9600
    Private Const Identify_Address As Byte = 0
    Private Const Brightness_Address As Byte = 49
    Private Const Poll_Time As Integer = 10
    ''' <summary>
    ''' What Test_Device gives when no device answers at that index.
    ''' </summary>
    Private Const No_Device As Char = "N"c

    Private ReadOnly Finish_Delay As Integer
    Private ReadOnly FT_Device As New FTD2XX_NET.FTDI

    '**********************************************************************
    '   Parameters: Delay - milliseconds to wait after closing the device, so it settles before
    '   the next open (Do_Nothing_When_Finished: none)
    '**********************************************************************
    Public Sub New(ByVal Delay As Integer)
        Finish_Delay = Delay
    End Sub

    '**********************************************************************
    ' Function Name: Get_Number_Of_Devices
    '   Returns: the number of FTDI devices attached, or -1 when the driver can't tell
    '**********************************************************************
    Public Function Get_Number_Of_Devices() As Integer
        Dim Count As UInteger = 0
        If FT_Device.GetNumberOfDevices(Count) = FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then
            Return CInt(Count)
        End If
        Return -1
    End Function

    '**********************************************************************
    ' Function Name: Test_Device
    '   Purpose: Ask the device at an index what it is. A missing device raises no error.
    '   Returns: B, C, R or P as the device answers; N when nothing answers
    '**********************************************************************
    Public Function Test_Device(ByVal Device_Index As Integer) As Char
        Dim Answer() As Byte = Nothing

        If Device_Index < 0 Then Return No_Device
        If FT_Device.OpenByIndex(CUInt(Device_Index)) <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Return No_Device
        If Set_Up() = FTD2XX_NET.FTDI.FT_STATUS.FT_OK AndAlso
           Send(Identify_Address, 0) = FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then
            Answer = Wait_For_Answer()
        End If
        FT_Device.Close()
        If Answer Is Nothing Then Return No_Device
        Return ChrW(Answer(0))
    End Function

    '**********************************************************************
    ' Function Name: Initialize_Device
    '   Purpose: Open the device at an index for writing
    '   Returns: True when open; False when the index is below zero (unit not found) or the driver
    '   failed, which raises Device_Error
    '**********************************************************************
    Public Function Initialize_Device(ByVal Device_Index As Integer) As Boolean
        Dim Status As FTD2XX_NET.FTDI.FT_STATUS

        If Device_Index < 0 Then Return False
        If FT_Device.IsOpen Then FT_Device.Close()
        Device_No = Device_Index
        Status = FT_Device.OpenByIndex(CUInt(Device_Index))
        If Status <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then
            Report("Unable to open the device", Status)
            Return False
        End If
        Status = Set_Up()
        If Status <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then
            FT_Device.Close()
            Report("Unable to set up the device", Status)
            Return False
        End If
        Return True
    End Function

    '**********************************************************************
    ' Function Name: Write_Byte_to_Device
    '   Purpose: Send one command to the open device
    '   Parameters: Value - the byte; Address - where it goes; Wait_Answer - wait for the device's
    '   answer (False: the answers wait in the driver until Read_Device)
    '   Returns: the FT_STATUS of the write, FT_IO_ERROR when the awaited answer did not come
    '**********************************************************************
    Public Function Write_Byte_to_Device(ByVal Value As Byte, ByVal Address As Byte, Optional ByVal Wait_Answer As Boolean = True) As Integer
        Dim Status As FTD2XX_NET.FTDI.FT_STATUS

        Status = Send(Address, Value)
        If Status <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then
            Report("Unable to write to the device", Status)
            Return Status
        End If
        Device_Cleared = False
        If Wait_Answer AndAlso Wait_For_Answer() Is Nothing Then
            Status = FTD2XX_NET.FTDI.FT_STATUS.FT_IO_ERROR
            Report("No answer from the device", Status)
        End If
        Return Status
    End Function

    '**********************************************************************
    ' Function Name: Read_Device
    '   Purpose: Take in the answers the device sent to the commands written without waiting
    '   Returns: the FT_STATUS of the read
    '**********************************************************************
    Public Function Read_Device() As Integer
        Dim Status As FTD2XX_NET.FTDI.FT_STATUS
        Dim Queued As UInteger = 0
        Dim Got As UInteger = 0

        Status = FT_Device.GetRxBytesAvailable(Queued)
        If Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK AndAlso Queued > 0 Then
            Dim Answers(CInt(Queued) - 1) As Byte
            Status = FT_Device.Read(Answers, Queued, Got)
        End If
        If Status <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Report("Unable to read from the device", Status)
        Return Status
    End Function

    Public Sub Close_Device()
        If FT_Device.IsOpen Then
            FT_Device.Close()
            If Finish_Delay > 0 Then System.Threading.Thread.Sleep(Finish_Delay)
        End If
    End Sub

    '**********************************************************************
    ' Function Name: Reset
    '   Purpose: Reset the open device's USB chip, which empties its buffers, and set it up again.
    '   The device stays open; what it shows stays.
    '**********************************************************************
    Public Sub Reset()
        Dim Status As FTD2XX_NET.FTDI.FT_STATUS

        If FT_Device.IsOpen Then
            Status = FT_Device.ResetDevice()
            If Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Status = Set_Up()
            If Status <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Report("Unable to reset the device", Status)
        End If
    End Sub

    '**********************************************************************
    ' Function Name: Clear_PTL_Device
    '   Purpose: Darken the board: a frame of zeros. Works with the device open or closed, and
    '   leaves it closed. Nothing is sent while Device_Cleared is True.
    '**********************************************************************
    Public Sub Clear_PTL_Device()
        Dim Status As Integer = FTD2XX_NET.FTDI.FT_STATUS.FT_OK

        If Device_No < 0 Or Device_Cleared Then Return
        If FT_Device.IsOpen OrElse Initialize_Device(Device_No) Then
            For Address As Byte = 1 To 48
                If Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Status = Write_Byte_to_Device(0, Address, False)
            Next
            If Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Status = Write_Byte_to_Device(0, Brightness_Address, False)
            Read_Device()
            Close_Device()
            Device_Cleared = (Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK)
        End If
    End Sub

    '**********************************************************************
    ' Function Name: Clear_PTL_Rack_Device
    '   Purpose: Put out the rack's drawer light. Works with the device open or closed, and leaves
    '   it closed.
    '**********************************************************************
    Public Sub Clear_PTL_Rack_Device()
        If Device_No < 0 Then Return
        If FT_Device.IsOpen OrElse Initialize_Device(Device_No) Then
            Write_Byte_to_Device(0, 1, False)
            Read_Device()
            Close_Device()
        End If
    End Sub

    Private Function Set_Up() As FTD2XX_NET.FTDI.FT_STATUS
        Dim Status As FTD2XX_NET.FTDI.FT_STATUS = FT_Device.SetBaudRate(Baud_Rate)
        If Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then
            Status = FT_Device.Purge(FTD2XX_NET.FTDI.FT_PURGE.FT_PURGE_RX Or FTD2XX_NET.FTDI.FT_PURGE.FT_PURGE_TX)
        End If
        Return Status
    End Function

    Private Function Send(ByVal Address As Byte, ByVal Value As Byte) As FTD2XX_NET.FTDI.FT_STATUS
        Dim Written As UInteger = 0
        Dim Status As FTD2XX_NET.FTDI.FT_STATUS = FT_Device.Write(New Byte() {Address, Value}, 2, Written)
        If Status = FTD2XX_NET.FTDI.FT_STATUS.FT_OK AndAlso Written <> 2 Then Status = FTD2XX_NET.FTDI.FT_STATUS.FT_FAILED_TO_WRITE_DEVICE
        Return Status
    End Function

    ''' <summary>
    ''' The bytes the device has sent, waiting Device_Wait_Time_First before the first look and
    ''' giving up after Device_Wait_Time_Last; Nothing when none came.
    ''' </summary>
    Private Function Wait_For_Answer() As Byte()
        Dim Queued As UInteger = 0
        Dim Got As UInteger = 0
        Dim Waited As Integer = Device_Wait_Time_First

        If Device_Wait_Time_First > 0 Then System.Threading.Thread.Sleep(Device_Wait_Time_First)
        Do
            If FT_Device.GetRxBytesAvailable(Queued) <> FTD2XX_NET.FTDI.FT_STATUS.FT_OK Then Return Nothing
            If Queued > 0 Then
                Dim Answer(CInt(Queued) - 1) As Byte
                If FT_Device.Read(Answer, Queued, Got) = FTD2XX_NET.FTDI.FT_STATUS.FT_OK AndAlso Got > 0 Then Return Answer
            End If
            If Waited >= Device_Wait_Time_Last Then Return Nothing
            System.Threading.Thread.Sleep(Poll_Time)
            Waited += Poll_Time
        Loop
    End Function

    Private Sub Report(ByVal Err_Msg As String, ByVal Status As FTD2XX_NET.FTDI.FT_STATUS)
        RaiseEvent Device_Error(Err_Msg, Device_No, CInt(Status))
    End Sub

End Class
