Option Strict Off
Option Explicit On

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeMsrToAppModeTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.gprMSRFormat.Location = New System.Drawing.Point(6, 149)
        Me.gprMSRFormat.Name = "gprMSRFormat"
        Me.gprMSRFormat.Size = New System.Drawing.Size(960, 340)
        Me.gprMSRFormat.TabIndex = 65
        Me.gprMSRFormat.TabStop = False
        Me.gprMSRFormat.Text = "MSR Data Formats"
        '
        'chkMsrEnableDuplicateDetection
        '
        Me.chkMsrEnableDuplicateDetection.AutoSize = True
        Me.chkMsrEnableDuplicateDetection.Location = New System.Drawing.Point(6, 319)
        Me.chkMsrEnableDuplicateDetection.Name = "chkMsrEnableDuplicateDetection"
        Me.chkMsrEnableDuplicateDetection.Size = New System.Drawing.Size(208, 19)
        Me.chkMsrEnableDuplicateDetection.TabIndex = 65
        Me.chkMsrEnableDuplicateDetection.Text = "Enable Duplicate Read Detection"
        '
        'nudMsrSplitPanTabs
        '
        Me.nudMsrSplitPanTabs.Location = New System.Drawing.Point(100, 292)
        Me.nudMsrSplitPanTabs.Name = "nudMsrSplitPanTabs"
        Me.nudMsrSplitPanTabs.Size = New System.Drawing.Size(48, 21)
        Me.nudMsrSplitPanTabs.TabIndex = 64
        Me.nudMsrSplitPanTabs.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblMsrSplitPanTabsLabel
        '
        Me.lblMsrSplitPanTabsLabel.AutoSize = True
        Me.lblMsrSplitPanTabsLabel.Location = New System.Drawing.Point(28, 294)
        Me.lblMsrSplitPanTabsLabel.Name = "lblMsrSplitPanTabsLabel"
        Me.lblMsrSplitPanTabsLabel.Size = New System.Drawing.Size(66, 15)
        Me.lblMsrSplitPanTabsLabel.TabIndex = 63
        Me.lblMsrSplitPanTabsLabel.Text = "Tab Count:"
        '
        'chkMsrSplitPan
        '
        Me.chkMsrSplitPan.AutoSize = True
        Me.chkMsrSplitPan.Location = New System.Drawing.Point(6, 267)
        Me.chkMsrSplitPan.Name = "chkMsrSplitPan"
        Me.chkMsrSplitPan.Size = New System.Drawing.Size(229, 19)
        Me.chkMsrSplitPan.TabIndex = 62
        Me.chkMsrSplitPan.Text = "Split PAN into Acct and Issue Number"
        '
        'nudMsrTrimEnd
        '
        Me.nudMsrTrimEnd.Location = New System.Drawing.Point(95, 72)
        Me.nudMsrTrimEnd.Name = "nudMsrTrimEnd"
        Me.nudMsrTrimEnd.Size = New System.Drawing.Size(48, 21)
        Me.nudMsrTrimEnd.TabIndex = 61
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(28, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 15)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Trim end:"
        '
        'nudMsrTrimStart
        '
        Me.nudMsrTrimStart.Location = New System.Drawing.Point(95, 45)
        Me.nudMsrTrimStart.Name = "nudMsrTrimStart"
        Me.nudMsrTrimStart.Size = New System.Drawing.Size(48, 21)
        Me.nudMsrTrimStart.TabIndex = 59
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(28, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 15)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "Trim start:"
        '
        'chkMsgSingle
        '
        Me.chkMsgSingle.AutoSize = True
        Me.chkMsgSingle.Location = New System.Drawing.Point(6, 242)
        Me.chkMsgSingle.Name = "chkMsgSingle"
        Me.chkMsgSingle.Size = New System.Drawing.Size(146, 19)
        Me.chkMsgSingle.TabIndex = 57
        Me.chkMsgSingle.Text = "Card Data Msg Single"
        '
        'chkETX
        '
        Me.chkETX.AutoSize = True
        Me.chkETX.Location = New System.Drawing.Point(6, 217)
        Me.chkETX.Name = "chkETX"
        Me.chkETX.Size = New System.Drawing.Size(49, 19)
        Me.chkETX.TabIndex = 56
        Me.chkETX.Text = "ETX"
        '
        'chkSTX
        '
        Me.chkSTX.AutoSize = True
        Me.chkSTX.Location = New System.Drawing.Point(6, 192)
        Me.chkSTX.Name = "chkSTX"
        Me.chkSTX.Size = New System.Drawing.Size(49, 19)
        Me.chkSTX.TabIndex = 55
        Me.chkSTX.Text = "STX"
        '
        'chkReadCardOnly
        '
        Me.chkReadCardOnly.AutoSize = True
        Me.chkReadCardOnly.Location = New System.Drawing.Point(7, 17)
        Me.chkReadCardOnly.Name = "chkReadCardOnly"
        Me.chkReadCardOnly.Size = New System.Drawing.Size(230, 19)
        Me.chkReadCardOnly.TabIndex = 54
        Me.chkReadCardOnly.Text = "ONLY Read Card Number (ISO 7813)"
        '
        'chkRemoveBin
        '
        Me.chkRemoveBin.AutoSize = True
        Me.chkRemoveBin.Location = New System.Drawing.Point(6, 117)
        Me.chkRemoveBin.Name = "chkRemoveBin"
        Me.chkRemoveBin.Size = New System.Drawing.Size(95, 19)
        Me.chkRemoveBin.TabIndex = 53
        Me.chkRemoveBin.Text = "Remove BIN"
        '
        'chkRemoveEndSen
        '
        Me.chkRemoveEndSen.AutoSize = True
        Me.chkRemoveEndSen.Location = New System.Drawing.Point(6, 167)
        Me.chkRemoveEndSen.Name = "chkRemoveEndSen"
        Me.chkRemoveEndSen.Size = New System.Drawing.Size(151, 19)
        Me.chkRemoveEndSen.TabIndex = 52
        Me.chkRemoveEndSen.Text = "Remove End Sentinels"
        '
        'chkRemoveLeadingSen
        '
        Me.chkRemoveLeadingSen.AutoSize = True
        Me.chkRemoveLeadingSen.Location = New System.Drawing.Point(6, 142)
        Me.chkRemoveLeadingSen.Name = "chkRemoveLeadingSen"
        Me.chkRemoveLeadingSen.Size = New System.Drawing.Size(174, 19)
        Me.chkRemoveLeadingSen.TabIndex = 51
        Me.chkRemoveLeadingSen.Text = "Remove Leading Sentinels"
        '
        'chkCR
        '
        Me.chkCR.AutoSize = True
        Me.chkCR.Location = New System.Drawing.Point(6, 92)
        Me.chkCR.Name = "chkCR"
        Me.chkCR.Size = New System.Drawing.Size(57, 19)
        Me.chkCR.TabIndex = 50
        Me.chkCR.Text = "<CR>"
        '
        'grpMSRFieldSelection
        '
        Me.grpMSRFieldSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMSRFieldSelection.Controls.Add(Me.chkTrack3)
        Me.grpMSRFieldSelection.Controls.Add(Me.chkTrack2)
        Me.grpMSRFieldSelection.Controls.Add(Me.chkTrack1)
        Me.grpMSRFieldSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMSRFieldSelection.Location = New System.Drawing.Point(6, 57)
        Me.grpMSRFieldSelection.Name = "grpMSRFieldSelection"
        Me.grpMSRFieldSelection.Size = New System.Drawing.Size(960, 86)
        Me.grpMSRFieldSelection.TabIndex = 64
        Me.grpMSRFieldSelection.TabStop = False
        Me.grpMSRFieldSelection.Text = "MSR Data Selections"
        '
        'chkTrack3
        '
        Me.chkTrack3.Location = New System.Drawing.Point(7, 62)
        Me.chkTrack3.Name = "chkTrack3"
        Me.chkTrack3.Size = New System.Drawing.Size(72, 22)
        Me.chkTrack3.TabIndex = 52
        Me.chkTrack3.Text = "Track 3"
        '
        'chkTrack2
        '
        Me.chkTrack2.Location = New System.Drawing.Point(7, 39)
        Me.chkTrack2.Name = "chkTrack2"
        Me.chkTrack2.Size = New System.Drawing.Size(72, 22)
        Me.chkTrack2.TabIndex = 51
        Me.chkTrack2.Text = "Track 2"
        '
        'chkTrack1
        '
        Me.chkTrack1.Location = New System.Drawing.Point(7, 16)
        Me.chkTrack1.Name = "chkTrack1"
        Me.chkTrack1.Size = New System.Drawing.Size(72, 25)
        Me.chkTrack1.TabIndex = 50
        Me.chkTrack1.Text = "Track 1"
        '
        'tpIDCard
        '
        Me.tpIDCard.BackColor = System.Drawing.Color.White
        Me.tpIDCard.Controls.Add(Me.gbIDCardFileSettings)
        Me.tpIDCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpIDCard.Location = New System.Drawing.Point(4, 25)
        Me.tpIDCard.Name = "tpIDCard"
        Me.tpIDCard.Size = New System.Drawing.Size(972, 632)
        Me.tpIDCard.TabIndex = 5
        Me.tpIDCard.Text = "ID Card"
        Me.tpIDCard.UseVisualStyleBackColor = True
        '
        'gbIDCardFileSettings
        '
        Me.gbIDCardFileSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbIDCardFileSettings.Controls.Add(Me.Label1)
        Me.gbIDCardFileSettings.Controls.Add(Me.butIDCardSavePathBrowse)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardFormatRefLabel)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardFormatRef2)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardFormatRef1)
        Me.gbIDCardFileSettings.Controls.Add(Me.cmbIDCardTimeFormat)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardTimeFormat)
        Me.gbIDCardFileSettings.Controls.Add(Me.cmbIDCardDateFormat)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardDateFormatLabel)
        Me.gbIDCardFileSettings.Controls.Add(Me.txtIDCardSavePath)
        Me.gbIDCardFileSettings.Controls.Add(Me.txtIDCardFileName)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardFileNameLabel)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardSavePathLabel)
        Me.gbIDCardFileSettings.Controls.Add(Me.lblIDCardVariables)
        Me.gbIDCardFileSettings.Location = New System.Drawing.Point(6, 10)
        Me.gbIDCardFileSettings.Name = "gbIDCardFileSettings"
        Me.gbIDCardFileSettings.Size = New System.Drawing.Size(960, 353)
        Me.gbIDCardFileSettings.TabIndex = 93
        Me.gbIDCardFileSettings.TabStop = False
        Me.gbIDCardFileSettings.Text = "File Settings"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(385, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Variable list:"
        '
        'butIDCardSavePathBrowse
        '
        Me.butIDCardSavePathBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butIDCardSavePathBrowse.Location = New System.Drawing.Point(927, 19)
        Me.butIDCardSavePathBrowse.Name = "butIDCardSavePathBrowse"
        Me.butIDCardSavePathBrowse.Size = New System.Drawing.Size(27, 20)
        Me.butIDCardSavePathBrowse.TabIndex = 100
        Me.butIDCardSavePathBrowse.Text = "..."
        Me.butIDCardSavePathBrowse.UseVisualStyleBackColor = True
        '
        'lblIDCardFormatRefLabel
        '
        Me.lblIDCardFormatRefLabel.AutoSize = True
        Me.lblIDCardFormatRefLabel.Location = New System.Drawing.Point(103, 168)
        Me.lblIDCardFormatRefLabel.Name = "lblIDCardFormatRefLabel"
        Me.lblIDCardFormatRefLabel.Size = New System.Drawing.Size(139, 13)
        Me.lblIDCardFormatRefLabel.TabIndex = 99
        Me.lblIDCardFormatRefLabel.Text = "Time/date format reference:"
        '
        'lblIDCardFormatRef2
        '
        Me.lblIDCardFormatRef2.Location = New System.Drawing.Point(414, 181)
        Me.lblIDCardFormatRef2.Name = "lblIDCardFormatRef2"
        Me.lblIDCardFormatRef2.Size = New System.Drawing.Size(305, 161)
        Me.lblIDCardFormatRef2.TabIndex = 98
        Me.lblIDCardFormatRef2.Text = resources.GetString("lblIDCardFormatRef2.Text")
        '
        'lblIDCardFormatRef1
        '
        Me.lblIDCardFormatRef1.Location = New System.Drawing.Point(103, 181)
        Me.lblIDCardFormatRef1.Name = "lblIDCardFormatRef1"
        Me.lblIDCardFormatRef1.Size = New System.Drawing.Size(305, 161)
        Me.lblIDCardFormatRef1.TabIndex = 97
        Me.lblIDCardFormatRef1.Text = resources.GetString("lblIDCardFormatRef1.Text")
        '
        'cmbIDCardTimeFormat
        '
        Me.cmbIDCardTimeFormat.FormattingEnabled = True
        Me.cmbIDCardTimeFormat.Items.AddRange(New Object() {"hh:mm aa", "hh:mm:ss aa", "HH:mm", "HH:mm:ss"})
        Me.cmbIDCardTimeFormat.Location = New System.Drawing.Point(106, 98)
        Me.cmbIDCardTimeFormat.Name = "cmbIDCardTimeFormat"
        Me.cmbIDCardTimeFormat.Size = New System.Drawing.Size(255, 21)
        Me.cmbIDCardTimeFormat.TabIndex = 96
        '
        'lblIDCardTimeFormat
        '
        Me.lblIDCardTimeFormat.AutoSize = True
        Me.lblIDCardTimeFormat.Location = New System.Drawing.Point(6, 101)
        Me.lblIDCardTimeFormat.Name = "lblIDCardTimeFormat"
        Me.lblIDCardTimeFormat.Size = New System.Drawing.Size(65, 13)
        Me.lblIDCardTimeFormat.TabIndex = 95
        Me.lblIDCardTimeFormat.Text = "Time format:"
        '
        'cmbIDCardDateFormat
        '
        Me.cmbIDCardDateFormat.FormattingEnabled = True
        Me.cmbIDCardDateFormat.Items.AddRange(New Object() {"dd/MM/yy", "dd/MM/yyyy", "dd MMM yyyy", "ddd, dd MMM, yyyy", "dddd, dd MMMM, yyyy", "MM/dd/yy", "MM/dd/yyyy", "yyyy/MM/dd"})
        Me.cmbIDCardDateFormat.Location = New System.Drawing.Point(106, 71)
        Me.cmbIDCardDateFormat.Name = "cmbIDCardDateFormat"
        Me.cmbIDCardDateFormat.Size = New System.Drawing.Size(255, 21)
        Me.cmbIDCardDateFormat.TabIndex = 94
        '
        'lblIDCardDateFormatLabel
        '
        Me.lblIDCardDateFormatLabel.AutoSize = True
        Me.lblIDCardDateFormatLabel.Location = New System.Drawing.Point(6, 74)
        Me.lblIDCardDateFormatLabel.Name = "lblIDCardDateFormatLabel"
        Me.lblIDCardDateFormatLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblIDCardDateFormatLabel.TabIndex = 93
        Me.lblIDCardDateFormatLabel.Text = "Date format:"
        '
        'txtIDCardSavePath
        '
        Me.txtIDCardSavePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIDCardSavePath.Location = New System.Drawing.Point(106, 19)
        Me.txtIDCardSavePath.Name = "txtIDCardSavePath"
        Me.txtIDCardSavePath.Size = New System.Drawing.Size(815, 20)
        Me.txtIDCardSavePath.TabIndex = 89
        '
        'txtIDCardFileName
        '
        Me.txtIDCardFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIDCardFileName.Location = New System.Drawing.Point(106, 45)
        Me.txtIDCardFileName.Name = "txtIDCardFileName"
        Me.txtIDCardFileName.Size = New System.Drawing.Size(815, 20)
        Me.txtIDCardFileName.TabIndex = 91
        '
        'lblIDCardFileNameLabel
        '
        Me.lblIDCardFileNameLabel.AutoSize = True
        Me.lblIDCardFileNameLabel.Location = New System.Drawing.Point(6, 48)
        Me.lblIDCardFileNameLabel.Name = "lblIDCardFileNameLabel"
        Me.lblIDCardFileNameLabel.Size = New System.Drawing.Size(52, 13)
        Me.lblIDCardFileNameLabel.TabIndex = 90
        Me.lblIDCardFileNameLabel.Text = "Filename:"
        '
        'lblIDCardSavePathLabel
        '
        Me.lblIDCardSavePathLabel.AutoSize = True
        Me.lblIDCardSavePathLabel.Location = New System.Drawing.Point(6, 22)
        Me.lblIDCardSavePathLabel.Name = "lblIDCardSavePathLabel"
        Me.lblIDCardSavePathLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblIDCardSavePathLabel.TabIndex = 88
        Me.lblIDCardSavePathLabel.Text = "Save Path:"
        '
        'lblIDCardVariables
        '
        Me.lblIDCardVariables.Location = New System.Drawing.Point(468, 74)
        Me.lblIDCardVariables.Name = "lblIDCardVariables"
        Me.lblIDCardVariables.Size = New System.Drawing.Size(137, 60)
        Me.lblIDCardVariables.TabIndex = 69
        Me.lblIDCardVariables.Text = "%d = Date" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%t = Time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n = Scan number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%% " & _
            "= ""%"" literal"
        '
        'tpTimingSettings
        '
        Me.tpTimingSettings.BackColor = System.Drawing.Color.White
        Me.tpTimingSettings.Controls.Add(Me.gbCharacterDelay)
        Me.tpTimingSettings.Controls.Add(Me.gbTimeout)
        Me.tpTimingSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpTimingSettings.Location = New System.Drawing.Point(4, 25)
        Me.tpTimingSettings.Name = "tpTimingSettings"
        Me.tpTimingSettings.Size = New System.Drawing.Size(972, 632)
        Me.tpTimingSettings.TabIndex = 2
        Me.tpTimingSettings.Text = "Timing"
        Me.tpTimingSettings.UseVisualStyleBackColor = True
        '
        'gbCharacterDelay
        '
        Me.gbCharacterDelay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCharacterDelay.Controls.Add(Me.nudCharacterDelay)
        Me.gbCharacterDelay.Controls.Add(Me.Label11)
        Me.gbCharacterDelay.Controls.Add(Me.Label12)
        Me.gbCharacterDelay.Location = New System.Drawing.Point(5, 72)
        Me.gbCharacterDelay.Name = "gbCharacterDelay"
        Me.gbCharacterDelay.Size = New System.Drawing.Size(960, 56)
        Me.gbCharacterDelay.TabIndex = 57
        Me.gbCharacterDelay.TabStop = False
        Me.gbCharacterDelay.Text = "Inter-Character Delay"
        '
        'nudCharacterDelay
        '
        Me.nudCharacterDelay.Location = New System.Drawing.Point(119, 22)
        Me.nudCharacterDelay.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudCharacterDelay.Name = "nudCharacterDelay"
        Me.nudCharacterDelay.Size = New System.Drawing.Size(154, 20)
        Me.nudCharacterDelay.TabIndex = 58
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(279, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "milliseconds"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Inter-character delay:"
        '
        'gbTimeout
        '
        Me.gbTimeout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTimeout.Controls.Add(Me.nudTimeout)
        Me.gbTimeout.Controls.Add(Me.lblTimeoutMsLabel)
        Me.gbTimeout.Controls.Add(Me.lblTimeoutLabel)
        Me.gbTimeout.Location = New System.Drawing.Point(5, 10)
        Me.gbTimeout.Name = "gbTimeout"
        Me.gbTimeout.Size = New System.Drawing.Size(960, 56)
        Me.gbTimeout.TabIndex = 56
        Me.gbTimeout.TabStop = False
        Me.gbTimeout.Text = "Timeout Settings"
        '
        'nudTimeout
        '
        Me.nudTimeout.Location = New System.Drawing.Point(119, 22)
        Me.nudTimeout.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(154, 20)
        Me.nudTimeout.TabIndex = 59
        '
        'lblTimeoutMsLabel
        '
        Me.lblTimeoutMsLabel.AutoSize = True
        Me.lblTimeoutMsLabel.Location = New System.Drawing.Point(279, 24)
        Me.lblTimeoutMsLabel.Name = "lblTimeoutMsLabel"
        Me.lblTimeoutMsLabel.Size = New System.Drawing.Size(63, 13)
        Me.lblTimeoutMsLabel.TabIndex = 1
        Me.lblTimeoutMsLabel.Text = "milliseconds"
        '
        'lblTimeoutLabel
        '
        Me.lblTimeoutLabel.AutoSize = True
        Me.lblTimeoutLabel.Location = New System.Drawing.Point(6, 24)
        Me.lblTimeoutLabel.Name = "lblTimeoutLabel"
        Me.lblTimeoutLabel.Size = New System.Drawing.Size(81, 13)
        Me.lblTimeoutLabel.TabIndex = 0
        Me.lblTimeoutLabel.Text = "Device timeout:"
        '
        'tpOther
        '
        Me.tpOther.Controls.Add(Me.gbMissingFields)
        Me.tpOther.Controls.Add(Me.gbNoRead)
        Me.tpOther.Controls.Add(Me.gbFileNameVariablesList)
        Me.tpOther.Controls.Add(Me.gbTimeDateFormatReference)
        Me.tpOther.Controls.Add(Me.gbBadRead)
        Me.tpOther.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpOther.Location = New System.Drawing.Point(4, 25)
        Me.tpOther.Name = "tpOther"
        Me.tpOther.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOther.Size = New System.Drawing.Size(972, 597)
        Me.tpOther.TabIndex = 7
        Me.tpOther.Text = "Other"
        Me.tpOther.UseVisualStyleBackColor = True
        '
        'gbMissingFields
        '
        Me.gbMissingFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMissingFields.Controls.Add(Me.cmbMissingFieldsOutputMode)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsOutputModeLabel)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsPopupLabel)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsSavePathLabel)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsFileNameLabel)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsDateFormatLabel)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsPopupMessageLabel)
        Me.gbMissingFields.Controls.Add(Me.txtMissingFieldsPopupMessage)
        Me.gbMissingFields.Controls.Add(Me.lblMissingFieldsTimeFormatLabel)
        Me.gbMissingFields.Controls.Add(Me.chkMissingFieldsPopupEnable)
        Me.gbMissingFields.Controls.Add(Me.txtMissingFieldsSavePath)
        Me.gbMissingFields.Controls.Add(Me.txtMissingFieldsFileName)
        Me.gbMissingFields.Controls.Add(Me.cmbMissingFieldsDateFormat)
        Me.gbMissingFields.Controls.Add(Me.cmbMissingFieldsTimeFormat)
        Me.gbMissingFields.Controls.Add(Me.butMissingFieldsSavePathBrowse)
        Me.gbMissingFields.Location = New System.Drawing.Point(6, 313)
        Me.gbMissingFields.Name = "gbMissingFields"
        Me.gbMissingFields.Size = New System.Drawing.Size(960, 147)
        Me.gbMissingFields.TabIndex = 119
        Me.gbMissingFields.TabStop = False
        Me.gbMissingFields.Text = "Missing MICR Fields"
        '
        'cmbMissingFieldsOutputMode
        '
        Me.cmbMissingFieldsOutputMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMissingFieldsOutputMode.FormattingEnabled = True
        Me.cmbMissingFieldsOutputMode.Items.AddRange(New Object() {"Nothing", "Blank Fields", "Best Effort"})
        Me.cmbMissingFieldsOutputMode.Location = New System.Drawing.Point(80, 119)
        Me.cmbMissingFieldsOutputMode.Name = "cmbMissingFieldsOutputMode"
        Me.cmbMissingFieldsOutputMode.Size = New System.Drawing.Size(397, 21)
        Me.cmbMissingFieldsOutputMode.TabIndex = 122
        '
        'lblMissingFieldsOutputModeLabel
        '
        Me.lblMissingFieldsOutputModeLabel.AutoSize = True
        Me.lblMissingFieldsOutputModeLabel.Location = New System.Drawing.Point(6, 122)
        Me.lblMissingFieldsOutputModeLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsOutputModeLabel.Name = "lblMissingFieldsOutputModeLabel"
        Me.lblMissingFieldsOutputModeLabel.Size = New System.Drawing.Size(66, 13)
        Me.lblMissingFieldsOutputModeLabel.TabIndex = 121
        Me.lblMissingFieldsOutputModeLabel.Text = "Text Output:"
        Me.lblMissingFieldsOutputModeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMissingFieldsPopupLabel
        '
        Me.lblMissingFieldsPopupLabel.AutoSize = True
        Me.lblMissingFieldsPopupLabel.Location = New System.Drawing.Point(6, 17)
        Me.lblMissingFieldsPopupLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsPopupLabel.Name = "lblMissingFieldsPopupLabel"
        Me.lblMissingFieldsPopupLabel.Size = New System.Drawing.Size(41, 13)
        Me.lblMissingFieldsPopupLabel.TabIndex = 118
        Me.lblMissingFieldsPopupLabel.Text = "Popup:"
        Me.lblMissingFieldsPopupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMissingFieldsSavePathLabel
        '
        Me.lblMissingFieldsSavePathLabel.AutoSize = True
        Me.lblMissingFieldsSavePathLabel.Location = New System.Drawing.Point(6, 43)
        Me.lblMissingFieldsSavePathLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsSavePathLabel.Name = "lblMissingFieldsSavePathLabel"
        Me.lblMissingFieldsSavePathLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblMissingFieldsSavePathLabel.TabIndex = 103
        Me.lblMissingFieldsSavePathLabel.Text = "Save Path:"
        Me.lblMissingFieldsSavePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMissingFieldsFileNameLabel
        '
        Me.lblMissingFieldsFileNameLabel.AutoSize = True
        Me.lblMissingFieldsFileNameLabel.Location = New System.Drawing.Point(6, 69)
        Me.lblMissingFieldsFileNameLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsFileNameLabel.Name = "lblMissingFieldsFileNameLabel"
        Me.lblMissingFieldsFileNameLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblMissingFieldsFileNameLabel.TabIndex = 105
        Me.lblMissingFieldsFileNameLabel.Text = "File Name:"
        Me.lblMissingFieldsFileNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMissingFieldsDateFormatLabel
        '
        Me.lblMissingFieldsDateFormatLabel.AutoSize = True
        Me.lblMissingFieldsDateFormatLabel.Location = New System.Drawing.Point(6, 95)
        Me.lblMissingFieldsDateFormatLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsDateFormatLabel.Name = "lblMissingFieldsDateFormatLabel"
        Me.lblMissingFieldsDateFormatLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblMissingFieldsDateFormatLabel.TabIndex = 107
        Me.lblMissingFieldsDateFormatLabel.Text = "Date Format:"
        Me.lblMissingFieldsDateFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMissingFieldsPopupMessageLabel
        '
        Me.lblMissingFieldsPopupMessageLabel.AutoSize = True
        Me.lblMissingFieldsPopupMessageLabel.Location = New System.Drawing.Point(186, 17)
        Me.lblMissingFieldsPopupMessageLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsPopupMessageLabel.Name = "lblMissingFieldsPopupMessageLabel"
        Me.lblMissingFieldsPopupMessageLabel.Size = New System.Drawing.Size(53, 13)
        Me.lblMissingFieldsPopupMessageLabel.TabIndex = 118
        Me.lblMissingFieldsPopupMessageLabel.Text = "Message:"
        Me.lblMissingFieldsPopupMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMissingFieldsPopupMessage
        '
        Me.txtMissingFieldsPopupMessage.Location = New System.Drawing.Point(245, 14)
        Me.txtMissingFieldsPopupMessage.Name = "txtMissingFieldsPopupMessage"
        Me.txtMissingFieldsPopupMessage.Size = New System.Drawing.Size(709, 20)
        Me.txtMissingFieldsPopupMessage.TabIndex = 118
        '
        'lblMissingFieldsTimeFormatLabel
        '
        Me.lblMissingFieldsTimeFormatLabel.AutoSize = True
        Me.lblMissingFieldsTimeFormatLabel.Location = New System.Drawing.Point(483, 95)
        Me.lblMissingFieldsTimeFormatLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMissingFieldsTimeFormatLabel.Name = "lblMissingFieldsTimeFormatLabel"
        Me.lblMissingFieldsTimeFormatLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblMissingFieldsTimeFormatLabel.TabIndex = 109
        Me.lblMissingFieldsTimeFormatLabel.Text = "Time Format:"
        Me.lblMissingFieldsTimeFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMissingFieldsPopupEnable
        '
        Me.chkMissingFieldsPopupEnable.Location = New System.Drawing.Point(80, 14)
        Me.chkMissingFieldsPopupEnable.Name = "chkMissingFieldsPopupEnable"
        Me.chkMissingFieldsPopupEnable.Size = New System.Drawing.Size(101, 20)
        Me.chkMissingFieldsPopupEnable.TabIndex = 0
        Me.chkMissingFieldsPopupEnable.Text = "Enable"
        Me.chkMissingFieldsPopupEnable.UseVisualStyleBackColor = True
        '
        'txtMissingFieldsSavePath
        '
        Me.txtMissingFieldsSavePath.Location = New System.Drawing.Point(80, 40)
        Me.txtMissingFieldsSavePath.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.txtMissingFieldsSavePath.Name = "txtMissingFieldsSavePath"
        Me.txtMissingFieldsSavePath.Size = New System.Drawing.Size(847, 20)
        Me.txtMissingFieldsSavePath.TabIndex = 104
        '
        'txtMissingFieldsFileName
        '
        Me.txtMissingFieldsFileName.Location = New System.Drawing.Point(80, 66)
        Me.txtMissingFieldsFileName.Name = "txtMissingFieldsFileName"
        Me.txtMissingFieldsFileName.Size = New System.Drawing.Size(874, 20)
        Me.txtMissingFieldsFileName.TabIndex = 106
        '
        'cmbMissingFieldsDateFormat
        '
        Me.cmbMissingFieldsDateFormat.FormattingEnabled = True
        Me.cmbMissingFieldsDateFormat.Items.AddRange(New Object() {"dd/MM/yy", "dd/MM/yyyy", "dd MMM yyyy", "ddd, dd MMM, yyyy", "dddd, dd MMMM, yyyy", "MM/dd/yy", "MM/dd/yyyy", "yyyy/MM/dd"})
        Me.cmbMissingFieldsDateFormat.Location = New System.Drawing.Point(80, 92)
        Me.cmbMissingFieldsDateFormat.Name = "cmbMissingFieldsDateFormat"
        Me.cmbMissingFieldsDateFormat.Size = New System.Drawing.Size(397, 21)
        Me.cmbMissingFieldsDateFormat.TabIndex = 108
        '
        'cmbMissingFieldsTimeFormat
        '
        Me.cmbMissingFieldsTimeFormat.FormattingEnabled = True
        Me.cmbMissingFieldsTimeFormat.Items.AddRange(New Object() {"hh:mm aa", "hh:mm:ss aa", "HH:mm", "HH:mm:ss"})
        Me.cmbMissingFieldsTimeFormat.Location = New System.Drawing.Point(557, 92)
        Me.cmbMissingFieldsTimeFormat.Name = "cmbMissingFieldsTimeFormat"
        Me.cmbMissingFieldsTimeFormat.Size = New System.Drawing.Size(397, 21)
        Me.cmbMissingFieldsTimeFormat.TabIndex = 110
        '
        'butMissingFieldsSavePathBrowse
        '
        Me.butMissingFieldsSavePathBrowse.Location = New System.Drawing.Point(927, 40)
        Me.butMissingFieldsSavePathBrowse.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.butMissingFieldsSavePathBrowse.Name = "butMissingFieldsSavePathBrowse"
        Me.butMissingFieldsSavePathBrowse.Size = New System.Drawing.Size(27, 20)
        Me.butMissingFieldsSavePathBrowse.TabIndex = 114
        Me.butMissingFieldsSavePathBrowse.Text = "..."
        Me.butMissingFieldsSavePathBrowse.UseVisualStyleBackColor = True
        '
        'gbNoRead
        '
        Me.gbNoRead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbNoRead.Controls.Add(Me.cmbNoReadCapture)
        Me.gbNoRead.Controls.Add(Me.Label23)
        Me.gbNoRead.Controls.Add(Me.cmbNoReadOutputMode)
        Me.gbNoRead.Controls.Add(Me.lblNoReadOutputModeLabel)
        Me.gbNoRead.Controls.Add(Me.lblNoReadPopupLabel)
        Me.gbNoRead.Controls.Add(Me.lblNoReadSavePathLabel)
        Me.gbNoRead.Controls.Add(Me.lblNoReadFileNameLabel)
        Me.gbNoRead.Controls.Add(Me.lblNoReadDateFormatLabel)
        Me.gbNoRead.Controls.Add(Me.lblNoReadPopupMessageLabel)
        Me.gbNoRead.Controls.Add(Me.txtNoReadPopupMessage)
        Me.gbNoRead.Controls.Add(Me.lblNoReadTimeFormatLabel)
        Me.gbNoRead.Controls.Add(Me.chkNoReadPopupEnable)
        Me.gbNoRead.Controls.Add(Me.txtNoReadSavePath)
        Me.gbNoRead.Controls.Add(Me.txtNoReadFileName)
        Me.gbNoRead.Controls.Add(Me.cmbNoReadDateFormat)
        Me.gbNoRead.Controls.Add(Me.cmbNoReadTimeFormat)
        Me.gbNoRead.Controls.Add(Me.butNoReadSavePathBrowse)
        Me.gbNoRead.Location = New System.Drawing.Point(6, 161)
        Me.gbNoRead.Name = "gbNoRead"
        Me.gbNoRead.Size = New System.Drawing.Size(960, 146)
        Me.gbNoRead.TabIndex = 118
        Me.gbNoRead.TabStop = False
        Me.gbNoRead.Text = "Blank MICR Reads"
        '
        'cmbNoReadCapture
        '
        Me.cmbNoReadCapture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNoReadCapture.FormattingEnabled = True
        Me.cmbNoReadCapture.Items.AddRange(New Object() {"Amount", "Account", "Both"})
        Me.cmbNoReadCapture.Location = New System.Drawing.Point(557, 119)
        Me.cmbNoReadCapture.Name = "cmbNoReadCapture"
        Me.cmbNoReadCapture.Size = New System.Drawing.Size(397, 21)
        Me.cmbNoReadCapture.TabIndex = 124
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(483, 122)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 123
        Me.Label23.Text = "Capture:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNoReadOutputMode
        '
        Me.cmbNoReadOutputMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNoReadOutputMode.FormattingEnabled = True
        Me.cmbNoReadOutputMode.Items.AddRange(New Object() {"Nothing", "Value Only", "Blank Fields"})
        Me.cmbNoReadOutputMode.Location = New System.Drawing.Point(81, 119)
        Me.cmbNoReadOutputMode.Name = "cmbNoReadOutputMode"
        Me.cmbNoReadOutputMode.Size = New System.Drawing.Size(396, 21)
        Me.cmbNoReadOutputMode.TabIndex = 120
        '
        'lblNoReadOutputModeLabel
        '
        Me.lblNoReadOutputModeLabel.AutoSize = True
        Me.lblNoReadOutputModeLabel.Location = New System.Drawing.Point(6, 122)
        Me.lblNoReadOutputModeLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadOutputModeLabel.Name = "lblNoReadOutputModeLabel"
        Me.lblNoReadOutputModeLabel.Size = New System.Drawing.Size(66, 13)
        Me.lblNoReadOutputModeLabel.TabIndex = 119
        Me.lblNoReadOutputModeLabel.Text = "Text Output:"
        Me.lblNoReadOutputModeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoReadPopupLabel
        '
        Me.lblNoReadPopupLabel.AutoSize = True
        Me.lblNoReadPopupLabel.Location = New System.Drawing.Point(6, 17)
        Me.lblNoReadPopupLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadPopupLabel.Name = "lblNoReadPopupLabel"
        Me.lblNoReadPopupLabel.Size = New System.Drawing.Size(41, 13)
        Me.lblNoReadPopupLabel.TabIndex = 118
        Me.lblNoReadPopupLabel.Text = "Popup:"
        Me.lblNoReadPopupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoReadSavePathLabel
        '
        Me.lblNoReadSavePathLabel.AutoSize = True
        Me.lblNoReadSavePathLabel.Location = New System.Drawing.Point(6, 43)
        Me.lblNoReadSavePathLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadSavePathLabel.Name = "lblNoReadSavePathLabel"
        Me.lblNoReadSavePathLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblNoReadSavePathLabel.TabIndex = 103
        Me.lblNoReadSavePathLabel.Text = "Save Path:"
        Me.lblNoReadSavePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoReadFileNameLabel
        '
        Me.lblNoReadFileNameLabel.AutoSize = True
        Me.lblNoReadFileNameLabel.Location = New System.Drawing.Point(6, 69)
        Me.lblNoReadFileNameLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadFileNameLabel.Name = "lblNoReadFileNameLabel"
        Me.lblNoReadFileNameLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblNoReadFileNameLabel.TabIndex = 105
        Me.lblNoReadFileNameLabel.Text = "File Name:"
        Me.lblNoReadFileNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoReadDateFormatLabel
        '
        Me.lblNoReadDateFormatLabel.AutoSize = True
        Me.lblNoReadDateFormatLabel.Location = New System.Drawing.Point(6, 95)
        Me.lblNoReadDateFormatLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadDateFormatLabel.Name = "lblNoReadDateFormatLabel"
        Me.lblNoReadDateFormatLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblNoReadDateFormatLabel.TabIndex = 107
        Me.lblNoReadDateFormatLabel.Text = "Date Format:"
        Me.lblNoReadDateFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoReadPopupMessageLabel
        '
        Me.lblNoReadPopupMessageLabel.AutoSize = True
        Me.lblNoReadPopupMessageLabel.Location = New System.Drawing.Point(186, 17)
        Me.lblNoReadPopupMessageLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadPopupMessageLabel.Name = "lblNoReadPopupMessageLabel"
        Me.lblNoReadPopupMessageLabel.Size = New System.Drawing.Size(53, 13)
        Me.lblNoReadPopupMessageLabel.TabIndex = 118
        Me.lblNoReadPopupMessageLabel.Text = "Message:"
        Me.lblNoReadPopupMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNoReadPopupMessage
        '
        Me.txtNoReadPopupMessage.Location = New System.Drawing.Point(245, 14)
        Me.txtNoReadPopupMessage.Name = "txtNoReadPopupMessage"
        Me.txtNoReadPopupMessage.Size = New System.Drawing.Size(709, 20)
        Me.txtNoReadPopupMessage.TabIndex = 118
        '
        'lblNoReadTimeFormatLabel
        '
        Me.lblNoReadTimeFormatLabel.AutoSize = True
        Me.lblNoReadTimeFormatLabel.Location = New System.Drawing.Point(483, 95)
        Me.lblNoReadTimeFormatLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNoReadTimeFormatLabel.Name = "lblNoReadTimeFormatLabel"
        Me.lblNoReadTimeFormatLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblNoReadTimeFormatLabel.TabIndex = 109
        Me.lblNoReadTimeFormatLabel.Text = "Time Format:"
        Me.lblNoReadTimeFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNoReadPopupEnable
        '
        Me.chkNoReadPopupEnable.Location = New System.Drawing.Point(81, 14)
        Me.chkNoReadPopupEnable.Name = "chkNoReadPopupEnable"
        Me.chkNoReadPopupEnable.Size = New System.Drawing.Size(101, 20)
        Me.chkNoReadPopupEnable.TabIndex = 0
        Me.chkNoReadPopupEnable.Text = "Enable"
        Me.chkNoReadPopupEnable.UseVisualStyleBackColor = True
        '
        'txtNoReadSavePath
        '
        Me.txtNoReadSavePath.Location = New System.Drawing.Point(81, 40)
        Me.txtNoReadSavePath.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.txtNoReadSavePath.Name = "txtNoReadSavePath"
        Me.txtNoReadSavePath.Size = New System.Drawing.Size(846, 20)
        Me.txtNoReadSavePath.TabIndex = 104
        '
        'txtNoReadFileName
        '
        Me.txtNoReadFileName.Location = New System.Drawing.Point(81, 66)
        Me.txtNoReadFileName.Name = "txtNoReadFileName"
        Me.txtNoReadFileName.Size = New System.Drawing.Size(873, 20)
        Me.txtNoReadFileName.TabIndex = 106
        '
        'cmbNoReadDateFormat
        '
        Me.cmbNoReadDateFormat.FormattingEnabled = True
        Me.cmbNoReadDateFormat.Items.AddRange(New Object() {"dd/MM/yy", "dd/MM/yyyy", "dd MMM yyyy", "ddd, dd MMM, yyyy", "dddd, dd MMMM, yyyy", "MM/dd/yy", "MM/dd/yyyy", "yyyy/MM/dd"})
        Me.cmbNoReadDateFormat.Location = New System.Drawing.Point(81, 92)
        Me.cmbNoReadDateFormat.Name = "cmbNoReadDateFormat"
        Me.cmbNoReadDateFormat.Size = New System.Drawing.Size(396, 21)
        Me.cmbNoReadDateFormat.TabIndex = 108
        '
        'cmbNoReadTimeFormat
        '
        Me.cmbNoReadTimeFormat.FormattingEnabled = True
        Me.cmbNoReadTimeFormat.Items.AddRange(New Object() {"hh:mm aa", "hh:mm:ss aa", "HH:mm", "HH:mm:ss"})
        Me.cmbNoReadTimeFormat.Location = New System.Drawing.Point(557, 92)
        Me.cmbNoReadTimeFormat.Name = "cmbNoReadTimeFormat"
        Me.cmbNoReadTimeFormat.Size = New System.Drawing.Size(397, 21)
        Me.cmbNoReadTimeFormat.TabIndex = 110
        '
        'butNoReadSavePathBrowse
        '
        Me.butNoReadSavePathBrowse.Location = New System.Drawing.Point(927, 39)
        Me.butNoReadSavePathBrowse.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.butNoReadSavePathBrowse.Name = "butNoReadSavePathBrowse"
        Me.butNoReadSavePathBrowse.Size = New System.Drawing.Size(27, 20)
        Me.butNoReadSavePathBrowse.TabIndex = 114
        Me.butNoReadSavePathBrowse.Text = "..."
        Me.butNoReadSavePathBrowse.UseVisualStyleBackColor = True
        '
        'gbFileNameVariablesList
        '
        Me.gbFileNameVariablesList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFileNameVariablesList.Controls.Add(Me.Label10)
        Me.gbFileNameVariablesList.Location = New System.Drawing.Point(795, 466)
        Me.gbFileNameVariablesList.Name = "gbFileNameVariablesList"
        Me.gbFileNameVariablesList.Size = New System.Drawing.Size(171, 125)
        Me.gbFileNameVariablesList.TabIndex = 117
        Me.gbFileNameVariablesList.TabStop = False
        Me.gbFileNameVariablesList.Text = "Filename Variable List"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(6, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(159, 106)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "%d = Date" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%t = Time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n = Scan number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%s = Sid" & _
            "e (BACK or FRONT)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%h = Device serial number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%% = ""%"" literal"
        '
        'gbTimeDateFormatReference
        '
        Me.gbTimeDateFormatReference.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTimeDateFormatReference.Controls.Add(Me.TableLayoutPanel1)
        Me.gbTimeDateFormatReference.Location = New System.Drawing.Point(6, 466)
        Me.gbTimeDateFormatReference.Name = "gbTimeDateFormatReference"
        Me.gbTimeDateFormatReference.Size = New System.Drawing.Size(783, 125)
        Me.gbTimeDateFormatReference.TabIndex = 116
        Me.gbTimeDateFormatReference.TabStop = False
        Me.gbTimeDateFormatReference.Text = "Time/Date Format Reference"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(777, 106)
        Me.TableLayoutPanel1.TabIndex = 114
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Location = New System.Drawing.Point(521, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(253, 106)
        Me.Label18.TabIndex = 113
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(253, 106)
        Me.Label9.TabIndex = 111
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(262, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(253, 106)
        Me.Label8.TabIndex = 112
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'gbBadRead
        '
        Me.gbBadRead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBadRead.Controls.Add(Me.cmbBadReadOutputMode)
        Me.gbBadRead.Controls.Add(Me.lblBadReadOutputModeLabel)
        Me.gbBadRead.Controls.Add(Me.lblBadReadPopupLabel)
        Me.gbBadRead.Controls.Add(Me.lblBadReadSavePathLabel)
        Me.gbBadRead.Controls.Add(Me.lblBadReadFileNameLabel)
        Me.gbBadRead.Controls.Add(Me.lblBadReadDateFormatLabel)
        Me.gbBadRead.Controls.Add(Me.lblBadReadPopupMessageLabel)
        Me.gbBadRead.Controls.Add(Me.txtBadReadPopupMessage)
        Me.gbBadRead.Controls.Add(Me.lblBadReadTimeFormatLabel)
        Me.gbBadRead.Controls.Add(Me.chkBadReadPopupEnable)
        Me.gbBadRead.Controls.Add(Me.txtBadReadSavePath)
        Me.gbBadRead.Controls.Add(Me.txtBadReadFileName)
        Me.gbBadRead.Controls.Add(Me.cmbBadReadDateFormat)
        Me.gbBadRead.Controls.Add(Me.cmbBadReadTimeFormat)
        Me.gbBadRead.Controls.Add(Me.butBadReadSavePathBrowse)
        Me.gbBadRead.Location = New System.Drawing.Point(6, 10)
        Me.gbBadRead.Name = "gbBadRead"
        Me.gbBadRead.Size = New System.Drawing.Size(960, 145)
        Me.gbBadRead.TabIndex = 1
        Me.gbBadRead.TabStop = False
        Me.gbBadRead.Text = "Bad MICR Reads"
        '
        'cmbBadReadOutputMode
        '
        Me.cmbBadReadOutputMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBadReadOutputMode.FormattingEnabled = True
        Me.cmbBadReadOutputMode.Items.AddRange(New Object() {"Nothing", "Blank Fields", "Best Effort"})
        Me.cmbBadReadOutputMode.Location = New System.Drawing.Point(80, 119)
        Me.cmbBadReadOutputMode.Name = "cmbBadReadOutputMode"
        Me.cmbBadReadOutputMode.Size = New System.Drawing.Size(397, 21)
        Me.cmbBadReadOutputMode.TabIndex = 122
        '
        'lblBadReadOutputModeLabel
        '
        Me.lblBadReadOutputModeLabel.AutoSize = True
        Me.lblBadReadOutputModeLabel.Location = New System.Drawing.Point(6, 122)
        Me.lblBadReadOutputModeLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadOutputModeLabel.Name = "lblBadReadOutputModeLabel"
        Me.lblBadReadOutputModeLabel.Size = New System.Drawing.Size(66, 13)
        Me.lblBadReadOutputModeLabel.TabIndex = 121
        Me.lblBadReadOutputModeLabel.Text = "Text Output:"
        Me.lblBadReadOutputModeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBadReadPopupLabel
        '
        Me.lblBadReadPopupLabel.AutoSize = True
        Me.lblBadReadPopupLabel.Location = New System.Drawing.Point(6, 17)
        Me.lblBadReadPopupLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadPopupLabel.Name = "lblBadReadPopupLabel"
        Me.lblBadReadPopupLabel.Size = New System.Drawing.Size(41, 13)
        Me.lblBadReadPopupLabel.TabIndex = 118
        Me.lblBadReadPopupLabel.Text = "Popup:"
        Me.lblBadReadPopupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBadReadSavePathLabel
        '
        Me.lblBadReadSavePathLabel.AutoSize = True
        Me.lblBadReadSavePathLabel.Location = New System.Drawing.Point(6, 43)
        Me.lblBadReadSavePathLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadSavePathLabel.Name = "lblBadReadSavePathLabel"
        Me.lblBadReadSavePathLabel.Size = New System.Drawing.Size(60, 13)
        Me.lblBadReadSavePathLabel.TabIndex = 103
        Me.lblBadReadSavePathLabel.Text = "Save Path:"
        Me.lblBadReadSavePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBadReadFileNameLabel
        '
        Me.lblBadReadFileNameLabel.AutoSize = True
        Me.lblBadReadFileNameLabel.Location = New System.Drawing.Point(6, 69)
        Me.lblBadReadFileNameLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadFileNameLabel.Name = "lblBadReadFileNameLabel"
        Me.lblBadReadFileNameLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblBadReadFileNameLabel.TabIndex = 105
        Me.lblBadReadFileNameLabel.Text = "File Name:"
        Me.lblBadReadFileNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBadReadDateFormatLabel
        '
        Me.lblBadReadDateFormatLabel.AutoSize = True
        Me.lblBadReadDateFormatLabel.Location = New System.Drawing.Point(6, 95)
        Me.lblBadReadDateFormatLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadDateFormatLabel.Name = "lblBadReadDateFormatLabel"
        Me.lblBadReadDateFormatLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblBadReadDateFormatLabel.TabIndex = 107
        Me.lblBadReadDateFormatLabel.Text = "Date Format:"
        Me.lblBadReadDateFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBadReadPopupMessageLabel
        '
        Me.lblBadReadPopupMessageLabel.AutoSize = True
        Me.lblBadReadPopupMessageLabel.Location = New System.Drawing.Point(186, 17)
        Me.lblBadReadPopupMessageLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadPopupMessageLabel.Name = "lblBadReadPopupMessageLabel"
        Me.lblBadReadPopupMessageLabel.Size = New System.Drawing.Size(53, 13)
        Me.lblBadReadPopupMessageLabel.TabIndex = 118
        Me.lblBadReadPopupMessageLabel.Text = "Message:"
        Me.lblBadReadPopupMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBadReadPopupMessage
        '
        Me.txtBadReadPopupMessage.Location = New System.Drawing.Point(245, 14)
        Me.txtBadReadPopupMessage.Name = "txtBadReadPopupMessage"
        Me.txtBadReadPopupMessage.Size = New System.Drawing.Size(709, 20)
        Me.txtBadReadPopupMessage.TabIndex = 118
        '
        'lblBadReadTimeFormatLabel
        '
        Me.lblBadReadTimeFormatLabel.AutoSize = True
        Me.lblBadReadTimeFormatLabel.Location = New System.Drawing.Point(483, 95)
        Me.lblBadReadTimeFormatLabel.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBadReadTimeFormatLabel.Name = "lblBadReadTimeFormatLabel"
        Me.lblBadReadTimeFormatLabel.Size = New System.Drawing.Size(68, 13)
        Me.lblBadReadTimeFormatLabel.TabIndex = 109
        Me.lblBadReadTimeFormatLabel.Text = "Time Format:"
        Me.lblBadReadTimeFormatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkBadReadPopupEnable
        '
        Me.chkBadReadPopupEnable.Location = New System.Drawing.Point(80, 14)
        Me.chkBadReadPopupEnable.Name = "chkBadReadPopupEnable"
        Me.chkBadReadPopupEnable.Size = New System.Drawing.Size(101, 20)
        Me.chkBadReadPopupEnable.TabIndex = 0
        Me.chkBadReadPopupEnable.Text = "Enable"
        Me.chkBadReadPopupEnable.UseVisualStyleBackColor = True
        '
        'txtBadReadSavePath
        '
        Me.txtBadReadSavePath.Location = New System.Drawing.Point(80, 40)
        Me.txtBadReadSavePath.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.txtBadReadSavePath.Name = "txtBadReadSavePath"
        Me.txtBadReadSavePath.Size = New System.Drawing.Size(847, 20)
        Me.txtBadReadSavePath.TabIndex = 104
        '
        'txtBadReadFileName
        '
        Me.txtBadReadFileName.Location = New System.Drawing.Point(80, 66)
        Me.txtBadReadFileName.Name = "txtBadReadFileName"
        Me.txtBadReadFileName.Size = New System.Drawing.Size(874, 20)
        Me.txtBadReadFileName.TabIndex = 106
        '
        'cmbBadReadDateFormat
        '
        Me.cmbBadReadDateFormat.FormattingEnabled = True
        Me.cmbBadReadDateFormat.Items.AddRange(New Object() {"dd/MM/yy", "dd/MM/yyyy", "dd MMM yyyy", "ddd, dd MMM, yyyy", "dddd, dd MMMM, yyyy", "MM/dd/yy", "MM/dd/yyyy", "yyyy/MM/dd"})
        Me.cmbBadReadDateFormat.Location = New System.Drawing.Point(80, 92)
        Me.cmbBadReadDateFormat.Name = "cmbBadReadDateFormat"
        Me.cmbBadReadDateFormat.Size = New System.Drawing.Size(397, 21)
        Me.cmbBadReadDateFormat.TabIndex = 108
        '
        'cmbBadReadTimeFormat
        '
        Me.cmbBadReadTimeFormat.FormattingEnabled = True
        Me.cmbBadReadTimeFormat.Items.AddRange(New Object() {"hh:mm aa", "hh:mm:ss aa", "HH:mm", "HH:mm:ss"})
        Me.cmbBadReadTimeFormat.Location = New System.Drawing.Point(557, 92)
        Me.cmbBadReadTimeFormat.Name = "cmbBadReadTimeFormat"
        Me.cmbBadReadTimeFormat.Size = New System.Drawing.Size(397, 21)
        Me.cmbBadReadTimeFormat.TabIndex = 110
        '
        'butBadReadSavePathBrowse
        '
        Me.butBadReadSavePathBrowse.Location = New System.Drawing.Point(927, 40)
        Me.butBadReadSavePathBrowse.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.butBadReadSavePathBrowse.Name = "butBadReadSavePathBrowse"
        Me.butBadReadSavePathBrowse.Size = New System.Drawing.Size(27, 20)
        Me.butBadReadSavePathBrowse.TabIndex = 114
        Me.butBadReadSavePathBrowse.Text = "..."
        Me.butBadReadSavePathBrowse.UseVisualStyleBackColor = True
        '
        'tpSecuritySettings
        '
        Me.tpSecuritySettings.BackColor = System.Drawing.Color.White
        Me.tpSecuritySettings.Controls.Add(Me.gbPassword)
        Me.tpSecuritySettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpSecuritySettings.Location = New System.Drawing.Point(4, 25)
        Me.tpSecuritySettings.Name = "tpSecuritySettings"
        Me.tpSecuritySettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSecuritySettings.Size = New System.Drawing.Size(972, 632)
        Me.tpSecuritySettings.TabIndex = 3
        Me.tpSecuritySettings.Text = "Security"
        Me.tpSecuritySettings.UseVisualStyleBackColor = True
        '
        'gbPassword
        '
        Me.gbPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPassword.Controls.Add(Me.txtConfirmPass)
        Me.gbPassword.Controls.Add(Me.txtNewPass)
        Me.gbPassword.Controls.Add(Me.txtOldPass)
        Me.gbPassword.Controls.Add(Me.lblConfirmPass)
        Me.gbPassword.Controls.Add(Me.lblNewPass)
        Me.gbPassword.Controls.Add(Me.lblOldPass)
        Me.gbPassword.Location = New System.Drawing.Point(6, 6)
        Me.gbPassword.Name = "gbPassword"
        Me.gbPassword.Size = New System.Drawing.Size(960, 173)
        Me.gbPassword.TabIndex = 81
        Me.gbPassword.TabStop = False
        Me.gbPassword.Text = "Password Settings"
        '
        'txtConfirmPass
        '
        Me.txtConfirmPass.Location = New System.Drawing.Point(167, 114)
        Me.txtConfirmPass.Name = "txtConfirmPass"
        Me.txtConfirmPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPass.Size = New System.Drawing.Size(304, 20)
        Me.txtConfirmPass.TabIndex = 60
        '
        'txtNewPass
        '
        Me.txtNewPass.Location = New System.Drawing.Point(167, 74)
        Me.txtNewPass.Name = "txtNewPass"
        Me.txtNewPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPass.Size = New System.Drawing.Size(304, 20)
        Me.txtNewPass.TabIndex = 59
        '
        'txtOldPass
        '
        Me.txtOldPass.Location = New System.Drawing.Point(167, 36)
        Me.txtOldPass.Name = "txtOldPass"
        Me.txtOldPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPass.Size = New System.Drawing.Size(304, 20)
        Me.txtOldPass.TabIndex = 58
        '
        'lblConfirmPass
        '
        Me.lblConfirmPass.AutoSize = True
        Me.lblConfirmPass.Location = New System.Drawing.Point(15, 115)
        Me.lblConfirmPass.Name = "lblConfirmPass"
        Me.lblConfirmPass.Size = New System.Drawing.Size(116, 13)
        Me.lblConfirmPass.TabIndex = 57
        Me.lblConfirmPass.Text = "Confirm New Password"
        '
        'lblNewPass
        '
        Me.lblNewPass.AutoSize = True
        Me.lblNewPass.Location = New System.Drawing.Point(15, 75)
        Me.lblNewPass.Name = "lblNewPass"
        Me.lblNewPass.Size = New System.Drawing.Size(78, 13)
        Me.lblNewPass.TabIndex = 55
        Me.lblNewPass.Text = "New Password"
        '
        'lblOldPass
        '
        Me.lblOldPass.AutoSize = True
        Me.lblOldPass.Location = New System.Drawing.Point(15, 37)
        Me.lblOldPass.Name = "lblOldPass"
        Me.lblOldPass.Size = New System.Drawing.Size(72, 13)
        Me.lblOldPass.TabIndex = 52
        Me.lblOldPass.Text = "Old Password"
        '
        'tpAppModeSettings
        '
        Me.tpAppModeSettings.Controls.Add(Me.gbAppMode)
        Me.tpAppModeSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpAppModeSettings.Location = New System.Drawing.Point(4, 25)
        Me.tpAppModeSettings.Name = "tpAppModeSettings"
        Me.tpAppModeSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAppModeSettings.Size = New System.Drawing.Size(972, 632)
        Me.tpAppModeSettings.TabIndex = 9
        Me.tpAppModeSettings.Text = "Mode"
        Me.tpAppModeSettings.UseVisualStyleBackColor = True
        '
        'gbAppMode
        '
        Me.gbAppMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAppMode.Controls.Add(Me.Label4)
        Me.gbAppMode.Controls.Add(Me.Label7)
        Me.gbAppMode.Controls.Add(Me.rbAppModeDesktopSilent)
        Me.gbAppMode.Controls.Add(Me.txtAppModeMultiServerSettingsPath)
        Me.gbAppMode.Controls.Add(Me.lblAppModeMultiServerSettingsPathLabel)
        Me.gbAppMode.Controls.Add(Me.Label6)
        Me.gbAppMode.Controls.Add(Me.Label5)
        Me.gbAppMode.Controls.Add(Me.Label3)
        Me.gbAppMode.Controls.Add(Me.lblAppModeMultiServerDescriptionLabel)
        Me.gbAppMode.Controls.Add(Me.lblAppModeSingleServerDescriptionLabel)
        Me.gbAppMode.Controls.Add(Me.lblAppModeDesktopDescriptionLabel)
        Me.gbAppMode.Controls.Add(Me.rbAppModeMultiServer)
        Me.gbAppMode.Controls.Add(Me.rbAppModeSingleServer)
        Me.gbAppMode.Controls.Add(Me.rbAppModeDesktop)
        Me.gbAppMode.Location = New System.Drawing.Point(6, 6)
        Me.gbAppMode.Name = "gbAppMode"
        Me.gbAppMode.Size = New System.Drawing.Size(960, 441)
        Me.gbAppMode.TabIndex = 2
        Me.gbAppMode.TabStop = False
        Me.gbAppMode.Text = "Application Mode"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(30, 235)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(814, 13)
        Me.Label4.TabIndex = 125
        Me.Label4.Text = "This mode is similar to the Desktop Mode, but provides no popups or user interfac" & _
            "es to the end user. A splash screen is displayed."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(30, 213)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 13)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Desktop mode - Silent"
        '
        'rbAppModeDesktopSilent
        '
        Me.rbAppModeDesktopSilent.AutoSize = True
        Me.rbAppModeDesktopSilent.Location = New System.Drawing.Point(33, 42)
        Me.rbAppModeDesktopSilent.Name = "rbAppModeDesktopSilent"
        Me.rbAppModeDesktopSilent.Size = New System.Drawing.Size(129, 17)
        Me.rbAppModeDesktopSilent.TabIndex = 124
        Me.rbAppModeDesktopSilent.Text = "Desktop mode - Silent"
        Me.rbAppModeDesktopSilent.UseVisualStyleBackColor = True
        '
        'txtAppModeMultiServerSettingsPath
        '
        Me.txtAppModeMultiServerSettingsPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAppModeMultiServerSettingsPath.Location = New System.Drawing.Point(149, 113)
        Me.txtAppModeMultiServerSettingsPath.Name = "txtAppModeMultiServerSettingsPath"
        Me.txtAppModeMultiServerSettingsPath.Size = New System.Drawing.Size(805, 20)
        Me.txtAppModeMultiServerSettingsPath.TabIndex = 123
        '
        'lblAppModeMultiServerSettingsPathLabel
        '
        Me.lblAppModeMultiServerSettingsPathLabel.AutoSize = True
        Me.lblAppModeMultiServerSettingsPathLabel.Location = New System.Drawing.Point(70, 116)
        Me.lblAppModeMultiServerSettingsPathLabel.Name = "lblAppModeMultiServerSettingsPathLabel"
        Me.lblAppModeMultiServerSettingsPathLabel.Size = New System.Drawing.Size(73, 13)
        Me.lblAppModeMultiServerSettingsPathLabel.TabIndex = 122
        Me.lblAppModeMultiServerSettingsPathLabel.Text = "Settings Path:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(30, 329)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(231, 13)
        Me.Label6.TabIndex = 121
        Me.Label6.Text = "Multiple-Server Terminal Services mode"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 257)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(178, 13)
        Me.Label5.TabIndex = 120
        Me.Label5.Text = "Single-Server Multi User mode"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(30, 152)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.Label3.Name = "Label3"
    End Sub
#End Region
End Class
