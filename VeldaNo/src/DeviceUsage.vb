' Holds a device's usage counters, filled from the child elements of one XML element; children
' with unrecognised names are skipped.
Imports System.Xml

<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class DeviceUsage

  Public Property ChecksRead As UInteger
  Public Property DocsRead As UInteger
  Public Property CardsRead As UInteger
  Public Property CardsScanned As UInteger
  Public Property HoursOperational As UInteger
  Public Property HoursOnline As UInteger
  Public Property FrontInkUsed As UInteger
  Public Property BackInkUsed As UInteger

  ''' <summary>
  ''' Each counter not present in the XML stays 0, and a repeated element overwrites the earlier
  ''' value; non-numeric or negative text makes UInteger.Parse throw.
  ''' </summary>
  Friend Sub New(ByVal xeElement As XmlElement)
    For Each xeNode As XmlElement In xeElement
      Select Case xeNode.Name
        Case "ChecksRead" : ChecksRead = UInteger.Parse(xeNode.InnerText)
        Case "DocsRead" : DocsRead = UInteger.Parse(xeNode.InnerText)
        Case "CardsRead" : CardsRead = UInteger.Parse(xeNode.InnerText)
        Case "CardsScanned" : CardsScanned = UInteger.Parse(xeNode.InnerText)
        ' These XML names differ from the properties: "HoursOn" sets HoursOnline, "HoursOp" sets
        ' HoursOperational.
        Case "HoursOn" : HoursOnline = UInteger.Parse(xeNode.InnerText)
        Case "HoursOp" : HoursOperational = UInteger.Parse(xeNode.InnerText)
        ' "InkUsed" fills BackInkUsed.
        Case "InkUsed" : BackInkUsed = UInteger.Parse(xeNode.InnerText)
        Case "FrontInkUsed" : FrontInkUsed = UInteger.Parse(xeNode.InnerText)
      End Select
    Next
  End Sub

End Class
