' Keeps the list of configured devices and round-trips it through custom XML. Each device is
' written as a device element whose name attribute holds the name and whose text holds the
' network. Lookups scan the list in order and act on the first device whose name matches.
Imports System.Collections.Generic
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

<XmlRoot("ConfiguredDevices")> _
Public Class clsConfiguredDeviceCollection
    Inherits List(Of clsConfiguredDevice)
    Implements IXmlSerializable

    ''' <summary>
    ''' A parameterless constructor lets XmlSerializer create the collection.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Function ContainsName(ByVal strName As String) As Boolean

        For Each cdDevice As clsConfiguredDevice In Me
            If (cdDevice.Name = strName) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing when no name matches; if names are duplicated, the earlier entry wins.
    ''' </summary>
    Public Function GetDevice(ByVal strName As String) As clsConfiguredDevice

        For Each cdDevice As clsConfiguredDevice In Me
            If (cdDevice.Name = strName) Then Return cdDevice
        Next

        Return Nothing
    End Function

#Region " IXmlSerializable Interface "
    Public Function GetSchema() As System.Xml.Schema.XmlSchema _
                                                 Implements IXmlSerializable.GetSchema
        ' this method is reserved and should not be used
        Return Nothing

    End Function

    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) _
                       Implements IXmlSerializable.ReadXml

        Dim strName As String
        Dim strNetwork As String

        ' An empty ConfiguredDevices element has no children and no end tag, so a single Read
        ' consumes it and leaves the reader past it.
        If (reader.IsEmptyElement) Then
            reader.Read()
            Return
        End If

        reader.Read()
        ' Each pass reads the name attribute, returns to the element, and then
        ' ReadElementContentAsString takes the text and moves past the device's end tag. The loop
        ' therefore stops on the wrapper's end tag, which ReadEndElement consumes.
        Do Until (reader.NodeType = XmlNodeType.EndElement)

            reader.MoveToAttribute("name")

            strName = reader.Value
            reader.MoveToElement()

            strNetwork = reader.ReadElementContentAsString()

            Try
                Me.Add(New clsConfiguredDevice(strName, strNetwork))
            Catch e As Exception
            End Try

        Loop

        reader.ReadEndElement()

    End Sub

    ''' <summary>
    ''' Writes only the child device elements, because XmlSerializer supplies the ConfiguredDevices
    ''' wrapper around them.
    ''' </summary>
    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) _
                        Implements IXmlSerializable.WriteXml

        For Each cdDevice As clsConfiguredDevice In Me
            writer.WriteStartElement("device")
            writer.WriteAttributeString("name", cdDevice.Name)
            writer.WriteString(cdDevice.Network)
            writer.WriteEndElement()

        Next

    End Sub
#End Region

End Class
