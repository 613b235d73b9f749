Imports ExcellaWedge
Imports VeldaNo

''' <summary>
''' The wedge's log levels, file names, licence refusals and settings password.
''' </summary>
Public Class WedgeTests

    ''' <summary>
    ''' Keeps every message line it is handed, so a test can see which lines the base class's level
    ''' filter let through.
    ''' </summary>
    Private Class RecordingListener
        Inherits LogListenerBase
        Public ReadOnly Lines As New List(Of String)
        Public Overrides Sub Write(ByVal llLevel As Log.LogLevel, ByVal astrMessages() As String)
            Lines.AddRange(astrMessages)
        End Sub
    End Class

    <Theory>
    <InlineData(Log.LogLevel.Verbose, Log.LogLevel.Verbose, True)>
    <InlineData(Log.LogLevel.Info, Log.LogLevel.Verbose, False)>
    <InlineData(Log.LogLevel.Verbose, Log.LogLevel.Off, False)>
    Public Sub ListenerGetsOnlyTheLevelsItAdmits(llListener As Log.LogLevel, llMessage As Log.LogLevel, blnAdmitted As Boolean)
        Dim objListener As New RecordingListener With {.ListenerLevel = llListener}
        Log.AddListener(objListener)
        ' The message holds two lines joined by CRLF, and an admitting listener is expected to
        ' receive them as two separate strings.
        Log.Write(llMessage, "first" & vbCrLf & "second")
        Assert.Equal(If(blnAdmitted, New String() {"first", "second"}, New String() {}), objListener.Lines.ToArray())
        ' No call here takes the listener off Log, so its level is set to Off to keep it from
        ' admitting later messages.
        objListener.ListenerLevel = Log.LogLevel.Off
    End Sub

    ''' <summary>
    ''' Settings are rebuilt for each call, with scan number 7 and a separate folder for good reads,
    ''' bad reads, missing fields and ID cards.
    ''' </summary>
    Private Shared Function NamingSettings() As clsSettings
        Dim objSettings As New clsSettings
        objSettings.ScanNumber = 7
        objSettings.ChequeSavePath = "/scans/good"
        objSettings.ChequeSaveFileName = "Cheque"
        objSettings.ChequeSaveAddScanNumber = True
        objSettings.ChequeSaveAddSerial = True
        objSettings.ChequeSaveAddTime = False
        objSettings.MicrBadReadSavePath = "/scans/bad"
        ' In the bad-read case %d gives the date without its slashes, %t gives 093005, %s gives
        ' BACK, %h gives SN1, %n gives 7 and %% gives a single %.
        objSettings.MicrBadReadFileName = "Bad_%d_%t_%s_%h_%n_%%"
        objSettings.MicrBadReadDateFormat = "dd/MM/yyyy"
        objSettings.MicrMissingFieldsSavePath = "/scans/missing"
        objSettings.IDCardSavePath = "/scans/id"
        Return objSettings
    End Function

    ''' <summary>
    ''' A good read takes the ChequeSave parts in screen order and the side's suffix; the others
    ''' take their own path and variables; no folder set gives no name, so nothing is saved.
    ''' </summary>
    <Theory>
    <InlineData("U000123U T062000T 12345678U", True, ImageSide.Front, "/scans/good/Cheque_000123_062000_12345678_20240131_SN1_7_FRONT")>
    <InlineData("U000123U T062000T 12345678U", True, ImageSide.None, "/scans/good/Cheque_000123_062000_12345678_20240131_SN1_7")>
    <InlineData("U0001?3U T062000T 12345678U", True, ImageSide.Back, "/scans/bad/Bad_31012024_093005_BACK_SN1_7_%")>
    <InlineData("T062000T 12345678U", False, ImageSide.Front, "/scans/missing/MissingFields_20240131_093005_FRONT")>
    <InlineData("", False, ImageSide.Front, "")>
    Public Sub ChequeFileNameFollowsTheReadAndTheSettings(strMicr As String, blnFieldsValid As Boolean, isSide As ImageSide, strExpected As String)
        modGeneral.Settings = NamingSettings()
        ' A '?' in the MICR sends the name to the bad-read folder even when the fields are valid.
        ' Invalid fields go to the missing folder, and an empty MICR with invalid fields gives an
        ' empty name. In the good name, the time is left out because ChequeSaveAddTime is False.
        Dim strName As String = modVariableSubstitution.GetChequeFileName(isSide, New Date(2024, 1, 31, 9, 30, 5), strMicr, "000123", "062000", "12345678", "SN1", blnFieldsValid)
        ' Backslashes are turned into slashes, so the expected names hold whichever separator the
        ' path joining uses.
        Assert.Equal(strExpected, strName.Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub IDCardFileNameUsesItsOwnFormat()
        modGeneral.Settings = NamingSettings()
        ' The ID name takes the scan number and the date only; no time part is expected.
        modGeneral.Settings.IDCardFileName = "ID_%n_%d"
        Assert.Equal("/scans/id/ID_7_20240131", modVariableSubstitution.GetIDCardFileName(ImageSide.Front, New Date(2024, 1, 31)).Replace("\", "/"))
    End Sub

    ''' <summary>
    ''' No key is made here: each text is empty, plain text or not DES text.
    ''' </summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData("")>
    <InlineData("not a key")>
    <InlineData("AAAAAAAAAAA=")>
    Public Sub MalformedKeysAreRefusedWithoutExceptions(strKey As String)
        ' Each malformed key must give False, or an empty name, and must not raise an exception.
        Assert.False(modSecurity.ValidateKey("SN1", strKey))
        Assert.False(modSecurity.ValidateEnterpriseKey(strKey))
        Assert.Equal("", modSecurity.GetEnterpriseKeyName(strKey))
    End Sub

    <Fact>
    Public Sub UnlicensedDeviceRunsOnTheTrial()
        ' A new GUID makes a serial with no stored trial, so the full 30 is expected.
        Assert.Equal(30, TrialPeriod.Instance.GetTrialPeriodLeft("TRIAL-" & Guid.NewGuid().ToString("N")))
    End Sub

    ''' <summary>
    ''' The password is set as the Security tab sets it.
    ''' </summary>
    <Theory>
    <InlineData("secret", True)>
    <InlineData("Secret", False)>
    Public Sub SettingsOpenOnlyWithThePassword(strTyped As String, blnAccepted As Boolean)
        modGeneral.Settings = New clsSettings
        ' The stored password is the DES-encrypted text, and a typed "Secret" is refused, so the
        ' comparison is case-sensitive.
        modGeneral.Settings.SettingsPassword = modEncryption.DESEncryptString("secret")
        Using frm As New frmAcceptPassword
            ' The form is shown first because Button.PerformClick does nothing unless the button
            ' can be selected.
            frm.Show()
            frm.txtPassword.Text = strTyped
            frm.butOk.PerformClick()
            Assert.Equal(blnAccepted, frm.DialogResult = System.Windows.Forms.DialogResult.OK)
            ' An accepted password leaves lblResult empty, while a refused one leaves text there.
            Assert.Equal(blnAccepted, frm.lblResult.Text = "")
        End Using
    End Sub

    ''' <summary>
    ''' A cell with a comma, quotes and a line break comes back from the file as it was written,
    ''' in one record.
    ''' </summary>
    <Fact>
    Public Sub CsvCellsComeBackAsWritten()
        Dim dtTable As New Data.DataTable()
        dtTable.Columns.Add("Name")
        dtTable.Columns.Add("Note")
        dtTable.Rows.Add("Doe, John", "said ""paid""" & vbCrLf & "then left")
        Dim msFile As New IO.MemoryStream()
        modCsv.WriteDataTableToCsv(msFile, dtTable, True)
        ' The bytes are copied into a new stream, because msFile's position is at its end after
        ' writing.
        Dim dtRead As Data.DataTable = modCsv.ReadCsvToDataTable(New IO.MemoryStream(msFile.ToArray()), True)
        Assert.Equal(1, dtRead.Rows.Count)
        Assert.Equal(dtTable.Rows(0).ItemArray, dtRead.Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub RsaEncryptionGivesCipherTextThatDecryptsBack()
        ' The text is non-ASCII, so the round trip also checks how the string is turned into bytes
        ' and back.
        Dim strCipher As String = modEncryption.RSAEncrypt("Bezahlt für Müller")
        Assert.NotEqual("Bezahlt für Müller", strCipher)
        Assert.Equal("Bezahlt für Müller", modEncryption.RSADecrypt(strCipher))
    End Sub

    <Fact>
    Public Sub MicrAmountValueIgnoresSpacesAndDashes()
        ' The amount field "00001 2-500" reads as 12500 once spaces and dashes are dropped, which
        ' is 125.00.
        Assert.Equal(125D, MicrData.Parse("U000123U 062-000T 12345678U /00001 2-500/").AmountValue)
    End Sub
End Class
