' Edits two output layouts from a settings form. For the cheque layout, the field checkboxes add
' or remove each field's format string (by default a bare token such as <CHEQNO>) in the shared
' clsGlobal.g_strFinalFormat. The STX/ETX and remove buttons put tags such as <2> and <3> on, or
' take them off, either one field's format or the <everything> token, then write the edited field
' back into the final format with String.Replace. Each field's current format lives in its own
' clsGlobal string, and the final format must contain it verbatim for that Replace to find it. For
' the MSR layout, the combo loads a named .imagesafe file, InitializeForm copies
' clsGlobal.g_objMSR into the controls, SaveMSRFormatToObject rebuilds that object from the
' controls, and SaveMSRFormatToFile writes it out as five comma-separated text lines.
Imports System.IO

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

    ' Flag to track status of ACC NO string in the final format
    ' Flag to track status of Value string in the final format

#End Region


#Region "Cheque Number Format"

    ''' <summary>
    ''' Keeps the cheque number field in step with its checkbox. m_intCheqNoIndexInFormatString acts
    ''' as a flag rather than a live position: while the form is loading, the add runs only when it
    ''' is not -1, and once loading has finished it runs on every check. Checking appends the
    ''' field's format to the end of the final format with one space before it, unless it is already
    ''' there. Unchecking removes it with one trailing space and clears the field's format.
    ''' </summary>
    Private Sub chkCheqNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCheqNo.CheckedChanged

        If chkCheqNo.Checked = True Then
            ' The edit checkbox is what the STX/ETX and remove buttons test to pick the field they
            ' change, so it is usable only while the field itself is checked.
            chkChequeNoEdit.Enabled = True
            ' As for the account number, the token is only added once the form has loaded, or
            ' when it was in the final format before.
            If (m_intCheqNoIndexInFormatString <> -1) Or m_blnLoadFinished = True Then

                ' An empty field format falls back to the bare token, so the IndexOf and Insert
                ' below always work on non-empty text.
                If clsGlobal.g_strChequeNoFormat.Length = 0 Then
                    clsGlobal.g_strChequeNoFormat = "<CHEQNO>"
                End If
                ' Only one copy is appended. Insert at Length is an append: a final format "<BSB>"
                ' becomes "<BSB> <CHEQNO>", and an empty final format becomes " <CHEQNO>", which
                ' Trim turns into "<CHEQNO>".
                If clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strChequeNoFormat) = -1 Then
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Insert(clsGlobal.g_strFinalFormat.Length, " " & clsGlobal.g_strChequeNoFormat)
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim
                    Me.txtOutput.Text = clsGlobal.g_strFinalFormat

                    ' 0 is only a marker; the real position is looked up again with IndexOf when
                    ' the box is unchecked.
                    m_intCheqNoIndexInFormatString = 0 ' Indicates Cheque Number is added in final format string

                End If
            End If
        Else
            ' Unchecking the edit box as well stops the tag buttons from still targeting a field
            ' that is leaving the output.
            chkChequeNoEdit.Enabled = False
            chkChequeNoEdit.Checked = False

            ' This early exit also skips the lblResult clear and the PopulateSeparatedFormats call
            ' at the end.
            If clsGlobal.g_strChequeNoFormat.Length = 0 Then ' No Cheque Number format in the user defined output structure
                Exit Sub
            End If
            ' IndexOf searches for the whole field format, tags included, so for "<2><CHEQNO>" it
            ' finds where the <2> starts, and the Remove below takes the tags together with the
            ' token.
            m_intCheqNoIndexInFormatString = clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strChequeNoFormat)
            If m_intCheqNoIndexInFormatString > -1 Then
                ' The separator after the token goes only when a space follows the token.
                If m_intCheqNoIndexInFormatString + clsGlobal.g_strChequeNoFormat.Length >= clsGlobal.g_strFinalFormat.Length OrElse clsGlobal.g_strFinalFormat.Chars(m_intCheqNoIndexInFormatString + clsGlobal.g_strChequeNoFormat.Length) <> " "c Then
                    ' For "<BSB> <CHEQNO>" the token sits at 6, and 6 + 8 = 14 equals the length,
                    ' so only 8 characters go and Trim drops the space left before it.
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intCheqNoIndexInFormatString, clsGlobal.g_strChequeNoFormat.Length)
                Else
                    ' For "<CHEQNO> <BSB>" the token sits at 0 and a space follows it, so 9
                    ' characters go, leaving "<BSB>".
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intCheqNoIndexInFormatString, clsGlobal.g_strChequeNoFormat.Length + 1)
                End If
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim
                Me.txtOutput.Text = clsGlobal.g_strFinalFormat
                ' With the field format cleared, a later check starts again from the bare
                ' "<CHEQNO>", without the tags that had been added to it.
                clsGlobal.g_strChequeNoFormat = ""

            End If

        End If

        Me.lblResult.Text = ""

        ' Called last, so it sees the final format and field formats as this handler left them.
        PopulateSeparatedFormats()

    End Sub

    ''' <summary>
    ''' Applies the same add and remove rules as chkCheqNo_CheckedChanged to the BSB field, with
    ''' "&lt;BSB&gt;" (5 characters) as the default token and m_intBSBIndexInFormatString as its
    ''' flag.
    ''' </summary>
    Private Sub chkBSB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBSB.CheckedChanged

        If chkBSB.Checked = True Then
            chkBSBEdit.Enabled = True
            If (m_intBSBIndexInFormatString <> -1) Or m_blnLoadFinished = True Then

                If clsGlobal.g_strBSBFormat.Length = 0 Then
                    clsGlobal.g_strBSBFormat = "<BSB>"
                End If
                If clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strBSBFormat) = -1 Then
                    ' For a final format "<CHEQNO>" this gives "<CHEQNO> <BSB>".
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Insert(clsGlobal.g_strFinalFormat.Length, " " & clsGlobal.g_strBSBFormat)
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim
                    Me.txtOutput.Text = clsGlobal.g_strFinalFormat

                    m_intBSBIndexInFormatString = 0 ' Indicates BSB is added in final format string

                End If
            End If
        Else
            chkBSBEdit.Enabled = False
            chkBSBEdit.Checked = False

            If clsGlobal.g_strBSBFormat.Length = 0 Then ' No BSB format in the user defined output structure
                Exit Sub
            End If
            m_intBSBIndexInFormatString = clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strBSBFormat)
            If m_intBSBIndexInFormatString > -1 Then
                ' For "<CHEQNO> <BSB>" the token is at 9, and 9 + 5 = 14 is the length, so 5
                ' characters go. For "<BSB> <ACCNO>" it is at 0 with a space after it, so 6 go.
                If m_intBSBIndexInFormatString + clsGlobal.g_strBSBFormat.Length >= clsGlobal.g_strFinalFormat.Length OrElse clsGlobal.g_strFinalFormat.Chars(m_intBSBIndexInFormatString + clsGlobal.g_strBSBFormat.Length) <> " "c Then
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intBSBIndexInFormatString, clsGlobal.g_strBSBFormat.Length)
                Else
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intBSBIndexInFormatString, clsGlobal.g_strBSBFormat.Length + 1)
                End If
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim
                Me.txtOutput.Text = clsGlobal.g_strFinalFormat
                ' Cleared so that checking the box again restores the bare token without the tags
                ' previously put around it.
                clsGlobal.g_strBSBFormat = ""

            End If

        End If

        Me.lblResult.Text = ""

        PopulateSeparatedFormats()

    End Sub

    ''' <summary>
    ''' Applies the same add and remove rules as the cheque handler to the account number field,
    ''' with "&lt;ACCNO&gt;" (7 characters) as the default token.
    ''' </summary>
    Private Sub chkAccNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAccNo.CheckedChanged

        If chkAccNo.Checked = True Then
            chkAccNoEdit.Enabled = True
            ' If user defined output format has no AccNo setup, then ACCNO checkbox cannnot be selected when loading the form or if user defined output format
            ' is being edited so that an format string contains AccNo
            If (m_intAccNoIndexInFormatString <> -1) Or m_blnLoadFinished = True Then ' Indicates user has not created Depositor Number format in first place

                If clsGlobal.g_strAccNoFormat.Length = 0 Then
                    clsGlobal.g_strAccNoFormat = "<ACCNO>"
                End If
                If clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strAccNoFormat) = -1 Then
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Insert(clsGlobal.g_strFinalFormat.Length, " " & clsGlobal.g_strAccNoFormat)
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim
                    Me.txtOutput.Text = clsGlobal.g_strFinalFormat ' Just refresh textbox to show edit box format only; e.t. "<SPLIT2><ACCNO>"

                    m_intAccNoIndexInFormatString = 0 ' Indicates Depositor Number is added in final format string

                End If
            End If
        Else
            chkAccNoEdit.Enabled = False
            chkAccNoEdit.Checked = False

            If clsGlobal.g_strAccNoFormat.Length = 0 Then ' When unchecking the checkbox, makes sure if Account Number format is not set in the user defined output structre
                Exit Sub
            End If
            m_intAccNoIndexInFormatString = clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strAccNoFormat) ' To initialize the flag
            If m_intAccNoIndexInFormatString > -1 Then ' Indicates Account Number has been set in the user defined output structure
                ' The separator after the token is removed only when a space follows the
                ' token. Removing Length + 1 at the end would run past the string and make Remove
                ' throw. For "<CHEQNO> <ACCNO>" the token sits at 9, and 9 + 7 = 16 equals the
                ' length, so only 7 characters go and Trim drops the space left behind. For
                ' "<ACCNO> <BSB>" it sits at 0, so 8 characters go and "<BSB>" remains.
                If m_intAccNoIndexInFormatString + clsGlobal.g_strAccNoFormat.Length >= clsGlobal.g_strFinalFormat.Length OrElse clsGlobal.g_strFinalFormat.Chars(m_intAccNoIndexInFormatString + clsGlobal.g_strAccNoFormat.Length) <> " "c Then
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intAccNoIndexInFormatString, clsGlobal.g_strAccNoFormat.Length)
                Else
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intAccNoIndexInFormatString, clsGlobal.g_strAccNoFormat.Length + 1)
                End If
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim
                Me.txtOutput.Text = clsGlobal.g_strFinalFormat ' Just refresh textbox to show edit box format only; e.g. "<SPLIT2>"
                clsGlobal.g_strAccNoFormat = "" 'Make sure that once the checkbox is unchecked the format indicator has some blank text

            End If

        End If

        Me.lblResult.Text = ""

        PopulateSeparatedFormats()

    End Sub

    ''' <summary>
    ''' Applies the same add and remove rules to the value field, with "&lt;VALUE&gt;" (7
    ''' characters) as the default token and m_intValueIndexInFormatString as its flag.
    ''' </summary>
    Private Sub chkValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkValue.CheckedChanged

        If chkValue.Checked = True Then

            chkValueEdit.Enabled = True

            If m_intValueIndexInFormatString <> -1 Or m_blnLoadFinished = True Then
                If clsGlobal.g_strValueFormat.Length = 0 Then
                    clsGlobal.g_strValueFormat = "<VALUE>"
                End If

                If clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strValueFormat) = -1 Then
                    ' For a final format "<CHEQNO> <ACCNO>" this gives "<CHEQNO> <ACCNO> <VALUE>".
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Insert(clsGlobal.g_strFinalFormat.Length, " " & clsGlobal.g_strValueFormat)
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim()
                    Me.txtOutput.Text = clsGlobal.g_strFinalFormat ' Just refresh textbox to show edit box format only; e.t. "<SPLIT2><VALUE>"

                    m_intValueIndexInFormatString = 0 ' Indicates Value is added in final format string

                End If
            End If
        Else
            chkValueEdit.Enabled = False
            chkValueEdit.Checked = False
            If clsGlobal.g_strValueFormat.Length = 0 Then ' When unchecking the checkbox, makes sure if value format is not set in the user defined output structre
                Exit Sub
            End If
            m_intValueIndexInFormatString = clsGlobal.g_strFinalFormat.IndexOf(clsGlobal.g_strValueFormat) ' To initialize the flag
            If m_intValueIndexInFormatString > -1 Then ' Indicates Value has been set in the user defined output structure
                ' This uses the same bounds rule as the account number branch: the trailing
                ' separator goes only when a space follows the token.
                If m_intValueIndexInFormatString + clsGlobal.g_strValueFormat.Length >= clsGlobal.g_strFinalFormat.Length OrElse clsGlobal.g_strFinalFormat.Chars(m_intValueIndexInFormatString + clsGlobal.g_strValueFormat.Length) <> " "c Then
                    ' For "<ACCNO> <VALUE>" the token is at 8, and 8 + 7 = 15 equals the length,
                    ' so only 7 characters go and Trim removes the space before it.
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intValueIndexInFormatString, clsGlobal.g_strValueFormat.Length)
                Else
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Remove(m_intValueIndexInFormatString, clsGlobal.g_strValueFormat.Length + 1)
                End If
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Trim()
                Me.txtOutput.Text = clsGlobal.g_strFinalFormat ' Just refresh textbox to show edit box format only; e.g. "<SPLIT2>"
                clsGlobal.g_strValueFormat = "" 'Make sure that once the checkbox is unchecked the format indicator has some blank text

            End If

        End If

        Me.lblResult.Text = ""

        PopulateSeparatedFormats()

    End Sub


    ''' <summary>
    ''' The path changes only when the folder dialog returns OK. Cancel keeps the current text, but
    ''' lblResult is cleared either way.
    ''' </summary>
    Private Sub btnImagePath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImagePath.Click
        If (Me.fbdBrowse.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Me.txtImagePath.Text = Me.fbdBrowse.SelectedPath
        End If
        Me.lblResult.Text = ""


    End Sub

    ''' <summary>
    ''' Unchecking fill clears its length, its character and all three side options, so no earlier
    ''' fill settings remain. Checking it leaves those controls as they are.
    ''' </summary>
    Private Sub chkFill_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFill.CheckedChanged
        If Me.chkFill.Checked = False Then
            txtFillLength.Text = ""
            txtFillChar.Text = ""
            radFillBoth.Checked = False
            radFillLeft.Checked = False
            radFillRight.Checked = False
        End If
        Me.lblResult.Text = ""

    End Sub

    ''' <summary>
    ''' Unchecking replace clears both character boxes; checking it leaves them unchanged.
    ''' </summary>
    Private Sub chkReplace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReplace.CheckedChanged
        If Me.chkReplace.Checked = False Then
            txtOldChar.Text = ""
            txtNewChar.Text = ""
        End If

        Me.lblResult.Text = ""

    End Sub

    ''' <summary>
    ''' Unchecking split clears the split character and the formats between splits; checking leaves
    ''' them.
    ''' </summary>
    Private Sub chkSplit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSplit.CheckedChanged
        If Me.chkSplit.Checked = False Then
            txtSplitChar.Text = ""
            txtFormatsBetweenSplits.Text = ""
        End If

        Me.lblResult.Text = ""

    End Sub

    ''' <summary>
    ''' Switches to a saved cheque format file. Index 0 is the user's own format,
    ''' "Format.imagesafe". Every other entry maps to its display text plus ".imagesafe", except one
    ''' entry whose text contains a slash, which a Windows file name cannot hold, so it maps to a
    ''' fixed file name. The setting is saved before the file is loaded.
    ''' </summary>
    Private Sub cboPredefinedFormats_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPredefinedFormats.SelectedIndexChanged

        ' -1 comes when nothing is selected, for example while the list is being cleared; then
        ' nothing is loaded.
        If cboPredefinedFormats.SelectedIndex <> -1 Then

            If cboPredefinedFormats.SelectedIndex = 0 Then  'Use my Cheque No / Acc No Format
                modGeneral.Settings.ChequeOutputFormatFile = "Format.imagesafe"
            Else
                ' ToLower makes this match regardless of the letter case in the combo text.
                If cboPredefinedFormats.Text.ToLower.Equals("indue/lynx") Then
                    modGeneral.Settings.ChequeOutputFormatFile = "INDUE-LYNX.imagesafe"
                Else
                    modGeneral.Settings.ChequeOutputFormatFile = cboPredefinedFormats.Text & ".imagesafe"
                End If
            End If
            modGeneral.Settings.SaveSettings()
            ' Combines the predefined format folder with the file name just stored in the
            ' settings, so the load always reads the file that was chosen.
            clsGeneral.LoadFormat(Path.Combine(clsGlobal.g_strPredefinedFormatPath, modGeneral.Settings.ChequeOutputFormatFile))
            clsGeneral.GetIndividualFormats()

            InitializeFieldsInUse()

            ' The textbox is refreshed only after the loading calls, so it shows g_strFinalFormat
            ' as they left it.
            Me.txtOutput.Text = clsGlobal.g_strFinalFormat

            PopulateSeparatedFormats()

            InitializeFormWithPredefinedFormats()

        End If
    End Sub
#End Region

#Region "FUNCTION - SaveMSRFormatToObject"

    ''' <summary>
    ''' Replaces clsGlobal.g_objMSR with a new object built from the current checkbox and numeric
    ''' values. The arguments are positional, so their order carries their meaning. Convert.ToInt32
    ''' rounds the Decimal values of the numeric controls. Always returns True.
    ''' </summary>
    Private Function SaveMSRFormatToObject() As Boolean

        'Load current Form values to Object
        clsGlobal.g_objMSR = New clsMSR(Me.chkTrack1.Checked, Me.chkTrack2.Checked, Me.chkTrack3.Checked, Me.chkCR.Checked, Me.chkRemoveLeadingSen.Checked, Me.chkRemoveEndSen.Checked, Me.chkReadCardOnly.Checked, Me.chkRemoveBin.Checked, Me.chkSTX.Checked, Me.chkETX.Checked, Me.chkMsgSingle.Checked, Convert.ToInt32(Me.nudMsrTrimStart.Value), Convert.ToInt32(Me.nudMsrTrimEnd.Value), chkMsrSplitPan.Checked, Convert.ToInt32(nudMsrSplitPanTabs.Value))

        Return True

    End Function

#End Region

#Region "FUNCTION - SaveMSRFormatToFile"

    ''' <summary>
    ''' Writes clsGlobal.g_objMSR to the file named by the MsrOutputFormatFile setting in the
    ''' predefined MSR folder, as five lines: a header, the three track flags, a second header, ten
    ''' option values, and the two trim counts. Boolean values are written as True or False. It
    ''' returns False without writing when there is no object, and also when writing fails, in which
    ''' case the failure is logged. The form's values reach the file only through g_objMSR, so
    ''' SaveMSRFormatToObject has to run first for them to be included.
    ''' </summary>
    Public Function SaveMSRFormatToFile() As Boolean

        Dim blnFormatSaved As Boolean = True
        Dim objSW As StreamWriter = Nothing


        Try

            If clsGlobal.g_objMSR IsNot Nothing Then

                ' Any existing file is deleted first, so the new one is written from scratch.
                If File.Exists(Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, modGeneral.Settings.MsrOutputFormatFile)) Then
                    File.Delete(Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, modGeneral.Settings.MsrOutputFormatFile))
                End If

                objSW = New StreamWriter(Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, modGeneral.Settings.MsrOutputFormatFile))


                objSW.WriteLine("Track1,Track2,Track2 - True = Enabled False = Disabled")
                ' The order of values on each line sets the file layout. Reordering them here
                ' changes what each column means to whatever reads the file.
                objSW.WriteLine(clsGlobal.g_objMSR.IsTrack1.ToString & "," & clsGlobal.g_objMSR.IsTrack2.ToString & "," & clsGlobal.g_objMSR.IsTrack3.ToString)

                objSW.WriteLine("OnlyReadCardNumber,AddCR,RemoveBIN,RemoveLeadSentinels,RemoveEndSentinels,STX,ETX,MsgSingle,SplitPan,SplitPanTabs - True = Enabled False = Disabled")
                ' Ten values, in this order: card-number-only, CR, BIN removal, leading and end
                ' sentinel removal, STX, ETX, MsgSingle, SplitPan and the SplitPanTabs count.
                objSW.WriteLine(clsGlobal.g_objMSR.IsReadCardNumOnly.ToString & "," & clsGlobal.g_objMSR.IsAddCR.ToString & "," & clsGlobal.g_objMSR.IsRemoveBIN.ToString & "," & clsGlobal.g_objMSR.IsRemoveLeadSen.ToString & "," & clsGlobal.g_objMSR.IsRemoveEndSen.ToString & "," & clsGlobal.g_objMSR.IsAddSTX.ToString & "," & clsGlobal.g_objMSR.IsAddETX.ToString & "," & clsGlobal.g_objMSR.IsMsgSingle.ToString & "," & clsGlobal.g_objMSR.SplitPan.ToString & "," & clsGlobal.g_objMSR.SplitPanTabs.ToString)

                ' The fifth line has no header of its own. It holds CardNumberTrimStart, then
                ' CardNumberTrimEnd.
                objSW.WriteLine(clsGlobal.g_objMSR.CardNumberTrimStart.ToString & "," & clsGlobal.g_objMSR.CardNumberTrimEnd.ToString)

                ' Close flushes the buffered text to disk and releases the file.
                objSW.Close()

            Else
                blnFormatSaved = False

            End If

        Catch expError As Exception
            Log.WriteException("SaveMSRFormat", expError)

            ' The writer is closed on failure so the file handle is released. It is still Nothing
            ' when the failure came before the StreamWriter was created.
            If objSW IsNot Nothing Then
                objSW.Close()
                objSW.Dispose()
            End If
            blnFormatSaved = False
        End Try

        Return blnFormatSaved

    End Function

