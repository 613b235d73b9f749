' Works one tab of the settings form. Each tab has a Load method that copies values from the
' shared Settings object into its controls, and a Save method that copies them back, calls
' Settings.SaveSettings and reports in lblResult. btnSave_Click runs the Save method of whichever
' tab is shown. Handlers that react to edits or a tab switch clear lblResult, so an old "Saved
' successfully" never stands beside unsaved changes. The remaining handlers strip the "<3>" marker
' beside a field token in the global format strings, keeping the final format in step, and copy
' chosen custom design files into the predefined format folders.
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.IO
Imports ExcellaWedge.clsSettings
Imports System.Management

Imports System.ComponentModel

Partial Friend Class frmSettings
	Inherits System.Windows.Forms.Form

#Region "Final page Functions"
	''' <summary>
	''' Only the first "&lt;3&gt;" on the side picked by the prefix/suffix radio is removed. For
	''' example, with g_strFinalFormat "A&lt;3&gt;&lt;everything&gt;B" and prefix checked, iIndex is
	''' 4 and strLeft "A&lt;3&gt;" becomes "A", giving "A&lt;everything&gt;B". If the token is
	''' missing, nothing changes.
	''' </summary>
	Private Sub btnRemoveETX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveETX.Click
		Dim strLeft As String = ""
		Dim strRight As String = ""
		Dim strOutput As String = ""
		Dim iIndex As Integer = 0
		Dim intPos As Integer = 0
		Try
			'If Final Format has Field joined then <3> is processed in formatting
			'	So, replacements made for formatted string will be reverted in updated place string
			If grpFinalPreSuf.Visible Then
				'Remove ETX from final format
				iIndex = g_strFinalFormat.IndexOf("<everything>")
				' A format without the field token is left untouched, and so is the text box.
				If iIndex > -1 Then
					strLeft = g_strFinalFormat.Substring(0, iIndex)
					' 12 is the length of "<everything>", so strRight starts right
					' after the field text.
					strRight = g_strFinalFormat.Substring(iIndex + 12)
					If radPrefixFinal.Checked Then
						intPos = strLeft.IndexOf("<3>")
						If intPos > -1 Then
							strLeft = strLeft.Remove(intPos, 3)
						End If
					Else
						intPos = strRight.IndexOf("<3>")
						If intPos > -1 Then
							strRight = strRight.Remove(intPos, 3)
						End If
					End If

					'save current final format to strOutput
					strOutput = g_strFinalFormat
					g_strFinalFormat = ""
					' The format is rebuilt around the first occurrence of the token. Any later
					' copies of the token stay inside strRight unchanged.
					g_strFinalFormat = strLeft & "<everything>" & strRight
					txtOutput.Text = g_strFinalFormat
				End If
			Else
				' Only one field format is edited per click. The checkboxes are tested in the
				' order cheque number, BSB, account number, value, so the first checked one wins.
				If chkChequeNoEdit.Checked Then
					'Remove ETX from cheque no format
					iIndex = g_strChequeNoFormat.IndexOf("<CHEQNO>")
					If iIndex > -1 Then
						strLeft = g_strChequeNoFormat.Substring(0, iIndex)
						' 8 is the length of "<CHEQNO>". For example, "<3><CHEQNO>;" with prefix
						' checked gives strLeft "<3>", which is emptied, and the result is
						' "<CHEQNO>;".
						strRight = g_strChequeNoFormat.Substring(iIndex + 8)
						If radPrefixChqNo.Checked Then
							intPos = strLeft.IndexOf("<3>")
							If intPos > -1 Then
								strLeft = strLeft.Remove(intPos, 3)
							End If
						Else
							intPos = strRight.IndexOf("<3>")
							If intPos > -1 Then
								strRight = strRight.Remove(intPos, 3)
							End If
						End If

						'save current cheque no format to strOutput
						strOutput = g_strChequeNoFormat
						g_strChequeNoFormat = ""
						g_strChequeNoFormat = strLeft & "<CHEQNO>" & strRight
						txtChequeNoFormat.Text = g_strChequeNoFormat

						' The final format holds the field format as literal text. Replacing every
						' occurrence of the old text with the new text keeps the two in step. If
						' the old text no longer appears there, the final format stays as it was.
						g_strFinalFormat = g_strFinalFormat.Replace(strOutput, g_strChequeNoFormat)
					End If
				ElseIf chkBSBEdit.Checked Then
					'Remove ETX from bsb no format
					iIndex = g_strBSBFormat.IndexOf("<BSB>")
					If iIndex > -1 Then
						strLeft = g_strBSBFormat.Substring(0, iIndex)
						' 5 is the length of "<BSB>".
						strRight = g_strBSBFormat.Substring(iIndex + 5)
						If radPrefixBSB.Checked Then
							intPos = strLeft.IndexOf("<3>")
							If intPos > -1 Then
								strLeft = strLeft.Remove(intPos, 3)
							End If
						Else
							intPos = strRight.IndexOf("<3>")
							If intPos > -1 Then
								strRight = strRight.Remove(intPos, 3)
							End If
						End If

						'save current bsb no format to strOutput
						strOutput = g_strBSBFormat
						g_strBSBFormat = ""
						g_strBSBFormat = strLeft & "<BSB>" & strRight
						txtBSBFormat.Text = g_strBSBFormat

						' Keeps the final format in step with the edited BSB format, in the same
						' way as the cheque number case.
						g_strFinalFormat = g_strFinalFormat.Replace(strOutput, g_strBSBFormat)
					End If
				ElseIf chkAccNoEdit.Checked Then
					'Remove ETX from acc no format
					iIndex = g_strAccNoFormat.IndexOf("<ACCNO>")
					If iIndex > -1 Then
						strLeft = g_strAccNoFormat.Substring(0, iIndex)
						' 7 is the length of "<ACCNO>".
						strRight = g_strAccNoFormat.Substring(iIndex + 7)
						If radPrefixAccNo.Checked Then
							intPos = strLeft.IndexOf("<3>")
							If intPos > -1 Then
								strLeft = strLeft.Remove(intPos, 3)
							End If
						Else
							intPos = strRight.IndexOf("<3>")
							If intPos > -1 Then
								strRight = strRight.Remove(intPos, 3)
							End If
						End If

						'save current acc no format to strOutput
						strOutput = g_strAccNoFormat
						g_strAccNoFormat = ""
						g_strAccNoFormat = strLeft & "<ACCNO>" & strRight
						txtAccountNoFormat.Text = g_strAccNoFormat

						' Keeps the final format in step with the edited account number format.
						g_strFinalFormat = g_strFinalFormat.Replace(strOutput, g_strAccNoFormat)
					End If
				ElseIf chkValueEdit.Checked Then
					'Remove ETX from value format
					iIndex = g_strValueFormat.IndexOf("<VALUE>")
					If iIndex > -1 Then
						strLeft = g_strValueFormat.Substring(0, iIndex)
						' 7 is the length of "<VALUE>".
						strRight = g_strValueFormat.Substring(iIndex + 7)
						If radPrefixValue.Checked Then
							intPos = strLeft.IndexOf("<3>")
							If intPos > -1 Then
								strLeft = strLeft.Remove(intPos, 3)
							End If
						Else
							intPos = strRight.IndexOf("<3>")
							If intPos > -1 Then
								strRight = strRight.Remove(intPos, 3)
							End If
						End If

						'save current value format to strOutput
						strOutput = g_strValueFormat
						g_strValueFormat = ""
						g_strValueFormat = strLeft & "<VALUE>" & strRight
						txtValueFormat.Text = g_strValueFormat

						' Keeps the final format in step with the edited value format.
						g_strFinalFormat = g_strFinalFormat.Replace(strOutput, g_strValueFormat)
					End If
				End If
				' The output box is refreshed even when no field checkbox was checked or the token
				' was missing, so it always shows the current final format.
				txtOutput.Text = g_strFinalFormat
				lblResult.Text = ""
			End If
		Catch ex As Exception
			' Failures are only logged. The global format strings are reassigned only after the
			' new text has been built, so a failure while building leaves them as they were.
			Log.WriteException("RemoveETX", ex)
			lblResult.Text = ""
		End Try
	End Sub

