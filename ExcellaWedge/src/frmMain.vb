' Main window of a tray application that watches WMI for USB controller devices being added or
' removed, owns the processor object that drives the device, and shows its status, log lines and
' licence state. Load reads settings and output formats, starts the USB watcher, creates the
' processor, then queues the hiding of the window and, on first run, the configuration dialog. A
' user close only hides the window unless exit was chosen from a menu; any other close stops the
' watcher and disposes the processor. Log lines and status updates can come from other threads and
' are marshalled onto the UI thread before controls change, while activation requests leave
' through the InitiateDeviceActivation event.
Imports System.Windows.Forms
Imports System.Management
Imports System.Text.RegularExpressions

Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ' Do not respond to bad data click balloons as device
    ' could have been opened since the error occured.
    Dim m_blnRespondToBalloonClick As Boolean = False
    ''' <summary>
    ''' Set only by the exit menu items, so FormClosing lets the close go through instead of hiding
    ''' the window to the tray.
    ''' </summary>
    Dim m_blnApplicationExiting As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so m_mewUsbEvent_EventArrived receives its events; created and started
    ''' in AddUSBHandler and stopped in StopHandler.
    ''' </summary>
    Private WithEvents m_mewUsbEvent As ManagementEventWatcher

    ''' <summary>
    ''' Exists only in SingleUserSilent mode, between Load and the first timSplash tick.
    ''' </summary>
    Private m_frmSplash As frmSplash

    ''' <summary>
    ''' Carries the serial of the open device, or Nothing when no device is open.
    ''' </summary>
    Public Event InitiateDeviceActivation(ByVal strSerial As String)

#Region "Form Events"

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Under Mono each ShowInTaskbar change re-creates the window and raises Load again.
        If m_pProcessor IsNot Nothing Then Return

        Try
            lblVersion.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build

            ' Changing SelectedIndex raises cmbLogLevel_SelectedIndexChanged, which writes the
            ' value back to Settings and saves them.
            cmbLogLevel.SelectedIndex = Settings.LogScreenLogLevel

            ' The watcher starts before m_pProcessor is created below, so a USB event arriving in
            ' that gap is only logged by the handler's Catch.
            AddUSBHandler()

            clsGeneral.LoadFormat(IO.Path.Combine(clsGlobal.g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile))
            clsGeneral.GetIndividualFormats()

            ' Shown only while no licence key is stored; StatusUpdated later shows it for an
            ' unlicensed device and hides it when no device is present.
            ActivateDeviceMenuItemVisible = String.IsNullOrEmpty(Settings.LicenceKey)

            ' Silent mode shows a splash instead of the tray icon, and
            ' InvokePopupNotificationBalloon skips balloons in that mode.
            If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
                m_frmSplash = New frmSplash
                m_frmSplash.Show()
                timSplash.Enabled = True

            Else
                niTrayIcon.Visible = True
            End If

            ' Queued, since under Mono Application.Run shows the window after Load has run, and
            ' a ShowInTaskbar change re-creates the window, so it comes before the hiding.
            BeginInvoke(New MethodInvoker(Sub()
                                              ShowInTaskbar = False
                                              Me.Visible = False
                                          End Sub))

            clsGeneral.LoadMSRFormat(IO.Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, Settings.MsrOutputFormatFile))

            m_pProcessor = New clsProcessor()

            ' A missing FirstRun file, or one holding exactly "1", counts as first run; writing
            ' "0" makes the configuration dialog open automatically only once.
            If (Not IO.File.Exists(IO.Path.Combine(clsSettings.SettingsFolder, "FirstRun")) OrElse IO.File.ReadAllText(IO.Path.Combine(clsSettings.SettingsFolder, "FirstRun")) = "1") Then
                IO.File.WriteAllText(IO.Path.Combine(clsSettings.SettingsFolder, "FirstRun"), "0")
                ' Queued after the hiding above: under Mono a dialog's message loop inside Load would
                ' re-create the window before its handle is kept, and Invoke would then fail.
                BeginInvoke(New MethodInvoker(Sub() ShowConfiguration(True)))
            End If
        Catch ex As Exception
            ' Any failure while loading is logged and shown, then the process is killed, so
            ' FormClosing cleanup does not run.
            Log.WriteException("MainFormLoads", ex)
            MsgBox("Unexpected error has occured. Please contact support", vbOKOnly + vbCritical, "Error")
            Process.GetCurrentProcess.Kill()
        End Try

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing from the title bar keeps the app running in the tray; menu exit or a non-user
        ' reason such as system shutdown falls to the Else branch.
        If e.CloseReason = CloseReason.UserClosing AndAlso Not m_blnApplicationExiting Then
            Me.Visible = False
            ShowInTaskbar = False
            e.Cancel = True
        Else
            ' The watcher is stopped before the processor is disposed, and clearing m_pProcessor
            ' makes StatusUpdated return early afterwards.
            StopHandler()

            m_pProcessor.Dispose()
            m_pProcessor = Nothing
        End If
    End Sub

