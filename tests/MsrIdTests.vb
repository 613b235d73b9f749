Imports System.IO
Imports ExcellaWedge
Imports VeldaNo

''' <summary>
''' Card swipes and ID cards through the wedge's own scanning path (modScanning.GetScanData, as the
''' device thread calls it) against the scanner's stand-in, with the keyboard's stand-in writing
''' what is typed to a file; and the MSR format rules of modDataOutput.
''' </summary>
Public Class MsrIdTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID gives each test its own typed-text file, because xUnit builds a new instance of
    ''' this class for every test. Typed reads it back and returns "" while the file does not exist
    ''' yet, so a test that types nothing still passes.
    ''' </summary>
    Private ReadOnly m_strTyped As String = Path.Combine(Path.GetTempPath, "msr-typed-" & Guid.NewGuid.ToString("N") & ".txt")
    Private ReadOnly m_strIDFolder As String = Path.Combine(Path.GetTempPath, "idcards-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' This is captured when the fields are initialised, before the constructor swaps in a fresh
    ''' clsSettings. Dispose puts it back so that later test classes see the module's settings
    ''' unchanged.
    ''' </summary>
    Private ReadOnly m_stsOld As clsSettings = modGeneral.Settings

    Public Sub New()
        ' This must be set before anything is typed so that the keyboard output of this test lands
        ' in m_strTyped and not in another test's file.
        Environment.SetEnvironmentVariable("EXCELLA_TYPED_FILE", m_strTyped)
        Directory.CreateDirectory(m_strIDFolder)
        ' A new clsSettings gives every test default values. IDCardFrontIsSavedAndNothingTyped
        ' relies on this when it expects ScanNumber to be 1 after a single scan.
        modGeneral.Settings = New clsSettings
        Settings.IDCardSavePath = m_strIDFolder
        ' PNG is what the ID card test checks, both in the ".png" file extension and in the
        ' image's RawFormat.
        Settings.ScanningImageFormatIDCard = "PNG"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Restoring happens first, so the module settings are back even if the deletes below
        ' throw.
        modGeneral.Settings = m_stsOld
        ' Clearing the variable stops code outside this class from typing into a file that is
        ' about to be deleted.
        Environment.SetEnvironmentVariable("EXCELLA_TYPED_FILE", Nothing)
        File.Delete(m_strTyped)
        ' The delete is recursive, so any ID images saved during the test go with the folder.
        Directory.Delete(m_strIDFolder, True)
    End Sub

    ''' <summary>
    ''' Loads an MSR format file of the layout the settings screen writes: the track switches, then
    ''' OnlyReadCardNumber, AddCR, RemoveBIN, RemoveLeadSentinels, RemoveEndSentinels, STX, ETX,
    ''' MsgSingle, SplitPan, SplitPanTabs, then the card number trims.
    ''' </summary>
    Private Shared Sub LoadMSRFormat(ByVal strTracks As String, ByVal strOptions As String, ByVal strTrims As String)
        ' The file holds five lines: a header, the track switches, "Options", the ten options and
        ' the trims. For example, "False,True,True,True,True,False,False,False,False,0" means no
        ' card-number-only mode, with CR added, BIN removed, both sentinels removed, no STX or
        ' ETX, no single message and no PAN split.
        Dim strFile As String = Path.GetTempFileName
        File.WriteAllLines(strFile, {"Track1,Track2,Track3", strTracks, "Options", strOptions, strTrims})
        clsGeneral.LoadMSRFormat(strFile)
        ' The temporary file is deleted straight away, so everything the tests check comes from
        ' what clsGeneral.LoadMSRFormat keeps in memory.
        File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub MSRFormatWithLinesAfterTheFifthLoads()
        Dim strFile As String = Path.GetTempFileName
        ' A sixth, empty line follows the five the layout needs, to cover files with trailing
        ' lines.
        File.WriteAllLines(strFile, {"Track1,Track2,Track3", "True,False,False", "Options", "True,False,False,False,False,False,False,False,False,0", "0,0", ""})
        ' Task.Run with Wait(10000) makes a loader that never returns fail the test within ten
        ' seconds instead of hanging the whole run.
        Assert.True(Threading.Tasks.Task.Run(Sub() clsGeneral.LoadMSRFormat(strFile)).Wait(10000))
        File.Delete(strFile)
        ' The first option in the file is True, and it surfaces as IsReadCardNumOnly on
        ' clsGlobal.g_objMSR.
        Assert.True(clsGlobal.g_objMSR.IsReadCardNumOnly)
    End Sub

    Private Function Typed() As String
        Return If(File.Exists(m_strTyped), File.ReadAllText(m_strTyped), "")
    End Function

    ''' <summary>
    ''' DriverTimeout is set before OpenDevice so that it also bounds the open itself.
    ''' </summary>
    Private Shared Function OpenDevice(ByVal sisStub As ScannerStandIn) As Device
        Dim dDevice As Device = Device.CreateEthernetDevice(sisStub.Address)
        dDevice.DriverTimeout = 5000
        dDevice.OpenDevice()
        Return dDevice
    End Function

    ''' <summary>
    ''' EXCELLASTX scans in ALL mode; the first EXCELLA has none, so the feeders are polled.
    ''' </summary>
    <Theory>
    <InlineData("EXCELLASTX")>
    <InlineData("EXCELLA")>
    Public Sub SwipeIsTypedPerTheMSRFormat(ByVal strMachine As String)
        ' Tracks 1 and 2 are on, with AddCR, RemoveBIN and both sentinel removals. Track 1
        ' "%B4111…^25121017?" is therefore typed as "4111…^25121017" plus CR, and track 2 loses
        ' ";" and "?".
        LoadMSRFormat("True,True,False", "False,True,True,True,True,False,False,False,False,0", "0,0")
        Using sisStub As New ScannerStandIn(strMachine), dDevice As Device = OpenDevice(sisStub)
            ' This confirms that each InlineData case takes the path its summary names: only the
            ' EXCELLASTX machine reports ALL mode.
            Assert.Equal(strMachine = "EXCELLASTX", dDevice.DeviceSupportsAllMode)
            ' strMachine.Length appends 10 or 7 to track 1, so the two cases swipe different data.
            ' Tracks are separated by line feeds.
            sisStub.Drop("card.msr", "%B4111111111111111^DOE/JOHN^2512101" & strMachine.Length & "?" & vbLf & ";4111111111111111=2512101?" & vbLf)
            ' GetScanData runs while the device is still open. The typed file is read only after
            ' both Using objects are disposed.
            modScanning.GetScanData(dDevice)
        End Using
        Assert.Equal("4111111111111111^DOE/JOHN^2512101" & strMachine.Length & vbCr & "4111111111111111=2512101" & vbCr, Typed)
    End Sub

    ''' <summary>
    ''' Through ALL mode or the ID feeder alone, an ID card gives its front image.
    ''' </summary>
    <Theory>
    <InlineData("EXCELLASTX")>
    <InlineData("EXCELLA")>
    Public Sub IDCardFrontIsSavedAndNothingTyped(ByVal strMachine As String)
        ' The name template's "%s" turns into FRONT, as the asserted file name "IDCard_FRONT.png"
        ' shows.
        Settings.IDCardFileName = "IDCard_%s"
        Using sisStub As New ScannerStandIn(strMachine), dDevice As Device = OpenDevice(sisStub)
            sisStub.Drop("card.id", "ID")
            modScanning.GetScanData(dDevice)
        End Using
        Dim astrFiles As String() = Array.ConvertAll(Directory.GetFiles(m_strIDFolder), AddressOf Path.GetFileName)
        ' Joining every file name in the folder means the test also fails if a back image or any
        ' extra file is saved.
        Assert.Equal("IDCard_FRONT.png", String.Join(",", astrFiles))
        ' Image.FromFile holds the file open; the Using releases it before Dispose deletes the
        ' folder.
        Using imgFront As Drawing.Image = Drawing.Image.FromFile(Path.Combine(m_strIDFolder, "IDCard_FRONT.png"))
            Assert.Equal(Drawing.Imaging.ImageFormat.Png, imgFront.RawFormat)
        End Using
        Assert.Equal("", Typed)
        ' Starting from the fresh settings' count, exactly one scan is counted.
        Assert.Equal(1, Settings.ScanNumber)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub RepeatedSwipeIsADuplicateOnlyWhenDetectionIsOn(ByVal blnDetection As Boolean)
        ' Both InlineData cases set the flag on the same module settings before any duplicate
        ' check runs.
        Settings.MsrEnableDuplicateDetection = blnDetection
        Dim xdReply As New Xml.XmlDocument
        ' The reply is shaped like a device's MSR reply and parsed by ProcessResult just as a real
        ' one would be. The track text includes the flag value, so the two cases never swipe the
        ' same card data.
        xdReply.LoadXml("<Response><CommandStatus><ReturnCode>0</ReturnCode><ResponseType>MSR</ResponseType></CommandStatus><MSRInfo><TrackData1>%B4111111111111111^DUP/" & blnDetection & "^2512101?</TrackData1><TrackData2></TrackData2><TrackData3></TrackData3></MSRInfo></Response>")
        Dim prResult As New ProcessResult(xdReply.DocumentElement)
        LoadMSRFormat("True,True,False", "False,True,True,True,True,False,False,False,False,0", "0,0")
        ' The two ScanData objects share one ProcessResult, so the second swipe is identical to
        ' the first in every field passed here.
        Using sdFirst As New ScanData(Nothing, DocumentProcess.MagStripe, prResult, "MSR", Now, False, "SN"), sdSecond As New ScanData(Nothing, DocumentProcess.MagStripe, prResult, "MSR", Now, False, "SN")
            ' The first sighting of the data must never count as a duplicate. The second counts
            ' only when detection is on.
            Assert.False(ScanHistory.CheckDuplicates(sdFirst))
            Assert.Equal(blnDetection, ScanHistory.CheckDuplicates(sdSecond))
        End Using
    End Sub

    ''' <summary>
    ''' These are three track strings, each with its start and end sentinels, shared by every case
    ''' of SwipeIsTypedPerTheFormatOptions.
    ''' </summary>
    Private Const CARD_TRACK1 As String = "%B5123456789012346^BROWN/BOB^2512101?"
    Private Const CARD_TRACK2 As String = ";5123456789012346=2512101?"
    Private Const CARD_TRACK3 As String = ";0123456789?"

    ''' <summary>
    ''' One swipe typed as the format file says; the options are OnlyReadCardNumber, AddCR,
    ''' RemoveBIN, RemoveLeadSentinels, RemoveEndSentinels, STX, ETX, MsgSingle, SplitPan,
    ''' SplitPanTabs. [STX], [ETX], [CR] and [TAB] stand for the control characters.
    ''' </summary>
    <Theory>
    <InlineData("True,False,True", "False,True,True,True,True,False,False,False,False,0", "0,0", "5123456789012346^BROWN/BOB^2512101[CR]0123456789[CR]")>
    <InlineData("True,False,False", "False,True,False,True,True,False,False,False,False,0", "0,0", "B5123456789012346^BROWN/BOB^2512101[CR]")>
    <InlineData("True,True,False", "False,False,True,False,False,False,False,False,False,0", "0,0", "%5123456789012346^BROWN/BOB^2512101?;5123456789012346=2512101?")>
    <InlineData("False,True,True", "False,False,True,True,True,True,True,False,False,0", "0,0", "[STX]5123456789012346=2512101[ETX][STX]0123456789[ETX]")>
    <InlineData("True,True,True", "False,True,True,True,True,False,True,True,False,0", "0,0", "5123456789012346^BROWN/BOB^25121015123456789012346=25121010123456789[ETX][CR]")>
    <InlineData("True,True,True", "True,True,True,True,True,True,True,False,False,0", "0,0", "[STX]5123456789012346[ETX][CR]")>
    <InlineData("True,True,True", "True,False,True,True,True,False,False,False,False,0", "6,4", "678901")>
    <InlineData("True,True,True", "True,True,True,True,True,False,False,False,True,2", "0,0", "5123456789012[TAB][TAB]346[CR]")>
    Public Sub SwipeIsTypedPerTheFormatOptions(ByVal strTracks As String, ByVal strOptions As String, ByVal strTrims As String, ByVal strExpected As String)
        ' For example, the "6,4" trims case keeps only the card number "5123456789012346", drops
        ' six digits from the front and four from the end, and types "678901". The SplitPan case
        ' with 2 puts two tabs before the last three digits.
        LoadMSRFormat(strTracks, strOptions, strTrims)
        Dim strPan As String = Nothing, strTrack1 As String = Nothing, strTrack2 As String = Nothing, strTrack3 As String = Nothing
        ' GetProcessedMSRScanData fills the four ByRef strings from the raw tracks and returns
        ' True. SendScannedMSRDataToKeyboard then types those strings.
        Assert.True(modDataOutput.GetProcessedMSRScanData(CARD_TRACK1, CARD_TRACK2, CARD_TRACK3, strPan, strTrack1, strTrack2, strTrack3))
        modDataOutput.SendScannedMSRDataToKeyboard(strPan, strTrack1, strTrack2, strTrack3)
        ' The placeholders are turned into Chr(2), Chr(3), CR and TAB only here, so the InlineData
        ' stays readable.
        Assert.Equal(strExpected.Replace("[STX]", Chr(2)).Replace("[ETX]", Chr(3)).Replace("[CR]", vbCr).Replace("[TAB]", vbTab), Typed)
    End Sub
End Class
