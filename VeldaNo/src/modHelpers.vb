Imports System.IO
Imports System.Xml

Friend Module modHelpers

  ''' <summary>
  ''' XML Manipulation function
  ''' </summary>
  Friend Function ParseXML(ByVal strXML As String) As XmlDocument
    Try
      Dim xdDocument As New XmlDocument

      ' Leaving the resolver unset stops LoadXml from fetching any external DTD or entity the
      ' message names, so parsing never reaches the network or file system.
      xdDocument.XmlResolver = Nothing
      ' An XML declaration must be the very first thing in the text, so leading whitespace before
      ' it would make LoadXml fail; trimming avoids that.
      xdDocument.LoadXml(strXML.Trim)

      Return xdDocument

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' Every other failure, including a Nothing input failing on Trim, surfaces as one exception
      ' type with the original kept as the inner exception.
      Throw New ExcellaException("Failed to parse XML document.", ex)

    End Try
  End Function

  ''' <summary>
  ''' XML Manipulation function
  ''' </summary>
  Friend Function SaveXML(ByVal xdDocument As XmlDocument) As String
    Using ms As New MemoryStream
      ' A UTF8 Encoding instance writes a byte order mark at the start of the stream; GetString
      ' strips it again.
      Dim xwWriter As XmlWriter = New XmlTextWriter(ms, System.Text.Encoding.UTF8)
      xdDocument.XmlResolver = Nothing
      xdDocument.PreserveWhitespace = False

      ' Do the processing
      xdDocument.Normalize()
      xdDocument.Save(xwWriter)
      ' The writer buffers its output, so it must be flushed before ms.ToArray or the tail of the
      ' document would be missing.
      xwWriter.Flush()

      ' GetString decodes as UTF-8, the encoding the writer declares, so no text is lost.
      Return GetString(ms.ToArray)
    End Using
  End Function

  ''' <summary>
  ''' Convert T/F values to Boolean
  ''' </summary>
  Friend Function ParseTrueFalse(ByVal strValue As String) As Boolean
    ' Only the exact upper-case strings "T" and "TRUE" give True; "t", "True" and Nothing all give
    ' False.
    Return strValue = "T" Or strValue = "TRUE"
  End Function

  ''' <summary>
  ''' Convert string to FrontBack or None value
  ''' </summary>
  Friend Function ParseFrontBackCaps(ByVal strValue As String) As FrontBackCaps
    ' Matching is exact and case-sensitive. Any other string, or Nothing, leaves the Select
    ' without a Return, so the function gives the enum's default value.
    Select Case strValue
      Case "NONE" : Return FrontBackCaps.None
      Case "FRONT" : Return FrontBackCaps.Front
      Case "BACK" : Return FrontBackCaps.Back
      Case "BOTH" : Return FrontBackCaps.Both
    End Select
  End Function

  ''' <summary>
  ''' Convert string to DeviceState value
  ''' </summary>
  Friend Function ParseDeviceState(ByVal strValue As String) As DeviceState
    Select Case strValue
      Case "ONLINE" : Return DeviceState.Online
      Case "ERROR" : Return DeviceState.Error
    End Select
  End Function

  ''' <summary>
  ''' Convert string to FeederState value
  ''' </summary>
  Friend Function ParseFeederState(ByVal strValue As String) As FeederState
    Select Case strValue
      Case "NOTSUP" : Return FeederState.NotSupported
      Case "EMPTY" : Return FeederState.Empty
      Case "DOCPRESENT" : Return FeederState.DocumentPresent
    End Select
  End Function

  ''' <summary>
  ''' Convert string to LampState value
  ''' </summary>
  Friend Function ParseLampState(ByVal strValue As String) As LampState
    Select Case strValue
      Case "OK" : Return LampState.Ok
      Case "NOTSUP" : Return LampState.NotSupported
      Case "DIM" : Return LampState.Dim
      Case "FAILED" : Return LampState.Failed

    End Select
  End Function

  ''' <summary>
  ''' Convert string to InkState value
  ''' </summary>
  Friend Function ParseInkState(ByVal strValue As String) As InkState
    Select Case strValue
      Case "EMPTY" : Return InkState.Empty
      Case "NOTSUP" : Return InkState.NotSupported
      Case "LOW" : Return InkState.Low
      Case "OK" : Return InkState.Ok
    End Select
  End Function

  ''' <summary>
  ''' Convert string to PathState value
  ''' </summary>
  Friend Function ParsePathState(ByVal strValue As String) As PathState
    Select Case strValue
      Case "OK" : Return PathState.Ok
      Case "ERROR" : Return PathState.Error
    End Select
  End Function

  ''' <summary>
  ''' Convert string to PrinterCartState value
  ''' </summary>
  Friend Function ParsePrinterCartState(ByVal strValue As String) As PrinterCartState
    Select Case strValue
      Case "NONE" : Return PrinterCartState.None
      Case "PRESENT" : Return PrinterCartState.Present
    End Select
  End Function

  ''' <summary>
  ''' Convert string to RTCBattState value
  ''' </summary>
  Friend Function ParseRTCBattState(ByVal strValue As String) As RTCBattState
    Select Case strValue
      Case "OK" : Return RTCBattState.Ok
      Case "LOW" : Return RTCBattState.Low
      Case "NOTSUP" : Return RTCBattState.NotSupported

    End Select
  End Function

  ''' <summary>
  ''' Convert string to ScanCalibState value
  ''' </summary>
  Friend Function ParseScanCalibState(ByVal strValue As String) As ScanCalibState
    Select Case strValue
      Case "NONE" : Return ScanCalibState.None
      Case "FACTORY" : Return ScanCalibState.Factory
      Case "USER" : Return ScanCalibState.User
      Case "ERROR" : Return ScanCalibState.Error
    End Select
  End Function

  ''' <summary>
  ''' Convert string to SensorCalibState value
  ''' </summary>
  Friend Function ParseSensorCalibState(ByVal strValue As String) As SensorCalibState
    Select Case strValue
      Case "NONE" : Return SensorCalibState.None
      Case "FACTORY" : Return SensorCalibState.Factory
      Case "ERROR" : Return SensorCalibState.Error

    End Select
  End Function

  ''' <summary>
  ''' Convert string to AccessGuideState value
  ''' </summary>
  Friend Function ParseAccessGuideState(ByVal strValue As String) As AccessGuideState
    Select Case strValue
      Case "UNKNOWN" : Return AccessGuideState.Unknown
      Case "LATCHED" : Return AccessGuideState.Latched
      Case "UNLATCHED" : Return AccessGuideState.Unlatched
    End Select
  End Function

  ''' <summary>
  ''' Convert string to UsbSpeedState value
  ''' </summary>
  Friend Function ParseUsbSpeedState(ByVal strValue As String) As UsbSpeedState
    ' This is the only parser that ignores case. A Nothing value throws here, while the other
    ' parsers fall through to the default value.
    Select Case strValue.ToUpper
      Case "HI" : Return UsbSpeedState.High
      Case "LOW" : Return UsbSpeedState.Low
    End Select
  End Function

  ''' <summary>
  ''' Convert string to DocumentUnits value
  ''' </summary>
  Friend Function ParseDocumentUnits(ByVal strValue As String) As DocumentUnits
    Select Case strValue
      ' The device's name for imperial units is "ENGLISH"; GetDocumentUnits maps it back the same
      ' way.
      Case "ENGLISH" : Return DocumentUnits.Imperial
      Case "METRIC" : Return DocumentUnits.Metric
    End Select
  End Function

  ''' <summary>
  ''' Convert string to MICRFont value
  ''' </summary>
  Friend Function ParseMICRFont(ByVal strValue As String) As MICRFont
    Select Case strValue
      Case "E13B" : Return MICRFont.E13B
      Case "CMC7" : Return MICRFont.CMC7
    End Select
  End Function

  ''' <summary>
  ''' Convert string to CardType value
  ''' </summary>
  Friend Function ParseCardType(ByVal strValue As String) As CardType
    Select Case strValue
      Case "NONE" : Return CardType.None
      Case "ISO" : Return CardType.ISO
      Case "CADL" : Return CardType.CaDL
      Case "AAMVA" : Return CardType.AAMVA
    End Select
  End Function

  ''' <summary>
  ''' Convert string to TrackStatus value
  ''' </summary>
  Friend Function ParseTrackStatus(ByVal strValue As String) As TrackStatus
    Select Case strValue
      Case "NONE" : Return TrackStatus.None
      Case "OK" : Return TrackStatus.OK
      Case "ERROR" : Return TrackStatus.Error
    End Select
  End Function

  ''' <summary>
  ''' Convert TransferMethod to string
  ''' </summary>
  Friend Function GetTransferMethod(ByVal tmMethod As TransferMethod) As String
    Select Case tmMethod
      Case TransferMethod.HTTP : Return "HTTP"
      Case TransferMethod.FTP : Return "FTP"
      ' An enum variable can hold any value of its underlying type through a cast, so unmatched
      ' values throw with their number in the message.
      Case Else : Throw New ExcellaException("Unknown Application.TransferMethod value (" & CType(tmMethod, UInteger) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert DocumentUnits to string
  ''' </summary>
  Friend Function GetDocumentUnits(ByVal duUnits As DocumentUnits) As String
    Select Case duUnits
      Case DocumentUnits.Metric : Return "METRIC"
      Case DocumentUnits.Imperial : Return "ENGLISH"
      Case Else : Throw New ExcellaException("Unknown Application.DocumentUnits value (" & CType(duUnits, UInteger) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ProcessReadMICR to string
  ''' </summary>
  Friend Function GetReadMICR(ByVal rmRead As ProcessReadMICR) As String
    Select Case rmRead
      Case ProcessReadMICR.E13B : Return "E13B"
      Case ProcessReadMICR.CMC7 : Return "CMC7"
      Case ProcessReadMICR.All : Return "ALL"
      ' The device expects "NO" here, not "NONE".
      Case ProcessReadMICR.None : Return "NO"
      Case Else : Throw New ExcellaException("Unknown Process.ReadMICR value (" & CType(rmRead, UInteger) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ProcessEndorse to string
  ''' </summary>
  Friend Function GetEndorse(ByVal peEndorse As ProcessEndorse, ByVal strMachineType As String) As String
    ' The machine type is compared without regard to case. An Excella only takes YES or NO, so
    ' Back is sent as NO and Both as YES. A Nothing machine type throws here.
    If strMachineType.ToUpper = "EXCELLA" Then
      Select Case peEndorse
        Case ProcessEndorse.None, ProcessEndorse.Back : Return "NO"
        Case ProcessEndorse.Front, ProcessEndorse.Both : Return "YES"
        Case Else : Throw New ExcellaException("Unknown Process.Endorse value (" & CType(peEndorse, UInteger) & ")")
      End Select
    Else
      Select Case peEndorse
        Case ProcessEndorse.None : Return "NO"
        Case ProcessEndorse.Back : Return "BACK"
        Case ProcessEndorse.Front : Return "FRONT"
        Case ProcessEndorse.Both : Return "BOTH"
        Case Else : Throw New ExcellaException("Unknown Process.Endorse value (" & CType(peEndorse, UInteger) & ")")
      End Select
    End If
  End Function

  ''' <summary>
  ''' Convert ProcessDocumentFeed to string
  ''' </summary>
  Friend Function GetDocFeed(ByVal pdfFeed As ProcessDocumentFeed) As String
    Select Case pdfFeed
      Case ProcessDocumentFeed.Manual : Return "MANUAL"
      Case ProcessDocumentFeed.Autofeed : Return "AUTOFEED"
      Case ProcessDocumentFeed.IDCard : Return "ID"
      Case ProcessDocumentFeed.MagStripe : Return "MSR"
      Case ProcessDocumentFeed.Any : Return "ALL"
      Case Else : Throw New ExcellaException("Unknown Process.DocumentFeed value (" & CType(pdfFeed, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert PrintFont to string
  ''' </summary>
  Friend Function GetPrintFont(ByVal pfFont As PrintFont) As String
    Select Case pfFont
      Case PrintFont.Small : Return "INTFONT1"
      Case PrintFont.Large : Return "INTFONT2"
      Case Else : Throw New ExcellaException("Unknown PrintFont value (" & CType(pfFont, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert FontType to string
  ''' </summary>
  Friend Function GetFontType(ByVal ftType As FontType) As String
    Select Case ftType
      Case FontType.Internal : Return "INTERNAL"
      Case FontType.External : Return "EXTERNAL"
      Case Else : Throw New ExcellaException("Unknown FontType value (" & CType(ftType, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert PrintStyle to string
  ''' </summary>
  Friend Function GetPrintStyle(ByVal psStyle As PrintStyle) As String
    Select Case psStyle
      Case PrintStyle.Bold : Return "BOLD"
      Case PrintStyle.Normal : Return "NORMAL"
      Case PrintStyle.Wide : Return "WIDE"
      Case Else : Throw New ExcellaException("Unknown PrintStyle value (" & CType(psStyle, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ImageColor to string
  ''' </summary>
  Friend Function GetImageColor(ByVal icColor As ImageColor) As String
    Select Case icColor
      Case ImageColor.Monochrome : Return "BW"
      Case ImageColor.Greyscale : Return "GRAY8"
      Case ImageColor.Color : Return "COL24"
      Case Else : Throw New ExcellaException("Unknown ImageColor value (" & CType(icColor, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ImageResolution value to string
  ''' </summary>
  Friend Function GetImageResolution(ByVal irRes As ImageResolution) As String
    Select Case irRes
      Case ImageResolution.Low : Return "100X100"
      Case ImageResolution.High : Return "200X200"
      Case Else : Throw New ExcellaException("Unknown ImageColor value (" & CType(irRes, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ImageCompression value to string
  ''' </summary>
  Friend Function GetImageCompression(ByVal icComp As ImageCompression) As String
    Select Case icComp
      Case ImageCompression.Group4 : Return "GROUP4"
      Case ImageCompression.JPEG : Return "JPEG"
      Case ImageCompression.None : Return "NONE"
      Case Else : Throw New ExcellaException("Unknown ImageCompression value (" & CType(icComp, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ImageFileType value to string
  ''' </summary>
  Friend Function GetImageFileType(ByVal iftType As ImageFileType) As String
    Select Case iftType
      Case ImageFileType.Tiff : Return "TIF"
      Case ImageFileType.Jpeg : Return "JPG"
      Case ImageFileType.Bmp : Return "BMP"
      Case Else : Throw New ExcellaException("Unknown ImageFileType value (" & CType(iftType, Integer) & ")")
    End Select
  End Function

  ''' <summary>
  ''' Convert ImageSide value to string
  ''' </summary>
  Friend Function GetImageSide(ByVal isSide As ImageSide) As String
    Select Case isSide
      Case ImageSide.Front : Return "FRONT"
      Case ImageSide.Back : Return "BACK"
      Case Else : Throw New ExcellaException("Unknown ImageSide value (" & CType(isSide, Integer) & ")")
    End Select
  End Function


  ''' <summary>
  ''' Helper function to cut down on writing code
  ''' </summary>
  Friend Function CreateTextElement(ByVal strName As String, ByVal strValue As String, ByVal xdDocument As XmlDocument) As XmlElement
    ' The element is created but not attached; the caller must append it where it belongs.
    Dim xeTemp As XmlElement = xdDocument.CreateElement(strName)
    xeTemp.AppendChild(xdDocument.CreateTextNode(strValue))
    Return xeTemp
  End Function

  ''' <summary>
  ''' Convert a Byte array into a String (removes any UTF-8 preamble)
  ''' </summary>
  Friend Function GetString(ByVal abytInput As Byte()) As String
    Dim abytPreamble As Byte() = Text.Encoding.UTF8.GetPreamble
    Dim intIndex As Integer
    Dim blnValid As Boolean
    Dim abytNoPreamble As Byte()

    ' Check size
    If abytInput.Length >= abytPreamble.Length Then
      blnValid = True
      For intIndex = 0 To abytPreamble.Length - 1
        If abytInput(intIndex) <> abytPreamble(intIndex) Then
          blnValid = False
          Exit For
        End If
      Next
    End If

    If blnValid Then
      ' Valid preamble, strip it off
      ReDim abytNoPreamble(abytInput.Length - abytPreamble.Length - 1)
      Array.Copy(abytInput, abytPreamble.Length, abytNoPreamble, 0, abytInput.Length - abytPreamble.Length)
    Else
      ' Empty input also gives an upper bound of -1 and decodes to an empty string.
      ReDim abytNoPreamble(abytInput.Length - 1)
      Array.Copy(abytInput, abytNoPreamble, abytInput.Length)
    End If

    ' Decoded as UTF-8, the encoding SaveXML writes and declares.
    Return System.Text.Encoding.UTF8.GetString(abytNoPreamble)
  End Function

End Module
