Imports System.IO

Module modCsv
    ' Functions for reading and writing CSV files to and from DataTables

    Public Function ReadCsvToDataTable(sStream As Stream, blnContainsHeader As Boolean) As DataTable
        Return ReadCsvToDataTable(sStream, "", blnContainsHeader)
    End Function
    Public Function ReadCsvToDataTable(sStream As Stream, strTableName As String, blnContainsHeader As Boolean) As DataTable
        ' Parse a CSV file and import it into a DataTable.
        Dim dtReturn As New DataTable(strTableName)
        Dim strHeaderLine As String
        Dim lstHeaderFields As List(Of String)
        Dim strField As String

        ' Disposing the reader at the end also closes sStream.
        Using srStream As New StreamReader(sStream)
            If blnContainsHeader AndAlso Not srStream.EndOfStream Then
                strHeaderLine = srStream.ReadLine()
                lstHeaderFields = ParseCsvLine(strLine:=strHeaderLine)
                For Each strField In lstHeaderFields
                    ' Every header column holds strings; a repeated header name makes Columns.Add
                    ' throw.
                    dtReturn.Columns.Add(New DataColumn(strField, GetType(String)))
                Next
            Else
                ' Without a header, or with an empty stream, columns come only from the padding below.
                lstHeaderFields = New List(Of String)
            End If

            ' Each line is one record, but a quoted field may hold line breaks: while the quotes
            ' are open at the end of a line, the next line belongs to the same record.
            Do Until srStream.EndOfStream
                Dim strLine As String = srStream.ReadLine
                Do While strLine.Count(Function(c) c = """"c) Mod 2 = 1 AndAlso Not srStream.EndOfStream
                    strLine &= vbCrLf & srStream.ReadLine
                Loop
                If strLine.Length > 0 Then
                    Dim lstFields As List(Of String) = ParseCsvLine(strLine:=strLine)
                    If lstFields.Count > lstHeaderFields.Count Then
                        ' File had more fields than the header.  Pad the header
                        ' with extra field names and matching columns.
                        For i As Integer = lstHeaderFields.Count To lstFields.Count - 1
                            ' Example: a 2-field header and a 4-field row add Field3 and Field4.
                            lstHeaderFields.Add("Field" & (i + 1))
                            dtReturn.Columns.Add(New DataColumn("Field" & (i + 1)))
                        Next
                    End If
                    ' A row shorter than the column list leaves its remaining cells null.
                    dtReturn.Rows.Add(lstFields.ToArray)
                End If
            Loop
        End Using

        Return dtReturn
    End Function

    ''' <summary>
    ''' Disposing the writer also closes sStream.
    ''' </summary>
    Public Sub WriteDataTableToCsv(sStream As Stream, dtData As DataTable, blnIncludeHeader As Boolean)
        ' Write data in a DataTable to a CSV file.
        Using swStream As New StreamWriter(sStream)
            If blnIncludeHeader Then
                ' Write the column names as a header line.
                Dim lstFields As New List(Of String)
                For i As Integer = 0 To dtData.Columns.Count - 1
                    lstFields.Add(dtData.Columns(i).ColumnName)
                Next
                WriteCsvLine(swCsvOutput:=swStream, lstFields:=lstFields)
            End If

            ' Write each row in the table out to the stream
            For iRow As Integer = 0 To dtData.Rows.Count - 1
                Dim lstFields As New List(Of String)
                Dim drRow As DataRow = dtData.Rows(iRow)
                For iColumn As Integer = 0 To dtData.Columns.Count - 1
                    ' Nulls are written as empty fields, so they read back as empty strings.
                    If drRow.IsNull(iColumn) Then
                        lstFields.Add("")
                    Else
                        lstFields.Add(drRow(iColumn))
                    End If
                Next
                WriteCsvLine(swCsvOutput:=swStream, lstFields:=lstFields)
            Next

            swStream.Flush()
        End Using
    End Sub

    Private Sub WriteCsvLine(ByRef swCsvOutput As StreamWriter, lstFields As List(Of String))
        Dim strLine As String = ""
        Dim blnFirst As Boolean = True

        For Each strPhrase As String In lstFields
            ' Example: fields a and b,c give the line a,"b,c".
            strLine &= (If(blnFirst, "", ",") & EscapeCsvEntry(strData:=strPhrase))
            blnFirst = False
        Next

        swCsvOutput.WriteLine(strLine)
    End Sub

    ''' <summary>
    ''' Example: He said "hi" becomes "He said ""hi""".
    ''' </summary>
    Private Function EscapeCsvEntry(strData As String) As String
        ' Make sure strData is compatible with CSV files.
        ' If needed, wrap the phrase in quotes so it keeps its commas and quotes.
        Dim blnQuote As Boolean = False
        Dim strReturn As String = strData

        ' Double any quotes in the string
        If strData.Contains("""") Then
            blnQuote = True
            strReturn = strReturn.Replace("""", """""")
        End If

        ' Quote it if there are any internal commas or line breaks
        If strData.Contains(",") OrElse strData.Contains(vbCr) OrElse strData.Contains(vbLf) Then
            blnQuote = True
        End If

        ' Quote the string if it was determined to need it
        If blnQuote Then
            strReturn = """" & strReturn & """"
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Example: a,"b,""c""",d parses to a | b,"c" | d.
    ''' </summary>
    Private Function ParseCsvLine(strLine As String) As List(Of String)
        ' Parse a line of a CSV file into fields in a List (of String)
        Dim strThisPhrase As String = ""
        Dim lstReturn As New List(Of String)
        ' This is going to go character by character.....
        Dim blnInQuotes As Boolean
        ' The quote flag flips on every quote character, so a doubled quote inside a quoted field
        ' leaves it set.
        For Each chrCharacter As Char In strLine.ToCharArray
            If chrCharacter = "," And Not blnInQuotes Then
                ' boundary
                If strThisPhrase.StartsWith("""") And strThisPhrase.EndsWith("""") And strThisPhrase.Length >= 2 Then
                    strThisPhrase = strThisPhrase.Substring(1, strThisPhrase.Length - 2)
                    strThisPhrase = strThisPhrase.Replace("""""", """")
                End If
                lstReturn.Add(strThisPhrase)
                strThisPhrase = ""
            Else
                If chrCharacter = """"c Then blnInQuotes = Not blnInQuotes
                ' Add the character
                strThisPhrase &= chrCharacter
            End If
        Next
        ' Handle the last phrase on the line.
        If strThisPhrase.StartsWith("""") And strThisPhrase.EndsWith("""") And strThisPhrase.Length >= 2 Then
            strThisPhrase = strThisPhrase.Substring(1, strThisPhrase.Length - 2)
            strThisPhrase = strThisPhrase.Replace("""""", """")
        End If

        ' Always adds the last field: an empty line gives one empty field, and "a," gives two.
        lstReturn.Add(strThisPhrase)

        Return lstReturn
    End Function

End Module
