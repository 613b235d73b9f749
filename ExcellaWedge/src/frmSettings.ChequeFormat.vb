' Holds the part of the settings form that edits the cheque output format: a final format string
' of space-separated field groups (g_strFinalFormat), one format string per field, and per-field
' rules kept in the shared list g_arrFieldsFormat. The four edit check boxes pick one field at a
' time. Checking one loads that field's stored rules into the controls through ShowFieldFormats,
' and ValidateFormatSettingInput followed by SaveFormatToArrList copies the controls back into the
' list. Tag buttons add "<n>" character codes to the edited field's format and mirror the change
' into the final format by text replacement, while the up/down buttons swap field groups there.
' SaveFormatToFile writes the final format and the list as they stand, so edits reach the file
' only after SaveFormatToArrList has run.
Imports ExcellaWedge.modGeneral
Imports ExcellaWedge.clsGlobal

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

#Region " Save Format Changes "

    ''' <summary>
    ''' Rebuilds the format file in g_strPredefinedFormatPath from the in-memory state. The first
    ''' line is g_strFinalFormat, followed by one comma-separated line per entry of
    ''' g_arrFieldsFormat, in list order. Returns True on success; any exception is logged under
    ''' "SaveFormat" and turns the result to False.
    ''' </summary>
    Public Function SaveFormatToFile() As Boolean
        Dim booResult As Boolean = True
        Dim stwWriter As IO.StreamWriter = Nothing
        Dim objFormatFld As clsOutputField

        Try
            ' The existing file is deleted before writing starts, so if a later step throws, the
            ' old contents are already gone and the new file may hold only some of the lines.
            If IO.File.Exists(IO.Path.Combine(g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile)) Then
                IO.File.Delete(IO.Path.Combine(g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile))
            End If

            stwWriter = New IO.StreamWriter(IO.Path.Combine(g_strPredefinedFormatPath, Settings.ChequeOutputFormatFile))

            'Write Prefix, Suffix
            stwWriter.WriteLine(g_strFinalFormat)

            'Write individual Fields..
            For Each objFormatFld In g_arrFieldsFormat
                ' Each line holds 17 values in a fixed order: Name, MaxLength, IsFill, FillLength,
                ' FillChar, FillDirection, the four remove flags, IsReplace, OldChar, NewChar,
                ' IsSplit, SplitDelimeter, FormatsBetweenSplits and TruncateFrom. Whatever reads
                ' the file back depends on this order, so reordering shifts every later column.
                ' Booleans are written by ToString as "True" or "False".
                stwWriter.WriteLine( _
                        objFormatFld.Name & "," & _
                        objFormatFld.MaxLength.ToString & "," & _
                        objFormatFld.IsFill.ToString & "," & _
                        objFormatFld.FillLength.ToString & "," & _
                        objFormatFld.FillChar.ToString & "," & _
                        objFormatFld.FillDirection.ToString & "," & _
                        objFormatFld.IsRemoveDashes.ToString & "," & _
                        objFormatFld.IsRemoveSpaces.ToString & "," & _
                        objFormatFld.IsRemoveLeadingZeros.ToString & "," & _
                        objFormatFld.IsRemoveChars.ToString & "," & _
                        objFormatFld.IsReplace.ToString & "," & _
                        objFormatFld.OldChar.ToString & "," & _
                        objFormatFld.NewChar.ToString & "," & _
                        objFormatFld.IsSplit.ToString & "," & _
                        objFormatFld.SplitDelimeter.ToString & "," & _
                        objFormatFld.FormatsBetweenSplits & "," & _
                        objFormatFld.TruncateFrom.ToString _
                      )
            Next

            ' Close flushes the buffered lines, so the file is complete only once this returns.
            stwWriter.Close()
        Catch ex As Exception
            Log.WriteException("SaveFormat", ex)

            ' The writer is still Nothing when the delete or the opening of the file threw, so it
            ' is closed only when it was actually created.
            If Not stwWriter Is Nothing Then
                stwWriter.Close()
                stwWriter.Dispose()
            End If

            booResult = False
        End Try

        Return booResult
    End Function

    ''' <summary>
    ''' Copies the stored rules of each entry whose Name equals strFormatName into the
    ''' field-settings controls; with duplicate names, the last match wins. TruncateFrom is used
    ''' directly as the combo index, so it must be -1 or a valid item index, or WinForms raises
    ''' ArgumentOutOfRangeException. Returns False only for an empty list. If no name matches, it
    ''' still returns True and leaves the controls unchanged.
    ''' </summary>
    Private Function ShowFieldFormats(ByVal strFormatName As String) As Boolean
        Dim objFormatFld As clsOutputField
        Dim booResult As Boolean = True

        If g_arrFieldsFormat.Count > 0 Then
            For Each objFormatFld In g_arrFieldsFormat
                If objFormatFld.Name = strFormatName Then
                    'Max Length
                    If objFormatFld.MaxLength <> 999 Then
                        ' 999 is the value SaveFormatToArrList stores for a blank box, so it is
                        ' shown as blank again; a stored 8 shows "8", a stored 999 shows "".
                        txtMaxLength.Text = objFormatFld.MaxLength.ToString
                    Else
                        txtMaxLength.Text = ""
                    End If

                    'Remove Dashes
                    If objFormatFld.IsRemoveDashes Then
                        ' Each check box is set both ways so that no state from the previously
                        ' shown field carries over.
                        chkRemoveDash.Checked = True
                    Else
                        chkRemoveDash.Checked = False
                    End If

                    'Remove Spaces
                    If objFormatFld.IsRemoveSpaces Then
                        chkRemoveSpace.Checked = True
                    Else
                        chkRemoveSpace.Checked = False
                    End If

                    'Remove Leading Zeros
                    If objFormatFld.IsRemoveLeadingZeros Then
                        chkRemoveLeadingZero.Checked = True
                    Else
                        chkRemoveLeadingZero.Checked = False
                    End If

                    'Remove Chars
                    If objFormatFld.IsRemoveChars Then
                        chkRemoveChar.Checked = True
                    Else
                        chkRemoveChar.Checked = False
                    End If

                    'Fill
                    If objFormatFld.IsFill Then
                        chkFill.Checked = True
                        ' Fill length and fill character appear as numbers. FillChar is shown as
                        ' its character code (0–255), the same form ValidateFormatSettingInput and
                        ' SaveFormatToArrList read back from this box.
                        txtFillLength.Text = objFormatFld.FillLength.ToString
                        txtFillChar.Text = objFormatFld.FillChar.ToString

                        'Fill Direction
                        If objFormatFld.FillDirection = Direction.Left Then
                            radFillLeft.Checked = True
                        ElseIf objFormatFld.FillDirection = Direction.Right Then
                            radFillRight.Checked = True
                        ElseIf objFormatFld.FillDirection = Direction.Both Then
                            radFillBoth.Checked = True
                        Else
                            ' A stored direction that is none of Left, Right or Both leaves all
                            ' three radios cleared, so the user must pick one before
                            ' ValidateFormatSettingInput accepts the fill.
                            radFillLeft.Checked = False
                            radFillRight.Checked = False
                            radFillBoth.Checked = False
                        End If
                    Else
                        chkFill.Checked = False
                        txtFillLength.Text = ""
                        txtFillChar.Text = ""

                        ' With fill off, the direction radios are cleared as well, so none stays
                        ' selected from a previous field.
                        radFillLeft.Checked = False
                        radFillRight.Checked = False
                        radFillBoth.Checked = False
                    End If

                    'Replace
                    If objFormatFld.IsReplace Then
                        chkReplace.Checked = True
                        ' Old and new characters are likewise shown as character codes, matching
                        ' how they are validated and saved.
                        txtOldChar.Text = objFormatFld.OldChar.ToString
                        txtNewChar.Text = objFormatFld.NewChar.ToString
                    Else
                        chkReplace.Checked = False
                        txtOldChar.Text = ""
                        txtNewChar.Text = ""
                    End If

                    'Split And Formats Between Splits
                    If objFormatFld.IsSplit Then
                        chkSplit.Checked = True
                        txtSplitChar.Text = objFormatFld.SplitDelimeter.ToString
                        ' The stored text is shown verbatim, for example "<13> <10>", in the
                        ' space-separated "<n>" pattern that ValidateFormatSettingInput checks.
                        txtFormatsBetweenSplits.Text = objFormatFld.FormatsBetweenSplits
                    Else
                        chkSplit.Checked = False
                        txtSplitChar.Text = ""
                        txtFormatsBetweenSplits.Text = ""
                    End If

                    'Truncate Direction
                    cmbTruncateDir.SelectedIndex = (objFormatFld.TruncateFrom)
                End If
            Next
        Else
            ' An empty list returns False without touching any control.
            booResult = False
        End If

        Return booResult
    End Function

    ''' <summary>
    ''' Switches the form between two modes according to the selected predefined format. When it is
    ''' "0000", field selection and field settings are disabled and the final prefix/suffix group is
    ''' shown, so AddFormatTag adds to g_strFinalFormat itself. Any other item enables field editing
    ''' and hides that group, so tags go to the field being edited. SelectedItem must not be Nothing
    ''' here, since it is read without a check.
    ''' </summary>
    Private Sub InitializeFormWithPredefinedFormats()
        If cboPredefinedFormats.SelectedItem.ToString.Equals("0000") Then
            grpFieldSelection.Enabled = False
            grpFieldSettings.Enabled = False

            grpFinalPreSuf.Visible = True
        Else
            grpFieldSelection.Enabled = True
            grpFieldSettings.Enabled = True

            grpFinalPreSuf.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Resets every field-settings control to unchecked or blank, and sets the truncation combo to
    ''' index -1 (no selection). SaveFormatToArrList would store that -1 as TruncateFrom if the
    ''' controls were saved unchanged.
    ''' </summary>
    Private Sub ClearFieldFormats()
        'this will clear the field setting on switchting one field to the other
        'will revert back all the fields to default

        'Max Length
        txtMaxLength.Text = ""

        'Remove Dashes
        chkRemoveDash.Checked = False

        'Remove Spaces
        chkRemoveSpace.Checked = False

        'Remove Leading Zeros
        chkRemoveLeadingZero.Checked = False

        'Remove Chars
        chkRemoveChar.Checked = False

        'Fill
        chkFill.Checked = False
        txtFillLength.Text = ""
        txtFillChar.Text = ""

        'Fill Direction
        radFillLeft.Checked = False
        ' All three direction radios are cleared, so no fill direction is selected until the user
        ' chooses one.
        radFillBoth.Checked = False
        radFillRight.Checked = False

        'Replace
        chkReplace.Checked = False
        txtOldChar.Text = ""
        txtNewChar.Text = ""

        'Split And Formats Between Splits
        chkSplit.Checked = False
        txtSplitChar.Text = ""
        txtFormatsBetweenSplits.Text = ""

        'Truncate Direction
        cmbTruncateDir.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Treats txtDelimeter as a character code. The converted number must lie in 0–255 inclusive,
    ''' otherwise a warning box is shown and False is returned; for example, 13 passes and 300
    ''' fails.
    ''' </summary>
    Private Function ValidateDelimeterInput() As Boolean
        Dim booResult As Boolean = True

        If (clsGeneral.ConvertToInteger(txtDelimeter.Text.Trim) < 0) Or (clsGeneral.ConvertToInteger(txtDelimeter.Text.Trim) > 255) Then
            booResult = False
        End If

        If Not booResult Then
            MsgBox("Delimeters must be >= 0 AND < 256. Please refer to ASCII Tables", vbExclamation, "Invalid Input")
        End If

        Return booResult
    End Function

    ''' <summary>
    ''' The tag is built from the converted number, not from the raw text. Typing 13 therefore adds
    ''' "&lt;13&gt;", the same tag btnAddCR adds.
    ''' </summary>
    Private Sub btnAddDelimeter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddDelimeter.Click
        If ValidateDelimeterInput() Then
            AddFormatTag("<" & clsGeneral.ConvertToInteger(txtDelimeter.Text.Trim) & ">")
        End If
    End Sub

    Private Sub btnRemoveDelimeter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveDelimeter.Click
        If ValidateDelimeterInput() Then
            ' Builds the same "<n>" text as btnAddDelimeter_Click, so for the same number it
            ' passes exactly the tag that button added.
            RemoveFormatTag("<" & clsGeneral.ConvertToInteger(txtDelimeter.Text.Trim) & ">")
        End If
    End Sub

    Private Sub btnAscii_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAscii.Click
        ' Codes 0–127 and 128–255 open in separate windows, so together the two buttons cover the
        ' full 0–255 range that every code box on this form accepts.
        ShowAsciiTable(0, 127)
    End Sub

    Private Sub btnExtendedAscii_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExtendedAscii.Click
        ShowAsciiTable(128, 255)
    End Sub

    ''' <summary>
    ''' Lists the codes intFrom to intTo, each with the character the program types for it
    ''' (Chr(n)), in a plain window that stays open beside the settings. Codes with no visible
    ''' character show their name.
    ''' </summary>
    Private Sub ShowAsciiTable(ByVal intFrom As Integer, ByVal intTo As Integer)
        ' The names cover codes 0 to 32 in order, so strNames(intCode) gives the name for any code
        ' below 33; for example, 9 gives "TAB" and 32 gives "SPACE".
        Dim strNames() As String = {"NUL", "SOH", "STX", "ETX", "EOT", "ENQ", "ACK", "BEL", "BS", "TAB", "LF", "VT", "FF", "CR", "SO", "SI", _
                                    "DLE", "DC1", "DC2", "DC3", "DC4", "NAK", "SYN", "ETB", "CAN", "EM", "SUB", "ESC", "FS", "GS", "RS", "US", "SPACE"}
        Dim sbTable As New System.Text.StringBuilder
        Dim strChar As String
        Dim frmTable As New Form
        Dim txtTable As New TextBox

        For intCode As Integer = intFrom To intTo
            If intCode < strNames.Length Then
                strChar = strNames(intCode)
            ElseIf intCode = 127 Then
                ' 127 has no visible character and lies past the end of the array, so it is named
                ' separately.
                strChar = "DEL"
            Else
                ' All other codes go through Chr, which for 128–255 returns the character from the
                ' system's ANSI code page, so the extended window can differ between machines.
                strChar = Chr(intCode)
            End If
            ' Each row is the code padded to six columns, followed by the character, for example
            ' "65    A". The monospaced font set below keeps the columns aligned.
            sbTable.AppendLine(intCode.ToString.PadRight(6) & strChar)
        Next

        ' A read-only multiline text box lets the user scroll through the list and copy from it,
        ' and TabStop off keeps the Tab key from moving focus to it.
        txtTable.Multiline = True
        txtTable.ReadOnly = True
        txtTable.TabStop = False
        txtTable.ScrollBars = ScrollBars.Vertical
        txtTable.Dock = DockStyle.Fill
        txtTable.Font = New Font(FontFamily.GenericMonospace, 10)
        txtTable.Text = sbTable.ToString
        frmTable.Controls.Add(txtTable)
        frmTable.Text = "ASCII Table " & intFrom & " - " & intTo
        frmTable.Size = New Size(220, 480)
        ' Show(Me) opens the window modeless and owned by the settings form, so it stays above
        ' that form while the user keeps working there.
        frmTable.Show(Me)
    End Sub

    ''' <summary>
    ''' Checks the field-settings controls before SaveFormatToArrList copies them. Only the options
    ''' whose check box is on (fill, replace, split) are examined, matching which values
    ''' SaveFormatToArrList reads. All problems are collected into a single message box rather than
    ''' stopping at the first, and False is returned if any was found.
    ''' </summary>
    Private Function ValidateFormatSettingInput() As Boolean
        Dim booResult As Boolean = True
        Dim sWarning As New System.Text.StringBuilder

        'Max Length (0 OR Blank is Allowed) Else MUST be > 0
        If txtMaxLength.Text.Length > 0 Then
            ' A non-empty box must convert to 1 or more, while a blank box passes and is saved as
            ' 999. Emptiness is tested on the untrimmed text, so a box holding only spaces is
            ' checked as a number.
            If (clsGeneral.ConvertToInteger(txtMaxLength.Text.Trim) < 1) Then
                sWarning.AppendLine("Max Length must be > 0 OR blank")
                booResult = False
            End If
        End If

        'Fill
        If chkFill.Checked Then
            'Fill Length
            If clsGeneral.ConvertToInteger(txtFillLength.Text.Trim) < 1 Then
                sWarning.AppendLine("Fill Length must be > 0")
                booResult = False
            End If

            'Fill Char
            If (clsGeneral.ConvertToInteger(txtFillChar.Text.Trim) < 0) Or (clsGeneral.ConvertToInteger(txtFillChar.Text.Trim) > 255) Then
                sWarning.AppendLine("Fill Char must be >= 0 AND < 256. Please refer to ASCII Tables")
                booResult = False
            End If

            ' One of the three direction radios must be chosen, because SaveFormatToArrList leaves
            ' FillDirection unchanged when none is checked.
            If Not radFillLeft.Checked And Not radFillBoth.Checked And Not radFillRight.Checked Then
                sWarning.AppendLine("Please select Fill Direction")
                booResult = False
            End If
        End If

        'Replace
        If chkReplace.Checked Then
            ' Old and new character codes must each be 0–255, which also keeps them inside the
            ' Short they are stored in.
            If (clsGeneral.ConvertToInteger(txtOldChar.Text.Trim) < 0) Or (clsGeneral.ConvertToInteger(txtOldChar.Text.Trim) > 255) Then
                sWarning.AppendLine("Old Char must be >= 0 AND < 256. Please refer to ASCII Tables")
                booResult = False
            End If

            If (clsGeneral.ConvertToInteger(txtNewChar.Text.Trim) < 0) Or (clsGeneral.ConvertToInteger(txtNewChar.Text.Trim) > 255) Then
                sWarning.AppendLine("New Char must be >= 0 AND < 256. Please refer to ASCII Tables")
                booResult = False
            End If
        End If

        'Split And Formats Between Splits
        If chkSplit.Checked Then
            If (clsGeneral.ConvertToInteger(txtSplitChar.Text.Trim) < 0) Or (clsGeneral.ConvertToInteger(txtSplitChar.Text.Trim) > 255) Then
                sWarning.AppendLine("Split Char must be >= 0 AND < 256. Please refer to ASCII Tables")
                booResult = False
            End If

            Dim strFmts() As String = Nothing
            ' The text is split on single spaces, so each token must look like "<n>" with n in
            ' 0–255. "<13> <10>" passes, while "13", or a double space (which yields an empty
            ' token without "<"), fails the pattern check.
            strFmts = txtFormatsBetweenSplits.Text.Split(CChar(" "))

            If Not strFmts Is Nothing Then
                For Each strTmp As String In strFmts
                    If strTmp.Contains("<") And strTmp.Contains(">") Then
                        ' TrimEnd and then TrimStart remove every trailing ">" and leading "<", so
                        ' "<13>" becomes "13" before conversion.
                        strTmp = strTmp.TrimEnd(CChar(">"))
                        strTmp = strTmp.TrimStart(CChar("<"))
                        If (clsGeneral.ConvertToInteger(strTmp) < 0) Or (clsGeneral.ConvertToInteger(strTmp) > 255) Then
                            sWarning.AppendLine("Formats must be >= 0 AND < 256. Please refer to ASCII Tables")
                            booResult = False
                            ' Exit For stops at the first bad token, so this warning appears once
                            ' however many tokens fail.
                            Exit For
                        End If
                    Else
                        sWarning.AppendLine("Formats must follow pattern: <Format1> <Format2> ...Please refer to ASCII Tables")
                        booResult = False
                        Exit For
                    End If
                Next
            Else
                sWarning.AppendLine("Formats must follow pattern: <Format1> <Format2> ...Must be >= 0 AND < 256. Please refer to ASCII Tables")
                booResult = False
            End If
        End If

        If Not booResult Then
            ' All collected warnings are shown together, one per line.
            MsgBox(sWarning.ToString, vbExclamation, "Invalid Input")
        End If

        Return booResult
    End Function

    ''' <summary>
    ''' Copies the field-settings controls into the g_arrFieldsFormat entry of the field being
    ''' edited. The field is chosen by the first checked edit box in the order cheque number, BSB,
    ''' account number, value, and the CheckedChanged handlers keep at most one of them checked. If
    ''' no edit box is checked, nothing changes. Returns False for an empty list and True otherwise,
    ''' even when no entry carries the expected name.
    ''' </summary>
    Private Function SaveFormatToArrList() As Boolean
        Dim objFormatFld As clsOutputField
        Dim booResult As Boolean = True

        If g_arrFieldsFormat.Count = 0 Then
            booResult = False
        End If

        If chkChequeNoEdit.Checked Then
            For intCount As Integer = 0 To g_arrFieldsFormat.Count - 1
                objFormatFld = CType(g_arrFieldsFormat(intCount), clsOutputField)
                ' Only entries whose Name is exactly "<CHEQNO>" are updated, and every entry with
                ' that name receives the same settings.
                If objFormatFld.Name.Equals("<CHEQNO>") Then
                    'Max Length
                    If txtMaxLength.Text.Length = 0 Then
                        ' A blank max length is stored as 999, which ShowFieldFormats turns back
                        ' into a blank box.
                        objFormatFld.MaxLength = 999
                    Else
                        objFormatFld.MaxLength = clsGeneral.ConvertToInteger(txtMaxLength.Text.Trim)
                    End If

                    'Remove Dashes
                    If chkRemoveDash.Checked Then
                        objFormatFld.IsRemoveDashes = True
                    Else
                        objFormatFld.IsRemoveDashes = False
                    End If

                    'Remove Spaces
                    If chkRemoveSpace.Checked Then
                        objFormatFld.IsRemoveSpaces = True
                    Else
                        objFormatFld.IsRemoveSpaces = False
                    End If

                    'Remove Leading Zeros
                    If chkRemoveLeadingZero.Checked Then
                        objFormatFld.IsRemoveLeadingZeros = True
                    Else
                        objFormatFld.IsRemoveLeadingZeros = False
                    End If

                    'Remove Chars
                    If chkRemoveChar.Checked Then
                        objFormatFld.IsRemoveChars = True
                    Else
                        objFormatFld.IsRemoveChars = False
                    End If

                    'Fill
                    If chkFill.Checked Then
                        objFormatFld.IsFill = True
                        objFormatFld.FillLength = clsGeneral.ConvertToInteger(txtFillLength.Text.Trim)
                        ' CType to Short throws OverflowException for numbers outside the Short
                        ' range. A prior pass of ValidateFormatSettingInput keeps these codes
                        ' within 0–255.
                        objFormatFld.FillChar = CType(clsGeneral.ConvertToInteger(txtFillChar.Text.Trim), Short)

                        'Fill Direction
                        If radFillLeft.Checked Then
                            ' If no radio is checked, FillDirection keeps whatever value it had
                            ' before.
                            objFormatFld.FillDirection = Direction.Left
                        ElseIf radFillRight.Checked Then
                            objFormatFld.FillDirection = Direction.Right
                        ElseIf radFillBoth.Checked Then
                            objFormatFld.FillDirection = Direction.Both
                        End If
                    Else
                        objFormatFld.IsFill = False
                        ' With fill off, fixed defaults are stored (length 0, character code 32,
                        ' direction 0), so the saved values do not depend on what was typed in the
                        ' disabled boxes.
                        objFormatFld.FillLength = 0
                        objFormatFld.FillChar = CType(32, Short)
                        objFormatFld.FillDirection = 0
                    End If

                    'Replace
                    If chkReplace.Checked Then
                        objFormatFld.IsReplace = True
                        objFormatFld.OldChar = CType(clsGeneral.ConvertToInteger(txtOldChar.Text.Trim), Short)
                        objFormatFld.NewChar = CType(clsGeneral.ConvertToInteger(txtNewChar.Text.Trim), Short)
                    Else
                        objFormatFld.IsReplace = False
                        ' With replace off, both codes reset to 32, whatever the boxes held.
                        objFormatFld.OldChar = CType(32, Short)
                        objFormatFld.NewChar = CType(32, Short)
                    End If

                    'Split And Formats Between Split
                    If chkSplit.Checked Then
                        objFormatFld.IsSplit = True
                        objFormatFld.SplitDelimeter = CType(clsGeneral.ConvertToInteger(txtSplitChar.Text.Trim), Short)
                        objFormatFld.FormatsBetweenSplits = txtFormatsBetweenSplits.Text
                    Else
                        objFormatFld.IsSplit = False
                        ' With split off, the delimiter and formats reset to 45 and "<9>", so
                        ' those file columns always hold a value.
                        objFormatFld.SplitDelimeter = CType(45, Short)
                        objFormatFld.FormatsBetweenSplits = "<9>"
                    End If

                    ' SelectedIndex is stored as is, including -1 when no truncation direction is
                    ' selected; ShowFieldFormats later feeds it back as an index.
                    objFormatFld.TruncateFrom = cmbTruncateDir.SelectedIndex
                    g_arrFieldsFormat(intCount) = objFormatFld
                End If
            Next
        ElseIf chkBSBEdit.Checked Then
            ' The BSB, account-number and value branches repeat the cheque-number branch step for
            ' step for "<BSB>", "<ACCNO>" and "<VALUE>". A change to how one field is saved must
            ' therefore be made in all four.
            For intCount As Integer = 0 To g_arrFieldsFormat.Count - 1
                objFormatFld = CType(g_arrFieldsFormat(intCount), clsOutputField)
                If objFormatFld.Name.Equals("<BSB>") Then
                    'Max Length
                    If txtMaxLength.Text.Length = 0 Then
                        objFormatFld.MaxLength = 999
                    Else
                        objFormatFld.MaxLength = clsGeneral.ConvertToInteger(txtMaxLength.Text.Trim)
                    End If

                    'Remove Dashes
                    If chkRemoveDash.Checked Then
                        objFormatFld.IsRemoveDashes = True
                    Else
                        objFormatFld.IsRemoveDashes = False
                    End If

                    'Remove Spaces
                    If chkRemoveSpace.Checked Then
                        objFormatFld.IsRemoveSpaces = True
                    Else
                        objFormatFld.IsRemoveSpaces = False
                    End If

                    'Remove Leading Zeros
                    If chkRemoveLeadingZero.Checked Then
                        objFormatFld.IsRemoveLeadingZeros = True
                    Else
                        objFormatFld.IsRemoveLeadingZeros = False
                    End If

                    'Remove Chars
                    If chkRemoveChar.Checked Then
                        objFormatFld.IsRemoveChars = True
                    Else
                        objFormatFld.IsRemoveChars = False
                    End If

                    'Fill
                    If chkFill.Checked Then
                        objFormatFld.IsFill = True
                        objFormatFld.FillLength = clsGeneral.ConvertToInteger(txtFillLength.Text.Trim)
                        objFormatFld.FillChar = CType(clsGeneral.ConvertToInteger(txtFillChar.Text.Trim), Short)

                        'Fill Direction
                        If radFillLeft.Checked Then
                            objFormatFld.FillDirection = Direction.Left
                        ElseIf radFillRight.Checked Then
                            objFormatFld.FillDirection = Direction.Right
                        ElseIf radFillBoth.Checked Then
                            objFormatFld.FillDirection = Direction.Both
                        End If
                    Else
                        objFormatFld.IsFill = False
                        objFormatFld.FillLength = 0
                        objFormatFld.FillChar = CType(32, Short)
                        objFormatFld.FillDirection = 0
                    End If

                    'Replace
                    If chkReplace.Checked Then
                        objFormatFld.IsReplace = True
                        objFormatFld.OldChar = CType(clsGeneral.ConvertToInteger(txtOldChar.Text.Trim), Short)
                        objFormatFld.NewChar = CType(clsGeneral.ConvertToInteger(txtNewChar.Text.Trim), Short)
                    Else
                        objFormatFld.IsReplace = False
                        objFormatFld.OldChar = CType(32, Short)
                        objFormatFld.NewChar = CType(32, Short)
                    End If

                    'Split And Formats Between Split
                    If chkSplit.Checked Then
                        objFormatFld.IsSplit = True
                        objFormatFld.SplitDelimeter = CType(clsGeneral.ConvertToInteger(txtSplitChar.Text.Trim), Short)
                        objFormatFld.FormatsBetweenSplits = txtFormatsBetweenSplits.Text
                    Else
                        objFormatFld.IsSplit = False
                        objFormatFld.SplitDelimeter = CType(45, Short)
                        objFormatFld.FormatsBetweenSplits = "<9>"
                    End If

                    objFormatFld.TruncateFrom = cmbTruncateDir.SelectedIndex
                    g_arrFieldsFormat(intCount) = objFormatFld
                End If
            Next
        ElseIf chkAccNoEdit.Checked Then
            For intCount As Integer = 0 To g_arrFieldsFormat.Count - 1
                objFormatFld = CType(g_arrFieldsFormat(intCount), clsOutputField)
                If objFormatFld.Name.Equals("<ACCNO>") Then
                    'Max Length
                    If txtMaxLength.Text.Length = 0 Then
                        objFormatFld.MaxLength = 999
                    Else
                        objFormatFld.MaxLength = clsGeneral.ConvertToInteger(txtMaxLength.Text.Trim)
                    End If

                    'Remove Dashes
                    If chkRemoveDash.Checked Then
                        objFormatFld.IsRemoveDashes = True
                    Else
                        objFormatFld.IsRemoveDashes = False
                    End If

                    'Remove Spaces
                    If chkRemoveSpace.Checked Then
                        objFormatFld.IsRemoveSpaces = True
                    Else
                        objFormatFld.IsRemoveSpaces = False
                    End If

                    'Remove Leading Zeros
                    If chkRemoveLeadingZero.Checked Then
                        objFormatFld.IsRemoveLeadingZeros = True
                    Else
                        objFormatFld.IsRemoveLeadingZeros = False
                    End If

                    'Remove Chars
                    If chkRemoveChar.Checked Then
                        objFormatFld.IsRemoveChars = True
                    Else
                        objFormatFld.IsRemoveChars = False
                    End If

                    'Fill
                    If chkFill.Checked Then
                        objFormatFld.IsFill = True
                        objFormatFld.FillLength = clsGeneral.ConvertToInteger(txtFillLength.Text.Trim)
                        objFormatFld.FillChar = CType(clsGeneral.ConvertToInteger(txtFillChar.Text.Trim), Short)

                        'Fill Direction
                        If radFillLeft.Checked Then
                            objFormatFld.FillDirection = Direction.Left
                        ElseIf radFillRight.Checked Then
                            objFormatFld.FillDirection = Direction.Right
                        ElseIf radFillBoth.Checked Then
                            objFormatFld.FillDirection = Direction.Both
                        End If
                    Else
                        objFormatFld.IsFill = False
                        objFormatFld.FillLength = 0
                        objFormatFld.FillChar = CType(32, Short)
                        objFormatFld.FillDirection = 0
                    End If

                    'Replace
                    If chkReplace.Checked Then
                        objFormatFld.IsReplace = True
                        objFormatFld.OldChar = CType(clsGeneral.ConvertToInteger(txtOldChar.Text.Trim), Short)
                        objFormatFld.NewChar = CType(clsGeneral.ConvertToInteger(txtNewChar.Text.Trim), Short)
                    Else
                        objFormatFld.IsReplace = False
                        objFormatFld.OldChar = CType(32, Short)
                        objFormatFld.NewChar = CType(32, Short)
                    End If

                    'Split And Formats Between Splits
                    If chkSplit.Checked Then
                        objFormatFld.IsSplit = True
                        objFormatFld.SplitDelimeter = CType(clsGeneral.ConvertToInteger(txtSplitChar.Text.Trim), Short)
                        objFormatFld.FormatsBetweenSplits = txtFormatsBetweenSplits.Text
                    Else
                        objFormatFld.IsSplit = False
                        objFormatFld.SplitDelimeter = CType(45, Short)
                        objFormatFld.FormatsBetweenSplits = "<9>"
                    End If

                    objFormatFld.TruncateFrom = cmbTruncateDir.SelectedIndex
                    g_arrFieldsFormat(intCount) = objFormatFld
                End If
            Next
        ElseIf chkValueEdit.Checked Then
            For intCount As Integer = 0 To g_arrFieldsFormat.Count - 1
                objFormatFld = CType(g_arrFieldsFormat(intCount), clsOutputField)
                If objFormatFld.Name.Equals("<VALUE>") Then
                    'Max Length
                    If txtMaxLength.Text.Length = 0 Then
                        objFormatFld.MaxLength = 999
                    Else
                        objFormatFld.MaxLength = clsGeneral.ConvertToInteger(txtMaxLength.Text.Trim)
                    End If

                    'Remove Dashes
                    If chkRemoveDash.Checked Then
                        objFormatFld.IsRemoveDashes = True
                    Else
                        objFormatFld.IsRemoveDashes = False
                    End If

                    'Remove Spaces
                    If chkRemoveSpace.Checked Then
                        objFormatFld.IsRemoveSpaces = True
                    Else
                        objFormatFld.IsRemoveSpaces = False
                    End If

                    'Remove Leading Zeros
                    If chkRemoveLeadingZero.Checked Then
                        objFormatFld.IsRemoveLeadingZeros = True
                    Else
                        objFormatFld.IsRemoveLeadingZeros = False
                    End If

                    'Remove Chars
                    If chkRemoveChar.Checked Then
                        objFormatFld.IsRemoveChars = True
                    Else
                        objFormatFld.IsRemoveChars = False
                    End If

                    'Fill
                    If chkFill.Checked Then
                        objFormatFld.IsFill = True
                        objFormatFld.FillLength = clsGeneral.ConvertToInteger(txtFillLength.Text.Trim)
                        objFormatFld.FillChar = CType(clsGeneral.ConvertToInteger(txtFillChar.Text.Trim), Short)

                        'Fill Direction
                        If radFillLeft.Checked Then
                            objFormatFld.FillDirection = Direction.Left
                        ElseIf radFillRight.Checked Then
                            objFormatFld.FillDirection = Direction.Right
                        ElseIf radFillBoth.Checked Then
                            objFormatFld.FillDirection = Direction.Both
                        End If
                    Else
                        objFormatFld.IsFill = False
                        objFormatFld.FillLength = 0
                        objFormatFld.FillChar = CType(32, Short)
                        objFormatFld.FillDirection = 0
                    End If

                    'Replace
                    If chkReplace.Checked Then
                        objFormatFld.IsReplace = True
                        objFormatFld.OldChar = CType(clsGeneral.ConvertToInteger(txtOldChar.Text.Trim), Short)
                        objFormatFld.NewChar = CType(clsGeneral.ConvertToInteger(txtNewChar.Text.Trim), Short)
                    Else
                        objFormatFld.IsReplace = False
                        objFormatFld.OldChar = CType(32, Short)
                        objFormatFld.NewChar = CType(32, Short)
                    End If

                    'Split And Formats Between Split
                    If chkSplit.Checked Then
                        objFormatFld.IsSplit = True
                        objFormatFld.SplitDelimeter = CType(clsGeneral.ConvertToInteger(txtSplitChar.Text.Trim), Short)
                        objFormatFld.FormatsBetweenSplits = txtFormatsBetweenSplits.Text
                    Else
                        objFormatFld.IsSplit = False
                        objFormatFld.SplitDelimeter = CType(45, Short)
                        objFormatFld.FormatsBetweenSplits = "<9>"
                    End If

                    objFormatFld.TruncateFrom = cmbTruncateDir.SelectedIndex
                    g_arrFieldsFormat(intCount) = objFormatFld
                End If
            Next
        End If

        Return booResult
    End Function

    Private Sub ClearFormatValues()
        ' Empties the stored format string of each field whose check box (chkCheqNo, chkBSB,
        ' chkAccNo, chkValue) is unchecked. Formats of checked fields and g_strFinalFormat are
        ' left as they are.
        If Not chkCheqNo.Checked Then g_strChequeNoFormat = ""
        If Not chkBSB.Checked Then g_strBSBFormat = ""
        If Not chkAccNo.Checked Then g_strAccNoFormat = ""
        If Not chkValue.Checked Then g_strValueFormat = ""
    End Sub

