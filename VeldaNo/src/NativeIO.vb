' Wraps a Win32 device handle opened for exclusive read and write access and offers Read, Write
' and Ioctl on it, either synchronously or through overlapped I/O; the constructor fixes the mode.
' In overlapped mode each of the three operations owns a manual-reset event and its own
' NativeOverlapped. Every call resets that event, starts the request and waits up to the caller's
' timeout. On timeout it cancels the request and waits for it to end before throwing
' TimeoutException. Buffers are pinned for the length of each call and released in Finally blocks,
' and Win32 failures surface as IOException wrapping a Win32Exception. Dispose closes the events
' and then the device handle, and EnumerateDeviceNames lists the names that can be opened.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Friend Class NativeIO
    Implements IDisposable

    ''' <summary>
    ''' Nothing after a failed open or after Dispose; Dispose checks for that before closing.
    ''' </summary>
    Private m_hDevice As Microsoft.Win32.SafeHandles.SafeFileHandle

    ''' <summary>
    ''' Set once in the constructor and tested by Read, Write and Ioctl to pick the overlapped or
    ''' the blocking path.
    ''' </summary>
    Private ReadOnly m_blnUseOverlapped As Boolean
    ''' <summary>
    ''' One structure per operation kind, each bound to its own event below, so completion of a read
    ''' signals m_hEventRead alone and never the write or ioctl event.
    ''' </summary>
    Private m_oOverlapRead As Threading.NativeOverlapped
    Private m_oOverlapWrite As Threading.NativeOverlapped
    Private m_oOverlapIoctl As Threading.NativeOverlapped
    ''' <summary>
    ''' Created manual-reset and unsignalled in overlapped mode only; in blocking mode they stay
    ''' IntPtr.Zero, which Dispose uses to skip closing them.
    ''' </summary>
    Private m_hEventRead As IntPtr
    Private m_hEventWrite As IntPtr
    Private m_hEventIoctl As IntPtr

    ''' <summary>
    ''' Lets Dispose run more than once; later calls do nothing.
    ''' </summary>
    Private m_blnDisposed As Boolean

    ''' <summary>
    ''' Opens an existing device for read and write with no sharing, so a second open of the same
    ''' device while this handle lives fails. On failure the invalid handle is disposed and an
    ''' IOException carrying the Win32 error code is thrown, so no half-built object escapes.
    ''' </summary>
    Public Sub New(ByVal strFileName As String, blnUseOverlapped As Boolean)
        Dim intError As Integer

        If blnUseOverlapped Then
            ' FILE_FLAG_OVERLAPPED makes ReadFile, WriteFile and DeviceIoControl on this handle
            ' return at once with a pending status instead of blocking.
            m_hDevice = CreateFile(strFileName, EFileAccess.GenericRead Or EFileAccess.GenericWrite, EFileShare.FILE_SHARE_NONE, IntPtr.Zero, ECreationDisposition.OPEN_EXISTING, EFileAttributes.FILE_FLAG_OVERLAPPED, IntPtr.Zero)
            If m_hDevice.IsInvalid Then
                m_hDevice.Dispose()
                m_hDevice = Nothing

                intError = Marshal.GetLastWin32Error()
                Throw BuildWin32Error("Failed to opend device", intError)
            End If

            ' Arguments: no security attributes, manual reset True, initial state False
            ' (unsignalled), and no name.
            m_hEventRead = CreateEvent(IntPtr.Zero, True, False, Nothing)
            m_oOverlapRead = New Threading.NativeOverlapped()
            m_oOverlapRead.EventHandle = m_hEventRead

            m_hEventWrite = CreateEvent(IntPtr.Zero, True, False, Nothing)
            m_oOverlapWrite = New Threading.NativeOverlapped()
            m_oOverlapWrite.EventHandle = m_hEventWrite

            m_hEventIoctl = CreateEvent(IntPtr.Zero, True, False, Nothing)
            m_oOverlapIoctl = New Threading.NativeOverlapped()
            m_oOverlapIoctl.EventHandle = m_hEventIoctl

            m_blnUseOverlapped = True
        Else
            m_hDevice = CreateFile(strFileName, EFileAccess.GenericRead Or EFileAccess.GenericWrite, EFileShare.FILE_SHARE_NONE, IntPtr.Zero, ECreationDisposition.OPEN_EXISTING, 0, IntPtr.Zero)
            If m_hDevice.IsInvalid Then
                m_hDevice.Dispose()
                m_hDevice = Nothing

                intError = Marshal.GetLastWin32Error()
                Throw BuildWin32Error("Failed to opend device", intError)
            End If

            m_blnUseOverlapped = False
        End If
    End Sub
    ''' <summary>
    ''' Reads up to intSize bytes and returns an array trimmed to the count actually received:
    ''' asking for 512 when the device returns 64 yields a 64-byte array, and receiving nothing
    ''' yields an empty array. intTimeout is in milliseconds and is used only in overlapped mode.
    ''' </summary>
    Public Function Read(ByVal intSize As UInt32, ByVal intTimeout As UInt32) As Byte()
        Dim abytResult As Byte() = New Byte(intSize - 1) {}
        Dim hPointer As GCHandle
        Dim intReceived As Integer

        ' Pinned so the address handed to native code stays fixed while the device writes into it.
        hPointer = GCHandle.Alloc(abytResult, GCHandleType.Pinned)
        Try
            If m_blnUseOverlapped Then
                Dim intError As Integer

                ' The event is manual-reset, so a signal left over from an earlier read must be
                ' cleared or the wait below would return at once.
                If ResetEvent(m_hEventRead) = False Then
                    intError = Marshal.GetLastWin32Error()
                    Throw BuildWin32Error("Failed to write to device", intError)
                End If

                ' A True return means the read finished synchronously and intReceived is already
                ' filled in, so no wait is needed.
                If ReadFile(m_hDevice, hPointer.AddrOfPinnedObject(), CInt(intSize), intReceived, m_oOverlapRead) = False Then
                    intError = Marshal.GetLastWin32Error()
                    ' Only error 997 goes on to wait for completion; any other error ends the read
                    ' at once.
                    If intError <> 997 Then
                        Throw BuildWin32Error("Failed to read from device", intError)
                    End If

                    ' 0 is WAIT_OBJECT_0. On a timeout or a failed wait, the pending read is
                    ' cancelled, and waited for until it ends, before the buffer is unpinned in
                    ' Finally.
                    If WaitForSingleObject(m_hEventRead, intTimeout) <> 0 Then
                        CancelIoEx(m_hDevice, m_oOverlapRead)
                        GetOverlappedResult(m_hDevice, m_oOverlapRead, intReceived, True)
                        Throw New TimeoutException("Timed out reading from device")
                    End If

                    ' Reached after the event has signalled; with bWait True it returns the final
                    ' status and the transferred byte count.
                    If GetOverlappedResult(m_hDevice, m_oOverlapRead, intReceived, True) = False Then
                        intError = Marshal.GetLastWin32Error()
                        Throw BuildWin32Error("Failed to read from device", intError)
                    End If
                End If
            Else
                If ReadFile(m_hDevice, hPointer.AddrOfPinnedObject(), CInt(intSize), intReceived, Nothing) = False Then
                    Dim intError As Integer = Marshal.GetLastWin32Error()
                    Throw BuildWin32Error("Failed to read from device", intError)
                End If
            End If
        Finally
            ' Runs on every path, including the throws above, so the pin is always released.
            hPointer.Free()
        End Try

        ' Trims the result to the count the device actually returned, dropping the unused tail of
        ' the buffer.
        If intReceived < intSize Then
            ReDim Preserve abytResult(intReceived - 1)
        End If

        Return abytResult
    End Function
    ''' <summary>
    ''' Sends the whole array or throws: a transfer of 100 bytes out of 128 ends in an IOException
    ''' naming both counts. The timeout is in milliseconds and is converted with CUInt, so a
    ''' negative value raises OverflowException in overlapped mode.
    ''' </summary>
    Public Sub Write(ByVal abytData As Byte(), ByVal intTimeout As Integer)
        Dim hPointer As GCHandle
        Dim intSent As Integer

        hPointer = GCHandle.Alloc(abytData, GCHandleType.Pinned)
        Try
            If m_blnUseOverlapped Then
                Dim intError As Integer

                ' The write event is manual-reset, so a signal left over from the previous write
                ' is cleared before this one starts.
                If ResetEvent(m_hEventWrite) = False Then
                    intError = Marshal.GetLastWin32Error()
                    Throw BuildWin32Error("Failed to write to device", intError)
                End If

                If WriteFile(m_hDevice, hPointer.AddrOfPinnedObject(), abytData.Length, intSent, m_oOverlapWrite) = False Then
                    intError = Marshal.GetLastWin32Error()
                    If intError <> 997 Then
                        Throw BuildWin32Error("Failed to write to device", intError)
                    End If

                    ' On timeout the write is cancelled and then waited out with
                    ' GetOverlappedResult, so the device has finished with the buffer before
                    ' Finally unpins it.
                    If WaitForSingleObject(m_hEventWrite, CUInt(intTimeout)) <> 0 Then
                        CancelIoEx(m_hDevice, m_oOverlapWrite)
                        GetOverlappedResult(m_hDevice, m_oOverlapWrite, intSent, True)
                        Throw New TimeoutException("Timed out writing to device.")
                    End If

                    If GetOverlappedResult(m_hDevice, m_oOverlapWrite, intSent, True) = False Then
                        intError = Marshal.GetLastWin32Error()
                        Throw BuildWin32Error("Failed to write to device", intError)
                    End If
                End If
            Else
                If WriteFile(m_hDevice, hPointer.AddrOfPinnedObject(), abytData.Length, intSent, Nothing) = False Then
                    Dim intError As Integer = Marshal.GetLastWin32Error()
                    Throw BuildWin32Error("Failed to write to device", intError)
                End If
            End If
        Finally
            hPointer.Free()
        End Try

        ' Checked after the pin is released; a short count from either the blocking or the
        ' overlapped path becomes an IOException.
        If intSent <> abytData.Length Then
            Throw New IO.IOException("Failed to write to device. Only " & intSent & " of " & abytData.Length & " bytes written")
        End If
    End Sub
    ''' <summary>
    ''' Sends abytSend, which may be Nothing or empty, with the control code and expects exactly
    ''' intReceiveSize bytes back. For example, a request for 16 bytes answered with 8 throws
    ''' IOException "Only 8 of 16 bytes received". A receive size of zero or less passes no output
    ''' buffer and returns Nothing.
    ''' </summary>
    Public Function Ioctl(ByVal intControlCode As UInt32, ByVal abytSend As Byte(), ByVal intReceiveSize As Integer, ByVal intTimeout As Integer) As Byte()
        Dim hSendPointer As GCHandle
        Dim oSendPointer As IntPtr
        Dim intSendSize As Integer
        Dim abytResult As Byte() = Nothing
        Dim hReceivePointer As GCHandle
        Dim oReceivePointer As IntPtr
        Dim intReceivedSize As UInt32

        ' Without input data the pointer stays IntPtr.Zero and the size 0, and native code is
        ' given no input buffer.
        If abytSend IsNot Nothing AndAlso abytSend.Length > 0 Then
            hSendPointer = GCHandle.Alloc(abytSend, GCHandleType.Pinned)
            oSendPointer = hSendPointer.AddrOfPinnedObject()
            intSendSize = abytSend.Length
        End If

        If intReceiveSize > 0 Then
            abytResult = New Byte(intReceiveSize - 1) {}
            hReceivePointer = GCHandle.Alloc(abytResult, GCHandleType.Pinned)
            oReceivePointer = hReceivePointer.AddrOfPinnedObject()
        End If

        Try
            If m_blnUseOverlapped Then
                Dim intError As Integer

                ' Clears any signal left by an earlier ioctl so the wait below waits for this
                ' request alone.
                If ResetEvent(m_hEventIoctl) = False Then
                    intError = Marshal.GetLastWin32Error()
                    Throw BuildWin32Error("Failed to communicate with device", intError)
                End If

                If DeviceIoControl(m_hDevice, intControlCode, oSendPointer, intSendSize, oReceivePointer, intReceiveSize, intReceivedSize, m_oOverlapIoctl) = False Then
                    intError = Marshal.GetLastWin32Error()
                    If intError <> 997 Then
                        Throw BuildWin32Error("Failed to communicate with device", intError)
                    End If

                    ' As in Read and Write, a timed-out request is cancelled and drained before
                    ' the pinned buffers are freed.
                    If WaitForSingleObject(m_hEventIoctl, CUInt(intTimeout)) <> 0 Then
                        CancelIoEx(m_hDevice, m_oOverlapIoctl)
                        GetOverlappedResult(m_hDevice, m_oOverlapIoctl, intReceivedSize, True)
                        Throw New TimeoutException("Timed out communicating with device.")
                    End If

                    If GetOverlappedResult(m_hDevice, m_oOverlapIoctl, intReceivedSize, True) = False Then
                        intError = Marshal.GetLastWin32Error()
                        Throw BuildWin32Error("Failed to communicate with device", intError)
                    End If
                End If
            Else
                If DeviceIoControl(m_hDevice, intControlCode, oSendPointer, CUInt(intSendSize), oReceivePointer, CUInt(intReceiveSize), intReceivedSize, Nothing) = False Then
                    Dim intError As Integer = Marshal.GetLastWin32Error()

                    Throw BuildWin32Error("Failed to communicate with device", intError)
                End If
            End If
        Finally
            ' A pointer is non-zero only when its handle was allocated above, so these tests keep
            ' Free from running on a handle that was never allocated.
            If oReceivePointer <> IntPtr.Zero Then
                hReceivePointer.Free()
            End If

            If oSendPointer <> IntPtr.Zero Then
                hSendPointer.Free()
            End If
        End Try

        ' Any shortfall is an error, which holds only when intReceiveSize is positive, since zero
        ' bytes received never falls below zero.
        If intReceivedSize < intReceiveSize Then
            Throw New IO.IOException("Failed to communicate with device. Only " & intReceivedSize & " of " & intReceiveSize & " bytes received")
        End If

        Return abytResult
    End Function
    ''' <summary>
    ''' Combines the caller's text, the raw error code and the system message from Win32Exception
    ''' into one IOException, keeping the Win32Exception as its inner exception. The result reads
    ''' "&lt;text&gt;. GetLastError=&lt;code&gt;, Message=&lt;system message&gt;".
    ''' </summary>
    Private Function BuildWin32Error(ByVal strMessage As String, ByVal intError As Integer) As IO.IOException
        Dim ow32Exception As New Win32Exception(intError)
        Return New IO.IOException(String.Format("{0}. GetLastError={1}, Message={2}", strMessage, intError, ow32Exception.Message), ow32Exception)
    End Function
    ''' <summary>
    ''' Releases every native resource whatever the value of disposing: the three events first, then
    ''' the device handle. The flag set at the end makes a repeated call a no-op.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not m_blnDisposed Then
            If m_hEventRead <> IntPtr.Zero Then
                CloseHandle(m_hEventRead)
                m_hEventRead = IntPtr.Zero
            End If

            If m_hEventWrite <> IntPtr.Zero Then
                CloseHandle(m_hEventWrite)
                m_hEventWrite = IntPtr.Zero
            End If

            If m_hEventIoctl <> IntPtr.Zero Then
                CloseHandle(m_hEventIoctl)
                m_hEventIoctl = IntPtr.Zero
            End If

            If m_hDevice IsNot Nothing Then
                ' The handle is closed explicitly before Dispose, so the device is released at
                ' this point rather than when the SafeFileHandle is collected.
                If Not m_hDevice.IsClosed Then m_hDevice.Close()
                m_hDevice.Dispose()
                m_hDevice = Nothing
            End If

            m_blnDisposed = True
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        ' Dispose has already released everything, so there is nothing left for finalization to
        ' do.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The names of the scanner's device files, as CreateUsbDevice opens them: the DOS device names that
    ''' QueryDosDevice lists, of those the scanner's driver makes.
    ''' </summary>
    Public Shared Function EnumerateDeviceNames() As List(Of String)
        ' QueryDosDevice fills this buffer with every DOS device name, separated by NUL
        ' characters.
        Dim lstNames As New List(Of String)
        ' Initial buffer of 64 KiB, doubled on each retry: 65536, then 131072, then 262144, and so
        ' on until the list fits.
        Dim intSize As Integer = 65536
        Dim abytNames As Byte()
        Dim intLength As Integer

        Do
            abytNames = New Byte(intSize - 1) {}
            ' Passing Nothing as the device name asks for the list of all names instead of one
            ' name's target. The return value is the number of characters stored, and zero signals
            ' failure.
            intLength = QueryDosDevice(Nothing, abytNames, intSize)
            If intLength <> 0 Then Exit Do
            ' 122 = ERROR_INSUFFICIENT_BUFFER
            Dim intError As Integer = Marshal.GetLastWin32Error()
            ' Any failure other than a too-small buffer ends the listing with an IOException.
            If intError <> 122 Then Throw New IO.IOException("Failed to list devices. GetLastError=" & intError, New Win32Exception(intError))
            intSize *= 2
        Loop

        ' Decodes the characters actually returned and splits them on NUL. The empty strings from
        ' the list's terminators are dropped by the prefix filter, which is case-insensitive.
        For Each strName As String In Text.Encoding.ASCII.GetString(abytNames, 0, intLength).Split(ChrW(0))
            If strName.StartsWith("Excella", StringComparison.OrdinalIgnoreCase) Then lstNames.Add(strName)
        Next
        ' Sorting ignores case, so callers get a stable order regardless of the order in which
        ' Windows listed the devices.
        lstNames.Sort(StringComparer.OrdinalIgnoreCase)
        Return lstNames
    End Function

    ''' <summary>
    ''' Values equal the Win32 constants of the same names and are passed unchanged to CreateFile.
    ''' </summary>
    <Flags()> Private Enum EFileAccess As UInteger
        GenericRead = &H80000000UI
        GenericWrite = &H40000000UI
    End Enum

    <Flags()> Private Enum EFileShare As UInteger
        FILE_SHARE_NONE = 0
    End Enum

    Private Enum ECreationDisposition As UInteger
        OPEN_EXISTING = 3
    End Enum

    <Flags()> Private Enum EFileAttributes As UInteger
        FILE_FLAG_OVERLAPPED = &H40000000UI
    End Enum

    ''' <summary>
    ''' CharSet.Auto makes the runtime call the Unicode CreateFileW on Windows NT systems, so device
    ''' paths need no ANSI conversion.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As EFileAccess, ByVal dwShareMode As EFileShare, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As ECreationDisposition, ByVal dwFlagsAndAttributes As EFileAttributes, ByVal hTemplateFile As IntPtr) As Microsoft.Win32.SafeHandles.SafeFileHandle
    End Function

    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function CreateEvent(ByVal lpEventAttributes As IntPtr, ByVal bManualReset As Boolean, ByVal bInitialState As Boolean, ByVal lpName As String) As IntPtr
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function ResetEvent(ByVal hEvent As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function ReadFile(ByVal hFile As Microsoft.Win32.SafeHandles.SafeFileHandle, ByVal lpBuffer As IntPtr, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByRef lpOverlapped As Threading.NativeOverlapped) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function WriteFile(ByVal hFile As Microsoft.Win32.SafeHandles.SafeFileHandle, ByVal lpBuffer As IntPtr, ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByRef lpOverlapped As Threading.NativeOverlapped) As Boolean
    End Function

    ''' <summary>
    ''' Returns 0 when the event is signalled; every other result counts as a timeout or failure in
    ''' the callers.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function WaitForSingleObject(ByVal hHandle As IntPtr, ByVal dwMilliseconds As UInt32) As UInt32
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function CancelIoEx(ByVal hFile As Microsoft.Win32.SafeHandles.SafeFileHandle, ByRef lpOverlapped As Threading.NativeOverlapped) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function GetOverlappedResult(ByVal hFile As Microsoft.Win32.SafeHandles.SafeFileHandle, ByRef lpOverlapped As Threading.NativeOverlapped, ByRef lpNumberOfBytesTransferred As Integer, ByVal bWait As Boolean) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function DeviceIoControl(ByVal hDevice As Microsoft.Win32.SafeHandles.SafeFileHandle, ByVal dwIoControlCode As UInt32, ByVal lpInBuffer As IntPtr, ByVal nInBufferSize As UInt32, ByVal lpOutBuffer As IntPtr, ByVal nOutBufferSize As UInt32, ByRef lpBytesReturned As UInt32, ByRef lpOverlapped As Threading.NativeOverlapped) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Ansi marshalling makes each character one byte, so ucchMax equals the byte length of the
    ''' buffer and the result can be decoded as ASCII.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function QueryDosDevice(ByVal lpDeviceName As String, ByVal lpTargetPath As Byte(), ByVal ucchMax As Integer) As Integer
    End Function
End Class
