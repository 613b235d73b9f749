Imports System.IO
Imports System.Xml
Imports ExcellaWedge

''' <summary>
''' Runs ExcellaCmd.exe under Mono as a shell does, and reads what it writes to standard error.
''' </summary>
Public Module modExcellaCmd

    Public Function RunExcellaCmd(ByVal strArguments As String) As String
        Dim strExe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..\..\..\..\ExcellaCmd\src\bin\Debug\net48\ExcellaCmd.exe".Replace("\"c, Path.DirectorySeparatorChar)))
        Dim psiStart As New ProcessStartInfo("mono", """" & strExe & """ " & strArguments)
        psiStart.UseShellExecute = False
        psiStart.RedirectStandardError = True
        Using pCmd As Process = Process.Start(psiStart)
            RunExcellaCmd = pCmd.StandardError.ReadToEnd()
            pCmd.WaitForExit()
        End Using
    End Function

End Module

''' <summary>
''' Starts the wedge (tests/bin's ExcellaWedge.exe under Mono) for the tests of one class, set up as
''' the installer does (/post-setup) and past its first run, and waits until its API answers; stops
''' it after them if it is still running.
''' </summary>
Public Class RunningWedge
    Implements IDisposable

    Public ReadOnly Wedge As Process

    Public Sub New()
        Directory.CreateDirectory(clsSettings.LocalMachineSettingsFolder)
        StartWedge("/post-setup").WaitForExit()
        File.WriteAllText(Path.Combine(clsSettings.LocalMachineSettingsFolder, "FirstRun"), "0")
        Wedge = StartWedge("")
        For intTry As Integer = 1 To 60
            If RunExcellaCmd("reload").Contains("Command completed successfully.") Then Return
            Threading.Thread.Sleep(500)
        Next
        Throw New TimeoutException("The wedge's API did not answer.")
    End Sub

    Private Shared Function StartWedge(ByVal strArguments As String) As Process
        Dim psiStart As New ProcessStartInfo("mono", "ExcellaWedge.exe " & strArguments)
        psiStart.UseShellExecute = False
        psiStart.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        Return Process.Start(psiStart)
    End Function

    ''' <summary>
    ''' The wedge's saved settings file (or its backup) as XML.
    ''' </summary>
    Public Function SavedSettings(Optional ByVal blnBackup As Boolean = False) As XmlDocument
        SavedSettings = New XmlDocument()
        SavedSettings.Load(If(blnBackup, clsSettings.SettingsFileLocationDesktopModeBackup, clsSettings.SettingsFileLocationDesktopMode))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Wedge.HasExited Then Wedge.Kill()
        Wedge.WaitForExit()
    End Sub
End Class

''' <summary>
''' ExcellaCmd's commands against a wedge started for these tests: what the parser refuses sends
''' nothing; setconfig, reload and the licence commands reach the wedge through ExcellaWedgeAPI.
''' </summary>
Public Class CommandTests
    Implements IClassFixture(Of RunningWedge)

    Private ReadOnly m_rwWedge As RunningWedge

    Public Sub New(ByVal rwWedge As RunningWedge)
        m_rwWedge = rwWedge
    End Sub

    <Theory>
    <InlineData("", "EXCELLACMD command [params]")>
    <InlineData("reload -?", "EXCELLACMD command [params]")>
    <InlineData("Bogus", "Error: Unknown command ""bogus"".")>
    <InlineData("license SIM00001", "Error: ArgumentOutOfRangeException")>
    <InlineData("setconfig missing.xml missing.imagesafe missing.imagesafe", "Error: FileNotFoundException")>
    Public Sub RefusedCommandLinesSendNothing(ByVal strArguments As String, ByVal strExpected As String)
        Dim strOutput As String = RunExcellaCmd(strArguments)
        Assert.Contains(strExpected, strOutput)
        Assert.DoesNotContain("Command completed successfully.", strOutput)
    End Sub

    <Fact>
    Public Sub SetConfigUploadsAndAppliesTheThreeFiles()
        Dim strFolder As String = Path.Combine(Path.GetTempPath, "setconfig-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strFolder)
        Dim xmlSettings As XmlDocument = m_rwWedge.SavedSettings()
        xmlSettings.SelectSingleNode("/clsSettings/ScanningResolution").InnerText = "300"
        xmlSettings.Save(Path.Combine(strFolder, "settings.xml"))
        File.WriteAllText(Path.Combine(strFolder, "cheque.imagesafe"), "<ACCNO><13>" & vbCrLf)
        File.WriteAllText(Path.Combine(strFolder, "msr.imagesafe"), "Track1,Track2,Track3" & vbCrLf & "False,True,False" & vbCrLf)

        Assert.Contains("Command completed successfully.", RunExcellaCmd("setconfig """ & Path.Combine(strFolder, "settings.xml") & """ """ & Path.Combine(strFolder, "cheque.imagesafe") & """ """ & Path.Combine(strFolder, "msr.imagesafe") & """"))

        Dim xmlSaved As XmlDocument = m_rwWedge.SavedSettings()
        Assert.Equal("300", xmlSaved.SelectSingleNode("/clsSettings/ScanningResolution").InnerText)
        Assert.Equal("Uploaded Configuration.imagesafe", xmlSaved.SelectSingleNode("/clsSettings/ChequeOutputFormatFile").InnerText)
        Assert.Equal("<ACCNO><13>" & vbCrLf, File.ReadAllText(Path.Combine(clsSettings.LocalMachineSettingsFolder, "Predefined Formats", "Uploaded Configuration.imagesafe")))
        Assert.Equal("Track1,Track2,Track3" & vbCrLf & "False,True,False" & vbCrLf, File.ReadAllText(Path.Combine(clsSettings.LocalMachineSettingsFolder, "Predefined MSR Formats", xmlSaved.SelectSingleNode("/clsSettings/MsrOutputFormatFile").InnerText)))
        Directory.Delete(strFolder, True)
    End Sub

    ''' <summary>
    ''' The wedge saves what it reloads to the backup file too, so an edit made to settings.xml
    ''' alone reaches the backup only through a reload.
    ''' </summary>
    <Fact>
    Public Sub ReloadReadsTheSettingsFileAgain()
        Dim xmlSettings As XmlDocument = m_rwWedge.SavedSettings()
        Dim strScanNumber As String = CStr(CInt(xmlSettings.SelectSingleNode("/clsSettings/ScanNumber").InnerText) + 17)
        xmlSettings.SelectSingleNode("/clsSettings/ScanNumber").InnerText = strScanNumber
        xmlSettings.Save(clsSettings.SettingsFileLocationDesktopMode)

        Assert.Contains("Command completed successfully.", RunExcellaCmd("reload"))

        Assert.Equal(strScanNumber, m_rwWedge.SavedSettings(True).SelectSingleNode("/clsSettings/ScanNumber").InnerText)
    End Sub

    <Theory>
    <InlineData("license SIM00001 NOT-A-LICENCE-KEY")>
    <InlineData("licenseenterprise NOT-A-LICENCE-KEY")>
    Public Sub LicenceKeysThatDoNotValidateAreRefused(ByVal strArguments As String)
        ' The wedge saves a key that it takes before the command returns.
        Assert.Contains("Command completed successfully.", RunExcellaCmd(strArguments))

        Dim xmlSaved As XmlDocument = m_rwWedge.SavedSettings()
        Assert.Equal("", xmlSaved.SelectSingleNode("/clsSettings/LicenceKey").InnerText)
        Assert.Equal(0, xmlSaved.SelectNodes("/clsSettings/RegisteredDevices/device").Count)
    End Sub

End Class

''' <summary>
''' exit closes the wedge as its Exit menu does, rather than hiding it to the tray.
''' </summary>
Public Class ExitCommandTests

    <Fact>
    Public Sub ExitEndsTheWedge()
        Using rwWedge As New RunningWedge()
            Assert.Contains("Command completed successfully.", RunExcellaCmd("exit"))
            Assert.True(rwWedge.Wedge.WaitForExit(60000))
        End Using
    End Sub

End Class
