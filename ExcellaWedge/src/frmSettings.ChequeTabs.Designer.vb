Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeChequeTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.chkAddSerialToFileName.Name = "chkAddSerialToFileName"
        Me.chkAddSerialToFileName.Size = New System.Drawing.Size(98, 19)
        Me.chkAddSerialToFileName.TabIndex = 68
        Me.chkAddSerialToFileName.Text = "Device Serial"
        Me.txtBackImageSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBackImageSuffix.Location = New System.Drawing.Point(190, 91)
        Me.txtBackImageSuffix.Name = "txtBackImageSuffix"
        Me.txtBackImageSuffix.Size = New System.Drawing.Size(94, 21)
        Me.txtBackImageSuffix.TabIndex = 67
        Me.txtBackImageSuffix.Text = "_BACK"
        Me.lblBackImageSuffix.Location = New System.Drawing.Point(188, 72)
        Me.lblBackImageSuffix.Name = "lblBackImageSuffix"
        Me.lblBackImageSuffix.Size = New System.Drawing.Size(108, 19)
        Me.lblBackImageSuffix.TabIndex = 66
        Me.lblBackImageSuffix.Text = "Back Image Suffix"
        Me.txtFrontImageSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFrontImageSuffix.Location = New System.Drawing.Point(59, 91)
        Me.txtFrontImageSuffix.Name = "txtFrontImageSuffix"
        Me.txtFrontImageSuffix.Size = New System.Drawing.Size(94, 21)
        Me.txtFrontImageSuffix.TabIndex = 65
        Me.txtFrontImageSuffix.Text = "_FRONT"
        Me.lblFrontImageSuffix.Location = New System.Drawing.Point(56, 72)
        Me.lblFrontImageSuffix.Name = "lblFrontImageSuffix"
        Me.lblFrontImageSuffix.Size = New System.Drawing.Size(108, 19)
        Me.lblFrontImageSuffix.TabIndex = 64
        Me.lblFrontImageSuffix.Text = "Front Image Suffix"
        Me.chkAddTimeToFileName.AutoSize = True
        Me.chkAddTimeToFileName.Checked = True
        Me.chkAddTimeToFileName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddTimeToFileName.Location = New System.Drawing.Point(299, 118)
        Me.chkAddTimeToFileName.Name = "chkAddTimeToFileName"
        Me.chkAddTimeToFileName.Size = New System.Drawing.Size(54, 19)
        Me.chkAddTimeToFileName.TabIndex = 63
        Me.chkAddTimeToFileName.Text = "Time"
        Me.chkAddDateToFileName.AutoSize = True
        Me.chkAddDateToFileName.Checked = True
        Me.chkAddDateToFileName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddDateToFileName.Location = New System.Drawing.Point(241, 118)
        Me.chkAddDateToFileName.Name = "chkAddDateToFileName"
        Me.chkAddDateToFileName.Size = New System.Drawing.Size(52, 19)
        Me.chkAddDateToFileName.TabIndex = 62
        Me.chkAddDateToFileName.Text = "Date"
        Me.chkAddAccNo.AutoSize = True
        Me.chkAddAccNo.Checked = True
        Me.chkAddAccNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddAccNo.Location = New System.Drawing.Point(187, 118)
        Me.chkAddAccNo.Name = "chkAddAccNo"
        Me.chkAddAccNo.Size = New System.Drawing.Size(48, 19)
        Me.chkAddAccNo.TabIndex = 61
        Me.chkAddAccNo.Text = "Acct"
        Me.chkAddBsbNo.AutoSize = True
        Me.chkAddBsbNo.Checked = True
        Me.chkAddBsbNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddBsbNo.Location = New System.Drawing.Point(131, 118)
        Me.chkAddBsbNo.Name = "chkAddBsbNo"
        Me.chkAddBsbNo.Size = New System.Drawing.Size(50, 19)
        Me.chkAddBsbNo.TabIndex = 60
        Me.chkAddBsbNo.Text = "BSB"
        Me.chkAddChequeNo.AutoSize = True
        Me.chkAddChequeNo.Checked = True
        Me.chkAddChequeNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddChequeNo.Location = New System.Drawing.Point(59, 118)
        Me.chkAddChequeNo.Name = "chkAddChequeNo"
        Me.chkAddChequeNo.Size = New System.Drawing.Size(66, 19)
        Me.chkAddChequeNo.TabIndex = 59
        Me.chkAddChequeNo.Text = "Chk No"
        Me.txtImageFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImageFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImageFileName.Location = New System.Drawing.Point(59, 48)
        Me.txtImageFileName.Name = "txtImageFileName"
        Me.txtImageFileName.Size = New System.Drawing.Size(612, 21)
        Me.txtImageFileName.TabIndex = 53
        Me.lblImageFileName.Location = New System.Drawing.Point(12, 49)
        Me.lblImageFileName.Name = "lblImageFileName"
        Me.lblImageFileName.Size = New System.Drawing.Size(41, 23)
        Me.lblImageFileName.TabIndex = 52
        Me.lblImageFileName.Text = "Name"
        Me.btnImagePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImagePath.Location = New System.Drawing.Point(677, 21)
        Me.btnImagePath.Name = "btnImagePath"
        Me.btnImagePath.Size = New System.Drawing.Size(28, 27)
        Me.btnImagePath.TabIndex = 51
        Me.btnImagePath.Text = "..."
        Me.btnImagePath.UseVisualStyleBackColor = True
        Me.txtImagePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImagePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImagePath.Location = New System.Drawing.Point(59, 21)
        Me.txtImagePath.Name = "txtImagePath"
        Me.txtImagePath.Size = New System.Drawing.Size(612, 21)
        Me.txtImagePath.TabIndex = 50
        Me.lblImagePath.Location = New System.Drawing.Point(12, 23)
        Me.lblImagePath.Name = "lblImagePath"
        Me.lblImagePath.Size = New System.Drawing.Size(41, 23)
        Me.lblImagePath.TabIndex = 0
        Me.lblImagePath.Text = "Path"
        Me.txtOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutput.BackColor = System.Drawing.Color.White
        Me.txtOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.Location = New System.Drawing.Point(15, 234)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(709, 21)
        Me.txtOutput.TabIndex = 59
        Me.grpFinalPreSuf.Controls.Add(Me.radPrefixFinal)
        Me.grpFinalPreSuf.Controls.Add(Me.radSuffixFinal)
        Me.grpFinalPreSuf.Location = New System.Drawing.Point(150, 209)
        Me.grpFinalPreSuf.Name = "grpFinalPreSuf"
        Me.grpFinalPreSuf.Size = New System.Drawing.Size(112, 23)
        Me.grpFinalPreSuf.TabIndex = 88
        Me.grpFinalPreSuf.TabStop = False
        Me.grpFinalPreSuf.Visible = False
        Me.radPrefixFinal.AutoSize = True
        Me.radPrefixFinal.Location = New System.Drawing.Point(6, 2)
        Me.radPrefixFinal.Name = "radPrefixFinal"
        Me.radPrefixFinal.Size = New System.Drawing.Size(51, 17)
        Me.radPrefixFinal.TabIndex = 19
        Me.radPrefixFinal.Text = "Prefix"
        Me.radPrefixFinal.UseVisualStyleBackColor = True
        Me.radSuffixFinal.AutoSize = True
        Me.radSuffixFinal.Checked = True
        Me.radSuffixFinal.Location = New System.Drawing.Point(57, 2)
        Me.radSuffixFinal.Name = "radSuffixFinal"
        Me.radSuffixFinal.Size = New System.Drawing.Size(51, 17)
        Me.radSuffixFinal.TabIndex = 20
        Me.radSuffixFinal.TabStop = True
        Me.radSuffixFinal.Text = "Suffix"
        Me.radSuffixFinal.UseVisualStyleBackColor = True
        Me.grpAsciiTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAsciiTable.Controls.Add(Me.btnExtendedAscii)
        Me.grpAsciiTable.Controls.Add(Me.btnAscii)
        Me.grpAsciiTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAsciiTable.Location = New System.Drawing.Point(730, 52)
        Me.grpAsciiTable.Name = "grpAsciiTable"
        Me.grpAsciiTable.Size = New System.Drawing.Size(236, 50)
        Me.grpAsciiTable.TabIndex = 76
        Me.grpAsciiTable.TabStop = False
        Me.grpAsciiTable.Text = "Display ASCII Tables"
        Me.btnExtendedAscii.Location = New System.Drawing.Point(113, 17)
        Me.btnExtendedAscii.Name = "btnExtendedAscii"
        Me.btnExtendedAscii.Size = New System.Drawing.Size(106, 27)
        Me.btnExtendedAscii.TabIndex = 2
        Me.btnExtendedAscii.Text = "Extended"
        Me.btnExtendedAscii.UseVisualStyleBackColor = True
        Me.btnAscii.Location = New System.Drawing.Point(16, 17)
        Me.btnAscii.Name = "btnAscii"
        Me.btnAscii.Size = New System.Drawing.Size(90, 27)
        Me.btnAscii.TabIndex = 0
        Me.btnAscii.Text = "Standard"
        Me.btnAscii.UseVisualStyleBackColor = True
        Me.grpBuiltInSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBuiltInSetting.Controls.Add(Me.btnRemoveETX)
        Me.grpBuiltInSetting.Controls.Add(Me.btnAddETX)
        Me.grpBuiltInSetting.Controls.Add(Me.btnRemoveSTX)
        Me.grpBuiltInSetting.Controls.Add(Me.btnAddSTX)
        Me.grpBuiltInSetting.Controls.Add(Me.btnRemoveSpace)
        Me.grpBuiltInSetting.Controls.Add(Me.btnAddSpace)
        Me.grpBuiltInSetting.Controls.Add(Me.btnRemoveCRLF)
        Me.grpBuiltInSetting.Controls.Add(Me.btnAddCRLF)
        Me.grpBuiltInSetting.Controls.Add(Me.btnRemoveCR)
        Me.grpBuiltInSetting.Controls.Add(Me.btnAddCR)
        Me.grpBuiltInSetting.Controls.Add(Me.btnRemoveTAB)
        Me.grpBuiltInSetting.Controls.Add(Me.btnAddTAB)
        Me.grpBuiltInSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpBuiltInSetting.Location = New System.Drawing.Point(730, 100)
        Me.grpBuiltInSetting.Name = "grpBuiltInSetting"
        Me.grpBuiltInSetting.Size = New System.Drawing.Size(236, 222)
        Me.grpBuiltInSetting.TabIndex = 78
        Me.grpBuiltInSetting.TabStop = False
        Me.grpBuiltInSetting.Text = "Built-in Formats"
        Me.btnRemoveETX.Location = New System.Drawing.Point(113, 184)
        Me.btnRemoveETX.Name = "btnRemoveETX"
        Me.btnRemoveETX.Size = New System.Drawing.Size(107, 27)
        Me.btnRemoveETX.TabIndex = 13
        Me.btnRemoveETX.Text = "Remove ETX"
        Me.btnRemoveETX.UseVisualStyleBackColor = True
        Me.btnAddETX.Location = New System.Drawing.Point(16, 184)
        Me.btnAddETX.Name = "btnAddETX"
        Me.btnAddETX.Size = New System.Drawing.Size(90, 27)
        Me.btnAddETX.TabIndex = 12
        Me.btnAddETX.Text = "Add ETX"
        Me.btnAddETX.UseVisualStyleBackColor = True
        Me.btnRemoveSTX.Location = New System.Drawing.Point(113, 151)
        Me.btnRemoveSTX.Name = "btnRemoveSTX"
        Me.btnRemoveSTX.Size = New System.Drawing.Size(107, 27)
        Me.btnRemoveSTX.TabIndex = 11
        Me.btnRemoveSTX.Text = "Remove STX"
        Me.btnRemoveSTX.UseVisualStyleBackColor = True
        Me.btnAddSTX.Location = New System.Drawing.Point(16, 151)
        Me.btnAddSTX.Name = "btnAddSTX"
        Me.btnAddSTX.Size = New System.Drawing.Size(90, 27)
        Me.btnAddSTX.TabIndex = 10
        Me.btnAddSTX.Text = "Add STX"
        Me.btnAddSTX.UseVisualStyleBackColor = True
        Me.btnRemoveSpace.Location = New System.Drawing.Point(113, 118)
        Me.btnRemoveSpace.Name = "btnRemoveSpace"
        Me.btnRemoveSpace.Size = New System.Drawing.Size(106, 27)
        Me.btnRemoveSpace.TabIndex = 7
        Me.btnRemoveSpace.Text = "Remove SPACE"
        Me.btnRemoveSpace.UseVisualStyleBackColor = True
        Me.btnAddSpace.Location = New System.Drawing.Point(16, 118)
        Me.btnAddSpace.Name = "btnAddSpace"
        Me.btnAddSpace.Size = New System.Drawing.Size(90, 27)
        Me.btnAddSpace.TabIndex = 6
        Me.btnAddSpace.Text = "Add SPACE"
        Me.btnAddSpace.UseVisualStyleBackColor = True
        Me.btnRemoveCRLF.Location = New System.Drawing.Point(113, 85)
        Me.btnRemoveCRLF.Name = "btnRemoveCRLF"
        Me.btnRemoveCRLF.Size = New System.Drawing.Size(106, 27)
        Me.btnRemoveCRLF.TabIndex = 5
        Me.btnRemoveCRLF.Text = "Remove CRLF"
        Me.btnRemoveCRLF.UseVisualStyleBackColor = True
        Me.btnAddCRLF.Location = New System.Drawing.Point(16, 85)
        Me.btnAddCRLF.Name = "btnAddCRLF"
        Me.btnAddCRLF.Size = New System.Drawing.Size(90, 27)
        Me.btnAddCRLF.TabIndex = 4
        Me.btnAddCRLF.Text = "Add CRLF"
        Me.btnAddCRLF.UseVisualStyleBackColor = True
        Me.btnRemoveCR.Location = New System.Drawing.Point(113, 52)
        Me.btnRemoveCR.Name = "btnRemoveCR"
        Me.btnRemoveCR.Size = New System.Drawing.Size(106, 27)
        Me.btnRemoveCR.TabIndex = 3
        Me.btnRemoveCR.Text = "Remove CR"
        Me.btnRemoveCR.UseVisualStyleBackColor = True
        Me.btnAddCR.Location = New System.Drawing.Point(16, 52)
        Me.btnAddCR.Name = "btnAddCR"
        Me.btnAddCR.Size = New System.Drawing.Size(90, 27)
        Me.btnAddCR.TabIndex = 2
        Me.btnAddCR.Text = "Add CR"
        Me.btnAddCR.UseVisualStyleBackColor = True
        Me.btnRemoveTAB.Location = New System.Drawing.Point(113, 20)
        Me.btnRemoveTAB.Name = "btnRemoveTAB"
        Me.btnRemoveTAB.Size = New System.Drawing.Size(106, 27)
        Me.btnRemoveTAB.TabIndex = 1
        Me.btnRemoveTAB.Text = "Remove TAB"
        Me.btnRemoveTAB.UseVisualStyleBackColor = True
        Me.btnAddTAB.Location = New System.Drawing.Point(16, 20)
        Me.btnAddTAB.Name = "btnAddTAB"
        Me.btnAddTAB.Size = New System.Drawing.Size(90, 27)
        Me.btnAddTAB.TabIndex = 0
        Me.btnAddTAB.Tag = ""
        Me.btnAddTAB.Text = "Add TAB"
        Me.btnAddTAB.UseVisualStyleBackColor = True
        Me.txtChequeNoFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChequeNoFormat.Enabled = False
        Me.txtChequeNoFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChequeNoFormat.Location = New System.Drawing.Point(15, 31)
        Me.txtChequeNoFormat.Name = "txtChequeNoFormat"
        Me.txtChequeNoFormat.Size = New System.Drawing.Size(709, 21)
        Me.txtChequeNoFormat.TabIndex = 63
        Me.chkChequeNoEdit.Location = New System.Drawing.Point(130, 8)
        Me.chkChequeNoEdit.Name = "chkChequeNoEdit"
        Me.chkChequeNoEdit.Size = New System.Drawing.Size(19, 25)
        Me.chkChequeNoEdit.TabIndex = 58
        Me.grpFieldSelection.Controls.Add(Me.chkValue)
        Me.grpFieldSelection.Controls.Add(Me.chkCheqNo)
        Me.grpFieldSelection.Controls.Add(Me.chkAccNo)
        Me.grpFieldSelection.Controls.Add(Me.chkBSB)
        Me.grpFieldSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFieldSelection.Location = New System.Drawing.Point(13, 420)
        Me.grpFieldSelection.Name = "grpFieldSelection"
        Me.grpFieldSelection.Size = New System.Drawing.Size(131, 173)
        Me.grpFieldSelection.TabIndex = 74
        Me.grpFieldSelection.TabStop = False
        Me.grpFieldSelection.Text = "Fields in-use"
        Me.chkValue.Checked = True
        Me.chkValue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValue.Location = New System.Drawing.Point(10, 115)
        Me.chkValue.Name = "chkValue"
        Me.chkValue.Size = New System.Drawing.Size(115, 25)
        Me.chkValue.TabIndex = 4
        Me.chkValue.Text = "Value"
        Me.chkCheqNo.Checked = True
        Me.chkCheqNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCheqNo.Location = New System.Drawing.Point(11, 23)
        Me.chkCheqNo.Name = "chkCheqNo"
        Me.chkCheqNo.Size = New System.Drawing.Size(114, 25)
        Me.chkCheqNo.TabIndex = 3
        Me.chkCheqNo.Text = "Cheque No"
        Me.chkAccNo.Checked = True
        Me.chkAccNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAccNo.Location = New System.Drawing.Point(10, 84)
        Me.chkAccNo.Name = "chkAccNo"
        Me.chkAccNo.Size = New System.Drawing.Size(115, 25)
        Me.chkAccNo.TabIndex = 2
        Me.chkAccNo.Text = "Account No"
        Me.chkBSB.Checked = True
        Me.chkBSB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBSB.Location = New System.Drawing.Point(11, 54)
        Me.chkBSB.Name = "chkBSB"
        Me.chkBSB.Size = New System.Drawing.Size(114, 25)
        Me.chkBSB.TabIndex = 0
        Me.chkBSB.Text = "BSB"
        Me.grpDelimeter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDelimeter.Controls.Add(Me.btnRemoveDelimeter)
        Me.grpDelimeter.Controls.Add(Me.txtDelimeter)
        Me.grpDelimeter.Controls.Add(Me.btnAddDelimeter)
        Me.grpDelimeter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDelimeter.Location = New System.Drawing.Point(730, 323)
        Me.grpDelimeter.Name = "grpDelimeter"
        Me.grpDelimeter.Size = New System.Drawing.Size(236, 91)
        Me.grpDelimeter.TabIndex = 75
        Me.grpDelimeter.TabStop = False
        Me.grpDelimeter.Text = "Delimiter Settings"
        Me.btnRemoveDelimeter.Location = New System.Drawing.Point(113, 53)
        Me.btnRemoveDelimeter.Name = "btnRemoveDelimeter"
        Me.btnRemoveDelimeter.Size = New System.Drawing.Size(107, 27)
        Me.btnRemoveDelimeter.TabIndex = 2
        Me.btnRemoveDelimeter.Text = "Remove"
        Me.btnRemoveDelimeter.UseVisualStyleBackColor = True
        Me.txtDelimeter.Location = New System.Drawing.Point(16, 23)
        Me.txtDelimeter.MaxLength = 3
        Me.txtDelimeter.Name = "txtDelimeter"
        Me.txtDelimeter.Size = New System.Drawing.Size(203, 21)
        Me.txtDelimeter.TabIndex = 1
        Me.btnAddDelimeter.Location = New System.Drawing.Point(16, 53)
        Me.btnAddDelimeter.Name = "btnAddDelimeter"
        Me.btnAddDelimeter.Size = New System.Drawing.Size(90, 27)
        Me.btnAddDelimeter.TabIndex = 0
        Me.btnAddDelimeter.Text = "ADD"
        Me.btnAddDelimeter.UseVisualStyleBackColor = True
        Me.btnUpAccNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpAccNo.Enabled = False
        Me.btnUpAccNo.Location = New System.Drawing.Point(633, 108)
        Me.btnUpAccNo.Name = "btnUpAccNo"
        Me.btnUpAccNo.Size = New System.Drawing.Size(45, 22)
        Me.btnUpAccNo.TabIndex = 85
        Me.btnUpAccNo.Text = "Up"
        Me.btnUpAccNo.UseVisualStyleBackColor = True
        Me.grpPredefinedFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPredefinedFormat.Controls.Add(Me.btnAddChequeCustomDesign)
        Me.grpPredefinedFormat.Controls.Add(Me.cboPredefinedFormats)
        Me.grpPredefinedFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPredefinedFormat.Location = New System.Drawing.Point(730, 6)
        Me.grpPredefinedFormat.Name = "grpPredefinedFormat"
        Me.grpPredefinedFormat.Size = New System.Drawing.Size(236, 47)
        Me.grpPredefinedFormat.TabIndex = 87
        Me.grpPredefinedFormat.TabStop = False
        Me.grpPredefinedFormat.Text = "Predefined Formats"
        Me.btnAddChequeCustomDesign.Location = New System.Drawing.Point(176, 15)
        Me.btnAddChequeCustomDesign.Name = "btnAddChequeCustomDesign"
        Me.btnAddChequeCustomDesign.Size = New System.Drawing.Size(43, 27)
        Me.btnAddChequeCustomDesign.TabIndex = 3
        Me.btnAddChequeCustomDesign.Text = "Add"
        Me.btnAddChequeCustomDesign.UseVisualStyleBackColor = True
        Me.cboPredefinedFormats.FormattingEnabled = True
        Me.cboPredefinedFormats.Location = New System.Drawing.Point(16, 17)
        Me.cboPredefinedFormats.Name = "cboPredefinedFormats"
        Me.cboPredefinedFormats.Size = New System.Drawing.Size(154, 23)
        Me.cboPredefinedFormats.TabIndex = 0
        Me.txtAccountNoFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccountNoFormat.Enabled = False
        Me.txtAccountNoFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccountNoFormat.Location = New System.Drawing.Point(15, 133)
        Me.txtAccountNoFormat.Name = "txtAccountNoFormat"
        Me.txtAccountNoFormat.Size = New System.Drawing.Size(709, 21)
        Me.txtAccountNoFormat.TabIndex = 80
        Me.chkAccNoEdit.Location = New System.Drawing.Point(127, 108)
        Me.chkAccNoEdit.Name = "chkAccNoEdit"
        Me.chkAccNoEdit.Size = New System.Drawing.Size(24, 25)
        Me.chkAccNoEdit.TabIndex = 82
        Me.lblAccNoFormat.Enabled = False
        Me.lblAccNoFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccNoFormat.Location = New System.Drawing.Point(15, 114)
        Me.lblAccNoFormat.Name = "lblAccNoFormat"
        Me.lblAccNoFormat.Size = New System.Drawing.Size(118, 20)
        Me.lblAccNoFormat.TabIndex = 81
        Me.lblAccNoFormat.Text = "AccountNo Format"
        Me.btnDownAccNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownAccNo.Enabled = False
        Me.btnDownAccNo.Location = New System.Drawing.Point(679, 108)
        Me.btnDownAccNo.Name = "btnDownAccNo"
        Me.btnDownAccNo.Size = New System.Drawing.Size(45, 22)
        Me.btnDownAccNo.TabIndex = 84
        Me.btnDownAccNo.Text = "Down"
        Me.btnDownAccNo.UseVisualStyleBackColor = True
        Me.grpAccNoPreSuf.Controls.Add(Me.radPrefixAccNo)
        Me.grpAccNoPreSuf.Controls.Add(Me.radSuffixAccNo)
        Me.grpAccNoPreSuf.Enabled = False
        Me.grpAccNoPreSuf.Location = New System.Drawing.Point(150, 108)
        Me.grpAccNoPreSuf.Name = "grpAccNoPreSuf"
        Me.grpAccNoPreSuf.Size = New System.Drawing.Size(112, 23)
        Me.grpAccNoPreSuf.TabIndex = 83
        Me.grpAccNoPreSuf.TabStop = False
        Me.radPrefixAccNo.AutoSize = True
        Me.radPrefixAccNo.Location = New System.Drawing.Point(6, 2)
        Me.radPrefixAccNo.Name = "radPrefixAccNo"
        Me.radPrefixAccNo.Size = New System.Drawing.Size(51, 17)
        Me.radPrefixAccNo.TabIndex = 19
        Me.radPrefixAccNo.Text = "Prefix"
        Me.radPrefixAccNo.UseVisualStyleBackColor = True
        Me.radSuffixAccNo.AutoSize = True
        Me.radSuffixAccNo.Checked = True
        Me.radSuffixAccNo.Location = New System.Drawing.Point(57, 2)
        Me.radSuffixAccNo.Name = "radSuffixAccNo"
        Me.radSuffixAccNo.Size = New System.Drawing.Size(51, 17)
        Me.radSuffixAccNo.TabIndex = 20
        Me.radSuffixAccNo.TabStop = True
        Me.radSuffixAccNo.Text = "Suffix"
        Me.radSuffixAccNo.UseVisualStyleBackColor = True
        Me.lblFormatOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatOutput.Location = New System.Drawing.Point(15, 211)
        Me.lblFormatOutput.Name = "lblFormatOutput"
        Me.lblFormatOutput.Size = New System.Drawing.Size(118, 20)
        Me.lblFormatOutput.TabIndex = 60
        Me.lblFormatOutput.Text = "Final Format Output"
        Me.grpBSBPreSuf.Controls.Add(Me.radPrefixBSB)
        Me.grpBSBPreSuf.Controls.Add(Me.radSuffixBSB)
        Me.grpBSBPreSuf.Enabled = False
        Me.grpBSBPreSuf.Location = New System.Drawing.Point(152, 58)
        Me.grpBSBPreSuf.Name = "grpBSBPreSuf"
        Me.grpBSBPreSuf.Size = New System.Drawing.Size(113, 23)
        Me.grpBSBPreSuf.TabIndex = 67
        Me.grpBSBPreSuf.TabStop = False
        Me.radPrefixBSB.AutoSize = True
        Me.radPrefixBSB.Location = New System.Drawing.Point(4, 2)
        Me.radPrefixBSB.Name = "radPrefixBSB"
        Me.radPrefixBSB.Size = New System.Drawing.Size(51, 17)
        Me.radPrefixBSB.TabIndex = 19
        Me.radPrefixBSB.Text = "Prefix"
        Me.radPrefixBSB.UseVisualStyleBackColor = True
        Me.radSuffixBSB.AutoSize = True
        Me.radSuffixBSB.Checked = True
        Me.radSuffixBSB.Location = New System.Drawing.Point(59, 2)
        Me.radSuffixBSB.Name = "radSuffixBSB"
        Me.radSuffixBSB.Size = New System.Drawing.Size(51, 17)
        Me.radSuffixBSB.TabIndex = 20
        Me.radSuffixBSB.TabStop = True
        Me.radSuffixBSB.Text = "Suffix"
        Me.radSuffixBSB.UseVisualStyleBackColor = True
        Me.btnUpBSB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpBSB.Enabled = False
        Me.btnUpBSB.Location = New System.Drawing.Point(633, 57)
        Me.btnUpBSB.Name = "btnUpBSB"
        Me.btnUpBSB.Size = New System.Drawing.Size(45, 22)
        Me.btnUpBSB.TabIndex = 71
        Me.btnUpBSB.Text = "Up"
        Me.btnUpBSB.UseVisualStyleBackColor = True
        Me.btnDownBSB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownBSB.Enabled = False
        Me.btnDownBSB.Location = New System.Drawing.Point(679, 57)
        Me.btnDownBSB.Name = "btnDownBSB"
        Me.btnDownBSB.Size = New System.Drawing.Size(45, 22)
        Me.btnDownBSB.TabIndex = 70
        Me.btnDownBSB.Text = "Down"
        Me.btnDownBSB.UseVisualStyleBackColor = True
        Me.grpCheqNoPreSuf.Controls.Add(Me.radPrefixChqNo)
        Me.grpCheqNoPreSuf.Controls.Add(Me.radSuffixChqNo)
        Me.grpCheqNoPreSuf.Enabled = False
        Me.grpCheqNoPreSuf.Location = New System.Drawing.Point(152, 7)
        Me.grpCheqNoPreSuf.Name = "grpCheqNoPreSuf"
        Me.grpCheqNoPreSuf.Size = New System.Drawing.Size(113, 23)
        Me.grpCheqNoPreSuf.TabIndex = 66
        Me.grpCheqNoPreSuf.TabStop = False
        Me.radPrefixChqNo.AutoSize = True
        Me.radPrefixChqNo.Location = New System.Drawing.Point(6, 2)
        Me.radPrefixChqNo.Name = "radPrefixChqNo"
        Me.radPrefixChqNo.Size = New System.Drawing.Size(51, 17)
        Me.radPrefixChqNo.TabIndex = 19
        Me.radPrefixChqNo.Text = "Prefix"
        Me.radPrefixChqNo.UseVisualStyleBackColor = True
        Me.radSuffixChqNo.AutoSize = True
        Me.radSuffixChqNo.Checked = True
        Me.radSuffixChqNo.Location = New System.Drawing.Point(59, 2)
        Me.radSuffixChqNo.Name = "radSuffixChqNo"
        Me.radSuffixChqNo.Size = New System.Drawing.Size(51, 17)
        Me.radSuffixChqNo.TabIndex = 20
        Me.radSuffixChqNo.TabStop = True
        Me.radSuffixChqNo.Text = "Suffix"
        Me.radSuffixChqNo.UseVisualStyleBackColor = True
        Me.btnUpChqNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpChqNo.Enabled = False
        Me.btnUpChqNo.Location = New System.Drawing.Point(633, 6)
        Me.btnUpChqNo.Name = "btnUpChqNo"
        Me.btnUpChqNo.Size = New System.Drawing.Size(45, 22)
        Me.btnUpChqNo.TabIndex = 69
        Me.btnUpChqNo.Text = "Up"
        Me.btnUpChqNo.UseVisualStyleBackColor = True
        Me.btnDownChqNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownChqNo.Enabled = False
        Me.btnDownChqNo.Location = New System.Drawing.Point(679, 6)
        Me.btnDownChqNo.Name = "btnDownChqNo"
        Me.btnDownChqNo.Size = New System.Drawing.Size(45, 22)
        Me.btnDownChqNo.TabIndex = 68
        Me.btnDownChqNo.Text = "Down"
        Me.btnDownChqNo.UseVisualStyleBackColor = True
        Me.txtBSBFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBSBFormat.Enabled = False
        Me.txtBSBFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBSBFormat.Location = New System.Drawing.Point(15, 82)
        Me.txtBSBFormat.Name = "txtBSBFormat"
        Me.txtBSBFormat.Size = New System.Drawing.Size(709, 21)
        Me.txtBSBFormat.TabIndex = 61
        Me.chkBSBEdit.Location = New System.Drawing.Point(129, 59)
        Me.chkBSBEdit.Name = "chkBSBEdit"
        Me.chkBSBEdit.Size = New System.Drawing.Size(26, 25)
        Me.chkBSBEdit.TabIndex = 65
        Me.lblChequeNoFormat.Enabled = False
        Me.lblChequeNoFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChequeNoFormat.Location = New System.Drawing.Point(15, 12)
        Me.lblChequeNoFormat.Name = "lblChequeNoFormat"
        Me.lblChequeNoFormat.Size = New System.Drawing.Size(118, 20)
        Me.lblChequeNoFormat.TabIndex = 64
        Me.lblChequeNoFormat.Text = "ChequeNo Format"
        Me.lblBSB.Enabled = False
        Me.lblBSB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBSB.Location = New System.Drawing.Point(15, 64)
        Me.lblBSB.Name = "lblBSB"
        Me.lblBSB.Size = New System.Drawing.Size(93, 20)
        Me.lblBSB.TabIndex = 62
        Me.lblBSB.Text = "BSB Format"
        Me.grpFieldSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFieldSettings.Controls.Add(Me.cmbTruncateDir)
        Me.grpFieldSettings.Controls.Add(Me.Label2)
        Me.grpFieldSettings.Controls.Add(Me.lblSplitChar)
        Me.grpFieldSettings.Controls.Add(Me.chkSplit)
        Me.grpFieldSettings.Controls.Add(Me.txtFormatsBetweenSplits)
        Me.grpFieldSettings.Controls.Add(Me.lblFormatsBetweenSplits)
        Me.grpFieldSettings.Controls.Add(Me.txtSplitChar)
        Me.grpFieldSettings.Controls.Add(Me.txtNewChar)
        Me.grpFieldSettings.Controls.Add(Me.lblNewChar)
        Me.grpFieldSettings.Controls.Add(Me.txtOldChar)
        Me.grpFieldSettings.Controls.Add(Me.lblOldChar)
        Me.grpFieldSettings.Controls.Add(Me.chkReplace)
        Me.grpFieldSettings.Controls.Add(Me.chkRemoveChar)
        Me.grpFieldSettings.Controls.Add(Me.grpFillDirection)
        Me.grpFieldSettings.Controls.Add(Me.chkRemoveLeadingZero)
        Me.grpFieldSettings.Controls.Add(Me.chkRemoveSpace)
        Me.grpFieldSettings.Controls.Add(Me.chkRemoveDash)
        Me.grpFieldSettings.Controls.Add(Me.txtFillChar)
        Me.grpFieldSettings.Controls.Add(Me.lblFillChar)
        Me.grpFieldSettings.Controls.Add(Me.txtFillLength)
        Me.grpFieldSettings.Controls.Add(Me.lblFillLength)
        Me.grpFieldSettings.Controls.Add(Me.chkFill)
        Me.grpFieldSettings.Controls.Add(Me.txtMaxLength)
        Me.grpFieldSettings.Controls.Add(Me.lblMaxLength)
        Me.grpFieldSettings.Enabled = False
        Me.grpFieldSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFieldSettings.Location = New System.Drawing.Point(150, 420)
        Me.grpFieldSettings.Name = "grpFieldSettings"
        Me.grpFieldSettings.Size = New System.Drawing.Size(816, 173)
        Me.grpFieldSettings.TabIndex = 77
        Me.grpFieldSettings.TabStop = False
        Me.grpFieldSettings.Text = "Field Formats"
        Me.cmbTruncateDir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTruncateDir.FormattingEnabled = True
        Me.cmbTruncateDir.Items.AddRange(New Object() {"Left", "Right"})
        Me.cmbTruncateDir.Location = New System.Drawing.Point(87, 32)
        Me.cmbTruncateDir.Name = "cmbTruncateDir"
        Me.cmbTruncateDir.Size = New System.Drawing.Size(93, 23)
        Me.cmbTruncateDir.TabIndex = 66
        Me.Label2.Location = New System.Drawing.Point(86, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 18)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Truncate From"
        Me.lblSplitChar.Location = New System.Drawing.Point(469, 35)
        Me.lblSplitChar.Name = "lblSplitChar"
        Me.lblSplitChar.Size = New System.Drawing.Size(73, 16)
        Me.lblSplitChar.TabIndex = 61
        Me.lblSplitChar.Text = "Split Char"
        Me.chkSplit.Location = New System.Drawing.Point(469, 12)
        Me.chkSplit.Name = "chkSplit"
        Me.chkSplit.Size = New System.Drawing.Size(73, 30)
        Me.chkSplit.TabIndex = 56
        Me.chkSplit.Text = "Split"
        Me.txtFormatsBetweenSplits.Location = New System.Drawing.Point(469, 91)
        Me.txtFormatsBetweenSplits.MaxLength = 256
        Me.txtFormatsBetweenSplits.Name = "txtFormatsBetweenSplits"
        Me.txtFormatsBetweenSplits.Size = New System.Drawing.Size(219, 21)
        Me.txtFormatsBetweenSplits.TabIndex = 64
        Me.lblFormatsBetweenSplits.Location = New System.Drawing.Point(469, 75)
        Me.lblFormatsBetweenSplits.Name = "lblFormatsBetweenSplits"
        Me.lblFormatsBetweenSplits.Size = New System.Drawing.Size(220, 18)
        Me.lblFormatsBetweenSplits.TabIndex = 63
        Me.lblFormatsBetweenSplits.Text = "Formats between (<Format> i.e <9>)"
        Me.txtSplitChar.Location = New System.Drawing.Point(469, 51)
        Me.txtSplitChar.MaxLength = 3
        Me.txtSplitChar.Name = "txtSplitChar"
        Me.txtSplitChar.Size = New System.Drawing.Size(68, 21)
        Me.txtSplitChar.TabIndex = 62
        Me.txtNewChar.Location = New System.Drawing.Point(379, 91)
        Me.txtNewChar.MaxLength = 3
        Me.txtNewChar.Name = "txtNewChar"
        Me.txtNewChar.Size = New System.Drawing.Size(68, 21)
        Me.txtNewChar.TabIndex = 60
        Me.lblNewChar.Location = New System.Drawing.Point(377, 75)
        Me.lblNewChar.Name = "lblNewChar"
        Me.lblNewChar.Size = New System.Drawing.Size(60, 18)
        Me.lblNewChar.TabIndex = 59
        Me.lblNewChar.Text = "New Char"
        Me.txtOldChar.Location = New System.Drawing.Point(379, 51)
        Me.txtOldChar.MaxLength = 3
        Me.txtOldChar.Name = "txtOldChar"
        Me.txtOldChar.Size = New System.Drawing.Size(68, 21)
        Me.txtOldChar.TabIndex = 58
        Me.lblOldChar.Location = New System.Drawing.Point(377, 35)
        Me.lblOldChar.Name = "lblOldChar"
        Me.lblOldChar.Size = New System.Drawing.Size(86, 18)
        Me.lblOldChar.TabIndex = 57
        Me.lblOldChar.Text = "Old Char"
        Me.chkReplace.Location = New System.Drawing.Point(379, 12)
        Me.chkReplace.Name = "chkReplace"
        Me.chkReplace.Size = New System.Drawing.Size(73, 29)
        Me.chkReplace.TabIndex = 56
        Me.chkReplace.Text = "Replace"
        Me.chkRemoveChar.Location = New System.Drawing.Point(12, 138)
        Me.chkRemoveChar.Name = "chkRemoveChar"
        Me.chkRemoveChar.Size = New System.Drawing.Size(163, 22)
        Me.chkRemoveChar.TabIndex = 55
        Me.chkRemoveChar.Text = "Removes Chars"
        Me.grpFillDirection.Controls.Add(Me.radFillLeft)
        Me.grpFillDirection.Controls.Add(Me.radFillRight)
        Me.grpFillDirection.Controls.Add(Me.radFillBoth)
        Me.grpFillDirection.Location = New System.Drawing.Point(186, 74)
        Me.grpFillDirection.Name = "grpFillDirection"
        Me.grpFillDirection.Size = New System.Drawing.Size(149, 85)
        Me.grpFillDirection.TabIndex = 54
        Me.grpFillDirection.TabStop = False
        Me.grpFillDirection.Text = "Fill Direction"
        Me.radFillLeft.AutoSize = True
        Me.radFillLeft.Location = New System.Drawing.Point(6, 23)
        Me.radFillLeft.Name = "radFillLeft"
        Me.radFillLeft.Size = New System.Drawing.Size(64, 19)
        Me.radFillLeft.TabIndex = 44
        Me.radFillLeft.Text = "Fill Left"
        Me.radFillLeft.UseVisualStyleBackColor = True
        Me.radFillRight.AutoSize = True
        Me.radFillRight.Location = New System.Drawing.Point(76, 23)
        Me.radFillRight.Name = "radFillRight"
        Me.radFillRight.Size = New System.Drawing.Size(70, 19)
        Me.radFillRight.TabIndex = 45
        Me.radFillRight.Text = "Or Right"
        Me.radFillRight.UseVisualStyleBackColor = True
        Me.radFillBoth.AutoSize = True
        Me.radFillBoth.Location = New System.Drawing.Point(6, 51)
        Me.radFillBoth.Name = "radFillBoth"
        Me.radFillBoth.Size = New System.Drawing.Size(66, 19)
        Me.radFillBoth.TabIndex = 46
        Me.radFillBoth.Text = "Or Both"
        Me.radFillBoth.UseVisualStyleBackColor = True
        Me.chkRemoveLeadingZero.Location = New System.Drawing.Point(12, 111)
        Me.chkRemoveLeadingZero.Name = "chkRemoveLeadingZero"
        Me.chkRemoveLeadingZero.Size = New System.Drawing.Size(163, 22)
        Me.chkRemoveLeadingZero.TabIndex = 52
        Me.chkRemoveLeadingZero.Text = "Removes Leading Zeros"
        Me.chkRemoveSpace.Location = New System.Drawing.Point(12, 84)
        Me.chkRemoveSpace.Name = "chkRemoveSpace"
        Me.chkRemoveSpace.Size = New System.Drawing.Size(126, 22)
        Me.chkRemoveSpace.TabIndex = 51
        Me.chkRemoveSpace.Text = "Removes Spaces"
        Me.chkRemoveDash.Location = New System.Drawing.Point(12, 55)
        Me.chkRemoveDash.Name = "chkRemoveDash"
        Me.chkRemoveDash.Size = New System.Drawing.Size(126, 25)
        Me.chkRemoveDash.TabIndex = 50
        Me.chkRemoveDash.Text = "Removes Dashes"
        Me.txtFillChar.Location = New System.Drawing.Point(267, 51)
        Me.txtFillChar.MaxLength = 3
        Me.txtFillChar.Name = "txtFillChar"
        Me.txtFillChar.Size = New System.Drawing.Size(68, 21)
        Me.txtFillChar.TabIndex = 43
        Me.lblFillChar.Location = New System.Drawing.Point(264, 35)
        Me.lblFillChar.Name = "lblFillChar"
        Me.lblFillChar.Size = New System.Drawing.Size(60, 18)
        Me.lblFillChar.TabIndex = 42
        Me.lblFillChar.Text = "Fill Char"
        Me.txtFillLength.Location = New System.Drawing.Point(188, 51)
        Me.txtFillLength.MaxLength = 5
        Me.txtFillLength.Name = "txtFillLength"
        Me.txtFillLength.Size = New System.Drawing.Size(68, 21)
        Me.txtFillLength.TabIndex = 41
        Me.lblFillLength.Location = New System.Drawing.Point(186, 35)
        Me.lblFillLength.Name = "lblFillLength"
        Me.lblFillLength.Size = New System.Drawing.Size(74, 18)
        Me.lblFillLength.TabIndex = 40
        Me.lblFillLength.Text = "Fill Length"
        Me.chkFill.Location = New System.Drawing.Point(188, 12)
        Me.chkFill.Name = "chkFill"
        Me.chkFill.Size = New System.Drawing.Size(47, 29)
        Me.chkFill.TabIndex = 39
        Me.chkFill.Text = "Fill"
        Me.txtMaxLength.Location = New System.Drawing.Point(12, 32)
        Me.txtMaxLength.MaxLength = 5
        Me.txtMaxLength.Name = "txtMaxLength"
        Me.txtMaxLength.Size = New System.Drawing.Size(68, 21)
        Me.txtMaxLength.TabIndex = 38
        Me.lblMaxLength.Location = New System.Drawing.Point(10, 16)
        Me.lblMaxLength.Name = "lblMaxLength"
        Me.lblMaxLength.Size = New System.Drawing.Size(74, 18)
        Me.lblMaxLength.TabIndex = 37
        Me.lblMaxLength.Text = "Max Length"
        Me.tpChequePrinting.BackColor = System.Drawing.Color.White
        Me.tpChequePrinting.Controls.Add(Me.gbChequePrintingVariables)
        Me.tpChequePrinting.Controls.Add(Me.gbChequePrintingBack)
        Me.tpChequePrinting.Controls.Add(Me.gbChequePrintingFront)
        Me.tpChequePrinting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.tpChequePrinting.Location = New System.Drawing.Point(4, 25)
        Me.tpChequePrinting.Name = "tpChequePrinting"
        Me.tpChequePrinting.Padding = New System.Windows.Forms.Padding(3)
        Me.tpChequePrinting.Size = New System.Drawing.Size(972, 632)
        Me.tpChequePrinting.TabIndex = 4
        Me.tpChequePrinting.Text = "Cheque Printing"
        Me.tpChequePrinting.UseVisualStyleBackColor = True
        Me.gbChequePrintingVariables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblChequePrintingFormatRefLabel)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblChequePrintingFormatRef2)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblChequePrintingFormatRef1)
        Me.gbChequePrintingVariables.Controls.Add(Me.cmbChequePrintingTimeFormat)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblChequePrintingTimeFormatLabel)
        Me.gbChequePrintingVariables.Controls.Add(Me.cmbChequePrintingDateFormat)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblChequePrintingDateFormatLabel)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblVariables)
        Me.gbChequePrintingVariables.Controls.Add(Me.lblChequePrintingVariableListLabel)
        Me.gbChequePrintingVariables.Location = New System.Drawing.Point(6, 220)
        Me.gbChequePrintingVariables.Name = "gbChequePrintingVariables"
        Me.gbChequePrintingVariables.Size = New System.Drawing.Size(960, 250)
        Me.gbChequePrintingVariables.TabIndex = 2
        Me.gbChequePrintingVariables.TabStop = False
        Me.gbChequePrintingVariables.Text = "Variables"
        Me.lblChequePrintingFormatRefLabel.AutoSize = True
        Me.lblChequePrintingFormatRefLabel.Location = New System.Drawing.Point(6, 82)
        Me.lblChequePrintingFormatRefLabel.Name = "lblChequePrintingFormatRefLabel"
        Me.lblChequePrintingFormatRefLabel.Size = New System.Drawing.Size(57, 13)
        Me.lblChequePrintingFormatRefLabel.TabIndex = 102
        Me.lblChequePrintingFormatRefLabel.Text = "Format ref:"
        Me.lblChequePrintingFormatRef2.Location = New System.Drawing.Point(405, 82)
        Me.lblChequePrintingFormatRef2.Name = "lblChequePrintingFormatRef2"
        Me.lblChequePrintingFormatRef2.Size = New System.Drawing.Size(305, 161)
        Me.lblChequePrintingFormatRef2.TabIndex = 101
        Me.lblChequePrintingFormatRef2.Text = resources.GetString("lblChequePrintingFormatRef2.Text")
        Me.lblChequePrintingFormatRef1.Location = New System.Drawing.Point(94, 82)
        Me.lblChequePrintingFormatRef1.Name = "lblChequePrintingFormatRef1"
        Me.lblChequePrintingFormatRef1.Size = New System.Drawing.Size(305, 161)
        Me.lblChequePrintingFormatRef1.TabIndex = 100
        Me.lblChequePrintingFormatRef1.Text = resources.GetString("lblChequePrintingFormatRef1.Text")
        Me.cmbChequePrintingTimeFormat.FormattingEnabled = True
        Me.cmbChequePrintingTimeFormat.Items.AddRange(New Object() {"hh:mm aa", "hh:mm:ss aa", "HH:mm", "HH:mm:ss"})
        Me.cmbChequePrintingTimeFormat.Location = New System.Drawing.Point(97, 51)
        Me.cmbChequePrintingTimeFormat.Name = "cmbChequePrintingTimeFormat"
        Me.cmbChequePrintingTimeFormat.Size = New System.Drawing.Size(255, 21)
        Me.cmbChequePrintingTimeFormat.TabIndex = 9
        Me.lblChequePrintingTimeFormatLabel.AutoSize = True
        Me.lblChequePrintingTimeFormatLabel.Location = New System.Drawing.Point(6, 54)
        Me.lblChequePrintingTimeFormatLabel.Name = "lblChequePrintingTimeFormatLabel"
        Me.lblChequePrintingTimeFormatLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblChequePrintingTimeFormatLabel.TabIndex = 8
        Me.lblChequePrintingTimeFormatLabel.Text = "Time format:"
        Me.cmbChequePrintingDateFormat.FormattingEnabled = True
        Me.cmbChequePrintingDateFormat.Items.AddRange(New Object() {"dd/MM/yy", "dd/MM/yyyy", "dd MMM yyyy", "ddd, dd MMM, yyyy", "dddd, dd MMMM, yyyy", "MM/dd/yy", "MM/dd/yyyy", "yyyy/MM/dd"})
        Me.cmbChequePrintingDateFormat.Location = New System.Drawing.Point(97, 21)
        Me.cmbChequePrintingDateFormat.Name = "cmbChequePrintingDateFormat"
        Me.cmbChequePrintingDateFormat.Size = New System.Drawing.Size(255, 21)
        Me.cmbChequePrintingDateFormat.TabIndex = 7
        Me.lblChequePrintingDateFormatLabel.AutoSize = True
        Me.lblChequePrintingDateFormatLabel.Location = New System.Drawing.Point(6, 24)
        Me.lblChequePrintingDateFormatLabel.Name = "lblChequePrintingDateFormatLabel"
        Me.lblChequePrintingDateFormatLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblChequePrintingDateFormatLabel.TabIndex = 6
        Me.lblChequePrintingDateFormatLabel.Text = "Date format:"
        Me.lblVariables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVariables.Location = New System.Drawing.Point(461, 18)
        Me.lblVariables.Name = "lblVariables"
        Me.lblVariables.Size = New System.Drawing.Size(266, 56)
        Me.lblVariables.TabIndex = 5
        Me.lblVariables.Text = "%d = Date" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%t = Time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%n = Sequence number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "%% " & _
            "= ""%"" literal"
        Me.lblChequePrintingVariableListLabel.AutoSize = True
        Me.lblChequePrintingVariableListLabel.Location = New System.Drawing.Point(374, 18)
        Me.lblChequePrintingVariableListLabel.Name = "lblChequePrintingVariableListLabel"
        Me.lblChequePrintingVariableListLabel.Size = New System.Drawing.Size(63, 13)
        Me.lblChequePrintingVariableListLabel.TabIndex = 4
        Me.lblChequePrintingVariableListLabel.Text = "Variable list:"
        Me.gbChequePrintingBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbChequePrintingBack.Controls.Add(Me.cmbChequePrintingBackFont)
        Me.gbChequePrintingBack.Controls.Add(Me.lblChequePrintingBackFontLabel)
        Me.gbChequePrintingBack.Controls.Add(Me.txtChequePrintingBackText)
        Me.gbChequePrintingBack.Controls.Add(Me.lblChequePrintingBackTextLabel)
        Me.gbChequePrintingBack.Controls.Add(Me.chkChequePrintingBackImage)
        Me.gbChequePrintingBack.Controls.Add(Me.chkChequePrintingBackCheque)
        Me.gbChequePrintingBack.Location = New System.Drawing.Point(6, 113)
        Me.gbChequePrintingBack.Name = "gbChequePrintingBack"
        Me.gbChequePrintingBack.Size = New System.Drawing.Size(960, 101)
        Me.gbChequePrintingBack.TabIndex = 1
        Me.gbChequePrintingBack.TabStop = False
        Me.gbChequePrintingBack.Text = "Back Printing"
        Me.cmbChequePrintingBackFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChequePrintingBackFont.FormattingEnabled = True
        Me.cmbChequePrintingBackFont.Items.AddRange(New Object() {"Small text, Normal", "Small text, Bold", "Small text, Wide", "Large text, Normal", "Large text, Bold", "Large text, Wide"})
        Me.cmbChequePrintingBackFont.Location = New System.Drawing.Point(72, 72)
        Me.cmbChequePrintingBackFont.Name = "cmbChequePrintingBackFont"
        Me.cmbChequePrintingBackFont.Size = New System.Drawing.Size(255, 21)
        Me.cmbChequePrintingBackFont.TabIndex = 8
        Me.lblChequePrintingBackFontLabel.AutoSize = True
        Me.lblChequePrintingBackFontLabel.Location = New System.Drawing.Point(6, 75)
        Me.lblChequePrintingBackFontLabel.Name = "lblChequePrintingBackFontLabel"
        Me.lblChequePrintingBackFontLabel.Size = New System.Drawing.Size(31, 13)
        Me.lblChequePrintingBackFontLabel.TabIndex = 4
        Me.lblChequePrintingBackFontLabel.Text = "Font:"
        Me.txtChequePrintingBackText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChequePrintingBackText.Location = New System.Drawing.Point(72, 21)
        Me.txtChequePrintingBackText.Name = "txtChequePrintingBackText"
        Me.txtChequePrintingBackText.Size = New System.Drawing.Size(882, 20)
        Me.txtChequePrintingBackText.TabIndex = 3
        Me.lblChequePrintingBackTextLabel.AutoSize = True
        Me.lblChequePrintingBackTextLabel.Location = New System.Drawing.Point(6, 24)
        Me.lblChequePrintingBackTextLabel.Name = "lblChequePrintingBackTextLabel"
        Me.lblChequePrintingBackTextLabel.Size = New System.Drawing.Size(51, 13)
        Me.lblChequePrintingBackTextLabel.TabIndex = 2
        Me.lblChequePrintingBackTextLabel.Text = "Print text:"
        Me.chkChequePrintingBackImage.AutoSize = True
        Me.chkChequePrintingBackImage.Location = New System.Drawing.Point(209, 49)
        Me.chkChequePrintingBackImage.Name = "chkChequePrintingBackImage"
        Me.chkChequePrintingBackImage.Size = New System.Drawing.Size(125, 17)
        Me.chkChequePrintingBackImage.TabIndex = 1
        Me.chkChequePrintingBackImage.Text = "Print on saved image"
        Me.chkChequePrintingBackImage.UseVisualStyleBackColor = True
        Me.chkChequePrintingBackCheque.AutoSize = True
        Me.chkChequePrintingBackCheque.Location = New System.Drawing.Point(72, 49)
        Me.chkChequePrintingBackCheque.Name = "chkChequePrintingBackCheque"
        Me.chkChequePrintingBackCheque.Size = New System.Drawing.Size(101, 17)
        Me.chkChequePrintingBackCheque.TabIndex = 0
        Me.chkChequePrintingBackCheque.Text = "Print on cheque"
        Me.chkChequePrintingBackCheque.UseVisualStyleBackColor = True
        Me.gbChequePrintingFront.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbChequePrintingFront.Controls.Add(Me.cmbChequePrintingFrontFont)
        Me.gbChequePrintingFront.Controls.Add(Me.lblChequePrintingFrontFontLabel)
        Me.gbChequePrintingFront.Controls.Add(Me.txtChequePrintingFrontText)
        Me.gbChequePrintingFront.Controls.Add(Me.lblChequePrintingFrontTextLabel)
        Me.gbChequePrintingFront.Controls.Add(Me.chkChequePrintingFrontImage)
        Me.gbChequePrintingFront.Controls.Add(Me.chkChequePrintingFrontCheque)
        Me.gbChequePrintingFront.Location = New System.Drawing.Point(6, 6)
        Me.gbChequePrintingFront.Name = "gbChequePrintingFront"
        Me.gbChequePrintingFront.Size = New System.Drawing.Size(960, 101)
        Me.gbChequePrintingFront.TabIndex = 0
        Me.gbChequePrintingFront.TabStop = False
        Me.gbChequePrintingFront.Text = "Front Printing"
        Me.cmbChequePrintingFrontFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChequePrintingFrontFont.FormattingEnabled = True
        Me.cmbChequePrintingFrontFont.Items.AddRange(New Object() {"Small text, normal", "Small text, bold", "Small text, wide", "Large text, normal", "Large text, bold", "Large text, wide"})
        Me.cmbChequePrintingFrontFont.Location = New System.Drawing.Point(72, 72)
        Me.cmbChequePrintingFrontFont.Name = "cmbChequePrintingFrontFont"
        Me.cmbChequePrintingFrontFont.Size = New System.Drawing.Size(255, 21)
        Me.cmbChequePrintingFrontFont.TabIndex = 10
        Me.lblChequePrintingFrontFontLabel.AutoSize = True
        Me.lblChequePrintingFrontFontLabel.Location = New System.Drawing.Point(6, 75)
        Me.lblChequePrintingFrontFontLabel.Name = "lblChequePrintingFrontFontLabel"
        Me.lblChequePrintingFrontFontLabel.Size = New System.Drawing.Size(31, 13)
        Me.lblChequePrintingFrontFontLabel.TabIndex = 9
        Me.lblChequePrintingFrontFontLabel.Text = "Font:"
        Me.txtChequePrintingFrontText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChequePrintingFrontText.Location = New System.Drawing.Point(72, 21)
        Me.txtChequePrintingFrontText.Name = "txtChequePrintingFrontText"
        Me.txtChequePrintingFrontText.Size = New System.Drawing.Size(882, 20)
        Me.txtChequePrintingFrontText.TabIndex = 3
        Me.lblChequePrintingFrontTextLabel.AutoSize = True
        Me.lblChequePrintingFrontTextLabel.Location = New System.Drawing.Point(6, 24)
        Me.lblChequePrintingFrontTextLabel.Name = "lblChequePrintingFrontTextLabel"
        Me.lblChequePrintingFrontTextLabel.Size = New System.Drawing.Size(51, 13)
        Me.lblChequePrintingFrontTextLabel.TabIndex = 2
        Me.lblChequePrintingFrontTextLabel.Text = "Print text:"
        Me.chkChequePrintingFrontImage.AutoSize = True
        Me.chkChequePrintingFrontImage.Location = New System.Drawing.Point(209, 49)
        Me.chkChequePrintingFrontImage.Name = "chkChequePrintingFrontImage"
        Me.chkChequePrintingFrontImage.Size = New System.Drawing.Size(125, 17)
        Me.chkChequePrintingFrontImage.TabIndex = 1
        Me.chkChequePrintingFrontImage.Text = "Print on saved image"
        Me.chkChequePrintingFrontImage.UseVisualStyleBackColor = True
        Me.chkChequePrintingFrontCheque.AutoSize = True
        Me.chkChequePrintingFrontCheque.Location = New System.Drawing.Point(72, 49)
        Me.chkChequePrintingFrontCheque.Name = "chkChequePrintingFrontCheque"
        Me.chkChequePrintingFrontCheque.Size = New System.Drawing.Size(101, 17)
        Me.chkChequePrintingFrontCheque.TabIndex = 0
        Me.chkChequePrintingFrontCheque.Text = "Print on cheque"
        Me.chkChequePrintingFrontCheque.UseVisualStyleBackColor = True
        Me.tpMsrSettings.BackColor = System.Drawing.Color.White
        Me.tpMsrSettings.Controls.Add(Me.grpPredefinedMSRFormat)
        Me.tpMsrSettings.Controls.Add(Me.gprMSRFormat)
        Me.tpMsrSettings.Controls.Add(Me.grpMSRFieldSelection)
        Me.tpMsrSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpMsrSettings.Location = New System.Drawing.Point(4, 25)
        Me.tpMsrSettings.Name = "tpMsrSettings"
        Me.tpMsrSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMsrSettings.Size = New System.Drawing.Size(972, 632)
        Me.tpMsrSettings.TabIndex = 1
        Me.tpMsrSettings.Text = "MagStripe Reader"
        Me.tpMsrSettings.UseVisualStyleBackColor = True
        Me.grpPredefinedMSRFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPredefinedMSRFormat.Controls.Add(Me.btnAddMSRCustomDesign)
        Me.grpPredefinedMSRFormat.Controls.Add(Me.cboPredefinedMSRFormats)
        Me.grpPredefinedMSRFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPredefinedMSRFormat.Location = New System.Drawing.Point(6, 3)
        Me.grpPredefinedMSRFormat.Name = "grpPredefinedMSRFormat"
        Me.grpPredefinedMSRFormat.Size = New System.Drawing.Size(960, 48)
        Me.grpPredefinedMSRFormat.TabIndex = 66
        Me.grpPredefinedMSRFormat.TabStop = False
        Me.grpPredefinedMSRFormat.Text = "Predefined Formats"
        Me.btnAddMSRCustomDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddMSRCustomDesign.Location = New System.Drawing.Point(911, 15)
        Me.btnAddMSRCustomDesign.Name = "btnAddMSRCustomDesign"
        Me.btnAddMSRCustomDesign.Size = New System.Drawing.Size(43, 27)
        Me.btnAddMSRCustomDesign.TabIndex = 4
        Me.btnAddMSRCustomDesign.Text = "Add"
        Me.btnAddMSRCustomDesign.UseVisualStyleBackColor = True
        Me.cboPredefinedMSRFormats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPredefinedMSRFormats.FormattingEnabled = True
        Me.cboPredefinedMSRFormats.Location = New System.Drawing.Point(6, 17)
        Me.cboPredefinedMSRFormats.Name = "cboPredefinedMSRFormats"
        Me.cboPredefinedMSRFormats.Size = New System.Drawing.Size(899, 23)
        Me.cboPredefinedMSRFormats.TabIndex = 0
        Me.gprMSRFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gprMSRFormat.Controls.Add(Me.chkMsrEnableDuplicateDetection)
        Me.gprMSRFormat.Controls.Add(Me.nudMsrSplitPanTabs)
        Me.gprMSRFormat.Controls.Add(Me.lblMsrSplitPanTabsLabel)
        Me.gprMSRFormat.Controls.Add(Me.chkMsrSplitPan)
        Me.gprMSRFormat.Controls.Add(Me.nudMsrTrimEnd)
        Me.gprMSRFormat.Controls.Add(Me.Label14)
        Me.gprMSRFormat.Controls.Add(Me.nudMsrTrimStart)
        Me.gprMSRFormat.Controls.Add(Me.Label13)
        Me.gprMSRFormat.Controls.Add(Me.chkMsgSingle)
        Me.gprMSRFormat.Controls.Add(Me.chkETX)
        Me.gprMSRFormat.Controls.Add(Me.chkSTX)
        Me.gprMSRFormat.Controls.Add(Me.chkReadCardOnly)
        Me.gprMSRFormat.Controls.Add(Me.chkRemoveBin)
        Me.gprMSRFormat.Controls.Add(Me.chkRemoveEndSen)
        Me.gprMSRFormat.Controls.Add(Me.chkRemoveLeadingSen)
        Me.gprMSRFormat.Controls.Add(Me.chkCR)
        Me.gprMSRFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
