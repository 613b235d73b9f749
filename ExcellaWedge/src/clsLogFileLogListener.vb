Imports System.IO

''' <summary>
''' Writes log messages to a per-day text file in the settings folder, one line per message, each
''' prefixed with its level name. Write chooses the prefix from the level and passes each message
''' line to WriteLine. WriteLine opens the file in append mode, writes one line, then closes it
''' again. It rebuilds the path on every call, so once the date changes, writes go to a new day's
''' file.
''' </summary>
Public Class clsLogFileLogListener
    Inherits LogListenerBase

    ''' <summary>
    ''' This lock is shared by every instance, so two listeners writing to the same daily file
    ''' cannot interleave their lines.
    ''' </summary>
    Private shared m_objSyncObject As New Object

    Public Sub New(ByVal llLevel As Log.LogLevel)
        Me.ListenerLevel = llLevel
    End Sub

    Public Overrides Sub Write(ByVal llLevel As Log.LogLevel, ByVal astrMessages() As String)
        SyncLock m_objSyncObject
            Select Case llLevel
                Case Log.LogLevel.Error
                    For Each strLine As String In astrMessages
                        WriteLine("ERROR", strLine)
                    Next
                Case Log.LogLevel.Warning
                    For Each strLine As String In astrMessages
                        WriteLine("WARNING", strLine)
                    Next
                Case Log.LogLevel.Application
                    For Each strLine As String In astrMessages
                        WriteLine("APPLICATION", strLine)
                    Next
                Case Log.LogLevel.Info
                    For Each strLine As String In astrMessages
                        WriteLine("INFO", strLine)
                    Next
                Case Log.LogLevel.Verbose
                    For Each strLine As String In astrMessages
                        WriteLine("VERBOSE", strLine)
                    Next
                ' Any level not listed above falls through here and writes nothing.
                Case Else
            End Select
        End SyncLock
    End Sub

    Private Sub WriteLine(ByVal strPrefix As String, ByVal strLine As String)
        ' Append mode creates the file if it does not exist and otherwise adds to its end. The
        ' settings folder itself must already exist.
        Using objStream As StreamWriter = New StreamWriter(GetApplicationLogPath, True)
            objStream.WriteLine(strPrefix & ": " & strLine)
        End Using
    End Sub

    Private Function GetApplicationLogPath() As String
        ' In the two single-user modes, one file per day is shared, named "Log_dd-MM-yy.txt". In
        ' all other modes the Windows user name is appended, giving "Log_dd-MM-yy_<user>.txt", so
        ' each user writes to a separate file.
        If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser _
        Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
            Return New FileInfo( _
                Path.Combine(clsSettings.SettingsFolder, "Log_" & Format(Today(), "dd-MM-yy") & ".txt")). _
                FullName
        Else
            Return New FileInfo( _
                Path.Combine(clsSettings.SettingsFolder, _
                    "Log_" & Format(Today(), "dd-MM-yy") & "_" & System.Environment.UserName & ".txt")). _
                FullName
        End If
    End Function

End Class
