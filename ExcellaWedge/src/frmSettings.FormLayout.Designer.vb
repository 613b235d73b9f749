Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeFormLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.UltraCheckEditor20.Text = "Removes Dashes"
        Me.UltraTextEditor6.Location = New System.Drawing.Point(267, 51)
        Me.UltraTextEditor6.MaxLength = 3
        Me.UltraTextEditor6.Name = "UltraTextEditor6"
        Me.UltraTextEditor6.Size = New System.Drawing.Size(68, 21)
        Me.UltraTextEditor6.TabIndex = 43
        Me.UltraLabel26.Location = New System.Drawing.Point(264, 35)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(60, 18)
        Me.UltraLabel26.TabIndex = 42
        Me.UltraLabel26.Text = "Fill Char"
        Me.UltraTextEditor7.Location = New System.Drawing.Point(188, 51)
        Me.UltraTextEditor7.MaxLength = 5
        Me.UltraTextEditor7.Name = "UltraTextEditor7"
        Me.UltraTextEditor7.Size = New System.Drawing.Size(68, 21)
        Me.UltraTextEditor7.TabIndex = 41
        Me.UltraLabel27.Location = New System.Drawing.Point(186, 35)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(74, 18)
        Me.UltraLabel27.TabIndex = 40
        Me.UltraLabel27.Text = "Fill Length"
        Me.UltraCheckEditor21.Location = New System.Drawing.Point(188, 12)
        Me.UltraCheckEditor21.Name = "UltraCheckEditor21"
        Me.UltraCheckEditor21.Size = New System.Drawing.Size(47, 29)
        Me.UltraCheckEditor21.TabIndex = 39
        Me.UltraCheckEditor21.Text = "Fill"
        Me.UltraTextEditor8.Location = New System.Drawing.Point(12, 32)
        Me.UltraTextEditor8.MaxLength = 5
        Me.UltraTextEditor8.Name = "UltraTextEditor8"
        Me.UltraTextEditor8.Size = New System.Drawing.Size(68, 21)
        Me.UltraTextEditor8.TabIndex = 38
        Me.UltraLabel28.Location = New System.Drawing.Point(10, 16)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(74, 18)
        Me.UltraLabel28.TabIndex = 37
        Me.UltraLabel28.Text = "Max Length"
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cbAifMode)
        Me.GroupBox2.Controls.Add(Me.lblAifUploadFolderPathLabel)
        Me.GroupBox2.Controls.Add(Me.chkAifAllowNonMicrScans)
        Me.GroupBox2.Controls.Add(Me.txtAifUploadFolderPath)
        Me.GroupBox2.Controls.Add(Me.cmbAifSequenceNumberSource)
        Me.GroupBox2.Controls.Add(Me.butAifUploadFolderPathBrowse)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtAifUploadFileNameFormat)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.txtAifAppointerBranchID)
        Me.GroupBox2.Controls.Add(Me.txtAifUploadFilePrefix)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.lblAifUploadFilePrefixLabel)
        Me.GroupBox2.Controls.Add(Me.txtAifAppointerBranchName)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(960, 234)
        Me.GroupBox2.TabIndex = 74
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "AIF Settings"
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 246)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(960, 137)
        Me.GroupBox3.TabIndex = 75
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "File Name Format Reference"
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.cmbScanningActionMissingFields)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.cmbScanningActionBadRead)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.cmbScanningActionGoodRead)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.cmbScanningActionNoRead)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 357)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(960, 130)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Cheque Scan Actions"
        '
        'cmbScanningActionNoRead
        '
        Me.cmbScanningActionNoRead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScanningActionNoRead.FormattingEnabled = True
        Me.cmbScanningActionNoRead.Items.AddRange(New Object() {"Preview/Capture, then Output Text", "Output Text, then Preview/Capture"})
        Me.cmbScanningActionNoRead.Location = New System.Drawing.Point(125, 75)
        Me.cmbScanningActionNoRead.Name = "cmbScanningActionNoRead"
        Me.cmbScanningActionNoRead.Size = New System.Drawing.Size(286, 21)
        Me.cmbScanningActionNoRead.TabIndex = 128
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 78)
        Me.Label24.Margin = New System.Windows.Forms.Padding(3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 13)
        Me.Label24.TabIndex = 127
        Me.Label24.Text = "Blank Read:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbScanningActionGoodRead
        '
        Me.cmbScanningActionGoodRead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScanningActionGoodRead.FormattingEnabled = True
        Me.cmbScanningActionGoodRead.Items.AddRange(New Object() {"Preview/Capture, then Output Text", "Output Text, then Preview/Capture"})
        Me.cmbScanningActionGoodRead.Location = New System.Drawing.Point(125, 21)
        Me.cmbScanningActionGoodRead.Name = "cmbScanningActionGoodRead"
        Me.cmbScanningActionGoodRead.Size = New System.Drawing.Size(286, 21)
        Me.cmbScanningActionGoodRead.TabIndex = 130
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 24)
        Me.Label25.Margin = New System.Windows.Forms.Padding(3)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 129
        Me.Label25.Text = "Good Read:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbScanningActionBadRead
        '
        Me.cmbScanningActionBadRead.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScanningActionBadRead.FormattingEnabled = True
        Me.cmbScanningActionBadRead.Items.AddRange(New Object() {"Preview/Capture, then Output Text", "Output Text, then Preview/Capture"})
        Me.cmbScanningActionBadRead.Location = New System.Drawing.Point(125, 48)
        Me.cmbScanningActionBadRead.Name = "cmbScanningActionBadRead"
        Me.cmbScanningActionBadRead.Size = New System.Drawing.Size(286, 21)
        Me.cmbScanningActionBadRead.TabIndex = 132
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 51)
        Me.Label26.Margin = New System.Windows.Forms.Padding(3)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(58, 13)
        Me.Label26.TabIndex = 131
        Me.Label26.Text = "Bad Read:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbScanningActionMissingFields
        '
        Me.cmbScanningActionMissingFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScanningActionMissingFields.FormattingEnabled = True
        Me.cmbScanningActionMissingFields.Items.AddRange(New Object() {"Preview/Capture, then Output Text", "Output Text, then Preview/Capture"})
        Me.cmbScanningActionMissingFields.Location = New System.Drawing.Point(125, 102)
        Me.cmbScanningActionMissingFields.Name = "cmbScanningActionMissingFields"
        Me.cmbScanningActionMissingFields.Size = New System.Drawing.Size(286, 21)
        Me.cmbScanningActionMissingFields.TabIndex = 134
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 105)
        Me.Label27.Margin = New System.Windows.Forms.Padding(3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(75, 13)
        Me.Label27.TabIndex = 133
        Me.Label27.Text = "Missing Fields:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(980, 688)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.tcSettings)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MagTek Excella Wedge Settings"
        Me.tcSettings.ResumeLayout(False)
        Me.tpConnection.ResumeLayout(False)
        Me.gbConnectionType.ResumeLayout(False)
        Me.gbConnectionType.PerformLayout()
        Me.tpScanning.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbImagePreview.ResumeLayout(False)
        Me.gbImagePreview.PerformLayout()
        CType(Me.nudImagePreviewTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbImageFormat.ResumeLayout(False)
        Me.gbImageFormat.PerformLayout()
        Me.tpChequeSettings.ResumeLayout(False)
        Me.tpChequeSettings.PerformLayout()
        Me.grpValuePreSuf.ResumeLayout(False)
        Me.grpValuePreSuf.PerformLayout()
        Me.grpImage.ResumeLayout(False)
        Me.grpImage.PerformLayout()
        Me.grpFinalPreSuf.ResumeLayout(False)
        Me.grpFinalPreSuf.PerformLayout()
        Me.grpAsciiTable.ResumeLayout(False)
        Me.grpBuiltInSetting.ResumeLayout(False)
        Me.grpFieldSelection.ResumeLayout(False)
        Me.grpDelimeter.ResumeLayout(False)
        Me.grpDelimeter.PerformLayout()
        Me.grpPredefinedFormat.ResumeLayout(False)
        Me.grpAccNoPreSuf.ResumeLayout(False)
        Me.grpAccNoPreSuf.PerformLayout()
        Me.grpBSBPreSuf.ResumeLayout(False)
        Me.grpBSBPreSuf.PerformLayout()
        Me.grpCheqNoPreSuf.ResumeLayout(False)
        Me.grpCheqNoPreSuf.PerformLayout()
        Me.grpFieldSettings.ResumeLayout(False)
        Me.grpFieldSettings.PerformLayout()
        Me.grpFillDirection.ResumeLayout(False)
        Me.grpFillDirection.PerformLayout()
        Me.tpChequePrinting.ResumeLayout(False)
        Me.gbChequePrintingVariables.ResumeLayout(False)
        Me.gbChequePrintingVariables.PerformLayout()
        Me.gbChequePrintingBack.ResumeLayout(False)
        Me.gbChequePrintingBack.PerformLayout()
        Me.gbChequePrintingFront.ResumeLayout(False)
        Me.gbChequePrintingFront.PerformLayout()
        Me.tpMsrSettings.ResumeLayout(False)
        Me.grpPredefinedMSRFormat.ResumeLayout(False)
        Me.gprMSRFormat.ResumeLayout(False)
        Me.gprMSRFormat.PerformLayout()
        CType(Me.nudMsrSplitPanTabs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMsrTrimEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMsrTrimStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMSRFieldSelection.ResumeLayout(False)
        Me.tpIDCard.ResumeLayout(False)
        Me.gbIDCardFileSettings.ResumeLayout(False)
        Me.gbIDCardFileSettings.PerformLayout()
        Me.tpTimingSettings.ResumeLayout(False)
        Me.gbCharacterDelay.ResumeLayout(False)
        Me.gbCharacterDelay.PerformLayout()
        CType(Me.nudCharacterDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTimeout.ResumeLayout(False)
        Me.gbTimeout.PerformLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOther.ResumeLayout(False)
        Me.gbMissingFields.ResumeLayout(False)
        Me.gbMissingFields.PerformLayout()
        Me.gbNoRead.ResumeLayout(False)
        Me.gbNoRead.PerformLayout()
        Me.gbFileNameVariablesList.ResumeLayout(False)
        Me.gbTimeDateFormatReference.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbBadRead.ResumeLayout(False)
        Me.gbBadRead.PerformLayout()
        Me.tpSecuritySettings.ResumeLayout(False)
        Me.gbPassword.ResumeLayout(False)
        Me.gbPassword.PerformLayout()
        Me.tpAppModeSettings.ResumeLayout(False)
        Me.gbAppMode.ResumeLayout(False)
        Me.gbAppMode.PerformLayout()
        Me.tpAifSettings.ResumeLayout(False)
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        Me.UltraGroupBox5.ResumeLayout(False)
        Me.UltraGroupBox5.PerformLayout()
        Me.UltraGroupBox6.ResumeLayout(False)
        Me.UltraGroupBox7.ResumeLayout(False)
        Me.UltraGroupBox8.ResumeLayout(False)
        Me.UltraGroupBox9.ResumeLayout(False)
        Me.UltraGroupBox9.PerformLayout()
        Me.UltraGroupBox10.ResumeLayout(False)
        Me.UltraGroupBox11.ResumeLayout(False)
        Me.UltraGroupBox11.PerformLayout()
        Me.UltraGroupBox12.ResumeLayout(False)
        Me.UltraGroupBox12.PerformLayout()
        Me.UltraGroupBox13.ResumeLayout(False)
        Me.UltraGroupBox13.PerformLayout()
        Me.UltraGroupBox14.ResumeLayout(False)
        Me.UltraGroupBox14.PerformLayout()
        Me.UltraGroupBox15.ResumeLayout(False)
        Me.UltraGroupBox15.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
