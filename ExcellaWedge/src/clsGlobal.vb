''' <summary>
''' Holds shared state: the predefined-format folder paths, the combined format string and its
''' per-field parts, the four field definitions and the current clsMSR settings.
''' </summary>
Friend Class clsGlobal
    Public Shared g_strPredefinedFormatPath As String = clsSettings.SettingsFolder & "\Predefined Formats"
    Public Shared g_strPredefinedMSRFormatPath As String = clsSettings.SettingsFolder & "\Predefined MSR Formats"
    Public Shared g_strFinalFormat As String = ""
    Public Shared g_strChequeNoFormat As String = ""
    Public Shared g_strBSBFormat As String = ""
    Public Shared g_strAccNoFormat As String = ""
    Public Shared g_strValueFormat As String = ""
    Public Shared g_arrFieldsFormat As New ArrayList(4)
    Public Shared g_objMSR As clsMSR = Nothing
End Class
