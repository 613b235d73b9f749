''' <summary>
''' The wedge's log: each message goes, as lines, to every listener whose level admits it.
''' </summary>
Public Class Log

    ''' <summary>
    ''' In the order of frmMain's log level combo, which uses the index as the level.
    ''' </summary>
    Public Enum LogLevel
        Off
        [Error]
        Warning
        Application
        Info
        Verbose
    End Enum

    Private Shared ReadOnly m_lstListeners As New List(Of LogListenerBase)

    Public Shared Sub AddListener(ByVal llListener As LogListenerBase)
        SyncLock m_lstListeners
            If Not m_lstListeners.Contains(llListener) Then m_lstListeners.Add(llListener)
        End SyncLock
    End Sub

    Public Shared Sub Write(ByVal llLevel As LogLevel, ByVal strText As String)
        If llLevel = LogLevel.Off Then Return
        Dim astrLines() As String = If(strText, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
        SyncLock m_lstListeners
            For Each llListener As LogListenerBase In m_lstListeners
                If llLevel <= llListener.ListenerLevel Then
                    Try
                        llListener.Write(llLevel, astrLines)
                    Catch ex As Threading.ThreadAbortException
                        Throw
                    Catch
                        ' A listener that fails must not stop the others or the caller.
                    End Try
                End If
            Next
        End SyncLock
    End Sub

    Public Shared Sub WriteException(ByVal strContext As String, ByVal ex As Exception)
        Write(LogLevel.Error, strContext & ": " & ex.ToString)
    End Sub

End Class

Public MustInherit Class LogListenerBase
    Public Property ListenerLevel As Log.LogLevel
    Public MustOverride Sub Write(ByVal llLevel As Log.LogLevel, ByVal astrMessages() As String)
End Class

''' <summary>
''' Shows the log in the main window's status box.
''' </summary>
Public Class clsMainFormLogListener
    Inherits LogListenerBase

    Public Sub New(ByVal llLevel As Log.LogLevel)
        Me.ListenerLevel = llLevel
    End Sub

    Public Overrides Sub Write(ByVal llLevel As Log.LogLevel, ByVal astrMessages() As String)
        Dim frm As frmMain = g_objMain
        If frm Is Nothing Then Return
        For Each strLine As String In astrMessages
            frm.LogStatus(llLevel, strLine)
        Next
    End Sub
End Class

''' <summary>
''' Shows the log in the debug window.
''' </summary>
Public Class clsDebugFormListener
    Inherits LogListenerBase

    Private ReadOnly m_frmDebug As frmDebug

    Public Sub New(ByVal frm As frmDebug, ByVal llLevel As Log.LogLevel)
        m_frmDebug = frm
        Me.ListenerLevel = llLevel
    End Sub

    Public Overrides Sub Write(ByVal llLevel As Log.LogLevel, ByVal astrMessages() As String)
        If m_frmDebug.IsDisposed Then Return
        If m_frmDebug.InvokeRequired Then
            m_frmDebug.BeginInvoke(New Action(Of Log.LogLevel, String())(AddressOf m_frmDebug.WriteLog), llLevel, astrMessages)
        Else
            m_frmDebug.WriteLog(llLevel, astrMessages)
        End If
    End Sub
End Class
