Imports System.Xml
Imports System.Text
Imports System.Net

''' <summary>
''' Talks to the scanner at its network address: each command URI is requested over HTTP through
''' ExtendedWebClient and answered by the reply body. A scan POSTs its options XML (followed by one
''' space, as over USB) to "/excella?DeviceScan"; every other command is a GET.
''' </summary>
Public Class EthernetDevice
    Inherits Device

    ''' <summary>
    ''' Per-request timeout in milliseconds.
    ''' </summary>
    Private m_intDriverTimeout As Integer = 1000
    ''' <summary>
    ''' Timeout for a scan, set in ProcessDocument as feed timeout plus driver timeout and reused by
    ''' DownloadImageExpress.
    ''' </summary>
    Private m_intDocumentTimeout As Integer = 3000
    Private ReadOnly m_uriAddress As Uri
    Private m_ewcClient As ExtendedWebClient

    ''' <summary>
    ''' Total attempts in DownloadImage, including the first; only timeouts are retried.
    ''' </summary>
    Public Property ImageDownloadRetry As Integer = 4

    Friend Sub New(ByVal uriAddress As Uri)
        ' The device is named by its host and port, e.g. "127.0.0.1:8700".
        MyBase.New(uriAddress.Authority)
        m_uriAddress = uriAddress
    End Sub

    Public Overrides Property DriverTimeout As UInteger
        Get
            Return CUInt(m_intDriverTimeout)
        End Get
        Set(ByVal value As UInteger)
            m_intDriverTimeout = CInt(value)
        End Set
    End Property

    Public Overrides Sub OpenDevice()
        m_ewcClient = New ExtendedWebClient
        m_ewcClient.Timeout = m_intDriverTimeout
        Try
            Me.DeviceOpened()
        Catch
            Me.DeviceClosed()
            m_ewcClient.Dispose()
            m_ewcClient = Nothing
            Throw
        End Try
    End Sub
    Public Overrides Sub CloseDevice()
        Me.DeviceClosed()
        If m_ewcClient IsNot Nothing Then
            m_ewcClient.Dispose()
            m_ewcClient = Nothing
        End If
    End Sub
    Public Overrides Function ProcessDocument(ByVal options As DocumentProcess) As ProcessResult
        Dim xdOptions As New XmlDocument
        xdOptions.AppendChild(options.Compile(xdOptions, GetDeviceCapabilities.MachineType))
        ' The reply only comes after the document feeds, so the timeout is widened for the scan.
        m_intDocumentTimeout = options.Process.DocumentFeedTimeout + m_intDriverTimeout
        m_ewcClient.Timeout = m_intDocumentTimeout
        Dim abytData As Byte()
        Try
            abytData = DoExcellaData("/excella?DeviceScan", Encoding.UTF8.GetBytes(SaveXML(xdOptions) & " "))
        Finally
            m_ewcClient.Timeout = m_intDriverTimeout
        End Try
        If abytData Is Nothing Then Return Nothing
        Return New ProcessResult(ParseReply(abytData).DocumentElement)
    End Function
    Public Overrides Function DownloadImage(ByVal intImageIndex As Integer, ByVal prResult As ProcessResult) As Byte()
        Dim strImageUrl As String = prResult.ImagesInfo.Images(intImageIndex).ImageURL
        Dim abytData As Byte()
        Dim intAttempt As Integer = 0
        ' Only TimeoutException is retried, as over USB.
        Do
            intAttempt += 1
            Try
                abytData = DoExcellaData(strImageUrl)
                If abytData Is Nothing Then Return Nothing
            Catch ex As TimeoutException
                If intAttempt >= Me.ImageDownloadRetry Then
                    Throw New ExcellaException("Failed to download image.")
                End If
                Continue Do
            End Try
            Exit Do
        Loop
        Return TrimBitmap(strImageUrl, abytData)
    End Function
    ''' <summary>
    ''' Downloads only the first image, with no retry. While the autofeeder holds another document
    ''' the device scans it with the same settings, and the result is fetched from
    ''' "/excella?DeviceScanResult" (over USB the device pushes it unasked).
    ''' </summary>
    Public Overrides Function DownloadImageExpress(ByVal prResult As ProcessResult) As ExpressImage
        Dim prPartial As ProcessResult = Nothing
        Dim strImageUrl As String = prResult.ImagesInfo.Images(0).ImageURL
        Dim abytData As Byte() = DoExcellaData(strImageUrl)
        If abytData Is Nothing Then Return Nothing
        abytData = TrimBitmap(strImageUrl, abytData)

        If prResult.DeviceStatus.AutoFeeder = FeederState.DocumentPresent Then
            ' The next result can take as long as a scan.
            m_ewcClient.Timeout = m_intDocumentTimeout + 2000
            Dim abytResult As Byte()
            Try
                abytResult = DoExcellaData("/excella?DeviceScanResult")
            Finally
                m_ewcClient.Timeout = m_intDriverTimeout
            End Try
            If abytResult Is Nothing Then Return Nothing
            prPartial = New ProcessResult(ParseReply(abytResult).DocumentElement)
        End If

        Return New ExpressImage(abytData, prPartial)
    End Function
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
    Public Overrides Function SendCommand(ByVal strCommand As String) As String
        Dim abytData As Byte() = DoExcellaData("/excella?" & strCommand)
        If abytData Is Nothing Then Return Nothing
        Return Encoding.ASCII.GetString(abytData)
    End Function
    Public Overrides Sub SetExpressMode(blnEnabled As Boolean)
        DoExcellaData("/excella?DeviceCommand=config&expressenabled=" & IIf(blnEnabled, "1", "0"))
    End Sub
    Public Overrides Sub ResetDevice()
        ' The reply to the reset carries nothing and is not read.
        DoExcellaData("/excella?DeviceReset")
    End Sub

    'Utility functions below
    ''' <summary>
    ''' A BMP is cut to the file size its header stores at offset 2, as over USB.
    ''' </summary>
    Private Shared Function TrimBitmap(ByVal strImageUrl As String, ByVal abytData As Byte()) As Byte()
        If strImageUrl.EndsWith(".bmp", StringComparison.OrdinalIgnoreCase) Then
            Dim intImageSize As Integer = BitConverter.ToInt32(abytData, 2)
            ReDim Preserve abytData(intImageSize - 1)
        End If
        Return abytData
    End Function
    Private Function DoExcellaXml(ByVal strCommandUri As String) As XmlDocument
        Dim abytData As Byte() = DoExcellaData(strCommandUri)
        If abytData Is Nothing Then Return Nothing
        Return ParseReply(abytData)
    End Function
    ''' <summary>
    ''' The same rule as over USB: a reply that doesn't start with "<" but has a declaration loses
    ''' everything up to "?>" and is cut one character before the first NUL.
    ''' </summary>
    Private Shared Function ParseReply(ByVal abytData As Byte()) As XmlDocument
        Dim strData As String = Encoding.ASCII.GetString(abytData)
        If strData.StartsWith("<") = False AndAlso strData.Contains("?>") Then
            strData = strData.Substring(strData.IndexOf("?>") + 2)
            strData = "<?xml version=""1.0"" encoding=""utf-8""?>" & strData.Substring(0, strData.IndexOf(ChrW(0)) - 1)
        End If
        Return ParseXML(strData)
    End Function
    ''' <summary>
    ''' GETs the command, or POSTs abytDocument to it. A timeout reaches the caller as
    ''' TimeoutException for a GET and as ExcellaException for a POST, as over USB; every other
    ''' failure as ExcellaException.
    ''' </summary>
    Private Function DoExcellaData(ByVal strCommandUri As String, Optional ByVal abytDocument As Byte() = Nothing) As Byte()
        Dim uriCommand As New Uri(m_uriAddress, strCommandUri)
        Dim abytResult As Byte()
        Try
            DeviceLog.LogWrite(Encoding.ASCII.GetBytes(strCommandUri))
            If abytDocument Is Nothing Then
                abytResult = m_ewcClient.DownloadData(uriCommand)
            Else
                abytResult = m_ewcClient.UploadData(uriCommand, "POST", abytDocument)
            End If
            DeviceLog.LogReceive(abytResult)
        Catch ex As WebException When ex.Status = WebExceptionStatus.Timeout AndAlso abytDocument Is Nothing
            DeviceLog.LogReceiveTimeout()
            Throw New TimeoutException("Timeout waiting for data from device.", ex)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ExcellaException("Failed to communicate with Excella device. " & ex.Message, ex)
        End Try
        Return abytResult
    End Function
End Class
