''' <summary>
''' Debug window that collects device log events from any thread and shows them on the UI thread as
''' a list with a detail pane. Each IDeviceLog method wraps its arguments in a LogItemBase subclass,
''' and DispatchLog queues the item under a lock and signals an AutoResetEvent. The timer tick
''' checks the signal without blocking and drains the queue. AddLog turns each item into a
''' LogDisplayEntry whose list and detail text are worked out once, when it is added. Selecting a
''' row shows its detail text. The list follows new entries only when the last row was already
''' selected.
''' </summary>
Public Class frmDebug
    Implements IDeviceLog

    ''' <summary>
    ''' Handoff between logging threads and the UI thread. The queue is also the lock object that
    ''' DispatchLog and the timer tick share.
    ''' </summary>
    Private m_qIncommingLogEntries As New Queue(Of LogItemBase)
    ''' <summary>
    ''' Starts unsignaled. WaitOne(0) in the tick resets it, and any Set made after that fires on a
    ''' later tick.
    ''' </summary>
    Private m_areLogItemsWaiting As New System.Threading.AutoResetEvent(False)

    Private Sub frmDebug_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lbLog.DisplayMember = "ListText"

        ' Hands this form to DeviceLog.AddListener when the form loads, typed as IDeviceLog.
        DeviceLog.AddListener(Me)
    End Sub

    Private Sub timLogUpdateTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timLogUpdateTimer.Tick
        ' Returns at once, and is true only if DispatchLog signaled since the last successful
        ' check.
        If m_areLogItemsWaiting.WaitOne(0) Then
            Dim blnScrollLog As Boolean
            Dim intLastIndex As Integer? = Nothing
            Dim intAddedIndex As Integer?

            ' Checked before anything is added. On an empty list, SelectedIndex is -1 and Count -
            ' 1 is also -1, so the first batch selects its last entry.
            blnScrollLog = (lbLog.SelectedIndex = lbLog.Items.Count - 1)

            Do
                ' The lock is taken per item rather than for the whole drain, so logging threads
                ' can enqueue between items. Items queued during the drain are still handled in
                ' this tick, because the loop runs until the queue is empty.
                SyncLock m_qIncommingLogEntries
                    If m_qIncommingLogEntries.Count > 0 Then
                        intAddedIndex = AddLog(m_qIncommingLogEntries.Dequeue)
                        ' AddLog returns Nothing for item types it does not handle, so only rows
                        ' actually added move the scroll target.
                        If Not intAddedIndex Is Nothing Then intLastIndex = intAddedIndex
                    Else
                        Exit Do
                    End If
                End SyncLock
            Loop

            If blnScrollLog AndAlso Not intLastIndex Is Nothing Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which fills txtLog with that
                ' row's detail.
                lbLog.SelectedIndex = intLastIndex.Value
            End If
        End If
    End Sub

    Private Sub lbLog_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbLog.SelectedIndexChanged
        Dim lde As LogDisplayEntry

        lde = TryCast(lbLog.SelectedItem, LogDisplayEntry)
        ' When nothing is selected the detail box is cleared.
        txtLog.Text = If(lde Is Nothing, String.Empty, lde.DetailText)
    End Sub

    ''' <summary>
    ''' Picks the LogDisplayEntry constructor overload by the item's runtime type and returns the
    ''' list index from Items.Add.
    ''' </summary>
    Private Function AddLog(ByVal libItem As LogItemBase) As Integer?
        Dim lde As LogDisplayEntry = Nothing

        If TypeOf libItem Is LogItemDataSent Then
            lde = New LogDisplayEntry(CType(libItem, LogItemDataSent))
        ElseIf TypeOf libItem Is LogItemDataReceived Then
            lde = New LogDisplayEntry(CType(libItem, LogItemDataReceived))
        ElseIf TypeOf libItem Is LogItemTimeout Then
            lde = New LogDisplayEntry(CType(libItem, LogItemTimeout))
        ElseIf TypeOf libItem Is LogItemIoctl Then
            lde = New LogDisplayEntry(CType(libItem, LogItemIoctl))
        ElseIf TypeOf libItem Is LogItemDebug Then
            lde = New LogDisplayEntry(CType(libItem, LogItemDebug))
        End If

        If Not lde Is Nothing Then
            Return lbLog.Items.Add(lde)
        End If

        Return Nothing
    End Function

    Private Sub DispatchLog(ByVal libItem As LogItemBase)
        SyncLock m_qIncommingLogEntries
            m_qIncommingLogEntries.Enqueue(libItem)
            ' Set is called inside the same lock as the enqueue, so when the tick sees the signal
            ' the item is already in the queue.
            m_areLogItemsWaiting.Set()
        End SyncLock
    End Sub

    Private Shared Function FormatXml(ByVal strXml As String) As String
        Dim strResult As String
        Dim xd As Xml.XmlDocument
        Dim xws As Xml.XmlWriterSettings
        Dim sb As System.Text.StringBuilder

        Try
            xd = New Xml.XmlDocument
            ' With XmlResolver set to Nothing, no external resources are fetched while parsing.
            xd.XmlResolver = Nothing
            xd.LoadXml(strXml)
            xws = New Xml.XmlWriterSettings
            xws.Indent = True
            xws.IndentChars = " "
            ' Entitize writes line breaks inside text as character entities, so only the
            ' indentation adds new lines.
            xws.NewLineHandling = Xml.NewLineHandling.Entitize
            sb = New System.Text.StringBuilder

            Using xw As Xml.XmlWriter = Xml.XmlWriter.Create(sb, xws)
                xd.Save(xw)
            End Using

            strResult = sb.ToString
        Catch ex As Exception
            ' Input that is not well-formed XML is returned unchanged.
            strResult = strXml
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Uses the same row layout as the file logger, but when a row would start at offset 1024 or
    ''' later it flushes the previous row, appends "..." and stops. A 3000-byte array therefore
    ''' shows rows 000000 to 0003F0 followed by "...". An empty array gives an empty string.
    ''' </summary>
    Private Shared Function HexDump(ByVal abytData As Byte()) As String
        Dim sb As New System.Text.StringBuilder
        Dim strOffset As String = String.Empty
        Dim sbLine As System.Text.StringBuilder = New System.Text.StringBuilder(64)
        Dim sbText As System.Text.StringBuilder = New System.Text.StringBuilder(16)

        For i As Integer = 0 To abytData.Length - 1
            If (i And 15) = 0 Then
                If sbLine.Length > 0 OrElse sbText.Length > 0 Then
                    sb.AppendLine(strOffset & ":" & sbLine.ToString & New String(" "c, 48 - sbLine.Length) & " : " & sbText.ToString)
                    sbLine.Remove(0, sbLine.Length)
                    sbText.Remove(0, sbText.Length)
                End If
                If i >= 1024 Then
                    sb.Append("...")
                    Exit For
                End If
                strOffset = i.ToString("X6")
            End If
            sbLine.Append(" " & abytData(i).ToString("X2"))
            If abytData(i) < 32 Then
                sbText.Append(".")
            Else
                sbText.Append(Chr(abytData(i)))
            End If
        Next

        If sbLine.Length > 0 OrElse sbText.Length > 0 Then
            sb.AppendLine(strOffset & ":" & sbLine.ToString & New String(" "c, 48 - sbLine.Length) & " : " & sbText.ToString)
        End If

        Return sb.ToString
    End Function

    Public Sub LogWrite(ByVal abytData() As Byte) Implements IDeviceLog.LogWrite
        DispatchLog(New LogItemDataSent(abytData))
    End Sub

    Public Sub LogReceive(ByVal abytData() As Byte) Implements IDeviceLog.LogReceive
        DispatchLog(New LogItemDataReceived(abytData))
    End Sub

    Public Sub LogReceiveTimeout() Implements IDeviceLog.LogReceiveTimeout
        DispatchLog(New LogItemTimeout)
    End Sub

    Public Sub LogIoctl(ByVal strMessage As String) Implements IDeviceLog.LogIoctl
        DispatchLog(New LogItemIoctl(strMessage))
    End Sub

    Public Sub LogIoctl(ByVal strMessage As String, ByVal abytData() As Byte) Implements IDeviceLog.LogIoctl
        DispatchLog(New LogItemIoctl(strMessage, abytData))
    End Sub

    Public Sub LogDebug(ByVal strMessage As String, ByVal strDetails As String) Implements IDeviceLog.LogDebug
        DispatchLog(New LogItemDebug(strMessage, strDetails))
    End Sub

    Private Class LogDisplayEntry
        Private m_strListText As String
        Private m_strDetailText As String

        Public ReadOnly Property ListText As String
            Get
                Return m_strListText
            End Get
        End Property

        Public ReadOnly Property DetailText As String
            Get
                Return m_strDetailText
            End Get
        End Property

        Public Sub New(ByVal lidsSent As LogItemDataSent)
            Dim strDetail As String

            ' Payloads of 2048 bytes or more skip text decoding and go straight to the truncated
            ' hex dump.
            If lidsSent.Data.Length >= 2048 Then
                strDetail = HexDump(lidsSent.Data)
            ElseIf lidsSent.Data.Length > 0 Then
                ' ASCII decoding turns bytes above 127 into "?".
                strDetail = System.Text.Encoding.ASCII.GetString(lidsSent.Data)
                If strDetail.StartsWith("<") Then
                    strDetail = FormatXml(strDetail)
                ElseIf strDetail.StartsWith("/excella") AndAlso strDetail.Contains("<") Then
                    Dim intPos As Integer = strDetail.IndexOf("<")
                    strDetail = strDetail.Substring(0, intPos) & vbCrLf & FormatXml(strDetail.Substring(intPos))
                ElseIf Not strDetail.StartsWith("/excella") Then
                    strDetail = HexDump(lidsSent.Data)
                End If
            Else
                strDetail = String.Empty
            End If

            m_strListText = "Send (" & lidsSent.Data.Length & " b)"
            m_strDetailText = strDetail
        End Sub

        Public Sub New(ByVal lidrRecv As LogItemDataReceived)
            Dim strDetail As String

            If lidrRecv.Data.Length >= 2048 Then
                strDetail = HexDump(lidrRecv.Data)
            ElseIf lidrRecv.Data.Length > 4 Then
                ' 60 is the ASCII code for "<". Only payloads of 5 to 2047 bytes that start with
                ' it are shown as XML; payloads of 1 to 4 bytes are always hex dumped.
                If lidrRecv.Data(0) = 60 Then
                    strDetail = System.Text.Encoding.ASCII.GetString(lidrRecv.Data)
                    strDetail = FormatXml(strDetail)
                Else
                    strDetail = HexDump(lidrRecv.Data)
                End If
            ElseIf lidrRecv.Data.Length > 0 Then
                strDetail = HexDump(lidrRecv.Data)
            Else
                strDetail = String.Empty
            End If

            m_strListText = "Recv (" & lidrRecv.Data.Length & " b)"
            m_strDetailText = strDetail
        End Sub

        Public Sub New(ByVal litTimeout As LogItemTimeout)
            m_strListText = "Timeout"
            m_strDetailText = String.Empty
        End Sub

        Public Sub New(ByVal liiIoctl As LogItemIoctl)
            m_strListText = "IOCTL (" & liiIoctl.Message & ")"
            ' Data is Nothing when the message-only constructor was used.
            If liiIoctl.Data IsNot Nothing AndAlso liiIoctl.Data.Length > 0 Then
                m_strDetailText = HexDump(liiIoctl.Data)
            Else
                m_strDetailText = String.Empty
            End If
        End Sub

        Public Sub New(ByVal lidDebug As LogItemDebug)
            m_strListText = lidDebug.Message
            ' Debug details are shown exactly as passed in, with no formatting.
            m_strDetailText = lidDebug.Details
        End Sub
    End Class

    ''' <summary>
    ''' Marker base with no members. AddLog's type checks decide how each subclass is displayed.
    ''' </summary>
    Private MustInherit Class LogItemBase
    End Class

    Private Class LogItemDataSent
        Inherits LogItemBase

        ''' <summary>
        ''' Keeps the caller's array reference rather than a copy, and the array is only formatted
        ''' at a later timer tick.
        ''' </summary>
        Private m_abytData As Byte()

        Public ReadOnly Property Data As Byte()
            Get
                Return m_abytData
            End Get
        End Property

        Public Sub New(ByVal abytData As Byte())
            m_abytData = abytData
        End Sub
    End Class

    Private Class LogItemDataReceived
        Inherits LogItemBase

        Private m_abytData As Byte()

        Public ReadOnly Property Data As Byte()
            Get
                Return m_abytData
            End Get
        End Property

        Public Sub New(ByVal abytData As Byte())
            m_abytData = abytData
        End Sub
    End Class

    Private Class LogItemTimeout
        Inherits LogItemBase
    End Class

    Private Class LogItemIoctl
        Inherits LogItemBase

        Private m_strMessage As String
        Private m_abytData As Byte()

        Public ReadOnly Property Message As String
            Get
                Return m_strMessage
            End Get
        End Property

        Public ReadOnly Property Data As Byte()
            Get
                Return m_abytData
            End Get
        End Property

        Public Sub New(ByVal strMessage As String)
            m_strMessage = strMessage
        End Sub

        Public Sub New(ByVal strMessage As String, ByVal abytData As Byte())
            m_strMessage = strMessage
            m_abytData = abytData
        End Sub
    End Class

    Private Class LogItemDebug
        Inherits LogItemBase

        Private m_strMessage As String
        Private m_strDetails As String

        Public ReadOnly Property Message As String
            Get
                Return m_strMessage
            End Get
        End Property

        Public ReadOnly Property Details As String
            Get
                Return m_strDetails
            End Get
        End Property

        Public Sub New(ByVal strMessage As String, ByVal strDetails As String)
            m_strMessage = strMessage
            m_strDetails = strDetails
        End Sub
    End Class

End Class
