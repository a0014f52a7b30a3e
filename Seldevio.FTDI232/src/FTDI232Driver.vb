Option Explicit On
Option Strict On

Imports System.Text
Imports System.Threading
Imports System.Runtime.InteropServices

''' <summary>
''' FTDI232Driver : interop functionality for FTDI232 control
''' </summary>
Public Class FTDI232Driver
#Region "Declarations"
    ''' <summary>
    ''' enumeration of possible signal words and results
    ''' </summary>
    Public Enum FT_STATUS
        ''' <summary> Marks function success </summary>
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

    ''' <summary>
    ''' enumeration of device info
    ''' </summary>
    Public Enum DEVICE_INFO
        DESCRIPTION = 0
        SERIAL_NUMBER = 1
    End Enum

    ''' <summary>
    ''' enumeration of possible baud rates for transmission
    ''' </summary>
    Public Enum BAUD_RATE
        FT_BAUD_300 = 300
        FT_BAUD_600 = 600
        FT_BAUD_1200 = 1200
        FT_BAUD_2400 = 2400
        FT_BAUD_4800 = 4800
        FT_BAUD_9600 = 9600
        FT_BAUD_14400 = 14400
        FT_BAUD_19200 = 19200
        FT_BAUD_38400 = 38400
        FT_BAUD_57600 = 57600
        FT_BAUD_115200 = 115200
        FT_BAUD_230400 = 230400
        FT_BAUD_460800 = 460800
        FT_BAUD_921600 = 921600
    End Enum

    ''' <summary>
    ''' enumeration of possible flow control settings
    ''' </summary>
    Public Enum FLOWCONTROL
        ''' <summary>
        ''' These values equal the private FT_FLOW_ constants and go to FT_SetFlowControl unchanged
        ''' as a UShort.
        ''' </summary>
        FT_FLOW_NONE = &H0
        FT_FLOW_RTS_CTS = &H100
        FT_FLOW_DTR_DSR = &H200
        FT_FLOW_XON_XOFF = &H400
    End Enum

    ''' <summary>
    ''' enumeration of possible word lengths
    ''' </summary>
    Public Enum WORD_LENGTH
        FT_BITS_8 = 8
        FT_BITS_7 = 7
        FT_BITS_6 = 6
        FT_BITS_5 = 5
    End Enum

    ''' <summary>
    ''' enumeration of possible stop bit settings
    ''' </summary>
    Public Enum STOP_BITS
        ''' <summary>
        ''' These are driver codes, not counts: 0 selects one stop bit and 2 selects two.
        ''' WORD_LENGTH values, by contrast, are the bit counts.
        ''' </summary>
        FT_STOP_BITS_1 = 0
        FT_STOP_BITS_1_5 = 1
        FT_STOP_BITS_2 = 2
    End Enum

    ''' <summary>
    ''' enumeration of possible parity settings
    ''' </summary>
    Public Enum PARITY
        FT_PARITY_NONE = 0
        FT_PARITY_ODD = 1
        FT_PARITY_EVEN = 2
        FT_PARITY_MARK = 3
        FT_PARITY_SPACE = 4
    End Enum

    ''' <summary>
    ''' Enumeration of purge settings
    ''' </summary>
    Public Enum PURGE
        PURGE_RX = 0
        PURGE_TX = 1
        PURGE_BOTH = 2
    End Enum

    ' Constants for special event watching
    Private Const FT_EVENT_RXCHAR As UInteger = &H1
    Private Const FT_EVENT_MODEM_STATUS As UInteger = &H2

    ' event notification flags
    Private Const ED_RX_CHAR As Byte = 1
    Private Const ED_TX_EMPTY As Byte = 2

    ' flow control flags
    Private Const FT_FLOW_NONE As UShort = &H0
    Private Const FT_FLOW_RTS_CTS As UShort = &H100
    Private Const FT_FLOW_DTR_DSR As UShort = &H200
    Private Const FT_FLOW_XON_XOFF As UShort = &H400

    ' Some constants from FT232 header file

    ' Used to open by device serial number with ppvArg2
    ' FT_OpenEx
    Private Const FT_OPEN_BY_SERIAL_NUMBER As UInteger = &H1
    ' Used to open by device description with ppvArg2
    ' FT_OpenEx
    Private Const FT_OPEN_BY_DESCRIPTION As UInteger = &H2
    ' Used to LIST ALL DEVICES with ppvArg2 in FT_ListDevices
    Private Const FT_LIST_ALL As UInteger = &H20000000
    ' Used to return device number with ppvArg2 in FT_ListDevices
    Private Const FT_LIST_BY_INDEX As UInteger = &H40000000
    Private Const FT_LIST_NUMBER_ONLY As UInteger = &H80000000UI

    ''' <summary>
    ''' DeviceInfo throws while this is zero and rejects device numbers above it.
    ''' </summary>
    Private Shared numDevs As Short = 0

#End Region

#Region "Events"
    ''' <summary>
    ''' handler for BytesAvailable events
    ''' </summary>
    Public Delegate Sub BytesAvailableHandler(ByVal sender As Object, ByVal numBytes As UInteger)
    ''' <summary>
    ''' handler for the BytesOverflow event
    ''' </summary>
    Public Delegate Sub BytesOverflowHandler(ByVal sender As Object)

    ''' <summary>
    ''' Fires when new bytes have been received and placed in the RX circular buffer if readThread is running
    ''' </summary>
    Public Event adviseBytesAvailable As BytesAvailableHandler
    ''' <summary>
    ''' Fires when RX circular buffer overflow IF readThread is running
    ''' </summary>
    Public Event adviseBytesOverflow As BytesOverflowHandler

#End Region

#Region "Constructor/Destructor"
    ''' <summary>
    ''' constructor
    ''' </summary>
    Public Sub New()
        If deviceHandles Is Nothing Then deviceHandles = New ArrayList()
    End Sub

    ''' <summary>
    ''' destructor
    ''' </summary>
    Protected Overrides Sub Finalize()

        ' deviceHandles is shared by every instance, so only this instance's own handle is
        ' closed here.
        If IsOpen Then
            ' This stops only this instance's read thread. When no thread is running it returns
            ' False and does nothing.
            SetReadThread(False, 0)
            FT_Close(devHandle)
            deviceHandles.Remove(devHandle)
        End If

    End Sub

#End Region

#Region "<C Interface Methods>"

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
    Private Shared Function FT_ListDevices(ByVal pvArg1 As IntPtr, ByVal pvArg2 As IntPtr, ByVal dwFlags As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_OpenEx(ByVal pvArg1 As IntPtr, ByVal dwFlags As UInteger, <System.Runtime.InteropServices.Out()> ByRef ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_Close(ByVal ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_SetBaudRate(ByVal ftHandle As UInteger, ByVal dwBaudRate As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_Purge(ByVal ftHandle As UInteger, ByVal dwMask As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_SetTimeouts(ByVal ftHandle As UInteger, ByVal dwReadTimeout As UInteger, ByVal dwWriteTimeout As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_SetDtr(ByVal ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_ClrDtr(ByVal ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_SetRts(ByVal ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
    Private Shared Function FT_ClrRts(ByVal ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_GetStatus(ByVal ftHandle As UInteger, <System.Runtime.InteropServices.Out()> ByRef lpdwAmountInRxQueue As UInteger, <System.Runtime.InteropServices.Out()> ByRef lpdwAmountInTxQueue As UInteger, <System.Runtime.InteropServices.Out()> ByRef lpdwEventStatus As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_ResetDevice(ByVal ftHandle As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_Write(ByVal ftHandle As UInteger, ByVal lpBuffer As IntPtr, ByVal dwBytesToWrite As UInteger, <System.Runtime.InteropServices.Out()> ByRef lpdwBytesWritten As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_Read(ByVal ftHandle As UInteger, ByVal lpBuffer As IntPtr, ByVal dwBytesToRead As UInteger, <System.Runtime.InteropServices.Out()> ByRef lpdwBytesReturned As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
        Private Shared Function FT_SetDataCharacteristics(ByVal ftHandle As UInteger, ByVal uWordLength As Byte, ByVal uStopBits As Byte, ByVal uParity As Byte) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
    Private Shared Function FT_SetFlowControl(ByVal ftHandle As UInteger, ByVal usFlowControl As UShort, ByVal uXon As Byte, ByVal uXoff As Byte) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
    Private Shared Function FT_GetModemStatus(ByVal ftHandle As UInteger, ByRef lpdwModemStatus As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
    Private Shared Function FT_SetUSBParameters(ByVal ftHandle As UInteger, ByVal dwInTransferSize As UInteger, ByVal dwOutTransferSize As UInteger) As FT_STATUS
    End Function

    <System.Runtime.InteropServices.DllImport("FTD2XX.dll")> _
    Private Shared Function FT_SetLatencyTimer(ByVal ftHandle As UInteger, ByVal ucTimer As Byte) As FT_STATUS
    End Function

#End Region

#Region "Member Fields"
    ''' <summary>
    ''' This lists the open handles of all instances. Open adds to it, Close and a failed Open
    ''' remove from it, and IsOpen tests membership.
    ''' </summary>
    Private Shared deviceHandles As ArrayList

    Private devHandle As UInteger

    Private readThread As System.Threading.Thread
    Private circBuffer As Byte()

    Private isOpened As Boolean = False

    ''' <summary>
    ''' Last error </summary>
    Private lastError As FT_STATUS = FT_STATUS.FT_OTHER_ERROR

    ''' <summary>
    ''' Determines if read thread is running
    ''' </summary>
    Private readThreadRunning As Boolean = False

    '''<summary>
    ''' Points to the next available space in circBuffer to dump data 
    ''' (if NumInBytes is less than circBuffer.size-1)
    ''' </summary>
    Private writePtr As UInteger = 0

    '''<summary>
    ''' Points to the next unread byte in circBuffer
    ''' </summary>
    Private readPtr As UInteger = 0

    ''' <summary>
    ''' Set while a read function is reading from the port
    ''' </summary>
    Private readingSerialPort As Boolean = False

    ''' <summary>
    ''' Set while the read thread is reading from the port
    ''' </summary>
    Private readThreadBusy As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' returns the number of open devices
    ''' </summary>
    Public ReadOnly Property NumOpenDevices() As Integer
        Get
            Return deviceHandles.Count()
        End Get
    End Property

    ''' <summary>
    ''' determines if port is open
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            ' This is true only between a successful Open and Close.
            Return deviceHandles.Contains(devHandle)
        End Get
    End Property

    ''' <summary>
    ''' determines if readThread is running
    ''' </summary>
    Public ReadOnly Property IsReadThreadRunning() As Boolean
        Get
            Return readThreadRunning
        End Get
    End Property

    ''' <summary>
    ''' Gets number of bytes available in receive buffer. Refreshes receive buffer from driver if readthread is not running.
    ''' </summary>
    Public ReadOnly Property NumInBytes() As UInteger
        Get
            If (readThreadRunning = False) Then
                Return Me.GetNumInBytes()
            Else
                If (writePtr <> readPtr) Then
                    If (writePtr > readPtr) Then
                        Return (writePtr - readPtr)
                    Else
                        ' The writer has wrapped past the end. Adding the length before
                        ' subtracting keeps the unsigned value from going below zero. For example,
                        ' with 11 slots, writePtr 2 and readPtr 9, the result is 2 + 11 - 9 = 4.
                        Return (writePtr + CType(circBuffer.GetLength(0), UInteger) - readPtr)
                    End If
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the number of bytes in out buffer
    ''' </summary>
    Public ReadOnly Property NumOutBytes() As UInteger
        Get
            Dim inBytes As UInteger
            Dim outBytes As UInteger
            Dim evStatus As UInteger

            ' GetStatus's result is not checked here. IsError tells whether the count came from a
            ' successful call.
            GetStatus(inBytes, outBytes, evStatus)
            Return outBytes
        End Get
    End Property


#End Region

#Region "Session Management"
    ' single device control functions -----------------------------------------------------------------

    ''' <summary>
    ''' Asks the driver for the number of attached devices and keeps it for DeviceInfo
    ''' </summary>
    Public Shared ReadOnly Property NumDevices() As UInteger
        Get
            Dim count As UInteger() = New UInteger(0) {}
            Dim pinned As GCHandle = GCHandle.Alloc(count, GCHandleType.Pinned)
            Try
                If FT_ListDevices(pinned.AddrOfPinnedObject(), IntPtr.Zero, FT_LIST_NUMBER_ONLY) <> FT_STATUS.FT_OK Then
                    count(0) = 0
                End If
            Finally
                pinned.Free()
            End Try
            numDevs = CShort(count(0))
            Return count(0)
        End Get
    End Property

    ''' <summary>
    ''' Start up and get device info for a device <see>DEVICE_INFO</see>
    ''' </summary>
    ''' <param name="devNum">device number</param>
    ''' <param name="devName">returns device <see>DEVICE_INFO</see> as string</param>
    ''' <param name="devInfo">type of device details to get</param>
    ''' <returns>status of device info request</returns>
    Public Shared Function DeviceInfo(ByVal devNum As UInteger, <System.Runtime.InteropServices.Out()> ByRef devName As String, ByVal devInfo As DEVICE_INFO) As FT_STATUS
        If (numDevs = 0) Then
            Throw New Exception(My.Resources.DEVICE_NOT_FOUND)
        End If

        If (devNum > numDevs) Then
            Throw New Exception(My.Resources.OFFENDING_DEVICE_NUMBER)
        End If

        Dim status As FT_STATUS = FT_STATUS.FT_OTHER_ERROR
        ' This is the 64-byte buffer that the driver fills with a null-terminated string.
        Dim byteArray As Byte() = New Byte(63) {}
        devName = ""

        ' The array is pinned so the garbage collector cannot move it while native code holds its
        ' address. Finally frees the pin even when the P/Invoke call throws.
        Dim pinned As GCHandle = GCHandle.Alloc(byteArray, GCHandleType.Pinned)
        Try
            Dim devID As IntPtr = pinned.AddrOfPinnedObject()
            If (devInfo = DEVICE_INFO.DESCRIPTION) Then
                ' Combined with FT_LIST_BY_INDEX, pvArg1 carries the device index itself rather
                ' than an address.
                status = FT_ListDevices(New IntPtr(devNum), devID, FT_OPEN_BY_DESCRIPTION Or FT_LIST_BY_INDEX)
            ElseIf (devInfo = DEVICE_INFO.SERIAL_NUMBER) Then
                status = FT_ListDevices(New IntPtr(devNum), devID, FT_OPEN_BY_SERIAL_NUMBER Or FT_LIST_BY_INDEX)

            End If
            ' convert byte array into ASCII string
            Dim strEnc As New System.Text.ASCIIEncoding()
            devName = strEnc.GetString(byteArray, 0, byteArray.Length())

            'remove the null character(s) used to terminate strings
            Dim nullPos As Integer = devName.IndexOf(My.Resources.NULL_CHAR, 0)
            devName = strEnc.GetString(byteArray, 0, nullPos)
            devName = devName.TrimEnd()
        Finally
            pinned.Free()
        End Try
        Return status
    End Function

    ''' <summary>
    '''  Open a device for access with the specified device information description or serial number member of <seealso>DEVICE_INFO</seealso>
    ''' </summary>
    ''' <param name="devDetails">use device description or serial number</param>
    ''' <param name="devInfo">device description or serial number</param>
    ''' <returns>bool result of opening device</returns>
    Public Function Open(ByVal devDetails As String, ByVal devInfo As DEVICE_INFO) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure
        isOpened = False
        ' UInteger.MaxValue marks "no handle". Open treats a returned handle equal to it as a
        ' failure, and Close resets to it.
        devHandle = UInteger.MaxValue ' -1

        If (devDetails.Length() = 0) Then
            Throw New Exception(My.Resources.NO_ID)
        End If

        Dim strEnc As New System.Text.ASCIIEncoding()
        ' FT_OpenEx reads a C string, so a null terminator is appended. Characters outside ASCII
        ' become "?" and then will not match a device string.
        Dim byteArray As Byte() = strEnc.GetBytes(devDetails & ControlChars.NullChar)

        Dim pinned As GCHandle = GCHandle.Alloc(byteArray, GCHandleType.Pinned)
        Try
            Dim devID As IntPtr = pinned.AddrOfPinnedObject()
            If (devInfo = DEVICE_INFO.DESCRIPTION) Then
                Me.lastError = FT_OpenEx(devID, FT_OPEN_BY_DESCRIPTION, devHandle)
            ElseIf (devInfo = DEVICE_INFO.SERIAL_NUMBER) Then
                Me.lastError = FT_OpenEx(devID, FT_OPEN_BY_SERIAL_NUMBER, devHandle)
            End If
        Finally
            pinned.Free()
        End Try

        ' Success needs both an OK status and a handle other than the marker value.
        isOpened = (Me.lastError = FT_STATUS.FT_OK AndAlso (devHandle <> UInteger.MaxValue))

        If isOpened Then

            ' The handle has to be in deviceHandles before the calls below. SetBaudRate, PurgeIO
            ' and SetTimeouts throw when IsOpen is false, and IsOpen checks this list.
            deviceHandles.Add(devHandle)

            ' Defaults after opening are 9600 baud, both queues purged, and 3000 ms read and write
            ' timeouts. And, unlike AndAlso, runs all three calls even after one fails, so
            ' lastError holds the status of the last call made.
            isOpened = Me.SetBaudRate(BAUD_RATE.FT_BAUD_9600)
            isOpened = isOpened And Me.PurgeIO(PURGE.PURGE_BOTH)
            isOpened = isOpened And Me.SetTimeouts(3000, 3000)
        End If

        ' This undoes a partial open. ArrayList.Remove does nothing when the handle was never
        ' added, so this path also covers an FT_OpenEx failure.
        If Not isOpened Then ' bail on any error and undo the things that succeeded
            FT_Close(devHandle)
            deviceHandles.Remove(devHandle)
            devHandle = UInteger.MaxValue
        End If

        Return isOpened

    End Function

    ''' <summary>
    '''  Close the open device
    ''' </summary>
    ''' <returns>if closing device was successful</returns>
    Public Function Close() As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        ' The read thread is stopped before FT_Close, so it is not polling a handle that is being
        ' closed.
        Me.SetReadThread(False, 0)

        lastError = FT_Close(devHandle)
        deviceHandles.Remove(devHandle)
        devHandle = UInteger.MaxValue
        Return lastError = FT_STATUS.FT_OK
    End Function

    ''' <summary>
    ''' Returns FT232 API error as string
    ''' </summary>
    ''' <returns>string value of last error thrown by driver</returns>
    Public Function GetLastResult() As String
        Return lastError.ToString()
    End Function

#End Region

#Region "Configure"

#Region "BAUD / PURGE / TIMEOUT"


    ''' <summary>
    '''  Set the baud rate (allows if the port is open)
    ''' </summary>
    ''' <param name="baudRate">desired baud rate</param>
    ''' <returns>if setting the baud rate was successful</returns>
    Public Function SetBaudRate(ByVal baudRate As BAUD_RATE) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure
        If Not Me.IsOpen() Then
            Throw New Exception(My.Resources.NO_PORT)
        End If
        ' Each BAUD_RATE value is the bit rate itself and is passed through unchanged.
        lastError = FT_SetBaudRate(devHandle, CType(baudRate, UInteger))
        Return lastError = FT_STATUS.FT_OK
    End Function

    ''' <summary>
    '''  Clear the input/output buffers
    ''' </summary>
    ''' <param name="purgeType">determines to clear TX buffer, RX buffer or both</param>
    ''' <returns>if clearing the buffer(s) was successful</returns>
    Public Function PurgeIO(ByVal purgeType As PURGE) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure


        If Not Me.IsOpen() Then
            Throw New Exception(My.Resources.NO_PURGE)
        End If

        Select Case purgeType
            Case PURGE.PURGE_BOTH
                ' The driver mask uses 1 for RX, 2 for TX and 3 for both. The PURGE enum values
                ' are not mask bits, so each case is mapped here. Any other value leaves
                ' FT_OTHER_ERROR and returns False.
                lastError = FT_Purge(devHandle, 3)
            Case PURGE.PURGE_RX
                lastError = FT_Purge(devHandle, 1)
            Case PURGE.PURGE_TX
                lastError = FT_Purge(devHandle, 2)
        End Select

        Return lastError = FT_STATUS.FT_OK
    End Function

    ''' <summary>
    ''' Set the Rx/Tx time outs in milliseconds
    ''' </summary>
    ''' <param name="readTimeoutMS">desired read time out</param>
    ''' <param name="writeTimeoutMS">desired write time out</param>
    ''' <returns>if setting the time outs was successful</returns>
    Public Function SetTimeouts(ByVal readTimeoutMS As UInteger, ByVal writeTimeoutMS As UInteger) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        If Not Me.IsOpen() Then
            Throw New Exception(My.Resources.NO_TIME_OUT)
        End If

        lastError = FT_SetTimeouts(devHandle, readTimeoutMS, writeTimeoutMS)
        Return lastError = FT_STATUS.FT_OK
    End Function

#End Region

#Region "HANDSHAKE"

    ''' <summary>
    ''' Control the DTR line
    ''' </summary>
    ''' <param name="setDTR">TRUE = SET DTR, FALSE = CLEAR DTR</param>
    ''' <returns>if setting the DTR line was successful</returns>
    Public Function ConfigDTR(ByVal setDTR As Boolean) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        If Not Me.IsOpen() Then
            Throw New Exception(My.Resources.NO_CONFIG_DTR)
        End If
        If setDTR = True Then
            lastError = FT_SetDtr(devHandle)
        Else
            lastError = FT_ClrDtr(devHandle)

        End If
        Return lastError = FT_STATUS.FT_OK
    End Function

    ''' <summary>
    ''' Control the RTS line
    ''' </summary>
    ''' <param name="setRTS">TRUE = SET RTS, FALSE = CLEAR RTS</param>
    ''' <returns>if setting the RTS line was successful</returns>
    Public Function ConfigRTS(ByVal setRTS As Boolean) As Boolean

        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        If Not Me.IsOpen() Then
            Throw New Exception(My.Resources.NO_CONFIG_RTS)
        End If
        If setRTS = True Then
            lastError = FT_SetRts(devHandle)
        Else
            lastError = FT_ClrRts(devHandle)
        End If
        Return lastError = FT_STATUS.FT_OK

    End Function

#End Region

    ' power control: for external supply with enable on RTS and DTR
    ''' <summary>
    ''' turn RS232 power on or off for an external supply controlled by the RTS and DTR lines
    ''' </summary>
    ''' <param name="on"> True=Power ON  False=Power OFF </param>
    ''' <returns>if RS232 power to the external supply was successfully turned on or off</returns>
    Public Function RS232Power(ByVal [on] As Boolean) As Boolean
        If Not Me.IsOpen() Then
            Throw New Exception(My.Resources.NO_POWER)
        End If
        Dim retval As Boolean = False

        ' Power on sets RTS and clears DTR, and power off does the reverse. And runs both calls,
        ' so lastError ends up with the DTR call's status.
        If ([on] = True) Then
            retval = Me.ConfigRTS(True)
            retval = retval And Me.ConfigDTR(False)
        Else
            retval = Me.ConfigRTS(False)
            retval = retval And Me.ConfigDTR(True)
        End If

        Return retval
    End Function

