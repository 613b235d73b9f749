Imports System.IO
Imports VeldaNo
Imports ExcellaWedge

''' <summary>
''' One cheque through the wedge's own path against the scanner's stand-in and the keyboard's
''' stand-in: modScanning.GetScanData on a network device, ScanData, modDataOutput, clsSendKeys.
''' </summary>
Public Class ChequeScanTests
    Implements IClassFixture(Of ScannerStandIn)

    Private ReadOnly m_sisStub As ScannerStandIn

    Public Sub New(ByVal sisStub As ScannerStandIn)
        m_sisStub = sisStub
    End Sub

    ''' <summary>
    ''' EXCELLASTX scans in ALL mode; the first EXCELLA has none, so its autofeeder is polled. Either
    ''' way the cheque takes one scan number.
    ''' </summary>
    <Theory>
    <InlineData("EXCELLASTX")>
    <InlineData("EXCELLA")>
    Public Sub ChequeIsScannedTypedAndSaved(ByVal strMachine As String)
        Dim strFolder As String = Path.Combine(Path.GetTempPath, "cheques-" & Guid.NewGuid.ToString("N"))
        Dim strTyped As String = Path.Combine(strFolder, "typed.txt")
        Dim stsOld As clsSettings = modGeneral.Settings
        ' A cheque number of each machine's own, so the second is no duplicate of the first.
        Dim strCheque As String = "0001" & strMachine.Length.ToString("00")
        Directory.CreateDirectory(strFolder)
        modGeneral.Settings = New clsSettings With {.ImagePreviewEnabled = False, .ChequeSavePath = strFolder, .ChequeSaveAddDate = False, .ChequeSaveAddTime = False}
        Environment.SetEnvironmentVariable("EXCELLA_TYPED_FILE", strTyped)
        Try
            ChequeRules.LoadFormat("<CHEQNO><9> <BSB><9> <ACCNO><13>", "<BSB>,999,False,0,32,-1,True,False,False,False,False,32,32,False,45,<9>")
            Using sisStub As New ScannerStandIn(strMachine), dDevice As Device = Device.CreateEthernetDevice(sisStub.Address)
                sisStub.Drop("t1.chq", "U" & strCheque & "U 062-000T 12345678U 13 /0000012500/")
                dDevice.DriverTimeout = 5000
                dDevice.OpenDevice()
                modScanning.GetScanData(dDevice)
            End Using

            Assert.Equal(strCheque & vbTab & "062000" & vbTab & "12345678" & vbCr, File.ReadAllText(strTyped))
            Assert.Equal(1, modGeneral.Settings.ScanNumber)
            Assert.True(File.Exists(Path.Combine(strFolder, "Cheque_" & strCheque & "_062000_12345678_FRONT.jpg")))
            Assert.True(File.Exists(Path.Combine(strFolder, "Cheque_" & strCheque & "_062000_12345678_BACK.jpg")))
        Finally
            modGeneral.Settings = stsOld
            Directory.Delete(strFolder, True)
        End Try
    End Sub

    ''' <summary>
    ''' A polled autofeed batch that fails (here on an unknown print style) while the cheque stays
    ''' in the feeder ends the call, so the device thread can go on to its other work.
    ''' </summary>
    <Fact>
    Public Sub FailingAutofeedBatchEndsTheCall()
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings With {.ChequePrintingFrontStyle = "bold"}
        Try
            Using sisStub As New ScannerStandIn("EXCELLA"), dDevice As Device = Device.CreateEthernetDevice(sisStub.Address)
                sisStub.Drop("f1.chq", "U000123U 062-000T 12345678U 13 /0000012500/")
                dDevice.DriverTimeout = 5000
                dDevice.OpenDevice()
                Assert.True(Threading.Tasks.Task.Run(Sub() modScanning.GetScanData(dDevice)).Wait(20000))
            End Using
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    ''' <summary>
    ''' An accepted cheque's AIF record: transaction codes 50 to 899 and 950 to 999 are credits, the
    ''' rest debits; fields are cleaned and zero filled; the file takes the next sequence number,
    ''' from the settings or from the sequence file.
    ''' </summary>
    <Theory>
    <InlineData("13", AifMode.AifRaw, AifSequenceNumberSource.Settings, "DOCTYPE", "DBT")>
    <InlineData("960", AifMode.AifRaw, AifSequenceNumberSource.External, "DOCTYPE", "CRT")>
    <InlineData("50", AifMode.AifAggregated, AifSequenceNumberSource.Settings, "DocumentType", "Credit")>
    Public Sub AcceptedChequeWritesItsAifRecord(ByVal strTran As String, ByVal amMode As AifMode, ByVal asnsSource As AifSequenceNumberSource, ByVal strTypeElement As String, ByVal strType As String)
        Dim strFolder As String = Path.Combine(Path.GetTempPath, "aif-" & Guid.NewGuid.ToString("N"))
        Dim stsOld As clsSettings = modGeneral.Settings
        Directory.CreateDirectory(strFolder)
        modGeneral.Settings = New clsSettings With {.AifMode = amMode, .AifSequenceNumberSource = asnsSource, .AifSequenceNumber = 41, .ImagePreviewCaptureAmount = True,
                                                    .AifUploadOutputFolder = strFolder, .AifFilePrefix = "AIF", .AifFileNameFormat = "%p_%n"}
        Directory.CreateDirectory(clsSettings.SettingsFolder)
        Dim strOldSequence As String = If(File.Exists(clsSettings.AifSequenceFileLocation), File.ReadAllText(clsSettings.AifSequenceFileLocation), Nothing)
        File.WriteAllText(clsSettings.AifSequenceFileLocation, "41")
        Try
            m_sisStub.Drop("a1.chq", "U000123U 062-000T 12345678U " & strTran & " /0000012550/")
            Using dDevice As Device = Device.CreateEthernetDevice(m_sisStub.Address)
                dDevice.DriverTimeout = 5000
                dDevice.OpenDevice()
                Dim dpProcess As DocumentProcess = DocumentProcess.GrayCheckBitmapFrontAndBack
                Using sdScan As New ScanData(dDevice, dpProcess, dDevice.ProcessDocument(dpProcess), "CHECK", Now, False, dDevice.DeviceSerial)
                    sdScan.CapturedAmount = 125.5D
                    sdScan.SaveAif()
                End Using
            End Using

            Dim xdRecord As New Xml.XmlDocument
            xdRecord.Load(Path.Combine(strFolder, "AIF_41.xml"))
            Assert.Equal(strType, xdRecord.DocumentElement(strTypeElement).InnerText)
            Assert.Equal(42, If(asnsSource = AifSequenceNumberSource.Settings, modGeneral.Settings.AifSequenceNumber, CInt(File.ReadAllText(clsSettings.AifSequenceFileLocation))))
            If amMode = AifMode.AifRaw Then
                Assert.Equal({"", "000000123", "062000", "00000000000000012345678", strTran, "12550"},
                             From strName In {"EXAUXDOM", "AUXDOM", "BSB", "ACCOUNT", "TRANCODE", "AMOUNT"} Select xdRecord.DocumentElement(strName).InnerText)
            End If
        Finally
            modGeneral.Settings = stsOld
            If strOldSequence Is Nothing Then File.Delete(clsSettings.AifSequenceFileLocation) Else File.WriteAllText(clsSettings.AifSequenceFileLocation, strOldSequence)
            Directory.Delete(strFolder, True)
        End Try
    End Sub

End Class

''' <summary>
''' The rules the cheque path rests on.
''' </summary>
Public Class ChequeRules

    Private Shared Function TypedBy(ByVal actOutput As Action) As String
        Dim strTyped As String = Path.GetTempFileName
        Environment.SetEnvironmentVariable("EXCELLA_TYPED_FILE", strTyped)
        Try
            actOutput()
            Return File.ReadAllText(strTyped)
        Finally
            File.Delete(strTyped)
        End Try
    End Function

    ''' <summary>
    ''' A scan as the device reports it, with no images.
    ''' </summary>
    Private Shared Function ChequeScan(ByVal strMicr As String) As ScanData
        Dim xdReply As New Xml.XmlDocument
        xdReply.LoadXml("<Response><CommandStatus><ReturnCode>0</ReturnCode><ResponseType>CHECK</ResponseType></CommandStatus><DocInfo><MICRRaw>" & strMicr & "</MICRRaw></DocInfo></Response>")
        Return New ScanData(Nothing, Nothing, New ProcessResult(xdReply.DocumentElement), "CHECK", #1/2/2024 3:04:05 AM#, False, "SN1")
    End Function

    ''' <summary>
    ''' A good read types its fields; a bad read, missing fields and no read type what their
    ''' output mode says.
    ''' </summary>
    <Theory>
    <InlineData("U000123U 062-000T 12345678U 13 /0000012500/", "Nothing", "000123|062-000|12345678|7.5")>
    <InlineData("U000123U 06?-000T 12345678U", "Best Effort", "000123||12345678|7.5")>
    <InlineData("U000123U 06?-000T 12345678U", "Blank Fields", "|||7.5")>
    <InlineData("U000123U 06?-000T 12345678U", "Nothing", "")>
    <InlineData("U062-000T 12345678U", "Best Effort", "|062-000|12345678|7.5")>
    <InlineData("U062-000T 12345678U", "Blank Fields", "|||7.5")>
    <InlineData("U062-000T 12345678U", "Nothing", "")>
    <InlineData("", "Value Only", "7.5")>
    <InlineData("", "Blank Fields", "|||7.5")>
    <InlineData("", "Nothing", "")>
    Public Sub OutputFollowsTheReadAndItsMode(ByVal strMicr As String, ByVal strMode As String, ByVal strExpected As String)
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings With {.MicrBadReadOutputMode = strMode, .MicrMissingFieldsOutputMode = strMode, .MicrNoReadOutputMode = strMode}
        Try
            LoadFormat("<CHEQNO><124> <BSB><124> <ACCNO><124> <VALUE>")
            Assert.Equal(strExpected, TypedBy(Sub() modDataOutput.DoTextOutput(New MicrLine(strMicr), 7.5D)))
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    <Theory>
    <InlineData("U000123U 062-000T 12345678U 13 /0000012500/", MicrDispositionEnum.GoodRead)>
    <InlineData("U0001?3U 062000T 12345678", MicrDispositionEnum.BadRead)>
    <InlineData("U062-000T 12345678U", MicrDispositionEnum.MissingFields)>
    <InlineData("", MicrDispositionEnum.NoRead)>
    Public Sub DispositionComesFromTheCodeLine(ByVal strMicr As String, ByVal mdeExpected As MicrDispositionEnum)
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings
        Try
            Using sdScan As ScanData = ChequeScan(strMicr)
                Assert.Equal(mdeExpected, sdScan.MicrDisposition)
            End Using
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    ''' <summary>
    ''' Fields are taken from the right: amount between two amount symbols, transaction code,
    ''' account, BSB, cheque number, extra cheque number.
    ''' </summary>
    <Fact>
    Public Sub CodeLineSplitsFromTheRight()
        Dim mlLine As New MicrLine(" U77U 000123U 062-000T 1234 5678U 13 $0000012500$ ")
        Assert.Equal({"77", "000123", "062-000", "1234 5678", "13", "0000012500"}, {mlLine.ExtraAuxDomestic, mlLine.AuxDomestic, mlLine.Bsb, mlLine.Account, mlLine.Tran, mlLine.Amount})
        Assert.Equal(12500D, mlLine.AmountValue)
        Assert.True(mlLine.FieldsValid)

        Dim mdData As MicrData = MicrData.Parse("U77U 000123U 062-000T 1234 5678U 13 /0000012500/")
        Assert.Equal({"77", "000123", "062-000", "1234 5678", "13"}, {mdData.ExAuxDomestic, mdData.AuxDomestic, mdData.Bsb, mdData.Domestic, mdData.TranCode})
        Assert.Equal(125D, mdData.AmountValue)
        Assert.Throws(Of Exception)(Sub() MicrData.Parse("U000123U 062-000 12345678U"))
    End Sub

    ''' <summary>
    ''' The account field's format row as frmSettings writes it, applied to "0012-345 678".
    ''' </summary>
    <Theory>
    <InlineData("999,False,0,32,-1,True,False,False,False,False,32,32,False,45,<9>", "0012345 678")>
    <InlineData("999,False,0,32,-1,True,True,True,False,False,32,32,False,45,<9>", "12345678")>
    <InlineData("4,False,0,32,-1,True,True,False,False,False,32,32,False,45,<9>,0", "5678")>
    <InlineData("4,False,0,32,-1,True,True,False,False,False,32,32,False,45,<9>,1", "0012")>
    <InlineData("999,True,2,42,0,False,False,False,False,False,32,32,False,45,<9>", "**0012-345 678")>
    <InlineData("999,True,1,42,2,False,True,False,False,False,32,32,False,45,<9>", "*0012-345678*")>
    <InlineData("999,False,0,32,-1,False,False,False,False,True,45,47,False,45,<9>", "0012/345 678")>
    <InlineData("999,False,0,32,-1,False,True,False,False,False,32,32,True,45,<13><10>", "0012" & vbCr & vbLf & "345678")>
    Public Sub AccountIsFormattedByItsRow(ByVal strRow As String, ByVal strExpected As String)
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings
        Try
            LoadFormat("<ACCNO>", "<ACCNO>," & strRow)
            Assert.Equal(strExpected, TypedBy(Sub() modDataOutput.DoTextOutput(New MicrLine("U1U 062-000T 0012-345 678U"), 0D)))
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    ''' <summary>
    ''' A good read is named from its fields; the account text file takes the amount name and
    ''' "_ACCOUNT".
    ''' </summary>
    <Fact>
    Public Sub FilesAreNamedByTheirRead()
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings With {.ChequeSavePath = "good", .ChequeSaveAddDate = False, .ChequeSaveAddTime = False}
        Try
            LoadFormat("<CHEQNO>")
            Using sdScan As ScanData = ChequeScan("U000123U 062-000T 12345678U")
                Assert.Equal(Path.Combine("good", "Cheque_000123_062-000_12345678_ACCOUNT"), sdScan.AccountFileName)
            End Using
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    ''' <summary>
    ''' A cheque is a duplicate of one of the last five with the same cheque number, BSB and
    ''' account, whatever its amount.
    ''' </summary>
    <Fact>
    Public Sub DuplicatesAreTheSameFieldsAmongTheLastFive()
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings
        Try
            Assert.False(ScanHistory.CheckDuplicates(ChequeScan("U900001U 062-000T 11111111U /0000000100/")))
            Assert.True(ScanHistory.CheckDuplicates(ChequeScan("U900001U 062-000T 11111111U /0000000200/")))
            For intCheque As Integer = 2 To 5
                Assert.False(ScanHistory.CheckDuplicates(ChequeScan("U90000" & intCheque & "U 062-000T 11111111U")))
            Next
            Assert.True(ScanHistory.CheckDuplicates(ChequeScan("U900001U 062-000T 11111111U")))
            Assert.False(ScanHistory.CheckDuplicates(ChequeScan("U900006U 062-000T 11111111U")))
            Assert.False(ScanHistory.CheckDuplicates(ChequeScan("U900001U 062-000T 11111111U")))
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    <Theory>
    <InlineData(True, True)>
    <InlineData(False, False)>
    Public Sub NoReadDuplicatesFollowTheSetting(ByVal blnInclude As Boolean, ByVal blnExpected As Boolean)
        Dim stsOld As clsSettings = modGeneral.Settings
        modGeneral.Settings = New clsSettings With {.DuplicateCheckIncludeNonMicrScans = blnInclude}
        Try
            ScanHistory.CheckDuplicates(ChequeScan(""))
            Assert.Equal(blnExpected, ScanHistory.CheckDuplicates(ChequeScan("")))
        Finally
            modGeneral.Settings = stsOld
        End Try
    End Sub

    ''' <summary>
    ''' Loads an output format file as frmMain does: the layout line, then one row per field.
    ''' </summary>
    Public Shared Sub LoadFormat(ByVal strLayout As String, ByVal ParamArray astrRows As String())
        Dim strFile As String = Path.GetTempFileName
        Dim lstLines As New List(Of String)(astrRows)
        lstLines.Insert(0, strLayout)
        File.WriteAllLines(strFile, lstLines)
        clsGeneral.LoadFormat(strFile)
        clsGeneral.GetIndividualFormats()
        File.Delete(strFile)
    End Sub

End Class
