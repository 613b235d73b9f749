' Pairs a device name with its network string and displays the pair as "Name (Network)".
Imports System.Xml.Serialization

<XmlRoot("ConfiguredDevice")> Public Class clsConfiguredDevice

    Public Name As String
    Public Network As String

    Public Sub New(ByVal strName As String, ByVal strNetwork As String)

        Name = strName
        Network = strNetwork

    End Sub

    Public Overrides Function ToString() As String
        Return Name & " (" & Network & ")"
    End Function

End Class
