Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports ExcellaWedge

''' <summary>
''' Drives the configuration screen (frmSettings) as a person does: the form is shown, its tab
''' picked, its controls set and its buttons clicked. Each test starts from an empty settings
''' folder; the wedge's own is kept aside and put back after it.
''' </summary>
Public Class SettingsFormTests
    Implements IDisposable, IClassFixture(Of SettingsFormTests.RunningWedge)

    ''' <summary>
    ''' The main window and its device thread, which saving the connection or the timing reaches;
    ''' one for all the tests here.
    ''' </summary>
    Public Class RunningWedge
        Implements IDisposable

        ''' <summary>
        ''' The forms reach the device thread through g_objMain and its m_pProcessor when connection
        ''' or timing settings are saved, so both must exist before any form opens.
        ''' </summary>
        Public Sub New()
            g_objMain = New frmMain()
            g_objMain.m_pProcessor = New clsProcessor()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The processor is disposed before the main window. The global is then cleared so
            ' nothing reaches a disposed form.
            g_objMain.m_pProcessor.Dispose()
            g_objMain.Dispose()
            g_objMain = Nothing
        End Sub
    End Class

    Private ReadOnly m_strFolder As String = clsSettings.LocalMachineSettingsFolder
    Private ReadOnly m_strKept As String = Path.Combine(Path.GetTempPath(), "SettingsFormTests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' This list collects one entry per dialog seen by ClickAll. It belongs to the current test
    ''' only, since each test gets a new instance.
    ''' </summary>
    Private ReadOnly m_lstDialogs As New List(Of String)

    Public Sub New()
        ' The live settings folder is copied aside and removed, so each test starts empty; Dispose
        ' copies it back.
        If Directory.Exists(m_strFolder) Then
            CopyFolder(m_strFolder, m_strKept)
            Directory.Delete(m_strFolder, True)
        End If
        Directory.CreateDirectory(m_strFolder)
        Try
            ' ConfiguredDevices and CurrentApplicationMode are shared, so they are reset here as
            ' well as in Dispose.
            clsSettings.ConfiguredDevices.Clear()
            clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser
            Settings = New clsSettings()
            ' Saving right away writes a settings file into the empty folder before any form reads
            ' it.
            Settings.SaveSettings()
            WriteFormat("Format.imagesafe", "<CHEQNO> <BSB> <ACCNO> <VALUE>")
            Directory.CreateDirectory(clsGlobal.g_strPredefinedMSRFormatPath)
        Catch
            ' If setup fails halfway, Dispose still restores the kept folder before the exception
            ' goes on.
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies OpenForms first, because disposing a form removes it from the collection
        ' being looped over.
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
            frmOpen.Dispose()
        Next
        clsSettings.ConfiguredDevices.Clear()
        clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser
        If Directory.Exists(m_strFolder) Then Directory.Delete(m_strFolder, True)
        If Directory.Exists(m_strKept) Then
            CopyFolder(m_strKept, m_strFolder)
            Directory.Delete(m_strKept, True)
        End If
    End Sub

    Private Shared Sub CopyFolder(ByVal strFrom As String, ByVal strTo As String)
        Directory.CreateDirectory(strTo)
        For Each strFile As String In Directory.GetFiles(strFrom)
            ' Existing files are overwritten, and subfolders are copied through the recursive call
            ' below.
            File.Copy(strFile, Path.Combine(strTo, Path.GetFileName(strFile)), True)
        Next
        For Each strDir As String In Directory.GetDirectories(strFrom)
            CopyFolder(strDir, Path.Combine(strTo, Path.GetFileName(strDir)))
        Next
    End Sub

    Private Shared Sub WriteFormat(ByVal strFile As String, ByVal strFinalFormat As String)
        Directory.CreateDirectory(clsGlobal.g_strPredefinedFormatPath)
        ' The final format is written as the file's first line, which is where
        ' ChequeFormatIsSavedAndShownAgain reads it back.
        File.WriteAllText(Path.Combine(clsGlobal.g_strPredefinedFormatPath, strFile), strFinalFormat & vbCrLf)
    End Sub

    Private Shared Function OpenForm(ByVal strTab As String) As frmSettings
        Dim frm As New frmSettings()
        ' The form is shown before its tab is selected. DoEvents then lets the tab change be
        ' processed before the controls are used.
        frm.Show()
        frm.tcSettings.SelectedTab = Find(Of TabPage)(frm, strTab)
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal strName As String) As T
        ' Single throws if the name matches no control or more than one, so a renamed control
        ' fails the test clearly.
        Return CType(frm.Controls.Find(strName, True).Single(), T)
    End Function

    ''' <summary>
    ''' Clicks each named control in turn: a check box toggles, a radio button is chosen, a button
    ''' is pressed. Each dialog that opens meanwhile is noted by its text and handed to
    ''' actDialog, or closed.
    ''' </summary>
    Private Sub ClickAll(ByVal frm As Form, ByVal strNames As String, Optional ByVal actDialog As Action(Of Form) = Nothing)
        ' A Windows Forms timer ticks on the UI thread, including inside a modal dialog's own
        ' message loop. It can therefore close or drive a dialog opened by PerformClick, which
        ' lets that call return.
        Using tmrDialogs As New Timer()
            tmrDialogs.Interval = 100
            AddHandler tmrDialogs.Tick, Sub()
                                            ' DialogResult.None skips dialogs that are already
                                            ' closing, so a dialog is noted only once even if
                                            ' later ticks still see it.
                                            For Each frmDialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.DialogResult = DialogResult.None).ToList()
                                                m_lstDialogs.Add(frmDialog.GetType().Name & ": " & frmDialog.Text & ": " & String.Join(" ", frmDialog.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                                If actDialog Is Nothing Then frmDialog.Close() Else actDialog(frmDialog)
                                            Next
                                        End Sub
            tmrDialogs.Start()
            For Each strName As String In strNames.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim ctl As Control = Find(Of Control)(frm, strName)
                If TypeOf ctl Is CheckBox Then
                    CType(ctl, CheckBox).Checked = Not CType(ctl, CheckBox).Checked
                ElseIf TypeOf ctl Is RadioButton Then
                    CType(ctl, RadioButton).Checked = True
                Else
                    ' Any control that is not a check box or a radio button is treated as a
                    ' button.
                    CType(ctl, Button).PerformClick()
                End If
                Application.DoEvents()
            Next
        End Using
    End Sub

    <Theory>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB> <ACCNO> <VALUE>", "", "chkBSBEdit btnAddCR", "<CHEQNO> <BSB><13> <ACCNO> <VALUE>")>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB> <ACCNO> <VALUE>", "", "chkAccNoEdit radPrefixAccNo btnAddCRLF btnAddSpace", "<CHEQNO> <BSB> <32><13><10><ACCNO> <VALUE>")>
    <InlineData("Format.imagesafe", "<CHEQNO><13><10><13> <VALUE><9>", "", "chkChequeNoEdit btnRemoveCR", "<CHEQNO><13><10> <VALUE><9>")>
    <InlineData("Format.imagesafe", "<CHEQNO><13><10><32> <VALUE><9>", "", "chkChequeNoEdit btnRemoveCRLF btnRemoveSpace", "<CHEQNO> <VALUE><9>")>
    <InlineData("Format.imagesafe", "<9><VALUE><9>", "", "chkValueEdit radPrefixValue btnRemoveTAB", "<VALUE><9>")>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB>", "044", "chkBSBEdit btnAddDelimeter btnAddDelimeter btnRemoveDelimeter", "<CHEQNO> <BSB><44>")>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB> <ACCNO><9> <VALUE>", "", "chkAccNoEdit btnUpAccNo btnUpAccNo btnUpAccNo", "<ACCNO><9> <CHEQNO> <BSB> <VALUE>")>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB> <ACCNO> <VALUE>", "", "chkValueEdit btnDownValue chkBSBEdit btnDownBSB btnUpValue", "<CHEQNO> <ACCNO> <BSB> <VALUE>")>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB><9> <VALUE>", "", "chkBSB", "<CHEQNO> <VALUE>")>
    <InlineData("Format.imagesafe", "<CHEQNO> <BSB> <VALUE>", "", "chkCheqNo chkCheqNo chkBSB chkBSB", "<VALUE> <CHEQNO> <BSB>")>
    <InlineData("Format.imagesafe", "<ACCNO><VALUE> <BSB>", "", "chkValueEdit btnAddETX chkAccNo", "<3> <BSB>")>
    <InlineData("0000.imagesafe", "<everything>", "", "radPrefixFinal btnAddSTX btnAddTAB btnAddCR btnRemoveSTX btnRemoveTAB", "<13><everything>")>
    <InlineData("0000.imagesafe", "<everything>", "", "btnAddETX btnAddCRLF btnRemoveETX", "<everything><13><10>")>
    Public Sub FormatButtonsChangeTheFinalFormat(ByVal strFile As String, ByVal strFormat As String, ByVal strDelimeter As String, ByVal strClicks As String, ByVal strExpected As String)
        WriteFormat(strFile, strFormat)
        Settings.ChequeOutputFormatFile = strFile
        Using frm As frmSettings = OpenForm("tpChequeSettings")
            frm.txtDelimeter.Text = strDelimeter
            ' For example, "chkCheqNo chkCheqNo chkBSB chkBSB" removes each element and then adds
            ' it back at the end, giving "<VALUE> <CHEQNO> <BSB>". With radPrefixAccNo, CRLF and
            ' then space both go in front, so the space ends up first.
            ClickAll(frm, strClicks)

            Assert.Equal(strExpected, frm.txtOutput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChequeFormatIsSavedAndShownAgain()
        Using frm As frmSettings = OpenForm("tpChequeSettings")
            ' chkBSBEdit first selects BSB, so chkSplit and the CR apply to that element.
            ClickAll(frm, "chkBSBEdit chkSplit btnAddCR")
            frm.txtSplitChar.Text = "45"
            frm.txtFormatsBetweenSplits.Text = "<9>"
            ClickAll(frm, "btnSave")
            Assert.Equal("Saved successfully", frm.lblResult.Text)
        End Using

        Dim strLines() As String = File.ReadAllLines(Path.Combine(clsGlobal.g_strPredefinedFormatPath, "Format.imagesafe"))
        Assert.Equal("<CHEQNO> <BSB><13> <ACCNO> <VALUE>", strLines(0))
        ' Besides the format on the first line, the file keeps one line per element. The BSB line
        ' has to hold the split flag, the "45" and the between-splits text.
        Assert.Contains(strLines, Function(s) s.StartsWith("<BSB>,") AndAlso s.Contains(",True,45,<9>,"))
        Using frm As frmSettings = OpenForm("tpChequeSettings")
            ' BSB is selected again so the form shows that element's saved split settings.
            ClickAll(frm, "chkBSBEdit")
            Assert.Equal("<CHEQNO> <BSB><13> <ACCNO> <VALUE>", frm.txtOutput.Text)
            Assert.True(frm.chkSplit.Checked)
            Assert.Equal("45", frm.txtSplitChar.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("tpConnection", "rbConnectionTypeNetwork", "Checked", True)>
    <InlineData("tpScanning", "cbImageResolution", "SelectedIndex", 1)>
    <InlineData("tpChequeSettings", "txtImageFileName", "Text", "Scan")>
    <InlineData("tpChequePrinting", "cmbChequePrintingFrontFont", "SelectedIndex", 4)>
    <InlineData("tpMsrSettings", "chkMsrEnableDuplicateDetection", "Checked", False)>
    <InlineData("tpIDCard", "txtIDCardFileName", "Text", "Card_%n")>
    <InlineData("tpTimingSettings", "nudCharacterDelay", "Value", 7)>
    <InlineData("tpOther", "txtNoReadPopupMessage", "Text", "No MICR")>
    <InlineData("tpAifSettings", "txtAifUploadFilePrefix", "Text", "ABC")>
    Public Sub EachTabIsSavedAndLoadedAgain(ByVal strTab As String, ByVal strControl As String, ByVal strProperty As String, ByVal objValue As Object)
        Using frm As frmSettings = OpenForm(strTab)
            ' CallByName sets the property late-bound, so one test can set Checked, SelectedIndex,
            ' Text or Value.
            CallByName(Find(Of Control)(frm, strControl), strProperty, CallType.Let, objValue)
            ClickAll(frm, "btnSave")
            Assert.Equal("Saved successfully", frm.lblResult.Text)
        End Using

        ' Reloading from disk makes the second form show what was saved, not the object still held
        ' in memory.
        Settings = clsSettings.LoadSettings()
        Using frm As frmSettings = OpenForm(strTab)
            ' Both sides are compared as strings, so a Decimal Value of 7 and the InlineData
            ' Integer 7 still match.
            Assert.Equal(CStr(objValue), CStr(CallByName(Find(Of Control)(frm, strControl), strProperty, CallType.Get)))
        End Using
    End Sub

    <Theory>
    <InlineData("wrong", "new2", "new2", "Error. Password mismatch.", "old1")>
    <InlineData("old1", "new2", "other", "Error. Password confirmation mismatch.", "old1")>
    <InlineData("old1", "", "", "Error. New password rejected.", "old1")>
    <InlineData("old1", "new2", "new2", "Password changed.", "new2")>
    Public Sub SecurityTabChangesThePassword(ByVal strOld As String, ByVal strNew As String, ByVal strConfirm As String, ByVal strResult As String, ByVal strOpensWith As String)
        ' The stored password is kept encrypted with DESEncryptString.
        Settings.SettingsPassword = DESEncryptString("old1")
        Using frm As frmSettings = OpenForm("tpSecuritySettings")
            frm.txtOldPass.Text = strOld
            frm.txtNewPass.Text = strNew
            frm.txtConfirmPass.Text = strConfirm
            ClickAll(frm, "btnSave")
            Assert.Equal(strResult, frm.lblResult.Text)
        End Using

        Settings = clsSettings.LoadSettings()
        Using frmPass As New frmAcceptPassword()
            frmPass.Show()
            frmPass.txtPassword.Text = strOpensWith
            frmPass.butOk.PerformClick()
            ' In the three refused cases "old1" still opens the form, which proves nothing was
            ' saved.
            Assert.Equal(DialogResult.OK, frmPass.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub ModeTabWritesTheApplicationModeFile()
        Using frm As frmSettings = OpenForm("tpAppModeSettings")
            ClickAll(frm, "rbAppModeSingleServer btnSave")
            Assert.Equal("Saved successfully", frm.lblResult.Text)
        End Using

        ' Single-server mode is written to its own file as the plain text "true".
        Assert.Equal("true", File.ReadAllText(clsSettings.SettingsFileLocationApplicationMode))
        Using frm As frmSettings = OpenForm("tpAppModeSettings")
            Assert.True(frm.rbAppModeSingleServer.Checked)
            ' With single-server mode chosen, the USB connection type is disabled when the form
            ' reopens.
            Assert.False(frm.rbConnectionTypeUsb.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionEditOpensTheNamedNetworkEditor()
        Using frm As frmSettings = OpenForm("tpConnection")
            ClickAll(frm, "rbConnectionTypeNamed butConnectionTypeNamedEdit",
                     Sub(frmEditor)
                         ' The editor dialog is modal, so it is filled in and confirmed from the
                         ' ClickAll timer.
                         CType(frmEditor, frmNamedNetworkEditor).dgEntries.Rows.Add("Teller 1", "127.0.0.1")
                         CType(frmEditor, frmNamedNetworkEditor).butOk.PerformClick()
                     End Sub)
            ' The licence editor dialog opened here has no actDialog, so the timer just notes it
            ' and closes it.
            ClickAll(frm, "btnSave butLicencesEdit")
        End Using

        Assert.Contains("Teller 1", File.ReadAllText(Path.Combine(clsSettings.SettingsFolder, "configureddevices.xml")))
        Assert.Contains(m_lstDialogs, Function(s) s.StartsWith("frmDeviceLicenceEditor"))
        Settings = clsSettings.LoadSettings()
        Using frm As frmSettings = OpenForm("tpConnection")
            Assert.True(frm.rbConnectionTypeNamed.Checked)
            Assert.Equal("Teller 1", CType(frm.cmbConnectionTypeNamed.SelectedItem, clsConfiguredDevice).Name)
        End Using
    End Sub

    ''' <summary>
    ''' A devices file that another user holds locked gives no devices for now, and is read again
    ''' once it is free rather than being kept as empty (and saved over).
    ''' </summary>
    <Fact>
    Public Sub LockedDevicesFileIsReadAgainOnceFree()
        clsSettings.ConfiguredDevices.Add(New clsConfiguredDevice("Teller 2", "127.0.0.1"))
        clsSettings.SaveConfiguredDevices()
        ' Clearing the private cached list forces the next ConfiguredDevices access to read the
        ' file again.
        GetType(clsSettings).GetField("m_lstConfiguredDevices", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        ' FileShare.None keeps other opens of the devices file out until this stream is closed.
        Using fsLock As New FileStream(Path.Combine(clsSettings.SettingsFolder, "configureddevices.xml"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.False(clsSettings.ConfiguredDevices.ContainsName("Teller 2"))
        End Using
        ' After the lock is released, the file is read again rather than the empty result being
        ' kept.
        Assert.True(clsSettings.ConfiguredDevices.ContainsName("Teller 2"))
    End Sub

    <Fact>
    Public Sub IndueLynxIsSelectedAgainOnReopening()
        WriteFormat("indue-lynx.imagesafe", "<BSB> <ACCNO>")
        Using frm As frmSettings = OpenForm("tpChequeSettings")
            ' The format is chosen by text only; Save is never clicked.
            frm.cboPredefinedFormats.Text = "INDUE/LYNX"
        End Using

        Using frm As frmSettings = OpenForm("tpChequeSettings")
            Assert.Equal("INDUE/LYNX", frm.cboPredefinedFormats.Text)
            Assert.Equal("<BSB> <ACCNO>", frm.txtOutput.Text)
        End Using
    End Sub

End Class