#End Region

#Region "Status"
    ' comms status -----------------------------------------------------------------------------------
    ''' <summary>
    ''' Get layer status
    ''' </summary>
    ''' <param name="bytesInRxQueue">number of bytes to be read</param>
    ''' <param name="bytesInTxQueue">number of bytes to be output</param>
    ''' <param name="eventStatus">event status</param>
    ''' <returns>if status get was successful</returns>
    Public Function GetStatus(ByRef bytesInRxQueue As UInteger, ByRef bytesInTxQueue As UInteger, ByRef eventStatus As UInteger) As Boolean

        ' init counts and statuses to trivial values
        bytesInRxQueue = 0
        bytesInTxQueue = 0
        eventStatus = 0

        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure
        lastError = FT_GetStatus(devHandle, bytesInRxQueue, bytesInTxQueue, eventStatus)
        Return lastError = FT_STATUS.FT_OK

    End Function

    ''' <summary>
    ''' Determine whether the last function resulted in any error
    ''' </summary>
    ''' <returns>if the last function resulted in any error</returns>
    Public Function IsError() As Boolean
        Return Not lastError = FT_STATUS.FT_OK
    End Function

    ''' <summary>
    ''' Get INQUIRY of the number of bytes pending input (from the pipe)
    ''' </summary>
    ''' <returns>the number of bytes pending input</returns>
    Private Function GetNumInBytes() As UInteger
        Dim inBytes As UInteger
        Dim outBytes As UInteger
        Dim evStatus As UInteger

        GetStatus(inBytes, outBytes, evStatus)
        Return inBytes
    End Function


#End Region

#Region "Character I/O"
    '''<summary>
    ''' Reset the selected device
    '''</summary>
    ''' <returns>if device was successfully reset </returns>
    Public Function ResetDevice() As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure
        lastError = FT_ResetDevice(devHandle)
        Return lastError = FT_STATUS.FT_OK

    End Function


    ''' <summary>
    ''' Write the string passed in, terminating it if specified
    ''' </summary>
    ''' <param name="str">The string to write</param>
    ''' <param name="terminateString">True to append a NULL character</param>
    ''' <returns>if write was successful</returns>
    Public Function WriteString(ByVal str As String, ByVal terminateString As Boolean) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        ' maybe terminate
        If terminateString Then
            ' A null character anywhere in the string, not only at the end, stops the terminator
            ' from being appended.
            If (str.IndexOf(Chr(0)) = -1) Then ' string not already terminated so do it
                str += My.Resources.TERMINATOR
            End If
        End If

        ' convert string to bytes and write them
        Dim strEnc As New System.Text.ASCIIEncoding()
        Dim byteArray As Byte() = strEnc.GetBytes(str)
        Dim Length As UInteger = CType(byteArray.Length, UInteger)
        Dim numWritten As UInteger
        Dim pinned As GCHandle = GCHandle.Alloc(byteArray, GCHandleType.Pinned)
        Try
            Dim pBytes As IntPtr = pinned.AddrOfPinnedObject()
            lastError = FT_Write(devHandle, pBytes, Length, numWritten)
        Finally
            pinned.Free()
        End Try
        ' A short write returns False even though lastError is FT_OK.
        Return lastError = FT_STATUS.FT_OK AndAlso numWritten = Length

    End Function

    ''' <summary>
    ''' Write the byte array passed in
    ''' </summary>
    ''' <param name="bytes">byte array to write</param>
    ''' <returns>True if TX succeeded</returns>
    Public Function WriteBytes(ByVal bytes As Byte()) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        Dim numWritten As UInteger = Nothing
        Dim Length As UInteger = CType(bytes.Length, UInteger)
        Dim pinned As GCHandle = GCHandle.Alloc(bytes, GCHandleType.Pinned)
        Try
            Dim pBytes As IntPtr = pinned.AddrOfPinnedObject()
            lastError = FT_Write(devHandle, pBytes, Length, numWritten)
        Finally
            pinned.Free()
        End Try

        Return lastError = FT_STATUS.FT_OK AndAlso numWritten = Length
    End Function

    ''' <summary>
    ''' Write the byte array passed in
    ''' </summary>
    ''' <param name="bytes">byte array to write</param>
    ''' <param name="length">number of bytes to write</param>
    ''' <returns>True if TX succeeded</returns>
    Public Function WriteBytes(ByVal bytes As Byte(), ByVal length As Integer) As Boolean
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure

        Dim numWritten As UInteger = Nothing
        Dim Length_ As UInteger = CType(length, UInteger)

        Dim pinned As GCHandle = GCHandle.Alloc(bytes, GCHandleType.Pinned)
        Try
            Dim pBytes As IntPtr = pinned.AddrOfPinnedObject()
            lastError = FT_Write(devHandle, pBytes, Length_, numWritten)
        Finally
            pinned.Free()
        End Try

        Return lastError = FT_STATUS.FT_OK AndAlso numWritten = Length_
    End Function

    ''' <summary>
    ''' Read a string directly from port 
    ''' </summary>
    ''' <param name="str">string read from port</param>
    ''' <returns>True = read OK, False=timeout or error</returns>
    ''' <remarks>If a read was failed, the port may have data left in the receive buffer,
    ''' it is suggested that the buffer be cleared in this case.</remarks>
    Public Function ReadString(<System.Runtime.InteropServices.Out()> ByRef str As String) As Boolean

        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure
        str = "" 'set default return value to be the empty string
        readingSerialPort = True

        ' This waits for the read thread to finish its current pass before reading circBuffer or
        ' readPtr.
        While readThreadBusy = True
            Thread.Sleep(100)

        End While

        ' With the thread running, this counts bytes in circBuffer. Otherwise it asks the driver
        ' for its receive queue count.
        Dim numAvailInBytes As UInteger = Me.NumInBytes() 'load input buffer if necessary and determine number of bytes available for input from the buffer
        ' With nothing available this returns at once with an empty string and does not wait for
        ' the read timeout.
        If (numAvailInBytes = 0) Then
            readingSerialPort = False
            Return False 'must equal 0, so get out NOW
        End If

        If readThreadRunning = True Then
            ' Only the bytes counted above are taken. readPtr wraps modulo the buffer length, so
            ' with 11 slots, index 10 is followed by 0.
            For i As Integer = 0 To CInt(numAvailInBytes) - 1


                ' ChrW maps each byte 0 to 255 directly to U+0000 to U+00FF. The ASCIIEncoding
                ' path below instead turns bytes above 127 into "?", so the two paths differ for
                ' non-ASCII data.
                str = str & ChrW(circBuffer(CInt(readPtr)))
                readPtr = (readPtr + 1UI) Mod CUInt(circBuffer.GetLength(0))
            Next
            lastError = FT_STATUS.FT_OK

        Else
            Dim dataArray As Byte() = New Byte(CInt(numAvailInBytes) - 1) {}
            Dim numRead As UInteger
            Dim pinned As GCHandle = GCHandle.Alloc(dataArray, GCHandleType.Pinned)
            Try
                Dim pBytes As IntPtr = pinned.AddrOfPinnedObject()
                lastError = FT_Read(devHandle, pBytes, numAvailInBytes, numRead)
            Finally
                pinned.Free()
            End Try
            Dim strEnc As New System.Text.ASCIIEncoding()
            str = strEnc.GetString(dataArray, 0, dataArray.Length())
        End If
        readingSerialPort = False
        Return lastError = FT_STATUS.FT_OK

    End Function

    ''' <summary>
    ''' READ BYTES DIRECTLY FROM PORT AND RETURN IMMEDIATELY [TO AVOID HANGS]
    ''' </summary>
    ''' <param name="bytes">array filled to number of bytes read</param>
    ''' <returns>CNT number of bytes read, 0 if nothing read</returns>
    Public Function ReadBytes(ByRef bytes As Byte()) As UInteger
        Dim bytesRead As UInteger = 0
        Me.lastError = FT_STATUS.FT_OTHER_ERROR ' prep for failure
        readingSerialPort = True

        While readThreadBusy = True
            Thread.Sleep(100)

        End While

        Dim actual As UInteger = Me.NumInBytes() 'load input buffer if necessary and determine number of bytes available for input from the buffer
        ' The count is capped at the caller's array length. Any extra bytes stay queued for the
        ' next call.
        actual = Math.Min(actual, CType(bytes.Length, UInteger))
        If (actual = 0) Then
            readingSerialPort = False
            Return bytesRead ' must equal 0, so get out NOW
        End If

        If readThreadRunning = True Then
            For i As Integer = 0 To CInt(actual) - 1

                bytes(i) = circBuffer(CInt(readPtr))
                readPtr = (readPtr + 1UI) Mod CUInt(circBuffer.GetLength(0))

            Next
            bytesRead = actual

            lastError = FT_STATUS.FT_OK

        Else


            Dim dataArray As Byte() = New Byte(CInt(actual) - 1) {}
            Dim pinned As GCHandle = GCHandle.Alloc(dataArray, GCHandleType.Pinned)
            Try
                Dim pBytes As IntPtr = pinned.AddrOfPinnedObject()
                lastError = FT_Read(devHandle, pBytes, actual, bytesRead)
            Finally
                pinned.Free()
            End Try
            For i As Integer = 0 To CInt(actual) - 1

                bytes(i) = dataArray(i)
            Next

        End If
        readingSerialPort = False

        If lastError = FT_STATUS.FT_OK Then
            Return bytesRead
        End If

        ' Nothing for a UInteger is 0, so a failed read returns the same value as no data. Use
        ' IsError to tell the two apart.
        Return Nothing
    End Function
