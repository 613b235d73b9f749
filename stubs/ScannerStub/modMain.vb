' A STAND-IN, NO PART OF THE PRODUCT: a simulated scanner for running the wedge without the device.
'
'   mono ScannerStub.exe --drop FOLDER [--http http://127.0.0.1:8700/] [--usb-port 8701]
'                        [--serial SIM00001] [--machine EXCELLASTX] [--no-msr] [--no-id] [--no-color]
'
' Both ways in hand each command to the one SimulatedScanner:
' - HTTP (VeldaNo's EthernetDevice): GET <address>/excella?<command>; a scan is
'   POST <address>/excella?DeviceScan with the options XML as body; images are GET <address><image
'   URL>; the reply is the response body (404 for an unknown image, an empty body for DeviceReset).
'   In express mode the result the device scans on its own is fetched with
'   GET <address>/excella?DeviceScanResult.
' - USB (the USB stand-in's local socket, TCP on 127.0.0.1:<usb-port>): each WriteFile arrives as a
'   4-byte big-endian length and the written bytes (the command, e.g.
'   "/excella?DeviceInformation=DeviceStatus", "/excella?DeviceScan=" followed by the XML and a
'   space, or an image URL); each reply goes back as a 4-byte big-endian length and the reply bytes.
'   DeviceReset and an unknown image URL get no reply. In express mode the device pushes the next
'   scan result as one more reply packet, FEED_TIME_MS after the image that triggered it.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module modMain
    ''' <summary>
    ''' The time the next cheque takes to feed in express mode.
    ''' </summary>
    Private Const FEED_TIME_MS As Integer = 500
    Private m_ssScanner As SimulatedScanner

    Function Main(ByVal astrArgs As String()) As Integer
        Dim dicOptions As New Dictionary(Of String, String)
        For i As Integer = 0 To astrArgs.Length - 1
            If astrArgs(i).StartsWith("--no-") Then
                dicOptions(astrArgs(i)) = "1"
            ElseIf i + 1 < astrArgs.Length Then
                dicOptions(astrArgs(i)) = astrArgs(i + 1)
                i += 1
            End If
        Next
        If Not dicOptions.ContainsKey("--drop") OrElse Not (dicOptions.ContainsKey("--http") OrElse dicOptions.ContainsKey("--usb-port")) Then
            Console.Error.WriteLine("Usage: ScannerStub --drop FOLDER [--http http://127.0.0.1:8700/] [--usb-port 8701] [--serial S] [--machine TYPE] [--no-msr] [--no-id] [--no-color]")
            Return 2
        End If
        m_ssScanner = New SimulatedScanner(dicOptions("--drop"), If(dicOptions.ContainsKey("--serial"), dicOptions("--serial"), "SIM00001"), _
                                           If(dicOptions.ContainsKey("--machine"), dicOptions("--machine"), "EXCELLASTX"), _
                                           Not dicOptions.ContainsKey("--no-msr"), Not dicOptions.ContainsKey("--no-id"), Not dicOptions.ContainsKey("--no-color"))

        Dim lstThreads As New List(Of Thread)
        If dicOptions.ContainsKey("--http") Then
            Dim hlListener As New HttpListener
            hlListener.Prefixes.Add(dicOptions("--http").TrimEnd("/"c) & "/")
            hlListener.Start()
            lstThreads.Add(New Thread(Sub() ServeHttp(hlListener)))
        End If
        If dicOptions.ContainsKey("--usb-port") Then
            Dim tlListener As New TcpListener(IPAddress.Loopback, CInt(dicOptions("--usb-port")))
            tlListener.Start()
            lstThreads.Add(New Thread(Sub() ServeUsb(tlListener)))
        End If
        For Each t As Thread In lstThreads
            t.Start()
        Next
        Console.WriteLine("Scanner stand-in ready: http " & If(dicOptions.ContainsKey("--http"), dicOptions("--http"), "off") & _
                          ", usb port " & If(dicOptions.ContainsKey("--usb-port"), dicOptions("--usb-port"), "off") & ", drop folder " & Path.GetFullPath(dicOptions("--drop")))
        For Each t As Thread In lstThreads
            t.Join()
        Next
        Return 0
    End Function

    Private Sub ServeHttp(ByVal hlListener As HttpListener)
        Do
            Dim hlcContext As HttpListenerContext = hlListener.GetContext()
            ThreadPool.QueueUserWorkItem(Sub() AnswerHttp(hlcContext))
        Loop
    End Sub

    Private Sub AnswerHttp(ByVal hlcContext As HttpListenerContext)
        Dim strCommand As String = hlcContext.Request.RawUrl
        Try
            Dim abytBody As Byte() = Nothing
            If hlcContext.Request.HasEntityBody Then
                Using ms As New MemoryStream
                    hlcContext.Request.InputStream.CopyTo(ms)
                    abytBody = ms.ToArray
                End Using
            End If
            Console.WriteLine("HTTP " & strCommand)
            Dim abytReply As Byte() = m_ssScanner.Handle(strCommand, abytBody)
            If abytReply Is Nothing Then abytReply = New Byte() {}
            hlcContext.Response.ContentLength64 = abytReply.Length
            hlcContext.Response.OutputStream.Write(abytReply, 0, abytReply.Length)
        Catch ex As Exception
            ' Also a client that gave up before the reply; an unknown image is 404.
            Console.WriteLine("HTTP " & strCommand & ": " & ex.Message)
            Try
                hlcContext.Response.StatusCode = If(TypeOf ex Is KeyNotFoundException, 404, 500)
            Catch
            End Try
        End Try
        Try
            hlcContext.Response.Close()
        Catch
        End Try
    End Sub

    Private Sub ServeUsb(ByVal tlListener As TcpListener)
        Do
            Dim tcClient As TcpClient = tlListener.AcceptTcpClient()
            Dim t As New Thread(Sub() AnswerUsb(tcClient))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub AnswerUsb(ByVal tcClient As TcpClient)
        Using tcClient
            Dim nsStream As NetworkStream = tcClient.GetStream
            Do
                Dim abytWritten As Byte() = ReadPacket(nsStream)
                If abytWritten Is Nothing Then Exit Do
                Dim strCommand As String = Encoding.ASCII.GetString(abytWritten)
                Dim abytBody As Byte() = Nothing
                ' A scan's options follow the "=" after the command.
                If strCommand.StartsWith("/excella?DeviceScan=") Then
                    abytBody = Encoding.ASCII.GetBytes(strCommand.Substring("/excella?DeviceScan=".Length))
                    strCommand = "/excella?DeviceScan"
                End If
                Console.WriteLine("USB " & strCommand)
                Dim abytReply As Byte()
                Try
                    abytReply = m_ssScanner.Handle(strCommand, abytBody)
                Catch ex As Exception
                    ' An unknown image gets no reply.
                    Console.WriteLine("USB " & strCommand & ": " & ex.Message)
                    abytReply = Nothing
                End Try
                Try
                    If abytReply IsNot Nothing Then WritePacket(nsStream, abytReply)
                    Dim abytPushed As Byte() = m_ssScanner.TakePushed()
                    If abytPushed IsNot Nothing Then
                        Thread.Sleep(FEED_TIME_MS)
                        WritePacket(nsStream, abytPushed)
                    End If
                Catch ex As IOException
                    Exit Do
                End Try
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' One 4-byte big-endian length and that many bytes; Nothing when the client has gone.
    ''' </summary>
    Private Function ReadPacket(ByVal nsStream As NetworkStream) As Byte()
        Dim abytLength As Byte() = ReadExactly(nsStream, 4)
        If abytLength Is Nothing Then Return Nothing
        Return ReadExactly(nsStream, CInt(abytLength(0)) << 24 Or CInt(abytLength(1)) << 16 Or CInt(abytLength(2)) << 8 Or abytLength(3))
    End Function

    Private Function ReadExactly(ByVal nsStream As NetworkStream, ByVal intCount As Integer) As Byte()
        Dim abytData(intCount - 1) As Byte
        Dim intRead As Integer = 0
        Try
            Do While intRead < intCount
                Dim intGot As Integer = nsStream.Read(abytData, intRead, intCount - intRead)
                If intGot = 0 Then Return Nothing
                intRead += intGot
            Loop
        Catch ex As IOException
            Return Nothing
        End Try
        Return abytData
    End Function

    Private Sub WritePacket(ByVal nsStream As NetworkStream, ByVal abytData As Byte())
        Dim abytLength As Byte() = BitConverter.GetBytes(abytData.Length)
        Array.Reverse(abytLength)
        nsStream.Write(abytLength, 0, 4)
        nsStream.Write(abytData, 0, abytData.Length)
    End Sub
End Module
