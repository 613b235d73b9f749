''' <summary>
''' Passes each log call on to every registered IDeviceLog, in the order the listeners were added,
''' while holding a lock on the shared list, so registering and logging from different threads never
''' overlap. A listener is registered at most once, and the file and window listeners are built on
''' the first enable and reused after that. Listeners run inside the lock, so a listener that adds
''' or removes listeners during its own log call would change the list while it is being enumerated,
''' and List raises an error for that.
''' </summary>
Public Class DeviceLog
    Private Shared m_dlfFileLog As DeviceLogFile
    Private Shared m_dWindowLog As frmDebug
    Private Shared m_lstLogListeners As New List(Of IDeviceLog)

    ''' <summary>
    ''' Only the first call creates the file log in the temp folder; later calls find it set and do
    ''' nothing.
    ''' </summary>
    Public Shared Sub EnableDeviceLogFile()
        If m_dlfFileLog Is Nothing Then
            m_dlfFileLog = New DeviceLogFile(IO.Path.Combine(IO.Path.GetTempPath, "Excella Driver Logs"))
            DeviceLog.AddListener(m_dlfFileLog)
        End If
    End Sub

    Public Shared Sub EnableDeviceLogWindow()
        If m_dWindowLog Is Nothing Then
            ' The window is shown before it is registered, so it gets no entries until Show has
            ' returned.
            m_dWindowLog = New frmDebug
            m_dWindowLog.Show()
            DeviceLog.AddListener(m_dWindowLog)
        End If
    End Sub

    Public Shared Sub AddListener(ByVal dlListener As IDeviceLog)
        SyncLock m_lstLogListeners
            ' Contains uses the listener's Equals, so adding the same listener a second time is
            ' ignored.
            If Not m_lstLogListeners.Contains(dlListener) Then
                m_lstLogListeners.Add(dlListener)
            End If
        End SyncLock
    End Sub

    Public Shared Sub RemoveListener(ByVal dlListener As IDeviceLog)
        SyncLock m_lstLogListeners
            ' Removing a listener that was never added does nothing.
            If m_lstLogListeners.Contains(dlListener) Then
                m_lstLogListeners.Remove(dlListener)
            End If
        End SyncLock
    End Sub

    Public Shared Sub LogIoctl(ByVal strMessage As String)
        SyncLock m_lstLogListeners
            For Each dl As IDeviceLog In m_lstLogListeners
                dl.LogIoctl(strMessage)
            Next
        End SyncLock
    End Sub

    Public Shared Sub LogIoctl(ByVal strMessage As String, ByVal abytData() As Byte)
        SyncLock m_lstLogListeners
            For Each dl As IDeviceLog In m_lstLogListeners
                dl.LogIoctl(strMessage, abytData)
            Next
        End SyncLock
    End Sub

    Public Shared Sub LogReceive(ByVal abytData() As Byte)
        SyncLock m_lstLogListeners
            For Each dl As IDeviceLog In m_lstLogListeners
                dl.LogReceive(abytData)
            Next
        End SyncLock
    End Sub

    Public Shared Sub LogReceiveTimeout()
        SyncLock m_lstLogListeners
            For Each dl As IDeviceLog In m_lstLogListeners
                dl.LogReceiveTimeout()
            Next
        End SyncLock
    End Sub

    Public Shared Sub LogWrite(ByVal abytData() As Byte)
        SyncLock m_lstLogListeners
            For Each dl As IDeviceLog In m_lstLogListeners
                dl.LogWrite(abytData)
            Next
        End SyncLock
    End Sub

    Public Shared Sub LogDebug(ByVal strMessage As String, ByVal strDetails As String)
        SyncLock m_lstLogListeners
            For Each dl As IDeviceLog In m_lstLogListeners
                dl.LogDebug(strMessage, strDetails)
            Next
        End SyncLock
    End Sub

End Class
