' Stand-in for FTDI's managed D2XX wrapper (FTD2XX_NET.FTDI, over the FTD2XX driver), which can't
' be had here. The members PTL_Class calls, with the wrapper's names and signatures: device count,
' open by index, baud rate, purge, write, bytes waiting, read, reset, close, and the FT_STATUS values.
' Behind it sit the stand-in devices of Devices.vb instead of USB chips. As with the driver, a device
' is open to one handle at a time.
Namespace FTD2XX_NET

    Public Class FTDI

        ''' <summary>Status values of the D2XX calls, as the wrapper numbers them.</summary>
        Public Enum FT_STATUS
            FT_OK = 0
            FT_INVALID_HANDLE
            FT_DEVICE_NOT_FOUND
            FT_DEVICE_NOT_OPENED
            FT_IO_ERROR
            FT_INSUFFICIENT_RESOURCES
            FT_INVALID_PARAMETER
            FT_INVALID_BAUD_RATE
            FT_DEVICE_NOT_OPENED_FOR_ERASE
            FT_DEVICE_NOT_OPENED_FOR_WRITE
            FT_FAILED_TO_WRITE_DEVICE
            FT_EEPROM_READ_FAILED
            FT_EEPROM_WRITE_FAILED
            FT_EEPROM_ERASE_FAILED
            FT_EEPROM_NOT_PRESENT
            FT_EEPROM_NOT_PROGRAMMED
            FT_INVALID_ARGS
            FT_OTHER_ERROR
        End Enum

        ''' <summary>Masks for Purge.</summary>
        Public Class FT_PURGE
            Public Const FT_PURGE_RX As Byte = 1
            Public Const FT_PURGE_TX As Byte = 2
        End Class

        ' The open device (Nothing while closed), the answers it sent that wait to be read, and the
        ' first byte of a command whose second byte has not come yet.
        Private m_Device As PTL_Device
        Private ReadOnly m_Rx As New Queue(Of Byte)
        Private ReadOnly m_Tx As New List(Of Byte)

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return m_Device IsNot Nothing
            End Get
        End Property

        Public Function GetNumberOfDevices(ByRef devcount As UInteger) As FT_STATUS
            devcount = CUInt(PTL_Devices.Attached().Count)
            Return FT_STATUS.FT_OK
        End Function

        Public Function OpenByIndex(ByVal index As UInteger) As FT_STATUS
            If m_Device IsNot Nothing Then Close()
            Dim Status As FT_STATUS = PTL_Devices.Open(CInt(index), m_Device)
            m_Rx.Clear()
            m_Tx.Clear()
            Return Status
        End Function

        Public Function SetBaudRate(ByVal BaudRate As UInteger) As FT_STATUS
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            If BaudRate < 300 OrElse BaudRate > 3000000 Then Return FT_STATUS.FT_INVALID_BAUD_RATE
            Return FT_STATUS.FT_OK
        End Function

        Public Function Purge(ByVal purgemask As UInteger) As FT_STATUS
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            If (purgemask And FT_PURGE.FT_PURGE_RX) <> 0 Then m_Rx.Clear()
            If (purgemask And FT_PURGE.FT_PURGE_TX) <> 0 Then m_Tx.Clear()
            Return FT_STATUS.FT_OK
        End Function

        ''' <summary>Hands the bytes to the device; each complete (address, value) pair is a command
        ''' and its one-byte answer waits to be read.</summary>
        Public Function Write(ByVal dataBuffer() As Byte, ByVal numBytesToWrite As Integer, ByRef numBytesWritten As UInteger) As FT_STATUS
            numBytesWritten = 0
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            If dataBuffer Is Nothing OrElse numBytesToWrite < 0 OrElse numBytesToWrite > dataBuffer.Length Then Return FT_STATUS.FT_INVALID_PARAMETER
            For I As Integer = 0 To numBytesToWrite - 1
                m_Tx.Add(dataBuffer(I))
                If m_Tx.Count = 2 Then
                    m_Rx.Enqueue(m_Device.Command(m_Tx(0), m_Tx(1)))
                    m_Tx.Clear()
                End If
                numBytesWritten += 1UI
            Next
            Return FT_STATUS.FT_OK
        End Function

        Public Function GetRxBytesAvailable(ByRef RxQueue As UInteger) As FT_STATUS
            RxQueue = 0
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            RxQueue = CUInt(m_Rx.Count)
            Return FT_STATUS.FT_OK
        End Function

        Public Function Read(ByVal dataBuffer() As Byte, ByVal numBytesToRead As UInteger, ByRef numBytesRead As UInteger) As FT_STATUS
            numBytesRead = 0
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            If dataBuffer Is Nothing OrElse numBytesToRead > dataBuffer.Length Then Return FT_STATUS.FT_INVALID_PARAMETER
            Do While numBytesRead < numBytesToRead AndAlso m_Rx.Count > 0
                dataBuffer(CInt(numBytesRead)) = m_Rx.Dequeue()
                numBytesRead += 1UI
            Loop
            Return FT_STATUS.FT_OK
        End Function

        ''' <summary>Resets the USB chip: its buffers are emptied; what the device shows stays.</summary>
        Public Function ResetDevice() As FT_STATUS
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            m_Rx.Clear()
            m_Tx.Clear()
            Return FT_STATUS.FT_OK
        End Function

        Public Function Close() As FT_STATUS
            If m_Device Is Nothing Then Return FT_STATUS.FT_INVALID_HANDLE
            PTL_Devices.Release(m_Device)
            m_Device = Nothing
            m_Rx.Clear()
            m_Tx.Clear()
            Return FT_STATUS.FT_OK
        End Function

    End Class

End Namespace
