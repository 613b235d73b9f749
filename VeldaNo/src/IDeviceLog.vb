''' <summary>
''' A receiver of the device traffic that DeviceLog hands on.
''' </summary>
Public Interface IDeviceLog
    Sub LogIoctl(ByVal strMessage As String)
    Sub LogIoctl(ByVal strMessage As String, ByVal abytData() As Byte)
    Sub LogReceive(ByVal abytData() As Byte)
    Sub LogReceiveTimeout()
    Sub LogWrite(ByVal abytData() As Byte)
    Sub LogDebug(ByVal strMessage As String, ByVal strDetails As String)
End Interface
