''' <summary>
''' Wraps a NativeIO handle to a USB device and adds length-framed reads, timed polling and two
''' queue ioctls, passing the traffic to DeviceLog. ReadPacket reads a 4-byte big-endian length with
''' ReadBytes, then reads that many bytes. ReadBytes calls Read repeatedly until the count is met or
''' nothing more arrives. WaitForData and EmptyReceiveBuffer both poll GetQueueSize. The timeout
''' properties are read on each call, so changing them affects later operations. Dispose releases
''' the handle and sets m_niDevice to Nothing.
''' </summary>
Friend Class ExcellaUsbComm
    Implements IDisposable

    Private Const IOCTL_CLEARRECEIVEQUEUE As UInt32 = 2237440
    Private Const IOCTL_GETQUEUESIZE As UInt32 = 2237444

    Private m_niDevice As NativeIO
    Private m_blnDisposed As Boolean
    Public Property WriteTimeout As Integer = 2000
    Public Property ReadTimeout As Integer = 2000

    Public Sub New(ByVal strDeviceName As String)
        m_niDevice = New NativeIO(strDeviceName, True)
    End Sub

    ''' <summary>
    ''' Each call waits 80 ms before reading, so every chunk in a ReadBytes loop costs that delay.
    ''' The returned array can be shorter than intSize, and callers use its length.
    ''' </summary>
    Public Function Read(ByVal intSize As UInt32) As Byte()
        Dim abytResult() As Byte

        System.Threading.Thread.Sleep(80)
        abytResult = m_niDevice.Read(intSize, ReadTimeout)
        DeviceLog.LogReceive(abytResult)
        Return abytResult
    End Function

    ''' <summary>
    ''' Unlike the other overload, this one has no delay and takes the timeout from the caller.
    ''' EmptyReceiveBuffer passes 100 ms.
    ''' </summary>
    Public Function Read(ByVal intSize As UInt32, ByVal intTimeout As UInt32) As Byte()
        Dim abytResult() As Byte

        abytResult = m_niDevice.Read(intSize, intTimeout)
        DeviceLog.LogReceive(abytResult)
        Return abytResult
    End Function

    ''' <summary>
    ''' With blnLog set to False the payload is still written but not passed to DeviceLog.
    ''' </summary>
    Public Sub Write(ByVal abytData As Byte(), Optional ByVal blnLog As Boolean = True)
        If blnLog Then DeviceLog.LogWrite(abytData)
        m_niDevice.Write(abytData, WriteTimeout)
    End Sub

    ''' <summary>
    ''' The result is allocated at full size up front and chunks are copied in at the running
    ''' offset. A size of 0 gives an empty array after one Read(0) call.
    ''' </summary>
    Public Function ReadBytes(ByVal intSize As UInt32) As Byte()
        Dim abytResult(0 To CInt(intSize) - 1) As Byte
        Dim abytChunk() As Byte
        Dim intOffset As Integer
        Dim swTimeout As New Stopwatch

        swTimeout.Start()

        Do
            ' Asks only for the bytes still missing.
            abytChunk = Read(intSize)

            Array.Copy(abytChunk, 0, abytResult, intOffset, abytChunk.Length)
            intOffset += abytChunk.Length
            intSize -= abytChunk.Length

            ' The timeout is checked only when a chunk comes back empty, and it is measured from
            ' the start of the whole read. A read that keeps receiving bytes can therefore run
            ' past ReadTimeout, while a stall throws once the total time exceeds it.
            If abytChunk.Length = 0 Then
                If swTimeout.Elapsed.TotalMilliseconds > ReadTimeout Then Throw New TimeoutException("Timed out reading from device")
            End If
        Loop While intSize > 0

        Return abytResult
    End Function

    Public Function ReadPacket() As Byte()
        Dim intSize As Integer
        Dim abytHeader() As Byte

        abytHeader = ReadBytes(4)
        If abytHeader Is Nothing Then Return Nothing
        ' Big-endian length: the header 00 00 01 02 gives 0x0102, which is 258 bytes of body.
        intSize = CInt(abytHeader(3)) Or CInt(abytHeader(2)) << 8 Or CInt(abytHeader(1)) << 16 Or CInt(abytHeader(0)) << 24

        Return ReadBytes(intSize)
    End Function

    ''' <summary>
    ''' Polls the queue size every 15 ms without reading anything. It returns the first positive
    ''' size and throws TimeoutException once ReadTimeout milliseconds pass with the queue empty.
    ''' </summary>
    Public Function WaitForData() As Integer
        Dim swTimeout As New Stopwatch
        Dim intResult As Integer

        swTimeout.Start()

        Do
            intResult = GetQueueSize()

            If intResult > 0 Then
                Return intResult
            ElseIf swTimeout.Elapsed.TotalMilliseconds > ReadTimeout Then
                Throw New TimeoutException("Timeout waiting for data from device.")
            End If

            System.Threading.Thread.Sleep(15)
        Loop
    End Function

    ''' <summary>
    ''' Drains only the bytes reported when it is called. Each read waits up to 100 ms, the whole
    ''' drain stops after 500 ms, and data arriving later stays queued.
    ''' </summary>
    Public Sub EmptyReceiveBuffer()
        Dim swTimeout As Stopwatch
        Dim abytChunk() As Byte
        Dim intAvailable As UInt32

        swTimeout = New Stopwatch

        intAvailable = GetQueueSize()
        If intAvailable > 0 Then
            swTimeout.Start()

            Do
                abytChunk = Read(intAvailable, 100)
                intAvailable -= abytChunk.Length
                If intAvailable <= 0 Then Exit Do
            Loop Until swTimeout.Elapsed.TotalMilliseconds >= 500
        End If
    End Sub

    Public Function GetQueueSize() As UInt32
        ' The ioctl returns 4 bytes, which BitConverter reads in machine byte order. The ioctl
        ' uses WriteTimeout as its timeout.
        Return BitConverter.ToUInt32(m_niDevice.Ioctl(IOCTL_GETQUEUESIZE, Nothing, 4, WriteTimeout), 0)
    End Function

    Public Sub ClearReceiveQueue()
        ' The clear is logged before the ioctl is issued.
        DeviceLog.LogIoctl("Clear receive queue")
        m_niDevice.Ioctl(IOCTL_CLEARRECEIVEQUEUE, Nothing, 0, WriteTimeout)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag and the Nothing check together mean a second Dispose call does nothing.
        If Not m_blnDisposed AndAlso Not m_niDevice Is Nothing Then
            m_niDevice.Dispose()
            m_niDevice = Nothing
        End If
        m_blnDisposed = True
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(disposing:=True)
    End Sub

End Class
