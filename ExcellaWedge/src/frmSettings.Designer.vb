Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tcSettings = New System.Windows.Forms.TabControl
        Me.tpConnection = New System.Windows.Forms.TabPage
        Me.gbConnectionType = New System.Windows.Forms.GroupBox
        Me.butLicencesEdit = New System.Windows.Forms.Button
        Me.butConnectionTypeNamedEdit = New System.Windows.Forms.Button
        Me.cmbConnectionTypeNamed = New System.Windows.Forms.ComboBox
        Me.rbConnectionTypeNamed = New System.Windows.Forms.RadioButton
        Me.txtConnectionHost = New System.Windows.Forms.TextBox
        Me.lblConnectionNetworkHost = New System.Windows.Forms.Label
        Me.rbConnectionTypeNetwork = New System.Windows.Forms.RadioButton
        Me.rbConnectionTypeUsb = New System.Windows.Forms.RadioButton
        Me.tpScanning = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbDuplicateCheckIncludeNonMicrScans = New System.Windows.Forms.CheckBox
        Me.gbImagePreview = New System.Windows.Forms.GroupBox
        Me.cbImagePreviewAllowEdit = New System.Windows.Forms.CheckBox
        Me.rbImagePreviewDefaultReject = New System.Windows.Forms.RadioButton
        Me.rbImagePreviewDefaultAccept = New System.Windows.Forms.RadioButton
        Me.cbImagePreviewShowBack = New System.Windows.Forms.CheckBox
        Me.cbImagePreviewCaptureAmount = New System.Windows.Forms.CheckBox
        Me.lblImagePreviewRejectTimeoutUnits = New System.Windows.Forms.Label
        Me.lblImagePreviewRejectTimeoutLabel = New System.Windows.Forms.Label
        Me.nudImagePreviewTimeout = New System.Windows.Forms.NumericUpDown
        Me.chkImagePreviewEnableTimer = New System.Windows.Forms.CheckBox
        Me.cbImagePreviewLocation = New System.Windows.Forms.ComboBox
        Me.lblImagePreviewLocationLabel = New System.Windows.Forms.Label
        Me.chkImagePreviewEnabled = New System.Windows.Forms.CheckBox
        Me.gbImageFormat = New System.Windows.Forms.GroupBox
        Me.cbIDCardImageFormat = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.cbImageResolution = New System.Windows.Forms.ComboBox
        Me.lblImageResolutionLabel = New System.Windows.Forms.Label
        Me.cbChequeImageFormat = New System.Windows.Forms.ComboBox
        Me.lblImageFormatLabel = New System.Windows.Forms.Label
        Me.tpChequeSettings = New System.Windows.Forms.TabPage
        Me.btnUpValue = New System.Windows.Forms.Button
        Me.txtValueFormat = New System.Windows.Forms.TextBox
        Me.chkValueEdit = New System.Windows.Forms.CheckBox
        Me.lblValueFormat = New System.Windows.Forms.Label
        Me.btnDownValue = New System.Windows.Forms.Button
        Me.grpValuePreSuf = New System.Windows.Forms.GroupBox
        Me.radPrefixValue = New System.Windows.Forms.RadioButton
        Me.radSuffixValue = New System.Windows.Forms.RadioButton
        Me.grpImage = New System.Windows.Forms.GroupBox
        Me.chkAddScanNumberToFileName = New System.Windows.Forms.CheckBox
        Me.chkAddSerialToFileName = New System.Windows.Forms.CheckBox
        Me.txtBackImageSuffix = New System.Windows.Forms.TextBox
        Me.lblBackImageSuffix = New System.Windows.Forms.Label
        Me.txtFrontImageSuffix = New System.Windows.Forms.TextBox
        Me.lblFrontImageSuffix = New System.Windows.Forms.Label
        Me.chkAddTimeToFileName = New System.Windows.Forms.CheckBox
        Me.chkAddDateToFileName = New System.Windows.Forms.CheckBox
        Me.chkAddAccNo = New System.Windows.Forms.CheckBox
        Me.chkAddBsbNo = New System.Windows.Forms.CheckBox
        Me.chkAddChequeNo = New System.Windows.Forms.CheckBox
        Me.txtImageFileName = New System.Windows.Forms.TextBox
        Me.lblImageFileName = New System.Windows.Forms.Label
        Me.btnImagePath = New System.Windows.Forms.Button
        Me.txtImagePath = New System.Windows.Forms.TextBox
        Me.lblImagePath = New System.Windows.Forms.Label
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.grpFinalPreSuf = New System.Windows.Forms.GroupBox
        Me.radPrefixFinal = New System.Windows.Forms.RadioButton
        Me.radSuffixFinal = New System.Windows.Forms.RadioButton
        Me.grpAsciiTable = New System.Windows.Forms.GroupBox
        Me.btnExtendedAscii = New System.Windows.Forms.Button
        Me.btnAscii = New System.Windows.Forms.Button
        Me.grpBuiltInSetting = New System.Windows.Forms.GroupBox
        Me.btnRemoveETX = New System.Windows.Forms.Button
        Me.btnAddETX = New System.Windows.Forms.Button
        Me.btnRemoveSTX = New System.Windows.Forms.Button
        Me.btnAddSTX = New System.Windows.Forms.Button
        Me.btnRemoveSpace = New System.Windows.Forms.Button
        Me.btnAddSpace = New System.Windows.Forms.Button
        Me.btnRemoveCRLF = New System.Windows.Forms.Button
        Me.btnAddCRLF = New System.Windows.Forms.Button
        Me.btnRemoveCR = New System.Windows.Forms.Button
        Me.btnAddCR = New System.Windows.Forms.Button
        Me.btnRemoveTAB = New System.Windows.Forms.Button
        Me.btnAddTAB = New System.Windows.Forms.Button
        Me.txtChequeNoFormat = New System.Windows.Forms.TextBox
        Me.chkChequeNoEdit = New System.Windows.Forms.CheckBox
        Me.grpFieldSelection = New System.Windows.Forms.GroupBox
        Me.chkValue = New System.Windows.Forms.CheckBox
        Me.chkCheqNo = New System.Windows.Forms.CheckBox
        Me.chkAccNo = New System.Windows.Forms.CheckBox
        Me.chkBSB = New System.Windows.Forms.CheckBox
        Me.grpDelimeter = New System.Windows.Forms.GroupBox
        Me.btnRemoveDelimeter = New System.Windows.Forms.Button
        Me.txtDelimeter = New System.Windows.Forms.TextBox
        Me.btnAddDelimeter = New System.Windows.Forms.Button
        Me.btnUpAccNo = New System.Windows.Forms.Button
        Me.grpPredefinedFormat = New System.Windows.Forms.GroupBox
        Me.btnAddChequeCustomDesign = New System.Windows.Forms.Button
        Me.cboPredefinedFormats = New System.Windows.Forms.ComboBox
        Me.txtAccountNoFormat = New System.Windows.Forms.TextBox
        Me.chkAccNoEdit = New System.Windows.Forms.CheckBox
        Me.lblAccNoFormat = New System.Windows.Forms.Label
        Me.btnDownAccNo = New System.Windows.Forms.Button
        Me.grpAccNoPreSuf = New System.Windows.Forms.GroupBox
        Me.radPrefixAccNo = New System.Windows.Forms.RadioButton
        Me.radSuffixAccNo = New System.Windows.Forms.RadioButton
        Me.lblFormatOutput = New System.Windows.Forms.Label
        Me.grpBSBPreSuf = New System.Windows.Forms.GroupBox
        Me.radPrefixBSB = New System.Windows.Forms.RadioButton
        Me.radSuffixBSB = New System.Windows.Forms.RadioButton
        Me.btnUpBSB = New System.Windows.Forms.Button
        Me.btnDownBSB = New System.Windows.Forms.Button
        Me.grpCheqNoPreSuf = New System.Windows.Forms.GroupBox
        Me.radPrefixChqNo = New System.Windows.Forms.RadioButton
        Me.radSuffixChqNo = New System.Windows.Forms.RadioButton
        Me.btnUpChqNo = New System.Windows.Forms.Button
        Me.btnDownChqNo = New System.Windows.Forms.Button
        Me.txtBSBFormat = New System.Windows.Forms.TextBox
        Me.chkBSBEdit = New System.Windows.Forms.CheckBox
        Me.lblChequeNoFormat = New System.Windows.Forms.Label
        Me.lblBSB = New System.Windows.Forms.Label
        Me.grpFieldSettings = New System.Windows.Forms.GroupBox
        Me.cmbTruncateDir = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSplitChar = New System.Windows.Forms.Label
        Me.chkSplit = New System.Windows.Forms.CheckBox
        Me.txtFormatsBetweenSplits = New System.Windows.Forms.TextBox
        Me.lblFormatsBetweenSplits = New System.Windows.Forms.Label
        Me.txtSplitChar = New System.Windows.Forms.TextBox
        Me.txtNewChar = New System.Windows.Forms.TextBox
        Me.lblNewChar = New System.Windows.Forms.Label
        Me.txtOldChar = New System.Windows.Forms.TextBox
        Me.lblOldChar = New System.Windows.Forms.Label
        Me.chkReplace = New System.Windows.Forms.CheckBox
        Me.chkRemoveChar = New System.Windows.Forms.CheckBox
        Me.grpFillDirection = New System.Windows.Forms.GroupBox
        Me.radFillLeft = New System.Windows.Forms.RadioButton
        Me.radFillRight = New System.Windows.Forms.RadioButton
        Me.radFillBoth = New System.Windows.Forms.RadioButton
        Me.chkRemoveLeadingZero = New System.Windows.Forms.CheckBox
        Me.chkRemoveSpace = New System.Windows.Forms.CheckBox
        Me.chkRemoveDash = New System.Windows.Forms.CheckBox
        Me.txtFillChar = New System.Windows.Forms.TextBox
        Me.lblFillChar = New System.Windows.Forms.Label
        Me.txtFillLength = New System.Windows.Forms.TextBox
        Me.lblFillLength = New System.Windows.Forms.Label
        Me.chkFill = New System.Windows.Forms.CheckBox
        Me.txtMaxLength = New System.Windows.Forms.TextBox
        Me.lblMaxLength = New System.Windows.Forms.Label
        Me.tpChequePrinting = New System.Windows.Forms.TabPage
        Me.gbChequePrintingVariables = New System.Windows.Forms.GroupBox
        Me.lblChequePrintingFormatRefLabel = New System.Windows.Forms.Label
        Me.lblChequePrintingFormatRef2 = New System.Windows.Forms.Label
        Me.lblChequePrintingFormatRef1 = New System.Windows.Forms.Label
        Me.cmbChequePrintingTimeFormat = New System.Windows.Forms.ComboBox
        Me.lblChequePrintingTimeFormatLabel = New System.Windows.Forms.Label
        Me.cmbChequePrintingDateFormat = New System.Windows.Forms.ComboBox
        Me.lblChequePrintingDateFormatLabel = New System.Windows.Forms.Label
        Me.lblVariables = New System.Windows.Forms.Label
        Me.lblChequePrintingVariableListLabel = New System.Windows.Forms.Label
        Me.gbChequePrintingBack = New System.Windows.Forms.GroupBox
        Me.cmbChequePrintingBackFont = New System.Windows.Forms.ComboBox
        Me.lblChequePrintingBackFontLabel = New System.Windows.Forms.Label
        Me.txtChequePrintingBackText = New System.Windows.Forms.TextBox
        Me.lblChequePrintingBackTextLabel = New System.Windows.Forms.Label
        Me.chkChequePrintingBackImage = New System.Windows.Forms.CheckBox
        Me.chkChequePrintingBackCheque = New System.Windows.Forms.CheckBox
        Me.gbChequePrintingFront = New System.Windows.Forms.GroupBox
        Me.cmbChequePrintingFrontFont = New System.Windows.Forms.ComboBox
        Me.lblChequePrintingFrontFontLabel = New System.Windows.Forms.Label
        Me.txtChequePrintingFrontText = New System.Windows.Forms.TextBox
        Me.lblChequePrintingFrontTextLabel = New System.Windows.Forms.Label
        Me.chkChequePrintingFrontImage = New System.Windows.Forms.CheckBox
        Me.chkChequePrintingFrontCheque = New System.Windows.Forms.CheckBox
        Me.tpMsrSettings = New System.Windows.Forms.TabPage
        Me.grpPredefinedMSRFormat = New System.Windows.Forms.GroupBox
        Me.btnAddMSRCustomDesign = New System.Windows.Forms.Button
        Me.cboPredefinedMSRFormats = New System.Windows.Forms.ComboBox
        Me.gprMSRFormat = New System.Windows.Forms.GroupBox
        Me.chkMsrEnableDuplicateDetection = New System.Windows.Forms.CheckBox
        Me.nudMsrSplitPanTabs = New System.Windows.Forms.NumericUpDown
        Me.lblMsrSplitPanTabsLabel = New System.Windows.Forms.Label
        Me.chkMsrSplitPan = New System.Windows.Forms.CheckBox
        Me.nudMsrTrimEnd = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.nudMsrTrimStart = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkMsgSingle = New System.Windows.Forms.CheckBox
        Me.chkETX = New System.Windows.Forms.CheckBox
        Me.chkSTX = New System.Windows.Forms.CheckBox
        Me.chkReadCardOnly = New System.Windows.Forms.CheckBox
        Me.chkRemoveBin = New System.Windows.Forms.CheckBox
        Me.chkRemoveEndSen = New System.Windows.Forms.CheckBox
        Me.chkRemoveLeadingSen = New System.Windows.Forms.CheckBox
        Me.chkCR = New System.Windows.Forms.CheckBox
        Me.grpMSRFieldSelection = New System.Windows.Forms.GroupBox
        Me.chkTrack3 = New System.Windows.Forms.CheckBox
        Me.chkTrack2 = New System.Windows.Forms.CheckBox
        Me.chkTrack1 = New System.Windows.Forms.CheckBox
        Me.tpIDCard = New System.Windows.Forms.TabPage
        Me.gbIDCardFileSettings = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.butIDCardSavePathBrowse = New System.Windows.Forms.Button
        Me.lblIDCardFormatRefLabel = New System.Windows.Forms.Label
        Me.lblIDCardFormatRef2 = New System.Windows.Forms.Label
        Me.lblIDCardFormatRef1 = New System.Windows.Forms.Label
        Me.cmbIDCardTimeFormat = New System.Windows.Forms.ComboBox
        Me.lblIDCardTimeFormat = New System.Windows.Forms.Label
        Me.cmbIDCardDateFormat = New System.Windows.Forms.ComboBox
        Me.lblIDCardDateFormatLabel = New System.Windows.Forms.Label
        Me.txtIDCardSavePath = New System.Windows.Forms.TextBox
        Me.txtIDCardFileName = New System.Windows.Forms.TextBox
        Me.lblIDCardFileNameLabel = New System.Windows.Forms.Label
        Me.lblIDCardSavePathLabel = New System.Windows.Forms.Label
        Me.lblIDCardVariables = New System.Windows.Forms.Label
        Me.tpTimingSettings = New System.Windows.Forms.TabPage
        Me.gbCharacterDelay = New System.Windows.Forms.GroupBox
        Me.nudCharacterDelay = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.gbTimeout = New System.Windows.Forms.GroupBox
        Me.nudTimeout = New System.Windows.Forms.NumericUpDown
        Me.lblTimeoutMsLabel = New System.Windows.Forms.Label
        Me.lblTimeoutLabel = New System.Windows.Forms.Label
        Me.tpOther = New System.Windows.Forms.TabPage
        Me.gbMissingFields = New System.Windows.Forms.GroupBox
        Me.cmbMissingFieldsOutputMode = New System.Windows.Forms.ComboBox
        Me.lblMissingFieldsOutputModeLabel = New System.Windows.Forms.Label
        Me.lblMissingFieldsPopupLabel = New System.Windows.Forms.Label
        Me.lblMissingFieldsSavePathLabel = New System.Windows.Forms.Label
        Me.lblMissingFieldsFileNameLabel = New System.Windows.Forms.Label
        Me.lblMissingFieldsDateFormatLabel = New System.Windows.Forms.Label
        Me.lblMissingFieldsPopupMessageLabel = New System.Windows.Forms.Label
        Me.txtMissingFieldsPopupMessage = New System.Windows.Forms.TextBox
        Me.lblMissingFieldsTimeFormatLabel = New System.Windows.Forms.Label
        Me.chkMissingFieldsPopupEnable = New System.Windows.Forms.CheckBox
        Me.txtMissingFieldsSavePath = New System.Windows.Forms.TextBox
        Me.txtMissingFieldsFileName = New System.Windows.Forms.TextBox
        Me.cmbMissingFieldsDateFormat = New System.Windows.Forms.ComboBox
        Me.cmbMissingFieldsTimeFormat = New System.Windows.Forms.ComboBox
        Me.butMissingFieldsSavePathBrowse = New System.Windows.Forms.Button
        Me.gbNoRead = New System.Windows.Forms.GroupBox
        Me.cmbNoReadCapture = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.cmbNoReadOutputMode = New System.Windows.Forms.ComboBox
        Me.lblNoReadOutputModeLabel = New System.Windows.Forms.Label
        Me.lblNoReadPopupLabel = New System.Windows.Forms.Label
        Me.lblNoReadSavePathLabel = New System.Windows.Forms.Label
        Me.lblNoReadFileNameLabel = New System.Windows.Forms.Label
        Me.lblNoReadDateFormatLabel = New System.Windows.Forms.Label
        Me.lblNoReadPopupMessageLabel = New System.Windows.Forms.Label
        Me.txtNoReadPopupMessage = New System.Windows.Forms.TextBox
        Me.lblNoReadTimeFormatLabel = New System.Windows.Forms.Label
        Me.chkNoReadPopupEnable = New System.Windows.Forms.CheckBox
        Me.txtNoReadSavePath = New System.Windows.Forms.TextBox
        Me.txtNoReadFileName = New System.Windows.Forms.TextBox
        Me.cmbNoReadDateFormat = New System.Windows.Forms.ComboBox
        Me.cmbNoReadTimeFormat = New System.Windows.Forms.ComboBox
        Me.butNoReadSavePathBrowse = New System.Windows.Forms.Button
        Me.gbFileNameVariablesList = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.gbTimeDateFormatReference = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.gbBadRead = New System.Windows.Forms.GroupBox
        Me.cmbBadReadOutputMode = New System.Windows.Forms.ComboBox
        Me.lblBadReadOutputModeLabel = New System.Windows.Forms.Label
        Me.lblBadReadPopupLabel = New System.Windows.Forms.Label
        Me.lblBadReadSavePathLabel = New System.Windows.Forms.Label
        Me.lblBadReadFileNameLabel = New System.Windows.Forms.Label
        Me.lblBadReadDateFormatLabel = New System.Windows.Forms.Label
        Me.lblBadReadPopupMessageLabel = New System.Windows.Forms.Label
        Me.txtBadReadPopupMessage = New System.Windows.Forms.TextBox
        Me.lblBadReadTimeFormatLabel = New System.Windows.Forms.Label
        Me.chkBadReadPopupEnable = New System.Windows.Forms.CheckBox
        Me.txtBadReadSavePath = New System.Windows.Forms.TextBox
        Me.txtBadReadFileName = New System.Windows.Forms.TextBox
        Me.cmbBadReadDateFormat = New System.Windows.Forms.ComboBox
        Me.cmbBadReadTimeFormat = New System.Windows.Forms.ComboBox
        Me.butBadReadSavePathBrowse = New System.Windows.Forms.Button
        Me.tpSecuritySettings = New System.Windows.Forms.TabPage
        Me.gbPassword = New System.Windows.Forms.GroupBox
        Me.txtConfirmPass = New System.Windows.Forms.TextBox
        Me.txtNewPass = New System.Windows.Forms.TextBox
        Me.txtOldPass = New System.Windows.Forms.TextBox
        Me.lblConfirmPass = New System.Windows.Forms.Label
        Me.lblNewPass = New System.Windows.Forms.Label
        Me.lblOldPass = New System.Windows.Forms.Label
        Me.tpAppModeSettings = New System.Windows.Forms.TabPage
        Me.gbAppMode = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.rbAppModeDesktopSilent = New System.Windows.Forms.RadioButton
        Me.txtAppModeMultiServerSettingsPath = New System.Windows.Forms.TextBox
        Me.lblAppModeMultiServerSettingsPathLabel = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblAppModeMultiServerDescriptionLabel = New System.Windows.Forms.Label
        Me.lblAppModeSingleServerDescriptionLabel = New System.Windows.Forms.Label
        Me.lblAppModeDesktopDescriptionLabel = New System.Windows.Forms.Label
        Me.rbAppModeMultiServer = New System.Windows.Forms.RadioButton
        Me.rbAppModeSingleServer = New System.Windows.Forms.RadioButton
        Me.rbAppModeDesktop = New System.Windows.Forms.RadioButton
        Me.tpAifSettings = New System.Windows.Forms.TabPage
        Me.chkAifAllowNonMicrScans = New System.Windows.Forms.CheckBox
        Me.cmbAifSequenceNumberSource = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtAifUploadFileNameFormat = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtAifUploadFilePrefix = New System.Windows.Forms.TextBox
        Me.lblAifUploadFilePrefixLabel = New System.Windows.Forms.Label
        Me.txtAifAppointerBranchName = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbAifMode = New System.Windows.Forms.ComboBox
        Me.txtAifAppointerBranchID = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.butAifUploadFolderPathBrowse = New System.Windows.Forms.Button
        Me.txtAifUploadFolderPath = New System.Windows.Forms.TextBox
        Me.lblAifUploadFolderPathLabel = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.fbdBrowse = New System.Windows.Forms.FolderBrowserDialog
        Me.lblResult = New System.Windows.Forms.Label
        Me.UltraCheckEditor1 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor2 = New System.Windows.Forms.CheckBox
        Me.RichTextBox1 = New System.Windows.Forms.TextBox
        Me.UltraLabel1 = New System.Windows.Forms.Label
        Me.UltraButton1 = New System.Windows.Forms.Button
        Me.RichTextBox2 = New System.Windows.Forms.TextBox
        Me.UltraLabel3 = New System.Windows.Forms.Label
        Me.UltraGroupBox4 = New System.Windows.Forms.GroupBox
        Me.UltraCheckEditor3 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor4 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor5 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor6 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor7 = New System.Windows.Forms.CheckBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.UltraLabel15 = New System.Windows.Forms.Label
        Me.RichTextBox3 = New System.Windows.Forms.TextBox
        Me.UltraLabel16 = New System.Windows.Forms.Label
        Me.UltraButton2 = New System.Windows.Forms.Button
        Me.RichTextBox4 = New System.Windows.Forms.TextBox
        Me.UltraLabel17 = New System.Windows.Forms.Label
        Me.RichTextBox5 = New System.Windows.Forms.TextBox
        Me.UltraGroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.UltraGroupBox6 = New System.Windows.Forms.GroupBox
        Me.UltraButton3 = New System.Windows.Forms.Button
        Me.UltraButton4 = New System.Windows.Forms.Button
        Me.UltraGroupBox7 = New System.Windows.Forms.GroupBox
        Me.UltraButton5 = New System.Windows.Forms.Button
        Me.UltraButton6 = New System.Windows.Forms.Button
        Me.UltraButton7 = New System.Windows.Forms.Button
        Me.UltraButton8 = New System.Windows.Forms.Button
        Me.UltraButton9 = New System.Windows.Forms.Button
        Me.UltraButton10 = New System.Windows.Forms.Button
        Me.UltraButton11 = New System.Windows.Forms.Button
        Me.UltraButton12 = New System.Windows.Forms.Button
        Me.UltraButton13 = New System.Windows.Forms.Button
        Me.UltraButton14 = New System.Windows.Forms.Button
        Me.UltraButton15 = New System.Windows.Forms.Button
        Me.UltraButton16 = New System.Windows.Forms.Button
        Me.RichTextBox6 = New System.Windows.Forms.TextBox
        Me.UltraCheckEditor8 = New System.Windows.Forms.CheckBox
        Me.UltraGroupBox8 = New System.Windows.Forms.GroupBox
        Me.UltraCheckEditor9 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor10 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor11 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor12 = New System.Windows.Forms.CheckBox
        Me.UltraGroupBox9 = New System.Windows.Forms.GroupBox
        Me.UltraButton17 = New System.Windows.Forms.Button
        Me.UltraTextEditor1 = New System.Windows.Forms.TextBox
        Me.UltraButton18 = New System.Windows.Forms.Button
        Me.UltraButton19 = New System.Windows.Forms.Button
        Me.UltraGroupBox10 = New System.Windows.Forms.GroupBox
        Me.UltraButton20 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.RichTextBox7 = New System.Windows.Forms.TextBox
        Me.UltraCheckEditor13 = New System.Windows.Forms.CheckBox
        Me.UltraLabel18 = New System.Windows.Forms.Label
        Me.UltraButton21 = New System.Windows.Forms.Button
        Me.UltraGroupBox11 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.UltraLabel19 = New System.Windows.Forms.Label
        Me.UltraGroupBox12 = New System.Windows.Forms.GroupBox
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.UltraButton22 = New System.Windows.Forms.Button
        Me.UltraButton23 = New System.Windows.Forms.Button
        Me.UltraGroupBox13 = New System.Windows.Forms.GroupBox
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.UltraButton24 = New System.Windows.Forms.Button
        Me.UltraButton25 = New System.Windows.Forms.Button
        Me.RichTextBox8 = New System.Windows.Forms.TextBox
        Me.UltraCheckEditor14 = New System.Windows.Forms.CheckBox
        Me.UltraLabel20 = New System.Windows.Forms.Label
        Me.UltraLabel21 = New System.Windows.Forms.Label
        Me.UltraGroupBox14 = New System.Windows.Forms.GroupBox
        Me.UltraTextEditor2 = New System.Windows.Forms.TextBox
        Me.UltraLabel22 = New System.Windows.Forms.Label
        Me.UltraTextEditor3 = New System.Windows.Forms.TextBox
        Me.UltraTextEditor4 = New System.Windows.Forms.TextBox
        Me.UltraLabel23 = New System.Windows.Forms.Label
        Me.UltraLabel24 = New System.Windows.Forms.Label
        Me.UltraCheckEditor15 = New System.Windows.Forms.CheckBox
        Me.UltraTextEditor5 = New System.Windows.Forms.TextBox
        Me.UltraLabel25 = New System.Windows.Forms.Label
        Me.UltraCheckEditor16 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor17 = New System.Windows.Forms.CheckBox
        Me.UltraGroupBox15 = New System.Windows.Forms.GroupBox
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.UltraCheckEditor18 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor19 = New System.Windows.Forms.CheckBox
        Me.UltraCheckEditor20 = New System.Windows.Forms.CheckBox
        Me.UltraTextEditor6 = New System.Windows.Forms.TextBox
        Me.UltraLabel26 = New System.Windows.Forms.Label
        Me.UltraTextEditor7 = New System.Windows.Forms.TextBox
        Me.UltraLabel27 = New System.Windows.Forms.Label
        Me.UltraCheckEditor21 = New System.Windows.Forms.CheckBox
        Me.UltraTextEditor8 = New System.Windows.Forms.TextBox
        Me.UltraLabel28 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmbScanningActionNoRead = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.cmbScanningActionGoodRead = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.cmbScanningActionBadRead = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.cmbScanningActionMissingFields = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.tcSettings.SuspendLayout()
        Me.tpConnection.SuspendLayout()
        Me.gbConnectionType.SuspendLayout()
        Me.tpScanning.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbImagePreview.SuspendLayout()
        CType(Me.nudImagePreviewTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbImageFormat.SuspendLayout()
        Me.tpChequeSettings.SuspendLayout()
        Me.grpValuePreSuf.SuspendLayout()
        Me.grpImage.SuspendLayout()
        Me.grpFinalPreSuf.SuspendLayout()
        Me.grpAsciiTable.SuspendLayout()
        Me.grpBuiltInSetting.SuspendLayout()
        Me.grpFieldSelection.SuspendLayout()
        Me.grpDelimeter.SuspendLayout()
        Me.grpPredefinedFormat.SuspendLayout()
        Me.grpAccNoPreSuf.SuspendLayout()
        Me.grpBSBPreSuf.SuspendLayout()
        Me.grpCheqNoPreSuf.SuspendLayout()
        Me.grpFieldSettings.SuspendLayout()
        Me.grpFillDirection.SuspendLayout()
        Me.tpChequePrinting.SuspendLayout()
        Me.gbChequePrintingVariables.SuspendLayout()
        Me.gbChequePrintingBack.SuspendLayout()
        Me.gbChequePrintingFront.SuspendLayout()
        Me.tpMsrSettings.SuspendLayout()
        Me.grpPredefinedMSRFormat.SuspendLayout()
        Me.gprMSRFormat.SuspendLayout()
        CType(Me.nudMsrSplitPanTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMsrTrimEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMsrTrimStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMSRFieldSelection.SuspendLayout()
        Me.tpIDCard.SuspendLayout()
        Me.gbIDCardFileSettings.SuspendLayout()
        Me.tpTimingSettings.SuspendLayout()
        Me.gbCharacterDelay.SuspendLayout()
        CType(Me.nudCharacterDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTimeout.SuspendLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOther.SuspendLayout()
        Me.gbMissingFields.SuspendLayout()
        Me.gbNoRead.SuspendLayout()
        Me.gbFileNameVariablesList.SuspendLayout()
        Me.gbTimeDateFormatReference.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbBadRead.SuspendLayout()
        Me.tpSecuritySettings.SuspendLayout()
        Me.gbPassword.SuspendLayout()
        Me.tpAppModeSettings.SuspendLayout()
        Me.gbAppMode.SuspendLayout()
        Me.tpAifSettings.SuspendLayout()
        Me.UltraGroupBox4.SuspendLayout()
        Me.UltraGroupBox5.SuspendLayout()
        Me.UltraGroupBox6.SuspendLayout()
        Me.UltraGroupBox7.SuspendLayout()
        Me.UltraGroupBox8.SuspendLayout()
        Me.UltraGroupBox9.SuspendLayout()
        Me.UltraGroupBox10.SuspendLayout()
        Me.UltraGroupBox11.SuspendLayout()
        Me.UltraGroupBox12.SuspendLayout()
        Me.UltraGroupBox13.SuspendLayout()
        Me.UltraGroupBox14.SuspendLayout()
        Me.UltraGroupBox15.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcSettings
        '
        Me.tcSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcSettings.Controls.Add(Me.tpConnection)
        Me.tcSettings.Controls.Add(Me.tpScanning)
        Me.tcSettings.Controls.Add(Me.tpChequeSettings)
        Me.tcSettings.Controls.Add(Me.tpChequePrinting)
        Me.tcSettings.Controls.Add(Me.tpMsrSettings)
        Me.tcSettings.Controls.Add(Me.tpIDCard)
        Me.tcSettings.Controls.Add(Me.tpTimingSettings)
        Me.tcSettings.Controls.Add(Me.tpOther)
        Me.tcSettings.Controls.Add(Me.tpSecuritySettings)
        Me.tcSettings.Controls.Add(Me.tpAppModeSettings)
        Me.tcSettings.Controls.Add(Me.tpAifSettings)
        Me.tcSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcSettings.Location = New System.Drawing.Point(3, 0)
        Me.tcSettings.Name = "tcSettings"
        Me.tcSettings.SelectedIndex = 0
        Me.tcSettings.Size = New System.Drawing.Size(980, 626)
        Me.tcSettings.TabIndex = 0
        '
        'tpConnection
        '
        Me.tpConnection.BackColor = System.Drawing.Color.White
        Me.tpConnection.Controls.Add(Me.gbConnectionType)
        Me.tpConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpConnection.Location = New System.Drawing.Point(4, 25)
        Me.tpConnection.Name = "tpConnection"
        Me.tpConnection.Padding = New System.Windows.Forms.Padding(3)
        Me.tpConnection.Size = New System.Drawing.Size(972, 632)
        Me.tpConnection.TabIndex = 6
        Me.tpConnection.Text = "Connection"
        Me.tpConnection.UseVisualStyleBackColor = True
        '
        'gbConnectionType
        '
        Me.gbConnectionType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbConnectionType.Controls.Add(Me.butLicencesEdit)
        Me.gbConnectionType.Controls.Add(Me.butConnectionTypeNamedEdit)
        Me.gbConnectionType.Controls.Add(Me.cmbConnectionTypeNamed)
        Me.gbConnectionType.Controls.Add(Me.rbConnectionTypeNamed)
        Me.gbConnectionType.Controls.Add(Me.txtConnectionHost)
        Me.gbConnectionType.Controls.Add(Me.lblConnectionNetworkHost)
        Me.gbConnectionType.Controls.Add(Me.rbConnectionTypeNetwork)
        Me.gbConnectionType.Controls.Add(Me.rbConnectionTypeUsb)
        Me.gbConnectionType.Location = New System.Drawing.Point(6, 6)
        Me.gbConnectionType.Name = "gbConnectionType"
        Me.gbConnectionType.Size = New System.Drawing.Size(960, 171)
        Me.gbConnectionType.TabIndex = 0
        Me.gbConnectionType.TabStop = False
        Me.gbConnectionType.Text = "Connection Type"
        '
        'butLicencesEdit
        '
        Me.butLicencesEdit.Location = New System.Drawing.Point(33, 142)
        Me.butLicencesEdit.Name = "butLicencesEdit"
        Me.butLicencesEdit.Size = New System.Drawing.Size(129, 23)
        Me.butLicencesEdit.TabIndex = 0
        Me.butLicencesEdit.Text = "Edit licences..."
        Me.butLicencesEdit.UseVisualStyleBackColor = True
        '
        'butConnectionTypeNamedEdit
        '
        Me.butConnectionTypeNamedEdit.Location = New System.Drawing.Point(362, 107)
        Me.butConnectionTypeNamedEdit.Name = "butConnectionTypeNamedEdit"
        Me.butConnectionTypeNamedEdit.Size = New System.Drawing.Size(75, 23)
        Me.butConnectionTypeNamedEdit.TabIndex = 7
        Me.butConnectionTypeNamedEdit.Text = "Edit..."
        Me.butConnectionTypeNamedEdit.UseVisualStyleBackColor = True
        '
        'cmbConnectionTypeNamed
        '
        Me.cmbConnectionTypeNamed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConnectionTypeNamed.FormattingEnabled = True
        Me.cmbConnectionTypeNamed.Location = New System.Drawing.Point(104, 109)
        Me.cmbConnectionTypeNamed.Name = "cmbConnectionTypeNamed"
        Me.cmbConnectionTypeNamed.Size = New System.Drawing.Size(252, 21)
        Me.cmbConnectionTypeNamed.TabIndex = 6
        '
        'rbConnectionTypeNamed
        '
        Me.rbConnectionTypeNamed.AutoSize = True
        Me.rbConnectionTypeNamed.Location = New System.Drawing.Point(33, 86)
        Me.rbConnectionTypeNamed.Name = "rbConnectionTypeNamed"
        Me.rbConnectionTypeNamed.Size = New System.Drawing.Size(102, 17)
        Me.rbConnectionTypeNamed.TabIndex = 5
        Me.rbConnectionTypeNamed.Text = "Named Network"
        Me.rbConnectionTypeNamed.UseVisualStyleBackColor = True
        '
        'txtConnectionHost
        '
        Me.txtConnectionHost.Enabled = False
        Me.txtConnectionHost.Location = New System.Drawing.Point(104, 60)
        Me.txtConnectionHost.Name = "txtConnectionHost"
        Me.txtConnectionHost.ReadOnly = True
        Me.txtConnectionHost.Size = New System.Drawing.Size(252, 20)
        Me.txtConnectionHost.TabIndex = 4
        '
        'lblConnectionNetworkHost
        '
        Me.lblConnectionNetworkHost.AutoSize = True
        Me.lblConnectionNetworkHost.Location = New System.Drawing.Point(51, 63)
        Me.lblConnectionNetworkHost.Name = "lblConnectionNetworkHost"
        Me.lblConnectionNetworkHost.Size = New System.Drawing.Size(47, 13)
        Me.lblConnectionNetworkHost.TabIndex = 3
        Me.lblConnectionNetworkHost.Text = "Host/IP:"
        '
        'rbConnectionTypeNetwork
        '
        Me.rbConnectionTypeNetwork.AutoSize = True
        Me.rbConnectionTypeNetwork.Location = New System.Drawing.Point(33, 42)
        Me.rbConnectionTypeNetwork.Name = "rbConnectionTypeNetwork"
        Me.rbConnectionTypeNetwork.Size = New System.Drawing.Size(65, 17)
        Me.rbConnectionTypeNetwork.TabIndex = 2
        Me.rbConnectionTypeNetwork.Text = "Network"
        Me.rbConnectionTypeNetwork.UseVisualStyleBackColor = True
        '
        'rbConnectionTypeUsb
        '
        Me.rbConnectionTypeUsb.AutoSize = True
        Me.rbConnectionTypeUsb.Checked = True
        Me.rbConnectionTypeUsb.Location = New System.Drawing.Point(33, 19)
        Me.rbConnectionTypeUsb.Name = "rbConnectionTypeUsb"
        Me.rbConnectionTypeUsb.Size = New System.Drawing.Size(47, 17)
        Me.rbConnectionTypeUsb.TabIndex = 0
        Me.rbConnectionTypeUsb.TabStop = True
        Me.rbConnectionTypeUsb.Text = "USB"
        Me.rbConnectionTypeUsb.UseVisualStyleBackColor = True
        '
        'tpScanning
        '
        Me.tpScanning.Controls.Add(Me.GroupBox4)
        Me.tpScanning.Controls.Add(Me.GroupBox1)
        Me.tpScanning.Controls.Add(Me.gbImagePreview)
        Me.tpScanning.Controls.Add(Me.gbImageFormat)
        Me.tpScanning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpScanning.Location = New System.Drawing.Point(4, 25)
        Me.tpScanning.Name = "tpScanning"
        Me.tpScanning.Padding = New System.Windows.Forms.Padding(3)
        Me.tpScanning.Size = New System.Drawing.Size(972, 597)
        Me.tpScanning.TabIndex = 8
        Me.tpScanning.Text = "Scanning"
        Me.tpScanning.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cbDuplicateCheckIncludeNonMicrScans)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 306)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(960, 45)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Duplicate Check"
        '
        'cbDuplicateCheckIncludeNonMicrScans
        '
        Me.cbDuplicateCheckIncludeNonMicrScans.AutoSize = True
        Me.cbDuplicateCheckIncludeNonMicrScans.Location = New System.Drawing.Point(108, 19)
        Me.cbDuplicateCheckIncludeNonMicrScans.Name = "cbDuplicateCheckIncludeNonMicrScans"
        Me.cbDuplicateCheckIncludeNonMicrScans.Size = New System.Drawing.Size(240, 17)
        Me.cbDuplicateCheckIncludeNonMicrScans.TabIndex = 12
        Me.cbDuplicateCheckIncludeNonMicrScans.Text = "Include Non-MICR Scans in Duplicate Check"
        Me.cbDuplicateCheckIncludeNonMicrScans.UseVisualStyleBackColor = True
        '
        'gbImagePreview
        '
        Me.gbImagePreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbImagePreview.Controls.Add(Me.cbImagePreviewAllowEdit)
        Me.gbImagePreview.Controls.Add(Me.rbImagePreviewDefaultReject)
        Me.gbImagePreview.Controls.Add(Me.rbImagePreviewDefaultAccept)
        Me.gbImagePreview.Controls.Add(Me.cbImagePreviewShowBack)
        Me.gbImagePreview.Controls.Add(Me.cbImagePreviewCaptureAmount)
        Me.gbImagePreview.Controls.Add(Me.lblImagePreviewRejectTimeoutUnits)
        Me.gbImagePreview.Controls.Add(Me.lblImagePreviewRejectTimeoutLabel)
        Me.gbImagePreview.Controls.Add(Me.nudImagePreviewTimeout)
        Me.gbImagePreview.Controls.Add(Me.chkImagePreviewEnableTimer)
        Me.gbImagePreview.Controls.Add(Me.cbImagePreviewLocation)
        Me.gbImagePreview.Controls.Add(Me.lblImagePreviewLocationLabel)
        Me.gbImagePreview.Controls.Add(Me.chkImagePreviewEnabled)
        Me.gbImagePreview.Location = New System.Drawing.Point(6, 115)
        Me.gbImagePreview.Name = "gbImagePreview"
        Me.gbImagePreview.Size = New System.Drawing.Size(960, 185)
        Me.gbImagePreview.TabIndex = 2
        Me.gbImagePreview.TabStop = False
        Me.gbImagePreview.Text = "Cheque Image Preview"
        '
        'cbImagePreviewAllowEdit
        '
        Me.cbImagePreviewAllowEdit.AutoSize = True
        Me.cbImagePreviewAllowEdit.Location = New System.Drawing.Point(108, 161)
        Me.cbImagePreviewAllowEdit.Name = "cbImagePreviewAllowEdit"
        Me.cbImagePreviewAllowEdit.Size = New System.Drawing.Size(116, 17)
        Me.cbImagePreviewAllowEdit.TabIndex = 11
        Me.cbImagePreviewAllowEdit.Text = "Allow MICR Editing"
        Me.cbImagePreviewAllowEdit.UseVisualStyleBackColor = True
        '
        'rbImagePreviewDefaultReject
        '
        Me.rbImagePreviewDefaultReject.AutoSize = True
        Me.rbImagePreviewDefaultReject.Enabled = False
        Me.rbImagePreviewDefaultReject.Location = New System.Drawing.Point(358, 89)
        Me.rbImagePreviewDefaultReject.Name = "rbImagePreviewDefaultReject"
        Me.rbImagePreviewDefaultReject.Size = New System.Drawing.Size(93, 17)
        Me.rbImagePreviewDefaultReject.TabIndex = 10
        Me.rbImagePreviewDefaultReject.Text = "Default Reject"
        Me.rbImagePreviewDefaultReject.UseVisualStyleBackColor = True
        '
        'rbImagePreviewDefaultAccept
        '
        Me.rbImagePreviewDefaultAccept.AutoSize = True
        Me.rbImagePreviewDefaultAccept.Checked = True
        Me.rbImagePreviewDefaultAccept.Enabled = False
        Me.rbImagePreviewDefaultAccept.Location = New System.Drawing.Point(256, 89)
        Me.rbImagePreviewDefaultAccept.Name = "rbImagePreviewDefaultAccept"
        Me.rbImagePreviewDefaultAccept.Size = New System.Drawing.Size(96, 17)
        Me.rbImagePreviewDefaultAccept.TabIndex = 9
        Me.rbImagePreviewDefaultAccept.TabStop = True
        Me.rbImagePreviewDefaultAccept.Text = "Default Accept"
        Me.rbImagePreviewDefaultAccept.UseVisualStyleBackColor = True
        '
        'cbImagePreviewShowBack
        '
        Me.cbImagePreviewShowBack.AutoSize = True
        Me.cbImagePreviewShowBack.Location = New System.Drawing.Point(108, 66)
        Me.cbImagePreviewShowBack.Name = "cbImagePreviewShowBack"
        Me.cbImagePreviewShowBack.Size = New System.Drawing.Size(121, 17)
        Me.cbImagePreviewShowBack.TabIndex = 8
        Me.cbImagePreviewShowBack.Text = "Show Cheque Back"
        Me.cbImagePreviewShowBack.UseVisualStyleBackColor = True
        '
        'cbImagePreviewCaptureAmount
        '
        Me.cbImagePreviewCaptureAmount.AutoSize = True
        Me.cbImagePreviewCaptureAmount.Location = New System.Drawing.Point(108, 138)
        Me.cbImagePreviewCaptureAmount.Name = "cbImagePreviewCaptureAmount"
        Me.cbImagePreviewCaptureAmount.Size = New System.Drawing.Size(142, 17)
        Me.cbImagePreviewCaptureAmount.TabIndex = 7
        Me.cbImagePreviewCaptureAmount.Text = "Capture Cheque Amount"
        Me.cbImagePreviewCaptureAmount.UseVisualStyleBackColor = True
        '
        'lblImagePreviewRejectTimeoutUnits
        '
        Me.lblImagePreviewRejectTimeoutUnits.AutoSize = True
        Me.lblImagePreviewRejectTimeoutUnits.Location = New System.Drawing.Point(288, 114)
        Me.lblImagePreviewRejectTimeoutUnits.Name = "lblImagePreviewRejectTimeoutUnits"
        Me.lblImagePreviewRejectTimeoutUnits.Size = New System.Drawing.Size(47, 13)
        Me.lblImagePreviewRejectTimeoutUnits.TabIndex = 6
        Me.lblImagePreviewRejectTimeoutUnits.Text = "seconds"
        '
        'lblImagePreviewRejectTimeoutLabel
        '
        Me.lblImagePreviewRejectTimeoutLabel.AutoSize = True
        Me.lblImagePreviewRejectTimeoutLabel.Location = New System.Drawing.Point(6, 114)
        Me.lblImagePreviewRejectTimeoutLabel.Name = "lblImagePreviewRejectTimeoutLabel"
        Me.lblImagePreviewRejectTimeoutLabel.Size = New System.Drawing.Size(89, 13)
        Me.lblImagePreviewRejectTimeoutLabel.TabIndex = 5
        Me.lblImagePreviewRejectTimeoutLabel.Text = "Preview Timeout:"
        '
        'nudImagePreviewTimeout
        '
        Me.nudImagePreviewTimeout.Location = New System.Drawing.Point(108, 112)
        Me.nudImagePreviewTimeout.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudImagePreviewTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudImagePreviewTimeout.Name = "nudImagePreviewTimeout"
        Me.nudImagePreviewTimeout.Size = New System.Drawing.Size(174, 20)
        Me.nudImagePreviewTimeout.TabIndex = 4
        Me.nudImagePreviewTimeout.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'chkImagePreviewEnableTimer
        '
        Me.chkImagePreviewEnableTimer.AutoSize = True
        Me.chkImagePreviewEnableTimer.Location = New System.Drawing.Point(108, 89)
        Me.chkImagePreviewEnableTimer.Name = "chkImagePreviewEnableTimer"
        Me.chkImagePreviewEnableTimer.Size = New System.Drawing.Size(141, 17)
        Me.chkImagePreviewEnableTimer.TabIndex = 3
        Me.chkImagePreviewEnableTimer.Text = "Enable Preview Timeout"
        Me.chkImagePreviewEnableTimer.UseVisualStyleBackColor = True
        '
        'cbImagePreviewLocation
        '
        Me.cbImagePreviewLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbImagePreviewLocation.FormattingEnabled = True
        Me.cbImagePreviewLocation.Location = New System.Drawing.Point(108, 39)
        Me.cbImagePreviewLocation.Name = "cbImagePreviewLocation"
        Me.cbImagePreviewLocation.Size = New System.Drawing.Size(227, 21)
        Me.cbImagePreviewLocation.TabIndex = 2
        '
        'lblImagePreviewLocationLabel
        '
        Me.lblImagePreviewLocationLabel.AutoSize = True
        Me.lblImagePreviewLocationLabel.Location = New System.Drawing.Point(6, 42)
        Me.lblImagePreviewLocationLabel.Name = "lblImagePreviewLocationLabel"
        Me.lblImagePreviewLocationLabel.Size = New System.Drawing.Size(92, 13)
        Me.lblImagePreviewLocationLabel.TabIndex = 1
        Me.lblImagePreviewLocationLabel.Text = "Preview Location:"
        '
        'chkImagePreviewEnabled
        '
        Me.chkImagePreviewEnabled.AutoSize = True
        Me.chkImagePreviewEnabled.Location = New System.Drawing.Point(108, 19)
        Me.chkImagePreviewEnabled.Name = "chkImagePreviewEnabled"
        Me.chkImagePreviewEnabled.Size = New System.Drawing.Size(100, 17)
        Me.chkImagePreviewEnabled.TabIndex = 0
        Me.chkImagePreviewEnabled.Text = "Enable Preview"
        Me.chkImagePreviewEnabled.UseVisualStyleBackColor = True
        '
        'gbImageFormat
        '
        Me.gbImageFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbImageFormat.Controls.Add(Me.cbIDCardImageFormat)
        Me.gbImageFormat.Controls.Add(Me.Label22)
        Me.gbImageFormat.Controls.Add(Me.cbImageResolution)
        Me.gbImageFormat.Controls.Add(Me.lblImageResolutionLabel)
        Me.gbImageFormat.Controls.Add(Me.cbChequeImageFormat)
        Me.gbImageFormat.Controls.Add(Me.lblImageFormatLabel)
        Me.gbImageFormat.Location = New System.Drawing.Point(6, 6)
        Me.gbImageFormat.Name = "gbImageFormat"
        Me.gbImageFormat.Size = New System.Drawing.Size(960, 103)
        Me.gbImageFormat.TabIndex = 1
        Me.gbImageFormat.TabStop = False
        Me.gbImageFormat.Text = "Image Format"
        '
        'cbIDCardImageFormat
        '
        Me.cbIDCardImageFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIDCardImageFormat.FormattingEnabled = True
        Me.cbIDCardImageFormat.Location = New System.Drawing.Point(125, 72)
        Me.cbIDCardImageFormat.Name = "cbIDCardImageFormat"
        Me.cbIDCardImageFormat.Size = New System.Drawing.Size(227, 21)
        Me.cbIDCardImageFormat.TabIndex = 6
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 76)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(113, 13)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "ID Card Image Format:"
        '
        'cbImageResolution
        '
        Me.cbImageResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbImageResolution.FormattingEnabled = True
        Me.cbImageResolution.Items.AddRange(New Object() {"100 x 100 DPI", "200 x 200 DPI"})
        Me.cbImageResolution.Location = New System.Drawing.Point(125, 19)
        Me.cbImageResolution.Name = "cbImageResolution"
        Me.cbImageResolution.Size = New System.Drawing.Size(227, 21)
        Me.cbImageResolution.TabIndex = 4
        '
        'lblImageResolutionLabel
        '
        Me.lblImageResolutionLabel.AutoSize = True
        Me.lblImageResolutionLabel.Location = New System.Drawing.Point(6, 22)
        Me.lblImageResolutionLabel.Name = "lblImageResolutionLabel"
        Me.lblImageResolutionLabel.Size = New System.Drawing.Size(92, 13)
        Me.lblImageResolutionLabel.TabIndex = 3
        Me.lblImageResolutionLabel.Text = "Image Resolution:"
        '
        'cbChequeImageFormat
        '
        Me.cbChequeImageFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbChequeImageFormat.FormattingEnabled = True
        Me.cbChequeImageFormat.Location = New System.Drawing.Point(125, 45)
        Me.cbChequeImageFormat.Name = "cbChequeImageFormat"
        Me.cbChequeImageFormat.Size = New System.Drawing.Size(227, 21)
        Me.cbChequeImageFormat.TabIndex = 1
        '
        'lblImageFormatLabel
        '
        Me.lblImageFormatLabel.AutoSize = True
        Me.lblImageFormatLabel.Location = New System.Drawing.Point(6, 49)
        Me.lblImageFormatLabel.Name = "lblImageFormatLabel"
        Me.lblImageFormatLabel.Size = New System.Drawing.Size(114, 13)
        Me.lblImageFormatLabel.TabIndex = 0
        Me.lblImageFormatLabel.Text = "Cheque Image Format:"
        '
        'tpChequeSettings
        '
        Me.tpChequeSettings.BackColor = System.Drawing.Color.White
        Me.tpChequeSettings.Controls.Add(Me.btnUpValue)
        Me.tpChequeSettings.Controls.Add(Me.txtValueFormat)
        Me.tpChequeSettings.Controls.Add(Me.chkValueEdit)
        Me.tpChequeSettings.Controls.Add(Me.lblValueFormat)
        Me.tpChequeSettings.Controls.Add(Me.btnDownValue)
        Me.tpChequeSettings.Controls.Add(Me.grpValuePreSuf)
        Me.tpChequeSettings.Controls.Add(Me.grpImage)
        Me.tpChequeSettings.Controls.Add(Me.txtOutput)
        Me.tpChequeSettings.Controls.Add(Me.grpFinalPreSuf)
        Me.tpChequeSettings.Controls.Add(Me.grpAsciiTable)
        Me.tpChequeSettings.Controls.Add(Me.grpBuiltInSetting)
        Me.tpChequeSettings.Controls.Add(Me.txtChequeNoFormat)
        Me.tpChequeSettings.Controls.Add(Me.chkChequeNoEdit)
        Me.tpChequeSettings.Controls.Add(Me.grpFieldSelection)
        Me.tpChequeSettings.Controls.Add(Me.grpDelimeter)
        Me.tpChequeSettings.Controls.Add(Me.btnUpAccNo)
        Me.tpChequeSettings.Controls.Add(Me.grpPredefinedFormat)
        Me.tpChequeSettings.Controls.Add(Me.txtAccountNoFormat)
        Me.tpChequeSettings.Controls.Add(Me.chkAccNoEdit)
        Me.tpChequeSettings.Controls.Add(Me.lblAccNoFormat)
        Me.tpChequeSettings.Controls.Add(Me.btnDownAccNo)
        Me.tpChequeSettings.Controls.Add(Me.grpAccNoPreSuf)
        Me.tpChequeSettings.Controls.Add(Me.lblFormatOutput)
        Me.tpChequeSettings.Controls.Add(Me.grpBSBPreSuf)
        Me.tpChequeSettings.Controls.Add(Me.btnUpBSB)
        Me.tpChequeSettings.Controls.Add(Me.btnDownBSB)
        Me.tpChequeSettings.Controls.Add(Me.grpCheqNoPreSuf)
        Me.tpChequeSettings.Controls.Add(Me.btnUpChqNo)
        Me.tpChequeSettings.Controls.Add(Me.btnDownChqNo)
        Me.tpChequeSettings.Controls.Add(Me.txtBSBFormat)
        Me.tpChequeSettings.Controls.Add(Me.chkBSBEdit)
        Me.tpChequeSettings.Controls.Add(Me.lblChequeNoFormat)
        Me.tpChequeSettings.Controls.Add(Me.lblBSB)
        Me.tpChequeSettings.Controls.Add(Me.grpFieldSettings)
        Me.tpChequeSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpChequeSettings.Location = New System.Drawing.Point(4, 25)
        Me.tpChequeSettings.Name = "tpChequeSettings"
        Me.tpChequeSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpChequeSettings.Size = New System.Drawing.Size(972, 597)
        Me.tpChequeSettings.TabIndex = 0
        Me.tpChequeSettings.Text = "Cheque Settings"
        Me.tpChequeSettings.UseVisualStyleBackColor = True
        '
        'btnUpValue
        '
        Me.btnUpValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpValue.Enabled = False
        Me.btnUpValue.Location = New System.Drawing.Point(633, 159)
        Me.btnUpValue.Name = "btnUpValue"
        Me.btnUpValue.Size = New System.Drawing.Size(45, 22)
        Me.btnUpValue.TabIndex = 94
        Me.btnUpValue.Text = "Up"
        Me.btnUpValue.UseVisualStyleBackColor = True
        '
        'txtValueFormat
        '
        Me.txtValueFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValueFormat.Enabled = False
        Me.txtValueFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValueFormat.Location = New System.Drawing.Point(15, 184)
        Me.txtValueFormat.Name = "txtValueFormat"
        Me.txtValueFormat.Size = New System.Drawing.Size(709, 21)
        Me.txtValueFormat.TabIndex = 89
        '
        'chkValueEdit
        '
        Me.chkValueEdit.Location = New System.Drawing.Point(127, 159)
        Me.chkValueEdit.Name = "chkValueEdit"
        Me.chkValueEdit.Size = New System.Drawing.Size(24, 25)
        Me.chkValueEdit.TabIndex = 91
        '
        'lblValueFormat
        '
        Me.lblValueFormat.Enabled = False
        Me.lblValueFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValueFormat.Location = New System.Drawing.Point(15, 165)
        Me.lblValueFormat.Name = "lblValueFormat"
        Me.lblValueFormat.Size = New System.Drawing.Size(118, 20)
        Me.lblValueFormat.TabIndex = 90
        Me.lblValueFormat.Text = "Value Format"
        '
        'btnDownValue
        '
        Me.btnDownValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownValue.Enabled = False
        Me.btnDownValue.Location = New System.Drawing.Point(679, 159)
        Me.btnDownValue.Name = "btnDownValue"
        Me.btnDownValue.Size = New System.Drawing.Size(45, 22)
        Me.btnDownValue.TabIndex = 93
        Me.btnDownValue.Text = "Down"
        Me.btnDownValue.UseVisualStyleBackColor = True
        '
        'grpValuePreSuf
        '
        Me.grpValuePreSuf.Controls.Add(Me.radPrefixValue)
        Me.grpValuePreSuf.Controls.Add(Me.radSuffixValue)
        Me.grpValuePreSuf.Enabled = False
        Me.grpValuePreSuf.Location = New System.Drawing.Point(150, 159)
        Me.grpValuePreSuf.Name = "grpValuePreSuf"
        Me.grpValuePreSuf.Size = New System.Drawing.Size(112, 23)
        Me.grpValuePreSuf.TabIndex = 92
        Me.grpValuePreSuf.TabStop = False
        '
        'radPrefixValue
        '
        Me.radPrefixValue.AutoSize = True
        Me.radPrefixValue.Location = New System.Drawing.Point(6, 2)
        Me.radPrefixValue.Name = "radPrefixValue"
        Me.radPrefixValue.Size = New System.Drawing.Size(51, 17)
        Me.radPrefixValue.TabIndex = 19
        Me.radPrefixValue.Text = "Prefix"
        Me.radPrefixValue.UseVisualStyleBackColor = True
        '
        'radSuffixValue
        '
        Me.radSuffixValue.AutoSize = True
        Me.radSuffixValue.Checked = True
        Me.radSuffixValue.Location = New System.Drawing.Point(57, 2)
        Me.radSuffixValue.Name = "radSuffixValue"
        Me.radSuffixValue.Size = New System.Drawing.Size(51, 17)
        Me.radSuffixValue.TabIndex = 20
        Me.radSuffixValue.TabStop = True
        Me.radSuffixValue.Text = "Suffix"
        Me.radSuffixValue.UseVisualStyleBackColor = True
        '
        'grpImage
        '
        Me.grpImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpImage.Controls.Add(Me.chkAddScanNumberToFileName)
        Me.grpImage.Controls.Add(Me.chkAddSerialToFileName)
        Me.grpImage.Controls.Add(Me.txtBackImageSuffix)
        Me.grpImage.Controls.Add(Me.lblBackImageSuffix)
        Me.grpImage.Controls.Add(Me.txtFrontImageSuffix)
        Me.grpImage.Controls.Add(Me.lblFrontImageSuffix)
        Me.grpImage.Controls.Add(Me.chkAddTimeToFileName)
        Me.grpImage.Controls.Add(Me.chkAddDateToFileName)
        Me.grpImage.Controls.Add(Me.chkAddAccNo)
        Me.grpImage.Controls.Add(Me.chkAddBsbNo)
        Me.grpImage.Controls.Add(Me.chkAddChequeNo)
        Me.grpImage.Controls.Add(Me.txtImageFileName)
        Me.grpImage.Controls.Add(Me.lblImageFileName)
        Me.grpImage.Controls.Add(Me.btnImagePath)
        Me.grpImage.Controls.Add(Me.txtImagePath)
        Me.grpImage.Controls.Add(Me.lblImagePath)
        Me.grpImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpImage.Location = New System.Drawing.Point(13, 259)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Size = New System.Drawing.Size(711, 155)
        Me.grpImage.TabIndex = 79
        Me.grpImage.TabStop = False
        Me.grpImage.Text = "Scanned Image Settings"
        '
        'chkAddScanNumberToFileName
        '
        Me.chkAddScanNumberToFileName.AutoSize = True
        Me.chkAddScanNumberToFileName.Location = New System.Drawing.Point(463, 118)
        Me.chkAddScanNumberToFileName.Name = "chkAddScanNumberToFileName"
        Me.chkAddScanNumberToFileName.Size = New System.Drawing.Size(84, 19)
        Me.chkAddScanNumberToFileName.TabIndex = 69
        Me.chkAddScanNumberToFileName.Text = "Scan Num"
        '
        'chkAddSerialToFileName
        '
        Me.chkAddSerialToFileName.AutoSize = True
        Me.chkAddSerialToFileName.Location = New System.Drawing.Point(359, 118)
        InitializeChequeTabs()
        InitializeMsrToAppModeTabs()
        InitializeAifTabAndButtons()
        InitializeFormLayout()
    End Sub

End Class
