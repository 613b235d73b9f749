' Holds one scanned item's fields and its front and rear images, and writes the item out in two
' XML forms. SetFrontImage and SetBackImage re-encode bitmaps to JPEG bytes and store them on the
' record. Both image arrays must be set before Signature is read or SaveAifRaw runs, because those
' members use the arrays without checking for Nothing. SaveAifIntermediate serializes the whole
' object with XmlSerializer, which reads Signature and so computes an HMAC-SHA512 over the text
' fields and both images at save time. SaveAifRaw instead builds a fixed ITEM element by hand,
' zero-padding the domicile and account fields and writing the images as Base64.
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

<Serializable(), XmlRoot("AifEntry")> _
Public Class AifRecord

    Public Property ExAuxDom() As String

    Public Property AuxDom() As String

    Public Property BSB() As String

    Public Property Account() As String

    Public Property TransactionCode() As String

    Public Property Amount() As Decimal

    Public Property MicrRepaired() As Boolean

    Public Property CustRecordID() As String

    Public Property DocumentType() As DocumentTypeEnum

    Public Property AifAppointerBranchID() As String

    Public Property AifAppointerBranchName() As String

    Public Property MicrLine() As String

    Public Property FrontImage() As Byte()

    Public Property BackImage() As Byte()

    ''' <summary>
    ''' The setter is empty because XmlSerializer only writes public read/write properties. It lets
    ''' the computed signature appear in the intermediate file, and any value read back during
    ''' deserialization is discarded.
    ''' </summary>
    Public Property Signature() As String
        Get
            Return GetSignature()
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Stores the bitmap as encoded JPEG bytes rather than as a Bitmap, so the record serializes as
    ''' a plain byte array.
    ''' </summary>
    Public Sub SetFrontImage(ByVal bBitmap As Bitmap)
        FrontImage = ConvertImage(bBitmap)
    End Sub

    Public Sub SetBackImage(ByVal bBitmap As Bitmap)
        BackImage = ConvertImage(bBitmap)
    End Sub

    ''' <summary>
    ''' Writes every public property, including the byte arrays as Base64 and a freshly computed
    ''' Signature. FileMode.Create replaces any existing file, and FileShare.None blocks other
    ''' access while writing.
    ''' </summary>
    Public Sub SaveAifIntermediate(ByVal strFileName As String)
        Dim xsRecordSerializer As New XmlSerializer(GetType(AifRecord))

        Using fsRecordStream As New IO.FileStream(strFileName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            xsRecordSerializer.Serialize(fsRecordStream, Me)
        End Using

    End Sub

    ''' <summary>
    ''' Builds a pipe-delimited string of the text fields in a fixed order and hashes it together
    ''' with both images. A null field is left empty but its separator is kept, so field positions
    ''' never shift. Any change to field order, separators or value formatting changes the resulting
    ''' signature.
    ''' </summary>
    Private Function GetSignature() As String
        Dim sbData As New System.Text.StringBuilder
        Dim bytHeaderData, bytFinalData, bytSignature As Byte()
        Dim utf8 As New UTF8Encoding(False)

        If (ExAuxDom IsNot Nothing) Then sbData.Append(ExAuxDom)
        sbData.Append("|")
        If (AuxDom IsNot Nothing) Then sbData.Append(AuxDom)
        sbData.Append("|")
        If (BSB IsNot Nothing) Then sbData.Append(BSB)
        sbData.Append("|")
        If (Account IsNot Nothing) Then sbData.Append(Account)
        sbData.Append("|")
        If (TransactionCode IsNot Nothing) Then sbData.Append(TransactionCode)
        ' Amount and MicrRepaired go in through their default ToString forms, for example True
        ' becomes "True", so the signature depends on how these values format.
        sbData.Append("|" & Amount.ToString() & "|" & MicrRepaired.ToString & "|")
        If (CustRecordID IsNot Nothing) Then sbData.Append(CustRecordID)
        sbData.Append("|" & DocumentType.ToString() & "|")
        If (AifAppointerBranchID IsNot Nothing) Then sbData.Append(AifAppointerBranchID)
        sbData.Append("|")
        If (AifAppointerBranchName IsNot Nothing) Then sbData.Append(AifAppointerBranchName)
        sbData.Append("|")
        If (MicrLine IsNot Nothing) Then sbData.Append(MicrLine)

        ' UTF-8 is used without a byte order mark, so the header bytes are exactly the characters
        ' built above.
        bytHeaderData = utf8.GetBytes(sbData.ToString())

        ' Concatenate all the data
        ReDim bytFinalData(bytHeaderData.Length + FrontImage.Length + BackImage.Length - 1)
        ' The buffer holds the header, then the front image, then the rear image, each copied
        ' where the previous one ends. For example, a 40-byte header with 1000- and 800-byte
        ' images gives an 1840-byte buffer, with the rear image starting at offset 1040.
        Array.Copy(bytHeaderData, 0, bytFinalData, 0, bytHeaderData.Length)
        Array.Copy(FrontImage, 0, bytFinalData, bytHeaderData.Length, FrontImage.Length)
        Array.Copy(BackImage, 0, bytFinalData, bytHeaderData.Length + FrontImage.Length, BackImage.Length)

        Dim bytKey As Byte() = utf8.GetBytes("SIGNING_KEY_PLACEHOLDER")

        Using hmac512 As New System.Security.Cryptography.HMACSHA512(bytKey)
            bytSignature = hmac512.ComputeHash(bytFinalData)
        End Using

        ' The 64-byte HMAC-SHA512 result comes back as an 88-character Base64 string.
        Return System.Convert.ToBase64String(bytSignature)

    End Function

    ''' <summary>
    ''' Emits a flat ITEM element with a fixed child order. An optional field that is empty still
    ''' gets an empty element, so each tag appears; the exception is DOCTYPE, which is written only
    ''' for Debit and Credit.
    ''' </summary>
    Public Sub SaveAifRaw(ByVal strFileName As String)
        Dim xwsSettings As New XmlWriterSettings()
        Dim xdDocument As New XmlDocument()
        Dim xeRecord As XmlElement = xdDocument.CreateElement("ITEM")

        ' For a cheque, a lone domicile value is always written into AUXDOM and EXAUXDOM is left
        ' empty. An ExAuxDom-only item keeps its 11-digit padding inside AUXDOM, while an
        ' AuxDom-only item uses 9 digits. Other document types keep each value in its own element.
        If (DocumentType = ExcellaWedge.DocumentTypeEnum.Cheque) Then
            If (Not String.IsNullOrEmpty(ExAuxDom) AndAlso String.IsNullOrEmpty(AuxDom)) Then
                ' Transalte to AUXDOM and EXAUXDOM
                xeRecord.AppendChild(xdDocument.CreateElement("EXAUXDOM"))
                xeRecord.AppendChild(CreateTextElement(xdDocument, "AUXDOM", AifRecord.RightAlignZeroFill(ExAuxDom, 11)))
            ElseIf (String.IsNullOrEmpty(ExAuxDom) AndAlso Not String.IsNullOrEmpty(AuxDom)) Then
                ' Transalte to AUXDOM and EXAUXDOM
                xeRecord.AppendChild(xdDocument.CreateElement("EXAUXDOM"))
                xeRecord.AppendChild(CreateTextElement(xdDocument, "AUXDOM", AifRecord.RightAlignZeroFill(AuxDom, 9)))
            ElseIf (Not String.IsNullOrEmpty(ExAuxDom) AndAlso Not String.IsNullOrEmpty(AuxDom)) Then
                xeRecord.AppendChild(CreateTextElement(xdDocument, "EXAUXDOM", AifRecord.RightAlignZeroFill(ExAuxDom, 11)))
                xeRecord.AppendChild(CreateTextElement(xdDocument, "AUXDOM", AifRecord.RightAlignZeroFill(AuxDom, 9)))
            ElseIf (String.IsNullOrEmpty(ExAuxDom) AndAlso String.IsNullOrEmpty(AuxDom)) Then
                xeRecord.AppendChild(xdDocument.CreateElement("EXAUXDOM"))
                xeRecord.AppendChild(xdDocument.CreateElement("AUXDOM"))
            End If
        Else
            If (Not String.IsNullOrEmpty(ExAuxDom)) Then
                xeRecord.AppendChild(CreateTextElement(xdDocument, "EXAUXDOM", AifRecord.RightAlignZeroFill(ExAuxDom, 11)))
            Else
                xeRecord.AppendChild(xdDocument.CreateElement("EXAUXDOM"))
            End If

            If (Not String.IsNullOrEmpty(AuxDom)) Then
                xeRecord.AppendChild(CreateTextElement(xdDocument, "AUXDOM", AifRecord.RightAlignZeroFill(AuxDom, 9)))
            Else
                xeRecord.AppendChild(xdDocument.CreateElement("AUXDOM"))
            End If
        End If

        xeRecord.AppendChild(CreateTextElement(xdDocument, "BSB", BSB))
        ' Account must not be Nothing, because RightAlignZeroFill reads its length. For example,
        ' "12345" becomes 18 zeros followed by 12345.
        xeRecord.AppendChild(CreateTextElement(xdDocument, "ACCOUNT", AifRecord.RightAlignZeroFill(Account, 23)))
        If (Not String.IsNullOrEmpty(TransactionCode)) Then
            xeRecord.AppendChild(CreateTextElement(xdDocument, "TRANCODE", TransactionCode))
        Else
            xeRecord.AppendChild(xdDocument.CreateElement("TRANCODE"))
        End If
        ' Converts the amount to whole cents, so 12.34 becomes "1234".
        xeRecord.AppendChild(CreateTextElement(xdDocument, "AMOUNT", (Amount * CDec(100)).ToString("0")))
        If (MicrRepaired) Then
            xeRecord.AppendChild(CreateTextElement(xdDocument, "CUST_REP_IND", "1"))
        Else
            xeRecord.AppendChild(CreateTextElement(xdDocument, "CUST_REP_IND", "0"))
        End If

        If (Not String.IsNullOrEmpty(CustRecordID)) Then
            xeRecord.AppendChild(CreateTextElement(xdDocument, "CUST_REC_ID", CustRecordID))
        Else
            xeRecord.AppendChild(xdDocument.CreateElement("CUST_REC_ID"))
        End If

        Select Case DocumentType
            Case ExcellaWedge.DocumentTypeEnum.Debit
                xeRecord.AppendChild(CreateTextElement(xdDocument, "DOCTYPE", "DBT"))
                Exit Select
            Case ExcellaWedge.DocumentTypeEnum.Credit
                xeRecord.AppendChild(CreateTextElement(xdDocument, "DOCTYPE", "CRT"))
                Exit Select
        End Select

        If (Not String.IsNullOrEmpty(AifAppointerBranchID)) Then
            xeRecord.AppendChild(CreateTextElement(xdDocument, "CUST_BCH_ID", AifAppointerBranchID))
        Else
            xeRecord.AppendChild(xdDocument.CreateElement("CUST_BCH_ID"))
        End If

        If (Not String.IsNullOrEmpty(AifAppointerBranchName)) Then
            xeRecord.AppendChild(CreateTextElement(xdDocument, "CUST_BCH_NAME", AifAppointerBranchName))
        Else
            xeRecord.AppendChild(xdDocument.CreateElement("CUST_BCH_NAME"))
        End If

        If (Not String.IsNullOrEmpty(MicrLine)) Then
            xeRecord.AppendChild(CreateTextElement(xdDocument, "MICRSTRING", MicrLine))
        Else
            xeRecord.AppendChild(xdDocument.CreateElement("MICRSTRING"))
        End If

        xeRecord.AppendChild(xdDocument.CreateElement("OCRSTRING"))
        xeRecord.AppendChild(CreateTextElement(xdDocument, "FRONTIMAGE", Convert.ToBase64String(FrontImage)))
        xeRecord.AppendChild(CreateTextElement(xdDocument, "REARIMAGE", Convert.ToBase64String(BackImage)))

        xdDocument.AppendChild(xeRecord)

        ' The file has no BOM and no XML declaration, and it uses single-space indentation.
        ' Newlines inside text values are written as character entities so they survive the
        ' indented layout.
        xwsSettings.Encoding = New UTF8Encoding(False)
        xwsSettings.Indent = True
        xwsSettings.IndentChars = " "
        xwsSettings.NewLineHandling = NewLineHandling.Entitize
        xwsSettings.NewLineOnAttributes = False
        xwsSettings.OmitXmlDeclaration = True

        Using xwWriter As XmlWriter = XmlWriter.Create(strFileName, xwsSettings)
            xdDocument.Save(xwWriter)
        End Using

    End Sub

    ''' <summary>
    ''' Re-encodes the bitmap as JPEG at quality 30 with a colour-depth parameter of 8, trading
    ''' image fidelity for a smaller payload.
    ''' </summary>
    Private Shared Function ConvertImage(ByVal bBitmap As Bitmap) As Byte()
        Dim iCodecParams As New EncoderParameters(2)
        Dim iceEncoder As ImageCodecInfo = GetCodec(ImageFormat.Jpeg)

        iCodecParams.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.ColorDepth, 8L)
        iCodecParams.Param(1) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 30L)

        Using bsImage As New System.IO.MemoryStream()
            bBitmap.Save(bsImage, iceEncoder, iCodecParams)
            Return bsImage.ToArray()
        End Using

    End Function

    ''' <summary>
    ''' Finds the installed encoder whose FormatID matches the format's GUID. When none matches it
    ''' returns Nothing, and ConvertImage passes that straight on to Bitmap.Save.
    ''' </summary>
    Private Shared Function GetCodec(ByVal ifFormat As ImageFormat) As ImageCodecInfo
        Dim iceEncoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
        Dim iceEncoder As ImageCodecInfo

        For Each iceEncoder In iceEncoders
            If iceEncoder.FormatID = ifFormat.Guid Then
                Return iceEncoder
            End If
        Next

        Return Nothing

    End Function

    Private Shared Function CreateTextElement(ByVal xdDocument As XmlDocument, ByVal strName As String, _
                                              ByVal strValue As String) As XmlElement
        Dim xeElement As XmlElement = xdDocument.CreateElement(strName)

        xeElement.AppendChild(xdDocument.CreateTextNode(strValue))

        Return xeElement
    End Function

    ''' <summary>
    ''' Pads on the left with zeros up to intLength, or keeps only the rightmost intLength
    ''' characters when the value is longer. For example, ("1234", 9) gives "000001234" and
    ''' ("1234567890123", 11) gives "34567890123". intcount is clamped at zero so the long case adds
    ''' no zeros.
    ''' </summary>
    Private Shared Function RightAlignZeroFill(ByVal strData As String, ByVal intLength As Integer) As String
        Dim intcount As Int32 = System.Math.Max(intLength - strData.Length, 0)

        If (strData.Length > intLength) Then
            strData = strData.Substring(strData.Length - intLength, intLength)
        End If

        Return New String("0"c, intcount) & strData

    End Function

End Class