#End Region

#Region " Edit Format "

    ''' <summary>
    ''' Makes the cheque number the only field being edited. Setting another edit box to False
    ''' raises its CheckedChanged only if it was checked; that handler then runs its Else branch,
    ''' disabling grpFieldSettings, resetting its title and calling ClearFieldFormats. That is why
    ''' the title, enabling and ShowFieldFormats come after the unchecking: done earlier, they would
    ''' be undone.
    ''' </summary>
    Private Sub chkChequeNoEdit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkChequeNoEdit.CheckedChanged
        If chkChequeNoEdit.Checked Then
            chkBSBEdit.Checked = False
            chkAccNoEdit.Checked = False
            chkValueEdit.Checked = False

            grpFieldSettings.Text = "Field CheckNo Formats"

            If Not cboPredefinedFormats.SelectedItem Is Nothing Then
                ' In "0000" mode nothing is enabled here, so grpFieldSettings stays as it was.
                ' With no selection or any other item, the cheque-number controls are enabled.
                If cboPredefinedFormats.SelectedItem.ToString.Equals("0000") Then
                Else
                    txtChequeNoFormat.Enabled = True
                    txtBSBFormat.Enabled = False
                    txtAccountNoFormat.Enabled = False
                    txtValueFormat.Enabled = False

                    btnUpChqNo.Enabled = True
                    btnDownChqNo.Enabled = True
                    grpCheqNoPreSuf.Enabled = True
                    grpFieldSettings.Enabled = True
                End If
            Else
                txtChequeNoFormat.Enabled = True
                txtBSBFormat.Enabled = False
                txtAccountNoFormat.Enabled = False
                txtValueFormat.Enabled = False

                btnUpChqNo.Enabled = True
                btnDownChqNo.Enabled = True
                grpCheqNoPreSuf.Enabled = True
                grpFieldSettings.Enabled = True
            End If


            ' ShowFieldFormats runs in both modes, so the controls always display the field's
            ' stored rules.
            ShowFieldFormats("<CHEQNO>")
        Else
            txtChequeNoFormat.Enabled = False

            btnUpChqNo.Enabled = False
            btnDownChqNo.Enabled = False
            grpCheqNoPreSuf.Enabled = False
            grpFieldSettings.Enabled = False
            grpFieldSettings.Text = "Field Formats"

            ' Unchecking clears the controls so that the next field does not show these values;
            ' the stored rules in g_arrFieldsFormat are untouched.
            ClearFieldFormats()
        End If

        ' The result label is emptied on every change, so it never describes an earlier state.
        lblResult.Text = ""
    End Sub

    ''' <summary>
    ''' Follows the same scheme as chkChequeNoEdit_CheckedChanged for "&lt;BSB&gt;". The mode test
    ''' is one OrElse condition, so SelectedItem is not read when it is Nothing.
    ''' </summary>
    Private Sub chkBSBEdit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBSBEdit.CheckedChanged
        If chkBSBEdit.Checked Then
            chkChequeNoEdit.Checked = False
            chkAccNoEdit.Checked = False
            chkValueEdit.Checked = False

            grpFieldSettings.Text = "Field BSB Formats"

            If cboPredefinedFormats.SelectedItem Is Nothing OrElse Not cboPredefinedFormats.SelectedItem.ToString.Equals("0000") Then
                txtChequeNoFormat.Enabled = False
                txtBSBFormat.Enabled = True
                txtAccountNoFormat.Enabled = False
                txtValueFormat.Enabled = False

                btnUpBSB.Enabled = True
                btnDownBSB.Enabled = True
                grpBSBPreSuf.Enabled = True
                grpFieldSettings.Enabled = True
            End If

            ShowFieldFormats("<BSB>")
        Else
            txtBSBFormat.Enabled = False

            btnUpBSB.Enabled = False
            btnDownBSB.Enabled = False
            grpBSBPreSuf.Enabled = False
            grpFieldSettings.Enabled = False
            grpFieldSettings.Text = "Field Formats"

            ClearFieldFormats()
        End If

        lblResult.Text = ""
    End Sub

    ''' <summary>
    ''' Follows the same scheme for the account number ("&lt;ACCNO&gt;"), with its own up/down
    ''' buttons and prefix/suffix group.
    ''' </summary>
    Private Sub chkAccNoEdit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAccNoEdit.CheckedChanged
        If chkAccNoEdit.Checked Then
            chkChequeNoEdit.Checked = False
            chkBSBEdit.Checked = False
            chkValueEdit.Checked = False

            grpFieldSettings.Text = "Field AccNo Formats"

            If cboPredefinedFormats.SelectedItem Is Nothing OrElse Not cboPredefinedFormats.SelectedItem.ToString.Equals("0000") Then
                txtChequeNoFormat.Enabled = False
                txtBSBFormat.Enabled = False
                txtAccountNoFormat.Enabled = True
                txtValueFormat.Enabled = False

                btnUpAccNo.Enabled = True
                btnDownAccNo.Enabled = True
                grpAccNoPreSuf.Enabled = True
                grpFieldSettings.Enabled = True
            End If

            ShowFieldFormats("<ACCNO>")
        Else
            txtAccountNoFormat.Enabled = False

            btnUpAccNo.Enabled = False
            btnDownAccNo.Enabled = False
            grpAccNoPreSuf.Enabled = False
            grpFieldSettings.Enabled = False
            grpFieldSettings.Text = "Field Formats"

            ClearFieldFormats()
        End If

        lblResult.Text = ""
    End Sub

    ''' <summary>
    ''' Follows the same scheme for the value field ("&lt;VALUE&gt;"), with its own up/down buttons
    ''' and prefix/suffix group.
    ''' </summary>
    Private Sub chkValueEdit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkValueEdit.CheckedChanged
        If chkValueEdit.Checked Then
            chkChequeNoEdit.Checked = False
            chkBSBEdit.Checked = False
            chkAccNoEdit.Checked = False

            grpFieldSettings.Text = "Field Value Formats"

            If cboPredefinedFormats.SelectedItem Is Nothing OrElse Not cboPredefinedFormats.SelectedItem.ToString.Equals("0000") Then
                txtChequeNoFormat.Enabled = False
                txtBSBFormat.Enabled = False
                txtAccountNoFormat.Enabled = False
                txtValueFormat.Enabled = True

                btnUpValue.Enabled = True
                btnDownValue.Enabled = True
                grpValuePreSuf.Enabled = True
                grpFieldSettings.Enabled = True
            End If

            ShowFieldFormats("<VALUE>")
        Else
            txtValueFormat.Enabled = False

            btnUpValue.Enabled = False
            btnDownValue.Enabled = False
            grpValuePreSuf.Enabled = False
            grpFieldSettings.Enabled = False
            grpFieldSettings.Text = "Field Formats"

            ClearFieldFormats()
        End If

        lblResult.Text = ""
    End Sub

    ''' <summary>
    ''' Has the same effect as AddFormatTag("&lt;9&gt;"). In "0000" mode, where the final group is
    ''' visible, the tag goes onto g_strFinalFormat. Otherwise it goes onto the edited field's
    ''' format, as a prefix or suffix according to that field's radio button.
    ''' </summary>
    Private Sub btnAddTAB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTAB.Click
        Dim strTmp As String = ""

        If grpFinalPreSuf.Visible Then
            If radPrefixFinal.Checked Then
                g_strFinalFormat = "<9>" + g_strFinalFormat
            Else
                g_strFinalFormat = g_strFinalFormat + "<9>"
            End If

            txtOutput.Text = g_strFinalFormat
            lblResult.Text = ""
        Else
            If chkChequeNoEdit.Checked Then
                strTmp = g_strChequeNoFormat

                If radPrefixChqNo.Checked Then
                    g_strChequeNoFormat = "<9>" + g_strChequeNoFormat
                Else
                    g_strChequeNoFormat = g_strChequeNoFormat + "<9>"
                End If

                ' The field's old text is replaced by its new text inside g_strFinalFormat. For
                ' example, a field format "<A>" with suffix chosen becomes "<A><9>", and the final
                ' format "<A> <B>" becomes "<A><9> <B>".
                g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strChequeNoFormat)
                txtChequeNoFormat.Text = g_strChequeNoFormat
            ElseIf chkBSBEdit.Checked Then
                strTmp = g_strBSBFormat

                If radPrefixBSB.Checked Then
                    g_strBSBFormat = "<9>" + g_strBSBFormat
                Else
                    g_strBSBFormat = g_strBSBFormat + "<9>"
                End If

                txtBSBFormat.Text = g_strBSBFormat
                g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strBSBFormat)
            ElseIf chkAccNoEdit.Checked Then
                strTmp = g_strAccNoFormat

                If radPrefixAccNo.Checked Then
                    g_strAccNoFormat = "<9>" + g_strAccNoFormat
                Else
                    g_strAccNoFormat = g_strAccNoFormat + "<9>"
                End If

                txtAccountNoFormat.Text = g_strAccNoFormat
                g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strAccNoFormat)
            ElseIf chkValueEdit.Checked Then
                strTmp = g_strValueFormat

                If radPrefixValue.Checked Then
                    g_strValueFormat = "<9>" + g_strValueFormat
                Else
                    g_strValueFormat = g_strValueFormat + "<9>"
                End If

                txtValueFormat.Text = g_strValueFormat
                g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strValueFormat)
            End If

            txtOutput.Text = g_strFinalFormat
            lblResult.Text = ""
        End If
    End Sub

    Private Sub btnAddCR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCR.Click
        ' CR, CR LF and space are preset tags that take the same path as a typed delimiter code.
        AddFormatTag("<13>")
    End Sub

    Private Sub btnAddCRLF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCRLF.Click
        AddFormatTag("<13><10>")
    End Sub

    Private Sub btnAddSpace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSpace.Click
        AddFormatTag("<32>")
    End Sub

    ''' <summary>
    ''' Adds strTag as btnAddTAB_Click adds &lt;9&gt;: to the final format while the final
    ''' prefix/suffix group is visible, otherwise to the format of the field being edited.
    ''' </summary>
    Private Sub AddFormatTag(ByVal strTag As String)
        Dim strTmp As String = ""

        ' grpFinalPreSuf is visible only in "0000" mode, so this test, not an edit box, decides
        ' whether the final format is changed directly. In field mode with no edit box checked,
        ' only the display is refreshed.
        If grpFinalPreSuf.Visible Then
            If radPrefixFinal.Checked Then
                g_strFinalFormat = strTag + g_strFinalFormat
            Else
                g_strFinalFormat = g_strFinalFormat + strTag
            End If
        ElseIf chkChequeNoEdit.Checked Then
            ' The old field text is kept so it can be located and replaced in g_strFinalFormat.
            ' This keeps the field's group equal to the field format that MoveFieldFormat searches
            ' for.
            strTmp = g_strChequeNoFormat
            ' IIf evaluates both concatenations and returns Object, which is converted back to
            ' String on assignment; the radio button decides whether the tag is a prefix or a
            ' suffix.
            g_strChequeNoFormat = IIf(radPrefixChqNo.Checked, strTag + g_strChequeNoFormat, g_strChequeNoFormat + strTag)
            txtChequeNoFormat.Text = g_strChequeNoFormat
            ' Replace changes every occurrence of the old text, including any inside another
            ' group. If the old text is absent, the final format stays the same.
            g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strChequeNoFormat)
        ElseIf chkBSBEdit.Checked Then
            strTmp = g_strBSBFormat
            g_strBSBFormat = IIf(radPrefixBSB.Checked, strTag + g_strBSBFormat, g_strBSBFormat + strTag)
            txtBSBFormat.Text = g_strBSBFormat
            g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strBSBFormat)
        ElseIf chkAccNoEdit.Checked Then
            strTmp = g_strAccNoFormat
            g_strAccNoFormat = IIf(radPrefixAccNo.Checked, strTag + g_strAccNoFormat, g_strAccNoFormat + strTag)
            txtAccountNoFormat.Text = g_strAccNoFormat
            g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strAccNoFormat)
        ElseIf chkValueEdit.Checked Then
            strTmp = g_strValueFormat
            g_strValueFormat = IIf(radPrefixValue.Checked, strTag + g_strValueFormat, g_strValueFormat + strTag)
            txtValueFormat.Text = g_strValueFormat
            g_strFinalFormat = g_strFinalFormat.Replace(strTmp, g_strValueFormat)
        End If

        ' The output box and result label are refreshed on every path, including when nothing was
        ' changed.
        txtOutput.Text = g_strFinalFormat
        lblResult.Text = ""
    End Sub

    Private Sub btnUpChqNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpChqNo.Click
        ' The current field format is passed by value along with -1 (up) or 1 (down), and only its
        ' position in the final format changes.
        MoveFieldFormat(g_strChequeNoFormat, -1)
    End Sub

    Private Sub btnDownChqNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownChqNo.Click
        MoveFieldFormat(g_strChequeNoFormat, 1)
    End Sub

    Private Sub btnUpBSB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpBSB.Click
        MoveFieldFormat(g_strBSBFormat, -1)
    End Sub

    Private Sub btnDownBSB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownBSB.Click
        MoveFieldFormat(g_strBSBFormat, 1)
    End Sub

    Private Sub btnUpAccNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpAccNo.Click
        MoveFieldFormat(g_strAccNoFormat, -1)
    End Sub

    Private Sub btnDownAccNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownAccNo.Click
        MoveFieldFormat(g_strAccNoFormat, 1)
    End Sub

    Private Sub btnUpValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpValue.Click
        MoveFieldFormat(g_strValueFormat, -1)
    End Sub

    Private Sub btnDownValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownValue.Click
        MoveFieldFormat(g_strValueFormat, 1)
    End Sub

    ''' <summary>
    ''' Swaps the field's group with its neighbour in the final format, one place left (-1) or
    ''' right (1). Groups are separated by single spaces; at either end nothing moves.
    ''' </summary>
    Private Sub MoveFieldFormat(ByVal strFieldFormat As String, ByVal intStep As Integer)
        ' Groups are split on single spaces, and Array.IndexOf finds the first group exactly equal
        ' to the field format. With final "<A> <B> <C>", moving "<B>" by -1 swaps indexes 1 and 0,
        ' giving "<B> <A> <C>".
        Dim strGroups() As String = g_strFinalFormat.Split(" "c)
        Dim intIndex As Integer = Array.IndexOf(strGroups, strFieldFormat)

        ' A field format not found as a whole group, or a move past either end (such as "<C>" by 1
        ' above), leaves the final format unchanged.
        If intIndex > -1 AndAlso intIndex + intStep >= 0 AndAlso intIndex + intStep < strGroups.Length Then
            strGroups(intIndex) = strGroups(intIndex + intStep)
            strGroups(intIndex + intStep) = strFieldFormat
            g_strFinalFormat = String.Join(" ", strGroups)
        End If

        ' The display is refreshed even when nothing moved.
        txtOutput.Text = g_strFinalFormat
        lblResult.Text = ""
    End Sub
#End Region

End Class
