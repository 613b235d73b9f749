''' <summary>
''' VeldaNo's example: the host program's part with a network scanner. Opens the device at the
''' address given (the scanner stand-in's by default), prints what it reads, sends one command and
''' scans one cheque, saving its front image. The device traffic goes to the device log file.
''' </summary>
Module modExample
    ''' <summary>
    ''' Returns 0 after saving the front image, and 1 when the scan reports a non-zero return code.
    ''' Exceptions from the device calls are not caught here.
    ''' </summary>
    Function Main(ByVal astrArgs As String()) As Integer
        ' The first argument, when given, replaces the default address.
        Dim strAddress As String = If(astrArgs.Length > 0, astrArgs(0), "http://127.0.0.1:8700/")
        ' Enabled before any device call below.
        VeldaNo.DeviceLog.EnableDeviceLogFile()

        ' Using disposes the device on every exit, including the early Return 1 that skips
        ' CloseDevice.
        Using dDevice As VeldaNo.Device = VeldaNo.Device.CreateEthernetDevice(New Uri(strAddress))
            dDevice.DriverTimeout = 2000
            dDevice.OpenDevice()
            Dim dcCaps As VeldaNo.DeviceCapabilities = dDevice.GetDeviceCapabilities()
            Console.WriteLine("Device " & dDevice.DeviceName & ": " & dcCaps.MachineType & ", serial " & dDevice.DeviceSerial & _
                              ", colour " & dDevice.DeviceSupportsColorScan & ", MSR " & dDevice.DeviceSupportsMSR & ", ID " & dDevice.DeviceSupportsID & ", ALL mode " & dDevice.DeviceSupportsAllMode)
            Dim dsStatus As VeldaNo.DeviceStatus = dDevice.ReadDeviceStatus()
            Console.WriteLine("Status: " & dsStatus.State.ToString & ", autofeeder " & dsStatus.AutoFeeder.ToString & ", express " & dsStatus.ExpressEnabled)
            Dim duUsage As VeldaNo.DeviceUsage = dDevice.ReadDeviceUsage()
            Console.WriteLine("Usage: " & duUsage.ChecksRead & " cheques, " & duUsage.DocsRead & " documents read")
            Console.WriteLine("SendCommand(DeviceInformation=DeviceUsage): " & dDevice.SendCommand("DeviceInformation=DeviceUsage"))

            Dim prResult As VeldaNo.ProcessResult = dDevice.ProcessDocument(VeldaNo.DocumentProcess.GrayCheckBitmapFront)
            ' On a non-zero code, no image is downloaded.
            If prResult.CommandStatus.ReturnCode <> 0 Then
                Console.WriteLine("No cheque scanned: " & prResult.CommandStatus.ReturnCode & " " & prResult.CommandStatus.ReturnMsg)
                Return 1
            End If
            Console.WriteLine("Cheque: MICR """ & prResult.DocInfo.MICRRaw & """, " & prResult.DocInfo.DocWidth & " x " & prResult.DocInfo.DocHeight & " (" & prResult.DocInfo.DocUnits.ToString & ")")
            ' Index 0 matches Images(0), whose reported size is printed next to the downloaded
            ' length for comparison.
            Dim abytImage As Byte() = dDevice.DownloadImage(0, prResult)
            ' A relative name, so the file goes to the current working directory and replaces any
            ' earlier one.
            IO.File.WriteAllBytes("cheque-front.bmp", abytImage)
            Console.WriteLine("Front image: " & abytImage.Length & " bytes (device says " & prResult.ImagesInfo.Images(0).ImageSize & "), saved as cheque-front.bmp")
            dDevice.CloseDevice()
        End Using
        ' This folder path is built here from the temp folder, not read from DeviceLog.
        Console.WriteLine("Device log: " & IO.Path.Combine(IO.Path.GetTempPath, "Excella Driver Logs"))
        Return 0
    End Function
End Module
