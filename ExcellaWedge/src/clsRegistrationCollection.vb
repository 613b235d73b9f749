Imports System.Xml.Serialization

''' <summary>
''' Registrations keyed by device serial. Each entry is written as a device element under a
''' dictionary root, with the serial as an attribute and the entry's encrypted text as content.
''' </summary>
<Serializable(), System.Xml.Serialization.XmlRoot("dictionary")> _
Public Class clsRegistrationCollection
  Inherits Dictionary(Of String, clsRegistrationEntry)
  Implements IXmlSerializable

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Works on Settings.RegisteredDevices. Keys are collected first because removing from a
  ''' Dictionary while enumerating it throws.
  ''' </summary>
  Public Sub RemoveExpired()
    Dim l As New List(Of String)

    For Each kvp As KeyValuePair(Of String, clsRegistrationEntry) In Settings.RegisteredDevices
      If kvp.Value.IsExpired Then
        l.Add(kvp.Key)
      End If
    Next kvp

    For Each strKey As String In l
      Settings.RegisteredDevices.Remove(strKey)
    Next strKey
  End Sub

#Region "Serialization"
  Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
    Return Nothing
  End Function

  Public Sub ReadXml(reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
    If (reader.IsEmptyElement) Then
      reader.Read()
      Return
    End If

    reader.Read()

    Do Until reader.NodeType = Xml.XmlNodeType.EndElement
      reader.MoveToAttribute("serial")
      Dim strSerial As String = reader.Value
      reader.MoveToElement()

      ' Reading the content also moves the reader past the element, which is what advances this
      ' loop.
      Dim strEntry As String = reader.ReadElementContentAsString()

      ' An entry that Deserialize rejects is skipped, and so is a repeated serial, because Add
      ' throws on it; only the first valid entry for each serial is kept.
      Try
        Dim kvp As clsRegistrationEntry = clsRegistrationEntry.Deserialize(strSerial, strEntry)
        Add(strSerial, kvp)
      Catch ex As Exception
        ' Corrupt entry - bypass it
      End Try
    Loop

    reader.ReadEndElement()
  End Sub

  Public Sub WriteXml(writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
    For Each strKey As String In Keys
      writer.WriteStartElement("device")
      writer.WriteAttributeString("serial", strKey)
      writer.WriteString(Item(strKey).Serialize())
      writer.WriteEndElement()
    Next
  End Sub
#End Region
End Class
