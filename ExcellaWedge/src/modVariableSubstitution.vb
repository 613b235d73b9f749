''' <summary>
''' Fills in the variables that the configuration screen lists for file names and printed text:
''' %d date, %t time, %n scan number, %s side (FRONT or BACK), %h device serial, %% a "%".
''' </summary>
Module modVariableSubstitution

    ''' <summary>
    ''' The full path, without extension, of one saved file of a cheque. Side None names the amount
    ''' and account text files. The folder is chosen in the order ScanData.TestSavePath uses; a good
    ''' read is named from the ChequeSave* settings, the others from their own file name format.
    ''' With no folder set the name is empty, so nothing is saved.
    ''' </summary>
    Public Function GetChequeFileName(ByVal isSide As ImageSide, ByVal dtDate As Date, ByVal strMicr As String, ByVal strChequeNo As String, ByVal strBsb As String, ByVal strAccount As String, ByVal strSerial As String, ByVal blnFieldsValid As Boolean) As String
        If Not String.IsNullOrEmpty(strMicr) AndAlso Not strMicr.Contains("?") Then
            If blnFieldsValid Then
                If String.IsNullOrEmpty(Settings.ChequeSavePath) Then Return ""

                ' The parts follow the order of their check boxes on the screen.
                Dim strName As String = Settings.ChequeSaveFileName
                If Settings.ChequeSaveAddChequeNo Then strName &= "_" & strChequeNo
                If Settings.ChequeSaveAddBsb Then strName &= "_" & strBsb
                If Settings.ChequeSaveAddAccount Then strName &= "_" & strAccount
                If Settings.ChequeSaveAddDate Then strName &= "_" & dtDate.ToString("yyyyMMdd")
                If Settings.ChequeSaveAddTime Then strName &= "_" & dtDate.ToString("HHmmss")
                If Settings.ChequeSaveAddSerial Then strName &= "_" & strSerial
                If Settings.ChequeSaveAddScanNumber Then strName &= "_" & Settings.ScanNumber.ToString()
                Select Case isSide
                    Case ImageSide.Front : strName &= Settings.ChequeSaveFrontImageSuffix
                    Case ImageSide.Back : strName &= Settings.ChequeSaveBackImageSuffix
                End Select

                Return IO.Path.Combine(Settings.ChequeSavePath, RemoveInvalidFileNameChars(strName))
            Else
                Return GetFileName(Settings.MicrMissingFieldsSavePath, Settings.MicrMissingFieldsFileName, isSide, dtDate, Settings.MicrMissingFieldsDateFormat, Settings.MicrMissingFieldsTimeFormat, strSerial)
            End If
        ElseIf Not String.IsNullOrEmpty(strMicr) Then
            Return GetFileName(Settings.MicrBadReadSavePath, Settings.MicrBadReadFileName, isSide, dtDate, Settings.MicrBadReadDateFormat, Settings.MicrBadReadTimeFormat, strSerial)
        Else
            Return GetFileName(Settings.MicrNoReadSavePath, Settings.MicrNoReadFileName, isSide, dtDate, Settings.MicrNoReadDateFormat, Settings.MicrNoReadTimeFormat, strSerial)
        End If
    End Function

    ''' <summary>
    ''' The full path, without extension, of one saved image of an ID card, or empty with no folder.
    ''' </summary>
    Public Function GetIDCardFileName(ByVal isSide As ImageSide, ByVal dtDate As Date) As String
        Return GetFileName(Settings.IDCardSavePath, Settings.IDCardFileName, isSide, dtDate, Settings.IDCardDateFormat, Settings.IDCardTimeFormat, "")
    End Function

    Public Function GetChequePrintTextFront(ByVal dtDate As Date) As String
        Return NewProcessor(Settings.ChequePrintingFrontText, dtDate, Settings.ChequePrintingDateFormat, Settings.ChequePrintingTimeFormat).Process()
    End Function

    Public Function GetChequePrintTextBack(ByVal dtDate As Date) As String
        Return NewProcessor(Settings.ChequePrintingBackText, dtDate, Settings.ChequePrintingDateFormat, Settings.ChequePrintingTimeFormat).Process()
    End Function

    Private Function GetFileName(ByVal strPath As String, ByVal strFileName As String, ByVal isSide As ImageSide, ByVal dtDate As Date, ByVal strDateFormat As String, ByVal strTimeFormat As String, ByVal strSerial As String) As String
        If String.IsNullOrEmpty(strPath) Then Return ""

        Dim vpProcessor As VariableProcessor = NewProcessor(strFileName, dtDate, strDateFormat, strTimeFormat)
        vpProcessor("s"c) = If(isSide = ImageSide.Front, "FRONT", If(isSide = ImageSide.Back, "BACK", ""))
        vpProcessor("h"c) = strSerial

        Return IO.Path.Combine(strPath, RemoveInvalidFileNameChars(vpProcessor.Process()))
    End Function

    Private Function NewProcessor(ByVal strFormat As String, ByVal dtDate As Date, ByVal strDateFormat As String, ByVal strTimeFormat As String) As VariableProcessor
        Dim vpProcessor As New VariableProcessor(If(strFormat, ""))
        vpProcessor("%"c) = "%"
        vpProcessor("d"c) = dtDate.ToString(strDateFormat)
        vpProcessor("t"c) = dtDate.ToString(strTimeFormat)
        vpProcessor("n"c) = Settings.ScanNumber.ToString()
        Return vpProcessor
    End Function

    ''' <summary>
    ''' As ScanData.BuildFileName does, so a date format with "/" or a value cannot make subfolders.
    ''' </summary>
    Private Function RemoveInvalidFileNameChars(ByVal strName As String) As String
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            strName = strName.Replace(c, "")
        Next
        Return strName
    End Function

End Module
