''' <summary>
''' A scanner, reached over USB (UsbDevice) or the network (EthernetDevice). What the host reads of
''' a device is taken from the capabilities and status read when it opens.
''' </summary>
Public MustInherit Class Device
    Implements IDisposable

    Private ReadOnly m_strDeviceName As String
    Private m_dcCapabilities As DeviceCapabilities
    Private m_dsStatus As DeviceStatus
    Private m_blnIsOpen As Boolean
    Private m_blnDisposed As Boolean

    Protected Sub New(ByVal strDeviceName As String)
        m_strDeviceName = strDeviceName
    End Sub

    Public MustOverride Property DriverTimeout As UInteger
    Public MustOverride Sub OpenDevice()
    Public MustOverride Sub CloseDevice()
    Public MustOverride Function ProcessDocument(ByVal options As DocumentProcess) As ProcessResult
    Public MustOverride Function DownloadImage(ByVal intImageIndex As Integer, ByVal prResult As ProcessResult) As Byte()
    Public MustOverride Function DownloadImageExpress(ByVal prResult As ProcessResult) As ExpressImage
    Public MustOverride Function ReadDeviceUsage() As DeviceUsage
    Public MustOverride Function ReadDeviceCapabilities() As DeviceCapabilities
    Public MustOverride Function ReadDeviceStatus() As DeviceStatus
    Public MustOverride Function SendCommand(ByVal strCommand As String) As String
    Public MustOverride Sub SetExpressMode(ByVal blnEnabled As Boolean)
    Public MustOverride Sub ResetDevice()

    ''' <summary>
    ''' Called by a device once its connection is up: reads what the device is and how it stands.
    ''' </summary>
    Protected Sub DeviceOpened()
        m_dcCapabilities = ReadDeviceCapabilities()
        m_dsStatus = ReadDeviceStatus()
        m_blnIsOpen = True
    End Sub

    ''' <summary>
    ''' Called by a device before its connection goes down.
    ''' </summary>
    Protected Sub DeviceClosed()
        m_blnIsOpen = False
    End Sub

    Public Function GetDeviceCapabilities() As DeviceCapabilities
        If m_dcCapabilities Is Nothing Then m_dcCapabilities = ReadDeviceCapabilities()
        Return m_dcCapabilities
    End Function

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return m_blnIsOpen
        End Get
    End Property

    Public ReadOnly Property DeviceName As String
        Get
            Return m_strDeviceName
        End Get
    End Property

    Public ReadOnly Property DeviceSerial As String
        Get
            If m_dcCapabilities Is Nothing Then Return Nothing
            Return m_dcCapabilities.UnitSerialNumber
        End Get
    End Property

    ''' <summary>
    ''' One scan takes any document (DocFeed ALL) on the models after the first Excella, when the
    ''' device reads cards too.
    ''' </summary>
    Public ReadOnly Property DeviceSupportsAllMode As Boolean
        Get
            Dim dc As DeviceCapabilities = GetDeviceCapabilities()
            Return dc.MachineType IsNot Nothing AndAlso dc.MachineType.ToUpper <> "EXCELLA" AndAlso (dc.MagStripe OrElse dc.IDScan)
        End Get
    End Property

    Public ReadOnly Property DeviceSupportsColorScan As Boolean
        Get
            Return GetDeviceCapabilities().Color <> FrontBackCaps.None
        End Get
    End Property

    Public ReadOnly Property DeviceSupportsID As Boolean
        Get
            Return GetDeviceCapabilities().IDScan
        End Get
    End Property

    Public ReadOnly Property DeviceSupportsMSR As Boolean
        Get
            Return GetDeviceCapabilities().MagStripe
        End Get
    End Property

    Public ReadOnly Property DeviceSupportsExpressMode As Boolean
        Get
            Return GetDeviceCapabilities().ExpressCapable
        End Get
    End Property

    ''' <summary>
    ''' As the status read at open reported it; SetExpressMode takes effect after a reset and reopen.
    ''' </summary>
    Public ReadOnly Property ExpressModeEnabled As Boolean
        Get
            Return m_dsStatus IsNot Nothing AndAlso m_dsStatus.ExpressEnabled
        End Get
    End Property

    Public Shared Function EnumerateUsbDevices() As List(Of String)
        Return NativeIO.EnumerateDeviceNames()
    End Function

    Public Shared Function CreateUsbDevice(ByVal strDeviceName As String) As Device
        Return New UsbDevice(strDeviceName)
    End Function

    Public Shared Function CreateEthernetDevice(ByVal uriAddress As Uri) As Device
        Return New EthernetDevice(uriAddress)
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not m_blnDisposed Then
            If disposing AndAlso m_blnIsOpen Then CloseDevice()
            m_blnDisposed = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
