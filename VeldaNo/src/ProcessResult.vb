Imports System.Xml

''' <summary>
''' The reply to a scan: each section of the reply's root element, or Nothing when the reply has
''' none.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ProcessResult
    Public Property CommandStatus As CommandStatus
    Public Property DocInfo As DocumentInfo
    Public Property ImagesInfo As ImagesInfo
    Public Property MSRInfo As MSRInfo
    Public Property DeviceStatus As DeviceStatus

    Friend Sub New(ByVal xeElement As XmlElement)
        For Each xeChild As XmlElement In xeElement
            Select Case xeChild.Name
                Case "CommandStatus" : CommandStatus = New CommandStatus(xeChild)
                Case "DocInfo" : DocInfo = New DocumentInfo(xeChild)
                Case "ImagesInfo" : ImagesInfo = New ImagesInfo(xeChild)
                Case "MSRInfo" : MSRInfo = New MSRInfo(xeChild)
                Case "DeviceStatus" : DeviceStatus = New DeviceStatus(xeChild)
            End Select
        Next
    End Sub
End Class