#End Region

#Region "Predefined Formats functions"
	''' <summary>
	''' Copies the chosen .imagesafe file, under its own name, into g_strPredefinedFormatPath.
	''' GetPredefinedFormats then reloads the list so the new design shows at once.
	''' </summary>
	Private Sub btnAddChequeCustomDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddChequeCustomDesign.Click
		Dim openDialog As New OpenFileDialog
		Dim myStream As Stream = Nothing
		Try
			openDialog = New OpenFileDialog
			openDialog.Filter = "ImageSafe Format files (*.imagesafe)|*.imagesafe"
			openDialog.FilterIndex = 1
			openDialog.InitialDirectory = "C:\"
			openDialog.RestoreDirectory = True
			If (openDialog.ShowDialog() = DialogResult.OK) Then
				' Opening and at once closing the stream makes an unreadable file throw here, into
				' the Catch, before anything is copied.
				myStream = openDialog.OpenFile
				If (myStream IsNot Nothing) Then
					myStream.Close()
				End If
				' A file named exactly "Format.imagesafe" is refused. The test is String.Equals,
				' which is case-sensitive.
				If Not openDialog.SafeFileName.Equals("Format.imagesafe") Then
					If IO.File.Exists(IO.Path.Combine(g_strPredefinedFormatPath, openDialog.SafeFileName)) Then
						If MsgBox("Custom Design is already existed. Do you want to replace it?", vbYesNo, "Adding New Custom Design") = MsgBoxResult.Yes Then
							' Overwriting happens only after the user answers Yes. Answering No
							' leaves both the existing file and the list as they were.
							IO.File.Copy(openDialog.FileName, IO.Path.Combine(g_strPredefinedFormatPath, openDialog.SafeFileName), True)
							GetPredefinedFormats()
						End If
					Else
						' The target did not exist when checked, so the overwrite flag only
						' matters if the file appears between the check and the copy.
						IO.File.Copy(openDialog.FileName, IO.Path.Combine(g_strPredefinedFormatPath, openDialog.SafeFileName), True)
						GetPredefinedFormats()
					End If
				Else
					MsgBox("Invalid Custom Design File.", vbInformation, "Add New Custom Design")
				End If
			End If
		Catch ex As Exception
			' Closes the stream if the failure came after OpenFile but before the close in the Try
			' block.
			If (myStream IsNot Nothing) Then
				myStream.Close()
			End If
			MsgBox("Could not add the custom design: " & ex.Message, vbCritical, "Add New Custom Design")
		End Try
	End Sub
	''' <summary>
	''' Same flow as the cheque design import, but the file goes to g_strPredefinedMSRFormatPath and
	''' GetPredefinedMSRFormats reloads the MSR list.
	''' </summary>
	Private Sub btnAddMSRCustomDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMSRCustomDesign.Click
		Dim openDialog As New OpenFileDialog
		Dim myStream As Stream = Nothing
		Try
			openDialog = New OpenFileDialog
			openDialog.Filter = "ImageSafe Format files (*.imagesafe)|*.imagesafe"
			openDialog.FilterIndex = 1
			openDialog.InitialDirectory = "C:\"
			openDialog.RestoreDirectory = True
			If (openDialog.ShowDialog() = DialogResult.OK) Then
				myStream = openDialog.OpenFile
				If (myStream IsNot Nothing) Then
					myStream.Close()
				End If
				' As with cheque designs, a file named exactly "Format.imagesafe" is refused, with
				' a case-sensitive test.
				If Not openDialog.SafeFileName.Equals("Format.imagesafe") Then
					If IO.File.Exists(IO.Path.Combine(g_strPredefinedMSRFormatPath, openDialog.SafeFileName)) Then
						If MsgBox("MSR Custom Design is already existed. Do you want to replace it?", vbYesNo, "Adding New MSR Custom Design") = MsgBoxResult.Yes Then
							IO.File.Copy(openDialog.FileName, IO.Path.Combine(g_strPredefinedMSRFormatPath, openDialog.SafeFileName), True)
							GetPredefinedMSRFormats()
						End If
					Else
						IO.File.Copy(openDialog.FileName, IO.Path.Combine(g_strPredefinedMSRFormatPath, openDialog.SafeFileName), True)
						GetPredefinedMSRFormats()
					End If
				Else
					MsgBox("Invalid MSR Custom Design File.", vbInformation, "Add New Custom Design")
				End If
			End If
		Catch ex As Exception
			If (myStream IsNot Nothing) Then
				myStream.Close()
			End If
			MsgBox("Could not add the MSR custom design: " & ex.Message, vbCritical, "Add New Custom Design")
		End Try
	End Sub
