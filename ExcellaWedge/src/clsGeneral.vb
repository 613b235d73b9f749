''' <summary>
''' Used for all clsGeneral work.
''' </summary>
Friend Class clsGeneral


    ''' <summary>
    ''' Integer.Parse turns any failure into -1, including empty text, Nothing, non-digits and
    ''' overflow such as "3000000000", so "42" gives 42 but "abc" gives -1, and a real "-1" input
    ''' looks the same as a failure.
    ''' </summary>
    Public Shared Function ConvertToInteger(ByVal str As String) As Integer
        Dim intReturnVal As Integer = 0
        Try
            intReturnVal = Integer.Parse(str)
        Catch ex As Exception
            intReturnVal = -1
        End Try
        Return intReturnVal
    End Function

    ''' <summary>
    ''' Load the format file.
    ''' </summary>
    ''' <param name="strFormatFilePath">The path of the format file.</param>
    Public Shared Sub LoadFormat(ByVal strFormatFilePath As String)
        Dim strFileIO() As String = Nothing
        Dim objTempOutputField As clsOutputField = Nothing
        Try
            ' The list is reset to four placeholder fields in a fixed order (0 CHEQNO, 1 BSB, 2
            ' ACCNO, 3 VALUE), so later lines can replace them by index and any field the file
            ' omits keeps its placeholder; if the file then fails to open, only these placeholders
            ' remain and g_strFinalFormat keeps its earlier value.
            clsGlobal.g_arrFieldsFormat.Clear()
            clsGlobal.g_arrFieldsFormat.Add(New clsOutputField("<CHEQNO>"))
            clsGlobal.g_arrFieldsFormat.Add(New clsOutputField("<BSB>"))
            clsGlobal.g_arrFieldsFormat.Add(New clsOutputField("<ACCNO>"))
            clsGlobal.g_arrFieldsFormat.Add(New clsOutputField("<VALUE>"))

            Using srFormatFile As New System.IO.StreamReader(strFormatFilePath)
                ' The first line is the whole combined format string, stored as is;
                ' GetIndividualFormats splits it later, so that method must run after this one,
                ' and an empty file leaves the value Nothing.
                clsGlobal.g_strFinalFormat = srFormatFile.ReadLine()
                While Not srFormatFile.EndOfStream
                    ' Each later line is split on commas; a line with 16 fields passes 0 as the
                    ' last constructor argument, one with 17 passes the parsed 17th field, and any
                    ' other count is skipped.
                    strFileIO = srFormatFile.ReadLine.Split(","c)
                    objTempOutputField = Nothing
                    If Not strFileIO Is Nothing Then
                        If strFileIO.Length = 16 Then
                            ' CInt, CBool and CShort throw on text they cannot convert, which
                            ' jumps to the Catch and stops reading, so lines after a bad one are
                            ' ignored while fields already replaced stay in place.
                            objTempOutputField = New clsOutputField(strFileIO(0), CInt(strFileIO(1)), CBool(strFileIO(2)), CInt(strFileIO(3)), CShort(strFileIO(4)), CInt(strFileIO(5)), CBool(strFileIO(6)), CBool(strFileIO(7)), CBool(strFileIO(8)), CBool(strFileIO(9)), CBool(strFileIO(10)), CShort(strFileIO(11)), CShort(strFileIO(12)), CBool(strFileIO(13)), CShort(strFileIO(14)), strFileIO(15), False, 0)
                        ElseIf strFileIO.Length = 17 Then
                            objTempOutputField = New clsOutputField(strFileIO(0), CInt(strFileIO(1)), CBool(strFileIO(2)), CInt(strFileIO(3)), CShort(strFileIO(4)), CInt(strFileIO(5)), CBool(strFileIO(6)), CBool(strFileIO(7)), CBool(strFileIO(8)), CBool(strFileIO(9)), CBool(strFileIO(10)), CShort(strFileIO(11)), CShort(strFileIO(12)), CBool(strFileIO(13)), CShort(strFileIO(14)), strFileIO(15), False, CInt(strFileIO(16)))
                        End If
                        If Not objTempOutputField Is Nothing Then
                            ' The name is matched case-insensitively against the four tags; a
                            ' field with any other name is built and then dropped, and if a tag
                            ' appears twice the later line wins.
                            Select Case strFileIO(0).ToLower
                                Case "<cheqno>"
                                    clsGlobal.g_arrFieldsFormat(0) = objTempOutputField
                                Case "<bsb>"
                                    clsGlobal.g_arrFieldsFormat(1) = objTempOutputField
                                Case "<accno>"
                                    clsGlobal.g_arrFieldsFormat(2) = objTempOutputField
                                Case "<value>"
                                    clsGlobal.g_arrFieldsFormat(3) = objTempOutputField
                            End Select
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller cannot tell a missing or malformed
            ' file from a good one.
            Log.WriteException("LoadFormat", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Load the format file for MSR.
    ''' </summary>
    ''' <param name="strMSRFormatFilePath">The path to the MSR format file.</param>
    Public Shared Sub LoadMSRFormat(ByVal strMSRFormatFilePath As String)
        Dim isrFileReader As System.IO.StreamReader = Nothing
        Dim intLineNumber As Integer = 0
        Dim strFileIO() As String = Nothing

        Try
            isrFileReader = New System.IO.StreamReader(strMSRFormatFilePath)
            ' A fresh object replaces the global only after the file has opened; if reading fails
            ' later, the global keeps whatever was set before the error, with constructor defaults
            ' for the rest.
            clsGlobal.g_objMSR = New clsMSR
            While isrFileReader.Peek <> -1
                If intLineNumber = 0 Then
                    '  First line is comment
                    strFileIO = isrFileReader.ReadLine.Split(","c)
                ElseIf intLineNumber = 1 Then
                    strFileIO = isrFileReader.ReadLine.Split(","c)
                    clsGlobal.g_objMSR.IsTrack1 = ConvertToBool(strFileIO(0))
                    clsGlobal.g_objMSR.IsTrack2 = ConvertToBool(strFileIO(1))
                    clsGlobal.g_objMSR.IsTrack3 = ConvertToBool(strFileIO(2))
                ElseIf intLineNumber = 2 Then
                    strFileIO = isrFileReader.ReadLine.Split(","c)
                ElseIf intLineNumber = 3 Then
                    strFileIO = isrFileReader.ReadLine.Split(","c)
                    clsGlobal.g_objMSR.IsReadCardNumOnly = ConvertToBool(strFileIO(0))
                    clsGlobal.g_objMSR.IsAddCR = ConvertToBool(strFileIO(1))
                    clsGlobal.g_objMSR.IsRemoveBIN = ConvertToBool(strFileIO(2))
                    clsGlobal.g_objMSR.IsRemoveLeadSen = ConvertToBool(strFileIO(3))
                    clsGlobal.g_objMSR.IsRemoveEndSen = ConvertToBool(strFileIO(4))
                    clsGlobal.g_objMSR.IsAddSTX = ConvertToBool(strFileIO(5))
                    clsGlobal.g_objMSR.IsAddETX = ConvertToBool(strFileIO(6))
                    clsGlobal.g_objMSR.IsMsgSingle = ConvertToBool(strFileIO(7))
                    If strFileIO.Length >= 10 Then
                        clsGlobal.g_objMSR.SplitPan = ConvertToBool(strFileIO(8))
                        clsGlobal.g_objMSR.SplitPanTabs = ConvertToInteger(strFileIO(9))
                    End If
                ElseIf intLineNumber = 4 Then
                    strFileIO = isrFileReader.ReadLine.Split(","c)
                    If strFileIO.Length = 2 Then
                        clsGlobal.g_objMSR.CardNumberTrimStart = ConvertToInteger(strFileIO(0))
                        clsGlobal.g_objMSR.CardNumberTrimEnd = ConvertToInteger(strFileIO(1))
                    End If
                Else
                    ' Lines after the fifth are read and not used.
                    isrFileReader.ReadLine()
                End If

                intLineNumber += 1
            End While
            ' The reader is closed here on success and in the Catch on failure.
            isrFileReader.Close()
        Catch ex As Exception
            If Not isrFileReader Is Nothing Then
                isrFileReader.Close()
                isrFileReader.Dispose()
            End If
            Log.WriteException("LoadFormat", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only a case-insensitive exact "true" gives True, so "TRUE" is True, but "1", "yes" and "
    ''' true" with a space are False.
    ''' </summary>
    Public Shared Function ConvertToBool(ByVal str As String) As Boolean
        If str.ToLower.Equals("true") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Initialised the global variables in clsGlobal
    ''' </summary>
    Public Shared Sub GetIndividualFormats()
        Dim strSplit() As String = Nothing
        Dim strCloseSplit() As String = Nothing
        Dim i As Integer = 0
        Dim j As Integer = 0

        Try

            ' All four are cleared first, so a tag missing from the combined format leaves its
            ' string empty.
            clsGlobal.g_strChequeNoFormat = ""
            clsGlobal.g_strBSBFormat = ""
            clsGlobal.g_strAccNoFormat = ""
            clsGlobal.g_strValueFormat = ""

            ' If g_strFinalFormat is Nothing, reading Length throws and the Catch logs it, leaving
            ' all four strings empty.
            If clsGlobal.g_strFinalFormat.Length > 0 Then
                ' The format is split on spaces, and each token holding a recognised tag is stored
                ' whole as that field's format.
                strSplit = clsGlobal.g_strFinalFormat.Split(" "c)
                If strSplit.Length > 0 Then
                    For i = 0 To strSplit.Length - 1
                        ' Splitting on '>' leaves one piece per tag plus a trailing piece; a token
                        ' with no '>' gives one piece and is skipped. For example "<CHEQNO><BSB>"
                        ' gives "<CHEQNO", "<BSB" and "", so both fields get the full token, while
                        ' "<BSB>-<ACCNO>" gives "<BSB" and "-<ACCNO", and only the first matches
                        ' once its first character is dropped.
                        strCloseSplit = strSplit(i).Split(">"c)
                        If Not strCloseSplit Is Nothing AndAlso strCloseSplit.Length > 1 Then
                            For j = 0 To strCloseSplit.Length - 2
                                ' Remove the opening bracket '<'
                                strCloseSplit(j) = strCloseSplit(j).Substring(1)
                                If strCloseSplit(j).ToLower.Equals("cheqno") Then
                                    clsGlobal.g_strChequeNoFormat = strSplit(i)
                                ElseIf strCloseSplit(j).ToLower.Equals("bsb") Then
                                    clsGlobal.g_strBSBFormat = strSplit(i)
                                ElseIf strCloseSplit(j).ToLower.Equals("accno") Then
                                    clsGlobal.g_strAccNoFormat = strSplit(i)
                                ElseIf strCloseSplit(j).ToLower.Equals("value") Then
                                    clsGlobal.g_strValueFormat = strSplit(i)
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Catch exp As Exception
            Log.WriteException("GetIndividualFormats", exp)
        End Try
    End Sub
End Class
