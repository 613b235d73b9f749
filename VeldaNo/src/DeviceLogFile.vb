Imports System.IO

''' <summary>
''' Appends a text record of each device event to a log file that each instance names when it is
''' created. Every IDeviceLog method passes a label and an optional payload to Write. Write builds
''' the whole entry in memory, with a hex dump when there is a payload, and only then opens the file
''' in append mode under a lock. Any exception raised while formatting or writing is caught inside
''' Write and goes no further.
''' </summary>
Public Class DeviceLogFile
    Implements IDeviceLog

    ''' <summary>
    ''' Lock that orders file appends, held per instance, so it only orders writes made through this
    ''' object.
    ''' </summary>
    Private m_objSyncObject As New Object
    Private m_strLogFile As String

    Public Sub New(ByVal strBasePath As String)
        If Not Directory.Exists(strBasePath) Then Directory.CreateDirectory(strBasePath)
        ' The name is "Log" plus the UTC time as 14 digits, down to the second, so two instances
        ' created in the same second and folder share a file and append to it together.
        m_strLogFile = Path.Combine(strBasePath, "Log" & DateTime.UtcNow.ToString("yyyyMMddHHmmss") & ".log")
    End Sub

    Public Sub LogIoctl(ByVal strMessage As String) Implements IDeviceLog.LogIoctl
        ' Passing Nothing as data makes Write emit only the label line, with no byte count or
        ' dump.
        Call Write("IOCTL " & strMessage, Nothing)
    End Sub

    Public Sub LogIoctl(ByVal strMessage As String, ByVal abytData() As Byte) Implements IDeviceLog.LogIoctl
        Call Write("IOCTL " & strMessage, abytData)
    End Sub

    Public Sub LogReceive(ByVal abytData() As Byte) Implements IDeviceLog.LogReceive
        Call Write("Receive", abytData)
    End Sub

    Public Sub LogReceiveTimeout() Implements IDeviceLog.LogReceiveTimeout
        Call Write("Timeout", Nothing)
    End Sub

    Public Sub LogWrite(ByVal abytData() As Byte) Implements IDeviceLog.LogWrite
        Call Write("Send", abytData)
    End Sub

    Public Sub LogDebug(ByVal strMessage As String, ByVal strDetails As String) Implements IDeviceLog.LogDebug

    End Sub

    ''' <summary>
    ''' Builds rows of 16 bytes: a six-digit hex offset, a colon, each byte as a space plus two hex
    ''' digits, padding to 48 characters, then " : " and the bytes as text. For example, 20 bytes
    ''' give the header "Receive (20 bytes)", then a full row at 000000 and a row at 000010 with 4
    ''' bytes padded by 36 spaces.
    ''' </summary>
    Private Sub Write(ByVal strText As String, ByVal abytData() As Byte)
        Dim sb As New Text.StringBuilder
        Dim strOffset As String = String.Empty
        Dim sbLine As Text.StringBuilder = New Text.StringBuilder(64)
        Dim sbText As Text.StringBuilder = New Text.StringBuilder(16)

        ' The Catch has no filter, so a formatting or file error here does not reach the device
        ' code calling the logger.
        Try
            If abytData Is Nothing Then
                sb.AppendLine(strText)
            Else
                sb.AppendLine(strText & " (" & abytData.Length & " bytes)")
                For i As Integer = 0 To abytData.Length - 1
                    ' True at i = 0, 16, 32 and so on. The previous row is flushed before the new
                    ' offset is taken, and at i = 0 both buffers are empty, so nothing is flushed.
                    If (i And 15) = 0 Then
                        If sbLine.Length > 0 OrElse sbText.Length > 0 Then
                            ' Each byte adds 3 characters, so a full row is exactly 48 and gets no
                            ' padding, while a short last row is padded so its text column lines
                            ' up.
                            sb.AppendLine(strOffset & ":" & sbLine.ToString & New String(" "c, 48 - sbLine.Length) & " : " & sbText.ToString)
                            sbLine.Remove(0, sbLine.Length)
                            sbText.Remove(0, sbText.Length)
                        End If
                        strOffset = i.ToString("X6")
                    End If
                    sbLine.Append(" " & abytData(i).ToString("X2"))
                    ' Control bytes below 32 show as dots so they cannot break the line layout.
                    ' All other bytes go through Chr.
                    If abytData(i) < 32 Then
                        sbText.Append(".")
                    Else
                        sbText.Append(Chr(abytData(i)))
                    End If
                Next

                ' The loop only flushes a row when the next one starts, so the last row, full or
                ' partial, has to be written here.
                If sbLine.Length > 0 OrElse sbText.Length > 0 Then
                    sb.AppendLine(strOffset & ":" & sbLine.ToString & New String(" "c, 48 - sbLine.Length) & " : " & sbText.ToString)
                End If
            End If

            ' Formatting is done before the lock is taken, so only the file append is serialized.
            SyncLock m_objSyncObject
                ' Append mode creates the file when it does not exist. The file is opened and
                ' closed for each entry.
                Using fs As New FileStream(m_strLogFile, FileMode.Append, FileAccess.Write)
                    Using sw As New IO.StreamWriter(fs)
                        ' sb already ends with a line break, so WriteLine leaves a blank line
                        ' between entries.
                        sw.WriteLine(sb.ToString)
                    End Using
                End Using
            End SyncLock
        Catch
        End Try
    End Sub

End Class