#End Region

#Region "Status Log Module"

    Private Delegate Sub LogStatusDelegate(ByVal llLevel As Log.LogLevel, ByVal strText As String)
    ''' <summary>
    ''' Off the UI thread the same call is queued with BeginInvoke and the caller returns without
    ''' waiting.
    ''' </summary>
    Public Sub LogStatus(ByVal llLevel As Log.LogLevel, ByVal strText As String)
        If txtStatus.InvokeRequired Then
            txtStatus.BeginInvoke(New LogStatusDelegate(AddressOf LogStatus), llLevel, strText)
            Return
        End If

        Try
            ' Compares the level value with the combo's index, so the combo's item order must
            ' match the LogLevel values for the filter to hold.
            If llLevel <= cmbLogLevel.SelectedIndex Then
                Select Case llLevel
                    Case Log.LogLevel.Off
                        ' do nothing
                    Case Log.LogLevel.Error
                        ' Each line is appended to the whole Text, which keeps growing until
                        ' cmdClear empties it.
                        txtStatus.Text &= "[ERROR] " & strText & vbNewLine
                    Case Log.LogLevel.Warning
                        txtStatus.Text &= "[WARN] " & strText & vbNewLine
                    Case Log.LogLevel.Application
                        txtStatus.Text &= "[APP] " & strText & vbNewLine
                    Case Log.LogLevel.Info
                        txtStatus.Text &= "[INFO] " & strText & vbNewLine
                    Case Log.LogLevel.Verbose
                        txtStatus.Text &= "[VERBOSE] " & strText & vbNewLine
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        txtStatus.Text = ""
    End Sub

#End Region

