Imports System.IO
Imports System.Diagnostics
Imports VeldaNo

''' <summary>
''' The scanner's stand-in with its USB way in, reached through the USB stand-in.
''' </summary>
Public Class UsbScannerFixture
    Inherits ScannerStandIn

    Public Sub New()
        MyBase.New("EXCELLASTX", True)
    End Sub
End Class

''' <summary>
''' UsbDevice as the wedge uses it, through NativeIO, the USB stand-in and the scanner's stand-in.
''' </summary>
Public Class UsbDeviceTests
    Implements IClassFixture(Of UsbScannerFixture)

    ''' <summary>
    ''' Every opened device gets this driver timeout in milliseconds, and the timing tests bound
    ''' their waits by multiples of it, for example 500 to 2000 ms for a command that gets no reply.
    ''' </summary>
    Private Const DRIVER_TIMEOUT As Integer = 500
    Private ReadOnly m_usfScanner As UsbScannerFixture

    Public Sub New(ByVal usfScanner As UsbScannerFixture)
        m_usfScanner = usfScanner
    End Sub

    ''' <summary>
    ''' Opens whichever device enumeration lists first; if none is listed, indexing item 0 throws
    ''' before any device is made. The caller owns the device and disposes it through Using.
    ''' </summary>
    Private Function OpenFirstDevice() As UsbDevice
        Dim d As UsbDevice = CType(Device.CreateUsbDevice(Device.EnumerateUsbDevices()(0)), UsbDevice)
        ' The timeout is set before OpenDevice so that it is already in effect for the calls made
        ' while opening.
        d.DriverTimeout = DRIVER_TIMEOUT
        d.OpenDevice()
        Return d
    End Function

    ''' <summary>
    ''' Writes the MICR line, ended by a line feed, to a .chq file in the drop folder and then runs
    ''' one gray front scan; the bmp test reads back that same MICR text from the result.
    ''' </summary>
    Private Function ScanCheque(ByVal d As Device, ByVal strName As String, ByVal strMicr As String) As ProcessResult
        File.WriteAllText(Path.Combine(m_usfScanner.DropFolder, strName & ".chq"), strMicr & vbLf)
        Return d.ProcessDocument(DocumentProcess.GrayCheckBitmapFront)
    End Function

    <Fact>
    Public Sub OpenReadsSerialAndStatusThroughThePackets()
        ' Opening alone fills DeviceSerial and the status, with no scan made, so the feeder is
        ' expected to be empty.
        Using d As Device = OpenFirstDevice()
            Assert.True(d.IsOpen)
            Assert.Equal(ScannerStandIn.SERIAL, d.DeviceSerial)
            Assert.Equal(FeederState.Empty, d.ReadDeviceStatus().AutoFeeder)
        End Using
    End Sub

    <Fact>
    Public Sub ScanWithNothingWaitingAnswersNonZeroReturnCode()
        Using d As Device = OpenFirstDevice()
            ' No .chq file is written first, so the scan is expected to fail through a nonzero
            ' ReturnCode and not through an exception.
            Assert.NotEqual(0UI, d.ProcessDocument(DocumentProcess.GrayCheckBitmapFront).CommandStatus.ReturnCode)
        End Using
    End Sub

    <Fact>
    Public Sub CommandWithoutReplyTimesOut()
        Using d As Device = OpenFirstDevice()
            Dim swWait As Stopwatch = Stopwatch.StartNew
            Assert.Throws(Of TimeoutException)(Function() d.SendCommand("DeviceReset"))
            Assert.InRange(swWait.ElapsedMilliseconds, DRIVER_TIMEOUT, DRIVER_TIMEOUT * 4)
        End Using
    End Sub

    <Fact>
    Public Sub BmpImageIsTrimmedToItsHeaderSize()
        Using d As Device = OpenFirstDevice()
            Dim prResult As ProcessResult = ScanCheque(d, "bmp", "U123456U T021000021T")
            Assert.Equal("U123456U T021000021T", prResult.DocInfo.MICRRaw)

            ' The downloaded length must equal both the ImageSize in the result and the file size
            ' field that a BMP header keeps at offset 2.
            Dim abytImage As Byte() = d.DownloadImage(0, prResult)
            Assert.Equal(CInt(prResult.ImagesInfo.Images(0).ImageSize), abytImage.Length)
            Assert.Equal(BitConverter.ToInt32(abytImage, 2), abytImage.Length)
        End Using
    End Sub

    <Fact>
    Public Sub ImageDownloadRetriesEachTimeoutThenFails()
        Using d As UsbDevice = OpenFirstDevice()
            Dim prResult As ProcessResult = ScanCheque(d, "retry", "U1U")
            ' Changes the result's image URL, so the download asks for a path other than the
            ' scanned image. With 3 retries of 500 ms each, the failure is expected after 1500 to
            ' 2000 ms.
            prResult.ImagesInfo.Images(0).ImageURL = "/image/none.bmp"
            d.ImageDownloadRetry = 3

            Dim swWait As Stopwatch = Stopwatch.StartNew
            Assert.Throws(Of ExcellaException)(Function() d.DownloadImage(0, prResult))
            Assert.InRange(swWait.ElapsedMilliseconds, 3 * DRIVER_TIMEOUT, 4 * DRIVER_TIMEOUT)
        End Using
    End Sub

    <Fact>
    Public Sub ScanSendsPrintingTextAsUtf8()
        ' DeviceLog is reached through its type, not an instance, so the listener is removed in
        ' Finally; a failing scan then cannot leave it collecting writes from later tests.
        Dim wlLog As New WrittenLog
        DeviceLog.AddListener(wlLog)
        Try
            Using d As Device = OpenFirstDevice()
                Dim dpProcess As DocumentProcess = DocumentProcess.GrayCheckBitmapFront
                ' The umlauts make the check meaningful: the logged bytes are decoded as UTF-8, so
                ' the element matches only if the text was sent in that encoding.
                dpProcess.Printing.Front.Message = "Bezahlt für Müller"
                d.ProcessDocument(dpProcess)
            End Using
        Finally
            DeviceLog.RemoveListener(wlLog)
        End Try
        Assert.Contains("<PrintFrontData>Bezahlt für Müller</PrintFrontData>", Text.Encoding.UTF8.GetString(wlLog.Written.ToArray))
    End Sub

    <Fact>
    Public Sub ExpressImageBringsTheNextChequesResult()
        Using d As Device = OpenFirstDevice()
            ' Express mode is switched on in one session and checked in a fresh one, so the
            ' setting has to outlast the close. Finally switches it off again in another session,
            ' whatever the outcome.
            d.SetExpressMode(True)
        End Using
        Try
            Using d As Device = OpenFirstDevice()
                Assert.True(d.ExpressModeEnabled)
                ' A second cheque is dropped before the first is scanned, and the express download
                ' is expected to carry that second cheque's result.
                File.WriteAllText(Path.Combine(m_usfScanner.DropFolder, "express2.chq"), "U2U" & vbLf)
                Dim prResult As ProcessResult = ScanCheque(d, "express1", "U1U")

                Dim eiImage As ExpressImage = d.DownloadImageExpress(prResult)
                Assert.Equal("U2U", eiImage.ProcessResult.DocInfo.MICRRaw)
            End Using
        Finally
            Using d As Device = OpenFirstDevice()
                d.SetExpressMode(False)
            End Using
        End Try
    End Sub
End Class

''' <summary>
''' Keeps the bytes that the library writes to the device, as DeviceLog hands them on.
''' </summary>
Public Class WrittenLog
    Implements IDeviceLog

    ''' <summary>
    ''' Collects the bytes of every LogWrite call in order; the other callbacks keep nothing.
    ''' </summary>
    Public ReadOnly Written As New List(Of Byte)

    Public Sub LogWrite(ByVal abytData() As Byte) Implements IDeviceLog.LogWrite
        Written.AddRange(abytData)
    End Sub
    Public Sub LogIoctl(ByVal strMessage As String) Implements IDeviceLog.LogIoctl
    End Sub
    Public Sub LogIoctl(ByVal strMessage As String, ByVal abytData() As Byte) Implements IDeviceLog.LogIoctl
    End Sub
    Public Sub LogReceive(ByVal abytData() As Byte) Implements IDeviceLog.LogReceive
    End Sub
    Public Sub LogReceiveTimeout() Implements IDeviceLog.LogReceiveTimeout
    End Sub
    Public Sub LogDebug(ByVal strMessage As String, ByVal strDetails As String) Implements IDeviceLog.LogDebug
    End Sub
End Class