#End Region

#Region "MSR Format"

    ''' <summary>
    ''' Index 0 is the user's own design, stored as "MSR Format.imagesafe". Other entries are file
    ''' names without their extension. The choice is saved to settings, the file is loaded, and
    ''' InitializeForm then shows the loaded values.
    ''' </summary>
    Private Sub cboPredefinedMSRFormats_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPredefinedMSRFormats.SelectedIndexChanged

        If cboPredefinedMSRFormats.SelectedIndex <> -1 Then

            If cboPredefinedMSRFormats.SelectedIndex = 0 Then  'Use my MSR design
                modGeneral.Settings.MsrOutputFormatFile = "MSR Format.imagesafe"
            Else
                modGeneral.Settings.MsrOutputFormatFile = cboPredefinedMSRFormats.Text & ".imagesafe"
            End If

            modGeneral.Settings.SaveSettings()

            clsGeneral.LoadMSRFormat(Path.Combine(clsGlobal.g_strPredefinedMSRFormatPath, modGeneral.Settings.MsrOutputFormatFile))

            InitializeForm()

        End If

    End Sub

    ''' <summary>
    ''' Unchecks all twelve MSR checkboxes. The numeric controls are not reset here.
    ''' </summary>
    Private Sub ClearForm()
        Me.chkTrack1.Checked = False
        Me.chkTrack2.Checked = False
        Me.chkTrack3.Checked = False
        Me.chkReadCardOnly.Checked = False
        Me.chkCR.Checked = False
        Me.chkRemoveBin.Checked = False
        Me.chkRemoveLeadingSen.Checked = False
        Me.chkRemoveEndSen.Checked = False
        Me.chkSTX.Checked = False
        Me.chkETX.Checked = False
        Me.chkMsgSingle.Checked = False
        Me.chkMsrSplitPan.Checked = False

    End Sub

    ''' <summary>
    ''' Starts from a cleared form because the steps below only ever set boxes to True, so options
    ''' that are False in the object stay unchecked. When there is no MSR object, the form stays
    ''' cleared.
    ''' </summary>
    Private Sub InitializeForm()

        ClearForm()

        If clsGlobal.g_objMSR IsNot Nothing Then

            If clsGlobal.g_objMSR.IsTrack1 = True Then
                Me.chkTrack1.Checked = True
            End If
            If clsGlobal.g_objMSR.IsTrack2 = True Then
                Me.chkTrack2.Checked = True
            End If
            If clsGlobal.g_objMSR.IsTrack3 = True Then
                Me.chkTrack3.Checked = True
            End If
            ' Checking chkReadCardOnly fires chkReadCardOnly_CheckedChanged, which also checks
            ' RemoveBin, both sentinel boxes and MsgSingle. The later steps only set True, so
            ' those four stay checked even when the object holds False for them.
            If clsGlobal.g_objMSR.IsReadCardNumOnly = True Then
                Me.chkReadCardOnly.Checked = True
            End If
            If clsGlobal.g_objMSR.IsAddCR = True Then
                Me.chkCR.Checked = True
            End If
            If clsGlobal.g_objMSR.IsRemoveBIN = True Then
                Me.chkRemoveBin.Checked = True
            End If
            If clsGlobal.g_objMSR.IsRemoveLeadSen = True Then
                Me.chkRemoveLeadingSen.Checked = True
            End If
            If clsGlobal.g_objMSR.IsRemoveEndSen = True Then
                Me.chkRemoveEndSen.Checked = True
            End If
            If clsGlobal.g_objMSR.IsAddSTX = True Then
                Me.chkSTX.Checked = True
            End If
            If clsGlobal.g_objMSR.IsAddETX = True Then
                Me.chkETX.Checked = True
            End If
            If clsGlobal.g_objMSR.IsMsgSingle = True Then
                Me.chkMsgSingle.Checked = True
            End If
            If clsGlobal.g_objMSR.SplitPan = True Then
                Me.chkMsrSplitPan.Checked = True
            End If

            ' NumericUpDown.Value throws when given a value outside its Minimum to Maximum range,
            ' so a loaded count outside that range raises an exception here.
            Me.nudMsrTrimStart.Value = clsGlobal.g_objMSR.CardNumberTrimStart
            Me.nudMsrTrimEnd.Value = clsGlobal.g_objMSR.CardNumberTrimEnd

            Me.nudMsrSplitPanTabs.Value = clsGlobal.g_objMSR.SplitPanTabs


        End If

    End Sub

    ''' <summary>
    ''' Fills the MSR combo from the *.imagesafe files in the predefined MSR folder and selects the
    ''' entry named by the current setting. Item 0 is always the custom-design entry, which stands
    ''' for "MSR Format.imagesafe", so that file is left out of the file list to avoid listing it
    ''' twice. Errors, such as a missing folder, are logged, and the combo is left as far as it got.
    ''' </summary>
    Private Sub GetPredefinedMSRFormats()

        Try
            Dim objD As New DirectoryInfo(clsGlobal.g_strPredefinedMSRFormatPath)
            Dim arrF As FileInfo() 'Create an array of FileInfo objects;
            Dim ItemList As ArrayList 'create an arraylist to populate the combo box

            arrF = objD.GetFiles("*.imagesafe") 'Return a list of the format files in the folder
            ' Populate the arraylist with files excluding all the files that are not required

            ItemList = New ArrayList(arrF.Length)

            ' Clearing first lets this run again without duplicating entries.
            Me.cboPredefinedMSRFormats.Items.Clear()

            ' Exclude the file "MSR Format.imagesafe" from the list

            Dim objF As FileInfo

            For Each objF In arrF
                ' Equals is case-sensitive, so a file whose name differs only in letter case is
                ' still listed.
                If objF.Name.Equals("MSR Format.imagesafe") Then
                    Continue For
                Else
                    ' Replace removes ".imagesafe" wherever it occurs, and the selection handler
                    ' adds it back.
                    ItemList.Add(objF.Name.Replace(".imagesafe", ""))
                End If
            Next

            ' Sort list of files in descending order so that later versions appear at the top
            ItemList.Reverse() 'Reverse the Arraylist

            'add the "Use my MSR custom design" first
            Me.cboPredefinedMSRFormats.Items.Add("Use my MSR custom design")

            ' ArrayList.Reverse only inverts the order in which GetFiles returned the names; no
            ' sort happens here. Because the custom-design entry comes first, list position n
            ' becomes combo item n + 1.
            For Each strMSRFormat As String In ItemList
                ' Populate the combo with the array of files
                Me.cboPredefinedMSRFormats.Items.Add(strMSRFormat)
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, so
            ' cboPredefinedMSRFormats_SelectedIndexChanged runs, saving the setting and loading
            ' that file into the form. The setting includes the extension and the combo items do
            ' not, so Replace strips it before the match by text.
            If modGeneral.Settings.MsrOutputFormatFile.Equals("MSR Format.imagesafe") Then
                Me.cboPredefinedMSRFormats.SelectedIndex = 0
            Else
                Me.cboPredefinedMSRFormats.Text = modGeneral.Settings.MsrOutputFormatFile.Replace(".imagesafe", "")
            End If

        Catch expError As Exception
            Log.WriteException("GetPredefinedMSRFormats", expError)
        End Try

    End Sub

    ''' <summary>
    ''' Checking card-number-only mode turns on BIN removal, both sentinel removals and MsgSingle.
    ''' Unchecking it leaves them as they are.
    ''' </summary>
    Private Sub chkReadCardOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReadCardOnly.CheckedChanged
        If chkReadCardOnly.Checked = True Then
            chkRemoveBin.Checked = True
            chkRemoveLeadingSen.Checked = True
            chkRemoveEndSen.Checked = True
            chkMsgSingle.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Adds the "&lt;2&gt;" tag. While the final prefix/suffix group is visible, the tag goes
    ''' around the whole final format and nothing else changes. Otherwise it goes on the first field
    ''' whose edit box is checked, tested in the order cheque, BSB, account, value, on the side
    ''' chosen by that field's Prefix option. With no edit box checked, only the textbox refresh and
    ''' the label clear happen.
    ''' </summary>
    Private Sub btnAddSTX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSTX.Click
        Dim strTempFormat As String = ""

        If grpFinalPreSuf.Visible = True Then
            If radPrefixFinal.Checked = True Then
                ' Clicks add up: prefixing twice gives "<2><2>" in front.
                clsGlobal.g_strFinalFormat = "<2>" & clsGlobal.g_strFinalFormat
            Else
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat + "<2>"
            End If
            Me.txtOutput.Text = clsGlobal.g_strFinalFormat
            Me.lblResult.Text = ""
            Exit Sub
        End If

        If chkChequeNoEdit.Checked = True Then
            ' The old field format is kept so Replace can find it in the final format and swap in
            ' the tagged one. For "<BSB> <CHEQNO>" with suffix chosen, "<CHEQNO>" becomes
            ' "<CHEQNO><2>" and the final format becomes "<BSB> <CHEQNO><2>".
            strTempFormat = clsGlobal.g_strChequeNoFormat

            If radPrefixChqNo.Checked = True Then
                clsGlobal.g_strChequeNoFormat = "<2>" & clsGlobal.g_strChequeNoFormat
            Else
                clsGlobal.g_strChequeNoFormat = clsGlobal.g_strChequeNoFormat + "<2>"
            End If


            ' Replace changes every occurrence of the old field text in the final format, and it
            ' depends on the field format appearing there verbatim.
            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strChequeNoFormat)
            txtChequeNoFormat.Text = clsGlobal.g_strChequeNoFormat
        ElseIf chkBSBEdit.Checked = True Then
            strTempFormat = clsGlobal.g_strBSBFormat

            If radPrefixBSB.Checked = True Then
                clsGlobal.g_strBSBFormat = "<2>" & clsGlobal.g_strBSBFormat
            Else
                clsGlobal.g_strBSBFormat = clsGlobal.g_strBSBFormat + "<2>"
            End If

            txtBSBFormat.Text = clsGlobal.g_strBSBFormat

            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strBSBFormat)

        ElseIf chkAccNoEdit.Checked = True Then
            strTempFormat = clsGlobal.g_strAccNoFormat

            If radPrefixAccNo.Checked = True Then
                clsGlobal.g_strAccNoFormat = "<2>" & clsGlobal.g_strAccNoFormat
            Else
                clsGlobal.g_strAccNoFormat = clsGlobal.g_strAccNoFormat + "<2>"
            End If

            txtAccountNoFormat.Text = clsGlobal.g_strAccNoFormat

            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strAccNoFormat)

        ElseIf chkValueEdit.Checked = True Then
            strTempFormat = clsGlobal.g_strValueFormat

            If radPrefixValue.Checked = True Then
                clsGlobal.g_strValueFormat = "<2>" & clsGlobal.g_strValueFormat
            Else
                clsGlobal.g_strValueFormat = clsGlobal.g_strValueFormat + "<2>"
            End If

            txtValueFormat.Text = clsGlobal.g_strValueFormat

            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strValueFormat)
        End If

        txtOutput.Text = clsGlobal.g_strFinalFormat
        Me.lblResult.Text = ""

    End Sub

    ''' <summary>
    ''' Works as btnAddSTX_Click does, with the "&lt;3&gt;" tag in place of "&lt;2&gt;".
    ''' </summary>
    Private Sub btnAddETX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddETX.Click
        Dim strTempFormat As String = ""

        If grpFinalPreSuf.Visible = True Then
            If radPrefixFinal.Checked = True Then
                clsGlobal.g_strFinalFormat = "<3>" & clsGlobal.g_strFinalFormat
            Else
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat + "<3>"
            End If
            Me.txtOutput.Text = clsGlobal.g_strFinalFormat
            Me.lblResult.Text = ""
            Exit Sub
        End If

        If chkChequeNoEdit.Checked = True Then
            strTempFormat = clsGlobal.g_strChequeNoFormat
            If radPrefixChqNo.Checked = True Then
                clsGlobal.g_strChequeNoFormat = "<3>" & clsGlobal.g_strChequeNoFormat
            Else
                clsGlobal.g_strChequeNoFormat = clsGlobal.g_strChequeNoFormat + "<3>"
            End If
            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strChequeNoFormat)
            txtChequeNoFormat.Text = clsGlobal.g_strChequeNoFormat

        ElseIf chkBSBEdit.Checked = True Then
            strTempFormat = clsGlobal.g_strBSBFormat
            If radPrefixBSB.Checked = True Then
                clsGlobal.g_strBSBFormat = "<3>" & clsGlobal.g_strBSBFormat
            Else
                clsGlobal.g_strBSBFormat = clsGlobal.g_strBSBFormat + "<3>"
            End If
            txtBSBFormat.Text = clsGlobal.g_strBSBFormat

            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strBSBFormat)

        ElseIf chkAccNoEdit.Checked = True Then
            strTempFormat = clsGlobal.g_strAccNoFormat

            If radPrefixAccNo.Checked = True Then
                clsGlobal.g_strAccNoFormat = "<3>" & clsGlobal.g_strAccNoFormat
            Else
                clsGlobal.g_strAccNoFormat = clsGlobal.g_strAccNoFormat + "<3>"
            End If

            txtAccountNoFormat.Text = clsGlobal.g_strAccNoFormat

            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strAccNoFormat)
        ElseIf chkValueEdit.Checked = True Then

            strTempFormat = clsGlobal.g_strValueFormat

            If radPrefixValue.Checked = True Then
                clsGlobal.g_strValueFormat = "<3>" & clsGlobal.g_strValueFormat
            Else
                clsGlobal.g_strValueFormat = clsGlobal.g_strValueFormat + "<3>"
            End If

            txtValueFormat.Text = clsGlobal.g_strValueFormat

            clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strValueFormat)

        End If
        txtOutput.Text = clsGlobal.g_strFinalFormat
        Me.lblResult.Text = ""


    End Sub

    ''' <summary>
    ''' Removes one "&lt;2&gt;" tag, from the side chosen by the Prefix option. The format is split
    ''' around its bare token, only the first "&lt;2&gt;" in that part is removed, and the parts are
    ''' joined back, so tags on the other side are kept. Each click removes at most one tag.
    ''' </summary>
    Private Sub btnRemoveSTX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveSTX.Click

        Dim strPreFormat As String = "", strPostFormat As String = "", strTempFormat As String = ""
        Dim intIndex As Integer = 0, intSTXIndex As Integer = 0

        Try
            If grpFinalPreSuf.Visible = True Then
                intIndex = clsGlobal.g_strFinalFormat.IndexOf("<everything>")
                ' When <everything> is not in the final format, nothing changes. The Exit Sub
                ' below also leaves lblResult as it was.
                If intIndex > -1 Then
                    strPreFormat = clsGlobal.g_strFinalFormat.Substring(0, intIndex)
                    ' 12 is the length of "<everything>", so strPostFormat starts
                    ' right after that text. If that text changes, this number must change with
                    ' it.
                    strPostFormat = clsGlobal.g_strFinalFormat.Substring(intIndex + 12)

                    If radPrefixFinal.Checked = True Then
                        intSTXIndex = strPreFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPreFormat = strPreFormat.Remove(intSTXIndex, 3)
                        End If
                    Else
                        intSTXIndex = strPostFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPostFormat = strPostFormat.Remove(intSTXIndex, 3)
                        End If
                    End If

                    strTempFormat = clsGlobal.g_strFinalFormat
                    clsGlobal.g_strFinalFormat = ""
                    clsGlobal.g_strFinalFormat = strPreFormat + "<everything>" + strPostFormat
                    Me.txtOutput.Text = clsGlobal.g_strFinalFormat
                End If
                Exit Sub

            End If

            If chkChequeNoEdit.Checked = True Then
                intIndex = clsGlobal.g_strChequeNoFormat.IndexOf("<CHEQNO>")
                ' When the bare token is not in the field format, the field and the final format
                ' are left as they are.
                If intIndex > -1 Then
                    strPreFormat = clsGlobal.g_strChequeNoFormat.Substring(0, intIndex)
                    ' 8 is the length of "<CHEQNO>". For "<2><CHEQNO><3><2>" with suffix chosen,
                    ' strPostFormat is "<3><2>", the "<2>" at index 3 goes, and the field becomes
                    ' "<2><CHEQNO><3>".
                    strPostFormat = clsGlobal.g_strChequeNoFormat.Substring(intIndex + 8)

                    If radPrefixChqNo.Checked = True Then
                        intSTXIndex = strPreFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPreFormat = strPreFormat.Remove(intSTXIndex, 3)
                        End If
                    Else
                        intSTXIndex = strPostFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPostFormat = strPostFormat.Remove(intSTXIndex, 3)
                        End If
                    End If

                    ' The old field text is kept so the Replace below can find it in the final
                    ' format.
                    strTempFormat = clsGlobal.g_strChequeNoFormat
                    clsGlobal.g_strChequeNoFormat = ""
                    clsGlobal.g_strChequeNoFormat = strPreFormat + "<CHEQNO>" + strPostFormat

                    Me.txtChequeNoFormat.Text = clsGlobal.g_strChequeNoFormat
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strChequeNoFormat)
                End If
            ElseIf chkBSBEdit.Checked = True Then
                intIndex = clsGlobal.g_strBSBFormat.IndexOf("<BSB>")
                If intIndex > -1 Then
                    strPreFormat = clsGlobal.g_strBSBFormat.Substring(0, intIndex)
                    ' 5 is the length of "<BSB>".
                    strPostFormat = clsGlobal.g_strBSBFormat.Substring(intIndex + 5)
                    If radPrefixBSB.Checked = True Then
                        intSTXIndex = strPreFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPreFormat = strPreFormat.Remove(intSTXIndex, 3)
                        End If
                    Else
                        intSTXIndex = strPostFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPostFormat = strPostFormat.Remove(intSTXIndex, 3)
                        End If
                    End If

                    strTempFormat = clsGlobal.g_strBSBFormat
                    clsGlobal.g_strBSBFormat = ""
                    clsGlobal.g_strBSBFormat = strPreFormat + "<BSB>" + strPostFormat
                    Me.txtBSBFormat.Text = clsGlobal.g_strBSBFormat
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strBSBFormat)
                End If
            ElseIf chkAccNoEdit.Checked = True Then
                intIndex = clsGlobal.g_strAccNoFormat.IndexOf("<ACCNO>")
                If intIndex > -1 Then
                    strPreFormat = clsGlobal.g_strAccNoFormat.Substring(0, intIndex)
                    ' 7 is the length of "<ACCNO>".
                    strPostFormat = clsGlobal.g_strAccNoFormat.Substring(intIndex + 7)

                    If radPrefixAccNo.Checked = True Then
                        intSTXIndex = strPreFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPreFormat = strPreFormat.Remove(intSTXIndex, 3)
                        End If
                    Else
                        intSTXIndex = strPostFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPostFormat = strPostFormat.Remove(intSTXIndex, 3)
                        End If
                    End If

                    strTempFormat = clsGlobal.g_strAccNoFormat
                    clsGlobal.g_strAccNoFormat = ""
                    clsGlobal.g_strAccNoFormat = strPreFormat + "<ACCNO>" + strPostFormat

                    Me.txtAccountNoFormat.Text = clsGlobal.g_strAccNoFormat
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strAccNoFormat)
                End If
            ElseIf chkValueEdit.Checked = True Then
                intIndex = clsGlobal.g_strValueFormat.IndexOf("<VALUE>")
                If intIndex > -1 Then
                    strPreFormat = clsGlobal.g_strValueFormat.Substring(0, intIndex)
                    ' 7 is the length of "<VALUE>".
                    strPostFormat = clsGlobal.g_strValueFormat.Substring(intIndex + 7)

                    If radPrefixValue.Checked = True Then
                        intSTXIndex = strPreFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPreFormat = strPreFormat.Remove(intSTXIndex, 3)
                        End If
                    Else
                        intSTXIndex = strPostFormat.IndexOf("<2>")
                        If intSTXIndex > -1 Then
                            strPostFormat = strPostFormat.Remove(intSTXIndex, 3)
                        End If
                    End If

                    strTempFormat = clsGlobal.g_strValueFormat
                    clsGlobal.g_strValueFormat = ""
                    clsGlobal.g_strValueFormat = strPreFormat + "<VALUE>" + strPostFormat

                    Me.txtValueFormat.Text = clsGlobal.g_strValueFormat
                    clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strValueFormat)
                End If
            End If

            txtOutput.Text = clsGlobal.g_strFinalFormat
            Me.lblResult.Text = ""
        Catch expError As Exception
            ' Failures are logged and only the label is cleared; the formats keep whatever was
            ' assigned before the exception.
            Log.WriteException("RemoveSTX", expError)

            Me.lblResult.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' The four remove buttons differ only in the tag they pass to RemoveFormatTag.
    ''' </summary>
    Private Sub btnRemoveTAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveTAB.Click
        RemoveFormatTag("<9>")
    End Sub

    Private Sub btnRemoveCR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveCR.Click
        RemoveFormatTag("<13>")
    End Sub

    Private Sub btnRemoveCRLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveCRLF.Click
        ' The pair is searched for as one unit, so a lone "<13>" or "<10>" is not touched.
        RemoveFormatTag("<13><10>")
    End Sub

    Private Sub btnRemoveSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSpace.Click
        RemoveFormatTag("<32>")
    End Sub

    ''' <summary>
    ''' Removes one strTag as btnRemoveSTX_Click removes "&lt;2&gt;": in the final format beside
    ''' &lt;everything&gt; while the final prefix/suffix group is visible, otherwise beside the
    ''' token of the field being edited, on the side that its Prefix/Suffix option names.
    ''' </summary>
    Private Sub RemoveFormatTag(ByVal strTag As String)
        ' Holds the field's text from before the change, which is what Replace has to find in the
        ' final format.
        Dim strTempFormat As String = ""

        Try
            If grpFinalPreSuf.Visible = True Then
                ' Unlike btnRemoveSTX_Click, this assigns the result back even when <everything>
                ' is absent; the format is unchanged then. It also returns before lblResult is
                ' cleared.
                clsGlobal.g_strFinalFormat = RemoveTagBesideToken(clsGlobal.g_strFinalFormat, "<everything>", strTag, radPrefixFinal.Checked)
                Me.txtOutput.Text = clsGlobal.g_strFinalFormat
                Exit Sub
            End If

            If chkChequeNoEdit.Checked = True Then
                strTempFormat = clsGlobal.g_strChequeNoFormat
                clsGlobal.g_strChequeNoFormat = RemoveTagBesideToken(clsGlobal.g_strChequeNoFormat, "<CHEQNO>", strTag, radPrefixChqNo.Checked)
                Me.txtChequeNoFormat.Text = clsGlobal.g_strChequeNoFormat
                ' Works only while the field's old text still appears verbatim in the final
                ' format; otherwise only the field format changes.
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strChequeNoFormat)
            ElseIf chkBSBEdit.Checked = True Then
                strTempFormat = clsGlobal.g_strBSBFormat
                clsGlobal.g_strBSBFormat = RemoveTagBesideToken(clsGlobal.g_strBSBFormat, "<BSB>", strTag, radPrefixBSB.Checked)
                Me.txtBSBFormat.Text = clsGlobal.g_strBSBFormat
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strBSBFormat)
            ElseIf chkAccNoEdit.Checked = True Then
                strTempFormat = clsGlobal.g_strAccNoFormat
                clsGlobal.g_strAccNoFormat = RemoveTagBesideToken(clsGlobal.g_strAccNoFormat, "<ACCNO>", strTag, radPrefixAccNo.Checked)
                Me.txtAccountNoFormat.Text = clsGlobal.g_strAccNoFormat
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strAccNoFormat)
            ElseIf chkValueEdit.Checked = True Then
                strTempFormat = clsGlobal.g_strValueFormat
                clsGlobal.g_strValueFormat = RemoveTagBesideToken(clsGlobal.g_strValueFormat, "<VALUE>", strTag, radPrefixValue.Checked)
                Me.txtValueFormat.Text = clsGlobal.g_strValueFormat
                clsGlobal.g_strFinalFormat = clsGlobal.g_strFinalFormat.Replace(strTempFormat, clsGlobal.g_strValueFormat)
            End If

            txtOutput.Text = clsGlobal.g_strFinalFormat
            Me.lblResult.Text = ""
        Catch expError As Exception
            ' Logged under "RemoveTag" whichever tag was being removed.
            Log.WriteException("RemoveTag", expError)

            Me.lblResult.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first strTag before strToken (blnBefore) or after it. A "&lt;13&gt;" that
    ''' starts a "&lt;13&gt;&lt;10&gt;" is passed over, so removing a CR leaves CRLFs whole. The
    ''' format comes back unchanged when strToken is not in it.
    ''' </summary>
    Private Function RemoveTagBesideToken(ByVal strFormat As String, ByVal strToken As String, ByVal strTag As String, ByVal blnBefore As Boolean) As String
        ' Only the first occurrence of the token counts. Everything before it is one side, and
        ' everything after the token's end is the other.
        Dim intIndex As Integer = strFormat.IndexOf(strToken)
        Dim strSide As String
        Dim intTagIndex As Integer

        If intIndex = -1 Then Return strFormat

        If blnBefore Then
            ' For "<9><CHEQNO><13><10>" the token is at 3, so the before side is "<9>". The after
            ' side starts at 3 + 8 = 11 and is "<13><10>".
            strSide = strFormat.Substring(0, intIndex)
        Else
            strSide = strFormat.Substring(intIndex + strToken.Length)
        End If

        intTagIndex = strSide.IndexOf(strTag)
        ' AndAlso stops the test when no tag was found, so Substring is never called with -1. For
        ' a side "<13><10><13>", the "<13>" at 0 is followed by "<10>", so the search resumes at 4
        ' and finds 8. Nothing follows that one, so it is the one removed, leaving "<13><10>".
        While intTagIndex > -1 AndAlso strTag = "<13>" AndAlso strSide.Substring(intTagIndex + strTag.Length).StartsWith("<10>")
            intTagIndex = strSide.IndexOf(strTag, intTagIndex + strTag.Length)
        End While
        ' With no suitable tag, the side is unchanged and the format comes back as it went in.
        If intTagIndex > -1 Then
            strSide = strSide.Remove(intTagIndex, strTag.Length)
        End If

        If blnBefore Then
            ' strFormat.Substring(intIndex) keeps the token and everything after it, so only the
            ' before side changes.
            Return strSide + strFormat.Substring(intIndex)
        Else
            ' Keeps everything up to the token's end, so only the after side changes.
            Return strFormat.Substring(0, intIndex + strToken.Length) + strSide
        End If
    End Function

#End Region


End Class