#Region "USB Connect/Disconnect"

    Private Sub m_mewUsbEvent_EventArrived(ByVal sender As Object, ByVal e As System.Management.EventArrivedEventArgs) Handles m_mewUsbEvent.EventArrived
        Try
            ' Dependent holds the device path of the USBControllerDevice association; only paths
            ' matching USB_DEVICE_REGEX go further.
            If Regex.IsMatch(e.NewEvent.Properties("TargetInstance").Value.Properties("Dependent").Value.ToString, USB_DEVICE_REGEX) Then
                ' Insertion and removal both reopen the device; modification events also match the
                ' query but fall through without action.
                If e.NewEvent.ClassPath.ClassName = "__InstanceCreationEvent" Then
                    Log.Write(Log.LogLevel.Application, "Device inserted.")
                    m_pProcessor.ReopenDevice()
                ElseIf e.NewEvent.ClassPath.ClassName = "__InstanceDeletionEvent" Then
                    Log.Write(Log.LogLevel.Application, "Device removed.")
                    m_pProcessor.ReopenDevice()
                End If
            End If
        Catch ex As Exception
            Log.WriteException("UsbEventArrived", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Polls WMI every second for creation, deletion or modification of Win32_USBControllerDevice
    ''' instances. On any failure the watcher is stopped if it was built and the exception is
    ''' swallowed, so the app runs without USB notifications.
    ''' </summary>
    Public Sub AddUSBHandler()
        Dim wqEvent As WqlEventQuery
        Dim msScope As ManagementScope

        Try
            msScope = New ManagementScope("root\CIMV2")
            msScope.Options.EnablePrivileges = True

            wqEvent = New WqlEventQuery
            'arguments: eventtype, withininterval, condition
            wqEvent.EventClassName = "__InstanceOperationEvent"
            'USB connection looked for every 1 seconds. This value can be changed based on your requirement
            'For example, if you want to look for USB disconnect every 30 seconds, then the value would be 30
            wqEvent.WithinInterval = New TimeSpan(0, 0, 1)
            wqEvent.Condition = "TargetInstance ISA 'Win32_USBControllerdevice'"

            m_mewUsbEvent = New ManagementEventWatcher(msScope, wqEvent)
            m_mewUsbEvent.Start()
        Catch
            If m_mewUsbEvent IsNot Nothing Then
                m_mewUsbEvent.Stop()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Does nothing when AddUSBHandler never created the watcher.
    ''' </summary>
    Public Sub StopHandler()
        If m_mewUsbEvent IsNot Nothing Then m_mewUsbEvent.Stop()
    End Sub

#End Region

#Region "Menu Calls"

    ''' <summary>
    ''' The settings dialog opens only after the password dialog returns OK, but the tray
    ''' notification is queued whatever the password result.
    ''' </summary>
    Public Sub ShowConfiguration(Optional ByVal blnShowMinimizeNotification As Boolean = False)
        Dim blnSuccess As Boolean

        Using frmAcceptPass As New frmAcceptPassword
            If (frmAcceptPass.ShowDialog(Me) = DialogResult.OK) Then
                blnSuccess = True
            End If
        End Using

        If blnSuccess Then
            Using frmSettings As New frmSettings
                frmSettings.ShowDialog(Me)
            End Using
        End If

        If blnShowMinimizeNotification Then
            ' BeginInvoke queues the balloon until after the modal dialogs above have closed.
            g_objMain.BeginInvoke(Sub()
                                      g_objMain.niTrayIcon.ShowBalloonTip(15000, "TelsaLio Excella Wedge", "Excella Wedge is still running." & vbNewLine & vbNewLine & "The app has been minimized to the system tray.", ToolTipIcon.Info)
                                  End Sub)
        End If
    End Sub

    Public Sub ShowMainWindow()
        ' Callable from any thread; off the UI thread the same steps are queued and the call
        ' returns at once.
        If Me.InvokeRequired Then
            Me.BeginInvoke(Sub()
                               ShowInTaskbar = True
                               Me.Visible = True
                               Activate()
                           End Sub)
        Else
            ShowInTaskbar = True
            Me.Visible = True
            Activate()
        End If
    End Sub

    Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click, mitTrayAbout.Click
        Using frmAbout As New frmAbout
            frmAbout.ShowDialog(Me)
        End Using
    End Sub

    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click, _
        mitTrayExit.Click
        ' Must be set before Close so FormClosing disposes the processor instead of hiding the
        ' window.
        m_blnApplicationExiting = True
        Me.Close()
    End Sub

    Private Sub mitConfig_Click(sender As Object, e As EventArgs) Handles mitConfig.Click, mitTrayConfig.Click
        ShowConfiguration()
    End Sub

    Private Sub mitShowConfigPath_Click(sender As Object, e As EventArgs) Handles mitTrayConfigPath.Click, mitShowAppPath.Click
        ' InputBox shows the folder in an editable, copyable box; its return value is ignored.
        InputBox("Configuration Folder Path", "Show Configuration Path", clsSettings.SettingsFolder)
    End Sub

    Private Sub mitTrayOpenApp_Click(sender As Object, e As EventArgs) Handles mitTrayOpenApp.Click, niTrayIcon.MouseDoubleClick
        ShowMainWindow()
    End Sub

    Private Sub cmbLogLevel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLogLevel.SelectedIndexChanged
        ' Runs on every index change, including the one set in Load, and saves the settings each
        ' time.
        LogListenerManager.MainFormLogListenerLevel = cmbLogLevel.SelectedIndex
        Settings.LogScreenLogLevel = cmbLogLevel.SelectedIndex
        Settings.SaveSettings()
    End Sub

#End Region

#Region "Window Message Processing"

    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The WM_SYSCOMMAND message is sent when the user selects a command item
        ' from the Control menu, or when the user chooses the Maximize or Minimize button. 
        If m.Msg = WM_SYSCOMMAND Then
            ' (the lower 4 bits of the wParam value are used internally; 
            'so they should be masked off by performing a logical AND 
            'with the value 0xFFF0 (&HFFF0L) before being compared 
            'against one of the system command values.)
            ' SC_MINIMIZE = &HF020

            If (m.WParam.ToInt32 And &HFFF0) = SC_MINIMIZE Then
                Me.Visible = False
                ShowInTaskbar = False
                Return
            End If
        End If

        ' Process all other messages like usual.
        MyBase.WndProc(m)
    End Sub

#End Region

#Region "Balloon Notification System"

    ''' <summary>
    ''' Used by ShowBadDataNotification to call InvokePopupNotificationBalloon through Invoke.
    ''' </summary>
    Private Delegate Sub DelegatePopupNotificationBalloon(ByVal strTitle As String, ByVal strText As String, ByVal intTimeout As Integer, ByVal ttiIcon As ToolTipIcon)
    ''' <summary>
    ''' Sets the File menu and tray menu items together, while the property getter reads only the
    ''' tray item.
    ''' </summary>
    Private Sub InvokeSetActivateSoftwareVisible(ByVal blnVisible As Boolean)
        mnuFileActivateDevice.Visible = blnVisible
        mnuTrayActivateDevice.Visible = blnVisible
    End Sub
    Private Sub InvokePopupNotificationBalloon(ByVal strTitle As String, ByVal strText As String, ByVal intTimeout As Integer, ByVal ttiIcon As ToolTipIcon)
        ' Silent mode never makes the tray icon visible, so balloons are skipped there.
        If clsSettings.CurrentApplicationMode <> ApplicationMode.SingleUserSilent Then
            g_objMain.niTrayIcon.ShowBalloonTip(intTimeout, strTitle, strText, ttiIcon)
        End If
    End Sub

    Private Delegate Sub DelegateSetMenuItemVisible(ByVal blnVisible As Boolean)
    ''' <summary>
    ''' Can be set from any thread; Invoke blocks the caller until the UI thread has applied the
    ''' value.
    ''' </summary>
    Public Property ActivateDeviceMenuItemVisible As Boolean
        Get
            Return mnuTrayActivateDevice.Visible
        End Get
        Set(value As Boolean)
            If Me.InvokeRequired Then
                Invoke(New DelegateSetMenuItemVisible(AddressOf InvokeSetActivateSoftwareVisible), value)
            Else
                InvokeSetActivateSoftwareVisible(value)
            End If
        End Set
    End Property

    Private Sub mnuTrayActivateDevice_Click(sender As Object, e As EventArgs) Handles mnuTrayActivateDevice.Click, mnuFileActivateDevice.Click
        ' Passes the serial only when a device exists and is open, otherwise Nothing.
        If m_pProcessor.Device IsNot Nothing AndAlso m_pProcessor.Device.IsOpen Then
            RaiseEvent InitiateDeviceActivation(m_pProcessor.Device.DeviceSerial)
        Else
            RaiseEvent InitiateDeviceActivation(Nothing)
        End If
    End Sub

    ' End of Balloon Notification System
    Private Sub niTrayIcon_BalloonTipClosed(ByVal sender As Object, ByVal e As EventArgs) Handles niTrayIcon.BalloonTipClosed
        m_blnRespondToBalloonClick = False
    End Sub
    ''' <summary>
    ''' Balloon shown for 5 seconds and only outside silent mode once g_objMain exists; Invoke waits
    ''' for the UI thread.
    ''' </summary>
    Public Sub ShowBadDataNotification(ByVal strText As String)
        If clsSettings.CurrentApplicationMode <> ApplicationMode.SingleUserSilent AndAlso g_objMain IsNot Nothing Then
            ' Cleared before the balloon appears, so clicking this warning does not raise
            ' InitiateDeviceActivation.
            m_blnRespondToBalloonClick = False

            If g_objMain.InvokeRequired Then
                g_objMain.Invoke(New DelegatePopupNotificationBalloon(AddressOf InvokePopupNotificationBalloon), "TelsaLio Excella Wedge", strText, 5000, ToolTipIcon.Warning)
            Else
                InvokePopupNotificationBalloon("TelsaLio Excella Wedge", strText, 5000, ToolTipIcon.Warning)
            End If
        End If
    End Sub

    Private Sub niTrayIcon_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles niTrayIcon.BalloonTipClicked
        ' Raises activation with the same serial rule as the activate menu items, only while the
        ' click flag is set.
        If m_blnRespondToBalloonClick Then
            If m_pProcessor.Device IsNot Nothing AndAlso m_pProcessor.Device.IsOpen Then
                RaiseEvent InitiateDeviceActivation(m_pProcessor.Device.DeviceSerial)
            Else
                RaiseEvent InitiateDeviceActivation(Nothing)
            End If
        End If
    End Sub

    Private Sub timSplash_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timSplash.Tick
        If m_frmSplash IsNot Nothing Then
            m_frmSplash.Close()
            m_frmSplash.Dispose()
            m_frmSplash = Nothing
        End If
        ' Disabling here makes the timer fire just once, closing the splash on its first tick.
        timSplash.Enabled = False
    End Sub

#End Region

#Region "Express Mode"
    Private Sub mnuTrayExpressMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTrayExpressMode.Click
        ' The And-Also test means the confirmation is asked only when a device object exists.
        If m_pProcessor.Device IsNot Nothing AndAlso _
            MsgBox("Changing the device mode will reset the device. Are you sure you want to change the device mode?", vbYesNo Or vbQuestion Or vbCritical, "Express Mode") = vbYes Then
            ' Requests the opposite of the current check mark; StatusUpdated sets the check from
            ' the device's reported state.
            m_pProcessor.SetDeviceMode(Not mnuTrayExpressMode.Checked)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Marks every registered device entry's licence as expired through DebugExpireLicence.
    ''' </summary>
    Private Sub mnuDebugExpireAllLicences_Click(sender As Object, e As EventArgs) Handles mnuDebugExpireAllLicences.Click
        If Settings.RegisteredDevices.Count > 0 Then
            For Each regEntry As clsRegistrationEntry In Settings.RegisteredDevices.Values
                regEntry.DebugExpireLicence()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Created in Load and disposed and set to Nothing on a real close; Load's early return keys on
    ''' it not being Nothing.
    ''' </summary>
    Public WithEvents m_pProcessor As clsProcessor

#Region "Device Status Reaction"
    ''' <summary>
    ''' Runs on whatever thread raised StatusUpdated; off the UI thread it re-enters itself through
    ''' Invoke, blocking the raiser until the update is shown.
    ''' </summary>
    Private Sub m_pProcessor_StatusUpdated(ByVal sender As Object, ByVal e As clsProcessor.StatusUpdatedEventArgs) Handles m_pProcessor.StatusUpdated
        If m_pProcessor Is Nothing Then Return

        If Me.InvokeRequired Then
            Try
                Invoke(Sub()
                           Try
                               ' Checked again on the UI thread, since the form may have closed
                               ' and disposed the processor while the call was queued.
                               If m_pProcessor Is Nothing Then Return
                               m_pProcessor_StatusUpdated(sender, e)
                           Catch
                           End Try
                       End Sub)
            Catch
                ' ignore cancel
            End Try
            Return
        End If

        ' Precedence: a valid enterprise key first, then a registration entry for this device's
        ' serial, otherwise Unlicensed.
        Dim objLicence As EnterpriseLicense = Nothing

        lblStatus.Text = e.Status

        If e.Device IsNot Nothing Then
            lblSerial.Text = e.Device.DeviceSerial
            lblLicenseStatus.Text = "-"
            lblSupportsMsr.Text = If(e.Device.DeviceSupportsMSR, "Yes", "No")
            lblExpressMode.Text = If(e.Device.DeviceSupportsExpressMode, If(e.Device.ExpressModeEnabled, "Enabled", "Disabled"), "Unsupported")

            If Not String.IsNullOrEmpty(Settings.LicenceKey) Then
                objLicence = ParseEnterpriseKey(Settings.LicenceKey)
            End If

            If objLicence IsNot Nothing AndAlso objLicence.Valid Then
                If objLicence.HasExpiry Then
                    ' Under 30 days, 12.6 days left rounds to 13, giving "Valid, expires in 13
                    ' day(s)." plus a warning balloon on every status update.
                    If (objLicence.Expiry - Date.Now).TotalDays < 30 Then
                        lblLicenseStatus.Text = "Valid, expires in " & Math.Round((objLicence.Expiry - Date.Now).TotalDays) & " day(s)."

                        SetLicenseText("Your license expires in " & Math.Round((objLicence.Expiry - Date.Now).TotalDays) & " day(s)." & vbNewLine & "Please contact TelsaLio for renewal.", True)
                    Else
                        lblLicenseStatus.Text = "Valid, expires on " & objLicence.Expiry.ToString("d")

                        SetLicenseText("Your license expires on " & objLicence.Expiry.ToString("d"), False)
                    End If
                Else
                    lblLicenseStatus.Text = "Valid"
                    SetLicenseText("", False)
                End If
            ElseIf Settings.RegisteredDevices.ContainsKey(e.Device.DeviceSerial) Then
                ' Registration entries are keyed by device serial, the same key tested just above.
                Dim regEntry As clsRegistrationEntry = Settings.RegisteredDevices.Item(e.Device.DeviceSerial)

                If regEntry.HasExpiry Then
                    If (regEntry.Expiry - Date.Now).TotalDays < 30 Then
                        lblLicenseStatus.Text = "Valid, expires in " & Math.Round((regEntry.Expiry - Date.Now).TotalDays) & " day(s)."

                        SetLicenseText("Your license expires in " & Math.Round((regEntry.Expiry - Date.Now).TotalDays) & " day(s)." & vbNewLine & "Please contact TelsaLio for renewal.", True)
                    Else
                        lblLicenseStatus.Text = "Valid, expires on " & regEntry.Expiry.ToString("d")

                        SetLicenseText("Your license expires on " & regEntry.Expiry.ToString("d"), False)
                    End If
                Else
                    lblLicenseStatus.Text = "Valid"
                    SetLicenseText("", False)
                End If
            Else
                ' Only this branch shows the activate items; the licensed branches leave their
                ' visibility unchanged.
                lblLicenseStatus.Text = "Unlicensed"
                ActivateDeviceMenuItemVisible = True
                SetLicenseText("", False)
            End If

            mnuTrayExpressMode.Enabled = e.Device.DeviceSupportsExpressMode
            mnuTrayExpressMode.Checked = e.Device.ExpressModeEnabled
        Else
            ' With no device every field resets to "-", and express mode and activation are
            ' disabled or hidden.
            lblSerial.Text = "-"
            lblLicenseStatus.Text = "-"
            lblSupportsMsr.Text = "-"
            lblExpressMode.Text = "-"
            mnuTrayExpressMode.Enabled = False
            mnuTrayExpressMode.Checked = False
            ActivateDeviceMenuItemVisible = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the licence label on the UI thread, invoking first when needed. When blnPopup is True
    ''' it also shows a 30-second tray balloon, which unlike InvokePopupNotificationBalloon is not
    ''' skipped in silent mode.
    ''' </summary>
    Private Sub SetLicenseText(strText As String, blnPopup As Boolean)
        If lblLicense.InvokeRequired Then
            lblLicense.Invoke(Sub()
                                  lblLicense.Text = strText

                                  If blnPopup Then
                                      g_objMain.niTrayIcon.ShowBalloonTip(30000, "Licence expires soon", strText, ToolTipIcon.Warning)
                                  End If
                              End Sub)
        Else
            lblLicense.Text = strText

            If blnPopup Then
                g_objMain.niTrayIcon.ShowBalloonTip(30000, "Licence expires soon", strText, ToolTipIcon.Warning)
            End If
        End If
    End Sub
#End Region
End Class
