Partial Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeAifTabAndButtons()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Desktop mode"
        Me.lblAppModeMultiServerDescriptionLabel.Location = New System.Drawing.Point(30, 351)
        Me.lblAppModeMultiServerDescriptionLabel.Name = "lblAppModeMultiServerDescriptionLabel"
        Me.lblAppModeMultiServerDescriptionLabel.Size = New System.Drawing.Size(814, 98)
        Me.lblAppModeMultiServerDescriptionLabel.TabIndex = 118
        Me.lblAppModeMultiServerDescriptionLabel.Text = resources.GetString("lblAppModeMultiServerDescriptionLabel.Text")
        Me.lblAppModeSingleServerDescriptionLabel.Location = New System.Drawing.Point(30, 279)
        Me.lblAppModeSingleServerDescriptionLabel.Name = "lblAppModeSingleServerDescriptionLabel"
        Me.lblAppModeSingleServerDescriptionLabel.Size = New System.Drawing.Size(814, 41)
        Me.lblAppModeSingleServerDescriptionLabel.TabIndex = 116
        Me.lblAppModeSingleServerDescriptionLabel.Text = resources.GetString("lblAppModeSingleServerDescriptionLabel.Text")
        Me.lblAppModeDesktopDescriptionLabel.Location = New System.Drawing.Point(30, 174)
        Me.lblAppModeDesktopDescriptionLabel.Name = "lblAppModeDesktopDescriptionLabel"
        Me.lblAppModeDesktopDescriptionLabel.Size = New System.Drawing.Size(814, 30)
        Me.lblAppModeDesktopDescriptionLabel.TabIndex = 115
        Me.lblAppModeDesktopDescriptionLabel.Text = resources.GetString("lblAppModeDesktopDescriptionLabel.Text")
        Me.rbAppModeMultiServer.AutoSize = True
        Me.rbAppModeMultiServer.Location = New System.Drawing.Point(33, 90)
        Me.rbAppModeMultiServer.Name = "rbAppModeMultiServer"
        Me.rbAppModeMultiServer.Size = New System.Drawing.Size(174, 17)
        Me.rbAppModeMultiServer.TabIndex = 114
        Me.rbAppModeMultiServer.Text = "Multiple-Server Multi User mode"
        Me.rbAppModeMultiServer.UseVisualStyleBackColor = True
        Me.rbAppModeSingleServer.AutoSize = True
        Me.rbAppModeSingleServer.Location = New System.Drawing.Point(33, 66)
        Me.rbAppModeSingleServer.Name = "rbAppModeSingleServer"
        Me.rbAppModeSingleServer.Size = New System.Drawing.Size(167, 17)
        Me.rbAppModeSingleServer.TabIndex = 2
        Me.rbAppModeSingleServer.Text = "Single-Server Multi User mode"
        Me.rbAppModeSingleServer.UseVisualStyleBackColor = True
        Me.rbAppModeDesktop.AutoSize = True
        Me.rbAppModeDesktop.Checked = True
        Me.rbAppModeDesktop.Location = New System.Drawing.Point(33, 19)
        Me.rbAppModeDesktop.Name = "rbAppModeDesktop"
        Me.rbAppModeDesktop.Size = New System.Drawing.Size(94, 17)
        Me.rbAppModeDesktop.TabIndex = 0
        Me.rbAppModeDesktop.TabStop = True
        Me.rbAppModeDesktop.Text = "Desktop mode"
        Me.rbAppModeDesktop.UseVisualStyleBackColor = True
        Me.tpAifSettings.Controls.Add(Me.GroupBox3)
        Me.tpAifSettings.Controls.Add(Me.GroupBox2)
        Me.tpAifSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpAifSettings.Location = New System.Drawing.Point(4, 25)
        Me.tpAifSettings.Name = "tpAifSettings"
        Me.tpAifSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAifSettings.Size = New System.Drawing.Size(972, 632)
        Me.tpAifSettings.TabIndex = 10
        Me.tpAifSettings.Text = "AIF Upload"
        Me.tpAifSettings.UseVisualStyleBackColor = True
        Me.chkAifAllowNonMicrScans.AutoSize = True
        Me.chkAifAllowNonMicrScans.Location = New System.Drawing.Point(135, 203)
        Me.chkAifAllowNonMicrScans.Name = "chkAifAllowNonMicrScans"
        Me.chkAifAllowNonMicrScans.Size = New System.Drawing.Size(359, 17)
        Me.chkAifAllowNonMicrScans.TabIndex = 73
        Me.chkAifAllowNonMicrScans.Text = "Allow non-MICR scans (ID cards/deposit slips, will not be saved in AIF)"
        Me.chkAifAllowNonMicrScans.UseVisualStyleBackColor = True
        Me.cmbAifSequenceNumberSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAifSequenceNumberSource.FormattingEnabled = True
        Me.cmbAifSequenceNumberSource.Location = New System.Drawing.Point(135, 46)
        Me.cmbAifSequenceNumberSource.Name = "cmbAifSequenceNumberSource"
        Me.cmbAifSequenceNumberSource.Size = New System.Drawing.Size(271, 21)
        Me.cmbAifSequenceNumberSource.TabIndex = 72
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 49)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(115, 13)
        Me.Label21.TabIndex = 71
        Me.Label21.Text = "AIF Sequence Source:"
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Location = New System.Drawing.Point(3, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(954, 118)
        Me.Label20.TabIndex = 70
        Me.Label20.Text = resources.GetString("Label20.Text")
        Me.txtAifUploadFileNameFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAifUploadFileNameFormat.Location = New System.Drawing.Point(135, 177)
        Me.txtAifUploadFileNameFormat.Name = "txtAifUploadFileNameFormat"
        Me.txtAifUploadFileNameFormat.Size = New System.Drawing.Size(819, 20)
        Me.txtAifUploadFileNameFormat.TabIndex = 12
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 180)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "File Name Format:"
        Me.txtAifUploadFilePrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAifUploadFilePrefix.Location = New System.Drawing.Point(135, 99)
        Me.txtAifUploadFilePrefix.Name = "txtAifUploadFilePrefix"
        Me.txtAifUploadFilePrefix.Size = New System.Drawing.Size(819, 20)
        Me.txtAifUploadFilePrefix.TabIndex = 6
        Me.lblAifUploadFilePrefixLabel.AutoSize = True
        Me.lblAifUploadFilePrefixLabel.Location = New System.Drawing.Point(6, 102)
        Me.lblAifUploadFilePrefixLabel.Name = "lblAifUploadFilePrefixLabel"
        Me.lblAifUploadFilePrefixLabel.Size = New System.Drawing.Size(55, 13)
        Me.lblAifUploadFilePrefixLabel.TabIndex = 5
        Me.lblAifUploadFilePrefixLabel.Text = "File Prefix:"
        Me.txtAifAppointerBranchName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAifAppointerBranchName.Location = New System.Drawing.Point(135, 151)
        Me.txtAifAppointerBranchName.Name = "txtAifAppointerBranchName"
        Me.txtAifAppointerBranchName.Size = New System.Drawing.Size(819, 20)
        Me.txtAifAppointerBranchName.TabIndex = 10
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 154)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(123, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Appointer Branch Name:"
        Me.cbAifMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAifMode.FormattingEnabled = True
        Me.cbAifMode.Location = New System.Drawing.Point(135, 19)
        Me.cbAifMode.Name = "cbAifMode"
        Me.cbAifMode.Size = New System.Drawing.Size(271, 21)
        Me.cbAifMode.TabIndex = 1
        Me.txtAifAppointerBranchID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAifAppointerBranchID.Location = New System.Drawing.Point(135, 125)
        Me.txtAifAppointerBranchID.Name = "txtAifAppointerBranchID"
        Me.txtAifAppointerBranchID.Size = New System.Drawing.Size(819, 20)
        Me.txtAifAppointerBranchID.TabIndex = 8
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(106, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Appointer Branch ID:"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(111, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "AIF Generation Mode:"
        Me.butAifUploadFolderPathBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butAifUploadFolderPathBrowse.Location = New System.Drawing.Point(879, 71)
        Me.butAifUploadFolderPathBrowse.Name = "butAifUploadFolderPathBrowse"
        Me.butAifUploadFolderPathBrowse.Size = New System.Drawing.Size(75, 23)
        Me.butAifUploadFolderPathBrowse.TabIndex = 4
        Me.butAifUploadFolderPathBrowse.Text = "Browse..."
        Me.butAifUploadFolderPathBrowse.UseVisualStyleBackColor = True
        Me.txtAifUploadFolderPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAifUploadFolderPath.Location = New System.Drawing.Point(135, 73)
        Me.txtAifUploadFolderPath.Name = "txtAifUploadFolderPath"
        Me.txtAifUploadFolderPath.Size = New System.Drawing.Size(738, 20)
        Me.txtAifUploadFolderPath.TabIndex = 3
        Me.lblAifUploadFolderPathLabel.AutoSize = True
        Me.lblAifUploadFolderPathLabel.Location = New System.Drawing.Point(6, 76)
        Me.lblAifUploadFolderPathLabel.Name = "lblAifUploadFolderPathLabel"
        Me.lblAifUploadFolderPathLabel.Size = New System.Drawing.Size(67, 13)
        Me.lblAifUploadFolderPathLabel.TabIndex = 2
        Me.lblAifUploadFolderPathLabel.Text = "Output Path:"
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(851, 632)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(117, 44)
        Me.btnExit.TabIndex = 67
        Me.btnExit.Text = "Close"
        Me.btnExit.UseVisualStyleBackColor = True
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(729, 632)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(117, 44)
        Me.btnSave.TabIndex = 64
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        Me.fbdBrowse.Description = "Please select folder where you want to stored Scanned Images"
        Me.fbdBrowse.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbdBrowse.SelectedPath = "C:\"
        Me.lblResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResult.ForeColor = System.Drawing.Color.SeaGreen
        Me.lblResult.Location = New System.Drawing.Point(3, 628)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(720, 48)
        Me.lblResult.TabIndex = 87
        Me.UltraCheckEditor1.Location = New System.Drawing.Point(488, 20)
        Me.UltraCheckEditor1.Name = "UltraCheckEditor1"
        Me.UltraCheckEditor1.Size = New System.Drawing.Size(81, 25)
        Me.UltraCheckEditor1.TabIndex = 55
        Me.UltraCheckEditor1.Text = "Add Time"
        Me.UltraCheckEditor2.Location = New System.Drawing.Point(488, 51)
        Me.UltraCheckEditor2.Name = "UltraCheckEditor2"
        Me.UltraCheckEditor2.Size = New System.Drawing.Size(81, 25)
        Me.UltraCheckEditor2.TabIndex = 54
        Me.UltraCheckEditor2.Text = "Add Date"
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(53, 53)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(380, 21)
        Me.RichTextBox1.TabIndex = 53
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 54)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(41, 23)
        Me.UltraLabel1.TabIndex = 52
        Me.UltraLabel1.Text = "Name"
        Me.UltraButton1.Location = New System.Drawing.Point(439, 21)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(28, 27)
        Me.UltraButton1.TabIndex = 51
        Me.UltraButton1.Text = "..."
        Me.RichTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox2.Location = New System.Drawing.Point(53, 21)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.Size = New System.Drawing.Size(380, 21)
        Me.RichTextBox2.TabIndex = 50
        Me.UltraLabel3.Location = New System.Drawing.Point(12, 23)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(31, 23)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Path"
        Me.UltraGroupBox4.Controls.Add(Me.UltraCheckEditor3)
        Me.UltraGroupBox4.Controls.Add(Me.UltraCheckEditor4)
        Me.UltraGroupBox4.Controls.Add(Me.UltraCheckEditor5)
        Me.UltraGroupBox4.Controls.Add(Me.UltraCheckEditor6)
        Me.UltraGroupBox4.Controls.Add(Me.UltraCheckEditor7)
        Me.UltraGroupBox4.Controls.Add(Me.RadioButton1)
        Me.UltraGroupBox4.Controls.Add(Me.RadioButton2)
        Me.UltraGroupBox4.Controls.Add(Me.UltraLabel15)
        Me.UltraGroupBox4.Controls.Add(Me.RichTextBox3)
        Me.UltraGroupBox4.Controls.Add(Me.UltraLabel16)
        Me.UltraGroupBox4.Controls.Add(Me.UltraButton2)
        Me.UltraGroupBox4.Controls.Add(Me.RichTextBox4)
        Me.UltraGroupBox4.Controls.Add(Me.UltraLabel17)
        Me.UltraGroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox4.Location = New System.Drawing.Point(13, 250)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(582, 163)
        Me.UltraGroupBox4.TabIndex = 79
        Me.UltraGroupBox4.TabStop = False
        Me.UltraGroupBox4.Text = "Scanned Image Settings"
        Me.UltraCheckEditor3.Checked = True
        Me.UltraCheckEditor3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor3.Location = New System.Drawing.Point(403, 132)
        Me.UltraCheckEditor3.Name = "UltraCheckEditor3"
        Me.UltraCheckEditor3.Size = New System.Drawing.Size(52, 25)
        Me.UltraCheckEditor3.TabIndex = 63
        Me.UltraCheckEditor3.Text = "Time"
        Me.UltraCheckEditor4.Checked = True
        Me.UltraCheckEditor4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor4.Location = New System.Drawing.Point(340, 132)
        Me.UltraCheckEditor4.Name = "UltraCheckEditor4"
        Me.UltraCheckEditor4.Size = New System.Drawing.Size(52, 25)
        Me.UltraCheckEditor4.TabIndex = 62
        Me.UltraCheckEditor4.Text = "Date"
        Me.UltraCheckEditor5.Checked = True
        Me.UltraCheckEditor5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor5.Location = New System.Drawing.Point(239, 132)
        Me.UltraCheckEditor5.Name = "UltraCheckEditor5"
        Me.UltraCheckEditor5.Size = New System.Drawing.Size(90, 25)
        Me.UltraCheckEditor5.TabIndex = 61
        Me.UltraCheckEditor5.Text = "Account No"
        Me.UltraCheckEditor6.Checked = True
        Me.UltraCheckEditor6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor6.Location = New System.Drawing.Point(159, 132)
        Me.UltraCheckEditor6.Name = "UltraCheckEditor6"
        Me.UltraCheckEditor6.Size = New System.Drawing.Size(76, 25)
        Me.UltraCheckEditor6.TabIndex = 60
        Me.UltraCheckEditor6.Text = "BSB No"
        Me.UltraCheckEditor7.Checked = True
        Me.UltraCheckEditor7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor7.Location = New System.Drawing.Point(59, 131)
        Me.UltraCheckEditor7.Name = "UltraCheckEditor7"
        Me.UltraCheckEditor7.Size = New System.Drawing.Size(94, 25)
        Me.UltraCheckEditor7.TabIndex = 59
        Me.UltraCheckEditor7.Text = "Cheque No"
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(497, 61)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(56, 19)
        Me.RadioButton1.TabIndex = 57
        Me.RadioButton1.Text = "JPEG"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(498, 38)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(49, 19)
        Me.RadioButton2.TabIndex = 58
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "TIFF"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.UltraLabel15.Location = New System.Drawing.Point(497, 19)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel15.TabIndex = 56
        Me.UltraLabel15.Text = "Image Type"
        Me.RichTextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox3.Location = New System.Drawing.Point(59, 53)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(392, 21)
        Me.RichTextBox3.TabIndex = 53
        Me.UltraLabel16.Location = New System.Drawing.Point(12, 54)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(41, 23)
        Me.UltraLabel16.TabIndex = 52
        Me.UltraLabel16.Text = "Name"
        Me.UltraButton2.Location = New System.Drawing.Point(453, 21)
        Me.UltraButton2.Name = "UltraButton2"
        Me.UltraButton2.Size = New System.Drawing.Size(28, 27)
        Me.UltraButton2.TabIndex = 51
        Me.UltraButton2.Text = "..."
        Me.RichTextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox4.Location = New System.Drawing.Point(59, 21)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(392, 21)
        Me.RichTextBox4.TabIndex = 50
        Me.UltraLabel17.Location = New System.Drawing.Point(12, 23)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(31, 23)
        Me.UltraLabel17.TabIndex = 0
        Me.UltraLabel17.Text = "Path"
        Me.RichTextBox5.BackColor = System.Drawing.Color.White
        Me.RichTextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox5.Location = New System.Drawing.Point(15, 213)
        Me.RichTextBox5.Name = "RichTextBox5"
        Me.RichTextBox5.ReadOnly = True
        Me.RichTextBox5.Size = New System.Drawing.Size(578, 21)
        Me.RichTextBox5.TabIndex = 59
        Me.UltraGroupBox5.Controls.Add(Me.RadioButton3)
        Me.UltraGroupBox5.Controls.Add(Me.RadioButton4)
        Me.UltraGroupBox5.Location = New System.Drawing.Point(150, 188)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(112, 23)
        Me.UltraGroupBox5.TabIndex = 88
        Me.UltraGroupBox5.TabStop = False
        Me.UltraGroupBox5.Visible = False
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 2)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton3.TabIndex = 19
        Me.RadioButton3.Text = "Prefix"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Location = New System.Drawing.Point(57, 2)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton4.TabIndex = 20
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Suffix"
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.UltraGroupBox6.Controls.Add(Me.UltraButton3)
        Me.UltraGroupBox6.Controls.Add(Me.UltraButton4)
        Me.UltraGroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox6.Location = New System.Drawing.Point(613, 49)
        Me.UltraGroupBox6.Name = "UltraGroupBox6"
        Me.UltraGroupBox6.Size = New System.Drawing.Size(236, 50)
        Me.UltraGroupBox6.TabIndex = 76
        Me.UltraGroupBox6.TabStop = False
        Me.UltraGroupBox6.Text = "Display ASCII Tables"
        Me.UltraButton3.Location = New System.Drawing.Point(113, 17)
        Me.UltraButton3.Name = "UltraButton3"
        Me.UltraButton3.Size = New System.Drawing.Size(106, 27)
        Me.UltraButton3.TabIndex = 2
        Me.UltraButton3.Text = "Extended"
        Me.UltraButton4.Location = New System.Drawing.Point(16, 17)
        Me.UltraButton4.Name = "UltraButton4"
        Me.UltraButton4.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton4.TabIndex = 0
        Me.UltraButton4.Text = "Standard"
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton5)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton6)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton7)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton8)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton9)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton10)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton11)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton12)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton13)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton14)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton15)
        Me.UltraGroupBox7.Controls.Add(Me.UltraButton16)
        Me.UltraGroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox7.Location = New System.Drawing.Point(613, 97)
        Me.UltraGroupBox7.Name = "UltraGroupBox7"
        Me.UltraGroupBox7.Size = New System.Drawing.Size(236, 178)
        Me.UltraGroupBox7.TabIndex = 78
        Me.UltraGroupBox7.TabStop = False
        Me.UltraGroupBox7.Text = "Built-in Formats"
        Me.UltraButton5.Location = New System.Drawing.Point(113, 146)
        Me.UltraButton5.Name = "UltraButton5"
        Me.UltraButton5.Size = New System.Drawing.Size(107, 27)
        Me.UltraButton5.TabIndex = 13
        Me.UltraButton5.Text = "Remove ETX"
        Me.UltraButton6.Location = New System.Drawing.Point(16, 146)
        Me.UltraButton6.Name = "UltraButton6"
        Me.UltraButton6.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton6.TabIndex = 12
        Me.UltraButton6.Text = "Add ETX"
        Me.UltraButton7.Location = New System.Drawing.Point(113, 120)
        Me.UltraButton7.Name = "UltraButton7"
        Me.UltraButton7.Size = New System.Drawing.Size(107, 27)
        Me.UltraButton7.TabIndex = 11
        Me.UltraButton7.Text = "Remove STX"
        Me.UltraButton8.Location = New System.Drawing.Point(16, 120)
        Me.UltraButton8.Name = "UltraButton8"
        Me.UltraButton8.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton8.TabIndex = 10
        Me.UltraButton8.Text = "Add STX"
        Me.UltraButton9.Location = New System.Drawing.Point(113, 94)
        Me.UltraButton9.Name = "UltraButton9"
        Me.UltraButton9.Size = New System.Drawing.Size(106, 27)
        Me.UltraButton9.TabIndex = 7
        Me.UltraButton9.Text = "Remove SPACE"
        Me.UltraButton10.Location = New System.Drawing.Point(16, 94)
        Me.UltraButton10.Name = "UltraButton10"
        Me.UltraButton10.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton10.TabIndex = 6
        Me.UltraButton10.Text = "Add SPACE"
        Me.UltraButton11.Location = New System.Drawing.Point(113, 68)
        Me.UltraButton11.Name = "UltraButton11"
        Me.UltraButton11.Size = New System.Drawing.Size(106, 27)
        Me.UltraButton11.TabIndex = 5
        Me.UltraButton11.Text = "Remove CRLF"
        Me.UltraButton12.Location = New System.Drawing.Point(16, 68)
        Me.UltraButton12.Name = "UltraButton12"
        Me.UltraButton12.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton12.TabIndex = 4
        Me.UltraButton12.Text = "Add CRLF"
        Me.UltraButton13.Location = New System.Drawing.Point(113, 42)
        Me.UltraButton13.Name = "UltraButton13"
        Me.UltraButton13.Size = New System.Drawing.Size(106, 27)
        Me.UltraButton13.TabIndex = 3
        Me.UltraButton13.Text = "Remove CR"
        Me.UltraButton14.Location = New System.Drawing.Point(16, 42)
        Me.UltraButton14.Name = "UltraButton14"
        Me.UltraButton14.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton14.TabIndex = 2
        Me.UltraButton14.Text = "Add CR"
        Me.UltraButton15.Location = New System.Drawing.Point(113, 16)
        Me.UltraButton15.Name = "UltraButton15"
        Me.UltraButton15.Size = New System.Drawing.Size(106, 27)
        Me.UltraButton15.TabIndex = 1
        Me.UltraButton15.Text = "Remove TAB"
        Me.UltraButton16.Location = New System.Drawing.Point(16, 16)
        Me.UltraButton16.Name = "UltraButton16"
        Me.UltraButton16.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton16.TabIndex = 0
        Me.UltraButton16.Tag = ""
        Me.UltraButton16.Text = "Add TAB"
        Me.RichTextBox6.Enabled = False
        Me.RichTextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox6.Location = New System.Drawing.Point(15, 31)
        Me.RichTextBox6.Name = "RichTextBox6"
        Me.RichTextBox6.Size = New System.Drawing.Size(576, 21)
        Me.RichTextBox6.TabIndex = 63
        Me.UltraCheckEditor8.Location = New System.Drawing.Point(130, 8)
        Me.UltraCheckEditor8.Name = "UltraCheckEditor8"
        Me.UltraCheckEditor8.Size = New System.Drawing.Size(19, 25)
        Me.UltraCheckEditor8.TabIndex = 58
        Me.UltraGroupBox8.Controls.Add(Me.UltraCheckEditor9)
        Me.UltraGroupBox8.Controls.Add(Me.UltraCheckEditor10)
        Me.UltraGroupBox8.Controls.Add(Me.UltraCheckEditor11)
        Me.UltraGroupBox8.Controls.Add(Me.UltraCheckEditor12)
        Me.UltraGroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox8.Location = New System.Drawing.Point(13, 419)
        Me.UltraGroupBox8.Name = "UltraGroupBox8"
        Me.UltraGroupBox8.Size = New System.Drawing.Size(102, 166)
        Me.UltraGroupBox8.TabIndex = 74
        Me.UltraGroupBox8.TabStop = False
        Me.UltraGroupBox8.Text = "Fields in-use"
        Me.UltraCheckEditor9.Checked = True
        Me.UltraCheckEditor9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor9.Location = New System.Drawing.Point(11, 23)
        Me.UltraCheckEditor9.Name = "UltraCheckEditor9"
        Me.UltraCheckEditor9.Size = New System.Drawing.Size(84, 25)
        Me.UltraCheckEditor9.TabIndex = 3
        Me.UltraCheckEditor9.Text = "Cheque No"
        Me.UltraCheckEditor10.Checked = True
        Me.UltraCheckEditor10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor10.Location = New System.Drawing.Point(10, 84)
        Me.UltraCheckEditor10.Name = "UltraCheckEditor10"
        Me.UltraCheckEditor10.Size = New System.Drawing.Size(85, 25)
        Me.UltraCheckEditor10.TabIndex = 2
        Me.UltraCheckEditor10.Text = "Account No"
        Me.UltraCheckEditor11.Checked = True
        Me.UltraCheckEditor11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor11.Location = New System.Drawing.Point(10, 115)
        Me.UltraCheckEditor11.Name = "UltraCheckEditor11"
        Me.UltraCheckEditor11.Size = New System.Drawing.Size(78, 25)
        Me.UltraCheckEditor11.TabIndex = 1
        Me.UltraCheckEditor11.Text = "New Field"
        Me.UltraCheckEditor11.Visible = False
        Me.UltraCheckEditor12.Checked = True
        Me.UltraCheckEditor12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UltraCheckEditor12.Location = New System.Drawing.Point(11, 54)
        Me.UltraCheckEditor12.Name = "UltraCheckEditor12"
        Me.UltraCheckEditor12.Size = New System.Drawing.Size(78, 25)
        Me.UltraCheckEditor12.TabIndex = 0
        Me.UltraCheckEditor12.Text = "BSB"
        Me.UltraGroupBox9.Controls.Add(Me.UltraButton17)
        Me.UltraGroupBox9.Controls.Add(Me.UltraTextEditor1)
        Me.UltraGroupBox9.Controls.Add(Me.UltraButton18)
        Me.UltraGroupBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox9.Location = New System.Drawing.Point(613, 275)
        Me.UltraGroupBox9.Name = "UltraGroupBox9"
        Me.UltraGroupBox9.Size = New System.Drawing.Size(236, 91)
        Me.UltraGroupBox9.TabIndex = 75
        Me.UltraGroupBox9.TabStop = False
        Me.UltraGroupBox9.Text = "Delimiter Settings"
        Me.UltraButton17.Location = New System.Drawing.Point(113, 53)
        Me.UltraButton17.Name = "UltraButton17"
        Me.UltraButton17.Size = New System.Drawing.Size(107, 27)
        Me.UltraButton17.TabIndex = 2
        Me.UltraButton17.Text = "Remove"
        Me.UltraTextEditor1.Location = New System.Drawing.Point(16, 23)
        Me.UltraTextEditor1.MaxLength = 3
        Me.UltraTextEditor1.Name = "UltraTextEditor1"
        Me.UltraTextEditor1.Size = New System.Drawing.Size(203, 21)
        Me.UltraTextEditor1.TabIndex = 1
        Me.UltraButton18.Location = New System.Drawing.Point(16, 53)
        Me.UltraButton18.Name = "UltraButton18"
        Me.UltraButton18.Size = New System.Drawing.Size(90, 27)
        Me.UltraButton18.TabIndex = 0
        Me.UltraButton18.Text = "ADD"
        Me.UltraButton19.Enabled = False
        Me.UltraButton19.Location = New System.Drawing.Point(502, 127)
        Me.UltraButton19.Name = "UltraButton19"
        Me.UltraButton19.Size = New System.Drawing.Size(45, 22)
        Me.UltraButton19.TabIndex = 85
        Me.UltraButton19.Text = "Up"
        Me.UltraGroupBox10.Controls.Add(Me.UltraButton20)
        Me.UltraGroupBox10.Controls.Add(Me.ComboBox1)
        Me.UltraGroupBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox10.Location = New System.Drawing.Point(613, 3)
        Me.UltraGroupBox10.Name = "UltraGroupBox10"
        Me.UltraGroupBox10.Size = New System.Drawing.Size(236, 47)
        Me.UltraGroupBox10.TabIndex = 87
        Me.UltraGroupBox10.TabStop = False
        Me.UltraGroupBox10.Text = "Predefined Formats"
        Me.UltraButton20.Location = New System.Drawing.Point(176, 15)
        Me.UltraButton20.Name = "UltraButton20"
        Me.UltraButton20.Size = New System.Drawing.Size(43, 27)
        Me.UltraButton20.TabIndex = 3
        Me.UltraButton20.Text = "Add"
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(16, 17)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(154, 23)
        Me.ComboBox1.TabIndex = 0
        Me.RichTextBox7.Enabled = False
        Me.RichTextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox7.Location = New System.Drawing.Point(15, 151)
        Me.RichTextBox7.Name = "RichTextBox7"
        Me.RichTextBox7.Size = New System.Drawing.Size(578, 21)
        Me.RichTextBox7.TabIndex = 80
        Me.UltraCheckEditor13.Location = New System.Drawing.Point(127, 126)
        Me.UltraCheckEditor13.Name = "UltraCheckEditor13"
        Me.UltraCheckEditor13.Size = New System.Drawing.Size(24, 25)
        Me.UltraCheckEditor13.TabIndex = 82
        Me.UltraLabel18.Enabled = False
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(15, 132)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(118, 20)
        Me.UltraLabel18.TabIndex = 81
        Me.UltraLabel18.Text = "AccountNo Format"
        Me.UltraButton21.Enabled = False
        Me.UltraButton21.Location = New System.Drawing.Point(548, 127)
        Me.UltraButton21.Name = "UltraButton21"
        Me.UltraButton21.Size = New System.Drawing.Size(45, 22)
        Me.UltraButton21.TabIndex = 84
        Me.UltraButton21.Text = "Down"
        Me.UltraGroupBox11.Controls.Add(Me.RadioButton5)
        Me.UltraGroupBox11.Controls.Add(Me.RadioButton6)
        Me.UltraGroupBox11.Enabled = False
        Me.UltraGroupBox11.Location = New System.Drawing.Point(150, 126)
        Me.UltraGroupBox11.Name = "UltraGroupBox11"
        Me.UltraGroupBox11.Size = New System.Drawing.Size(112, 23)
        Me.UltraGroupBox11.TabIndex = 83
        Me.UltraGroupBox11.TabStop = False
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(6, 2)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton5.TabIndex = 19
        Me.RadioButton5.Text = "Prefix"
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(57, 2)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton6.TabIndex = 20
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Suffix"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(15, 190)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(118, 20)
        Me.UltraLabel19.TabIndex = 60
        Me.UltraLabel19.Text = "Final Format Output"
        Me.UltraGroupBox12.Controls.Add(Me.RadioButton7)
        Me.UltraGroupBox12.Controls.Add(Me.RadioButton8)
        Me.UltraGroupBox12.Enabled = False
        Me.UltraGroupBox12.Location = New System.Drawing.Point(152, 66)
        Me.UltraGroupBox12.Name = "UltraGroupBox12"
        Me.UltraGroupBox12.Size = New System.Drawing.Size(113, 23)
        Me.UltraGroupBox12.TabIndex = 67
        Me.UltraGroupBox12.TabStop = False
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(4, 2)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton7.TabIndex = 19
        Me.RadioButton7.Text = "Prefix"
        Me.RadioButton7.UseVisualStyleBackColor = True
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Checked = True
        Me.RadioButton8.Location = New System.Drawing.Point(59, 2)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton8.TabIndex = 20
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Suffix"
        Me.RadioButton8.UseVisualStyleBackColor = True
        Me.UltraButton22.Enabled = False
        Me.UltraButton22.Location = New System.Drawing.Point(502, 66)
        Me.UltraButton22.Name = "UltraButton22"
        Me.UltraButton22.Size = New System.Drawing.Size(45, 22)
        Me.UltraButton22.TabIndex = 71
        Me.UltraButton22.Text = "Up"
        Me.UltraButton23.Enabled = False
        Me.UltraButton23.Location = New System.Drawing.Point(548, 66)
        Me.UltraButton23.Name = "UltraButton23"
        Me.UltraButton23.Size = New System.Drawing.Size(45, 22)
        Me.UltraButton23.TabIndex = 70
        Me.UltraButton23.Text = "Down"
        Me.UltraGroupBox13.Controls.Add(Me.RadioButton9)
        Me.UltraGroupBox13.Controls.Add(Me.RadioButton10)
        Me.UltraGroupBox13.Enabled = False
        Me.UltraGroupBox13.Location = New System.Drawing.Point(152, 7)
        Me.UltraGroupBox13.Name = "UltraGroupBox13"
        Me.UltraGroupBox13.Size = New System.Drawing.Size(113, 23)
        Me.UltraGroupBox13.TabIndex = 66
        Me.UltraGroupBox13.TabStop = False
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(6, 2)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton9.TabIndex = 19
        Me.RadioButton9.Text = "Prefix"
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Checked = True
        Me.RadioButton10.Location = New System.Drawing.Point(59, 2)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton10.TabIndex = 20
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Suffix"
        Me.RadioButton10.UseVisualStyleBackColor = True
        Me.UltraButton24.Enabled = False
        Me.UltraButton24.Location = New System.Drawing.Point(502, 7)
        Me.UltraButton24.Name = "UltraButton24"
        Me.UltraButton24.Size = New System.Drawing.Size(45, 22)
        Me.UltraButton24.TabIndex = 69
        Me.UltraButton24.Text = "Up"
        Me.UltraButton25.Enabled = False
        Me.UltraButton25.Location = New System.Drawing.Point(548, 7)
        Me.UltraButton25.Name = "UltraButton25"
        Me.UltraButton25.Size = New System.Drawing.Size(45, 22)
        Me.UltraButton25.TabIndex = 68
        Me.UltraButton25.Text = "Down"
        Me.RichTextBox8.Enabled = False
        Me.RichTextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox8.Location = New System.Drawing.Point(15, 90)
        Me.RichTextBox8.Name = "RichTextBox8"
        Me.RichTextBox8.Size = New System.Drawing.Size(576, 21)
        Me.RichTextBox8.TabIndex = 61
        Me.UltraCheckEditor14.Location = New System.Drawing.Point(129, 67)
        Me.UltraCheckEditor14.Name = "UltraCheckEditor14"
        Me.UltraCheckEditor14.Size = New System.Drawing.Size(26, 25)
        Me.UltraCheckEditor14.TabIndex = 65
        Me.UltraLabel20.Enabled = False
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(15, 12)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(118, 20)
        Me.UltraLabel20.TabIndex = 64
        Me.UltraLabel20.Text = "ChequeNo Format"
        Me.UltraLabel21.Enabled = False
        Me.UltraLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel21.Location = New System.Drawing.Point(15, 72)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(93, 20)
        Me.UltraLabel21.TabIndex = 62
        Me.UltraLabel21.Text = "BSB Format"
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor2)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel22)
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor3)
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor4)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel23)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel24)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor15)
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor5)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel25)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor16)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor17)
        Me.UltraGroupBox14.Controls.Add(Me.UltraGroupBox15)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor18)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor19)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor20)
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor6)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel26)
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor7)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel27)
        Me.UltraGroupBox14.Controls.Add(Me.UltraCheckEditor21)
        Me.UltraGroupBox14.Controls.Add(Me.UltraTextEditor8)
        Me.UltraGroupBox14.Controls.Add(Me.UltraLabel28)
        Me.UltraGroupBox14.Enabled = False
        Me.UltraGroupBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox14.Location = New System.Drawing.Point(123, 419)
        Me.UltraGroupBox14.Name = "UltraGroupBox14"
        Me.UltraGroupBox14.Size = New System.Drawing.Size(726, 166)
        Me.UltraGroupBox14.TabIndex = 77
        Me.UltraGroupBox14.TabStop = False
        Me.UltraGroupBox14.Text = "Field Formats"
        Me.UltraTextEditor2.Location = New System.Drawing.Point(490, 91)
        Me.UltraTextEditor2.MaxLength = 256
        Me.UltraTextEditor2.Name = "UltraTextEditor2"
        Me.UltraTextEditor2.Size = New System.Drawing.Size(219, 21)
        Me.UltraTextEditor2.TabIndex = 64
        Me.UltraLabel22.Location = New System.Drawing.Point(490, 75)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(220, 18)
        Me.UltraLabel22.TabIndex = 63
        Me.UltraLabel22.Text = "Formats between (<Format> i.e <9>)"
        Me.UltraTextEditor3.Location = New System.Drawing.Point(490, 51)
        Me.UltraTextEditor3.MaxLength = 3
        Me.UltraTextEditor3.Name = "UltraTextEditor3"
        Me.UltraTextEditor3.Size = New System.Drawing.Size(68, 21)
        Me.UltraTextEditor3.TabIndex = 62
        Me.UltraTextEditor4.Location = New System.Drawing.Point(379, 91)
        Me.UltraTextEditor4.MaxLength = 3
        Me.UltraTextEditor4.Name = "UltraTextEditor4"
        Me.UltraTextEditor4.Size = New System.Drawing.Size(68, 21)
        Me.UltraTextEditor4.TabIndex = 60
        Me.UltraLabel23.Location = New System.Drawing.Point(490, 35)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(73, 18)
        Me.UltraLabel23.TabIndex = 61
        Me.UltraLabel23.Text = "Split Char"
        Me.UltraLabel24.Location = New System.Drawing.Point(377, 75)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(60, 18)
        Me.UltraLabel24.TabIndex = 59
        Me.UltraLabel24.Text = "New Char"
        Me.UltraCheckEditor15.Location = New System.Drawing.Point(490, 19)
        Me.UltraCheckEditor15.Name = "UltraCheckEditor15"
        Me.UltraCheckEditor15.Size = New System.Drawing.Size(54, 15)
        Me.UltraCheckEditor15.TabIndex = 56
        Me.UltraCheckEditor15.Text = "Split"
        Me.UltraTextEditor5.Location = New System.Drawing.Point(379, 51)
        Me.UltraTextEditor5.MaxLength = 3
        Me.UltraTextEditor5.Name = "UltraTextEditor5"
        Me.UltraTextEditor5.Size = New System.Drawing.Size(68, 21)
        Me.UltraTextEditor5.TabIndex = 58
        Me.UltraLabel25.Location = New System.Drawing.Point(377, 35)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(86, 18)
        Me.UltraLabel25.TabIndex = 57
        Me.UltraLabel25.Text = "Old Char"
        Me.UltraCheckEditor16.Location = New System.Drawing.Point(379, 12)
        Me.UltraCheckEditor16.Name = "UltraCheckEditor16"
        Me.UltraCheckEditor16.Size = New System.Drawing.Size(73, 29)
        Me.UltraCheckEditor16.TabIndex = 56
        Me.UltraCheckEditor16.Text = "Replace"
        Me.UltraCheckEditor17.Location = New System.Drawing.Point(12, 138)
        Me.UltraCheckEditor17.Name = "UltraCheckEditor17"
        Me.UltraCheckEditor17.Size = New System.Drawing.Size(163, 22)
        Me.UltraCheckEditor17.TabIndex = 55
        Me.UltraCheckEditor17.Text = "Removes Chars"
        Me.UltraGroupBox15.Controls.Add(Me.RadioButton11)
        Me.UltraGroupBox15.Controls.Add(Me.RadioButton12)
        Me.UltraGroupBox15.Controls.Add(Me.RadioButton13)
        Me.UltraGroupBox15.Location = New System.Drawing.Point(186, 74)
        Me.UltraGroupBox15.Name = "UltraGroupBox15"
        Me.UltraGroupBox15.Size = New System.Drawing.Size(149, 85)
        Me.UltraGroupBox15.TabIndex = 54
        Me.UltraGroupBox15.TabStop = False
        Me.UltraGroupBox15.Text = "Fill Direction"
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(6, 73)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(64, 19)
        Me.RadioButton11.TabIndex = 44
        Me.RadioButton11.Text = "Fill Left"
        Me.RadioButton11.UseVisualStyleBackColor = True
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(76, 73)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(70, 19)
        Me.RadioButton12.TabIndex = 45
        Me.RadioButton12.Text = "Or Right"
        Me.RadioButton12.UseVisualStyleBackColor = True
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(6, 101)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(66, 19)
        Me.RadioButton13.TabIndex = 46
        Me.RadioButton13.Text = "Or Both"
        Me.RadioButton13.UseVisualStyleBackColor = True
        Me.UltraCheckEditor18.Location = New System.Drawing.Point(12, 111)
        Me.UltraCheckEditor18.Name = "UltraCheckEditor18"
        Me.UltraCheckEditor18.Size = New System.Drawing.Size(163, 22)
        Me.UltraCheckEditor18.TabIndex = 52
        Me.UltraCheckEditor18.Text = "Removes Leading Zeros"
        Me.UltraCheckEditor19.Location = New System.Drawing.Point(12, 84)
        Me.UltraCheckEditor19.Name = "UltraCheckEditor19"
        Me.UltraCheckEditor19.Size = New System.Drawing.Size(126, 22)
        Me.UltraCheckEditor19.TabIndex = 51
        Me.UltraCheckEditor19.Text = "Removes Spaces"
        Me.UltraCheckEditor20.Location = New System.Drawing.Point(12, 55)
        Me.UltraCheckEditor20.Name = "UltraCheckEditor20"
        Me.UltraCheckEditor20.Size = New System.Drawing.Size(126, 25)
        Me.UltraCheckEditor20.TabIndex = 50
    End Sub
#End Region
End Class
