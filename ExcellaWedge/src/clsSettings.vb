' Holds the scanning application's user-adjustable options as public fields with defaults, and
' persists the whole instance as XML through XmlSerializer. LoadSettings picks its files from the
' application mode: it tries the main file, then its backup, then returns a fresh default
' instance. SaveSettings writes the same pair, backup first. The mode is read lazily from a text
' file in the machine-wide folder and then cached, and it decides which folder and which per-user
' file names every path property returns. A separate shared, cached collection of configured
' devices is loaded from and saved to its own XML file in the mode's folder.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' XmlSerializer builds the instance through the implicit parameterless constructor, so each field
''' initializer below runs first. Each one is therefore the default for any element missing from an
''' older or hand-edited file; only elements present in the XML overwrite it.
''' </summary>
<Serializable()>
Public Class clsSettings

    ''' <summary>
    ''' Scan counter
    ''' </summary>
    Public ScanNumber As Integer = 0

    ''' <summary>
    ''' Licence Key
    ''' </summary>
    Public LicenceKey As String = ""

    ''' <summary>
    ''' Logging File log
    ''' </summary>
    Public LogFileLogLevel As Log.LogLevel = Log.LogLevel.Off
    Public LogScreenLogLevel As Log.LogLevel = Log.LogLevel.Error

    ''' <summary>
    ''' Scanning Settings
    ''' </summary>
    Public ScanningResolution As Integer = 100
    Public ScanningImageFormat As String = "JPEG"
    Public ScanningImageFormatIDCard As String = "JPEG"
    Public MsrEnableDuplicateDetection As Boolean = True
    Public IDCardSavePath As String = ""
    ''' <summary>
    ''' These are the template and the date and time format strings for ID-card files; this class
    ''' only stores them, with the %-tokens as literal text.
    ''' </summary>
    Public IDCardFileName As String = "IDCard_%d_%t"
    Public IDCardDateFormat As String = "yyyyMMdd"
    Public IDCardTimeFormat As String = "HHmmss"


    ''' <summary>
    ''' Cheque Printing Settings
    ''' </summary>
    Public ChequePrintingFrontText As String = ""
    Public ChequePrintingFrontOnCheque As Boolean = False
    Public ChequePrintingFrontOnImage As Boolean = False
    Public ChequePrintingFrontLarge As Boolean = False
    Public ChequePrintingFrontStyle As String = "Normal"
    Public ChequePrintingBackText As String = ""
    Public ChequePrintingBackOnCheque As Boolean = False
    Public ChequePrintingBackOnImage As Boolean = False
    Public ChequePrintingBackLarge As Boolean = False
    Public ChequePrintingBackStyle As String = "Normal"
    Public ChequePrintingDateFormat As String = "yyyyMMdd"
    Public ChequePrintingTimeFormat As String = "HHmmss"
    ''' <summary>
    ''' Cheque and MSR scans each name their own output-format file; only the file names are stored,
    ''' with no folder.
    ''' </summary>
    Public ChequeOutputFormatFile As String = "Format.imagesafe"
    Public MsrOutputFormatFile As String = "MSR Format.imagesafe"

    ''' <summary>
    ''' Cheque Saving Settings
    ''' </summary>
    Public ChequeSavePath As String = ""
    Public ChequeSaveFileName As String = "Cheque"
    Public ChequeSaveAddScanNumber As Boolean = False
    Public ChequeSaveAddSerial As Boolean = False
    Public ChequeSaveAddDate As Boolean = True
    Public ChequeSaveAddTime As Boolean = True
    Public ChequeSaveAddChequeNo As Boolean = True
    Public ChequeSaveAddBsb As Boolean = True
    Public ChequeSaveAddAccount As Boolean = True
    Public ChequeSaveFrontImageSuffix As String = "_FRONT"
    Public ChequeSaveBackImageSuffix As String = "_BACK"

    ''' <summary>
    ''' Decode Options
    ''' </summary>

    Public MicrBadReadPopupEnable As Boolean = False
    Public MicrBadReadPopupMessage As String = "MICR failed to decode."
    Public MicrBadReadSavePath As String = ""
    Public MicrBadReadFileName As String = "BadCheque_%d_%t_%s"
    Public MicrBadReadDateFormat As String = "yyyyMMdd"
    Public MicrBadReadTimeFormat As String = "HHmmss"
    ''' <summary>
    ''' Output mode is a plain string, so its exact spelling, including the space in Best Effort, is
    ''' what gets saved and compared on load.
    ''' </summary>
    Public MicrBadReadOutputMode As String = "Best Effort"

    Public MicrNoReadPopupEnable As Boolean = False
    Public MicrNoReadPopupMessage As String = "MICR missing."
    Public MicrNoReadSavePath As String = ""
    Public MicrNoReadFileName As String = "DepositSlip_%d_%t_%s"
    Public MicrNoReadDateFormat As String = "yyyyMMdd"
    Public MicrNoReadTimeFormat As String = "HHmmss"
    Public MicrNoReadOutputMode As String = "Nothing"
    Public MicrNoReadCapture As CaptureFieldsEnum = CaptureFieldsEnum.Amount

    Public MicrMissingFieldsPopupEnable As Boolean = True
    Public MicrMissingFieldsPopupMessage As String = "MICR data incomplete."
    Public MicrMissingFieldsSavePath As String = ""
    Public MicrMissingFieldsFileName As String = "MissingFields_%d_%t_%s"
    Public MicrMissingFieldsDateFormat As String = "yyyyMMdd"
    Public MicrMissingFieldsTimeFormat As String = "HHmmss"
    Public MicrMissingFieldsOutputMode As String = "Nothing"

    ''' <summary>
    ''' Connection Type
    ''' </summary>
    Public ConnectionType As String = "USB"
    Public ConnectionNetworkName As String = ""
    Public ConnectionConfiguredName As String = ""
    Public DriverTimeout As Long = 10000
    Public InterCharacterDelay As Integer = 0
    ''' <summary>
    ''' Custom Setting Password
    ''' </summary>
    Public SettingsPassword As String = "W1XyaXk4KdFjT5gdJ2GtjH=="


    ''' <summary>
    ''' Registration
    ''' </summary>
    Public RegisteredDevices As clsRegistrationCollection = New clsRegistrationCollection()


    ''' <summary>
    ''' Image Preview
    ''' </summary>
    Public ImagePreviewEnabled As Boolean = True
    ''' <summary>
    ''' The preview fields are independent values; the timeout and default-accept choice are stored
    ''' even while ImagePreviewEnableTimeout is False.
    ''' </summary>
    Public ImagePreviewLocation As PreviewLocation = PreviewLocation.Centre
    Public ImagePreviewEnableTimeout As Boolean = False
    Public ImagePreviewDefaultAccept As Boolean = True
    Public ImagePreviewTimeout As Integer = 10
    Public ImagePreviewCaptureAmount As Boolean = False
    Public ImagePreviewShowBack As Boolean = False
    Public ImagePreviewAllowMicrEdit As Boolean = False

    ' If true, duplicate checking is performed on a non-MICR scan.
    Public DuplicateCheckIncludeNonMicrScans As Boolean = True

    ''' <summary>
    ''' Scan Action Options
    ''' </summary>
    Public ScanActionGoodRead As ScanActionEnum = ScanActionEnum.PreviewThenOutput
    Public ScanActionBadRead As ScanActionEnum = ScanActionEnum.PreviewThenOutput
    Public ScanActionNoRead As ScanActionEnum = ScanActionEnum.PreviewThenOutput
    Public ScanActionMissingFields As ScanActionEnum = ScanActionEnum.PreviewThenOutput

    ''' <summary>
    ''' Gets the location of the upload output folder.
    ''' </summary>
    ''' <value>The path of the AIF upload output folder.</value>
    Public AifUploadOutputFolder As String = String.Empty

    ''' <summary>
    ''' Gets the next AIF Sequence Number.
    ''' </summary>
    ''' <value>The next sequence number to use.</value>
    Public AifSequenceNumber As Integer = 0

    ''' <summary>
    ''' Indicates the type of AIF to generate.
    ''' </summary>
    Public AifMode As AifMode = AifMode.Disabled

    ''' <summary>
    ''' Indicates the current Sequence Number source.
    ''' </summary>
    ''' <value>The current Sequence Number source, or Settings.</value>
    Public AifSequenceNumberSource As AifSequenceNumberSource = AifSequenceNumberSource.Settings

    ''' <summary>
    ''' Gets or sets the appointer branch ID.
    ''' </summary>
    ''' <value>The text to emit for the appointer branch ID in AIF files.</value>
    Public AifAppointerBranchID As String = String.Empty

    ''' <summary>
    ''' Gets or sets the appointer branch name.
    ''' </summary>
    ''' <value>The text to emit for the appointer branch name in AIF files.</value>
    Public AifAppointerBranchName As String = String.Empty

    ''' <summary>
    ''' Gets or sets the AIF filename prefix.
    ''' </summary>
    ''' <value>The text to use as the filename prefix for AIF files.</value>
    Public AifFilePrefix As String = String.Empty

    ''' <summary>
    ''' Gets or sets the AIF filename format.
    ''' </summary>
    ''' <value>The format string to use for the filename of AIF files.</value>
    Public AifFileNameFormat As String = String.Empty

    ''' <summary>
    ''' If true, non-MICR scans will be included in AIF uploads.
    ''' </summary>
    ''' <value>True if non-MICR scans should be allowed.</value>
    Public AifAllowNonMicrScans As Boolean = False

