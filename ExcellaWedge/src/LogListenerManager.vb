''' <summary>
''' Keeps shared references to the application's log listeners, builds the log-file and main-form
''' listeners from the level values in modGeneral.Settings and registers them with Log. It also
''' exposes each listener's level as a shared property so callers can change filtering at runtime.
''' The file and main-form level properties read and write the listener objects directly, so
''' InitializeLogging must run before they are used.
''' </summary>
Friend Class LogListenerManager

    Private Shared m_llDebugFormListener As clsDebugFormListener
    Private Shared m_llLogFileListener As clsLogFileLogListener
    Private Shared m_llMainFormLogListener As clsMainFormLogListener

    Public Shared Property DebugFormListenerLevel() As Log.LogLevel
        Get
            Return m_llDebugFormListener.ListenerLevel
        End Get
        Set(ByVal Value As Log.LogLevel)
            m_llDebugFormListener.ListenerLevel = Value
        End Set
    End Property

    Public Shared Property LogFileListenerLevel() As Log.LogLevel
        Get
            Return m_llLogFileListener.ListenerLevel
        End Get
        Set(ByVal Value As Log.LogLevel)
            m_llLogFileListener.ListenerLevel = Value
        End Set
    End Property

    Public Shared Property MainFormLogListenerLevel() As Log.LogLevel
        Get
            Return m_llMainFormLogListener.ListenerLevel
        End Get
        Set(ByVal Value As Log.LogLevel)
            m_llMainFormLogListener.ListenerLevel = Value
        End Set
    End Property

    Public Shared Sub InitializeLogging()
        ' modGeneral.Settings must already be assigned here, because both starting levels are read
        ' from it.
        m_llLogFileListener = New clsLogFileLogListener(modGeneral.Settings.LogFileLogLevel)
        Log.AddListener(m_llLogFileListener)

        m_llMainFormLogListener = New clsMainFormLogListener(modGeneral.Settings.LogScreenLogLevel)
        Log.AddListener(m_llMainFormLogListener)

    End Sub

End Class
