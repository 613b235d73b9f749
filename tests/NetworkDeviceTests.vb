Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports VeldaNo

''' <summary>
''' Starts the scanner's stand-in (stubs/ScannerStub) on a free local port with an empty drop folder,
''' for the tests of one class, and stops it after them.
''' </summary>
Public Class ScannerStandIn
    Implements IDisposable

    ''' <summary>
    ''' This serial is passed to the process as --serial; OpenReadsCapabilitiesAndStatus expects the
    ''' device to report it back.
    ''' </summary>
    Public Const SERIAL As String = "SN-TEST"
    Public ReadOnly Address As Uri
    ''' <summary>
    ''' The GUID keeps the folder apart from any other ScannerStandIn. Drop writes into it, and
    ''' Dispose deletes it.
    ''' </summary>
    Public ReadOnly DropFolder As String = Path.Combine(Path.GetTempPath, "scanner-drop-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_pStub As Process
    ''' <summary>
    ''' This remembers whether Dispose has to clear EXCELLA_USB_STUB.
    ''' </summary>
    Private ReadOnly m_blnUsb As Boolean

    ''' <summary>
    ''' When xUnit creates this class as an IClassFixture it uses this constructor, which gives an
    ''' EXCELLASTX machine; NetworkDeviceTests relies on that when it asserts ALL mode support.
    ''' </summary>
    Public Sub New()
        Me.New("EXCELLASTX")
    End Sub

    ''' <summary>
    ''' With blnUsb, the stand-in also takes the USB way in on a free port, and the USB stand-in
    ''' (stubs/kernel32) is pointed at it through EXCELLA_USB_STUB.
    ''' </summary>
    Friend Sub New(ByVal strMachine As String, Optional ByVal blnUsb As Boolean = False)
        Address = New Uri("http://127.0.0.1:" & FreePort() & "/")
        Dim strExe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..\..\..\..\stubs\ScannerStub\bin\Debug\net48\ScannerStub.exe".Replace("\"c, Path.DirectorySeparatorChar)))
        m_blnUsb = blnUsb
        Dim intUsbPort As Integer = If(blnUsb, FreePort(), 0)
        ' The process gets its HTTP address, drop folder, serial and machine name, plus the USB
        ' port only when blnUsb is set.
        Dim psiStart As New ProcessStartInfo("mono", """" & strExe & """ --http " & Address.ToString & " --drop """ & DropFolder & """ --serial " & SERIAL & " --machine " & strMachine & If(blnUsb, " --usb-port " & intUsbPort, ""))
        psiStart.UseShellExecute = False
        psiStart.RedirectStandardOutput = True
        Dim mreReady As New Threading.ManualResetEvent(False)
        m_pStub = Process.Start(psiStart)
        ' The handler is attached before BeginOutputReadLine, so the ready line cannot be read
        ' before anything is listening for it.
        AddHandler m_pStub.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing AndAlso e.Data.StartsWith("Scanner stand-in ready") Then mreReady.Set()
        m_pStub.BeginOutputReadLine()
        ' If the ready line does not arrive within 30 seconds, the constructor throws, so tests
        ' never run against a process that is not listening.
        If Not mreReady.WaitOne(30000) Then Throw New TimeoutException("The scanner stand-in did not start.")
        ' The variable is set only after the process reports ready, so it never names a port
        ' nobody serves.
        If blnUsb Then Environment.SetEnvironmentVariable("EXCELLA_USB_STUB", "127.0.0.1:" & intUsbPort)
    End Sub

    Public Shared Function FreePort() As Integer
        ' Binding to port 0 lets the operating system pick an unused loopback port. Stopping the
        ' listener releases that port for the caller.
        Dim tlListener As New TcpListener(IPAddress.Loopback, 0)
        tlListener.Start()
        FreePort = CType(tlListener.LocalEndpoint, IPEndPoint).Port
        tlListener.Stop()
    End Function

    Public Sub Drop(ByVal strName As String, ByVal strText As String)
        File.WriteAllText(Path.Combine(DropFolder, strName), strText)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_blnUsb Then Environment.SetEnvironmentVariable("EXCELLA_USB_STUB", Nothing)
        ' The process is killed and waited for before the folder is deleted, so it no longer
        ' touches the files in it.
        m_pStub.Kill()
        m_pStub.WaitForExit()
        Directory.Delete(DropFolder, True)
    End Sub
End Class

''' <summary>
''' EthernetDevice through the library's public API against the scanner's stand-in, and the reply
''' parsing rules the device classes rest on.
''' </summary>
Public Class NetworkDeviceTests
    Implements IClassFixture(Of ScannerStandIn)

    Private ReadOnly m_sisStub As ScannerStandIn

    Public Sub New(ByVal sisStub As ScannerStandIn)
        m_sisStub = sisStub
    End Sub

    ''' <summary>
    ''' DriverTimeout is set before OpenDevice so that the 5000 bound also covers opening.
    ''' </summary>
    Private Function OpenDevice() As Device
        Dim dDevice As Device = Device.CreateEthernetDevice(m_sisStub.Address)
        dDevice.DriverTimeout = 5000
        dDevice.OpenDevice()
        Return dDevice
    End Function

    <Fact>
    Public Sub OpenReadsCapabilitiesAndStatus()
        Using dDevice As Device = OpenDevice()
            Assert.True(dDevice.IsOpen)
            Assert.Equal(ScannerStandIn.SERIAL, dDevice.DeviceSerial)
            Assert.True(dDevice.DeviceSupportsAllMode)
            Assert.Equal(DeviceState.Online, dDevice.ReadDeviceStatus().State)
        End Using
    End Sub

    <Fact>
    Public Sub ChequeScanAndImageDownload()
        ' The cheque is dropped before the device is opened, so it is already waiting when
        ' ProcessDocument asks for one.
        m_sisStub.Drop("c1.chq", "U000123U T012345T 123456789U /0000012500/")
        Using dDevice As Device = OpenDevice()
            Dim prResult As ProcessResult = dDevice.ProcessDocument(DocumentProcess.GrayCheckBitmapFrontAndBack)
            Assert.Equal(0UI, prResult.CommandStatus.ReturnCode)
            Assert.Equal("CHECK", prResult.CommandStatus.ResponseType)
            Assert.Equal("U000123U T012345T 123456789U /0000012500/", prResult.DocInfo.MICRRaw)
            ' Front and back give two images; Images(1) below is the second entry in the list.
            Assert.Equal(2UI, prResult.ImagesInfo.NumImages)
            ' The device pads bitmaps; the download is cut to the size in the BMP header.
            Dim abytImage As Byte() = dDevice.DownloadImage(1, prResult)
            ' The downloaded bytes must be exactly as long as the ImageSize the reply reports.
            Assert.Equal(CInt(prResult.ImagesInfo.Images(1).ImageSize), abytImage.Length)
            Using sha As New System.Security.Cryptography.SHA1Managed
                ' BitConverter.ToString gives upper-case hex pairs joined by dashes. Removing the
                ' dashes makes the value comparable with the reply's SHAKey.
                Assert.Equal(prResult.ImagesInfo.Images(1).SHAKey, BitConverter.ToString(sha.ComputeHash(abytImage)).Replace("-", ""))
            End Using
            Assert.Equal(1UI, dDevice.ReadDeviceUsage().ChecksRead)
        End Using
    End Sub

    <Fact>
    Public Sub MagStripeScanReadsTracks()
        ' Only tracks 1 and 2 are dropped, so the reply reports no data for track 3.
        m_sisStub.Drop("m1.msr", "%B4111111111111111^DOE/JOHN^2512101?" & vbLf & ";4111111111111111=2512101?" & vbLf)
        Using dDevice As Device = OpenDevice()
            Dim prResult As ProcessResult = dDevice.ProcessDocument(DocumentProcess.MagStripe)
            Assert.Equal("MSR", prResult.CommandStatus.ResponseType)
            Assert.Equal(";4111111111111111=2512101?", prResult.MSRInfo.TrackData2)
            Assert.Equal(TrackStatus.None, prResult.MSRInfo.TrackStatus3)
        End Using
    End Sub

    <Fact>
    Public Sub ExpressModeFeedsTheNextChequeAfterTheImage()
        Using dDevice As Device = OpenDevice()
            ' The setting takes effect after a reset and reopen.
            dDevice.SetExpressMode(True)
            ' Reset, close and reopen run in this order because, as the comment above says, the
            ' setting takes effect only after a reset and a reopen.
            dDevice.ResetDevice()
            dDevice.CloseDevice()
            dDevice.OpenDevice()
            Try
                Assert.True(dDevice.ExpressModeEnabled)
                ' Two cheques are dropped so that, in express mode, the second one is fed while
                ' the first one's image is downloaded.
                m_sisStub.Drop("e1.chq", "U1U")
                m_sisStub.Drop("e2.chq", "U2U")
                Dim dpProcess As DocumentProcess = DocumentProcess.GrayCheckBitmapFront
                dpProcess.Process.DocumentFeed = ProcessDocumentFeed.Autofeed
                Dim eiFirst As ExpressImage = dDevice.DownloadImageExpress(dDevice.ProcessDocument(dpProcess))
                ' The ExpressImage carries the ProcessResult of the next cheque fed, which is why
                ' the MICR read is the second cheque's "U2U".
                Assert.Equal("U2U", eiFirst.ProcessResult.DocInfo.MICRRaw)
                ' With no third cheque, the next express download carries no ProcessResult.
                Assert.Null(dDevice.DownloadImageExpress(eiFirst.ProcessResult).ProcessResult)
            Finally
                ' The Finally turns express mode off and resets the device even when an assert
                ' fails, so the other tests sharing this fixture see normal mode.
                dDevice.SetExpressMode(False)
                dDevice.ResetDevice()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A closed port fails at once; a device that takes the connection but never answers times out.
    ''' </summary>
    <Theory>
    <InlineData(False, GetType(ExcellaException))>
    <InlineData(True, GetType(TimeoutException))>
    Public Sub OpenFailsWhenTheDeviceDoesNotAnswer(ByVal blnListening As Boolean, ByVal tExpected As Type)
        ' Binding to port 0 gets a free port. Without the listener, connecting to it is refused at
        ' once; with it, the connection is queued but nothing ever replies.
        Dim tlSilent As New TcpListener(IPAddress.Loopback, 0)
        tlSilent.Start()
        Dim intPort As Integer = CType(tlSilent.LocalEndpoint, IPEndPoint).Port
        If Not blnListening Then tlSilent.Stop()
        Using dDevice As Device = Device.CreateEthernetDevice(New Uri("http://127.0.0.1:" & intPort & "/"))
            ' The 500 timeout keeps the listening case short; it ends in TimeoutException.
            dDevice.DriverTimeout = 500
            Assert.Throws(tExpected, Sub() dDevice.OpenDevice())
            ' The device must not report itself open after a failed open.
            Assert.False(dDevice.IsOpen)
        End Using
        tlSilent.Stop()
    End Sub

    <Fact>
    Public Sub ScanReplyEntriesAreReadByNameAndNumber()
        Dim xdReply As New XmlDocument
        ' The entries are deliberately out of order. For example, KVErrCode1 comes after
        ' KVErrCode2 in the XML but must still become Errors(0), so the parser has to index by the
        ' numeric suffix, not by position.
        xdReply.LoadXml("<Response><CommandStatus><KVErrCnt>2</KVErrCnt><KVErrCode2>7</KVErrCode2><KVErrVal2>b</KVErrVal2><KVErrCode1>5</KVErrCode1><KVErrVal1>a</KVErrVal1></CommandStatus>" & _
                        "<ImagesInfo><ImageURL2>/2.jpg</ImageURL2><Number>2</Number><ImageSHA1Key1>A1</ImageSHA1Key1><ImageSize1>10</ImageSize1><ImageURL1>/1.bmp</ImageURL1><ImageSHA1Key2>B2</ImageSHA1Key2><ImageSize2>20</ImageSize2></ImagesInfo>" & _
                        "<MSRInfo><Number>ISO</Number></MSRInfo><DeviceStatus><Ink>LOW</Ink><SnsrCalibStatus>ERROR</SnsrCalibStatus></DeviceStatus></Response>")
        Dim prResult As New ProcessResult(xdReply.DocumentElement)
        Assert.Equal(5UI, prResult.CommandStatus.Errors(0).ErrorNo)
        Assert.Equal("b", prResult.CommandStatus.Errors(1).ErrorValue)
        Assert.Equal("/2.jpg", prResult.ImagesInfo.Images(1).ImageURL)
        Assert.Equal(20UI, prResult.ImagesInfo.Images(1).ImageSize)
        Assert.Equal(CardType.ISO, prResult.MSRInfo.CardType)
        ' The reply's Ink element maps to BackInk, and the value "LOW" maps to InkState.Low.
        Assert.Equal(InkState.Low, prResult.DeviceStatus.BackInk)
        Assert.Equal(SensorCalibState.Error, prResult.DeviceStatus.SensorCalibStatus)
    End Sub

    <Theory>
    <InlineData("TRUE", True)>
    <InlineData("True", False)>
    Public Sub TrueFalseIsExactUpperCase(ByVal strValue As String, ByVal blnExpected As Boolean)
        ' Only the exact upper-case "TRUE" gives True; "True" gives False.
        Assert.Equal(blnExpected, VeldaNo.ParseTrueFalse(strValue))
    End Sub
End Class
