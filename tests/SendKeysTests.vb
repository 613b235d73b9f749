''' <summary>
''' clsSendKeys against the keyboard's stand-in (stubs/user32), which writes what it is given to
''' type into the file named by EXCELLA_TYPED_FILE.
''' </summary>
Public Class SendKeysTests

    <Fact>
    Public Sub TypesEachCharacterLiterallyWithTheDelayBetween()
        Dim strFile As String = IO.Path.GetTempFileName()
        Dim stsOld As ExcellaWedge.clsSettings = ExcellaWedge.modGeneral.Settings
        ' The text mixes a tab, control characters, the SendKeys special characters "+^%~{}" and a
        ' non-ASCII letter. Each must come out literally. Its 12 characters at 30 per character
        ' give the 360 floor checked below.
        Dim strText As String = "12" & vbTab & ChrW(2) & "+^%~{}" & ChrW(3) & "é"
        Environment.SetEnvironmentVariable("EXCELLA_TYPED_FILE", strFile)
        ' The fresh settings carry only the delay. The original object is put back in Finally, so
        ' other tests keep their settings.
        ExcellaWedge.modGeneral.Settings = New ExcellaWedge.clsSettings With {.InterCharacterDelay = 30}
        Try
            Dim swTimer As Stopwatch = Stopwatch.StartNew()
            ExcellaWedge.clsSendKeys.Begin()
            ExcellaWedge.clsSendKeys.SendString(strText)
            ExcellaWedge.clsSendKeys.SendCharacter(ControlChars.Cr)
            ExcellaWedge.clsSendKeys.Finish()

            ' Reading as UTF-8 is what makes the non-ASCII letter compare equal.
            Assert.Equal(strText & vbCr, IO.File.ReadAllText(strFile, Text.Encoding.UTF8))
            Assert.True(swTimer.ElapsedMilliseconds >= 30 * strText.Length, "typed in " & swTimer.ElapsedMilliseconds & " ms")
        Finally
            ExcellaWedge.modGeneral.Settings = stsOld
            IO.File.Delete(strFile)
        End Try
    End Sub

End Class
