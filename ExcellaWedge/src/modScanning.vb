''' <summary>
''' Runs one scanning pass on a VeldaNo scanner and routes each result to output or preview.
''' GetScanData chooses the path. A device that supports all-mode gets a single combined request.
''' Otherwise it gets a manual cheque scan, then an auto-feed batch, then an ID card scan, each
''' depending on what the feeders report, and then an MSR read if the device supports one. Each
''' Perform method builds a DocumentProcess from Settings and device capabilities, and calls
''' ProcessDocument. When the return code is 0 it passes the result to ProcessScannedImage, which
''' walks the chained results, increments and saves Settings.ScanNumber, and either previews through
''' PerformAction or writes output directly.
''' </summary>
Module modScanning
    ''' <summary>
    ''' Handles one document only and has no loop, so a second cheque in the manual feeder waits for
    ''' the next GetScanData call. blnExpress comes from the device status and is passed through
    ''' unchanged.
    ''' </summary>
    Private Sub PerformChequeManualScan(dDevice As VeldaNo.Device, blnExpress As Boolean)
        Try
            ' dtStart is taken before the device call and serves both as input to the endorsement
            ' text and as the timestamp of the first result, so the printed text and the recorded
            ' scan time agree.
            Dim dtStart As Date = Now()
            Dim dcCaps As VeldaNo.DeviceCapabilities = dDevice.GetDeviceCapabilities()

            'Determine what type of processing to request depending on settings and capabilities
            Dim dpProcess As VeldaNo.DocumentProcess
            ' The TIFF setting takes precedence over device colour support, so a colour-capable
            ' device still gets the mono TIFF process. Colour needs both device support and a
            ' JPEGCOLOR or PNGCOLOR setting. Every other case, including any other format string,
            ' falls back to grey bitmaps.
            If Settings.ScanningImageFormat = "TIFF" Then
                dpProcess = VeldaNo.DocumentProcess.MonoCheckTiffFrontAndBack
            Else
                If dDevice.DeviceSupportsColorScan Then
                    If Settings.ScanningImageFormat = "JPEGCOLOR" OrElse Settings.ScanningImageFormat = "PNGCOLOR" Then
                        dpProcess = VeldaNo.DocumentProcess.ColorCheckBitmapFrontAndBack
                    Else
                        dpProcess = VeldaNo.DocumentProcess.GrayCheckBitmapFrontAndBack
                    End If
                Else
                    dpProcess = VeldaNo.DocumentProcess.GrayCheckBitmapFrontAndBack
                End If
            End If

            'Set paramaters
            dpProcess.Images.MonochromeFilterOffset = 1
            ' Print text, fonts and styles are set even when endorsement stays off below; whether
            ' anything is printed depends only on the Endorse flags.
            dpProcess.Printing.Front.Message = GetChequePrintTextFront(dtStart)
            ' IIf maps the setting to an index into the font array: True picks Large (1), False
            ' picks Small (0).
            dpProcess.Printing.Front.Font = New VeldaNo.PrintFont() {VeldaNo.PrintFont.Small, VeldaNo.PrintFont.Large}(IIf(Settings.ChequePrintingFrontLarge, 1, 0))
            ' Array.IndexOf matches the setting exactly and case-sensitively against Normal, Bold
            ' and Wide, giving 0, 1 or 2; for example Bold gives 1 and so PrintStyle.Bold. Any
            ' other string gives -1, indexing the array then throws, and the Catch below logs it,
            ' so no scan is taken.
            dpProcess.Printing.Front.Style = New VeldaNo.PrintStyle() {VeldaNo.PrintStyle.Normal, VeldaNo.PrintStyle.Bold, VeldaNo.PrintStyle.Wide}(System.Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingFrontStyle))
            dpProcess.Printing.Back.Message = GetChequePrintTextBack(dtStart)
            dpProcess.Printing.Back.Font = New VeldaNo.PrintFont() {VeldaNo.PrintFont.Small, VeldaNo.PrintFont.Large}(IIf(Settings.ChequePrintingBackLarge, 1, 0))
            dpProcess.Printing.Back.Style = New VeldaNo.PrintStyle() {VeldaNo.PrintStyle.Normal, VeldaNo.PrintStyle.Bold, VeldaNo.PrintStyle.Wide}(System.Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingBackStyle))
            ' Endorsement is only requested when the setting is on and the device reports Front or
            ' Both. A Back-only device never prints the front text. The flags are OR'ed, so front
            ' and back can both be set.
            If Settings.ChequePrintingFrontOnCheque AndAlso (dcCaps.Endorse = VeldaNo.FrontBackCaps.Front Or dcCaps.Endorse = VeldaNo.FrontBackCaps.Both) Then dpProcess.Process.Endorse = dpProcess.Process.Endorse Or VeldaNo.ProcessEndorse.Front
            If Settings.ChequePrintingBackOnCheque AndAlso (dcCaps.Endorse = VeldaNo.FrontBackCaps.Back Or dcCaps.Endorse = VeldaNo.FrontBackCaps.Both) Then dpProcess.Process.Endorse = dpProcess.Process.Endorse Or VeldaNo.ProcessEndorse.Back
            ' Manual makes this call take the document from the manual feeder.
            dpProcess.Process.DocumentFeed = VeldaNo.ProcessDocumentFeed.Manual

            'Process document
            Dim prResult As VeldaNo.ProcessResult = dDevice.ProcessDocument(dpProcess)
            ' A Nothing result leaves nothing to hand on, so the method returns without logging
            ' anything.
            If prResult Is Nothing Then Exit Sub

            'Process result
            If prResult.CommandStatus.ReturnCode = 0 Then
                ' ProcessScannedImage advances the scan number, once for each result.
                ProcessScannedImage(dDevice, dpProcess, prResult, "CHECK", dtStart, blnExpress, dDevice.DeviceSerial)
            End If
        Catch ex2 As Threading.ThreadAbortException
            ' Rethrowing lets a thread abort propagate instead of being swallowed by the general
            ' handler below, which only logs and returns normally.
            Throw
        Catch ex As Exception
            Log.WriteException("PerformChequeManualScan", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Feeds documents from the autofeeder one at a time. The configuration is the same as the
    ''' manual path, but here the document request is repeated until the feeder empties or a request
    ''' fails.
    ''' </summary>
    Private Sub PerformChequeAutoScan(dDevice As VeldaNo.Device, blnExpress As Boolean)
        Try
            Dim dtStart As Date = Now()
            Dim dcCaps As VeldaNo.DeviceCapabilities = dDevice.GetDeviceCapabilities()

            'Determine what type of processing to request depending on settings and capabilities
            Dim dpProcess As VeldaNo.DocumentProcess
            If Settings.ScanningImageFormat = "TIFF" Then
                dpProcess = VeldaNo.DocumentProcess.MonoCheckTiffFrontAndBack
            Else
                If dDevice.DeviceSupportsColorScan Then
                    If Settings.ScanningImageFormat = "JPEGCOLOR" OrElse Settings.ScanningImageFormat = "PNGCOLOR" Then
                        dpProcess = VeldaNo.DocumentProcess.ColorCheckBitmapFrontAndBack
                    Else
                        dpProcess = VeldaNo.DocumentProcess.GrayCheckBitmapFrontAndBack
                    End If
                Else
                    dpProcess = VeldaNo.DocumentProcess.GrayCheckBitmapFrontAndBack
                End If
            End If

            'Set paramaters
            dpProcess.Images.MonochromeFilterOffset = 1
            dpProcess.Printing.Front.Message = GetChequePrintTextFront(dtStart)
            dpProcess.Printing.Front.Font = New VeldaNo.PrintFont() {VeldaNo.PrintFont.Small, VeldaNo.PrintFont.Large}(IIf(Settings.ChequePrintingFrontLarge, 1, 0))
            dpProcess.Printing.Front.Style = New VeldaNo.PrintStyle() {VeldaNo.PrintStyle.Normal, VeldaNo.PrintStyle.Bold, VeldaNo.PrintStyle.Wide}(System.Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingFrontStyle))
            dpProcess.Printing.Back.Message = GetChequePrintTextBack(dtStart)
            dpProcess.Printing.Back.Font = New VeldaNo.PrintFont() {VeldaNo.PrintFont.Small, VeldaNo.PrintFont.Large}(IIf(Settings.ChequePrintingBackLarge, 1, 0))
            dpProcess.Printing.Back.Style = New VeldaNo.PrintStyle() {VeldaNo.PrintStyle.Normal, VeldaNo.PrintStyle.Bold, VeldaNo.PrintStyle.Wide}(System.Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingBackStyle))
            If Settings.ChequePrintingFrontOnCheque AndAlso (dcCaps.Endorse = VeldaNo.FrontBackCaps.Front Or dcCaps.Endorse = VeldaNo.FrontBackCaps.Both) Then dpProcess.Process.Endorse = dpProcess.Process.Endorse Or VeldaNo.ProcessEndorse.Front
            If Settings.ChequePrintingBackOnCheque AndAlso (dcCaps.Endorse = VeldaNo.FrontBackCaps.Back Or dcCaps.Endorse = VeldaNo.FrontBackCaps.Both) Then dpProcess.Process.Endorse = dpProcess.Process.Endorse Or VeldaNo.ProcessEndorse.Back

            'Process document(s)
            Dim dsStatus As VeldaNo.DeviceStatus
            Dim prResult As VeldaNo.ProcessResult
            Dim intScanCount As Integer
            ' Example: three cheques loaded and all succeed; after the third, the status no longer
            ' reports DocumentPresent and the loop ends. If the second returns a non-zero code,
            ' the loop stops after it and the third stays in the feeder for a later pass. Because
            ' the condition uses Or, both parts are evaluated each time.
            Do
                'Call Process Document
                dpProcess.Process.DocumentFeed = VeldaNo.ProcessDocumentFeed.Autofeed
                prResult = dDevice.ProcessDocument(dpProcess)
                ' A Nothing result ends the whole batch, not just this pass, so any documents
                ' still loaded are left in the feeder.
                If prResult Is Nothing Then Exit Sub

                'Process result
                If prResult.CommandStatus.ReturnCode = 0 Then
                    intScanCount += 1
                    ' Each successful document is fully output or previewed before the next one is
                    ' fed. Every document in the batch receives the same dtStart, both in its
                    ' print text and as its first timestamp.
                    ProcessScannedImage(dDevice, dpProcess, prResult, "CHECK", dtStart, blnExpress, dDevice.DeviceSerial)
                End If

                'Check status
                dsStatus = dDevice.ReadDeviceStatus()
            Loop Until dsStatus.AutoFeeder <> VeldaNo.FeederState.DocumentPresent Or prResult.CommandStatus.ReturnCode <> 0
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Log.WriteException("PerformChequeAutoScan", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Scans one card from the ID feeder. There is no endorsement printing, and express is always
    ''' passed as False.
    ''' </summary>
    Private Sub PerformIDCardScan(dDevice As VeldaNo.Device)
        Try
            Dim dtStart As Date = Now()

            'Determine what type of processing to request depending on settings and capabilities
            Dim dpProcess As VeldaNo.DocumentProcess
            ' The TIFF choice reads the general ScanningImageFormat, while the colour choice reads
            ' ScanningImageFormatIDCard. When the general setting is TIFF, the ID card setting is
            ' therefore not consulted.
            If Settings.ScanningImageFormat = "TIFF" Then
                dpProcess = VeldaNo.DocumentProcess.MonoIDTiff
            Else
                If dDevice.DeviceSupportsColorScan Then
                    If Settings.ScanningImageFormatIDCard = "JPEGCOLOR" OrElse Settings.ScanningImageFormatIDCard = "PNGCOLOR" Then
                        dpProcess = VeldaNo.DocumentProcess.ColorIDBitmap
                    Else
                        dpProcess = VeldaNo.DocumentProcess.GrayIDBitmap
                    End If
                Else
                    dpProcess = VeldaNo.DocumentProcess.GrayIDBitmap
                End If
            End If
            dpProcess.Images.MonochromeFilterOffset = 1
            dpProcess.Process.DocumentFeed = VeldaNo.ProcessDocumentFeed.IDCard

            'Process document
            Dim prResult As VeldaNo.ProcessResult = dDevice.ProcessDocument(dpProcess)
            If prResult Is Nothing Then Exit Sub

            'Process result
            If prResult.CommandStatus.ReturnCode = 0 Then
                ProcessScannedImage(dDevice, dpProcess, prResult, "IDCARD", dtStart, False, dDevice.DeviceSerial)
            End If
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Log.WriteException("PerformIDCardScan", ex)
        End Try
    End Sub
    ''' <summary>
    ''' GetScanData calls this on every non-all-mode pass for any device that supports MSR, whether
    ''' or not a card is waiting, so the feed timeout set below bounds how long each pass can wait
    ''' here.
    ''' </summary>
    Private Sub PerformMSRScan(dDevice As VeldaNo.Device)
        Try
            Dim dtStart As Date = Now()

            'Setup process
            Dim dpProcess As VeldaNo.DocumentProcess = VeldaNo.DocumentProcess.MagStripe
            dpProcess.Process.DocumentFeedTimeout = 2000

            'Process document
            Dim prResult As VeldaNo.ProcessResult = dDevice.ProcessDocument(dpProcess)
            If prResult Is Nothing Then Exit Sub

            'Process result
            If prResult.CommandStatus.ReturnCode = 0 Then
                ' The timestamp is taken when the read has returned, not at dtStart, so it marks
                ' when the stripe data came back.
                ProcessScannedImage(dDevice, dpProcess, prResult, "MSR", Now(), False, dDevice.DeviceSerial)
            End If
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Log.WriteException("PerformMSRScan", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Makes a single ProcessDocument call for all document kinds without choosing a feed. The
    ''' response type reported by the device decides how the result is handled downstream. This
    ''' method has no Try of its own, so its exceptions go to GetScanData, which passes on
    ''' everything except thread aborts to its caller.
    ''' </summary>
    Private Sub PerformAllScan(dDevice As VeldaNo.Device)
        Dim dtStart As Date = Now()
        Dim dcCaps As VeldaNo.DeviceCapabilities = dDevice.GetDeviceCapabilities()

        'Determine what type of processing to request depending on settings and capabilities
        Dim dpProcess As VeldaNo.DocumentProcess
        If Settings.ScanningImageFormat = "TIFF" Then
            dpProcess = VeldaNo.DocumentProcess.MonoAllTiffFrontAndBack
        Else
            If dDevice.DeviceSupportsColorScan Then
                ' One process covers both cheques and ID cards, so colour is chosen when either
                ' the cheque or the ID card setting asks for it.
                If Settings.ScanningImageFormat = "JPEGCOLOR" OrElse Settings.ScanningImageFormat = "PNGCOLOR" OrElse Settings.ScanningImageFormatIDCard = "JPEGCOLOR" OrElse Settings.ScanningImageFormatIDCard = "PNGCOLOR" Then
                    dpProcess = VeldaNo.DocumentProcess.ColorAllBitmapFrontAndBack
                Else
                    dpProcess = VeldaNo.DocumentProcess.GreyAllBitmapFrontAndBack
                End If
            Else
                dpProcess = VeldaNo.DocumentProcess.GreyAllBitmapFrontAndBack
            End If
        End If

        'Set paramaters
        dpProcess.Images.MonochromeFilterOffset = 1
        dpProcess.Printing.Front.Message = GetChequePrintTextFront(dtStart)
        dpProcess.Printing.Front.Font = New VeldaNo.PrintFont() {VeldaNo.PrintFont.Small, VeldaNo.PrintFont.Large}(IIf(Settings.ChequePrintingFrontLarge, 1, 0))
        dpProcess.Printing.Front.Style = New VeldaNo.PrintStyle() {VeldaNo.PrintStyle.Normal, VeldaNo.PrintStyle.Bold, VeldaNo.PrintStyle.Wide}(System.Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingFrontStyle))
        dpProcess.Printing.Back.Message = GetChequePrintTextBack(dtStart)
        dpProcess.Printing.Back.Font = New VeldaNo.PrintFont() {VeldaNo.PrintFont.Small, VeldaNo.PrintFont.Large}(IIf(Settings.ChequePrintingBackLarge, 1, 0))
        dpProcess.Printing.Back.Style = New VeldaNo.PrintStyle() {VeldaNo.PrintStyle.Normal, VeldaNo.PrintStyle.Bold, VeldaNo.PrintStyle.Wide}(System.Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingBackStyle))
        If Settings.ChequePrintingFrontOnCheque AndAlso (dcCaps.Endorse = VeldaNo.FrontBackCaps.Front Or dcCaps.Endorse = VeldaNo.FrontBackCaps.Both) Then dpProcess.Process.Endorse = dpProcess.Process.Endorse Or VeldaNo.ProcessEndorse.Front
        If Settings.ChequePrintingBackOnCheque AndAlso (dcCaps.Endorse = VeldaNo.FrontBackCaps.Back Or dcCaps.Endorse = VeldaNo.FrontBackCaps.Both) Then dpProcess.Process.Endorse = dpProcess.Process.Endorse Or VeldaNo.ProcessEndorse.Back

        'Process document
        Log.Write(Log.LogLevel.Verbose, "Processing document...")
        Dim prResult As VeldaNo.ProcessResult = dDevice.ProcessDocument(dpProcess)
        If prResult Is Nothing Then Exit Sub

        'Process result
        Log.Write(Log.LogLevel.Verbose, "Result: " & prResult.CommandStatus.ReturnCode)
        If prResult.CommandStatus.ReturnCode = 0 Then
            ' The device's ResponseType is used as the document type, and only a value equal to
            ' CHECK can reach the preview actions in ProcessScannedImage.
            ProcessScannedImage(dDevice, dpProcess, prResult, prResult.CommandStatus.ResponseType, dtStart, False, dDevice.DeviceSerial)
        End If
    End Sub
    ''' <summary>
    ''' Walks a chain of results: each ScanData supplies NextScanResult, and the loop continues
    ''' until that is Nothing. Every result, first or chained, increments and saves the scan number
    ''' before it is parsed, so a later failure or a declined duplicate still uses up a number.
    ''' </summary>
    Private Sub ProcessScannedImage(dDevice As VeldaNo.Device, dpProcess As VeldaNo.DocumentProcess, prResult As VeldaNo.ProcessResult, strResponseType As String, dDateTime As Date, blnExpress As Boolean, strDeviceSerial As String)
        Try
            'Process clever multiple images
            While prResult IsNot Nothing
                'Increment scan number
                Settings.ScanNumber += 1
                ' Saving right after the increment keeps the stored counter up to date even if
                ' parsing or output of this scan then throws.
                Settings.SaveSettings()

                'Retrieve data from driver and parse
                Using sdScan As New ScanData(dDevice, dpProcess, prResult, strResponseType, dDateTime, blnExpress, strDeviceSerial)
                    'Display popups first
                    sdScan.ShowMicrPopups()

                    'Preview settings
                    If Settings.ImagePreviewEnabled AndAlso strResponseType = "CHECK" AndAlso dDevice.ExpressModeEnabled = False Then
                        ' Each MICR outcome maps to its own configured action. A disposition not
                        ' listed here performs no action, so that scan is neither output nor
                        ' saved.
                        Select Case sdScan.MicrDisposition
                            Case MicrDispositionEnum.GoodRead
                                PerformAction(sdScan, Settings.ScanActionGoodRead)
                            Case MicrDispositionEnum.BadRead
                                PerformAction(sdScan, Settings.ScanActionBadRead)
                            Case MicrDispositionEnum.NoRead
                                PerformAction(sdScan, Settings.ScanActionNoRead)
                            Case MicrDispositionEnum.MissingFields
                                PerformAction(sdScan, Settings.ScanActionMissingFields)
                        End Select
                    Else
                        'Check for duplicates if preview is disabled
                        If ScanHistory.CheckDuplicates(sdScan) Then
                            ' Button2 makes No the default. Answering anything other than Yes
                            ' exits the whole method, so later results in the chain are dropped
                            ' too.
                            If MessageBox.Show("Duplicate cheque scan detected. Do you wish to proceed?", "Duplicate Scan", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                                Exit Sub
                            End If
                        End If

                        '====== Preview disabled ====================================================================================

                        'No preview required, just output data
                        sdScan.OutputText()
                        sdScan.SaveImages()
                    End If

                    'Repeat if multiple images for a check write/single front
                    prResult = sdScan.NextScanResult
                    ' Chained results get the time their own pass starts rather than the original
                    ' start time.
                    dDateTime = Now()
                End Using
            End While
        Catch ex2 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Log.WriteException("ProcessScannedImage", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The two actions differ in when the text goes out. PreviewThenOutput writes nothing unless
    ''' the preview closes with OK. OutputThenPreview sends the text first, so it is out even if the
    ''' preview is cancelled. Any other action value does nothing, so the scan is neither output nor
    ''' saved.
    ''' </summary>
    Private Sub PerformAction(sdScan As ScanData, saeAction As ScanActionEnum)
        Select Case saeAction
            Case ScanActionEnum.PreviewThenOutput
                Using f As New frmImagePreview
                    f.Scan = sdScan
                    If f.ShowDialog() = DialogResult.OK Then
                        sdScan.SaveImages()
                        sdScan.OutputText()
                        sdScan.SaveAmount()
                        sdScan.SaveAccount()
                        sdScan.SaveAif()
                    End If
                End Using

            Case ScanActionEnum.OutputThenPreview
                sdScan.OutputText()
                Using f As New frmImagePreview
                    f.Scan = sdScan
                    If f.ShowDialog() = DialogResult.OK Then
                        sdScan.SaveImages()
                        sdScan.SaveAmount()
                        sdScan.SaveAccount()
                        sdScan.SaveAif()
                    End If
                End Using

        End Select
    End Sub
    ''' <summary>
    ''' Entry point for one scanning pass. On a non-all-mode device one pass can run up to four
    ''' scans: manual, auto batch, ID card and MSR, in that order.
    ''' </summary>
    Public Sub GetScanData(dDevice As VeldaNo.Device)
        Try
            ' All-mode devices take the single combined request and skip every feeder check and
            ' the MSR read below.
            If dDevice.DeviceSupportsAllMode Then
                PerformAllScan(dDevice)
            Else
                'Get starting status
                Dim dsStatus As VeldaNo.DeviceStatus = dDevice.ReadDeviceStatus()

                'If doc found in manual then process
                'Use currently active feeder in case of newer model scanners that can have documents loaded and scanned automatically
                'e.g. manual feeder document should override auto feeder documents
                If dsStatus.ManualFeeder = VeldaNo.FeederState.DocumentPresent Then PerformChequeManualScan(dDevice, dsStatus.ExpressEnabled)
                ' Status is re-read after the batch. If it ends while documents are still loaded,
                ' for example after a failed document, the next call starts another batch.
                If dsStatus.AutoFeeder = VeldaNo.FeederState.DocumentPresent Then
                    ' The auto feeder test above reads the starting status, which is not refreshed
                    ' after a manual scan, so it reflects the feeders as they were before the
                    ' manual document was taken.
                    PerformChequeAutoScan(dDevice, dsStatus.ExpressEnabled)
                    dsStatus = dDevice.ReadDeviceStatus()
                End If
                ' The ID card feeder is checked only after the auto feeder is no longer DocumentPresent.
                If dsStatus.IDFeeder = VeldaNo.FeederState.DocumentPresent Then PerformIDCardScan(dDevice)

                'Process MSR if enabled
                If dDevice.DeviceSupportsMSR Then PerformMSRScan(dDevice)
            End If
        Catch ex2 As Threading.ThreadAbortException
            ' Only thread aborts are handled here. Exceptions from the feeder-specific scans are
            ' already logged inside them, while anything thrown by PerformAllScan reaches the
            ' caller.
            Throw
        End Try
    End Sub
End Module
