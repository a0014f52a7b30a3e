Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' FTDI232Driver on the FTD2XX stand-in. Its units answer "F" with the firmware version (120 as
''' 4 bytes), "H" with the hardware version (100), "R" with 153 bytes and anything else with NAK.
''' </summary>
Public Class FTDI232DriverTests
    Implements IDisposable

    ''' <summary>
    ''' NAK is the single byte a unit sends back for a command it does not recognise.
    ''' WritesReachTheUnit gets it after WriteString("F", True), so the True flag changes what the
    ''' unit receives compared with a bare "F".
    ''' </summary>
    Private Const NAK As Byte = &H15
    ''' <summary>
    ''' xUnit builds a new class instance for every test, so each test starts with its own closed
    ''' driver, and Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly port As New FTDI232Driver()

    Public Sub Dispose() Implements IDisposable.Dispose
        port.Close()
        ' FTD2XX_DEVICES is process-wide and sets how many units are listed. Clearing it after
        ' each test keeps one test's device count from reaching the next, and the assembly
        ' attribute turns off parallel tests for the same reason.
        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", Nothing)
    End Sub

    ''' <summary>
    ''' Tests that leave FTD2XX_DEVICES unset can still open FT000001, so at least one unit is
    ''' listed by default.
    ''' </summary>
    Private Sub OpenFirst()
        Assert.True(port.Open("FT000001", FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER))
    End Sub

    ''' <summary>
    ''' Reads exactly size bytes and asserts that ReadBytes reported that many. For example,
    ''' Answer(4) after "F" yields 120,0,0,0, which BitConverter.ToInt32 turns into 120.
    ''' </summary>
    Private Function Answer(ByVal size As Integer) As Byte()
        Dim bytes As Byte() = New Byte(size - 1) {}
        Assert.Equal(CUInt(size), port.ReadBytes(bytes))
        Return bytes
    End Function

    ''' <summary>
    ''' The two-second bound makes a missing event fail the test instead of hanging it.
    ''' </summary>
    Private Shared Function WaitFor(ByVal signal As ManualResetEvent) As Boolean
        Return signal.WaitOne(2000)
    End Function

#Region "Device listing"

    <Fact>
    Public Sub ListsTheDevicesByIndex()
        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", "3")
        Dim name As String = Nothing

        Assert.Equal(3UI, FTDI232Driver.NumDevices)
        ' Indexes are zero-based while names count from 1. With three units, index 1 is "F6100 USB
        ' 2" and index 2 has serial FT000003.
        Assert.Equal(FTDI232Driver.FT_STATUS.FT_OK, FTDI232Driver.DeviceInfo(1, name, FTDI232Driver.DEVICE_INFO.DESCRIPTION))
        Assert.Equal("F6100 USB 2", name)
        FTDI232Driver.DeviceInfo(2, name, FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER)
        Assert.Equal("FT000003", name)
    End Sub

    <Fact>
    Public Sub DeviceInfoRejectsAMissingDevice()
        Dim name As String = Nothing

        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", "0")
        Assert.Equal(0UI, FTDI232Driver.NumDevices)
        ' DeviceInfo throws a plain Exception rather than returning a status. With no units the
        ' message is "No FTDI device found". With one unit, index 2 gives "Device number is out of
        ' range".
        Assert.Equal("No FTDI device found", Assert.Throws(Of Exception)(Function() FTDI232Driver.DeviceInfo(0, name, FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER)).Message)

        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", "1")
        Assert.Equal(1UI, FTDI232Driver.NumDevices)
        Assert.Equal("Device number is out of range", Assert.Throws(Of Exception)(Function() FTDI232Driver.DeviceInfo(2, name, FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER)).Message)
    End Sub

#End Region

#Region "Session"

    <Theory>
    <InlineData("F6100 USB 1", FTDI232Driver.DEVICE_INFO.DESCRIPTION)>
    <InlineData("FT000001", FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER)>
    Public Sub OpensAndCloses(ByVal name As String, ByVal info As FTDI232Driver.DEVICE_INFO)
        ' NumOpenDevices counts across all driver instances, as EachInstanceKeepsItsOwnDeviceOpen
        ' shows with two. The test therefore compares against the count taken before opening.
        Dim opened As Integer = port.NumOpenDevices

        Assert.True(port.Open(name, info))
        Assert.True(port.IsOpen)
        Assert.False(port.IsError)
        Assert.Equal(opened + 1, port.NumOpenDevices)

        Assert.True(port.Close())
        Assert.False(port.IsOpen)
        Assert.Equal(opened, port.NumOpenDevices)
    End Sub

    <Fact>
    Public Sub OpenOfAnUnknownNameFailsAndLeavesNoHandle()
        Dim opened As Integer = port.NumOpenDevices

        ' An unknown serial makes Open return False and record FT_DEVICE_NOT_FOUND. An empty name
        ' throws instead.
        Assert.False(port.Open("FT999999", FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER))
        Assert.False(port.IsOpen)
        Assert.Equal("FT_DEVICE_NOT_FOUND", port.GetLastResult())
        Assert.Equal(opened, port.NumOpenDevices)
        Assert.Throws(Of Exception)(Function() port.Open("", FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER))
    End Sub

    <Fact>
    Public Sub EachInstanceKeepsItsOwnDeviceOpen()
        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", "2")
        OpenFirst()
        Dim other As New FTDI232Driver()
        Assert.True(other.Open("FT000002", FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER))

        Assert.True(port.IsOpen)
        Assert.Equal(2, port.NumOpenDevices)
        other.Close()

        ' A driver made and dropped on another thread is collected and finalized here. Its
        ' finalization must leave this test's open device untouched.
        Dim dropped As New Thread(Sub() GC.KeepAlive(New FTDI232Driver()))
        dropped.Start()
        dropped.Join()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Assert.True(port.IsOpen)
    End Sub

#End Region

#Region "Line settings"

    <Fact>
    Public Sub SetsTheLineOnAnOpenPort()
        OpenFirst()

        ' Once the port is open, every line setting, the latency timer and ResetDevice are
        ' expected to return True.
        Assert.True(port.SetBaudRate(FTDI232Driver.BAUD_RATE.FT_BAUD_115200))
        Assert.True(port.SetDataCharacteristics(FTDI232Driver.WORD_LENGTH.FT_BITS_7, FTDI232Driver.STOP_BITS.FT_STOP_BITS_2, FTDI232Driver.PARITY.FT_PARITY_EVEN))
        Assert.True(port.SetFlowControl(FTDI232Driver.FLOWCONTROL.FT_FLOW_XON_XOFF, ChrW(17), ChrW(19)))
        Assert.True(port.SetTimeouts(500, 500))
        Assert.True(port.SetUSBParameters(4096, 4096))
        Assert.True(port.SetLatencyTimer(2))
        Assert.True(port.ResetDevice())
    End Sub

    <Theory>
    <InlineData(FTDI232Driver.PURGE.PURGE_RX, 0)>
    <InlineData(FTDI232Driver.PURGE.PURGE_TX, 4)>
    <InlineData(FTDI232Driver.PURGE.PURGE_BOTH, 0)>
    Public Sub PurgeEmptiesTheQueuesItNames(ByVal purge As FTDI232Driver.PURGE, ByVal left As Integer)
        OpenFirst()
        ' "F" queues a 4-byte answer in the receive queue. PURGE_RX and PURGE_BOTH drop it,
        ' leaving 0. PURGE_TX leaves all 4, because the command has already left the transmit
        ' side.
        port.WriteString("F", False)

        Assert.True(port.PurgeIO(purge))
        Assert.Equal(CUInt(left), port.NumInBytes)
    End Sub

    <Fact>
    Public Sub ClosedPortRefusesSettings()
        ' A closed port fails in two styles. These calls throw, while SetLatencyTimer returns
        ' False, sets IsError and records FT_INVALID_HANDLE.
        Assert.Throws(Of Exception)(Function() port.SetBaudRate(FTDI232Driver.BAUD_RATE.FT_BAUD_9600))
        Assert.Throws(Of Exception)(Function() port.PurgeIO(FTDI232Driver.PURGE.PURGE_BOTH))
        Assert.Throws(Of Exception)(Function() port.SetTimeouts(100, 100))
        Assert.Throws(Of Exception)(Function() port.ConfigDTR(True))
        Assert.Throws(Of Exception)(Function() port.ConfigRTS(True))
        Assert.Throws(Of Exception)(Function() port.RS232Power(True))

        Assert.False(port.SetLatencyTimer(2))
        Assert.True(port.IsError)
        Assert.Equal("FT_INVALID_HANDLE", port.GetLastResult())
    End Sub

#End Region

#Region "Handshake lines"

    <Fact>
    Public Sub CTSFollowsRTS()
        OpenFirst()

        ' CTS reads back whatever RTS was last set to. RS232Power drives CTS the same way, so each
        ' call is followed by a matching GetCTS check.
        Assert.True(port.ConfigDTR(True))
        Assert.True(port.ConfigRTS(True))
        Assert.True(port.GetCTS())
        Assert.True(port.ConfigRTS(False))
        Assert.False(port.GetCTS())

        Assert.True(port.RS232Power(True))
        Assert.True(port.GetCTS())
        Assert.True(port.RS232Power(False))
        Assert.False(port.GetCTS())
    End Sub

#End Region

#Region "Status, writing and reading"

    <Fact>
    Public Sub StatusCountsTheAnswer()
        OpenFirst()
        Dim rx, tx, events As UInteger

        Assert.True(port.WriteBytes(New Byte() {AscW("F"c)}))
        Assert.True(port.GetStatus(rx, tx, events))
        ' Right after "F" is written, the 4-byte answer is waiting (rx 4) and nothing is left to
        ' send (tx 0).
        Assert.Equal(New UInteger() {4, 0}, New UInteger() {rx, tx})
        Assert.Equal(4UI, port.NumInBytes)
        Assert.Equal(0UI, port.NumOutBytes)
    End Sub

    <Fact>
    Public Sub WritesReachTheUnit()
        OpenFirst()

        Assert.True(port.WriteString("F", False))
        Assert.Equal(120, BitConverter.ToInt32(Answer(4), 0))
        Assert.True(port.WriteString("F", True))
        Assert.Equal(New Byte() {NAK}, Answer(1))
        ' The count argument of 1 sends only "H", so the answer is the hardware version 100, not
        ' the firmware version.
        Assert.True(port.WriteBytes(New Byte() {AscW("H"c), AscW("F"c)}, 1))
        Assert.Equal(100, BitConverter.ToInt32(Answer(4), 0))
    End Sub

    <Fact>
    Public Sub ReadsTakeWhatIsQueued()
        OpenFirst()
        Dim text As String = Nothing

        port.WriteString("F", False)
        ' ReadString takes every queued byte as a character: 120, then three zeros. A second call
        ' on the empty queue returns False.
        Assert.True(port.ReadString(text))
        Assert.Equal(ChrW(120) & New String(ChrW(0), 3), text)
        Assert.False(port.ReadString(text))

        port.WriteString("F", False)
        ' Reading 2 of the 4 answer bytes leaves the other 2 queued, which NumInBytes then
        ' reports.
        Assert.Equal(New Byte() {120, 0}, Answer(2))
        Assert.Equal(2UI, port.NumInBytes)
    End Sub

#End Region

#Region "Read thread"

    <Fact>
    Public Sub ReadThreadFillsTheRing()
        OpenFirst()
        Dim available As New ManualResetEvent(False)
        Dim count As UInteger
        ' The handler records the byte count it is given and releases the wait.
        AddHandler port.adviseBytesAvailable, Sub(sender, numBytes)
                                                  count = numBytes
                                                  available.Set()
                                              End Sub
        Dim text As String = Nothing

        Assert.True(port.SetReadThread(True, 200))
        ' Starting a read thread that is already running returns False. Stopping one that has
        ' already stopped also returns False, as checked at the end of this test.
        Assert.False(port.SetReadThread(True, 200))
        Assert.True(port.IsReadThreadRunning)

        port.WriteString("F", False)
        Assert.True(WaitFor(available))
        Assert.Equal(4UI, count)
        ' While the thread runs, NumInBytes and the reads work on its ring. Answer(2) takes 120,0,
        ' and ReadString gets the two remaining zeros.
        Assert.Equal(4UI, port.NumInBytes)
        Assert.Equal(New Byte() {120, 0}, Answer(2))
        Assert.True(port.ReadString(text))
        Assert.Equal(New String(ChrW(0), 2), text)

        ' Polls ReadBytes on the empty ring for one second. Join(5000) succeeds only if each of
        ' those reads returns instead of blocking.
        Dim reader As New Thread(Sub()
                                     Dim until As Date = Now.AddSeconds(1)
                                     While Now < until
                                         port.ReadBytes(New Byte(0) {})
                                     End While
                                 End Sub)
        reader.Start()
        Assert.True(reader.Join(5000))

        Assert.True(port.SetReadThread(False, 0))
        Assert.False(port.IsReadThreadRunning)
        Assert.False(port.SetReadThread(False, 0))
    End Sub

    <Fact>
    Public Sub ReadThreadReportsOverflow()
        OpenFirst()
        Dim overflow As New ManualResetEvent(False)
        AddHandler port.adviseBytesOverflow, Sub(sender) overflow.Set()

        ' The second argument caps the ring at 10 bytes. The 153-byte "R" answer therefore raises
        ' adviseBytesOverflow, and only 10 bytes stay queued.
        port.SetReadThread(True, 10)
        port.WriteString("R", False)
        Assert.True(WaitFor(overflow))
        Assert.Equal(10UI, port.NumInBytes)
    End Sub

#End Region

End Class
