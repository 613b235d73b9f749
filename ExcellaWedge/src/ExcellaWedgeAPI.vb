Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' Derives from MarshalByRefObject so that IPC clients work through a proxy, and each public call
''' runs in this process. Every public method first returns quietly if the main form does not exist
''' yet, then passes the work to the form's UI thread.
''' </summary>
Public Class ExcellaWedgeAPI
    Inherits MarshalByRefObject

    Private Shared m_ewaApi As ExcellaWedgeAPI
    ''' <summary>
    ''' Holds the server channel registered in InitializeAPI, so the channel stays referenced while
    ''' the wedge runs.
    ''' </summary>
    Private Shared m_iscChannel As IpcServerChannel


    ''' <summary>
    ''' Clients can reach the object only after this has run. They find it by the port name
    ''' "ExcellaWedge" and the object URI "API", and remoting serves one shared instance to every
    ''' client.
    ''' </summary>
    Friend Shared Sub InitializeAPI()

        ' Only processes of the user who runs the wedge may connect.
        Dim htProperties As New Hashtable()
        htProperties("portName") = "ExcellaWedge"
        htProperties("authorizedGroup") = Security.Principal.WindowsIdentity.GetCurrent().Name
        m_iscChannel = New IpcServerChannel(htProperties, Nothing)
        ' Passing False registers the channel without remoting's built-in channel security. Access
        ' is limited only by the authorizedGroup setting above.
        ChannelServices.RegisterChannel(m_iscChannel, False)

        RemotingConfiguration.RegisterWellKnownServiceType(GetType(ExcellaWedgeAPI), "API", WellKnownObjectMode.Singleton)
        m_ewaApi = New ExcellaWedgeAPI

    End Sub

    ''' <summary>
    ''' BeginInvoke returns at once, so the remote caller does not wait while the password and
    ''' settings dialogs are open.
    ''' </summary>
    Public Sub ShowConfigurationDialog()
        If g_objMain Is Nothing Then Return
        g_objMain.BeginInvoke(New DoShowConfigurationDialogDelegate(AddressOf DoShowConfigurationDialog))
    End Sub

    Public Sub ExitWedge()
        If g_objMain Is Nothing Then Return
        g_objMain.BeginInvoke(New DoExitWedgeDelegate(AddressOf DoExitWedge))
    End Sub

    ''' <summary>
    ''' Invoke blocks until the main form's thread has finished the work. An exception raised there
    ''' is thrown back to this caller.
    ''' </summary>
    Public Sub ReloadConfiguration()
        If g_objMain Is Nothing Then Return
        g_objMain.Invoke(New DoReloadConfigurationDelegate(AddressOf DoReloadConfiguration))
    End Sub

    Public Sub UploadConfiguration(strConfigText As String, strChequeFormatText As String, strMsrFormatText As String)
        If g_objMain Is Nothing Then Return
        g_objMain.Invoke(New DoUploadConfigurationDelegate(AddressOf DoUploadConfiguration), strConfigText, strChequeFormatText, strMsrFormatText)
    End Sub

    Public Sub ApplyLicence(strSerialNumber As String, strLicenceKey As String)
        If g_objMain Is Nothing Then Return
        g_objMain.Invoke(New DoApplyDeviceLicenceDelegate(AddressOf DoApplyDeviceLicence), strSerialNumber, strLicenceKey)
    End Sub

    Public Sub ApplyLicence(strLicenceKey As String)
        If g_objMain Is Nothing Then Return
        g_objMain.Invoke(New DoApplyEnterpriseLicenceDelegate(AddressOf DoApplyEnterpriseLicence), strLicenceKey)
    End Sub


    Private Delegate Sub DoShowConfigurationDialogDelegate()
    Private Sub DoShowConfigurationDialog()

        ' If the password dialog closes with anything other than OK, the method returns and the
        ' settings dialog is never shown.
        Using frmP As New frmAcceptPassword
            If frmP.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        End Using

        Using frmS As New frmSettings
            frmS.ShowDialog()
        End Using

    End Sub

    Private Delegate Sub DoExitWedgeDelegate()
    Private Sub DoExitWedge()

        ' As the Exit menu does, so that frmMain_FormClosing shuts down rather than hiding to the tray.
        g_objMain.mnuExit_Click(Nothing, Nothing)

    End Sub

    Private Delegate Sub DoReloadConfigurationDelegate()
    Private Sub DoReloadConfiguration()

        'Reload the config
        Settings = clsSettings.LoadSettings
        ' The freshly loaded settings are written back at once.
        Settings.SaveSettings()

        'If any deivce is connected change the timeout
        If g_objMain.m_pProcessor.Device IsNot Nothing Then g_objMain.m_pProcessor.Device.DriverTimeout = Settings.DriverTimeout

        ' The cheque format is loaded before GetIndividualFormats runs. The upload path keeps the
        ' same order.
        clsGeneral.LoadFormat(IO.Path.Combine(clsGlobal.g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile))
        clsGeneral.GetIndividualFormats()
        clsGeneral.LoadMSRFormat(IO.Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, Settings.MsrOutputFormatFile))

    End Sub

    Private Delegate Sub DoUploadConfigurationDelegate(strConfigText As String, strChequeFormatText As String, strMsrFormatText As String)
    Private Sub DoUploadConfiguration(strConfigText As String, strChequeFormatText As String, strMsrFormatText As String)

        'Reconstruct the config from text
        Dim strMsrFormatPath As String
        Dim xmlConfig As New Xml.XmlDocument()
        ' With no resolver, LoadXml does not fetch external DTDs or entities that the uploaded
        ' text refers to.
        xmlConfig.XmlResolver = Nothing
        xmlConfig.LoadXml(strConfigText)

        Using objStream As New MemoryStream()
            ' The parsed document is saved into a stream and rewound to position 0 so that
            ' XmlSerializer can read it from the start.
            xmlConfig.Save(objStream)
            objStream.Position = 0
            Dim xmlSerializer As New XmlSerializer(GetType(clsSettings))
            Dim stsUploaded As clsSettings = xmlSerializer.Deserialize(objStream)
            ' The MSR format path is checked before the settings are replaced.
            strMsrFormatPath = GetPathInFolder(clsGlobal.g_strPredefinedMSRFormatPath, stsUploaded.MsrOutputFormatFile)
            ' Settings is replaced only after GetPathInFolder accepts the MSR path. If the path is
            ' rejected, the old settings stay in place and the exception reaches the remote caller
            ' through Invoke.
            Settings = stsUploaded
        End Using

        'If any deivce is connected change the timeout
        If g_objMain.m_pProcessor.Device IsNot Nothing Then g_objMain.m_pProcessor.Device.DriverTimeout = Settings.DriverTimeout

        'Add the uploaded cheque format text and file to the settings
        Settings.ChequeOutputFormatFile = "Uploaded Configuration.imagesafe"
        ' Every upload overwrites the same fixed cheque format file in the predefined format
        ' folder.
        IO.File.WriteAllText(IO.Path.Combine(clsGlobal.g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile), strChequeFormatText)
        clsGeneral.LoadFormat(IO.Path.Combine(clsGlobal.g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile))
        clsGeneral.GetIndividualFormats()

        'Add the uploaded msr format text and file to the settings
        IO.File.WriteAllText(strMsrFormatPath, strMsrFormatText)
        ' The MSR text is written to the checked path before it is loaded. If this or the cheque
        ' write fails, Settings has already been replaced in memory but SaveSettings below never
        ' runs.
        clsGeneral.LoadMSRFormat(strMsrFormatPath)

        Settings.SaveSettings()

    End Sub

    ''' <summary>
    ''' Resolves strFileName against strFolder and throws if the result falls outside that folder.
    ''' An empty or null folder means the current directory. For example, folder C:\Formats with
    ''' file ..\x.fmt gives C:\x.fmt, which lacks the prefix C:\Formats\ and throws. The separator
    ''' is appended after combining, so C:\FormatsOld\x.fmt is rejected too.
    ''' </summary>
    Private Shared Function GetPathInFolder(strFolder As String, strFileName As String) As String
        Dim strBase As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(strFolder), ".", strFolder))
        Dim strFull As String = IO.Path.GetFullPath(IO.Path.Combine(strBase, strFileName))
        If Not strBase.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then strBase &= IO.Path.DirectorySeparatorChar
        If Not strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("The format file must be inside the format folder.")
        End If
        Return strFull
    End Function

    Private Delegate Sub DoApplyDeviceLicenceDelegate(strSerialNumber As String, strLicenceKey As String)
    ''' <summary>
    ''' The licence is stored only when ValidateKey accepts it. Any exception from validation, Add
    ''' or saving is caught and discarded, so the remote caller gets no sign of success or failure.
    ''' </summary>
    Private Sub DoApplyDeviceLicence(strSerialNumber As String, strLicenceKey As String)
        Try
            If ValidateKey(strSerialNumber, strLicenceKey) Then
                Settings.RegisteredDevices.Add(strSerialNumber, clsRegistrationEntry.Register(strSerialNumber, strLicenceKey))
                Settings.SaveSettings()
            End If
        Catch
        End Try
    End Sub

    Private Delegate Sub DoApplyEnterpriseLicenceDelegate(strLicenceKey As String)
    ''' <summary>
    ''' As with the device licence, a rejected key or any exception leaves the settings unchanged
    ''' and the caller is not told.
    ''' </summary>
    Private Sub DoApplyEnterpriseLicence(strLicenceKey As String)
        Try
            If ValidateEnterpriseKey(strLicenceKey) Then
                Settings.LicenceKey = strLicenceKey
                Settings.SaveSettings()
            End If
        Catch
        End Try
    End Sub

End Class
