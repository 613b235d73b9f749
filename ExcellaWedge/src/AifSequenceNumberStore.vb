' Hands out increasing integer sequence numbers, taken either from application settings or from a
' shared text file, as chosen by Settings.AifSequenceNumberSource. The file route opens the file
' exclusively, reads its ASCII number, writes that number plus one over it and returns the old
' value, retrying after any failure. ReadAllBytes and WriteAllBytes both seek to the start, so
' they can work in turn on one open stream.
Option Explicit On
Imports ExcellaWedge.modGeneral

Public Class AifSequenceNumberStore

    Private Const TRY_LIMIT As Integer = 10

    Public Shared Function GetNextSequence() As Integer

        Select Case Settings.AifSequenceNumberSource
            Case AifSequenceNumberSource.Settings
                ' Returns the stored value and then increments it, so the caller gets the number
                ' before the increment.
                GetNextSequence = Settings.AifSequenceNumber
                Settings.AifSequenceNumber += 1
                Settings.SaveSettings()
            Case AifSequenceNumberSource.External
                GetNextSequence = GetNextSequenceFromFile()
        End Select

    End Function

    Private Shared Function GetNextSequenceFromFile() As Integer

        Dim strBuffer As String
        Dim bytBuffer As Byte()
        Dim intSequence As Integer

        Dim intAttempts As Integer

        Do While intAttempts < TRY_LIMIT
            Try

                'open the file - we won't control read/write locks if multiple apps
                'or parallel instances of this app can access it.
                Using fsAifSeq As New System.IO.FileStream(clsSettings.AifSequenceFileLocation, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.None)

                    'get the sequence from the file
                    If fsAifSeq.Length > 0 Then
                        bytBuffer = ReadAllBytes(fsAifSeq)
                        strBuffer = System.Text.Encoding.ASCII.GetString(bytBuffer)
                        ' If the text does not parse, TryParse leaves intSequence at 0, so
                        ' numbering restarts at 0.
                        Int32.TryParse(strBuffer, intSequence)
                    Else
                        intSequence = 0
                    End If

                    'increment the sequence and record it
                    strBuffer = (intSequence + 1).ToString
                    bytBuffer = System.Text.Encoding.ASCII.GetBytes(strBuffer)
                    WriteAllBytes(fsAifSeq, bytBuffer)
                End Using

                ' Returns the value read, not the one written: a file holding "41" returns 41 and
                ' now holds "42".
                Return intSequence

            Catch

                ' Any exception, including a lock held by another process, counts as one attempt,
                ' so giving up takes about ten tries at 100 ms apart.
                intAttempts += 1
                Threading.Thread.Sleep(100)

            End Try
        Loop

        Throw New ApplicationException("Unable to access AIF sequence number store.")
    End Function

    Private Shared Function ReadAllBytes(ByVal fsFile As IO.FileStream) As Byte()

        Dim bytRead As Byte()
        ReDim bytRead(CInt(fsFile.Length - 1))

        'Reset position to 0
        fsFile.Seek(0, IO.SeekOrigin.Begin)

        Dim intBytesRead As Integer
        Dim intTotalBytesRead As Integer = 0

        'Loop through reading data, until file exhausted
        Do
            intBytesRead = fsFile.Read(bytRead, intTotalBytesRead, bytRead.Length - intTotalBytesRead)
            intTotalBytesRead += intBytesRead
        Loop Until intBytesRead = 0

        Return bytRead
    End Function

    Private Shared Sub WriteAllBytes(ByVal fsFile As IO.FileStream, abytData() As Byte)

        'Reset position to 0
        fsFile.Seek(0, IO.SeekOrigin.Begin)

        ' Write out new data
        fsFile.Write(abytData, 0, abytData.Length)
        ' Truncates to the new length so that no bytes from longer old text remain after the
        ' number.
        fsFile.SetLength(abytData.Length)
    End Sub

End Class
