' Loads a device status report from an XML element into enumerated states for the feeders, lamps,
' ink, printer carts, paper path, calibration, battery and access guide. It also reads an express
' flag and two unsigned counters. Only the constructor fills the properties. It matches each child
' element by name and converts its text with a VeldaNo parse helper or UInt32.Parse.
Imports System.Xml

<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class DeviceStatus
    Public Property State As DeviceState
    Public Property ManualFeeder As FeederState
    Public Property AutoFeeder As FeederState
    Public Property IDFeeder As FeederState
    Public Property Lamp1 As LampState
    Public Property Lamp2 As LampState
    Public Property FrontInk As InkState
    Public Property BackInk As InkState
    Public Property Path As PathState
    Public Property FrontPrinter As PrinterCartState
    Public Property BackPrinter As PrinterCartState
    Public Property RTCBattery As RTCBattState
    Public Property ScanCalibStatus As ScanCalibState
    Public Property SensorCalibStatus As SensorCalibState
    Public Property AccessGuide As AccessGuideState
    Public Property ExpressEnabled As Boolean
    Public Property UsbSpeed As UsbSpeedState
    Public Property StartTimeout As System.UInt32
	Public Property RawSensorData As System.UInt32

    ''' <summary>
    ''' Children are visited in document order, so a repeated name overwrites the earlier value.
    ''' Unrecognised names are ignored, and any state absent from the XML stays at its enum's zero
    ''' value. Each child node is cast to XmlElement, so a text or comment node directly under the
    ''' element makes the loop throw.
    ''' </summary>
    Friend Sub New(ByVal xeElement As XmlElement)
        For Each xeChild As XmlElement In xeElement
            Select Case xeChild.Name
                Case "State"
                    Me.State = VeldaNo.ParseDeviceState(xeChild.InnerText)
                Case "ManualFeeder"
                    Me.ManualFeeder = VeldaNo.ParseFeederState(xeChild.InnerText)
                Case "AutoFeeder"
                    Me.AutoFeeder = VeldaNo.ParseFeederState(xeChild.InnerText)
                Case "IDFeeder"
                    Me.IDFeeder = VeldaNo.ParseFeederState(xeChild.InnerText)
                Case "Lamp1"
                    Me.Lamp1 = VeldaNo.ParseLampState(xeChild.InnerText)
                Case "Lamp2"
                    Me.Lamp2 = VeldaNo.ParseLampState(xeChild.InnerText)
                ' Some XML names differ from the property names. "Ink" and "Printer" fill BackInk
                ' and BackPrinter, while the front values come only from "FrontInk" and
                ' "FrontPrinter".
                Case "Ink"
                    Me.BackInk = VeldaNo.ParseInkState(xeChild.InnerText)
                Case "FrontInk"
                    Me.FrontInk = VeldaNo.ParseInkState(xeChild.InnerText)
                Case "Path"
                    Me.Path = VeldaNo.ParsePathState(xeChild.InnerText)
                Case "Printer"
                    Me.BackPrinter = VeldaNo.ParsePrinterCartState(xeChild.InnerText)
                Case "FrontPrinter"
                    Me.FrontPrinter = VeldaNo.ParsePrinterCartState(xeChild.InnerText)
                Case "RTCBattery"
                    Me.RTCBattery = VeldaNo.ParseRTCBattState(xeChild.InnerText)
                Case "ScanCalibStatus"
                    Me.ScanCalibStatus = VeldaNo.ParseScanCalibState(xeChild.InnerText)
                ' The element name is the abbreviated "SnsrCalibStatus", which still fills
                ' SensorCalibStatus.
                Case "SnsrCalibStatus"
                    Me.SensorCalibStatus = VeldaNo.ParseSensorCalibState(xeChild.InnerText)
                Case "AccessGuide"
                    Me.AccessGuide = VeldaNo.ParseAccessGuideState(xeChild.InnerText)
                Case "ExpressEnabled"
                    Me.ExpressEnabled = ParseTrueFalse(xeChild.InnerText)
                Case "USBSpeed"
                    Me.UsbSpeed = VeldaNo.ParseUsbSpeedState(xeChild.InnerText)
                ' UInt32.Parse throws on empty, negative or non-numeric text and on values above
                ' 4294967295. A malformed timeout or sensor value therefore aborts construction of
                ' the whole status.
                Case "StartTimeout"
                    Me.StartTimeout = System.UInt32.Parse(xeChild.InnerText)
                Case "RawSensors"
                    Me.RawSensorData = System.UInt32.Parse(xeChild.InnerText)
            End Select
        Next
    End Sub
End Class
