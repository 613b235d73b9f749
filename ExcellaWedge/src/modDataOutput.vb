' Turns card-swipe and cheque-scan results into keystroke output. GetProcessedMSRScanData cleans
' the three magnetic-stripe tracks and extracts a card number according to the g_objMSR options.
' SendScannedMSRDataToKeyboard then sends either that number or the selected tracks, wrapped in
' optional STX, ETX and carriage-return characters. For cheques, DoTextOutput uses the MicrLine's
' state and the Settings output modes to pick which values go to SendScannedCheckDataToKeyboard.
' That routine expands the tag template in g_strFinalFormat or g_strValueFormat into one string.
' Each send is bracketed by clsSendKeys.Begin and Finish, and the template helpers turn named tags
' into field values and numeric tags into characters.
Option Explicit On
Option Strict On

Module modDataOutput

    Private Const CHAR_STX As Char = Chr(2)   'Chr(2) = Start_of_Text   (ASCII: STX)
    Private Const CHAR_ETX As Char = Chr(3)   'Chr(3) = End_of_Text     (ASCII: ETX)

    ''' <summary>
    ''' Results come back through the ByRef parameters, and the Boolean reports success. The track
    ''' outputs are assigned only after every step has run, so on an exception they stay empty and
    ''' False is returned. strPanCardNum, however, may keep a partly processed value.
    ''' </summary>
    Public Function GetProcessedMSRScanData(ByVal strTrack1 As String, ByVal strTrack2 As String, ByVal strTrack3 As String, ByRef strPanCardNum As String, ByRef strTrack1Out As String, ByRef strTrack2Out As String, ByRef strTrack3Out As String) As Boolean
        Try
            strPanCardNum = ""
            strTrack1Out = ""
            strTrack2Out = ""
            strTrack3Out = ""

            'Remove null characters (Chr(0)) from the scan data
            strTrack1 = strTrack1.Replace(Chr(0), "")
            strTrack2 = strTrack2.Replace(Chr(0), "")
            strTrack3 = strTrack3.Replace(Chr(0), "")

            ' The card number is taken from track 1 if it is longer than 14 characters, otherwise
            ' from track 2, and is then reduced below.
            If strTrack1 IsNot Nothing AndAlso strTrack1.Length > 14 Then
                strPanCardNum = strTrack1 'extract card number
            ElseIf strTrack2 IsNot Nothing AndAlso strTrack2.Length > 14 Then
                strPanCardNum = strTrack2
            End If
            If strPanCardNum.Length > 14 Then
                If strPanCardNum.StartsWith("%") Or strPanCardNum.StartsWith(";") Then
                    strPanCardNum = strPanCardNum.Substring(1)
                End If
                ' A value is kept only if it begins with 'B' once any leading '%' or ';' is
                ' removed. A track-2 source such as ";4111...=..." therefore ends up empty.
                If strPanCardNum.StartsWith("B") Then
                    'keep the digits after the B up to the first character that isn't a digit
                    For x As Integer = 1 To strPanCardNum.Length - 1
                        If Char.IsDigit(strPanCardNum(x)) = False Then
                            ' For "B4111111111111111^NAME^..." the first non-digit is at index 17,
                            ' which leaves the 16 digits.
                            strPanCardNum = strPanCardNum.Substring(1, x - 1)
                            Exit For
                        End If
                    Next
                    ' A 16-digit number is split after its 13th digit, with SplitPanTabs tab
                    ' characters inserted. With two tabs, the output is the first 13 digits, two
                    ' tabs, then the last 3 digits.
                    If g_objMSR.SplitPan AndAlso strPanCardNum.Length = 16 Then
                        strPanCardNum = strPanCardNum.Substring(0, 13) + New String(ControlChars.Tab, g_objMSR.SplitPanTabs) + strPanCardNum.Substring(13, 3)
                    End If
                Else
                    strPanCardNum = "" 'remove invalid card number format
                End If
            End If

            ' Removes the format code: the first B or b before any digit, so a B in the name
            ' stays. The lead-sentinel step below then stops at the first digit.
            If g_objMSR.IsRemoveBIN Then
                ' The pattern keeps whatever precedes the first B or b and drops that letter, so
                ' "%B4111^NAME" becomes "%4111^NAME".
                strTrack1 = System.Text.RegularExpressions.Regex.Replace(strTrack1, "^([^0-9Bb]*)[Bb]", "$1")
                strTrack2 = System.Text.RegularExpressions.Regex.Replace(strTrack2, "^([^0-9Bb]*)[Bb]", "$1")
                strTrack3 = System.Text.RegularExpressions.Regex.Replace(strTrack3, "^([^0-9Bb]*)[Bb]", "$1")
            End If

            'Special handling for Start sentinel
            'algorithm -- Remove characters from the beginning of the track until a digit,
            'B or b is encountered. Do not delete this character and stop deleting characters.
            If g_objMSR.IsRemoveLeadSen Then

                While (strTrack1.Length > 0) AndAlso (Not (Char.IsDigit(strTrack1.Chars(0)) OrElse strTrack1.Chars(0) = "B"c OrElse strTrack1.Chars(0) = "b"c))
                    strTrack1 = strTrack1.Substring(1)
                End While
                While (strTrack2.Length > 0) AndAlso (Not (Char.IsDigit(strTrack2.Chars(0)) OrElse strTrack2.Chars(0) = "B"c OrElse strTrack2.Chars(0) = "b"c))
                    strTrack2 = strTrack2.Substring(1)
                End While
                While (strTrack3.Length > 0) AndAlso (Not (Char.IsDigit(strTrack3.Chars(0)) OrElse strTrack3.Chars(0) = "B"c OrElse strTrack3.Chars(0) = "b"c))
                    strTrack3 = strTrack3.Substring(1)
                End While
            End If

            'Special handling for End sentinel
            'algorithm -- Remove characters from the end of the track until a digit is encountered.
            If g_objMSR.IsRemoveEndSen Then

                ' Trailing non-digits are removed. Together with the lead step, ";1234=5678?"
                ' becomes "1234=5678", and a track with no digits at all ends up empty.
                While (strTrack1.Length > 0) AndAlso (Not Char.IsDigit(strTrack1.Chars(strTrack1.Length - 1)))
                    strTrack1 = strTrack1.Substring(0, strTrack1.Length - 1)
                End While
                While (strTrack2.Length > 0) AndAlso (Not Char.IsDigit(strTrack2.Chars(strTrack2.Length - 1)))
                    strTrack2 = strTrack2.Substring(0, strTrack2.Length - 1)
                End While
                While (strTrack3.Length > 0) AndAlso (Not Char.IsDigit(strTrack3.Chars(strTrack3.Length - 1)))
                    strTrack3 = strTrack3.Substring(0, strTrack3.Length - 1)
                End While
            End If

            strTrack1Out = strTrack1
            strTrack2Out = strTrack2
            strTrack3Out = strTrack3

            Return True
        Catch exThr As Threading.ThreadAbortException 'Do not catch thread aborts
            Throw
        Catch ex As Exception
            Log.WriteException(NameOf(GetProcessedMSRScanData), ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Chooses the output by read quality. A non-empty line with no '?' is a good read, a non-empty
    ''' line containing '?' is a bad read, and an empty line is no read. Each case reads its own
    ''' Settings mode, and only the listed mode strings produce output, so any other value, such as
    ''' No Output, sends nothing. decAmount is passed in separately and is not taken from the
    ''' MicrLine.
    ''' </summary>
    Public Sub DoTextOutput(ByVal mlMicr As MicrLine, ByVal decAmount As Decimal)

        If mlMicr.MicrRaw.Length > 0 AndAlso Not mlMicr.MicrRaw.Contains("?") Then
            ' A good read with all required fields sends the formatted outputs. Otherwise the
            ' missing-fields mode decides between empty fields and whatever was parsed.
            If mlMicr.FieldsValid Then
                SendScannedCheckDataToKeyboard(mlMicr.MicrRaw, mlMicr.AuxDomesticOutput, mlMicr.BsbOutput, mlMicr.AccountOutput, decAmount)
            Else
                Select Case Settings.MicrMissingFieldsOutputMode 'Blank Fields / Best Effort / No Output
                    Case "Blank Fields" : SendScannedCheckDataToKeyboard(mlMicr.MicrRaw, "", "", "", decAmount)
                    Case "Best Effort" : SendScannedCheckDataToKeyboard(mlMicr.MicrRaw, mlMicr.AuxDomesticOutput, mlMicr.BsbOutput, mlMicr.AccountOutput, decAmount)
                End Select
            End If
        ElseIf mlMicr.MicrRaw.Length > 0 Then
            Select Case Settings.MicrBadReadOutputMode 'Blank Fields / Best Effort / No Output
                Case "Blank Fields" : SendScannedCheckDataToKeyboard(mlMicr.MicrRaw, "", "", "", decAmount)
                Case "Best Effort" : SendScannedCheckDataToKeyboard(mlMicr.MicrRaw, mlMicr.AuxDomesticOutput, mlMicr.BsbOutput, mlMicr.AccountOutput, decAmount)
            End Select
        Else
            Select Case Settings.MicrNoReadOutputMode 'Blank Fields / Value Only / No Output
                Case "Blank Fields" : SendScannedCheckDataToKeyboard("", "", "", "", decAmount)
                ' The value-only overload uses g_strValueFormat instead of the full template.
                Case "Value Only" : SendScannedCheckDataToKeyboard(decAmount)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Keystrokes are sent between one Begin and one Finish. In card-number mode,
    ''' CardNumberTrimStart characters are cut from the front and CardNumberTrimEnd from the back.
    ''' For example, "4111111111111111" with 6 and 4 gives "111111". A trim larger than the current
    ''' length empties the number. Otherwise each enabled track is sent in upper case.
    ''' </summary>
    Public Sub SendScannedMSRDataToKeyboard(ByVal strPanCardNum As String, ByVal strTrack1 As String, ByVal strTrack2 As String, ByVal strTrack3 As String)

        clsSendKeys.Begin()

        If g_objMSR.IsReadCardNumOnly Then
            If g_objMSR.IsAddSTX Then
                clsSendKeys.SendString(CHAR_STX)
            End If
            If g_objMSR.CardNumberTrimStart > 0 Then
                If g_objMSR.CardNumberTrimStart <= strPanCardNum.Length Then
                    strPanCardNum = strPanCardNum.Substring(g_objMSR.CardNumberTrimStart)
                Else
                    strPanCardNum = String.Empty
                End If
            End If
            If g_objMSR.CardNumberTrimEnd > 0 Then
                If g_objMSR.CardNumberTrimEnd <= strPanCardNum.Length Then
                    strPanCardNum = strPanCardNum.Substring(0, strPanCardNum.Length - g_objMSR.CardNumberTrimEnd)
                Else
                    strPanCardNum = String.Empty
                End If
            End If
            clsSendKeys.SendString(strPanCardNum.ToUpper)
            If g_objMSR.IsAddETX Then
                clsSendKeys.SendString(CHAR_ETX)
            End If
            If g_objMSR.IsAddCR Then
                clsSendKeys.SendCharacter(ControlChars.Cr)
            End If
        Else
            ' Each enabled track gets its own STX. With IsMsgSingle set, ETX and CR are held back
            ' and sent once after the last track. For tracks 1 and 2 with STX and ETX, that gives
            ' STX t1 STX t2 ETX instead of STX t1 ETX STX t2 ETX.
            If g_objMSR.IsTrack1 Then
                If g_objMSR.IsAddSTX Then
                    clsSendKeys.SendString(CHAR_STX)
                End If
                clsSendKeys.SendString(strTrack1.ToUpper)
                If Not g_objMSR.IsMsgSingle Then
                    If g_objMSR.IsAddETX Then
                        clsSendKeys.SendString(CHAR_ETX)
                    End If
                    If g_objMSR.IsAddCR Then
                        clsSendKeys.SendCharacter(ControlChars.Cr)
                    End If
                End If
            End If

            If g_objMSR.IsTrack2 Then
                If g_objMSR.IsAddSTX Then
                    clsSendKeys.SendString(CHAR_STX)
                End If
                clsSendKeys.SendString(strTrack2.ToUpper)
                If Not g_objMSR.IsMsgSingle Then
                    If g_objMSR.IsAddETX Then
                        clsSendKeys.SendString(CHAR_ETX)
                    End If
                    If g_objMSR.IsAddCR Then
                        clsSendKeys.SendCharacter(ControlChars.Cr)
                    End If
                End If
            End If

            If g_objMSR.IsTrack3 Then
                If g_objMSR.IsAddSTX Then
                    clsSendKeys.SendString(CHAR_STX)
                End If
                clsSendKeys.SendString(strTrack3.ToUpper)
                If Not g_objMSR.IsMsgSingle Then
                    If g_objMSR.IsAddETX Then
                        clsSendKeys.SendString(CHAR_ETX)
                    End If
                    If g_objMSR.IsAddCR Then
                        clsSendKeys.SendCharacter(ControlChars.Cr)
                    End If
                End If
            End If

            ' In single-message mode the closing characters are sent even when no track is
            ' enabled.
            If g_objMSR.IsMsgSingle Then
                If g_objMSR.IsAddETX Then
                    clsSendKeys.SendString(CHAR_ETX)
                End If
                If g_objMSR.IsAddCR Then
                    clsSendKeys.SendCharacter(ControlChars.Cr)
                End If
            End If

        End If

        clsSendKeys.Finish()

    End Sub

    ''' <summary>
    ''' Walks g_strFinalFormat group by group (separated by spaces) and then tag by tag. It appends
    ''' field values for the named tags, the upper-cased raw line for &lt;everything&gt;, characters
    ''' for other angle-bracket tags, and anything else as written. Named tags match whatever their
    ''' case. The string is built in full before Begin, so an exception while building, such as a
    ''' non-numeric tag, is logged and nothing is sent. An empty template sends an empty string.
    ''' </summary>
    Private Sub SendScannedCheckDataToKeyboard(ByVal strRawData As String, ByVal strChqNo As String, ByVal strBsb As String, ByVal strAccNo As String, ByVal decValue As Decimal)
        Dim strTagOrPlainText As String
        Dim strFinalString As String = ""

        Try
            If g_strFinalFormat.Length > 0 Then
                ' Spaces only separate groups and are dropped, so a literal space has to come from
                ' a numeric tag such as <32>.
                For Each strTagGroup As String In g_strFinalFormat.Split(" "c)
                    For Each strTagOrPlainText In SplitTagList(strTagGroup)

                        If (strTagOrPlainText.ToLower.Equals("<cheqno>")) Then
                            strFinalString &= FieldToString("<cheqno>", strChqNo)
                        ElseIf (strTagOrPlainText.ToLower.Equals("<bsb>")) Then
                            strFinalString &= FieldToString("<bsb>", strBsb)
                        ElseIf (strTagOrPlainText.ToLower.Equals("<accno>")) Then
                            strFinalString &= FieldToString("<accno>", strAccNo)
                        ElseIf (strTagOrPlainText.ToLower.Equals("<value>")) Then
                            strFinalString &= FieldToString("<value>", decValue.ToString)
                        ElseIf (strTagOrPlainText.ToLower.Equals("<everything>")) Then
                            strFinalString &= strRawData.ToUpper
                        ElseIf (strTagOrPlainText.StartsWith("<")) Then
                            strFinalString &= TagToString(strTagOrPlainText)
                        Else
                            strFinalString &= strTagOrPlainText
                        End If
                    Next
                Next

            End If

            clsSendKeys.Begin()
            clsSendKeys.SendString(strFinalString)
            clsSendKeys.Finish()
        Catch exThr As Threading.ThreadAbortException 'Do not catch thread aborts
            Throw
        Catch ex As Exception
            Log.WriteException(NameOf(SendScannedCheckDataToKeyboard), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Output happens only when the full template contains the value template. The value template
    ''' is then expanded with only &lt;value&gt; and character tags; otherwise an empty string is
    ''' sent.
    ''' </summary>
    Private Sub SendScannedCheckDataToKeyboard(ByVal decValue As Decimal)
        Dim strTagOrPlainText As String
        Dim strFinalString As String = ""

        Try
            If g_strFinalFormat.Contains(g_strValueFormat) Then

                For Each strTagGroup As String In g_strValueFormat.Split(" "c)
                    For Each strTagOrPlainText In SplitTagList(strTagGroup)

                        If (strTagOrPlainText.ToLower.Equals("<value>")) Then
                            strFinalString &= FieldToString("<value>", decValue.ToString)
                        ElseIf (strTagOrPlainText.StartsWith("<")) Then
                            strFinalString &= TagToString(strTagOrPlainText)
                        Else
                            strFinalString &= strTagOrPlainText
                        End If
                    Next
                Next
            End If

            clsSendKeys.Begin()
            clsSendKeys.SendString(strFinalString)
            clsSendKeys.Finish()
        Catch exThr As Threading.ThreadAbortException 'Do not catch thread aborts
            Throw
        Catch ex As Exception
            Log.WriteException(NameOf(SendScannedCheckDataToKeyboard), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the format entry by tag name. Without an entry the result is empty even when data
    ''' is present, so &lt;value&gt; needs its own entry to appear. With IsSplit, the data is cut at
    ''' the character coded by SplitDelimeter and rejoined with the characters from
    ''' FormatsBetweenSplits. For example, "062-000" with delimiter 45 and "&lt;9&gt;" becomes
    ''' "062", a tab, then "000". Split data is not upper-cased, while unsplit data is.
    ''' </summary>
    Private Function FieldToString(ByVal strFieldName As String, ByVal strData As String) As String
        Dim fField As clsOutputField = GetField(strFieldName)
        Dim strData_Parts() As String
        Dim strFinalFieldData As String

        If fField IsNot Nothing Then
            If fField.IsSplit Then
                strData_Parts = strData.Split(Chr(fField.SplitDelimeter))
                strFinalFieldData = String.Join(TagsToString(fField.FormatsBetweenSplits), strData_Parts)
            Else
                strFinalFieldData = strData.ToUpper 'Take strData as is and output it as is.
            End If
        Else
            'They might have set the settings, but something else went wrong and the field is nothing or no data was passed
            strFinalFieldData = ""
        End If
        Return strFinalFieldData
    End Function

    ''' <summary>
    ''' Returns the first entry whose name matches, ignoring case under the current culture, or
    ''' Nothing if none matches.
    ''' </summary>
    Private Function GetField(ByVal strFieldName As String) As clsOutputField
        Dim fField As clsOutputField
        For Each fField In g_arrFieldsFormat
            If fField.Name.Equals(strFieldName, StringComparison.CurrentCultureIgnoreCase) Then
                Return fField
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Splitting on '&gt;' and adding it back to pieces that start with '&lt;' rebuilds each tag.
    ''' For example, "&lt;bsb&gt;&lt;accno&gt;" gives "&lt;bsb&gt;", "&lt;accno&gt;" and a trailing
    ''' empty string, which adds nothing.
    ''' </summary>
    Private Function SplitTagList(ByVal strTags As String) As List(Of String)
        'Take a string with many tags and seperate them into a list of tags
        'and non tags. (Remove spaces)
        Dim listTags As New List(Of String)
        Dim strTag As String

        For Each strTag In strTags.Replace(" ", "").Split(">"c)
            If strTag.StartsWith("<") Then
                listTags.Add(strTag & ">")
            Else
                listTags.Add(strTag)
            End If
        Next

        Return listTags
    End Function

    ''' <summary>
    ''' For "&lt;9&gt;&lt;13&gt;", the pieces "&lt;9", "&lt;13" and an empty one become "&lt;9&gt;",
    ''' "&lt;13&gt;" and "&gt;". These give a tab and a carriage return, and the lone "&gt;" is too
    ''' short to convert, so it yields nothing.
    ''' </summary>
    Private Function TagsToString(ByVal strTags As String) As String
        'If "strTags" is only filled with formating tags, then this will turn them into formatting characters.

        Dim strResult As String = ""
        Dim strTag As String

        For Each strTag In strTags.Replace(" ", "").Split(">"c)
            strResult &= TagToString(strTag & ">")
        Next

        Return strResult
    End Function

    Private Function TagToString(ByVal strTag As String) As String
        'Turns a tag into a formatting character.

        Dim strChars() As String
        Dim strResult As String = ""
        Dim strChar As String

        ' The first and last characters are treated as the angle brackets, and the inside is a
        ' comma list of character codes, so "<13,10>" gives a carriage return and a line feed.
        ' Integer.Parse throws on anything non-numeric, and the calling send routine catches and
        ' logs that exception.
        If strTag.Length >= 2 Then
            strChars = strTag.Substring(1, strTag.Length - 2).Split(","c)
            For Each strChar In strChars
                strResult &= Chr(Integer.Parse(strChar))
            Next
        End If

        Return strResult
    End Function

End Module
