Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "MICR Error Handling"
    ''' <summary>
    ''' Pushes the timeout to the live device first, when one is attached, so it takes effect at
    ''' once. The send-keys delay is likewise set on clsSendKeys directly. Both values are then
    ''' stored in Settings and written by one SaveSettings call. With no device attached, the new
    ''' timeout is only saved.
    ''' </summary>
    Private Sub SaveTimingSettings()
        If modGeneral.g_objMain.m_pProcessor.Device IsNot Nothing Then modGeneral.g_objMain.m_pProcessor.Device.DriverTimeout = nudTimeout.Value
        clsSendKeys.InterCharacterDelay = nudCharacterDelay.Value
        Settings.DriverTimeout = nudTimeout.Value
        Settings.InterCharacterDelay = nudCharacterDelay.Value
        Settings.SaveSettings()
        lblResult.Text = "Saved successfully"
    End Sub

    ''' <summary>
    ''' Fills three parallel groups of MICR error options, in the same order that SaveOtherSettings
    ''' reads them back: bad read, no read, and missing fields. The combo boxes are set through
    ''' Text, not by index, so a saved string is matched against each combo's own items or text.
    ''' </summary>
    Private Sub LoadOtherSettings()
        chkBadReadPopupEnable.Checked = Settings.MicrBadReadPopupEnable
        txtBadReadPopupMessage.Text = Settings.MicrBadReadPopupMessage
        txtBadReadSavePath.Text = Settings.MicrBadReadSavePath
        txtBadReadFileName.Text = Settings.MicrBadReadFileName
        cmbBadReadDateFormat.Text = Settings.MicrBadReadDateFormat
        cmbBadReadTimeFormat.Text = Settings.MicrBadReadTimeFormat
        cmbBadReadOutputMode.Text = Settings.MicrBadReadOutputMode

        chkNoReadPopupEnable.Checked = Settings.MicrNoReadPopupEnable
        txtNoReadPopupMessage.Text = Settings.MicrNoReadPopupMessage
        txtNoReadSavePath.Text = Settings.MicrNoReadSavePath
        txtNoReadFileName.Text = Settings.MicrNoReadFileName
        cmbNoReadDateFormat.Text = Settings.MicrNoReadDateFormat
        cmbNoReadTimeFormat.Text = Settings.MicrNoReadTimeFormat
        cmbNoReadOutputMode.Text = Settings.MicrNoReadOutputMode
        ' The enum value is used directly as a list position, so the items of cmbNoReadCapture
        ' must follow the numeric order of CaptureFieldsEnum. A stored value past the last item
        ' makes the SelectedIndex assignment throw.
        cmbNoReadCapture.SelectedIndex = Settings.MicrNoReadCapture

        chkMissingFieldsPopupEnable.Checked = Settings.MicrMissingFieldsPopupEnable
        txtMissingFieldsPopupMessage.Text = Settings.MicrMissingFieldsPopupMessage
        txtMissingFieldsSavePath.Text = Settings.MicrMissingFieldsSavePath
        txtMissingFieldsFileName.Text = Settings.MicrMissingFieldsFileName
        cmbMissingFieldsDateFormat.Text = Settings.MicrMissingFieldsDateFormat
        cmbMissingFieldsTimeFormat.Text = Settings.MicrMissingFieldsTimeFormat
        cmbMissingFieldsOutputMode.Text = Settings.MicrMissingFieldsOutputMode
    End Sub

    ''' <summary>
    ''' Mirrors LoadOtherSettings field for field, then persists everything with a single
    ''' SaveSettings call. lblResult reports success only after that call returns.
    ''' </summary>
    Private Sub SaveOtherSettings()
        Settings.MicrBadReadPopupEnable = chkBadReadPopupEnable.Checked
        Settings.MicrBadReadPopupMessage = txtBadReadPopupMessage.Text
        Settings.MicrBadReadSavePath = txtBadReadSavePath.Text
        Settings.MicrBadReadFileName = txtBadReadFileName.Text
        Settings.MicrBadReadDateFormat = cmbBadReadDateFormat.Text
        Settings.MicrBadReadTimeFormat = cmbBadReadTimeFormat.Text
        Settings.MicrBadReadOutputMode = cmbBadReadOutputMode.Text

        Settings.MicrNoReadPopupEnable = chkNoReadPopupEnable.Checked
        Settings.MicrNoReadPopupMessage = txtNoReadPopupMessage.Text
        Settings.MicrNoReadSavePath = txtNoReadSavePath.Text
        Settings.MicrNoReadFileName = txtNoReadFileName.Text
        Settings.MicrNoReadDateFormat = cmbNoReadDateFormat.Text
        Settings.MicrNoReadTimeFormat = cmbNoReadTimeFormat.Text
        Settings.MicrNoReadOutputMode = cmbNoReadOutputMode.Text
        ' Converts the selected position back into the enum, reversing the SelectedIndex
        ' assignment in LoadOtherSettings. With nothing selected, SelectedIndex is -1 and is
        ' stored as that raw value.
        Settings.MicrNoReadCapture = CType(cmbNoReadCapture.SelectedIndex, CaptureFieldsEnum)

        Settings.MicrMissingFieldsPopupEnable = chkMissingFieldsPopupEnable.Checked
        Settings.MicrMissingFieldsPopupMessage = txtMissingFieldsPopupMessage.Text
        Settings.MicrMissingFieldsSavePath = txtMissingFieldsSavePath.Text
        Settings.MicrMissingFieldsFileName = txtMissingFieldsFileName.Text
        Settings.MicrMissingFieldsDateFormat = cmbMissingFieldsDateFormat.Text
        Settings.MicrMissingFieldsTimeFormat = cmbMissingFieldsTimeFormat.Text
        Settings.MicrMissingFieldsOutputMode = cmbMissingFieldsOutputMode.Text

        Settings.SaveSettings()
        lblResult.Text = "Saved successfully"
    End Sub

    ''' <summary>
    ''' fbdBrowse is shared by the three browse buttons, so SelectedPath is reset each time to open
    ''' the dialog at this field's current folder. Any exception is caught and ignored, leaving the
    ''' text box as it was.
    ''' </summary>
    Private Sub butBadReadSavePathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBadReadSavePathBrowse.Click
        Try
            fbdBrowse.SelectedPath = txtBadReadSavePath.Text
            If fbdBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtBadReadSavePath.Text = fbdBrowse.SelectedPath
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged is raised only when Checked actually changes. If LoadOtherSettings assigns
    ''' the value the checkbox already had, this handler does not run, and the message box keeps its
    ''' designer state.
    ''' </summary>
    Private Sub chkBadReadPopupEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBadReadPopupEnable.CheckedChanged
        txtBadReadPopupMessage.Enabled = chkBadReadPopupEnable.Checked
        txtBadReadPopupMessage.ReadOnly = Not chkBadReadPopupEnable.Checked
    End Sub

    ''' <summary>
    ''' Same pattern as the bad-read browse button, but for the no-read save folder.
    ''' </summary>
    Private Sub butNoReadSavePathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNoReadSavePathBrowse.Click
        Try
            fbdBrowse.SelectedPath = txtNoReadSavePath.Text
            If fbdBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtNoReadSavePath.Text = fbdBrowse.SelectedPath
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the no-read message editable only while its popup is enabled, as the bad-read handler
    ''' does.
    ''' </summary>
    Private Sub chkNoReadPopupEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoReadPopupEnable.CheckedChanged
        txtNoReadPopupMessage.Enabled = chkNoReadPopupEnable.Checked
        txtNoReadPopupMessage.ReadOnly = Not chkNoReadPopupEnable.Checked
    End Sub

    ''' <summary>
    ''' Same pattern as the other browse buttons, but for the missing-fields save folder.
    ''' </summary>
    Private Sub butMissingFieldsSavePathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMissingFieldsSavePathBrowse.Click
        Try
            fbdBrowse.SelectedPath = txtMissingFieldsSavePath.Text
            If fbdBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtMissingFieldsSavePath.Text = fbdBrowse.SelectedPath
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the missing-fields message editable only while its popup is enabled.
    ''' </summary>
    Private Sub chkMissingFieldsPopupEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMissingFieldsPopupEnable.CheckedChanged
        txtMissingFieldsPopupMessage.Enabled = chkMissingFieldsPopupEnable.Checked
        txtMissingFieldsPopupMessage.ReadOnly = Not chkMissingFieldsPopupEnable.Checked
    End Sub

    ''' <summary>
    ''' Each radio button is set from a comparison, so at most one ends up checked. If the current
    ''' mode matches none of the four, all four are left unchecked.
    ''' </summary>
    Private Sub LoadAppModeSettings()
        rbAppModeDesktop.Checked = (clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser)
        rbAppModeDesktopSilent.Checked = (clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent)
        rbAppModeSingleServer.Checked = (clsSettings.CurrentApplicationMode = ApplicationMode.MultiUser)
        rbAppModeMultiServer.Checked = (clsSettings.CurrentApplicationMode = ApplicationMode.TerminalServices)
        txtAppModeMultiServerSettingsPath.Text = clsSettings.RemoteSettingsFolder
    End Sub

    ''' <summary>
    ''' The remote folder is assigned before the mode changes. The original mode is captured first
    ''' so the code can tell whether this save moves from a desktop mode to a server mode.
    ''' </summary>
    Private Sub SaveAppModeSettings()
        Try
            clsSettings.RemoteSettingsFolder = txtAppModeMultiServerSettingsPath.Text
            Dim origAppMode As ApplicationMode = clsSettings.CurrentApplicationMode
            ' If no radio button is checked, none of these branches runs and the mode stays as it
            ' was.
            If rbAppModeDesktop.Checked Then
                clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser
            ElseIf rbAppModeDesktopSilent.Checked Then
                clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent
            ElseIf rbAppModeSingleServer.Checked Then
                clsSettings.CurrentApplicationMode = ApplicationMode.MultiUser
            ElseIf rbAppModeMultiServer.Checked Then
                clsSettings.CurrentApplicationMode = ApplicationMode.TerminalServices
            End If
            ' True only when leaving the desktop pair for a server mode. For example,
            ' SingleUserSilent to MultiUser triggers the copy. SingleUser to SingleUserSilent, or
            ' MultiUser to TerminalServices, does not.
            If (origAppMode = ApplicationMode.SingleUser Or origAppMode = ApplicationMode.SingleUserSilent) And (clsSettings.CurrentApplicationMode <> ApplicationMode.SingleUser And clsSettings.CurrentApplicationMode <> ApplicationMode.SingleUserSilent) Then
                ' Overwrites any file already at the destination. SettingsFileLocation is read
                ' after the mode has been changed above.
                IO.File.Copy(clsSettings.SettingsFileLocationDesktopMode, clsSettings.SettingsFileLocation, True)
                ' Multi-user mode keeps the machine folder, so its devices and formats are already
                ' in place; copying a file onto itself would fail.
                If clsSettings.SettingsFolder <> clsSettings.LocalMachineSettingsFolder Then
                    ' Copies the device list and both predefined format folders from the machine
                    ' folder, so the new settings folder has the files that the format loaders
                    ' read.
                    IO.File.Copy(IO.Path.Combine(clsSettings.LocalMachineSettingsFolder, "configureddevices.xml"), IO.Path.Combine(clsSettings.SettingsFolder, "configureddevices.xml"), True)
                    CopyDirectory(IO.Path.Combine(clsSettings.LocalMachineSettingsFolder, "Predefined Formats"), IO.Path.Combine(clsSettings.SettingsFolder, "Predefined Formats"))
                    CopyDirectory(IO.Path.Combine(clsSettings.LocalMachineSettingsFolder, "Predefined MSR Formats"), IO.Path.Combine(clsSettings.SettingsFolder, "Predefined MSR Formats"))
                End If
            End If
            lblResult.Text = "Saved successfully"
        Catch ex As Exception
            ' Any failure, including one during the copies, is reported here. The folder and mode
            ' already assigned to clsSettings are not put back.
            lblResult.Text = "Error saving: " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The typed old password is encrypted and compared with the stored encrypted value, so
    ''' DESEncryptString must give the same output for the same input. The three checks run in
    ''' order, and only the first failure is reported and focused.
    ''' </summary>
    Private Sub SaveSecuritySettings()
        If DESEncryptString(txtOldPass.Text).Equals(Settings.SettingsPassword) = False Then
            lblResult.Text = "Error. Password mismatch."
            MsgBox("Old Password is invalid!", MsgBoxStyle.Critical, "Change Pasword")
            txtOldPass.Focus()
            txtOldPass.SelectAll()
        ElseIf (txtNewPass.Text.Length = 0) Then
            lblResult.Text = "Error. New password rejected."
            MsgBox("New Password can not be blank!", MsgBoxStyle.Critical, "Change Pasword")
            txtNewPass.Focus()
        ElseIf (txtNewPass.Text <> txtConfirmPass.Text) Then
            lblResult.Text = "Error. Password confirmation mismatch."
            MsgBox("Password confirmation mismatch!", MsgBoxStyle.Critical, "Change Pasword")
            txtConfirmPass.Focus()
            txtConfirmPass.SelectAll()
        Else
            'Save the new password.
            Settings.SettingsPassword = DESEncryptString(txtNewPass.Text)
            ' Persists the whole settings object, not only the password.
            Settings.SaveSettings()
            lblResult.Text = "Password changed."
            MsgBox("Password changed successfully." & vbCrLf & vbCrLf & "Please keep your password safe.", MsgBoxStyle.Information, "Password changed")
            ' The boxes are cleared only after a successful change. On failure they keep their
            ' text so the user can correct the one that is focused.
            txtOldPass.Text = ""
            txtNewPass.Text = ""
            txtConfirmPass.Text = ""
        End If
    End Sub
#End Region

#Region "AIF Mode Settings"

    ''' <summary>
    ''' Pairs each AifMode with display text. ToString returns the text, so the combo shows
    ''' Description without a DisplayMember. Only the three shared instances exist.
    ''' </summary>
    Private Class AifModeDesc
        Public AifMode As AifMode
        Public Description As String

        Public Shared ReadOnly Property Disabled() As AifModeDesc
            Get
                Return _Disabled
            End Get
        End Property
        ''' <summary>
        ''' Shared instances let GetDescriptor return the very object that GetList placed in the
        ''' combo. Setting SelectedItem relies on this, because Equals is not overridden and objects
        ''' are compared by reference.
        ''' </summary>
        Private Shared _Disabled As New AifModeDesc(ExcellaWedge.AifMode.Disabled, "Disabled")

        Public Shared ReadOnly Property AifRaw() As AifModeDesc
            Get
                Return _AifRaw
            End Get
        End Property
        Private Shared _AifRaw As New AifModeDesc(ExcellaWedge.AifMode.AifRaw, "Raw AIF Data")

        Public Shared ReadOnly Property AifAggregated() As AifModeDesc
            Get
                Return _AifAggregated
            End Get
        End Property
        Private Shared _AifAggregated As New AifModeDesc(ExcellaWedge.AifMode.AifAggregated, "AIF Aggregator File")

        Public Shared Function GetList() As List(Of AifModeDesc)
            ' Returns a new list on each call, but it always holds the same three instances, in
            ' the order the combo shows them.
            Return New List(Of AifModeDesc)(New AifModeDesc() {Disabled, AifRaw, AifAggregated})
        End Function

        ''' <summary>
        ''' A linear search over GetList. It returns Nothing for a mode that is not listed, and
        ''' LoadAifSettings then assigns Nothing as the selection.
        ''' </summary>
        Public Shared Function GetDescriptor(ByVal amMode As AifMode) As AifModeDesc
            For Each amd In GetList()
                If amd.AifMode = amMode Then Return amd
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Private, so the shared properties are the only source of instances.
        ''' </summary>
        Private Sub New(ByVal amMode As AifMode, ByVal strDescription As String)
            AifMode = amMode
            Description = strDescription
        End Sub
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    ''' <summary>
    ''' Same descriptor pattern as AifModeDesc, but for the sequence number source.
    ''' </summary>
    Private Class AifSequenceNumberSourceDesc
        Public AifSequenceNumberSource As AifSequenceNumberSource
        Public Description As String

        ''' <summary>
        ''' Inside this class, the name Settings resolves to this property, not to the application
        ''' settings object. That is why GetList below receives a descriptor.
        ''' </summary>
        Public Shared ReadOnly Property Settings() As AifSequenceNumberSourceDesc
            Get
                Return _Settings
            End Get
        End Property
        Private Shared _Settings As New AifSequenceNumberSourceDesc(ExcellaWedge.AifSequenceNumberSource.Settings, "Settings file")

        Public Shared ReadOnly Property External() As AifSequenceNumberSourceDesc
            Get
                Return _External
            End Get
        End Property
        Private Shared _External As New AifSequenceNumberSourceDesc(ExcellaWedge.AifSequenceNumberSource.External, "External file")

        ''' <summary>
        ''' Always lists the two shared instances, in display order.
        ''' </summary>
        Public Shared Function GetList() As List(Of AifSequenceNumberSourceDesc)
            Return New List(Of AifSequenceNumberSourceDesc)(New AifSequenceNumberSourceDesc() {Settings, External})
        End Function

        ''' <summary>
        ''' Returns the shared instance for a source, or Nothing if none matches.
        ''' </summary>
        Public Shared Function GetDescriptor(ByVal asnsSource As AifSequenceNumberSource) As AifSequenceNumberSourceDesc
            For Each asnsDesc In GetList()
                If asnsDesc.AifSequenceNumberSource = asnsSource Then Return asnsDesc
            Next
            Return Nothing
        End Function
        Private Sub New(ByVal asnsSource As AifSequenceNumberSource, ByVal strDescription As String)
            AifSequenceNumberSource = asnsSource
            Description = strDescription
        End Sub
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    ''' <summary>
    ''' Value and Text are the property names that frmSettings_Load binds as ValueMember and
    ''' DisplayMember. Value is what SelectedValue returns, and Text is what the user sees.
    ''' </summary>
    Private Class ImageFormatDesc

        Private Sub New(ByVal strValue As String, ByVal strText As String)
            _Value = strValue
            _Text = strText
        End Sub

        Private _Value As String
        Public ReadOnly Property Value() As String
            Get
                Return _Value
            End Get
        End Property

        Private _Text As String
        Public ReadOnly Property Text() As String
            Get
                Return _Text
            End Get
        End Property

        ''' <summary>
        ''' Builds new objects on every call, so each image combo can receive its own list. The
        ''' order of Add calls sets the order of the dropdown items.
        ''' </summary>
        Public Shared Function Load() As List(Of ImageFormatDesc)
            Dim result As New List(Of ImageFormatDesc)
            result.Add(New ImageFormatDesc("TIFF", "TIFF File (Monochrome)"))
            result.Add(New ImageFormatDesc("JPEG", "JPEG File (Greyscale)"))
            result.Add(New ImageFormatDesc("JPEGCOLOR", "JPEG File (Colour)"))
            result.Add(New ImageFormatDesc("PNG", "PNG File (Greyscale)"))
            result.Add(New ImageFormatDesc("PNGCOLOR", "PNG File (Colour)"))
            Return result
        End Function
    End Class

    ''' <summary>
    ''' DataSource is cleared before rebinding so that any earlier list is detached first.
    ''' SelectedItem then works because GetDescriptor returns an instance that is in the new list.
    ''' </summary>
    Private Sub LoadAifSettings()
        cbAifMode.DataSource = Nothing
        cbAifMode.DataSource = AifModeDesc.GetList
        cbAifMode.SelectedItem = AifModeDesc.GetDescriptor(Settings.AifMode)

        ' The same rebinding and selection steps as for cbAifMode.
        cmbAifSequenceNumberSource.DataSource = Nothing
        cmbAifSequenceNumberSource.DataSource = AifSequenceNumberSourceDesc.GetList
        cmbAifSequenceNumberSource.SelectedItem = AifSequenceNumberSourceDesc.GetDescriptor(Settings.AifSequenceNumberSource)

        txtAifUploadFolderPath.Text = Settings.AifUploadOutputFolder
        txtAifAppointerBranchID.Text = Settings.AifAppointerBranchID
        txtAifAppointerBranchName.Text = Settings.AifAppointerBranchName
        txtAifUploadFilePrefix.Text = Settings.AifFilePrefix
        txtAifUploadFileNameFormat.Text = Settings.AifFileNameFormat
        chkAifAllowNonMicrScans.Checked = Settings.AifAllowNonMicrScans
    End Sub

    ''' <summary>
    ''' Branch ID and name are checked only when AIF is enabled, and only when non-empty. A failed
    ''' check returns before any AIF setting is assigned, so none of the AIF fields are saved.
    ''' </summary>
    Private Sub SaveAifSettings()
        If CType(cbAifMode.SelectedItem, AifModeDesc).AifMode <> ExcellaWedge.AifMode.Disabled Then
            If txtAifAppointerBranchID.Text.Length <> 0 Then
                ' How the pattern is applied, and whether the whole text must match, is decided
                ' inside RegexValidate.
                If Not RegexValidate(txtAifAppointerBranchID.Text, "[0-9]{6}") Then
                    lblResult.Text = "Invalid Appointer Branch ID"
                    Return
                End If
            End If
            If txtAifAppointerBranchName.Text.Length <> 0 Then
                If Not RegexValidate(txtAifAppointerBranchName.Text, ".{0,16}") Then
                    lblResult.Text = "Invalid Appointer Branch Name"
                    Return
                End If
            End If
        End If
        ' Assigned only after validation has passed. All the AIF fields are then written together,
        ' with one SaveSettings call.
        Settings.AifMode = CType(cbAifMode.SelectedItem, AifModeDesc).AifMode

        Settings.AifSequenceNumberSource = CType(cmbAifSequenceNumberSource.SelectedItem, AifSequenceNumberSourceDesc).AifSequenceNumberSource

        Settings.AifUploadOutputFolder = txtAifUploadFolderPath.Text
        Settings.AifAppointerBranchID = txtAifAppointerBranchID.Text
        Settings.AifAppointerBranchName = txtAifAppointerBranchName.Text
        Settings.AifFilePrefix = txtAifUploadFilePrefix.Text
        Settings.AifFileNameFormat = txtAifUploadFileNameFormat.Text
        Settings.AifAllowNonMicrScans = chkAifAllowNonMicrScans.Checked

        Settings.SaveSettings()

        lblResult.Text = "Saved successfully"
    End Sub

    ''' <summary>
    ''' Unlike the other browse buttons, this one creates and disposes its own dialog. It does not
    ''' start from the current path and has no exception handler.
    ''' </summary>
    Private Sub butAifUploadFolderPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAifUploadFolderPathBrowse.Click
        Using frmBrowseDialog = New FolderBrowserDialog()
            frmBrowseDialog.Description = "Select path to store AIF entries."

            If frmBrowseDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtAifUploadFolderPath.Text = frmBrowseDialog.SelectedPath
            End If
        End Using
    End Sub

#End Region
End Class
