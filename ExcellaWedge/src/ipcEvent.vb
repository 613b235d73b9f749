Imports System.Threading
Imports System.Security.AccessControl
Imports System.Security.Principal

''' <summary>
''' A named event that lets another process wake this instance. Triggered is raised on a background
''' thread, so handlers that touch forms must marshal to the UI thread.
''' </summary>
Public Class IPCEvent
    Implements IDisposable

    Private m_ewhWaitHandle As EventWaitHandle
    Private m_tWaitThread As Thread
    Private m_blnDisposed As Boolean
    Private m_mreThreadExit As ManualResetEvent

    Public Event Triggered(ByVal sender As Object, ByVal e As EventArgs)


    Public Sub New(ByVal strListenFor As String)
        Dim blnCreated As Boolean

        'Allow all users to access this event
        Dim objSecurity As New EventWaitHandleSecurity()
        ' Everyone gets full control so that a process running under another account can open the
        ' event and set it; Trigger itself asks only for Modify.
        Dim objIdentity As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
        objSecurity.AddAccessRule(New EventWaitHandleAccessRule(objIdentity, EventWaitHandleRights.FullControl, AccessControlType.Allow))

        ' AutoReset means each Set releases one wait, and several Sets made before the thread
        ' waits again collapse into one Triggered. If an event with this name already exists, that
        ' event is opened instead, blnCreated is False, and its security is left as it was.
        m_ewhWaitHandle = New EventWaitHandle(False, EventResetMode.AutoReset, strListenFor, blnCreated, objSecurity)

        'Start the wait thread
        m_mreThreadExit = New ManualResetEvent(False)
        m_tWaitThread = New Thread(AddressOf WaitThread)
        ' Background, so this thread never keeps the process alive if Dispose is not called.
        m_tWaitThread.IsBackground = True
        m_tWaitThread.Name = "BringToFront Event Thread"
        m_tWaitThread.Start()
    End Sub

    ''' <summary>
    ''' Fails silently when no instance has created the event, so the caller cannot tell whether
    ''' anything was woken.
    ''' </summary>
    Public Shared Sub Trigger(ByVal strTriggerName As String)
        Try
            Using objWaitHandleOpenEx As EventWaitHandle = EventWaitHandle.OpenExisting(strTriggerName, EventWaitHandleRights.Modify)
                objWaitHandleOpenEx.Set()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WaitThread()
        Try

            Do
                ' An exception from a Triggered handler is swallowed and the loop goes back to
                ' waiting.
                Try
                    ' The exit handle comes first because WaitAny returns the lowest signalled
                    ' index, so a pending close wins over a pending trigger.
                    Select Case WaitHandle.WaitAny(New WaitHandle() {m_mreThreadExit, m_ewhWaitHandle})
                        Case 0
                            'We have been asked to close
                            Return

                        Case 1
                            'We have been asked to bring to the front
                            RaiseEvent Triggered(Me, EventArgs.Empty)
                    End Select
                Catch tex As ThreadAbortException
                    'Let the abort through
                    Throw
                Catch ex As Exception
                    'Ignore other exceptions
                End Try

            Loop

        Catch ex As Exception
            'Remain silent
        End Try
    End Sub


    ''' <summary>
    ''' The wait thread is stopped and, once it has ended, both handles are closed; Dispose(False)
    ''' does nothing. A handler still running after the one-second join is left to finish on its
    ''' own, and the handles stay open for its thread.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If m_blnDisposed = False Then
            If disposing Then
                m_mreThreadExit.Set()

                'Give the thread up to a second to close
                If m_tWaitThread.Join(1000) Then
                    m_ewhWaitHandle.Close()
                    m_mreThreadExit.Close()
                End If
            End If
        End If

        m_blnDisposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

End Class