#Region " Serialisation "

    ''' <summary>
    ''' The backup is written before the main file. If the process stops while the main file is
    ''' being rewritten, the backup already holds the same new content, and LoadSettings falls back
    ''' to it when the main file won't deserialize.
    ''' </summary>
    Public Sub SaveSettings()
        SaveSettingsToFile(SettingsFileLocationBackup, Me)
        SaveSettingsToFile(SettingsFileLocation, Me)
    End Sub

    ''' <summary>
    ''' Never returns Nothing. For example, in MultiUser mode for user u1 it tries settings_u1.xml,
    ''' then settingsbackup_u1.xml, then returns defaults. The mode's backup is tried only when its
    ''' main file exists; otherwise the desktop settings.xml and settingsbackup.xml pair is tried
    ''' instead.
    ''' </summary>
    Public Shared Function LoadSettings() As clsSettings
        If System.IO.File.Exists(SettingsFileLocation) Then
            Dim sts As clsSettings = LoadSettingsFromFile(SettingsFileLocation)
            If sts Is Nothing = False Then Return sts

            sts = LoadSettingsFromFile(SettingsFileLocationBackup)
            If sts Is Nothing = False Then Return sts

            ' Both files exist but neither loads: defaults are returned and nothing is written, so
            ' the unreadable files stay until the next SaveSettings overwrites them.
            Return New clsSettings()
        ElseIf System.IO.File.Exists(SettingsFileLocationDesktopMode) Then
            Dim sts As clsSettings = LoadSettingsFromFile(SettingsFileLocationDesktopMode)
            If sts Is Nothing = False Then Return sts

            sts = LoadSettingsFromFile(SettingsFileLocationDesktopModeBackup)
            If sts Is Nothing = False Then Return sts

            Return New clsSettings()
        Else
            ' No settings file exists at all, as on a first run, so every field keeps its
            ' initializer.
            Return New clsSettings()
        End If
    End Function

    ''' <summary>
    ''' Makes two attempts 500 ms apart, each opening read-only with FileShare.Read. Other readers
    ''' can share the file, but a save holding FileShare.None makes the open fail and leads to the
    ''' retry. A lock, a missing file or XML that won't deserialize all end in Nothing after the
    ''' second failure, which LoadSettings treats as a cue to try the next file.
    ''' </summary>
    Private Shared Function LoadSettingsFromFile(ByVal strFile As String) As clsSettings
        Try
            Using objFS As New System.IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Dim xmlSerial As New XmlSerializer(GetType(clsSettings))
                Dim objSettings As clsSettings = DirectCast(xmlSerial.Deserialize(objFS), clsSettings)
                objFS.Close()
                Return objSettings
            End Using
        Catch ex As Exception
            ' Gives a concurrent save, which opens with FileShare.None, time to finish before the
            ' single retry.
            System.Threading.Thread.Sleep(500)

            Try
                Using objFS As New System.IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                    Dim xmlSerial As New XmlSerializer(GetType(clsSettings))
                    Dim objSettings As clsSettings = DirectCast(xmlSerial.Deserialize(objFS), clsSettings)
                    objFS.Close()
                    Return objSettings
                End Using
            Catch exSecond As Exception
                ' One log entry is written for the pair of failures, and Nothing goes back to the
                ' caller.
                Log.WriteException("LoadSettingsFromFile", ex)
                Return Nothing
            End Try
        End Try
    End Function

    ''' <summary>
    ''' FileMode.Create truncates an existing file, so the file is rewritten from the start, and
    ''' FileShare.None keeps readers out during the write. On failure it waits 500 ms and tries once
    ''' more, recreating the folder if needed. Failures inside the Try are logged and not rethrown,
    ''' while the FileInfo built before it is outside that handling.
    ''' </summary>
    Private Shared Sub SaveSettingsToFile(ByVal strFile As String, ByVal objSettings As clsSettings)
        Dim objFileInfo As New FileInfo(strFile)

        Try
            ' Directory.Create also builds any missing parent folders, so the first save on a new
            ' machine creates the whole settings folder.
            If objFileInfo.Directory.Exists = False Then objFileInfo.Directory.Create()

            Using objFS As New IO.FileStream(objFileInfo.FullName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                Dim xmlSerial As New XmlSerializer(GetType(clsSettings))
                xmlSerial.Serialize(objFS, objSettings)
                objFS.Flush()
                objFS.Close()
            End Using
        Catch ex As Exception
            ' The same pause-and-retry pattern as loading covers a reader or another save that has
            ' the file open at that moment.
            System.Threading.Thread.Sleep(500)

            Try
                If objFileInfo.Directory.Exists = False Then objFileInfo.Directory.Create()

                Using objFS As New IO.FileStream(objFileInfo.FullName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    Dim xmlSerial As New XmlSerializer(GetType(clsSettings))
                    xmlSerial.Serialize(objFS, objSettings)
                    objFS.Flush()
                    objFS.Close()
                End Using
            Catch exSecond As Exception
                Log.WriteException("SaveSettingsToFile", ex)
            End Try
        End Try
    End Sub

#End Region

#Region " Configured Device Collection "

    ''' <summary>
    ''' This is the process-wide cache; Nothing means the collection is not loaded yet, or the last
    ''' read hit a locked file.
    ''' </summary>
    <XmlIgnore()> _
    Private Shared m_lstConfiguredDevices As clsConfiguredDeviceCollection

    <XmlIgnore()> _
    Public Shared ReadOnly Property ConfiguredDevices() As clsConfiguredDeviceCollection
        Get
            ' Loaded once per process and then cached. A missing or unreadable file gives an
            ' empty collection (not cached while the file is there but locked or not readable),
            ' and a later change of mode does not reload it.
            If m_lstConfiguredDevices Is Nothing Then
                ' The file name has no user part, so every account using the same settings folder
                ' shares one device list. That folder is the remote store in TerminalServices mode
                ' and the machine-wide folder otherwise.
                Dim strFile As String = System.IO.Path.Combine(SettingsFolder, "configureddevices.xml")
                Try
                    Using objFS As New System.IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        Dim xmlSerial As New XmlSerializer(GetType(clsConfiguredDeviceCollection))
                        m_lstConfiguredDevices = DirectCast(xmlSerial.Deserialize(objFS), clsConfiguredDeviceCollection)
                        objFS.Close()
                    End Using
                Catch ex As Exception When IO.File.Exists(strFile) AndAlso (TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException)
                    ' Locked or not readable now: an empty collection, not cached, so no save
                    ' writes it over the shared file and the next access reads the file again.
                    Log.WriteException("ConfiguredDevices", ex)
                    Return New clsConfiguredDeviceCollection()
                Catch ex As Exception
                    ' This cached empty collection is the one SaveConfiguredDevices writes, so
                    ' after bad XML or a missing file the next save produces a file holding an
                    ' empty list.
                    m_lstConfiguredDevices = New clsConfiguredDeviceCollection()
                End Try
            End If

            Return m_lstConfiguredDevices
        End Get
    End Property

    ''' <summary>
    ''' Writes only a collection the getter has cached. The folder comes from the mode at save time,
    ''' and there is no retry and no folder creation, so a missing folder ends in a logged
    ''' exception.
    ''' </summary>
    Public Shared Sub SaveConfiguredDevices()
        If m_lstConfiguredDevices Is Nothing = False Then
            Dim strFile As String = System.IO.Path.Combine(SettingsFolder, "configureddevices.xml")
            Try
                ' FileMode.Create truncates the existing file before the new XML is written.
                Using objFS As New IO.FileStream(strFile, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    Dim xmlSerial As New XmlSerializer(GetType(clsConfiguredDeviceCollection))
                    xmlSerial.Serialize(objFS, m_lstConfiguredDevices)
                    objFS.Flush()
                    objFS.Close()
                End Using
            Catch ex As Exception
                Log.WriteException("SaveConfiguredDevices", ex)
            End Try
        End If
    End Sub

#End Region

#Region " Settings File Location "

    ''' <summary>
    ''' SingleUserSilent and any unknown value map to the desktop file, the same as SingleUser. For
    ''' example, TerminalServices for user u1 gives settings_u1.xml in the remote folder.
    ''' </summary>
    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocation() As String
        Get
            Select Case CurrentApplicationMode
                Case ApplicationMode.SingleUser
                    Return SettingsFileLocationDesktopMode
                Case ApplicationMode.MultiUser
                    Return SettingsFileLocationMultiUserMode
                Case ApplicationMode.TerminalServices
                    Return SettingsFileLocationTerminalServicesMode
                Case Else
                    Return SettingsFileLocationDesktopMode
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keeps the same mode mapping as SettingsFileLocation, so that SaveSettings and LoadSettings
    ''' always pair each main file with its own backup.
    ''' </summary>
    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationBackup() As String
        Get
            Select Case CurrentApplicationMode
                Case ApplicationMode.SingleUser
                    Return SettingsFileLocationDesktopModeBackup
                Case ApplicationMode.MultiUser
                    Return SettingsFileLocationMultiUserModeBackup
                Case ApplicationMode.TerminalServices
                    Return SettingsFileLocationTerminalServicesModeBackup
                Case Else
                    Return SettingsFileLocationDesktopModeBackup
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same mode mapping for the AIF sequence file, so its file is machine-wide, per-user
    ''' local, or per-user remote.
    ''' </summary>
    <XmlIgnore()> _
    Public Shared ReadOnly Property AifSequenceFileLocation() As String
        Get
            Select Case CurrentApplicationMode
                Case ApplicationMode.SingleUser
                    Return AifSequenceFileLocationDesktopMode
                Case ApplicationMode.MultiUser
                    Return AifSequenceFileLocationMultiUserMode
                Case ApplicationMode.TerminalServices
                    Return AifSequenceFileLocationTerminalServicesMode
                Case Else
                    Return AifSequenceFileLocationDesktopMode
            End Select
        End Get
    End Property


    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationDesktopMode() As String
        Get
            ' The file has a fixed name in the machine-wide folder, so all accounts in SingleUser
            ' mode read and write the same file.
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "settings.xml")
        End Get
    End Property

    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationDesktopModeBackup() As String
        Get
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "settingsbackup.xml")
        End Get
    End Property

    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationMultiUserMode() As String
        Get
            ' Environment.UserName makes the file per account while staying in the shared machine
            ' folder; user u1 gets settings_u1.xml.
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "settings_" & Environment.UserName & ".xml")
        End Get
    End Property

    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationMultiUserModeBackup() As String
        Get
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "settingsbackup_" & Environment.UserName & ".xml")
        End Get
    End Property

    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationTerminalServicesMode() As String
        Get
            ' This is the same per-user naming as MultiUser, but under RemoteSettingsFolder, which
            ' falls back to the machine folder when remotestore.dat is absent.
            Return System.IO.Path.Combine(RemoteSettingsFolder, "settings_" & Environment.UserName & ".xml")
        End Get
    End Property

    <XmlIgnore()>
    Public Shared ReadOnly Property SettingsFileLocationTerminalServicesModeBackup() As String
        Get
            Return System.IO.Path.Combine(RemoteSettingsFolder, "settingsbackup_" & Environment.UserName & ".xml")
        End Get
    End Property

    ''' <summary>
    ''' Gets the fully qualified path for where to find the current AIF Sequence File for Desktop Single User mode.
    ''' </summary>
    ''' <value>The AIF Sequence File location.</value>
    <XmlIgnore()>
    Public Shared ReadOnly Property AifSequenceFileLocationDesktopMode() As String
        Get
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "aifsequence.dat")
        End Get
    End Property ' AifSequenceFileLocationDesktopMode

    ''' <summary>
    ''' Gets the fully qualified path for where to find the current AIF Sequence File for Multi User mode.
    ''' </summary>
    ''' <value>The AIF Sequence File location.</value>
    <XmlIgnore()>
    Public Shared ReadOnly Property AifSequenceFileLocationMultiUserMode() As String
        Get
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "aifsequence_" & Environment.UserName & ".dat")
        End Get
    End Property ' AifSequenceFileLocationMultiUserMode

    ''' <summary>
    ''' Gets the fully qualified path for where to find the current AIF Sequence File for Terminal Services mode.
    ''' </summary>
    ''' <value>The AIF Sequence File location.</value>
    <XmlIgnore()>
    Public Shared ReadOnly Property AifSequenceFileLocationTerminalServicesMode() As String
        Get
            Return System.IO.Path.Combine(RemoteSettingsFolder, "aifsequence_" & Environment.UserName & ".dat")
        End Get
    End Property ' AifSequenceFileLocationTerminalServicesMode

