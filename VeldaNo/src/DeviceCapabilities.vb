' Loads a device's capability report from an XML element into flags, strings and front/back
' capability values. Only the constructor fills the object. Each child element whose name matches
' a case sets one property, either from its raw text or through a VeldaNo parse helper.
Imports System.Xml

''' <summary>
''' ExpandableObjectConverter lets a property grid expand this object into its individual
''' properties.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class DeviceCapabilities
    Public Property AutoFeed As Boolean
    Public Property Color As FrontBackCaps
    Public Property Endorse As FrontBackCaps
    Public Property Firmware As String
    Public Property IDScan As Boolean
    Public Property Image As FrontBackCaps
    Public Property MICR As Boolean
    Public Property MachineType As String
    Public Property MagStripe As Boolean
    Public Property MagnePrint As Boolean
    Public Property PID As System.UInt16
    Public Property Stamp As FrontBackCaps
    Public Property USBDriver As String
    Public Property UnitSerialNumber As String
    Public Property ExpressCapable As Boolean

    ''' <summary>
    ''' Children are read in document order, so a repeated name keeps the last value. Unknown names
    ''' are skipped, and a capability missing from the XML keeps its default (False, Nothing or
    ''' zero). Each child node is cast to XmlElement, so the element must hold only element
    ''' children, with no text or comment nodes.
    ''' </summary>
    Friend Sub New(ByVal xeElement As XmlElement)
        For Each xeChild As XmlElement In xeElement
            Select Case xeChild.Name
                Case "AutoFeed"
                    Me.AutoFeed = VeldaNo.ParseTrueFalse(xeChild.InnerText)
                Case "IDScan"
                    Me.IDScan = VeldaNo.ParseTrueFalse(xeChild.InnerText)
                Case "MagStripe"
                    Me.MagStripe = VeldaNo.ParseTrueFalse(xeChild.InnerText)
                Case "MagnePrint"
                    Me.MagnePrint = VeldaNo.ParseTrueFalse(xeChild.InnerText)
                Case "Endorse"
                    Me.Endorse = VeldaNo.ParseFrontBackCaps(xeChild.InnerText)
                Case "Firmware"
                    Me.Firmware = xeChild.InnerText
                Case "Image"
                    Me.Image = VeldaNo.ParseFrontBackCaps(xeChild.InnerText)
                Case "MICR"
                    Me.MICR = VeldaNo.ParseTrueFalse(xeChild.InnerText)
                Case "UnitSerialNumber"
                    Me.UnitSerialNumber = xeChild.InnerText
                Case "Stamp"
                    Me.Stamp = VeldaNo.ParseFrontBackCaps(xeChild.InnerText)
                Case "Color"
                    Me.Color = VeldaNo.ParseFrontBackCaps(xeChild.InnerText)
                Case "MachineType"
                    Me.MachineType = xeChild.InnerText
                Case "USBDriver"
                    Me.USBDriver = xeChild.InnerText
                Case "ExpressCapable"
                    Me.ExpressCapable = ParseTrueFalse(xeChild.InnerText)
            End Select
        Next
    End Sub
End Class