#End Region

#Region "ReadThread"
    ' spawn/kill a thread that will automatically fill the circular buffer with new bytes and
    ' notify listeners when bytes become available and when the receive buffer has overflowed

    ''' <summary>
    ''' Start or stop the read thread
    ''' </summary>
    ''' <param name="run">to start (TRUE) or stop (FALSE) the thread</param>
    ''' <param name="circularBufferSize">size in bytes of the circular buffer for receiving</param>
    ''' <returns>if the thread was started/stopped successfully</returns>
    Public Function SetReadThread(ByVal run As Boolean, ByVal circularBufferSize As UInteger) As Boolean
        If (run = False) Then
            ' Stopping a thread that is not running returns False without side effects. Close and
            ' Finalize rely on this when they call it unconditionally.
            If (readThreadRunning = False) Then
                Return False ' failure
            End If

            ' cause the thread to stop
            readThreadRunning = False
            ' readThreadRunning is cleared first so the loop ends at its next check. Interrupt
            ' wakes the thread from Thread.Sleep with ThreadInterruptedException, so Join does not
            ' wait out the sleep.
            readThread.Interrupt()
            readThread.Join()
            Return True
        Else
            ' A second start returns False and leaves the current buffer and pointers untouched.
            If (readThreadRunning = True) Then
                Return False
            End If

            ' create the thread and make the circular buffer
            writePtr = 0 'equal read pointer, implies empty
            readPtr = 0
            ' New Byte(n) allocates n + 1 slots. Equal pointers mean empty, so the ring holds at
            ' most length - 1 bytes, which is exactly circularBufferSize. For example, a size of
            ' 10 gives 11 slots and 10 usable bytes. A size of 0 gives one slot, so every received
            ' byte counts as overflow.
            circBuffer = New Byte(CInt(circularBufferSize)) {}
            readThreadRunning = True
            readThread = New Thread(AddressOf ReadThreadFunc)
            readThread.IsBackground = True
            readThread.Start()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Read thread function
    ''' </summary>
    Private Sub ReadThreadFunc()

        Dim uNewNumBytes As UInteger = 0
        Dim numRxed As UInteger = 0
        Dim bufOvfl As Boolean

        Try
            While readThreadRunning = True
                numRxed = 0
                bufOvfl = False
                ' The 50 ms poll means up to about 50 ms can pass between data arriving at the
                ' driver and the events firing.
                Thread.Sleep(50)
                ' This pairs with readingSerialPort in ReadString and ReadBytes. Each side raises
                ' its own flag and then waits for the other side's flag to drop before it touches
                ' the port, circBuffer or the pointers. This thread lowers its flag while it
                ' waits, so a read function that is waiting too goes first.
                readThreadBusy = True
                While readingSerialPort = True
                    readThreadBusy = False
                    Thread.Sleep(10)
                    readThreadBusy = True
                End While
                ' GetNumInBytes, through GetStatus, and the FT_Read below both set lastError from
                ' this thread. IsError and GetLastResult on the caller's side can therefore report
                ' this thread's result.
                uNewNumBytes = Me.GetNumInBytes()

                ' now fill the buffer if appropriate
                If uNewNumBytes <> 0 Then
                    Dim dataArray As Byte() = New Byte(CInt(uNewNumBytes) - 1) {}
                    Dim pinned As GCHandle = GCHandle.Alloc(dataArray, GCHandleType.Pinned)
                    Try
                        Dim pBytes As IntPtr = pinned.AddrOfPinnedObject()
                        lastError = FT_Read(devHandle, pBytes, uNewNumBytes, numRxed)
                        'copy into circ buf one byte at a time for now
                        For ix As Integer = 0 To CInt(numRxed) - 1
                            circBuffer(CInt(writePtr)) = dataArray(ix)
                            Dim tmpwptr As UInteger = writePtr
                            writePtr = (writePtr + 1UI) Mod CUInt(circBuffer.GetLength(0))
                            ' indicate oflow
                            If (writePtr = readPtr) Then
                                writePtr = tmpwptr
                                bufOvfl = True
                                Exit For
                            End If
                        Next
                    Finally
                        pinned.Free()
                    End Try

                End If
                'now determine whether to fire event(s)
                readThreadBusy = False
                'overflow
                If bufOvfl = True Then
                    ' Events are raised on the read thread, not the caller's thread.
                    ' readThreadBusy is already cleared here, so handlers can call ReadBytes or
                    ' ReadString without waiting on this thread.
                    RaiseEvent adviseBytesOverflow(Me)

                End If
                If (numRxed > 0) Then
                    ' numRxed is the count read from the driver in this pass. After an overflow it
                    ' includes bytes that were not stored in circBuffer.
                    RaiseEvent adviseBytesAvailable(Me, numRxed)

                End If

            End While

        Catch ex As ThreadInterruptedException

            ' SetReadThread's Interrupt arrives here. Clearing the flag keeps ReadString and
            ' ReadBytes from waiting on a thread that has already exited.
            readThreadBusy = False
        End Try

    End Sub


#End Region

#Region "PCB Development Specific Code"

    ''' <summary>
    ''' Set the data characteristics of port
    ''' </summary>
    ''' <param name="wordLength">The word length</param>
    ''' <param name="stopBits">The stop bit setting</param>
    ''' <param name="parity">The parity setting</param>
    ''' <returns>True if able to set the data characteristics</returns>
    Public Function SetDataCharacteristics(ByVal wordLength As WORD_LENGTH, ByVal stopBits As STOP_BITS, ByVal parity As PARITY) As Boolean
        ' Unlike the configuration calls above, this does not check IsOpen. On a closed instance
        ' devHandle is UInteger.MaxValue, and lastError holds whatever the driver returns for it.
        lastError = FT_SetDataCharacteristics(devHandle, CType(wordLength, Byte), CType(stopBits, Byte), CType(parity, Byte))
        Return lastError = FT_STATUS.FT_OK

    End Function

    ''' <summary>
    ''' Set the flow control
    ''' </summary>
    ''' <param name="flowcontrol">The flowcontrol desired</param>
    ''' <param name="Xon">The XON character if XON/XOFF used</param>
    ''' <param name="Xoff">The XOFF character if XON/XOFF used</param>
    ''' <returns>True if able to set flow control</returns>
    Public Function SetFlowControl(ByVal flowcontrol As FLOWCONTROL, ByVal Xon As Char, ByVal Xoff As Char) As Boolean
        ' Only the low byte of each character reaches the device. For example, U+0111 is sent as
        ' &H11.
        lastError = FT_SetFlowControl(devHandle, CType(flowcontrol, UShort), CByte(AscW(Xon) And &HFF), CByte(AscW(Xoff) And &HFF))
        Return lastError = FT_STATUS.FT_OK
    End Function


    ''' <summary>
    ''' Setup the USB settings.
    ''' </summary>
    ''' <param name="InTransferSize">The expected maximum size that will come IN from device to PC for a packet</param>
    ''' <param name="OutTransferSize">The expected maximum size that will go OUT to the device from PC as a packet</param>
    ''' <returns>True if able to set the parameters</returns>
    Public Function SetUSBParameters(ByVal InTransferSize As UInteger, ByVal OutTransferSize As UInteger) As Boolean
        lastError = FT_SetUSBParameters(devHandle, InTransferSize, OutTransferSize)
        Return lastError = FT_STATUS.FT_OK
    End Function

    ''' <summary>
    ''' Setup the USB latency timer.
    ''' </summary>
    ''' <param name="LatencyTimer">The Latency Timer in milliseconds.</param>
    ''' <returns>True if able to set the timer</returns>
    Public Function SetLatencyTimer(ByVal LatencyTimer As Integer) As Boolean
        ' Only the low 8 bits are sent, so a value of 300 becomes 44.
        lastError = FT_SetLatencyTimer(devHandle, CByte(LatencyTimer And &HFF))
        Return lastError = FT_STATUS.FT_OK
    End Function


    ''' <summary>
    ''' Determine whether the CTS (clear to send) signal is set or cleared
    ''' </summary>
    ''' <returns>True if CTS, else False.</returns>
    Public Function GetCTS() As Boolean
        Dim modemStatus As UInteger = 0
        lastError = FT_GetModemStatus(devHandle, modemStatus)
        ' The status from FT_GetModemStatus is not checked here, so a failed query reads as CTS
        ' clear. Check IsError afterwards.
        Return (modemStatus And &H10) <> 0 ' (CTS is on bit 4)
    End Function


#End Region

End Class