#End Region

#Region " Settings Folder "

    <XmlIgnore()> _
    Public Shared ReadOnly Property SettingsFileLocationApplicationMode() As String
        Get
            ' The mode file is always in the machine-wide folder because the mode must be read
            ' before SettingsFolder or RemoteSettingsFolder can be chosen.
            Return System.IO.Path.Combine(LocalMachineSettingsFolder, "mode.dat")
        End Get
    End Property

    ''' <summary>
    ''' SingleUser, MultiUser, SingleUserSilent and unknown values all resolve to the machine-wide
    ''' folder; only TerminalServices uses the remote one.
    ''' </summary>
    <XmlIgnore()>
    Public Shared ReadOnly Property SettingsFolder() As String
        Get
            Select Case CurrentApplicationMode
                Case ApplicationMode.SingleUser
                    Return LocalMachineSettingsFolder
                Case ApplicationMode.MultiUser
                    Return LocalMachineSettingsFolder
                Case ApplicationMode.TerminalServices
                    Return RemoteSettingsFolder
                Case Else
                    Return LocalMachineSettingsFolder
            End Select
        End Get
    End Property

    <XmlIgnore()> _
    Public Shared ReadOnly Property LocalMachineSettingsFolder() As String
        Get
            ' CommonApplicationData is a machine-wide folder shared by all accounts; two fixed
            ' subfolder levels are appended to it with nested Combine calls.
            Return System.IO.Path.Combine(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Valtatia"), "Excella Wedge")
        End Get
    End Property

    <XmlIgnore()> _
    Public Shared ReadOnly Property RoamingUserSettingsFolder() As String
        Get
            ' This uses the same two subfolder levels, but under the signed-in user's roaming
            ' ApplicationData folder.
            Return System.IO.Path.Combine(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Valtatia"), "Excella Wedge")
        End Get
    End Property

    ''' <summary>
    ''' This pair caches the remote folder for the process; the flag keeps remotestore.dat from
    ''' being read on every path lookup.
    ''' </summary>
    <XmlIgnore()> _
    Private Shared m_strRemoteSettingsStore As String = String.Empty
    <XmlIgnore()> _
    Private Shared m_blnRemoteSettingsStoreLoaded As Boolean = False

    ''' <summary>
    ''' The getter reads remotestore.dat once per process and uses its text exactly as stored,
    ''' without trimming, so a trailing newline becomes part of the path. When the file is absent,
    ''' the machine folder is cached instead, so creating the file later has no effect until
    ''' restart. Read errors are not caught and reach whichever path property asked.
    ''' </summary>
    <XmlIgnore()> _
    Public Shared Property RemoteSettingsFolder() As String
        Get
            If m_blnRemoteSettingsStoreLoaded = False Then
                Dim strRemoteSettingsStore As String = System.IO.Path.Combine(LocalMachineSettingsFolder, "remotestore.dat")
                If System.IO.File.Exists(strRemoteSettingsStore) Then
                    m_strRemoteSettingsStore = System.IO.File.ReadAllText(strRemoteSettingsStore)
                    m_blnRemoteSettingsStoreLoaded = True
                Else
                    m_strRemoteSettingsStore = LocalMachineSettingsFolder
                    m_blnRemoteSettingsStoreLoaded = True
                End If
            End If

            Return m_strRemoteSettingsStore
        End Get

        Set(ByVal value As String)
            ' The file is written before the cache is updated, so a failed write, such as a
            ' missing machine folder, which WriteAllText does not create, leaves the cached folder
            ' unchanged.
            System.IO.File.WriteAllText(System.IO.Path.Combine(LocalMachineSettingsFolder, "remotestore.dat"), value)
            m_strRemoteSettingsStore = value
        End Set
    End Property

    ''' <summary>
    ''' While mode.dat cannot be read, the getter keeps returning m_intMode's default of SingleUser.
    ''' </summary>
    <XmlIgnore()> _
    Private Shared m_blnModeLoaded As Boolean = False
    <XmlIgnore()> _
    Private Shared m_intMode As ApplicationMode = ApplicationMode.SingleUser

    <XmlIgnore()> _
    Public Shared Property CurrentApplicationMode() As ApplicationMode
        Get
            ' The file text is lowercased before matching, so True and TRUE both give MultiUser,
            ' while empty text or text with a trailing newline gives SingleUser. A read failure is
            ' logged and leaves the flag False, so each later access tries the file again.
            If m_blnModeLoaded = False Then
                Try
                    Select Case LCase(IO.File.ReadAllText(SettingsFileLocationApplicationMode))
                        Case "false" : m_intMode = ApplicationMode.SingleUser
                        Case "silent" : m_intMode = ApplicationMode.SingleUserSilent
                        Case "true" : m_intMode = ApplicationMode.MultiUser
                        Case "terminalservices" : m_intMode = ApplicationMode.TerminalServices
                        Case Else : m_intMode = ApplicationMode.SingleUser
                    End Select

                    m_blnModeLoaded = True
                Catch ex As Exception
                    Log.WriteException("CurrentApplicationMode", ex)
                End Try
            End If

            Return m_intMode
        End Get
        Set(ByVal value As ApplicationMode)
            ' The in-memory mode changes before the file write, so if the write throws, this
            ' process uses the new mode while mode.dat keeps the old one. The cached remote folder
            ' and device list are not reloaded.
            m_intMode = value

            Select Case m_intMode
                Case ApplicationMode.SingleUser
                    ' The four strings written here are exactly those the getter matches, so each
                    ' mode reads back unchanged after a restart; Case Else writes the SingleUser
                    ' text.
                    System.IO.File.WriteAllText(SettingsFileLocationApplicationMode, "false")
                Case ApplicationMode.SingleUserSilent
                    System.IO.File.WriteAllText(SettingsFileLocationApplicationMode, "silent")
                Case ApplicationMode.MultiUser
                    System.IO.File.WriteAllText(SettingsFileLocationApplicationMode, "true")
                Case ApplicationMode.TerminalServices
                    System.IO.File.WriteAllText(SettingsFileLocationApplicationMode, "terminalservices")
                Case Else
                    System.IO.File.WriteAllText(SettingsFileLocationApplicationMode, "false")
            End Select
        End Set
    End Property

#End Region

End Class
