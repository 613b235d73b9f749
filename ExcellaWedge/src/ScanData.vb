' Wraps the result of a single document pass through a scanning device, either a MICR-read cheque
' ("CHECK") or a magnetic-stripe read ("MSR"). The constructor does most of the work: it parses
' the MICR or stripe data, downloads each image, scales and optionally flips it, stamps the
' configured print text on cheque images, and may convert colour images to grey. RecalculateNames
' then derives the output file base names from the MICR fields or the capture time. Callers
' afterwards use the Test functions to check destinations, call the Save and Output methods to
' write files, text and AIF records, and finally Dispose to release the two bitmaps the object
' owns.
Option Explicit On
Option Infer Off

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Math

Imports VeldaNo

''' <summary>
''' Owns the Front and Back bitmaps it creates, and Dispose releases them, so callers should use
''' them but not dispose them.
''' </summary>
Class ScanData
Implements IDisposable
#Region "Private Variables"
    ''' <summary>
    ''' Each of the four file names is a base path with no extension, written only by
    ''' RecalculateNames; the save methods append ".tif", ".jpg", ".png" or ".txt".
    ''' </summary>
    Private m_strFrontFileName As String
    Private m_strBackFileName As String
    Private m_strAmountFileName As String
    Private m_strAccountFileName As String
    ''' <summary>
    ''' Backing store for MICRLine; assigning it through the property also recomputes the file
    ''' names.
    ''' </summary>
    Private m_mlMicrLine As MicrLine
    ''' <summary>
    ''' Set by Dispose(Boolean) so that a second Dispose call does not dispose the bitmaps again.
    ''' </summary>
    Private m_blnDisposed As Boolean
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' These read-only auto-properties are assigned only inside the constructor through their
    ''' backing fields (for example _ResponseType), so they are fixed once the object is built.
    ''' </summary>
    ReadOnly Property CaptureDateTime() As Date
    ReadOnly Property ResponseType() As String
    ReadOnly Property NextScanResult() As ProcessResult

    ''' <summary>
    ''' Front and Back stay Nothing when the device reported no image for that side or an image had
    ''' size zero.
    ''' </summary>
    ReadOnly Property Front() As Bitmap
    ReadOnly Property Back() As Bitmap
    ReadOnly Property FrontIsColor() As Boolean
    ReadOnly Property BackIsColor() As Boolean
    ReadOnly Property PanCardNum() As String
    ReadOnly Property Track1() As String
    ReadOnly Property Track2() As String
    ReadOnly Property Track3() As String
    ReadOnly Property DeviceSerial() As String

    ReadOnly Property FrontFileName() As String
        Get
            Return m_strFrontFileName
        End Get
    End Property

    ReadOnly Property BackFileName() As String
        Get
            Return m_strBackFileName
        End Get
    End Property

    ReadOnly Property AmountFileName() As String
        Get
            Return m_strAmountFileName
        End Get
    End Property

    ReadOnly Property AccountFileName() As String
        Get
            Return m_strAccountFileName
        End Get
    End Property

    ''' <summary>
    ''' Because of the RecalculateNames call below, changing the MICR line after construction, for
    ''' example after a manual repair, renames the files that will be written.
    ''' </summary>
    Property MICRLine() As MicrLine
        Get
            Return m_mlMicrLine
        End Get
        Set(value As MicrLine)
            m_mlMicrLine = value
            RecalculateNames()
        End Set
    End Property

    ''' <summary>
    ''' CapturedAmount, CapturedAccount and MicrRepaired are set from outside and are only read by
    ''' the output and save methods below.
    ''' </summary>
    Property CapturedAmount() As Decimal

    Property CapturedAccount() As String

    Property MicrRepaired() As Boolean

    ''' <summary>
    ''' Sorts the MICR read into one category, tested in this order: empty raw text, raw text
    ''' containing "?", invalid fields, otherwise good. For example, a raw line "12?45" gives
    ''' BadRead even if the fields would also be invalid.
    ''' </summary>
    ReadOnly Property MicrDisposition() As MicrDispositionEnum
        Get
            ' When MICRLine is Nothing, none of these tests run and the result is GoodRead.
            If Not MICRLine Is Nothing Then
                If String.IsNullOrEmpty(MICRLine.MicrRaw) Then
                    Return MicrDispositionEnum.NoRead
                ElseIf MICRLine.MicrRaw.Contains("?") Then
                    Return MicrDispositionEnum.BadRead
                ElseIf Not MICRLine.FieldsValid Then
                    Return MicrDispositionEnum.MissingFields
                End If
            End If

            Return MicrDispositionEnum.GoodRead
        End Get
    End Property
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' ResponseType must be assigned first, because the MICRLine setter below calls
    ''' RecalculateNames, which branches on it. At that point no image exists yet, so only the
    ''' amount and account names are set there. The final RecalculateNames call fills in the image
    ''' names.
    ''' </summary>
    Public Sub New(dDevice As Device, dpProcess As DocumentProcess, prResult As ProcessResult, strResponseType As String, dDateTime As Date, blnExpress As Boolean, strDeviceSerial As String)
        _ResponseType = strResponseType
        _CaptureDateTime = dDateTime
        _DeviceSerial = strDeviceSerial

        ' Only "CHECK" and "MSR" are recognised; any other response type skips both parsers but
        ' still processes images and uses the ID-card naming and format settings.
        If strResponseType = "CHECK" Then ' MICR information
            MICRLine = New MicrLine(prResult.DocInfo.MICRRaw)
        ElseIf strResponseType = "MSR" Then ' MSR information
            ' If the stripe data cannot be processed, all four track values are cleared to
            ' Nothing, and OutputText then sends nothing for this scan.
            If Not GetProcessedMSRScanData(prResult.MSRInfo.TrackData1, prResult.MSRInfo.TrackData2, prResult.MSRInfo.TrackData3, PanCardNum, Track1, Track2, Track3) Then
                _PanCardNum = Nothing
                _Track1 = Nothing
                _Track2 = Nothing
                _Track3 = Nothing
            End If
        End If

        ' At a resolution setting of 200 the images are kept at full size; any other setting
        ' halves both dimensions. For example, a 1700 by 800 scan with divisor 2 becomes 850 by
        ' 400.
        Dim intResolutionDivisor As Integer
        If Settings.ScanningResolution = 200 Then
            intResolutionDivisor = 1
        Else
            intResolutionDivisor = 2
        End If

        Dim bytImage As Byte()
        Dim i As Integer, eiExpressImage As ExpressImage

        ' Images are handled only when the result carries image info with at least one image.
        ' Otherwise Front and Back remain Nothing.
        If Not prResult.ImagesInfo Is Nothing Then
            If prResult.ImagesInfo.NumImages > 0 Then
                ' In express mode only the first image is downloaded, and the device also returns
                ' the result of the next scan, which is kept in NextScanResult.
                If dDevice.ExpressModeEnabled Then
                    If prResult.ImagesInfo.Images(0).ImageSize > 0 Then
                        Dim bitImage As Bitmap = Nothing
                        eiExpressImage = dDevice.DownloadImageExpress(prResult)
                        _NextScanResult = eiExpressImage.ProcessResult
                        Using msStream As New MemoryStream(eiExpressImage.Image)
                            Using bitExpress As Bitmap = DirectCast(System.Drawing.Image.FromStream(msStream), Bitmap)
                                ' The scan is redrawn into a new 24-bit RGB bitmap at the scaled
                                ' size, so the stream-backed bitmap can be disposed at the end of
                                ' the Using block.
                                bitImage = New Bitmap(CInt(Round(bitExpress.Width / intResolutionDivisor)), CInt(Round(bitExpress.Height / intResolutionDivisor)), PixelFormat.Format24bppRgb)
                                Using g As Graphics = Graphics.FromImage(bitImage)
                                    If blnExpress Then
                                        ' A destination rectangle starting at the bottom edge with
                                        ' a negative height draws the image upside down. For
                                        ' example, with a height of 400 the source top row lands
                                        ' at y = 400.
                                        g.DrawImage(bitExpress, New Rectangle(0, CInt(Round(bitExpress.Height / intResolutionDivisor)), CInt(Round(bitExpress.Width / intResolutionDivisor)), CInt(Round(-bitExpress.Height / intResolutionDivisor))))
                                    Else
                                        g.DrawImage(bitExpress, New Rectangle(0, 0, CInt(Round(bitExpress.Width / intResolutionDivisor)), CInt(Round(bitExpress.Height / intResolutionDivisor))))
                                    End If

                                    ' Print text is stamped only on cheque images, and only for
                                    ' the side that the document process's first image describes.
                                    If strResponseType = "CHECK" Then
                                        Select Case dpProcess.Images.Images(0).Side
                                            Case ImageSide.Front
                                                If Settings.ChequePrintingFrontOnImage Then
                                                    ' The double-high style is rendered by stretching
                                                    ' the text horizontally by 2 through the transform
                                                    ' below; every other style uses a factor of 1.
                                                    Dim hscale As Integer = CInt(IIf(dpProcess.Printing.Front.Style = PrintStyle.DoubleHigh, 2, 1))
                                                    Using fntFont As Font = New Font(FontFamily.GenericMonospace, CSng(IIf(dpProcess.Printing.Front.Font = PrintFont.MICR, 17, 27) / intResolutionDivisor), CType(IIf(dpProcess.Printing.Front.Style = PrintStyle.Bold, FontStyle.Bold, FontStyle.Regular), FontStyle), GraphicsUnit.Pixel)
                                                        ' The matrix scales x by hscale, so every x position
                                                        ' passed to DrawString is divided by hscale to land
                                                        ' on the intended pixel. For example, with width
                                                        ' 1700, divisor 1 and hscale 2, x = (1700 - 50) / 2
                                                        ' = 825, which the transform maps back to 1650.
                                                        Using mtxHScale As Matrix = New Matrix(hscale, 0, 0, 1, 0, 0)
                                                            g.Transform = mtxHScale
                                                            ' On the front side, the text runs right to left
                                                            ' from near the right edge and sits a quarter of the
                                                            ' free height down. NoClip lets text that overruns
                                                            ' the edge still be drawn.
                                                            g.DrawString(dpProcess.Printing.Front.Message, fntFont, Brushes.Black, CSng((bitImage.Width - (50 / intResolutionDivisor)) / hscale), CSng((bitImage.Height - fntFont.Height) / 4), New StringFormat(StringFormatFlags.DirectionRightToLeft Or StringFormatFlags.NoWrap Or StringFormatFlags.NoClip))
                                                        End Using
                                                    End Using
                                                End If
                                            ' The back side mirrors the front, but the text starts
                                            ' near the left edge, reads left to right, and is
                                            ' vertically centred (divided by 2 rather than 4).
                                            Case ImageSide.Back
                                                If Settings.ChequePrintingBackOnImage Then
                                                    Dim hscale As Integer = CInt(IIf(dpProcess.Printing.Back.Style = PrintStyle.DoubleHigh, 2, 1))
                                                    Using fntFont As Font = New Font(FontFamily.GenericMonospace, CSng(IIf(dpProcess.Printing.Back.Font = PrintFont.MICR, 17, 27) / intResolutionDivisor), CType(IIf(dpProcess.Printing.Back.Style = PrintStyle.Bold, FontStyle.Bold, FontStyle.Regular), FontStyle), GraphicsUnit.Pixel)
                                                        Using mtxHScale As Matrix = New Matrix(hscale, 0, 0, 1, 0, 0)
                                                            g.Transform = mtxHScale
                                                            g.DrawString(dpProcess.Printing.Back.Message, fntFont, Brushes.Black, CSng((50 / intResolutionDivisor) / hscale), CSng((bitImage.Height - fntFont.Height) / 2), New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip))
                                                        End Using
                                                    End Using
                                                End If
                                        End Select
                                    End If

                                    g.Flush()
                                End Using
                            End Using
                        End Using

                        ' The side's colour flag and the bitmap are set together, so FrontIsColor
                        ' or BackIsColor always describes the bitmap actually stored.
                        If Not bitImage Is Nothing Then
                            Select Case dpProcess.Images.Images(0).Side
                                Case ImageSide.Front
                                    If dpProcess.Images.Images(0).Color = ImageColor.Color Then
                                        ' A colour image is kept in colour only when the
                                        ' configured format is not "TIFF", "JPEG" or "PNG", for
                                        ' example "JPEGCOLOR" or "PNGCOLOR", which SaveImage also
                                        ' accepts. For the three plain formats it is converted to
                                        ' grey.
                                        Select Case If(ResponseType = "CHECK", Settings.ScanningImageFormat, Settings.ScanningImageFormatIDCard)
                                            Case "TIFF", "JPEG", "PNG"
                                                ' ConvertToGreyscale returns a new bitmap, so the
                                                ' scaled original is disposed right away and only
                                                ' the grey copy is kept.
                                                _FrontIsColor = False
                                                _Front = ConvertToGreyscale(bitImage)
                                                bitImage.Dispose()
                                            Case Else
                                                _FrontIsColor = True
                                                _Front = bitImage
                                        End Select
                                    Else
                                        _FrontIsColor = False
                                        _Front = bitImage
                                    End If
                                Case ImageSide.Back
                                    If dpProcess.Images.Images(0).Color = ImageColor.Color Then
                                        Select Case If(ResponseType = "CHECK", Settings.ScanningImageFormat, Settings.ScanningImageFormatIDCard)
                                            Case "TIFF", "JPEG", "PNG"
                                                _BackIsColor = False
                                                _Back = ConvertToGreyscale(bitImage)
                                                bitImage.Dispose()
                                            Case Else
                                                _BackIsColor = True
                                                _Back = bitImage
                                        End Select
                                    Else
                                        _BackIsColor = False
                                        _Back = bitImage
                                    End If
                            End Select

                        End If
                    End If
                Else
                    ' NextScanResult is cleared in this path because only the express download
                    ' returns a following result.
                    _NextScanResult = Nothing
                    ' Cheques download every reported image. Other response types download only
                    ' index 0, so at most one side is filled for them.
                    For i = 0 To CInt(If(strResponseType = "CHECK", prResult.ImagesInfo.NumImages - 1, 0))
                        ' Images reported with size zero are skipped without downloading, leaving
                        ' that side Nothing.
                        If prResult.ImagesInfo.Images(i).ImageSize > 0 Then
                            Dim bitImage As Bitmap = Nothing
                            bytImage = dDevice.DownloadImage(i, prResult)

                            Using msStream As New MemoryStream(bytImage)
                                Using bitScan As Bitmap = DirectCast(System.Drawing.Image.FromStream(msStream), Bitmap)
                                    bitImage = New Bitmap(CInt(Round(bitScan.Width / intResolutionDivisor)), CInt(Round(bitScan.Height / intResolutionDivisor)), PixelFormat.Format24bppRgb)
                                    Using g As Graphics = Graphics.FromImage(bitImage)
                                        ' The steps from here on match the express branch: scale,
                                        ' optional vertical flip, and print stamping. The
                                        ' difference is that the side and colour come from image i
                                        ' rather than image 0.
                                        If blnExpress Then
                                            g.DrawImage(bitScan, New Rectangle(0, CInt(Round(bitScan.Height / intResolutionDivisor)), CInt(Round(bitScan.Width / intResolutionDivisor)), CInt(Round(-bitScan.Height / intResolutionDivisor))))
                                        Else
                                            g.DrawImage(bitScan, New Rectangle(0, 0, CInt(Round(bitScan.Width / intResolutionDivisor)), CInt(Round(bitScan.Height / intResolutionDivisor))))
                                        End If

                                        ' If two images report the same side, the later one
                                        ' replaces the earlier bitmap, and the earlier bitmap is
                                        ' not disposed here.
                                        If strResponseType = "CHECK" Then
                                            Select Case dpProcess.Images.Images(i).Side
                                                Case ImageSide.Front
                                                    If Settings.ChequePrintingFrontOnImage Then
                                                        Dim hscale As Integer = If(dpProcess.Printing.Front.Style = PrintStyle.DoubleHigh, 2, 1)
                                                        Using fntFont As Font = New Font(FontFamily.GenericMonospace, CSng(IIf(dpProcess.Printing.Front.Font = PrintFont.MICR, 17, 27) / intResolutionDivisor), CType(IIf(dpProcess.Printing.Front.Style = PrintStyle.Bold, FontStyle.Bold, FontStyle.Regular), FontStyle), GraphicsUnit.Pixel)
                                                            Using mtxHScale As Matrix = New Matrix(hscale, 0, 0, 1, 0, 0)
                                                                g.Transform = mtxHScale
                                                                g.DrawString(dpProcess.Printing.Front.Message, fntFont, Brushes.Black, CSng((bitImage.Width - (50 / intResolutionDivisor)) / hscale), CSng((bitImage.Height - fntFont.Height) / 4), New StringFormat(StringFormatFlags.DirectionRightToLeft Or StringFormatFlags.NoWrap Or StringFormatFlags.NoClip))
                                                            End Using
                                                        End Using
                                                    End If
                                                Case ImageSide.Back
                                                    If Settings.ChequePrintingBackOnImage Then
                                                        Dim hscale As Integer = If(dpProcess.Printing.Back.Style = PrintStyle.DoubleHigh, 2, 1)
                                                        Using fntFont As Font = New Font(FontFamily.GenericMonospace, CSng(IIf(dpProcess.Printing.Back.Font = PrintFont.MICR, 17, 27) / intResolutionDivisor), CType(IIf(dpProcess.Printing.Back.Style = PrintStyle.Bold, FontStyle.Bold, FontStyle.Regular), FontStyle), GraphicsUnit.Pixel)
                                                            Using mtxHScale As Matrix = New Matrix(hscale, 0, 0, 1, 0, 0)
                                                                g.Transform = mtxHScale
                                                                g.DrawString(dpProcess.Printing.Back.Message, fntFont, Brushes.Black, CSng((50 / intResolutionDivisor) / hscale), CSng((bitImage.Height - fntFont.Height) / 2), New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip))
                                                            End Using
                                                        End Using
                                                    End If
                                            End Select
                                        End If

                                        g.Flush()
                                    End Using
                                End Using
                            End Using

                            ' These are the same greyscale and colour-flag rules as in the express
                            ' branch, applied per downloaded image.
                            If Not bitImage Is Nothing Then
                                Select Case dpProcess.Images.Images(i).Side
                                    Case ImageSide.Front
                                        If dpProcess.Images.Images(i).Color = ImageColor.Color Then
                                            Select Case If(ResponseType = "CHECK", Settings.ScanningImageFormat, Settings.ScanningImageFormatIDCard)
                                                Case "TIFF", "JPEG", "PNG"
                                                    _FrontIsColor = False
                                                    _Front = ConvertToGreyscale(bitImage)
                                                    bitImage.Dispose()
                                                Case Else
                                                    _FrontIsColor = True
                                                    _Front = bitImage
                                            End Select
                                        Else
                                            _FrontIsColor = False
                                            _Front = bitImage
                                        End If
                                    Case ImageSide.Back
                                        If dpProcess.Images.Images(i).Color = ImageColor.Color Then
                                            Select Case If(ResponseType = "CHECK", Settings.ScanningImageFormat, Settings.ScanningImageFormatIDCard)
                                                Case "TIFF", "JPEG", "PNG"
                                                    _BackIsColor = False
                                                    _Back = ConvertToGreyscale(bitImage)
                                                    bitImage.Dispose()
                                                Case Else
                                                    _BackIsColor = True
                                                    _Back = bitImage
                                            End Select
                                        Else
                                            _BackIsColor = False
                                            _Back = bitImage
                                        End If
                                End Select
                            End If
                        End If
                    Next
                End If
            End If
        End If

        RecalculateNames()
    End Sub

    ''' <summary>
    ''' Reports whether a destination folder is configured for this scan's category, so the caller
    ''' can decide whether saving makes sense.
    ''' </summary>
    Public Function TestSavePath() As Boolean
        If ResponseType = "CHECK" Then
            ' This ladder matches MicrDisposition: a non-empty line with no "?" chooses between
            ' the cheque path and the missing-fields path by FieldsValid.
            If Not Me.MICRLine Is Nothing AndAlso Not Me.MICRLine.MicrRaw Is Nothing AndAlso Me.MICRLine.MicrRaw.Length > 0 AndAlso Not Me.MICRLine.MicrRaw.Contains("?") Then
                If Me.MICRLine.FieldsValid Then
                    Return (Not String.IsNullOrEmpty(Settings.ChequeSavePath))
                Else
                    Return (Not String.IsNullOrEmpty(Settings.MicrMissingFieldsSavePath))
                End If
            ElseIf Not Me.MICRLine Is Nothing AndAlso Not Me.MICRLine.MicrRaw Is Nothing AndAlso Me.MICRLine.MicrRaw.Length > 0 Then
                ' This branch is reached when the line is non-empty but contains "?", so it
                ' matches the BadRead category.
                Return (Not String.IsNullOrEmpty(Settings.MicrBadReadSavePath))
            Else
                ' An empty or missing MICR line is treated as a no-read.
                Return (Not String.IsNullOrEmpty(Settings.MicrNoReadSavePath))
            End If
        Else
            ' MSR scans, and any other non-cheque response type, are judged only by the ID-card
            ' save path.
            Return (Not String.IsNullOrEmpty(Settings.IDCardSavePath))
        End If
    End Function

    ''' <summary>
    ''' Returns True when AIF output is disabled, since nothing needs saving, or when amount
    ''' capture, an output folder and both images are present. SaveAif additionally requires a
    ''' non-empty MICR line.
    ''' </summary>
    Public Function TestAifSave() As Boolean
        Return Settings.AifMode = AifMode.Disabled OrElse _
               (Settings.ImagePreviewCaptureAmount AndAlso _
                Not String.IsNullOrEmpty([Settings].AifUploadOutputFolder) AndAlso _
                Not Front Is Nothing AndAlso _
                Not Back Is Nothing)
    End Function

    ''' <summary>
    ''' File names that have no image or no configured path are left as they were, not cleared.
    ''' SaveImages relies on an empty name to skip a side.
    ''' </summary>
    Public Sub RecalculateNames()
        If ResponseType = "CHECK" Then
            ' The cheque branch reads MICRLine fields directly, so it relies on the constructor
            ' having set MICRLine for every "CHECK" scan.
            If Not Front Is Nothing Then
                m_strFrontFileName = modVariableSubstitution.GetChequeFileName(ImageSide.Front, CaptureDateTime, MICRLine.MicrRaw, MICRLine.AuxDomesticOutput, MICRLine.BsbOutput, MICRLine.AccountOutput, DeviceSerial, MICRLine.FieldsValid)
            End If
            If Not Back Is Nothing Then
                m_strBackFileName = modVariableSubstitution.GetChequeFileName(ImageSide.Back, CaptureDateTime, MICRLine.MicrRaw, MICRLine.AuxDomesticOutput, MICRLine.BsbOutput, MICRLine.AccountOutput, DeviceSerial, MICRLine.FieldsValid)
            End If

            ' The amount and account names share the same base built with ImageSide.None. The
            ' "_ACCOUNT" suffix keeps the two ".txt" files from overwriting each other.
            m_strAmountFileName = modVariableSubstitution.GetChequeFileName(ImageSide.None, CaptureDateTime, MICRLine.MicrRaw, MICRLine.AuxDomesticOutput, MICRLine.BsbOutput, MICRLine.AccountOutput, DeviceSerial, MICRLine.FieldsValid)
            m_strAccountFileName = modVariableSubstitution.GetChequeFileName(ImageSide.None, CaptureDateTime, MICRLine.MicrRaw, MICRLine.AuxDomesticOutput, MICRLine.BsbOutput, MICRLine.AccountOutput, DeviceSerial, MICRLine.FieldsValid) + "_ACCOUNT"
        Else
            ' ID-card image names are built only when an ID-card save path is configured.
            ' Otherwise they stay empty and SaveImages writes nothing.
            If Not String.IsNullOrEmpty(Settings.IDCardSavePath) Then
                If Not Front Is Nothing Then
                    m_strFrontFileName = modVariableSubstitution.GetIDCardFileName(ImageSide.Front, CaptureDateTime)
                End If
                If Not Back Is Nothing Then
                    m_strBackFileName = modVariableSubstitution.GetIDCardFileName(ImageSide.Back, CaptureDateTime)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the scan's text data to its destination: cheques send the MICR line and captured
    ''' amount, while stripe reads send all four track values together.
    ''' </summary>
    Public Sub OutputText()
        Select Case ResponseType
            Case "CHECK"
                modDataOutput.DoTextOutput(MICRLine, CapturedAmount)
            Case "MSR"
                ' A stripe read is sent only when all four values exist, which is not the case
                ' after the constructor clears them on a failed parse.
                If Not Me.PanCardNum Is Nothing AndAlso
                    Not Me.Track1 Is Nothing AndAlso
                    Not Me.Track2 Is Nothing AndAlso
                    Not Me.Track3 Is Nothing Then
                    SendScannedMSRDataToKeyboard(Me.PanCardNum, Me.Track1, Me.Track2, Me.Track3)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows the configured notification for a poor MICR read, and only when that category's popup
    ''' is enabled. A good read shows nothing.
    ''' </summary>
    Public Sub ShowMicrPopups()
        Select Case Me.MicrDisposition
            Case MicrDispositionEnum.BadRead
                If Settings.MicrBadReadPopupEnable Then
                    g_objMain.ShowBadDataNotification([Settings].MicrBadReadPopupMessage)
                End If

            Case MicrDispositionEnum.NoRead
                If Settings.MicrNoReadPopupEnable Then
                    g_objMain.ShowBadDataNotification([Settings].MicrNoReadPopupMessage)
                End If

            Case MicrDispositionEnum.MissingFields
                If Settings.MicrMissingFieldsPopupEnable Then
                    g_objMain.ShowBadDataNotification([Settings].MicrMissingFieldsPopupMessage)
                End If

            Case MicrDispositionEnum.GoodRead
                ' No-op.

            Case Else
                ' Reached only if MicrDispositionEnum gains a value that this Select does not
                ' handle.
                Debug.Assert(False)
        End Select
    End Sub

    ''' <summary>
    ''' Each side is written only when it has both a bitmap and a non-empty base name.
    ''' </summary>
    Public Sub SaveImages()
        ' Save Images
        If Not Me.Front Is Nothing AndAlso Not String.IsNullOrEmpty(Me.FrontFileName) Then
            SaveImage(Me.Front, Me.FrontFileName)
        End If
        If Not Me.Back Is Nothing AndAlso Not String.IsNullOrEmpty(Me.BackFileName) Then
            SaveImage(Me.Back, Me.BackFileName)
        End If
    End Sub

    ''' <summary>
    ''' The format setting is chosen by response type, as in the constructor, so the greyscale
    ''' decision made there matches the encoder used here.
    ''' </summary>
    Private Sub SaveImage(bBitmap As Bitmap, strFileNameBase As String)
        ' Get file format.
        Dim strImageFormat As String = If(ResponseType = "CHECK", Settings.ScanningImageFormat, Settings.ScanningImageFormatIDCard)

        ' Save image.
        Select Case strImageFormat
            Case "TIFF"
                SaveTiff(strFileNameBase & ".tif", bBitmap)
            Case "JPEG", "JPEGCOLOR"
                SaveJpeg(strFileNameBase & ".jpg", bBitmap)
            Case "PNG", "PNGCOLOR"
                SavePng(strFileNameBase & ".png", bBitmap)

            ' An unrecognised format string writes no file at all, and no error is raised.
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' The amount text is written only when amount capture is enabled. When the MICR line is empty,
    ''' the no-read capture setting must also include Amount.
    ''' </summary>
    Public Sub SaveAmount()
        ' Save Amount, if applicable
        If Not String.IsNullOrEmpty(Me.AmountFileName) AndAlso Settings.ImagePreviewCaptureAmount Then
            ' MICRLine is read only after the AmountFileName check. For non-cheque scans that name
            ' is never set, so this line is not reached for them.
            If String.IsNullOrEmpty(Me.MICRLine.MicrRaw) Then
                If Settings.MicrNoReadCapture = CaptureFieldsEnum.Amount OrElse Settings.MicrNoReadCapture = CaptureFieldsEnum.Both Then
                    System.IO.File.WriteAllText(Me.AmountFileName & ".txt", Me.CapturedAmount.ToString())
                End If
            Else
                System.IO.File.WriteAllText(Me.AmountFileName & ".txt", Me.CapturedAmount.ToString())
            End If
        End If
    End Sub

    Public Sub SaveAccount()
        ' Save Account, if applicable
        If Not String.IsNullOrEmpty(Me.AccountFileName) Then
            ' The account text is written only for no-reads, since a readable MICR line already
            ' carries the account. It also requires the no-read capture setting to include
            ' Account.
            If String.IsNullOrEmpty(Me.MICRLine.MicrRaw) Then
                If Settings.MicrNoReadCapture = CaptureFieldsEnum.Account OrElse Settings.MicrNoReadCapture = CaptureFieldsEnum.Both Then
                    System.IO.File.WriteAllText(Me.AccountFileName & ".txt", Me.CapturedAccount)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one AIF record from the MICR fields, the captured amount and both images, then writes
    ''' it as XML under a unique name in the configured output folder.
    ''' </summary>
    Public Sub SaveAif()
        Dim aifOutputRecord As New AifRecord

        ' These are the same prerequisites as TestAifSave, plus a non-empty MICR line. If any is
        ' missing, nothing is written and no sequence number is used.
        If Settings.AifMode = AifMode.Disabled OrElse _
           Not Settings.ImagePreviewCaptureAmount OrElse _
           String.IsNullOrEmpty(Settings.AifUploadOutputFolder) OrElse _
           Front Is Nothing OrElse _
           Back Is Nothing OrElse _
           String.IsNullOrEmpty(MICRLine.MicrRaw) Then
            Return
        End If

        ' OPS-12662 - automatic credit detection.
        Dim transcode As Integer
        ' A valid, numeric transaction code between 50 and 899, or between 950 and 999, marks a
        ' credit. For example, "75" is a credit, while "20" and "920" are debits. A missing or
        ' non-numeric code defaults to debit.
        If MICRLine.TranValid AndAlso Int32.TryParse(MICRLine.Tran, transcode) Then
            If (transcode >= 50 AndAlso transcode < 900) OrElse _
               (transcode >= 950 AndAlso transcode < 1000) Then
                aifOutputRecord.DocumentType = DocumentTypeEnum.Credit
            Else
                aifOutputRecord.DocumentType = DocumentTypeEnum.Debit
            End If
        Else
            aifOutputRecord.DocumentType = DocumentTypeEnum.Debit
        End If

        ' For debits, when only the extra auxiliary domestic field is valid, its value is moved
        ' into AuxDom and ExAuxDom is left empty. Credits keep each field in its own slot.
        If aifOutputRecord.DocumentType = DocumentTypeEnum.Debit Then
            If MICRLine.ExtraAuxDomesticValid AndAlso MICRLine.AuxDomesticValid Then
                ' Each field is stripped of "/", "$", "-", "T", "U" and spaces. For example,
                ' "12-345 T" becomes "12345".
                aifOutputRecord.ExAuxDom = MICRLine.ExtraAuxDomestic.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
                aifOutputRecord.AuxDom = MICRLine.AuxDomestic.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
            ElseIf Not MICRLine.ExtraAuxDomesticValid AndAlso MICRLine.AuxDomesticValid Then
                aifOutputRecord.ExAuxDom = ""
                aifOutputRecord.AuxDom = MICRLine.AuxDomestic.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
            ElseIf MICRLine.ExtraAuxDomesticValid AndAlso Not MICRLine.AuxDomesticValid Then
                aifOutputRecord.ExAuxDom = ""
                aifOutputRecord.AuxDom = MICRLine.ExtraAuxDomestic.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
            Else
                aifOutputRecord.ExAuxDom = ""
                aifOutputRecord.AuxDom = ""
            End If
        Else
            If MICRLine.ExtraAuxDomesticValid Then
                aifOutputRecord.ExAuxDom = MICRLine.ExtraAuxDomestic.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
            Else
                aifOutputRecord.ExAuxDom = ""
            End If
            If MICRLine.AuxDomesticValid Then
                aifOutputRecord.AuxDom = MICRLine.AuxDomestic.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
            Else
                aifOutputRecord.AuxDom = ""
            End If
        End If
        ' End OPS-12662.


        If MICRLine.BsbValid Then
            ' BSB, account and transaction code use the same stripping, and an invalid field
            ' becomes an empty string rather than Nothing.
            aifOutputRecord.BSB = MICRLine.Bsb.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
        Else
            aifOutputRecord.BSB = ""
        End If
        If MICRLine.AccountValid Then
            aifOutputRecord.Account = MICRLine.Account.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
        Else
            aifOutputRecord.Account = ""
        End If
        If MICRLine.TranValid Then
            aifOutputRecord.TransactionCode = MICRLine.Tran.Replace("/", "").Replace("$", "").Replace("-", "").Replace("T", "").Replace("U", "").Replace(" ", "")
        Else
            aifOutputRecord.TransactionCode = ""
        End If

        ' If the device serial cannot be read for any reason, an empty serial is used and the
        ' record is still written.
        Dim strSerial As String = String.Empty
        Try
            strSerial = g_objMain.m_pProcessor.Device.DeviceSerial
        Catch ex As Exception
            ' Do nothing. We'll leave it empty.
        End Try

        ' Now for the sequence number.
        Dim intSequence As Integer = AifSequenceNumberStore.GetNextSequence()

        ' The amount, repair flag and MICR line come from this object. The record ID joins the
        ' serial and sequence number with a dot, for example "A1.7".
        aifOutputRecord.Amount = CapturedAmount
        aifOutputRecord.MicrRepaired = MicrRepaired
        aifOutputRecord.CustRecordID = strSerial + "." + intSequence.ToString()
        aifOutputRecord.AifAppointerBranchID = [Settings].AifAppointerBranchID
        aifOutputRecord.AifAppointerBranchName = [Settings].AifAppointerBranchName
        aifOutputRecord.MicrLine = MICRLine.MicrRaw
        aifOutputRecord.SetFrontImage(Front)
        aifOutputRecord.SetBackImage(Back)

        Dim strFileName As String
        ' A custom name format takes precedence. Without one, the name is
        ' "prefix.serial.sequence", or "serial.sequence" when no prefix is set, for example
        ' "BR.A1.7" inside the output folder.
        If Not String.IsNullOrEmpty([Settings].AifFileNameFormat) Then
            strFileName = Path.Combine(Settings.AifUploadOutputFolder, BuildFileName(Settings.AifFileNameFormat, Settings.AifFilePrefix, strSerial, intSequence))
        ElseIf String.IsNullOrEmpty(Settings.AifFilePrefix) Then
            strFileName = Path.Combine(Settings.AifUploadOutputFolder, strSerial + "." + intSequence.ToString)
        Else
            strFileName = Path.Combine(Settings.AifUploadOutputFolder, Settings.AifFilePrefix + "." + strSerial + "." + intSequence.ToString)
        End If

        ' The ".xml" extension is added here, along with a numeric suffix if a file with that name
        ' already exists.
        strFileName = GetFreeFileName(strFileName, ".xml")
        ' Each AIF mode has its own save method. Any mode other than these two writes no file,
        ' even though a sequence number has already been taken.
        Select Case Settings.AifMode
            Case AifMode.AifRaw
                aifOutputRecord.SaveAifRaw(strFileName)
            Case AifMode.AifAggregated
                aifOutputRecord.SaveAifIntermediate(strFileName)
        End Select

    End Sub

    ''' <summary>
    ''' Fills the configured format with the prefix, serial, sequence number, current date
    ''' (yyyyMMdd) and time to milliseconds (HHmmssfff), keyed by the characters below. The "%" key
    ''' maps to itself.
    ''' </summary>
    Private Function BuildFileName(strFormat As String, strPrefix As String, strSerial As String, intSequence As Integer) As String
        Dim dtNow As Date = Date.Now

        Dim vpProcessor As New VariableProcessor(strFormat)
        vpProcessor("%"c) = "%"
        vpProcessor("p"c) = strPrefix
        vpProcessor("s"c) = strSerial
        vpProcessor("n"c) = intSequence.ToString()
        vpProcessor("d"c) = dtNow.ToString("yyyyMMdd")
        vpProcessor("t"c) = dtNow.ToString("HHmmssfff")

        Dim strOutput As String = vpProcessor.Process()

        ' Invalid file-name characters are removed after substitution, including path separators.
        ' This means the format cannot create subfolders, and such characters inside the prefix or
        ' serial are dropped too.
        For Each c As Char In Path.GetInvalidFileNameChars()
            strOutput = strOutput.Replace(c, "")
        Next

        Return strOutput
    End Function

    ''' <summary>
    ''' Returns the first name that does not exist yet, trying the base name first and then numbered
    ''' variants. For example, "BR.A1.7.xml" becomes "BR.A1.7 (1).xml", then "BR.A1.7 (2).xml".
    ''' </summary>
    Private Function GetFreeFileName(strBaseName As String, strExtension As String) As String
        Dim strFileName As String = strBaseName + strExtension

        Dim i As Integer
        While File.Exists(strFileName)
            i = i + 1
            strFileName = strBaseName + " (" + i.ToString() + ")" + strExtension
        End While

        Return strFileName
    End Function

    ''' <summary>
    ''' JPEG files are written as 24-bit colour at quality 50, which applies both to the grey copies
    ''' and to images kept in colour.
    ''' </summary>
    Private Sub SaveJpeg(strFileName As String, bmpImage As Bitmap)
        ' Configure encoder parameters.
        Dim mQualityEncoderParameters As New EncoderParameters(2)
        mQualityEncoderParameters.Param(0) = New EncoderParameter(Encoder.ColorDepth, CLng(24))
        mQualityEncoderParameters.Param(1) = New EncoderParameter(Encoder.Quality, CLng(50))

        ' Find codec & save.
        Dim mImageCodecInfo As ImageCodecInfo = GetCodec(ImageFormat.Jpeg)
        bmpImage.Save(strFileName, mImageCodecInfo, mQualityEncoderParameters)
    End Sub

    Private Sub SavePng(strFileName As String, bmpImage As Bitmap)
        bmpImage.Save(strFileName, ImageFormat.Png)
    End Sub

    ''' <summary>
    ''' TIFF files are requested at a colour depth of 1 with LZW compression, so the saved file is
    ''' bilevel even though the bitmap is grey.
    ''' </summary>
    Private Sub SaveTiff(strFileName As String, bmpImage As Bitmap)
        ' Configure encoder parameters.
        Dim mQualityEncoderParameters As New EncoderParameters(2)
        mQualityEncoderParameters.Param(0) = New EncoderParameter(Encoder.ColorDepth, CLng(1))
        mQualityEncoderParameters.Param(1) = New EncoderParameter(Encoder.Compression, CLng(EncoderValue.CompressionLZW))

        ' Find codec & Save.
        Dim mImageCodecInfo As ImageCodecInfo = GetCodec(ImageFormat.Tiff)
        bmpImage.Save(strFileName, mImageCodecInfo, mQualityEncoderParameters)
    End Sub

    ''' <summary>
    ''' Finds the installed encoder whose format ID matches the given format, and returns Nothing
    ''' when none matches.
    ''' </summary>
    Private Function GetCodec(ByVal ifFormat As ImageFormat) As ImageCodecInfo
        Dim CurrCodec As ImageCodecInfo
        For Each CurrCodec In ImageCodecInfo.GetImageEncoders()
            If CurrCodec.FormatID = ifFormat.Guid Then
                Return CurrCodec
            End If
        Next CurrCodec
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a new bitmap and leaves the input untouched, so the caller must dispose the
    ''' original.
    ''' </summary>
    Private Function ConvertToGreyscale(ByVal bBitmap As Bitmap) As Bitmap
        Dim bBitmapGray As Bitmap = New Bitmap(bBitmap.Width, bBitmap.Height)

        ' Each output channel is set to 0.3 R + 0.59 G + 0.11 B, and alpha passes through
        ' unchanged. For example, pure red (255, 0, 0) becomes about 76 in all three channels.
        Dim cmMatrix As ColorMatrix = New ColorMatrix(New Single()() {New Single() {0.3F, 0.3F, 0.3F, 0, 0}, New Single() {0.59F, 0.59F, 0.59F, 0, 0}, New Single() {0.11F, 0.11F, 0.11F, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}})

        Using g As Graphics = Graphics.FromImage(bBitmapGray)
            Using iaAttributes As ImageAttributes = New ImageAttributes
                iaAttributes.SetColorMatrix(cmMatrix)
                g.DrawImage(bBitmap, New Rectangle(0, 0, bBitmap.Width, bBitmap.Height), 0, 0, bBitmap.Width, bBitmap.Height, GraphicsUnit.Pixel, iaAttributes)
            End Using
            g.Flush()
        End Using

        Return bBitmapGray
    End Function
#End Region

#Region " IDisposable Support "
    ''' <summary>
    ''' Only the two image bitmaps are released. The flag is set even when the call is not
    ''' disposing, so a later call will not dispose them.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.m_blnDisposed Then
            If disposing Then
                If Not Front Is Nothing Then
                    Front.Dispose()
                End If
                If Not Back Is Nothing Then
                    Back.Dispose()
                End If
            End If
        End If
        Me.m_blnDisposed = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared here, so this call has no finalizer to skip in this class
        ' itself.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
