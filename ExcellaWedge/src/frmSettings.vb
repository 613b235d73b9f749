<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents nudMsrSplitPanTabs As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMsrSplitPanTabsLabel As System.Windows.Forms.Label
    Friend WithEvents cbAifMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtAifAppointerBranchName As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtAifAppointerBranchID As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtAifUploadFilePrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblAifUploadFilePrefixLabel As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls placed in a TableLayoutPanel are positioned by its cells. Setting Location on a
    ''' child has no effect while it remains in the panel.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gbMissingFields As System.Windows.Forms.GroupBox
    Friend WithEvents cmbMissingFieldsOutputMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblMissingFieldsOutputModeLabel As System.Windows.Forms.Label
    Friend WithEvents lblMissingFieldsPopupLabel As System.Windows.Forms.Label
    Friend WithEvents lblMissingFieldsSavePathLabel As System.Windows.Forms.Label
    Friend WithEvents lblMissingFieldsFileNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblMissingFieldsDateFormatLabel As System.Windows.Forms.Label
    Friend WithEvents lblMissingFieldsPopupMessageLabel As System.Windows.Forms.Label
    Friend WithEvents txtMissingFieldsPopupMessage As System.Windows.Forms.TextBox
    Friend WithEvents lblMissingFieldsTimeFormatLabel As System.Windows.Forms.Label
    Friend WithEvents chkMissingFieldsPopupEnable As System.Windows.Forms.CheckBox
    Friend WithEvents txtMissingFieldsSavePath As System.Windows.Forms.TextBox
    Friend WithEvents txtMissingFieldsFileName As System.Windows.Forms.TextBox
    Friend WithEvents cmbMissingFieldsDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMissingFieldsTimeFormat As System.Windows.Forms.ComboBox
    Friend WithEvents butMissingFieldsSavePathBrowse As System.Windows.Forms.Button
    ''' <summary>
    ''' Loaded from and saved to Settings.ImagePreviewAllowMicrEdit by LoadScanningSettings and
    ''' SaveScanningSettings, so it is stored only when the scanning tab is the one shown at save
    ''' time.
    ''' </summary>
    Friend WithEvents cbImagePreviewAllowEdit As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Ticking or clearing this box runs chkAddChequeNo_CheckedChanged, which blanks lblResult. Its
    ''' value reaches the settings only through SaveChequeImageSettings, after
    ''' ValidateChequeImageSettings passes on the cheque settings tab.
    ''' </summary>
    Friend WithEvents chkAddSerialToFileName As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Stored as Settings.ChequeSaveAddScanNumber. Like the other file-name boxes, it is saved only
    ''' after both format validation and image-setting validation pass.
    ''' </summary>
    Friend WithEvents chkAddScanNumberToFileName As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Saved by SaveScanningSettings, while chkMsrEnableDuplicateDetection is saved only from the
    ''' MSR tab. A single press of the save button therefore never stores both.
    ''' </summary>
    Friend WithEvents cbDuplicateCheckIncludeNonMicrScans As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAifUploadFileNameFormat As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbAifSequenceNumberSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' chkMsrEnableDuplicateDetection and cbDuplicateCheckIncludeNonMicrScans are separate check
    ''' boxes, so either can be set without the other.
    ''' </summary>
    Friend WithEvents chkMsrEnableDuplicateDetection As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' LoadScanningSettings sets SelectedValue from Settings.ScanningImageFormatIDCard, and
    ''' SaveScanningSettings casts SelectedValue back to a String. This setting is kept apart from
    ''' the cheque image format combo.
    ''' </summary>
    Friend WithEvents cbIDCardImageFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkAifAllowNonMicrScans As System.Windows.Forms.CheckBox
    Friend WithEvents cmbNoReadCapture As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' LoadScanningSettings puts the stored action number straight into SelectedIndex for this
    ''' combo and the three after it. A stored value outside the combo's item range makes that
    ''' assignment throw.
    ''' </summary>
    Friend WithEvents cmbScanningActionNoRead As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbScanningActionMissingFields As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmbScanningActionBadRead As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmbScanningActionGoodRead As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label

End Class
