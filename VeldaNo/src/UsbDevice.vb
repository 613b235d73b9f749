' Implements the Device operations for an Excella unit reached over USB through ExcellaUsbComm,
' sending "/excella?…" command strings and turning the ASCII or XML replies into ProcessResult,
' DeviceUsage, DeviceCapabilities and DeviceStatus objects. OpenDevice must succeed before any
' other call, since the commands use the m_eucComms it creates. Every exchange goes through a
' DoExcellaData overload, which clears stale input, writes the command, waits for and reads one
' packet, then clears again. The read timeout on m_eucComms is shared state: it normally equals
' the driver timeout, ProcessDocument raises it for the scan, and DownloadImageExpress raises it
' for a following result.
Imports System.Xml
Imports System.Text

Public Class UsbDevice
    Inherits Device

    ''' <summary>
    ''' Milliseconds; used for the comms write timeout and as the normal read timeout.
    ''' </summary>
    Private m_intDriverTimeout As Integer = 1000
    ''' <summary>
    ''' Feed timeout plus driver timeout from the last ProcessDocument call; DownloadImageExpress
    ''' adds 2000 to it when waiting for the next page's result.
    ''' </summary>
    Private m_intDocumentTimeout As Integer = 3000
    Private ReadOnly m_strDeviceFile As String
    ''' <summary>
    ''' Nothing until OpenDevice succeeds and again after CloseDevice or a failed open.
    ''' </summary>
    Private m_eucComms As ExcellaUsbComm

    ''' <summary>
    ''' Total attempts DownloadImage makes when reads time out, not extra retries after the first:
    ''' with 4, the fourth timeout throws.
    ''' </summary>
    Public Property ImageDownloadRetry As Integer = 4

    Friend Sub New(ByVal strDeviceName As String)
        MyBase.New(strDeviceName)
        ' Prefixes the Win32 device namespace so CreateFile opens the device rather than a file of
        ' that name.
        m_strDeviceFile = "\\.\" & strDeviceName
    End Sub

    ''' <summary>
    ''' Stored as Integer, so setting a value above Integer.MaxValue makes CInt throw
    ''' OverflowException. A new value takes effect at the next OpenDevice or ProcessDocument call.
    ''' </summary>
    Public Overrides Property DriverTimeout As UInteger
        Get
            Return CUInt(m_intDriverTimeout)
        End Get
        Set(ByVal value As UInteger)
            m_intDriverTimeout = CInt(value)
        End Set
    End Property

    Public Overrides Sub OpenDevice()
        m_eucComms = New ExcellaUsbComm(m_strDeviceFile)
        m_eucComms.WriteTimeout = m_intDriverTimeout
        m_eucComms.ReadTimeout = m_intDriverTimeout
        ' Both buffers are emptied before DeviceOpened runs, so leftovers from an earlier session
        ' are not read as replies.
        m_eucComms.EmptyReceiveBuffer()
        m_eucComms.ClearReceiveQueue()
        ' If DeviceOpened throws, the device is marked closed and the comms object is disposed and
        ' cleared before the exception is rethrown, leaving the object as if never opened.
        Try
            Me.DeviceOpened()
        Catch
            Me.DeviceClosed()
            m_eucComms.Dispose()
            m_eucComms = Nothing
            Throw
        End Try
    End Sub
    Public Overrides Sub CloseDevice()
        Me.DeviceClosed()
        If m_eucComms IsNot Nothing Then
            m_eucComms.Dispose()
            m_eucComms = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Sends the compiled options as a DeviceScan request and wraps the reply's root element in a
    ''' ProcessResult, or returns Nothing when no packet is read. For example, a feed timeout of
    ''' 5000 with the default driver timeout of 1000 lets the scan reply take up to 6000 ms.
    ''' </summary>
    Public Overrides Function ProcessDocument(ByVal options As DocumentProcess) As ProcessResult
        Dim xdOptions As New XmlDocument
        ' The options are compiled against the machine type from GetDeviceCapabilities, so the XML
        ' matches the model in use.
        xdOptions.AppendChild(options.Compile(xdOptions, GetDeviceCapabilities.MachineType))
        ' Saved for DownloadImageExpress, which waits on the same budget plus 2000 ms for a
        ' follow-up result.
        m_intDocumentTimeout = options.Process.DocumentFeedTimeout + m_intDriverTimeout
        m_eucComms.ReadTimeout = CInt(options.Process.DocumentFeedTimeout + m_intDriverTimeout)

        Dim xdResult As XmlDocument
        Try
            ' This overload wraps a TimeoutException in an ExcellaException like any other
            ' failure.
            xdResult = DoExcellaXml("/excella?DeviceScan", xdOptions)
        Finally
            ' Back to the short timeout for the commands that follow, whatever the scan's outcome.
            m_eucComms.ReadTimeout = m_intDriverTimeout
        End Try
        If xdResult Is Nothing Then Return Nothing
        Return New ProcessResult(xdResult.DocumentElement)
    End Function
    ''' <summary>
    ''' Reads the image at intImageIndex of prResult, retrying only on TimeoutException until
    ''' ImageDownloadRetry attempts are spent; any other exception leaves at once. A packet that
    ''' comes back as Nothing returns Nothing without retrying.
    ''' </summary>
    Public Overrides Function DownloadImage(ByVal intImageIndex As Integer, ByVal prResult As ProcessResult) As Byte()
        Dim strImageUrl As String = prResult.ImagesInfo.Images(intImageIndex).ImageURL
        ' Resets the timeout, which ProcessDocument or DownloadImageExpress may have left at a
        ' longer value.
        m_eucComms.ReadTimeout = m_intDriverTimeout
        Dim abytData As Byte()
        Dim intAttempt As Integer = 0
        Do
            intAttempt += 1
            Try
                abytData = DoExcellaData(strImageUrl)
                If abytData Is Nothing Then Return Nothing
            Catch ex As TimeoutException
                ' With ImageDownloadRetry at 4, attempts 1 to 3 loop again and the fourth timeout
                ' throws. A value of 0 or less throws on the first timeout.
                If intAttempt >= Me.ImageDownloadRetry Then
                    Throw New ExcellaException("Failed to download image.")
                End If
                Continue Do
            End Try
            Exit Do
        Loop

        ' A BMP stores its total file size in the four bytes at offset 2. The array is cut to that
        ' size, so a 32768-byte packet holding a 30054-byte bitmap returns 30054 bytes.
        If strImageUrl.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase) Then
            Dim intImageSize As Integer = BitConverter.ToInt32(abytData, 2)
            ReDim Preserve abytData(intImageSize - 1)
        End If
        Return abytData
    End Function
    ''' <summary>
    ''' Downloads the first image of prResult once, with no retry, and trims a BMP the same way as
    ''' DownloadImage. When the feeder still has a document, it also reads the next result packet
    ''' the device sends and returns it with the image. Otherwise the ExpressImage carries a Nothing
    ''' ProcessResult.
    ''' </summary>
    Public Overrides Function DownloadImageExpress(ByVal prResult As ProcessResult) As ExpressImage
        Dim prPartial As ProcessResult = Nothing
        Dim strImageUrl As String = prResult.ImagesInfo.Images(0).ImageURL
        Dim abytData As Byte() = DoExcellaData(strImageUrl)
        If abytData Is Nothing Then Return Nothing
        If strImageUrl.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase) Then
            Dim intImageSize As Integer = BitConverter.ToInt32(abytData, 2)
            ReDim Preserve abytData(intImageSize - 1)
        End If

        'If we are in auto feeder mode we need to download the result image in case there are more pages to read
        If prResult.DeviceStatus.AutoFeeder = FeederState.DocumentPresent Then
            ' The longer read timeout stays in place after this method returns; DownloadImage and
            ' ProcessDocument set the timeout again before their own reads.
            m_eucComms.ReadTimeout = m_intDocumentTimeout + 2000
            m_eucComms.WaitForData()
            Dim abytResult As Byte() = m_eucComms.ReadPacket()
            If abytResult Is Nothing Then Return Nothing

            ' The packet is decoded as ASCII and parsed directly, without the declaration repair
            ' done in DoExcellaXml.
            prPartial = New ProcessResult(ParseXML(Encoding.ASCII.GetString(abytResult)).DocumentElement)
        End If

        Return New ExpressImage(abytData, prPartial)
    End Function
    ''' <summary>
    ''' The requested section is taken from under the reply's root element by name; a reply lacking
    ''' it passes Nothing to the DeviceUsage constructor.
    ''' </summary>
    Public Overrides Function ReadDeviceUsage() As DeviceUsage
        Dim xdResult As XmlDocument = DoExcellaXml("/excella?DeviceInformation=DeviceUsage")
        If xdResult Is Nothing Then Return Nothing
        Return New DeviceUsage(xdResult.DocumentElement("DeviceUsage"))
    End Function
    Public Overrides Function ReadDeviceCapabilities() As DeviceCapabilities
        Dim xdResult As XmlDocument = DoExcellaXml("/excella?DeviceInformation=DeviceCapabilities")
        If xdResult Is Nothing Then Return Nothing
        Return New DeviceCapabilities(xdResult.DocumentElement("DeviceCapabilities"))
    End Function
    Public Overrides Function ReadDeviceStatus() As DeviceStatus
        Dim xdResult As XmlDocument = DoExcellaXml("/excella?DeviceInformation=DeviceStatus")
        If xdResult Is Nothing Then Return Nothing
        Return New DeviceStatus(xdResult.DocumentElement("DeviceStatus"))
    End Function
    ''' <summary>
    ''' The caller's text follows "/excella?" unchanged, and the raw ASCII reply is returned, or
    ''' Nothing if no packet is read.
    ''' </summary>
    Public Overrides Function SendCommand(ByVal strCommand As String) As String
        Return Me.DoExcellaString("/excella?" & strCommand)
    End Function
    Public Overrides Sub SetExpressMode(blnEnabled As Boolean)
        ' Sends expressenabled=1 or 0; the reply is read to keep the exchange in step but is not
        ' examined.
        Me.DoExcellaString("/excella?DeviceCommand=config&expressenabled=" & IIf(blnEnabled, "1", "0"))
    End Sub
    ''' <summary>
    ''' Uses the no-response path: the reset command is written and nothing is read back.
    ''' </summary>
    Public Overrides Sub ResetDevice()
        Me.DoExcellaStringNoResponse("/excella?DeviceReset")
    End Sub

    'Utility functions below
    Private Function DoExcellaXml(ByVal strCommandUri As String) As XmlDocument
        ' Repairs a reply that does not begin with "<" but contains "?>". Everything up to and
        ' including the first "?>" is dropped, and the text is cut at the first NUL minus one
        ' character. A UTF-8 declaration is then put in front. For example, "junk?><R/>\n\0"
        ' becomes "<R/>" and then "<?xml version=\"1.0\" encoding=\"utf-8\"?><R/>". Replies that
        ' already begin with "<" are parsed as they are.
        Dim strData As String = DoExcellaString(strCommandUri)
        If strData Is Nothing Then Return Nothing
        If strData.StartsWith("<") = False AndAlso strData.Contains("?>") Then
            strData = strData.Substring(strData.IndexOf("?>") + 2)
            strData = "<?xml version=""1.0"" encoding=""utf-8""?>" & strData.Substring(0, strData.IndexOf(ChrW(0)) - 1)
        End If
        Return ParseXML(strData)
    End Function
    ''' <summary>
    ''' Same reply repair as the one-argument overload, for requests that carry an XML document.
    ''' </summary>
    Private Function DoExcellaXml(ByVal strCommandUri As String, ByVal xdDocument As XmlDocument) As XmlDocument
        ' The serialized document is followed by one space before encoding; the whole text is sent
        ' after the "=" that DoExcellaData appends to the command.
        Dim strData As String = DoExcellaString(strCommandUri, SaveXML(xdDocument) & " ")
        If strData Is Nothing Then Return Nothing
        If strData.StartsWith("<") = False AndAlso strData.Contains("?>") Then
            strData = strData.Substring(strData.IndexOf("?>") + 2)
            strData = "<?xml version=""1.0"" encoding=""utf-8""?>" & strData.Substring(0, strData.IndexOf(ChrW(0)) - 1)
        End If
        Return ParseXML(strData)
    End Function
    ''' <summary>
    ''' Replies are decoded as ASCII, so any byte above 127 becomes "?".
    ''' </summary>
    Private Function DoExcellaString(ByVal strCommandUri As String) As String
        Dim abytData As Byte() = DoExcellaData(strCommandUri)
        If abytData Is Nothing Then Return Nothing
        Return Encoding.ASCII.GetString(abytData)
    End Function
    ''' <summary>
    ''' Write-only counterpart of DoExcellaString, used where the device sends no reply.
    ''' </summary>
    Private Sub DoExcellaStringNoResponse(ByVal strCommandUri As String)
        DoExcellaDataNoResponse(strCommandUri)
    End Sub
    Private Function DoExcellaString(ByVal strCommandUri As String, ByVal strDocument As String) As String
        ' The document is sent as UTF-8, the encoding its XML declaration names.
        Dim abytData As Byte() = DoExcellaData(strCommandUri, Encoding.UTF8.GetBytes(strDocument))
        If abytData Is Nothing Then Return Nothing
        Return Encoding.ASCII.GetString(abytData)
    End Function
    ''' <summary>
    ''' Same UTF-8 encoding as DoExcellaString, but nothing is read back.
    ''' </summary>
    Private Sub DoExcellaStringNoResponse(ByVal strCommandUri As String, ByVal strDocument As String)
        DoExcellaDataNoResponse(strCommandUri, Encoding.UTF8.GetBytes(strDocument))
    End Sub
    ''' <summary>
    ''' One request-reply exchange. Clearing both buffers before the write keeps a stale packet from
    ''' being taken as this command's reply, and emptying the buffer after the read drops any extra
    ''' bytes before the next command.
    ''' </summary>
    Private Function DoExcellaData(ByVal strCommandUri As String) As Byte()
        Dim abytResult As Byte()
        Try
            m_eucComms.ClearReceiveQueue()
            m_eucComms.EmptyReceiveBuffer()

            ' The command text is ASCII-encoded; the second argument is passed to
            ' ExcellaUsbComm.Write unchanged.
            m_eucComms.Write(Encoding.ASCII.GetBytes(strCommandUri), True)

            m_eucComms.WaitForData()
            abytResult = m_eucComms.ReadPacket()
            m_eucComms.EmptyReceiveBuffer()

            If abytResult Is Nothing Then Return Nothing
        Catch ex As TimeoutException
            ' A timeout is rethrown unwrapped so DownloadImage's TimeoutException handler can
            ' retry it; other failures become ExcellaException with the original as inner
            ' exception.
            Throw
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ExcellaException("Failed to communicate with Excella device. " & ex.Message, ex)
        End Try
        Return abytResult
    End Function
    ''' <summary>
    ''' Clears stale input and writes the command without waiting; failures other than thread aborts
    ''' are wrapped in ExcellaException.
    ''' </summary>
    Private Sub DoExcellaDataNoResponse(ByVal strCommandUri As String)
        Try
            m_eucComms.ClearReceiveQueue()
            m_eucComms.EmptyReceiveBuffer()

            m_eucComms.Write(Encoding.ASCII.GetBytes(strCommandUri), True)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ExcellaException("Failed to communicate with Excella device. " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the request as the ASCII command, then "=", then the document bytes:
    ''' "/excella?DeviceScan" and a document of n bytes make a request of 20 + n bytes. Unlike the
    ''' one-argument overload, a TimeoutException here is wrapped in ExcellaException.
    ''' </summary>
    Private Function DoExcellaData(ByVal strCommandUri As String, ByVal abytDocument As Byte()) As Byte()
        Dim abytCommand As Byte() = Encoding.ASCII.GetBytes(strCommandUri & "=")
        ' Sized to hold exactly the command with its "=" and the document, which the two copies
        ' below fill end to end.
        Dim abytRequest(abytCommand.Length + abytDocument.Length - 1) As Byte
        Dim abytResult As Byte()
        Try
            Array.Copy(abytCommand, 0, abytRequest, 0, abytCommand.Length)
            Array.Copy(abytDocument, 0, abytRequest, abytCommand.Length, abytDocument.Length)
            m_eucComms.ClearReceiveQueue()
            m_eucComms.EmptyReceiveBuffer()

            m_eucComms.Write(abytRequest, True)

            m_eucComms.WaitForData()
            abytResult = m_eucComms.ReadPacket()
            m_eucComms.EmptyReceiveBuffer()

            If abytResult Is Nothing Then Return Nothing
        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped; the runtime raises them again at the end of
            ' any handler that catches them.
            Throw
        Catch ex As Exception
            Throw New ExcellaException("Failed to communicate with Excella device. " & ex.Message, ex)
        End Try
        Return abytResult
    End Function
    ''' <summary>
    ''' Builds the same "command=document" request as DoExcellaData but only writes it, reading no
    ''' reply.
    ''' </summary>
    Private Sub DoExcellaDataNoResponse(ByVal strCommandUri As String, ByVal abytDocument As Byte())
        Dim abytCommand As Byte() = Encoding.ASCII.GetBytes(strCommandUri & "=")
        Dim abytRequest(abytCommand.Length + abytDocument.Length - 1) As Byte
        Try
            Array.Copy(abytCommand, 0, abytRequest, 0, abytCommand.Length)
            Array.Copy(abytDocument, 0, abytRequest, abytCommand.Length, abytDocument.Length)

            m_eucComms.ClearReceiveQueue()
            m_eucComms.EmptyReceiveBuffer()

            m_eucComms.Write(abytRequest, True)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ExcellaException("Failed to communicate with Excella device. " & ex.Message, ex)
        End Try
    End Sub
End Class
