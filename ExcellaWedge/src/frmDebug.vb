''' <summary>
''' Shows log messages in the lvLog list view as one row per message, with a local timestamp and UTC
''' offset, the level name and the text. Rows are colored by level and scrolled into view, and the
''' oldest rows are dropped once the list passes its cap.
''' </summary>
Public Class frmDebug

    Public Sub WriteLog(llLevel As Log.LogLevel, astrMessages() As String)
        For Each strMessage As String In astrMessages
            ' The check runs before each add, so the list settles at 10001 rows: at 10001 one row
            ' is removed before adding.
            If lvLog.Items.Count > 10000 Then
                lvLog.Items.RemoveAt(0)
            End If
            Dim lviNewMessages As New ListViewItem({Now.ToString("yyyy/MM/dd HH:mm:ss K"), llLevel.ToString, strMessage})
            ' Levels with no case here keep the list view's default colors.
            Select Case llLevel
                Case Log.LogLevel.Error
                    lviNewMessages.BackColor = Drawing.Color.Red
                    lviNewMessages.ForeColor = Drawing.Color.White
                Case Log.LogLevel.Warning
                    lviNewMessages.BackColor = Drawing.Color.Yellow
                    lviNewMessages.ForeColor = Drawing.Color.Black
                Case Log.LogLevel.Application
                    lviNewMessages.BackColor = Drawing.Color.Green
                    lviNewMessages.ForeColor = Drawing.Color.White
                Case Log.LogLevel.Info
                    lviNewMessages.BackColor = Drawing.Color.Aqua
                    lviNewMessages.ForeColor = Drawing.Color.Black
            End Select
            lvLog.Items.Add(lviNewMessages)
            lviNewMessages.EnsureVisible()
        Next
    End Sub
End Class
