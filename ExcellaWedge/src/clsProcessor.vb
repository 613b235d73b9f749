Imports VeldaNo

Friend Class clsProcessor
  Implements IDisposable

  ''' <summary>
  ''' Set on the first Dispose call so that Destructor, and its wait for the worker thread, runs at
  ''' most once.
  ''' </summary>
  Private m_blnDisposed As Boolean = False

  ''' <summary>
  ''' The worker owns the device: it opens, licenses, scans and closes it, while the public methods
  ''' only set the flags it polls.
  ''' </summary>
  Private m_tProcessThread As Threading.Thread

  ''' <summary>
  ''' Holds Nothing whenever no device is held, because CloseDevice always clears it; status events
  ''' raised right after a close therefore carry Nothing.
  ''' </summary>
  Private m_dDevice As Device
  ''' <summary>
  ''' Asks the worker to close the open device so that a later pass reopens it. It is cleared only
  ''' when a newly opened device is accepted.
  ''' </summary>
  Private m_blnReopenDevice As Boolean = False
  ''' <summary>
  ''' Ends both loops of ProcessThread, and most status events are suppressed once it is set.
  ''' </summary>
  Private m_blnShutdown As Boolean = False
  ''' <summary>
  ''' The worker applies m_blnSetDeviceExpress on its next pass that has an open device, resets and
  ''' closes that device, and only then clears this flag.
  ''' </summary>
  Private m_blnSetDeviceMode As Boolean = False
  Private m_blnSetDeviceExpress As Boolean = False
  ''' <summary>
  ''' While True, the worker makes no open attempts; ReopenDevice clears it.
  ''' </summary>
  Private m_blnLicenseFail As Boolean = False
  Private m_areShutdownComplete As New Threading.AutoResetEvent(False)

  ''' <summary>
  ''' RaiseEvent runs handlers synchronously, so most handlers run on the worker thread, while those
  ''' raised from ReopenDevice and LicenceFail run on the caller's thread.
  ''' </summary>
  Public Event StatusUpdated(sender As Object, e As StatusUpdatedEventArgs)
  Public Class StatusUpdatedEventArgs
    Inherits EventArgs
    Public ReadOnly Property Status As String
    Public ReadOnly Property Device As Device

    Public Sub New(strStatus As String, dDevice As Device)
      _Status = strStatus
      _Device = dDevice
    End Sub
  End Class

  ''' <summary>
  ''' The worker starts as soon as the object is built. As a foreground thread it keeps the process
  ''' alive until ProcessThread returns, so Dispose must be called.
  ''' </summary>
  Public Sub New()
    m_tProcessThread = New Threading.Thread(AddressOf ProcessThread)
    m_tProcessThread.IsBackground = False
    m_tProcessThread.Start()
  End Sub

  ''' <summary>
  ''' Blocks for up to DriverTimeout plus 2000 ms, for example 7000 ms with a timeout of 5000, then
  ''' returns even if the worker has not finished.
  ''' </summary>
  Private Sub Destructor()
    Using f As New frmShutdown
      f.Show()

      m_blnShutdown = True
      m_areShutdownComplete.WaitOne(CInt(Settings.DriverTimeout + 2000))
    End Using
  End Sub

  ''' <summary>
  ''' Clearing the licence failure lets the worker try again, and the reopen flag makes it close and
  ''' reopen a device that is still open.
  ''' </summary>
  Public Sub ReopenDevice()
    m_blnLicenseFail = False
    ' An open device may be in use by the process thread, which closes it itself when it sees the flag.
    If m_dDevice IsNot Nothing AndAlso Not m_dDevice.IsOpen Then
      CloseDevice()
      RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
    End If
    m_blnReopenDevice = True
  End Sub

  ''' <summary>
  ''' Only records the request; ProcessThread applies the mode, then resets and closes the device so
  ''' that it is reopened in the new mode.
  ''' </summary>
  Public Sub SetDeviceMode(blnExpress As Boolean)
    m_blnSetDeviceMode = True
    m_blnSetDeviceExpress = blnExpress
  End Sub

  ''' <summary>
  ''' Blocks open attempts until ReopenDevice is called, and the reopen flag makes the worker close
  ''' its open device.
  ''' </summary>
  Public Sub LicenceFail()
    Log.Write(Log.LogLevel.Application, "Device is not licenced.")
    RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Failed to license", m_dDevice))
    m_blnLicenseFail = True
    m_blnReopenDevice = True
  End Sub

  Public ReadOnly Property Device As Device
    Get
      Return m_dDevice
    End Get
  End Property

  ''' <summary>
  ''' Each inner pass sleeps 10 ms, opens and licenses a device if none is open, calls GetScanData,
  ''' rechecks the licence, then honours close, mode and shutdown requests. The outer loop restarts
  ''' the inner one after unexpected errors.
  ''' </summary>
  Private Sub ProcessThread()
    Threading.Thread.Sleep(1000)
    Try
      Do
        Try
          If Not m_blnShutdown Then
            Log.Write(Log.LogLevel.Application, "Waiting for device to become ready...")
            RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device ready", m_dDevice))
          End If

          Do
            Threading.Thread.Sleep(10)
            ' An open is tried only when there is no open device, no shutdown and no licence
            ' failure. The extra 1000 ms sleep makes failed opens repeat about once a second.
            If (m_dDevice Is Nothing OrElse Not m_dDevice.IsOpen) And Not m_blnShutdown And Not m_blnLicenseFail Then
              Threading.Thread.Sleep(1000)
              Try
                ' OpenDevice may return Nothing, for example when no USB device is found or a
                ' network open fails, so licensing is skipped and the next pass retries.
                m_dDevice = OpenDevice()
              Catch ex As Threading.ThreadAbortException
                Throw
              Catch ex As VeldaNo.ExcellaException
                Log.WriteException("ProcessThread_Open", ex)
                If m_dDevice IsNot Nothing Then
                  Log.Write(Log.LogLevel.Verbose, "Close device")
                  CloseDevice()
                  RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
                End If
              Catch ex As Exception
                Log.WriteException("ProcessThread_Open", ex)
                If m_dDevice IsNot Nothing Then
                  Log.Write(Log.LogLevel.Verbose, "Close device")
                  CloseDevice()
                  RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
                End If
              End Try

              Try
                If m_dDevice IsNot Nothing Then
                  If m_dDevice.IsOpen Then
                    Log.Write(Log.LogLevel.Verbose, "Device serial #:" & If(m_dDevice.DeviceSerial IsNot Nothing, m_dDevice.DeviceSerial, "<null>"))
                    ' Purging first stops an expired registration from passing the ContainsKey
                    ' test below.
                    Settings.RegisteredDevices.RemoveExpired()

                    ' A device is accepted without asking if the enterprise key validates or its
                    ' serial is registered. Otherwise the licence dialog is shown modally on this
                    ' worker thread, and scanning waits until it closes.
                    If Not ValidateEnterpriseKey(Settings.LicenceKey) AndAlso
                        Not Settings.RegisteredDevices.ContainsKey(m_dDevice.DeviceSerial) Then  ' Not a prereg device
                      Using f As New frmLicense(m_dDevice.DeviceSerial)
                        m_blnLicenseFail = False
                        ' Any result other than OK leaves the device closed and the failure flag
                        ' set, so nothing is reopened until ReopenDevice is called.
                        If f.ShowDialog <> Windows.Forms.DialogResult.OK Then
                          m_blnLicenseFail = True
                          Log.Write(Log.LogLevel.Application, "Device is not licenced.")
                          CloseDevice()
                          If Not m_blnShutdown Then
                            Log.Write(Log.LogLevel.Application, "Device closed.")
                            RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Failed to license", m_dDevice))
                          End If

                        Else
                          ' Clearing the request here stops the close step at the end of this pass
                          ' from closing the device that was just accepted.
                          m_blnReopenDevice = False

                          If Not m_blnShutdown Then
                            If TypeOf m_dDevice Is UsbDevice Then
                              Log.Write(Log.LogLevel.Application, "USB device """ & m_dDevice.DeviceName & """ opened.")
                            Else
                              Log.Write(Log.LogLevel.Application, "Network device """ & m_dDevice.DeviceName & """ opened.")
                            End If
                            Log.Write(Log.LogLevel.Info, "Device supports ALL mode: " & m_dDevice.DeviceSupportsAllMode)
                            Log.Write(Log.LogLevel.Info, "Device supports color scan: " & m_dDevice.DeviceSupportsColorScan)
                            Log.Write(Log.LogLevel.Info, "Device supports ID scan: " & m_dDevice.DeviceSupportsID)
                            Log.Write(Log.LogLevel.Info, "Device supports MSR scan: " & m_dDevice.DeviceSupportsMSR)

                            RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Open", m_dDevice))
                          End If
                        End If
                      End Using

                    Else
                      m_blnReopenDevice = False

                      If Not m_blnShutdown Then
                        If TypeOf m_dDevice Is UsbDevice Then
                          Log.Write(Log.LogLevel.Application, "USB device """ & m_dDevice.DeviceName & """ opened.")
                        Else
                          Log.Write(Log.LogLevel.Application, "Network device """ & m_dDevice.DeviceName & """ opened.")
                        End If
                        Log.Write(Log.LogLevel.Info, "Device supports ALL mode: " & m_dDevice.DeviceSupportsAllMode)
                        Log.Write(Log.LogLevel.Info, "Device supports color scan: " & m_dDevice.DeviceSupportsColorScan)
                        Log.Write(Log.LogLevel.Info, "Device supports ID scan: " & m_dDevice.DeviceSupportsID)
                        Log.Write(Log.LogLevel.Info, "Device supports MSR scan: " & m_dDevice.DeviceSupportsMSR)

                        RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Open", m_dDevice))
                      End If
                    End If
                  End If
                End If
              Catch ex As Threading.ThreadAbortException
                Throw
              Catch ex As Exception
                ' Any error while licensing closes the device, so the next pass opens it afresh.
                Log.WriteException("ProcessThread_License", ex)

                Log.Write(Log.LogLevel.Verbose, "Close device")
                CloseDevice()
                If Not m_blnShutdown Then
                  RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
                End If

              End Try
            End If

            If m_dDevice IsNot Nothing AndAlso m_dDevice.IsOpen Then
              Try
                GetScanData(m_dDevice)

              Catch ex As Threading.ThreadAbortException
                Throw
              Catch ex As VeldaNo.ExcellaException
                m_blnReopenDevice = True
                Log.WriteException("ProcessThread_Scan", ex)
                Log.Write(Log.LogLevel.Verbose, "Close device")
                CloseDevice()
                If Not m_blnShutdown Then RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
              Catch ex As Exception
                m_blnReopenDevice = True
                Log.WriteException("ProcessThread_Scan", ex)
                Log.Write(Log.LogLevel.Verbose, "Close device")
                CloseDevice()
                If Not m_blnShutdown Then RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
              End Try

              ' Recheck after each scan. An entry past its expiry is purged, so a device with no
              ' valid enterprise key, no registration left and trial time of zero or less is
              ' closed, and its next open goes back through the dialog.
              Settings.RegisteredDevices.RemoveExpired()

              If m_dDevice Is Nothing Then
                m_blnReopenDevice = True
                If Not m_blnShutdown Then
                  RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
                End If

              ElseIf Not ValidateEnterpriseKey(Settings.LicenceKey) AndAlso
                    Not Settings.RegisteredDevices.ContainsKey(m_dDevice.DeviceSerial) AndAlso
                    TrialPeriod.Instance.GetTrialPeriodLeft(m_dDevice.DeviceSerial) <= 0 Then

                m_blnReopenDevice = True
                Log.Write(Log.LogLevel.Verbose, "Licence just expired or was removed - closing device")
                CloseDevice()
                If Not m_blnShutdown Then
                  RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
                End If

              End If
            End If

            ' Runs only with an open device, so a mode request made while no device is open waits
            ' until one is opened. The mode is set and the device reset before closing, so the
            ' next open sees the new mode.
            If (m_blnReopenDevice Or m_blnShutdown Or m_blnSetDeviceMode) AndAlso m_dDevice IsNot Nothing AndAlso m_dDevice.IsOpen Then
              If m_blnSetDeviceMode Then
                Log.Write(Log.LogLevel.Verbose, "Setting device mode")
                m_dDevice.SetExpressMode(m_blnSetDeviceExpress)
                Log.Write(Log.LogLevel.Verbose, "Resetting device")
                m_dDevice.ResetDevice()
                m_blnSetDeviceMode = False
              End If

              If Not m_blnShutdown Then
                RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Closing", m_dDevice))
              End If
              Log.Write(Log.LogLevel.Verbose, "Close device")
              CloseDevice()

              If Not m_blnShutdown Then
                Log.Write(Log.LogLevel.Application, "Device closed.")
                Log.Write(Log.LogLevel.Application, "Waiting for device to become ready...")
                RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
              End If
            End If
          Loop Until m_blnShutdown

        Catch ex As Threading.ThreadAbortException
          Exit Do
        Catch ex As Exception
          ' Unexpected errors close the device, and unless shutdown is set the outer loop runs the
          ' inner loop again.
          Log.WriteException("ProcessThread", ex)
          CloseDevice()
          RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Waiting for device", m_dDevice))
        End Try
      Loop Until m_blnShutdown

      If m_dDevice IsNot Nothing Then
        Log.Write(Log.LogLevel.Verbose, "Close device")
        CloseDevice()
      End If
    Catch
    Finally
      ' Signalled whether the thread ends normally, by error or by abort, so Destructor's wait
      ' ends before its timeout.
      m_areShutdownComplete.Set()
    End Try
  End Sub

  ''' <summary>
  ''' Chooses the connection from Settings.ConnectionType and returns an opened device, or Nothing
  ''' when no branch matches. A failed USB open is disposed and rethrown, while a failed network
  ''' open is disposed and returned as Nothing.
  ''' </summary>
  Private Function OpenDevice() As VeldaNo.Device
    Dim d As VeldaNo.Device = Nothing
    Dim strDeviceName As String = Nothing

    ' USB is used only in the two single-user modes; in other modes this branch is skipped and
    ' Nothing is returned.
    If Settings.ConnectionType = "USB" And (clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent) Then
      ' Open a USB device
      Dim lstDevices As List(Of String) = VeldaNo.Device.EnumerateUsbDevices()
      ' Only the first enumerated device is used; an empty list leaves the name empty, so Nothing
      ' is returned.
      If lstDevices.Count > 0 Then strDeviceName = lstDevices(0)
      ' Skip to open other USB devices in multi-user modes

      If String.IsNullOrEmpty(strDeviceName) = False Then
        If Not m_blnShutdown Then RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Opening USB dvice", m_dDevice))
        d = VeldaNo.Device.CreateUsbDevice(strDeviceName)
        d.DriverTimeout = CUInt(Settings.DriverTimeout)

        Try
          d.OpenDevice()
        Catch
          d.Dispose()
          Throw
        End Try
      End If

    ElseIf Settings.ConnectionType = "Network" And
      String.IsNullOrEmpty(Settings.ConnectionNetworkName) = False Then
      ' Open a network device
      Dim strIP As String = Settings.ConnectionNetworkName
      ' A bare host name gets the http scheme, and AbsoluteUri normalises it by adding a trailing
      ' slash. A name that is not a valid URI makes New Uri throw, and the open handler in
      ' ProcessThread logs it.
      If strIP.Contains("://") = False Then
        strIP = "http://" & strIP
        strIP = New Uri(strIP).AbsoluteUri
      End If

      If Not m_blnShutdown Then RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Opening Network device", m_dDevice))
      d = VeldaNo.Device.CreateEthernetDevice(New Uri(strIP))
      d.DriverTimeout = CUInt(Settings.DriverTimeout)

      Try
        d.OpenDevice()
      Catch
        d.Dispose()
        d = Nothing
      End Try

    ElseIf Settings.ConnectionType = "Configured" And clsSettings.ConfiguredDevices.ContainsName(Settings.ConnectionConfiguredName) Then
      ' Open network device
      Dim strIP As String = clsSettings.ConfiguredDevices.GetDevice(Settings.ConnectionConfiguredName).Network
      ' Same handling as the network branch, applied to the address stored for the named
      ' configured device.
      If strIP.Contains("://") = False Then
        strIP = "http://" & strIP
        strIP = New Uri(strIP).AbsoluteUri
      End If

      If Not m_blnShutdown Then RaiseEvent StatusUpdated(Me, New StatusUpdatedEventArgs("Opening configured device", m_dDevice))
      d = VeldaNo.Device.CreateEthernetDevice(New Uri(strIP))
      d.DriverTimeout = CUInt(Settings.DriverTimeout)

      Try
        d.OpenDevice()
      Catch
        d.Dispose()
        d = Nothing
      End Try

    End If

    Return d
  End Function

  ''' <summary>
  ''' Closes the device only if it is open but always disposes it, swallows every error except a
  ''' thread abort, and ends with m_dDevice set to Nothing.
  ''' </summary>
  Private Sub CloseDevice()
    If m_dDevice IsNot Nothing Then
      If m_dDevice.IsOpen Then
        Try
          m_dDevice.CloseDevice()
        Catch ex As Threading.ThreadAbortException
          Throw
        Catch
        End Try
      End If
      Try
        m_dDevice.Dispose()
      Catch ex As Threading.ThreadAbortException
        Throw
      Catch
      End Try
      m_dDevice = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Runs Destructor only on the first call, blocking the caller until the worker ends or the wait
  ''' times out.
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose
    If m_blnDisposed = False Then
      m_blnDisposed = True
      Destructor()
    End If
    System.GC.SuppressFinalize(Me)
  End Sub
End Class
