''' <summary>
''' Cancels closing this form when Windows is shutting down; other close reasons are not cancelled.
''' </summary>
Public Class frmShutdown
    Private Sub frmShutdown_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.WindowsShutDown Then
            e.Cancel = True
        End If
    End Sub
End Class
