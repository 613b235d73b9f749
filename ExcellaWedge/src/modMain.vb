Imports System.Threading
Imports System.IO
Imports System.Security.AccessControl

''' <summary>
''' Startup for the program. The "/post-setup" switch runs ConfigureInstall and exits. Otherwise a
''' named mutex lets only one copy run, and any later copy just signals the running one through a
''' named IPC event and quits. The running copy loads settings, logging, shipped formats and, in the
''' SingleUser modes, the external API, then runs frmMain until it closes.
''' </summary>
Module modMain
    ''' <summary>
    ''' Created only by the copy that owns the mutex, with the same Global or Local name that a
    ''' later copy passes to IPCEvent.Trigger. Its Triggered event is handled by
    ''' m_ieShowMainScreenEvent_Triggered below. It stays Nothing in a copy that exits early or when
    ''' creating it fails.
    ''' </summary>
    Private WithEvents m_ieShowMainScreenEvent As IPCEvent
    Private m_blnHandlerInstalled As Boolean
    ''' <summary>
    ''' Owned from the WaitOne in Main until Application.Run returns. The Global prefix in its name
    ''' makes it one per machine across all sessions; the Local prefix makes it one per session.
    ''' </summary>
    Private m_mMutex As Mutex

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on its UI thread for dialogs, the clipboard
    ''' and other COM-based features.
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        'Fix the colors of the OS
        Application.EnableVisualStyles()

        'Check if the installation is only configuring paths
        If Command() = "/post-setup" Then
            ' Command() gives the whole argument string, so only the exact text "/post-setup",
            ' with no other arguments, takes this path. It returns before the mutex is created, so
            ' it runs even while a normal copy is running, and it shows no window.
            ConfigureInstall()
            Exit Sub
        End If

        'Generate the mutex to keep it to run single instance mode
        If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
            ' The mode is read from clsSettings before Settings is loaded below, so it must be
            ' known without the settings file. For example, in SingleUser mode a second copy
            ' started in another Windows session finds the Global mutex taken and exits; in other
            ' modes each session can run its own copy.
            m_mMutex = New Mutex(False, "Global\ExcellaWedge")
        Else
            m_mMutex = New Mutex(False, "Local\ExcellaWedge")
        End If

        'Check if there is an instance currently running
        If Not m_mMutex.WaitOne(TimeSpan.Zero, True) Then
            'Another instance is already running, signal it to show the main form
            Try
                If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
                    ' The event name uses the same Global or Local prefix as the mutex so it
                    ' reaches the running copy's listener. Any error is ignored because this copy
                    ' exits either way.
                    IPCEvent.Trigger("Global\ExcellaWedgeIPCShowMainScreenEvent")
                Else
                    IPCEvent.Trigger("Local\ExcellaWedgeIPCShowMainScreenEvent")
                End If
            Catch
            End Try
            ' A second copy ends here without loading settings, touching files or showing any
            ' window.
            Exit Sub
        Else
            'No other instance running
            'Install the IPCEvent handler
            Try
                If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
                    ' Made only after the mutex is owned, so just one copy listens. If it fails,
                    ' the error is logged and startup goes on, but later copies can then no longer
                    ' bring this one to the front.
                    m_ieShowMainScreenEvent = New IPCEvent("Global\ExcellaWedgeIPCShowMainScreenEvent")
                Else
                    m_ieShowMainScreenEvent = New IPCEvent("Local\ExcellaWedgeIPCShowMainScreenEvent")
                End If
            Catch ex As Exception
                Log.WriteException("MainIPCTrigger", ex)
            End Try

            'Load or create the settings
            Try
                ' Saving right after loading writes the settings file back at once, so it exists
                ' for later runs. If loading fails, the error is only logged and Settings keeps
                ' the value it had before this call.
                Settings = clsSettings.LoadSettings()
                Settings.SaveSettings()
            Catch ex As Exception
                Log.WriteException("MainLoadSettings", ex)
            End Try

            'Initialize the logging
            LogListenerManager.InitializeLogging()

            'Put the formats shipped with the program in the settings folder when they are missing
            Try
                ' Both copies share one Try, so a failure on the first folder also skips the
                ' second.
                CopyDirectory(Path.Combine(Application.StartupPath, "Predefined Formats"), g_strPredefinedFormatPath)
                CopyDirectory(Path.Combine(Application.StartupPath, "Predefined MSR Formats"), g_strPredefinedMSRFormatPath)
            Catch ex As Exception
                Log.WriteException("MainCopyFormats", ex)
            End Try

            'Initialize the external API
            If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
                Try
                    ' Only the SingleUser modes start the API; in other modes it is never
                    ' initialized here.
                    ExcellaWedgeAPI.InitializeAPI()
                Catch ex As Exception
                    Log.WriteException("MainInitializeAPI", ex)
                End Try
            End If

            'Start the form and run the application
            Try
                ' g_objMain is set before Application.Run because the IPC handler and
                ' DoDeviceActivation reach the form only through this global.
                g_objMain = New frmMain
                ' The form raises InitiateDeviceActivation with a device serial, or with an empty
                ' one for the enterprise key, and DoDeviceActivation below shows the licence
                ' dialog.
                AddHandler g_objMain.InitiateDeviceActivation, AddressOf DoDeviceActivation

                'Start the application
                Application.Run(g_objMain)

                'Dispose the main form
                g_objMain.Dispose()
                ' Cleared so that an IPC signal arriving after the form has closed finds Nothing
                ' and is ignored by the handler.
                g_objMain = Nothing
            Catch ex As Exception
                Log.WriteException("Main", ex)
                ' After the message, End stops the process at once, so the mutex release after
                ' this Try is not reached.
                MsgBox("Unexpected error has occured. Please contact support.", MsgBoxStyle.Critical, "Error")
                End
            End Try

            'Release the mutex
            m_mMutex.ReleaseMutex()
            ' The mutex is released on the thread that took it in WaitOne, as Mutex requires.
            ' Application.Run returns on that same thread, so the rule holds here.
            m_mMutex = Nothing

            'Close
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Shows frmLicense for one activation, then sets whether frmMain's activate-device menu item
    ''' stays visible. An empty serial means the enterprise key; any other serial means a single
    ''' device.
    ''' </summary>
    Private Sub DoDeviceActivation(strSerial As String)

        ' Using disposes the dialog, since a form shown with ShowDialog is only hidden when
        ' closed, not disposed.
        Using frmL As New frmLicense(strSerial)
            ' Cancel, closing the window, or any result other than OK counts as not activated.
            If frmL.ShowDialog <> Windows.Forms.DialogResult.OK Then
                ' Only a device activation reports the failure to the processor; a refused
                ' enterprise key calls nothing here.
                If Not String.IsNullOrEmpty(strSerial) Then
                    g_objMain.m_pProcessor.LicenceFail()
                End If
            End If
        End Using

        ' The visibility is recomputed from Settings whatever the dialog returned, so it follows
        ' whatever the dialog left stored.
        If String.IsNullOrEmpty(strSerial) Then
            ' For example, a LicenceKey that ValidateEnterpriseKey accepts (right mark, this major
            ' version, not expired) hides the item. An empty or expired key returns False and
            ' shows it.
            g_objMain.ActivateDeviceMenuItemVisible = Not ValidateEnterpriseKey(Settings.LicenceKey)
        Else
            ' The item stays visible until this serial is a key in RegisteredDevices.
            g_objMain.ActivateDeviceMenuItemVisible = Not Settings.RegisteredDevices.ContainsKey(strSerial)
        End If

    End Sub

    ''' <summary>
    ''' Run by the installer through /post-setup. It gives Everyone and Users read, write and delete
    ''' rights under the settings folder, saves a SingleUser settings file there, adds the same
    ''' rights to every subfolder and file present, and writes a FirstRun marker. Failures in the
    ''' first three steps are ignored, and each later step still runs.
    ''' </summary>
    Private Sub ConfigureInstall()


        'Set the permissions to the settings folder
        Try
            Dim dInfo As New DirectoryInfo(clsSettings.SettingsFolder)
            Dim nDirectorySecurity As DirectorySecurity

            ' A missing folder is created with its access rules in one call. An existing folder
            ' has the rules added to its current list, so the entries it already has are kept.
            If Not dInfo.Exists Then
                ' With InheritOnly and both inherit flags, the two rules below apply to the files
                ' and subfolders inside the folder, not to the folder itself.
                nDirectorySecurity = New DirectorySecurity()

                'Permissions to settings folder
                nDirectorySecurity.AddAccessRule(New FileSystemAccessRule("Everyone", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.DeleteSubdirectoriesAndFiles Or FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                                                            PropagationFlags.InheritOnly, _
                                                            AccessControlType.Allow))

                nDirectorySecurity.AddAccessRule(New FileSystemAccessRule("Users", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.DeleteSubdirectoriesAndFiles Or FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                                                            PropagationFlags.InheritOnly, _
                                                            AccessControlType.Allow))

                dInfo.Create(nDirectorySecurity)
            Else
                ' The rules added next join the ones read here and are written back by
                ' SetAccessControl below; nothing changes on disk before that call.
                nDirectorySecurity = dInfo.GetAccessControl()


                'Permissions to settings folder
                nDirectorySecurity.AddAccessRule(New FileSystemAccessRule("Everyone", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.DeleteSubdirectoriesAndFiles Or FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                                                            PropagationFlags.InheritOnly, _
                                                            AccessControlType.Allow))

                nDirectorySecurity.AddAccessRule(New FileSystemAccessRule("Users", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.DeleteSubdirectoriesAndFiles Or FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                                                            PropagationFlags.InheritOnly, _
                                                            AccessControlType.Allow))

                ' An error anywhere in this Try, such as lacking rights to change the folder, is
                ' swallowed, and the settings are still saved below.
                dInfo.SetAccessControl(nDirectorySecurity)
            End If
        Catch ex As Exception
        End Try

        'This is done here because since Version 5 Vista and above when running we need to reload the settings and save it to the appdata folder to configure
        'Save the config file
        Try
            ' CurrentApplicationMode is shared state that clsSettings reads. It is set before
            ' LoadSettings so the file is read and written for the SingleUser mode. The process
            ' ends after ConfigureInstall, so no normal run sees this change.
            clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser
            ' The loaded settings are only saved, not stored in Settings.
            clsSettings.LoadSettings().SaveSettings()
        Catch ex As Exception
        End Try

        Dim dsComponents As DirectorySecurity
        Dim fsComponents As FileSecurity

        'Set the permissions for subfolders
        Try
            ' Enumerated after the folder and the settings file exist, so the file just saved gets
            ' its own rules too.
            Dim dirInfo As New DirectoryInfo(clsSettings.SettingsFolder)

            ' AllDirectories walks subfolders at every depth. One Try covers both loops, so an
            ' error on any item stops all remaining folders and files.
            For Each dirChild As DirectoryInfo In dirInfo.GetDirectories("*", SearchOption.AllDirectories)
                dsComponents = dirChild.GetAccessControl()

                dsComponents.AddAccessRule(New FileSystemAccessRule("Everyone", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.DeleteSubdirectoriesAndFiles Or FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                                                            PropagationFlags.InheritOnly, _
                                                            AccessControlType.Allow))

                dsComponents.AddAccessRule(New FileSystemAccessRule("Users", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.DeleteSubdirectoriesAndFiles Or FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, _
                                                            PropagationFlags.InheritOnly, _
                                                            AccessControlType.Allow))


                ' Each folder's rules are written before moving to the next, so folders handled
                ' before an error keep their new rules.
                dirChild.SetAccessControl(dsComponents)
            Next

            ' Files get the rules without inheritance flags, since a file has no children, and
            ' without DeleteSubdirectoriesAndFiles; the other rights match the folder rules.
            For Each fileChild As FileInfo In dirInfo.GetFiles("*", SearchOption.AllDirectories)
                fsComponents = fileChild.GetAccessControl()

                'Permissions to settings files
                fsComponents.AddAccessRule(New FileSystemAccessRule("Everyone", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            AccessControlType.Allow))

                fsComponents.AddAccessRule(New FileSystemAccessRule("Users", _
                                                            FileSystemRights.ReadData Or FileSystemRights.WriteData Or  _
                                                            FileSystemRights.AppendData Or FileSystemRights.ReadExtendedAttributes Or _
                                                            FileSystemRights.WriteExtendedAttributes Or FileSystemRights.ExecuteFile Or  _
                                                            FileSystemRights.ReadAttributes Or  _
                                                            FileSystemRights.WriteAttributes Or FileSystemRights.Delete Or  _
                                                            FileSystemRights.ReadPermissions Or FileSystemRights.Synchronize, _
                                                            AccessControlType.Allow))


                fileChild.SetAccessControl(fsComponents)
            Next

        Catch ex As Exception
        End Try

        ' The marker holds "1" and is written only when missing, so rerunning setup leaves an
        ' existing one alone. It is outside any Try, so an error here propagates out of
        ' ConfigureInstall and Main.
        If Not System.IO.File.Exists(Path.Combine(clsSettings.SettingsFolder, "FirstRun")) Then
            IO.File.WriteAllText(Path.Combine(clsSettings.SettingsFolder, "FirstRun"), "1")
        End If
    End Sub

    ''' <summary>
    ''' Raised when a later copy triggers the named event. Nothing happens before frmMain exists or
    ''' after it has closed, and any error from showing the window is swallowed so it does not
    ''' escape the event.
    ''' </summary>
    Private Sub m_ieShowMainScreenEvent_Triggered(sender As Object, e As EventArgs) Handles m_ieShowMainScreenEvent.Triggered

        'User is trying to run a new instance, show the existing one
        Try
            If g_objMain Is Nothing Then Exit Sub
            g_objMain.ShowMainWindow()
        Catch
        End Try

    End Sub

End Module
