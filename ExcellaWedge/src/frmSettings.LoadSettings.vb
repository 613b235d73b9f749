Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every tab from modGeneral.Settings. frmSettings_Load calls this before it loads the
    ''' format files, which are named in these settings.
    ''' </summary>
    Private Sub LoadSettings()
        LoadConnectionSettings()
        LoadScanningSettings()
        LoadChequeImageSettings()
        LoadChequePrintingSettings()
        chkMsrEnableDuplicateDetection.Checked = Settings.MsrEnableDuplicateDetection
        LoadIDCardSettings()
        LoadTimingSettings()
        LoadOtherSettings()
        LoadAppModeSettings()
        LoadAifSettings()
    End Sub

End Class