#End Region

#Region "Cheque properties"
	''' <summary>
	''' One handler serves the file-name checkboxes and the image path, name and suffix text boxes.
	''' Any edit to these clears the last save result.
	''' </summary>
	Private Sub chkAddChequeNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddChequeNo.CheckedChanged, chkAddBsbNo.CheckedChanged, chkAddAccNo.CheckedChanged, chkAddScanNumberToFileName.CheckedChanged, chkAddSerialToFileName.CheckedChanged, chkAddDateToFileName.CheckedChanged, chkAddTimeToFileName.CheckedChanged, txtImagePath.TextChanged, txtImageFileName.TextChanged, txtFrontImageSuffix.TextChanged, txtBackImageSuffix.TextChanged
		lblResult.Text = ""
	End Sub
#End Region

	''' <summary>
	''' Switching tabs clears the result, because the message applied to the previous tab's Save.
	''' </summary>
	Private Sub tcSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcSettings.SelectedIndexChanged
		lblResult.Text = ""
	End Sub

	''' <summary>
	''' Saves the settings of the tab that is shown, through that tab's own Save methods, which
	''' report in lblResult.
	''' </summary>
	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		If tcSettings.SelectedTab Is tpConnection Then
			SaveConnectionSettings()
		ElseIf tcSettings.SelectedTab Is tpScanning Then
			SaveScanningSettings()
		ElseIf tcSettings.SelectedTab Is tpChequeSettings Then
			' The field settings shown are validated and stored before the format file is written.
			If ValidateFormatSettingInput() AndAlso ValidateChequeImageSettings() Then
				ClearFormatValues()
				' With AndAlso, the format file is not written if SaveFormatToArrList fails. The
				' image settings are saved only when both steps succeed.
				If SaveFormatToArrList() AndAlso SaveFormatToFile() Then
					SaveChequeImageSettings()
					lblResult.Text = "Saved successfully"
				Else
					lblResult.Text = "Error. Format not saved."
				End If
			End If
		ElseIf tcSettings.SelectedTab Is tpChequePrinting Then
			SaveChequePrintingSettings()
		ElseIf tcSettings.SelectedTab Is tpMsrSettings Then
			' The duplicate-detection flag is stored, and settings saved, only after both MSR
			' format steps succeed.
			If SaveMSRFormatToObject() AndAlso SaveMSRFormatToFile() Then
				Settings.MsrEnableDuplicateDetection = chkMsrEnableDuplicateDetection.Checked
				Settings.SaveSettings()
				lblResult.Text = "Saved successfully"
			Else
				lblResult.Text = "Error. MSR format not saved."
			End If
		ElseIf tcSettings.SelectedTab Is tpIDCard Then
			SaveIDCardSettings()
		ElseIf tcSettings.SelectedTab Is tpTimingSettings Then
			SaveTimingSettings()
		ElseIf tcSettings.SelectedTab Is tpOther Then
			SaveOtherSettings()
		ElseIf tcSettings.SelectedTab Is tpSecuritySettings Then
			SaveSecuritySettings()
		ElseIf tcSettings.SelectedTab Is tpAppModeSettings Then
			SaveAppModeSettings()
		ElseIf tcSettings.SelectedTab Is tpAifSettings Then
			SaveAifSettings()
		End If
	End Sub

	Private Sub LoadConnectionSettings()
		' USB can be chosen only in the two single-user modes.
		If clsSettings.CurrentApplicationMode = ApplicationMode.SingleUser Or clsSettings.CurrentApplicationMode = ApplicationMode.SingleUserSilent Then
			rbConnectionTypeUsb.Enabled = True
			rbConnectionTypeUsb.Checked = (Settings.ConnectionType = "USB")
			rbConnectionTypeNetwork.Checked = (Settings.ConnectionType = "Network")
			rbConnectionTypeNamed.Checked = (Settings.ConnectionType = "Configured")
			txtConnectionHost.Text = Settings.ConnectionNetworkName
		Else
			rbConnectionTypeUsb.Enabled = False
			rbConnectionTypeUsb.Checked = False
			' Outside single-user modes, a stored "USB" type is shown as Network. Saving from this
			' tab then stores "Network".
			rbConnectionTypeNetwork.Checked = (Settings.ConnectionType = "Network") Or (Settings.ConnectionType = "USB")
			rbConnectionTypeNamed.Checked = (Settings.ConnectionType = "Configured")
			txtConnectionHost.Text = Settings.ConnectionNetworkName
		End If

		' Binds the configured device list and selects the entry whose Name matches the stored
		' name. If none matches, the combo keeps its default selection. If several match, the last
		' one wins.
		cmbConnectionTypeNamed.DataSource = clsSettings.ConfiguredDevices
		For Each thisDevice As clsConfiguredDevice In cmbConnectionTypeNamed.DataSource
			If thisDevice.Name = Settings.ConnectionConfiguredName Then
				cmbConnectionTypeNamed.SelectedItem = thisDevice
			End If
		Next
	End Sub

	Private Sub SaveConnectionSettings()
		' The old values are captured before the radios overwrite Settings, so the reopen test
		' below can compare them.
		Dim oldType As String = Settings.ConnectionType
		Dim oldNetworkName As String = Settings.ConnectionNetworkName

		' If no radio is checked, ConnectionType keeps its old value.
		If rbConnectionTypeUsb.Checked Then
			Settings.ConnectionType = "USB"
		ElseIf rbConnectionTypeNetwork.Checked Then
			Settings.ConnectionType = "Network"
		ElseIf rbConnectionTypeNamed.Checked Then
			Settings.ConnectionType = "Configured"
		End If
		Settings.ConnectionNetworkName = txtConnectionHost.Text
		' With nothing selected, the stored configured name is kept rather than cleared.
		If cmbConnectionTypeNamed.SelectedItem IsNot Nothing Then
			Settings.ConnectionConfiguredName = (CType(cmbConnectionTypeNamed.SelectedItem, clsConfiguredDevice)).Name
		End If
		Settings.SaveSettings()

		'Its only necessary to reset the connection if the settings have changed, but its not enough to check all variables. eg if connection type is network and the network name changes. Also address could change for network, but I feel thats more generic
		If oldType <> Settings.ConnectionType OrElse (Settings.ConnectionType = "Network" And oldNetworkName <> Settings.ConnectionNetworkName) Then
			' The device is reopened when the type changed, or when it stayed Network and the host
			' name changed. For example, USB to Network reopens, and Network "hostA" to Network
			' "hostB" reopens. Choosing a different configured device while the type stays
			' "Configured" does not reopen.
			g_objMain.m_pProcessor.ReopenDevice()
		End If

		lblResult.Text = "Saved successfully"
	End Sub

	Private Sub rbConnectionType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbConnectionTypeUsb.CheckedChanged, rbConnectionTypeNetwork.CheckedChanged, rbConnectionTypeNamed.CheckedChanged
		' Only the input belonging to the checked radio is usable. The host box is also made
		' read-only whenever Network is not chosen.
		txtConnectionHost.Enabled = rbConnectionTypeNetwork.Checked
		txtConnectionHost.ReadOnly = Not rbConnectionTypeNetwork.Checked
		cmbConnectionTypeNamed.Enabled = rbConnectionTypeNamed.Checked
		butConnectionTypeNamedEdit.Enabled = rbConnectionTypeNamed.Checked
	End Sub

	Private Sub butConnectionTypeNamedEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butConnectionTypeNamedEdit.Click
		Using frm As New ExcellaWedge.frmNamedNetworkEditor
			If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				' Clearing DataSource first makes the combo rebind to the edited list even when
				' ConfiguredDevices returns the same list object.
				cmbConnectionTypeNamed.DataSource = Nothing
				cmbConnectionTypeNamed.DataSource = ExcellaWedge.clsSettings.ConfiguredDevices
				For Each item As Object In cmbConnectionTypeNamed.DataSource
					' item is typed Object, so Name is resolved at run time on each device.
					If item.Name = Settings.ConnectionConfiguredName Then
						cmbConnectionTypeNamed.SelectedItem = item
					End If
				Next

				' The edited device list is persisted only when the editor returns OK. Cancel
				' leaves both the combo and the stored list unchanged.
				clsSettings.SaveConfiguredDevices()
			End If
		End Using
	End Sub

	Private Sub butLicencesEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLicencesEdit.Click
		Using frm As New frmDeviceLicenceEditor
			' The licence editor is shown modally. Its result is not used here.
			frm.ShowDialog()
		End Using
	End Sub


	Private Sub LoadScanningSettings()
		' Only 100 and 200 have combo entries, and any other stored resolution is shown as 100.
		' For example, a stored 300 appears as 100, and saving then writes 100.
		Select Case Settings.ScanningResolution
			Case 100
				cbImageResolution.SelectedIndex = 0
			Case 200
				cbImageResolution.SelectedIndex = 1
			Case Else
				cbImageResolution.SelectedIndex = 0
		End Select

		cbChequeImageFormat.SelectedValue = Settings.ScanningImageFormat
		cbIDCardImageFormat.SelectedValue = Settings.ScanningImageFormatIDCard
		chkImagePreviewEnabled.Checked = Settings.ImagePreviewEnabled

		' The location combo is rebuilt from the PreviewLocation names on each load, so the stored
		' value's name can be shown as text. SaveScanningSettings parses that text back with
		' Enum.Parse, so it must stay one of these names.
		cbImagePreviewLocation.Items.Clear()
		For Each item In [Enum].GetNames(GetType(PreviewLocation))
			cbImagePreviewLocation.Items.Add(item)
		Next
		cbImagePreviewLocation.Text = Settings.ImagePreviewLocation.ToString

		chkImagePreviewEnableTimer.Checked = Settings.ImagePreviewEnableTimeout
		rbImagePreviewDefaultAccept.Checked = Settings.ImagePreviewDefaultAccept
		rbImagePreviewDefaultReject.Checked = Not Settings.ImagePreviewDefaultAccept
		' NumericUpDown.Value throws if the stored timeout lies outside the control's Minimum and
		' Maximum.
		nudImagePreviewTimeout.Value = Settings.ImagePreviewTimeout
		cbImagePreviewCaptureAmount.Checked = Settings.ImagePreviewCaptureAmount
		cbImagePreviewShowBack.Checked = Settings.ImagePreviewShowBack
		cbImagePreviewAllowEdit.Checked = Settings.ImagePreviewAllowMicrEdit
		cbDuplicateCheckIncludeNonMicrScans.Checked = Settings.DuplicateCheckIncludeNonMicrScans

		' Each scan action is shown by using its ScanActionEnum value directly as the combo index.
		' The entries in each combo must therefore follow the enum's order, and
		' SaveScanningSettings casts the index back the same way.
		cmbScanningActionGoodRead.SelectedIndex = Settings.ScanActionGoodRead
		cmbScanningActionBadRead.SelectedIndex = Settings.ScanActionBadRead
		cmbScanningActionNoRead.SelectedIndex = Settings.ScanActionNoRead
		cmbScanningActionMissingFields.SelectedIndex = Settings.ScanActionMissingFields
	End Sub

	Private Sub SaveScanningSettings()
		Select Case cbImageResolution.SelectedIndex
			Case 0
				Settings.ScanningResolution = 100
			Case 1
				Settings.ScanningResolution = 200
			Case Else
				Settings.ScanningResolution = 100
		End Select

		Settings.ScanningImageFormat = CType(cbChequeImageFormat.SelectedValue, String)
		Settings.ScanningImageFormatIDCard = CType(cbIDCardImageFormat.SelectedValue, String)
		Settings.ImagePreviewEnabled = chkImagePreviewEnabled.Checked

		' Turns the combo text back into the enum value. The text must match a PreviewLocation
		' name.
		Settings.ImagePreviewLocation = CType([Enum].Parse(GetType(PreviewLocation), cbImagePreviewLocation.Text), PreviewLocation)

		Settings.ImagePreviewEnableTimeout = chkImagePreviewEnableTimer.Checked
		Settings.ImagePreviewDefaultAccept = rbImagePreviewDefaultAccept.Checked
		Settings.ImagePreviewTimeout = nudImagePreviewTimeout.Value
		Settings.ImagePreviewCaptureAmount = cbImagePreviewCaptureAmount.Checked
		Settings.ImagePreviewShowBack = cbImagePreviewShowBack.Checked
		Settings.ImagePreviewAllowMicrEdit = cbImagePreviewAllowEdit.Checked
		Settings.DuplicateCheckIncludeNonMicrScans = cbDuplicateCheckIncludeNonMicrScans.Checked

		Settings.ScanActionGoodRead = CType(cmbScanningActionGoodRead.SelectedIndex, ScanActionEnum)
		Settings.ScanActionBadRead = CType(cmbScanningActionBadRead.SelectedIndex, ScanActionEnum)
		Settings.ScanActionNoRead = CType(cmbScanningActionNoRead.SelectedIndex, ScanActionEnum)
		Settings.ScanActionMissingFields = CType(cmbScanningActionMissingFields.SelectedIndex, ScanActionEnum)

		Settings.SaveSettings()

		lblResult.Text = "Saved successfully"
	End Sub

	Private Sub chkImagePreviewEnableRejectTimer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImagePreviewEnableTimer.CheckedChanged
		' The default accept/reject choice only matters when the preview times out, so it is
		' enabled only while the timer is on.
		rbImagePreviewDefaultAccept.Enabled = chkImagePreviewEnableTimer.Checked
		rbImagePreviewDefaultReject.Enabled = chkImagePreviewEnableTimer.Checked
	End Sub

	Private Sub LoadChequeImageSettings()
		txtImageFileName.Text = Settings.ChequeSaveFileName
		txtImagePath.Text = Settings.ChequeSavePath
		chkAddScanNumberToFileName.Checked = Settings.ChequeSaveAddScanNumber
		chkAddSerialToFileName.Checked = Settings.ChequeSaveAddSerial
		chkAddDateToFileName.Checked = Settings.ChequeSaveAddDate
		chkAddTimeToFileName.Checked = Settings.ChequeSaveAddTime
		chkAddChequeNo.Checked = Settings.ChequeSaveAddChequeNo
		chkAddBsbNo.Checked = Settings.ChequeSaveAddBsb
		chkAddAccNo.Checked = Settings.ChequeSaveAddAccount
		txtFrontImageSuffix.Text = Settings.ChequeSaveFrontImageSuffix
		txtBackImageSuffix.Text = Settings.ChequeSaveBackImageSuffix
	End Sub

	Private Function ValidateChequeImageSettings() As Boolean
		' One suffix may be empty, but not both. The checks run in order and stop at the first
		' failure, which is reported in a message box.
		If (txtFrontImageSuffix.Text.Length = 0) And (txtBackImageSuffix.Text.Length = 0) Then
			MsgBox("Front and Back Image Suffixes cannot be both empty !", vbInformation, "Invalid Image Settings")
			Return False
		Else
			' Each suffix is tested, after trimming, against every character the platform forbids
			' in file names.
			For Each invalidChar As Char In System.IO.Path.GetInvalidFileNameChars
				If txtFrontImageSuffix.Text.Trim.Contains(invalidChar) Then
					MsgBox("Front Image Suffix can not contain / \ ,  : * ? < > |", vbInformation, "Invalid Image Settings")
					Return False
				End If
			Next

			For Each invalidChar As Char In System.IO.Path.GetInvalidFileNameChars
				If txtBackImageSuffix.Text.Trim.Contains(invalidChar) Then
					MsgBox("Back Image Suffix can not contain / \ ,  : * ? < > |", vbInformation, "Invalid Image Settings")
					Return False
				End If
			Next

			' The image name is required and checked only when a save path is given. With an empty
			' path, any name is accepted.
			If txtImagePath.Text.Trim.Length > 0 Then
				If txtImageFileName.Text.Trim.Length = 0 Then
					MsgBox("Image Name can not be blank", vbInformation, "Invalid Image Settings")
					Return False
				End If
				For Each invalidChar As Char In System.IO.Path.GetInvalidFileNameChars
					If txtImageFileName.Text.Trim.Contains(invalidChar) Then
						MsgBox("Image Name can not contain / \ ,  : * ? < > |", vbInformation, "Invalid Image Settings")
						Return False
					End If
				Next
			End If

			Return True
		End If
	End Function

	Private Sub SaveChequeImageSettings()
		' The name and path are stored trimmed, while the suffixes are stored as typed, even
		' though validation tested their trimmed text.
		Settings.ChequeSaveFileName = txtImageFileName.Text.Trim
		Settings.ChequeSavePath = txtImagePath.Text.Trim
		Settings.ChequeSaveAddScanNumber = chkAddScanNumberToFileName.Checked
		Settings.ChequeSaveAddSerial = chkAddSerialToFileName.Checked
		Settings.ChequeSaveAddDate = chkAddDateToFileName.Checked
		Settings.ChequeSaveAddTime = chkAddTimeToFileName.Checked
		Settings.ChequeSaveAddChequeNo = chkAddChequeNo.Checked
		Settings.ChequeSaveAddBsb = chkAddBsbNo.Checked
		Settings.ChequeSaveAddAccount = chkAddAccNo.Checked
		Settings.ChequeSaveFrontImageSuffix = txtFrontImageSuffix.Text
		Settings.ChequeSaveBackImageSuffix = txtBackImageSuffix.Text
		Settings.SaveSettings()
	End Sub


	Private Sub LoadChequePrintingSettings()
		txtChequePrintingFrontText.Text = Settings.ChequePrintingFrontText
		chkChequePrintingFrontCheque.Checked = Settings.ChequePrintingFrontOnCheque
		chkChequePrintingFrontImage.Checked = Settings.ChequePrintingFrontOnImage
		' The combo holds six entries: Normal, Bold and Wide, then the same three in the large
		' size. For example, a large Bold setting gives 3 + 1 = 4. An unknown style is taken as
		' Normal.
		cmbChequePrintingFrontFont.SelectedIndex = IIf(Settings.ChequePrintingFrontLarge, 3, 0) + Math.Max(0, Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingFrontStyle))

		txtChequePrintingBackText.Text = Settings.ChequePrintingBackText
		chkChequePrintingBackCheque.Checked = Settings.ChequePrintingBackOnCheque
		chkChequePrintingBackImage.Checked = Settings.ChequePrintingBackOnImage
		cmbChequePrintingBackFont.SelectedIndex = IIf(Settings.ChequePrintingBackLarge, 3, 0) + Math.Max(0, Array.IndexOf(New String() {"Normal", "Bold", "Wide"}, Settings.ChequePrintingBackStyle))

		cmbChequePrintingDateFormat.Text = Settings.ChequePrintingDateFormat
		cmbChequePrintingTimeFormat.Text = Settings.ChequePrintingTimeFormat
	End Sub

	Private Sub SaveChequePrintingSettings()
		Settings.ChequePrintingFrontText = txtChequePrintingFrontText.Text
		Settings.ChequePrintingFrontOnCheque = chkChequePrintingFrontCheque.Checked
		Settings.ChequePrintingFrontOnImage = chkChequePrintingFrontImage.Checked
		' The combo holds Normal, Bold, Wide, then the same three in large size. Int(index / 3)
		' gives 0 or 1, which becomes False or True, and index Mod 3 picks the style. For example,
		' index 4 gives Int(1.33) = 1, so large, and 4 Mod 3 = 1, so "Bold".
		Settings.ChequePrintingFrontLarge = Int(cmbChequePrintingFrontFont.SelectedIndex / 3)
		Settings.ChequePrintingFrontStyle = New String() {"Normal", "Bold", "Wide"}(cmbChequePrintingFrontFont.SelectedIndex Mod 3)

		Settings.ChequePrintingBackText = txtChequePrintingBackText.Text
		Settings.ChequePrintingBackOnCheque = chkChequePrintingBackCheque.Checked
		Settings.ChequePrintingBackOnImage = chkChequePrintingBackImage.Checked
		' Same index split as the front font. For example, index 2 gives not large, "Wide".
		Settings.ChequePrintingBackLarge = Int(cmbChequePrintingBackFont.SelectedIndex / 3)
		Settings.ChequePrintingBackStyle = New String() {"Normal", "Bold", "Wide"}(cmbChequePrintingBackFont.SelectedIndex Mod 3)

		Settings.ChequePrintingDateFormat = cmbChequePrintingDateFormat.Text
		Settings.ChequePrintingTimeFormat = cmbChequePrintingTimeFormat.Text

		Settings.SaveSettings()
		lblResult.Text = "Saved successfully"
	End Sub


	Private Sub LoadIDCardSettings()
		txtIDCardSavePath.Text = Settings.IDCardSavePath
		txtIDCardFileName.Text = Settings.IDCardFileName
		cmbIDCardDateFormat.Text = Settings.IDCardDateFormat
		cmbIDCardTimeFormat.Text = Settings.IDCardTimeFormat
	End Sub

	Private Sub SaveIDCardSettings()
		Settings.IDCardSavePath = txtIDCardSavePath.Text
		Settings.IDCardFileName = txtIDCardFileName.Text
		Settings.IDCardDateFormat = cmbIDCardDateFormat.Text
		Settings.IDCardTimeFormat = cmbIDCardTimeFormat.Text
		Settings.SaveSettings()

		lblResult.Text = "Saved successfully"
	End Sub

	Private Sub butIDCardSavePathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butIDCardSavePathBrowse.Click
		Try
			' The folder browser starts at the current path. Any failure leaves the text box
			' unchanged, and no message is shown.
			fbdBrowse.SelectedPath = txtIDCardSavePath.Text
			If fbdBrowse.ShowDialog = DialogResult.OK Then
				txtIDCardSavePath.Text = fbdBrowse.SelectedPath
			End If
		Catch
			Return
		End Try
	End Sub


	Private Sub LoadTimingSettings()
		' Both NumericUpDown controls throw if the stored values lie outside their Minimum and
		' Maximum.
		nudTimeout.Value = Settings.DriverTimeout
		nudCharacterDelay.Value = Settings.InterCharacterDelay
	End Sub

End Class
