' A STAND-IN, NO PART OF THE PRODUCT: a simulated cheque scanner for running the wedge and VeldaNo
' without the device. This class is the whole device; modMain gives it its two ways in (HTTP and
' the USB stand-in's local socket). Documents are files dropped into a folder:
'   NAME.chq  a cheque in the autofeeder; its first line is the MICR code line as the reader gives
'             it (U on-us, T transit, / amount, - dash, ? a character it could not read)
'   NAME.msr  a magnetic card swipe; lines 1 to 3 are tracks 1 to 3 (an empty line: no track)
'   NAME.id   an ID card in the ID feeder; its text is not read
' A scan takes the first waiting file (by name) that its DocFeed accepts and deletes it.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports System.Xml.Linq

Public Class SimulatedScanner
    ''' <summary>
    ''' How long a scan waits for a document before it answers "no document".
    ''' </summary>
    Private Const NO_DOCUMENT_WAIT_MS As Integer = 500
    ''' <summary>
    ''' Bitmaps go out padded with zero bytes to a whole number of these blocks, as the device's bulk
    ''' transfers do (VeldaNo cuts them to the size in their header); ImageSize and the SHA-1 are
    ''' those of the file itself.
    ''' </summary>
    Private Const TRANSFER_BLOCK As Integer = 512

    Private ReadOnly m_strDropFolder As String
    Private ReadOnly m_strSerial As String
    Private ReadOnly m_strMachineType As String
    Private ReadOnly m_blnMagStripe As Boolean
    Private ReadOnly m_blnIDScan As Boolean
    Private ReadOnly m_blnColor As Boolean
    Private ReadOnly m_dtStarted As Date = Now
    Private ReadOnly m_objLock As New Object

    Private m_blnExpressEnabled As Boolean
    Private m_intScanNumber As Integer
    Private m_intChecksRead, m_intDocsRead, m_intCardsRead, m_intCardsScanned, m_intFrontInk, m_intBackInk As Integer
    ''' <summary>
    ''' Images of the latest two scans by URL, so an express push never removes the image before it.
    ''' </summary>
    Private m_dicImages As New Dictionary(Of String, Byte())
    Private m_dicPreviousImages As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' Set when an express scan left a cheque in the autofeeder: the request to repeat and the URL
    ''' of the image whose download makes the device scan the next cheque.
    ''' </summary>
    Private m_xeExpressRequest As XElement
    Private m_strExpressTrigger As String
    Private m_abytPushed As Byte()

    Public Sub New(ByVal strDropFolder As String, ByVal strSerial As String, ByVal strMachineType As String, ByVal blnMagStripe As Boolean, ByVal blnIDScan As Boolean, ByVal blnColor As Boolean)
        m_strDropFolder = strDropFolder
        m_strSerial = strSerial
        m_strMachineType = strMachineType
        m_blnMagStripe = blnMagStripe
        m_blnIDScan = blnIDScan
        m_blnColor = blnColor
        Directory.CreateDirectory(strDropFolder)
    End Sub

    ''' <summary>
    ''' The device's single entry point: one command (its URI, e.g.
    ''' "/excella?DeviceInformation=DeviceStatus", or an image URL) and the body sent with it (the
    ''' DeviceScan XML), giving the reply, or Nothing when the command has none (DeviceReset). An
    ''' unknown image URL throws KeyNotFoundException.
    ''' </summary>
    Public Function Handle(ByVal strCommandUri As String, ByVal abytBody As Byte()) As Byte()
        SyncLock m_objLock
            If Not strCommandUri.StartsWith("/excella?") Then Return DownloadImage(strCommandUri)
            Dim strQuery As String = strCommandUri.Substring("/excella?".Length)
            Select Case strQuery
                Case "DeviceInformation=DeviceCapabilities" : Return Reply(Capabilities())
                Case "DeviceInformation=DeviceStatus" : Return Reply(Status())
                Case "DeviceInformation=DeviceUsage" : Return Reply(Usage())
                Case "DeviceScan" : Return Scan(abytBody)
                Case "DeviceScanResult"
                    ' Over HTTP the client fetches here what the device pushes over USB.
                    If m_abytPushed IsNot Nothing Then Return TakePushed()
                    Return Reply(CommandStatus(1, "No result", ""), Status())
                Case "DeviceCommand=config&expressenabled=0", "DeviceCommand=config&expressenabled=1"
                    m_blnExpressEnabled = strQuery.EndsWith("1")
                    Return Reply(CommandStatus(0, "OK", ""))
                Case "DeviceReset"
                    m_xeExpressRequest = Nothing
                    m_abytPushed = Nothing
                    m_dicImages.Clear()
                    m_dicPreviousImages.Clear()
                    Return Nothing
            End Select
            Return Reply(ErrorStatus("Unknown command: " & strQuery))
        End SyncLock
    End Function

    ''' <summary>
    ''' The scan result the device produced on its own after an express image download, once;
    ''' Nothing when there is none.
    ''' </summary>
    Public Function TakePushed() As Byte()
        SyncLock m_objLock
            Dim abytPushed As Byte() = m_abytPushed
            m_abytPushed = Nothing
            Return abytPushed
        End SyncLock
    End Function

    Private Function DownloadImage(ByVal strUrl As String) As Byte()
        Dim abytImage As Byte() = Nothing
        If Not m_dicImages.TryGetValue(strUrl, abytImage) Then abytImage = m_dicPreviousImages(strUrl)
        If strUrl = m_strExpressTrigger Then
            ' Express: the device feeds the next cheque from the autofeeder with the same settings.
            m_strExpressTrigger = Nothing
            m_abytPushed = Scan(m_xeExpressRequest, "AUTOFEED")
        End If
        If Not strUrl.EndsWith(".bmp") Then Return abytImage
        Dim abytPadded(CInt(Math.Ceiling(abytImage.Length / TRANSFER_BLOCK)) * TRANSFER_BLOCK - 1) As Byte
        Array.Copy(abytImage, abytPadded, abytImage.Length)
        Return abytPadded
    End Function

    Private Function Scan(ByVal abytBody As Byte()) As Byte()
        Dim xeRequest As XElement
        Try
            xeRequest = XElement.Parse(Encoding.ASCII.GetString(abytBody).Trim)
        Catch ex As Exception
            Return Reply(ErrorStatus("DeviceScan: " & ex.Message))
        End Try
        Dim strFeed As String = xeRequest.<ProcessOptions>.<DocFeed>.Value
        If strFeed = "ALL" AndAlso m_strMachineType.ToUpper = "EXCELLA" Then Return Reply(CommandStatus(2, "DocFeed ALL not supported", ""), Status())
        Dim intTimeout As Integer = If(xeRequest.<ProcessOptions>.<DocFeedTimeout>.Value Is Nothing, NO_DOCUMENT_WAIT_MS, CInt(xeRequest.<ProcessOptions>.<DocFeedTimeout>.Value))
        ' With nothing waiting the answer comes soon: the poller asks again.
        Dim swWait As Stopwatch = Stopwatch.StartNew
        Do While NextDocument(strFeed) Is Nothing AndAlso swWait.ElapsedMilliseconds < Math.Min(intTimeout, NO_DOCUMENT_WAIT_MS)
            Threading.Monitor.Wait(m_objLock, 50)
        Loop
        Dim abytReply As Byte() = Scan(xeRequest, strFeed)
        ' The result that a download pushes is dropped when the host scans again instead.
        m_abytPushed = Nothing
        Return abytReply
    End Function

    Private Function Scan(ByVal xeRequest As XElement, ByVal strFeed As String) As Byte()
        Dim strFile As String = NextDocument(strFeed)
        If strFile Is Nothing Then Return Reply(CommandStatus(1, "No document", ""), Status())
        Dim astrLines As String() = File.ReadAllLines(strFile)
        m_intScanNumber += 1
        m_dicPreviousImages = m_dicImages
        m_dicImages = New Dictionary(Of String, Byte())

        Dim xeProcess As XElement = xeRequest.<ProcessOptions>.FirstOrDefault
        Dim blnMetric As Boolean = xeRequest.<Application>.<DocUnits>.Value = "METRIC"
        Dim strType As String, dblWidth As Double, dblHeight As Double
        Dim strMicr As String = String.Empty
        Dim xeMsr As XElement = Nothing
        Select Case Path.GetExtension(strFile).ToLower
            Case ".chq"
                strType = "CHECK" : dblWidth = 6.0 : dblHeight = 2.75
                m_intChecksRead += 1
                If xeProcess.<ReadMICR>.Value <> "NO" AndAlso astrLines.Length > 0 Then strMicr = astrLines(0).Trim
                Dim strEndorse As String = xeProcess.<Endorse>.Value
                If strEndorse = "FRONT" OrElse strEndorse = "BOTH" Then m_intFrontInk += 1
                If strEndorse = "BACK" OrElse strEndorse = "BOTH" OrElse strEndorse = "YES" Then m_intBackInk += 1
            Case ".msr"
                strType = "MSR"
                m_intCardsRead += 1
                Dim astrTracks(2) As String
                For i As Integer = 0 To 2
                    astrTracks(i) = If(i < astrLines.Length, astrLines(i).Trim, String.Empty)
                Next
                xeMsr = <MSRInfo>
                            <Number><%= If(astrTracks(0).StartsWith("%B"), "ISO", "NONE") %></Number>
                            <TrackData1><%= astrTracks(0) %></TrackData1>
                            <TrackData2><%= astrTracks(1) %></TrackData2>
                            <TrackData3><%= astrTracks(2) %></TrackData3>
                            <TrackStatus1><%= If(astrTracks(0) = "", "NONE", "OK") %></TrackStatus1>
                            <TrackStatus2><%= If(astrTracks(1) = "", "NONE", "OK") %></TrackStatus2>
                            <TrackStatus3><%= If(astrTracks(2) = "", "NONE", "OK") %></TrackStatus3>
                        </MSRInfo>
            Case Else
                strType = "IDCARD" : dblWidth = 3.375 : dblHeight = 2.125
                m_intCardsScanned += 1
        End Select
        m_intDocsRead += 1

        ' One image per image asked for, except for a swipe, which has none.
        Dim xeImages As XElement = <ImagesInfo><Number>0</Number></ImagesInfo>
        Dim xeOptions As XElement = xeRequest.<ImageOptions>.FirstOrDefault
        If strType <> "MSR" AndAlso xeOptions IsNot Nothing Then
            Dim intCount As Integer = CInt(xeOptions.<Number>.Value)
            xeImages.<Number>.Value = CStr(intCount)
            For i As Integer = 1 To intCount
                Dim strFileType As String = xeOptions.Element("FileType" & i).Value
                Dim abytImage As Byte() = MakeImage(dblWidth, dblHeight, xeOptions.Element("ImageColor" & i).Value, xeOptions.Element("Resolution" & i).Value, _
                                                    xeOptions.Element("Compression" & i).Value, strFileType, xeOptions)
                Dim strUrl As String = "/image/" & m_intScanNumber & "/" & i & "." & strFileType.ToLower
                m_dicImages(strUrl) = abytImage
                Using sha As New Security.Cryptography.SHA1Managed
                    xeImages.Add(New XElement("ImageSHA1Key" & i, BitConverter.ToString(sha.ComputeHash(abytImage)).Replace("-", "")))
                End Using
                xeImages.Add(New XElement("ImageSize" & i, abytImage.Length), New XElement("ImageURL" & i, strUrl))
            Next
        End If

        File.Delete(strFile)

        ' Express: with another cheque in the autofeeder, downloading the first image feeds it.
        m_strExpressTrigger = Nothing
        If m_blnExpressEnabled AndAlso strType = "CHECK" AndAlso CInt(xeImages.<Number>.Value) > 0 AndAlso NextDocument("AUTOFEED") IsNot Nothing Then
            m_xeExpressRequest = xeRequest
            m_strExpressTrigger = xeImages.<ImageURL1>.Value
        End If

        Dim dblUnit As Double = If(blnMetric, 254, 100)
        Dim xeDoc As XElement = <DocInfo>
                                    <DocUnits><%= If(blnMetric, "METRIC", "ENGLISH") %></DocUnits>
                                    <DocWidth><%= CInt(dblWidth * dblUnit) %></DocWidth>
                                    <DocHeight><%= CInt(dblHeight * dblUnit) %></DocHeight>
                                    <MICRFont><%= If(xeProcess.<ReadMICR>.Value = "CMC7", "CMC7", "E13B") %></MICRFont>
                                    <MICRRaw><%= strMicr %></MICRRaw>
                                </DocInfo>
        Return Reply(CommandStatus(0, "OK", strType), xeDoc, xeImages, xeMsr, Status())
    End Function

    ''' <summary>
    ''' The first waiting document, by file name, that the DocFeed takes: a cheque for MANUAL and
    ''' AUTOFEED, a card swipe for MSR, an ID card for ID, any of them for ALL.
    ''' </summary>
    Private Function NextDocument(ByVal strFeed As String) As String
        Dim lstFiles As New List(Of String)(Directory.GetFiles(m_strDropFolder))
        lstFiles.Sort(StringComparer.Ordinal)
        For Each strFile As String In lstFiles
            Select Case Path.GetExtension(strFile).ToLower
                Case ".chq" : If strFeed = "MANUAL" OrElse strFeed = "AUTOFEED" OrElse strFeed = "ALL" Then Return strFile
                Case ".msr" : If m_blnMagStripe AndAlso (strFeed = "MSR" OrElse strFeed = "ALL") Then Return strFile
                Case ".id" : If m_blnIDScan AndAlso (strFeed = "ID" OrElse strFeed = "ALL") Then Return strFile
            End Select
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A blank (white) image of the document's size at the asked resolution, in the asked colour
    ''' and file type.
    ''' </summary>
    Private Shared Function MakeImage(ByVal dblWidth As Double, ByVal dblHeight As Double, ByVal strColor As String, ByVal strResolution As String, ByVal strCompression As String, ByVal strFileType As String, ByVal xeOptions As XElement) As Byte()
        Dim intDpi As Integer = CInt(strResolution.Split("X"c)(0))
        ' Mono's GDI+ writes TIFFs in 24 bit colour only, so a black and white one is written here.
        If strFileType = "TIF" AndAlso strColor = "BW" Then Return MakeBilevelTiff(CInt(dblWidth * intDpi), CInt(dblHeight * intDpi), intDpi, strCompression = "GROUP4")
        Dim pfFormat As PixelFormat = PixelFormat.Format24bppRgb
        If strFileType = "BMP" AndAlso strColor = "BW" Then pfFormat = PixelFormat.Format1bppIndexed
        If strFileType = "BMP" AndAlso strColor = "GRAY8" Then pfFormat = PixelFormat.Format8bppIndexed
        Using bmp As New Bitmap(CInt(dblWidth * intDpi), CInt(dblHeight * intDpi), pfFormat)
            bmp.SetResolution(intDpi, intDpi)
            If pfFormat = PixelFormat.Format8bppIndexed Then
                Dim cpPalette As ColorPalette = bmp.Palette
                For i As Integer = 0 To 255
                    cpPalette.Entries(i) = Color.FromArgb(i, i, i)
                Next
                bmp.Palette = cpPalette
            End If
            ' White is the last palette entry for indexed formats, and all bits set for 24 bit.
            Dim bdData As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, pfFormat)
            Dim abytWhite(bdData.Stride * bmp.Height - 1) As Byte
            For i As Integer = 0 To abytWhite.Length - 1
                abytWhite(i) = 255
            Next
            Runtime.InteropServices.Marshal.Copy(abytWhite, 0, bdData.Scan0, abytWhite.Length)
            bmp.UnlockBits(bdData)

            Using ms As New MemoryStream
                Select Case strFileType
                    Case "BMP" : bmp.Save(ms, ImageFormat.Bmp)
                    Case "JPG"
                        Dim epParams As New EncoderParameters(1)
                        epParams.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, CLng(If(strColor = "COL24", xeOptions.<JPEGQC>.Value, xeOptions.<JPEGQG>.Value)))
                        bmp.Save(ms, Codec(ImageFormat.Jpeg), epParams)
                    Case Else : bmp.Save(ms, ImageFormat.Tiff)
                End Select
                Return ms.ToArray
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A blank one-strip black and white TIFF (white is zero). Under Group 4 each blank row repeats
    ''' the blank row above, which is the one-bit code "1", and two EOL codes end the data;
    ''' uncompressed rows are all zero bytes.
    ''' </summary>
    Private Shared Function MakeBilevelTiff(ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal intDpi As Integer, ByVal blnGroup4 As Boolean) As Byte()
        Dim abytData As Byte()
        If blnGroup4 Then
            abytData = New Byte((intHeight + 24 + 7) \ 8 - 1) {}
            For Each intBit As Integer In Enumerable.Range(0, intHeight).Concat({intHeight + 11, intHeight + 23})
                abytData(intBit \ 8) = abytData(intBit \ 8) Or CByte(128 >> (intBit Mod 8))
            Next
        Else
            abytData = New Byte((intWidth + 7) \ 8 * intHeight - 1) {}
        End If
        ' Tag, type (3 short, 4 long, 5 rational) and value; the IFD's 12 entries end at offset 158,
        ' followed by the two resolutions and the data at 174.
        Dim aintEntries As Integer(,) = {{256, 4, intWidth}, {257, 4, intHeight}, {258, 3, 1}, {259, 3, If(blnGroup4, 4, 1)}, {262, 3, 0}, {273, 4, 174}, _
                                         {277, 3, 1}, {278, 4, intHeight}, {279, 4, abytData.Length}, {282, 5, 158}, {283, 5, 166}, {296, 3, 2}}
        Using ms As New MemoryStream, bwWriter As New BinaryWriter(ms)
            bwWriter.Write(New Byte() {73, 73, 42, 0, 8, 0, 0, 0, 12, 0})
            For i As Integer = 0 To 11
                bwWriter.Write(CUShort(aintEntries(i, 0)))
                bwWriter.Write(CUShort(aintEntries(i, 1)))
                bwWriter.Write(1)
                If aintEntries(i, 1) = 3 Then bwWriter.Write(CUInt(aintEntries(i, 2) And &HFFFF)) Else bwWriter.Write(aintEntries(i, 2))
            Next
            bwWriter.Write(0)
            bwWriter.Write(New Integer() {intDpi, 1, intDpi, 1}.SelectMany(Function(intValue) BitConverter.GetBytes(intValue)).ToArray)
            bwWriter.Write(abytData)
            bwWriter.Flush()
            Return ms.ToArray
        End Using
    End Function

    Private Shared Function Codec(ByVal ifFormat As ImageFormat) As ImageCodecInfo
        Return Array.Find(ImageCodecInfo.GetImageEncoders, Function(ici) ici.FormatID = ifFormat.Guid)
    End Function

    Private Function Capabilities() As XElement
        Return <DeviceCapabilities>
                   <MachineType><%= m_strMachineType %></MachineType>
                   <UnitSerialNumber><%= m_strSerial %></UnitSerialNumber>
                   <Firmware>Stand-in 1.0</Firmware>
                   <USBDriver>Stand-in 1.0</USBDriver>
                   <PID>1</PID>
                   <MICR>T</MICR>
                   <AutoFeed>T</AutoFeed>
                   <ExpressCapable>T</ExpressCapable>
                   <Image>BOTH</Image>
                   <Color><%= If(m_blnColor, "BOTH", "NONE") %></Color>
                   <Endorse><%= If(m_strMachineType.ToUpper = "EXCELLA", "BACK", "BOTH") %></Endorse>
                   <Stamp>NONE</Stamp>
                   <MagStripe><%= If(m_blnMagStripe, "T", "F") %></MagStripe>
                   <MagnePrint>F</MagnePrint>
                   <IDScan><%= If(m_blnIDScan, "T", "F") %></IDScan>
               </DeviceCapabilities>
    End Function

    Private Function Status() As XElement
        Dim blnCheque As Boolean = NextDocument("AUTOFEED") IsNot Nothing
        Dim blnIDCard As Boolean = NextDocument("ID") IsNot Nothing
        Return <DeviceStatus>
                   <State>ONLINE</State>
                   <ManualFeeder>EMPTY</ManualFeeder>
                   <AutoFeeder><%= If(blnCheque, "DOCPRESENT", "EMPTY") %></AutoFeeder>
                   <IDFeeder><%= If(Not m_blnIDScan, "NOTSUP", If(blnIDCard, "DOCPRESENT", "EMPTY")) %></IDFeeder>
                   <Lamp1>OK</Lamp1>
                   <Lamp2>OK</Lamp2>
                   <Ink>OK</Ink>
                   <FrontInk>OK</FrontInk>
                   <Path>OK</Path>
                   <Printer>PRESENT</Printer>
                   <FrontPrinter><%= If(m_strMachineType.ToUpper = "EXCELLA", "NONE", "PRESENT") %></FrontPrinter>
                   <RTCBattery>OK</RTCBattery>
                   <ScanCalibStatus>FACTORY</ScanCalibStatus>
                   <SnsrCalibStatus>FACTORY</SnsrCalibStatus>
                   <AccessGuide>LATCHED</AccessGuide>
                   <ExpressEnabled><%= If(m_blnExpressEnabled, "T", "F") %></ExpressEnabled>
                   <USBSpeed>HI</USBSpeed>
                   <RawSensors><%= If(blnCheque, 2, 0) Or If(blnIDCard, 4, 0) %></RawSensors>
               </DeviceStatus>
    End Function

    Private Function Usage() As XElement
        Dim intHours As Integer = CInt(Math.Floor((Now - m_dtStarted).TotalHours))
        Return <DeviceUsage>
                   <ChecksRead><%= m_intChecksRead %></ChecksRead>
                   <DocsRead><%= m_intDocsRead %></DocsRead>
                   <CardsRead><%= m_intCardsRead %></CardsRead>
                   <CardsScanned><%= m_intCardsScanned %></CardsScanned>
                   <HoursOn><%= intHours %></HoursOn>
                   <HoursOp><%= intHours %></HoursOp>
                   <InkUsed><%= m_intBackInk %></InkUsed>
                   <FrontInkUsed><%= m_intFrontInk %></FrontInkUsed>
               </DeviceUsage>
    End Function

    Private Shared Function CommandStatus(ByVal intCode As Integer, ByVal strMessage As String, ByVal strResponseType As String) As XElement
        Return <CommandStatus>
                   <ReturnCode><%= intCode %></ReturnCode>
                   <ReturnMsg><%= strMessage %></ReturnMsg>
                   <ResponseType><%= strResponseType %></ResponseType>
                   <KVErrCnt>0</KVErrCnt>
               </CommandStatus>
    End Function

    ''' <summary>
    ''' A refused command: return code 3 and one numbered error pair naming the fault.
    ''' </summary>
    Private Shared Function ErrorStatus(ByVal strError As String) As XElement
        Dim xeStatus As XElement = CommandStatus(3, "Bad command", "")
        xeStatus.<KVErrCnt>.Value = "1"
        xeStatus.Add(<KVErrCode1>1</KVErrCode1>, <KVErrVal1><%= strError %></KVErrVal1>)
        Return xeStatus
    End Function

    Private Shared Function Reply(ByVal ParamArray axeSections As XElement()) As Byte()
        Dim xdReply As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XElement("Response", axeSections))
        Return Encoding.ASCII.GetBytes(xdReply.Declaration.ToString & xdReply.ToString(SaveOptions.DisableFormatting))
    End Function
End Class
