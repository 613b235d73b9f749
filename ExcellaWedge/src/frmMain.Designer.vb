<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.frameStatus = New System.Windows.Forms.GroupBox()
        Me.cmbLogLevel = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.niTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsTrayPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mitTrayOpenApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitTrayConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitTrayConfigPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrayActivateDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTrayExpressMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mitTrayAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitTrayExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitShowAppPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileActivateDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.msMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDebugExpireAllLicences = New System.Windows.Forms.ToolStripMenuItem()
        Me.timSplash = New System.Windows.Forms.Timer(Me.components)
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.gbDeviceInformation = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLicenseStatus = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSupportsMsr = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblExpressMode = New System.Windows.Forms.Label()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.frameStatus.SuspendLayout()
        Me.cmsTrayPopup.SuspendLayout()
        Me.msMenu.SuspendLayout()
        Me.gbDeviceInformation.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(249, 6)
        '
        'frameStatus
        '
        Me.frameStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameStatus.BackColor = System.Drawing.Color.White
        Me.frameStatus.Controls.Add(Me.cmbLogLevel)
        Me.frameStatus.Controls.Add(Me.Label15)
        Me.frameStatus.Controls.Add(Me.txtStatus)
        Me.frameStatus.Controls.Add(Me.cmdClear)
        Me.frameStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameStatus.Location = New System.Drawing.Point(12, 307)
        Me.frameStatus.Name = "frameStatus"
        Me.frameStatus.Padding = New System.Windows.Forms.Padding(0)
        Me.frameStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameStatus.Size = New System.Drawing.Size(431, 290)
        Me.frameStatus.TabIndex = 29
        Me.frameStatus.TabStop = False
        Me.frameStatus.Text = "Application Log"
        '
        'cmbLogLevel
        '
        Me.cmbLogLevel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbLogLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLogLevel.FormattingEnabled = True
        Me.cmbLogLevel.Items.AddRange(New Object() {"Off", "Error", "Warning", "Application", "Info", "Verbose"})
        Me.cmbLogLevel.Location = New System.Drawing.Point(68, 17)
        Me.cmbLogLevel.Name = "cmbLogLevel"
        Me.cmbLogLevel.Size = New System.Drawing.Size(360, 21)
        Me.cmbLogLevel.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Log Level:"
        '
        'txtStatus
        '
        Me.txtStatus.AcceptsReturn = True
        Me.txtStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtStatus.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatus.Location = New System.Drawing.Point(3, 44)
        Me.txtStatus.MaxLength = 0
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatus.Size = New System.Drawing.Size(425, 204)
        Me.txtStatus.TabIndex = 12
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClear.Location = New System.Drawing.Point(307, 254)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClear.Size = New System.Drawing.Size(121, 33)
        Me.cmdClear.TabIndex = 27
        Me.cmdClear.Text = "&Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'niTrayIcon
        '
        Me.niTrayIcon.ContextMenuStrip = Me.cmsTrayPopup
        Me.niTrayIcon.Icon = CType(resources.GetObject("niTrayIcon.Icon"), System.Drawing.Icon)
        Me.niTrayIcon.Text = "TelsaLio Excella Wedge"
        '
        'cmsTrayPopup
        '
        Me.cmsTrayPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitTrayOpenApp, Me.mitTrayConfig, Me.mitTrayConfigPath, Me.mnuTrayActivateDevice, Me.ToolStripSeparator4, Me.mnuTrayExpressMode, Me.ToolStripSeparator2, Me.mitTrayAbout, Me.ToolStripSeparator3, Me.mitTrayExit})
        Me.cmsTrayPopup.Name = "ctxmneSystemTrayIcon"
        Me.cmsTrayPopup.Size = New System.Drawing.Size(253, 176)
        '
        'mitTrayOpenApp
        '
        Me.mitTrayOpenApp.Name = "mitTrayOpenApp"
        Me.mitTrayOpenApp.Size = New System.Drawing.Size(252, 22)
        Me.mitTrayOpenApp.Text = "&Open"
        '
        'mitTrayConfig
        '
        Me.mitTrayConfig.Name = "mitTrayConfig"
        Me.mitTrayConfig.Size = New System.Drawing.Size(252, 22)
        Me.mitTrayConfig.Text = "&Configuration..."
        '
        'mitTrayConfigPath
        '
        Me.mitTrayConfigPath.Name = "mitTrayConfigPath"
        Me.mitTrayConfigPath.Size = New System.Drawing.Size(252, 22)
        Me.mitTrayConfigPath.Text = "&Show Configuration Folder Path..."
        '
        'mnuTrayActivateDevice
        '
        Me.mnuTrayActivateDevice.Name = "mnuTrayActivateDevice"
        Me.mnuTrayActivateDevice.Size = New System.Drawing.Size(252, 22)
        Me.mnuTrayActivateDevice.Text = "Activate Device/Software..."
        Me.mnuTrayActivateDevice.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(249, 6)
        '
        'mnuTrayExpressMode
        '
        Me.mnuTrayExpressMode.Enabled = False
        Me.mnuTrayExpressMode.Name = "mnuTrayExpressMode"
        Me.mnuTrayExpressMode.Size = New System.Drawing.Size(252, 22)
        Me.mnuTrayExpressMode.Text = "&Express Mode"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(249, 6)
        '
        'mitTrayAbout
        '
        Me.mitTrayAbout.Name = "mitTrayAbout"
        Me.mitTrayAbout.Size = New System.Drawing.Size(252, 22)
        Me.mitTrayAbout.Text = "&About..."
        '
        'mitTrayExit
        '
        Me.mitTrayExit.Name = "mitTrayExit"
        Me.mitTrayExit.Size = New System.Drawing.Size(252, 22)
        Me.mitTrayExit.Text = "E&xit"
        '
        'mitShowAppPath
        '
        Me.mitShowAppPath.Name = "mitShowAppPath"
        Me.mitShowAppPath.Size = New System.Drawing.Size(239, 22)
        Me.mitShowAppPath.Text = "Show Application Folder Path..."
        '
        'mitConfig
        '
        Me.mitConfig.Name = "mitConfig"
        Me.mitConfig.Size = New System.Drawing.Size(239, 22)
        Me.mitConfig.Text = "Configuration..."
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitConfig, Me.mitShowAppPath, Me.mnuFileActivateDevice, Me.ToolStripSeparator1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileActivateDevice
        '
        Me.mnuFileActivateDevice.Name = "mnuFileActivateDevice"
        Me.mnuFileActivateDevice.Size = New System.Drawing.Size(239, 22)
        Me.mnuFileActivateDevice.Text = "Activate Device..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(236, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(239, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuAbout.Size = New System.Drawing.Size(135, 22)
        Me.mnuAbout.Text = "&About..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'msMenu
        '
        Me.msMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuHelp, Me.mnuDebug})
        Me.msMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMenu.Name = "msMenu"
        Me.msMenu.Size = New System.Drawing.Size(455, 24)
        Me.msMenu.TabIndex = 31
        '
        'mnuDebug
        '
        Me.mnuDebug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDebugExpireAllLicences})
        Me.mnuDebug.Name = "mnuDebug"
        Me.mnuDebug.Size = New System.Drawing.Size(54, 20)
        Me.mnuDebug.Text = "Debug"
        Me.mnuDebug.Visible = False
        '
        'mnuDebugExpireAllLicences
        '
        Me.mnuDebugExpireAllLicences.Name = "mnuDebugExpireAllLicences"
        Me.mnuDebugExpireAllLicences.Size = New System.Drawing.Size(180, 22)
        Me.mnuDebugExpireAllLicences.Text = "Expire all licences"
        '
        'timSplash
        '
        Me.timSplash.Interval = 2000
        '
        'lblLicense
        '
        Me.lblLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(12, 122)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(431, 32)
        Me.lblLicense.TabIndex = 36
        Me.lblLicense.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbDeviceInformation
        '
        Me.gbDeviceInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDeviceInformation.Controls.Add(Me.TableLayoutPanel1)
        Me.gbDeviceInformation.Location = New System.Drawing.Point(12, 157)
        Me.gbDeviceInformation.Name = "gbDeviceInformation"
        Me.gbDeviceInformation.Size = New System.Drawing.Size(431, 144)
        Me.gbDeviceInformation.TabIndex = 37
        Me.gbDeviceInformation.TabStop = False
        Me.gbDeviceInformation.Text = "Device Information"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblLicenseStatus, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSerial, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatus, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSupportsMsr, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblExpressMode, 1, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(419, 120)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lblLicenseStatus
        '
        Me.lblLicenseStatus.AutoSize = True
        Me.lblLicenseStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLicenseStatus.Location = New System.Drawing.Point(101, 49)
        Me.lblLicenseStatus.Margin = New System.Windows.Forms.Padding(1)
        Me.lblLicenseStatus.Name = "lblLicenseStatus"
        Me.lblLicenseStatus.Size = New System.Drawing.Size(317, 22)
        Me.lblLicenseStatus.TabIndex = 5
        Me.lblLicenseStatus.Text = "-"
        Me.lblLicenseStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(1, 49)
        Me.Label5.Margin = New System.Windows.Forms.Padding(1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 22)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "License Status:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSerial
        '
        Me.lblSerial.AutoSize = True
        Me.lblSerial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSerial.Location = New System.Drawing.Point(101, 25)
        Me.lblSerial.Margin = New System.Windows.Forms.Padding(1)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(317, 22)
        Me.lblSerial.TabIndex = 3
        Me.lblSerial.Text = "-"
        Me.lblSerial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(1, 25)
        Me.Label3.Margin = New System.Windows.Forms.Padding(1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 22)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Serial No:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(1, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Location = New System.Drawing.Point(101, 1)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(1)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(317, 22)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Not present"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Location = New System.Drawing.Point(1, 73)
        Me.Label9.Margin = New System.Windows.Forms.Padding(1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 22)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Supports MSR:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSupportsMsr
        '
        Me.lblSupportsMsr.AutoSize = True
        Me.lblSupportsMsr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSupportsMsr.Location = New System.Drawing.Point(101, 73)
        Me.lblSupportsMsr.Margin = New System.Windows.Forms.Padding(1)
        Me.lblSupportsMsr.Name = "lblSupportsMsr"
        Me.lblSupportsMsr.Size = New System.Drawing.Size(317, 22)
        Me.lblSupportsMsr.TabIndex = 9
        Me.lblSupportsMsr.Text = "-"
        Me.lblSupportsMsr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Location = New System.Drawing.Point(1, 97)
        Me.Label13.Margin = New System.Windows.Forms.Padding(1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 22)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Express Mode:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExpressMode
        '
        Me.lblExpressMode.AutoSize = True
        Me.lblExpressMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblExpressMode.Location = New System.Drawing.Point(101, 97)
        Me.lblExpressMode.Margin = New System.Windows.Forms.Padding(1)
        Me.lblExpressMode.Name = "lblExpressMode"
        Me.lblExpressMode.Size = New System.Drawing.Size(317, 22)
        Me.lblExpressMode.TabIndex = 13
        Me.lblExpressMode.Text = "-"
        Me.lblExpressMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbLogo
        '
        Me.pbLogo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbLogo.BackgroundImage = CType(resources.GetObject("pbLogo.BackgroundImage"), System.Drawing.Image)
        Me.pbLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbLogo.Location = New System.Drawing.Point(12, 27)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(431, 70)
        Me.pbLogo.TabIndex = 38
        Me.pbLogo.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.White
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(12, 100)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(431, 22)
        Me.lblVersion.TabIndex = 39
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(455, 609)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.gbDeviceInformation)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.frameStatus)
        Me.Controls.Add(Me.msMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TelsaLio Excella Wedge"
        Me.frameStatus.ResumeLayout(False)
        Me.frameStatus.PerformLayout()
        Me.cmsTrayPopup.ResumeLayout(False)
        Me.msMenu.ResumeLayout(False)
        Me.msMenu.PerformLayout()
        Me.gbDeviceInformation.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents frameStatus As System.Windows.Forms.GroupBox
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents niTrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmsTrayPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mitTrayOpenApp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitTrayConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitTrayConfigPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mitTrayAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitTrayExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitShowAppPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitConfig As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents msMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuTrayActivateDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileActivateDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timSplash As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTrayExpressMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents gbDeviceInformation As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblExpressMode As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblSupportsMsr As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblLicenseStatus As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cmbLogLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents pbLogo As System.Windows.Forms.PictureBox
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents mnuDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDebugExpireAllLicences As System.Windows.Forms.ToolStripMenuItem
End Class
