''' <summary>
''' Holds how a document is fed and processed and turns those settings into a ProcessOptions XML
''' element. The settings are MICR reading mode, endorsing, feed mode and timeout, MICR format code,
''' and three yes/no flags. The shared presets each return a new instance built with the feed
''' timeout constant and the format code 0000. Compile writes the elements in a fixed order and
''' drops Endorse or DocFeedTimeout for particular machine types.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ProcessOptions
    ''' <summary>
    ''' Every preset below uses this as its DocumentFeedTimeout; the Integer constant is converted
    ''' to UInt32 when passed to the constructor.
    ''' </summary>
    Private Const DOCUMENT_FEED_TIMEOUT As Integer = 10000

    Private _ReadMICR As ProcessReadMICR = ProcessReadMICR.E13B
    Private _Endorse As ProcessEndorse

    Private _DocumentFeed As ProcessDocumentFeed
    Private _DocumentFeedTimeout As UInt32

    ''' <summary>
    ''' Compile writes this verbatim as MICRFmtCode; every preset uses 0000.
    ''' </summary>
    Private _MICRFormatCode As String
    Private _DblPickDet As Boolean

    Private _RespondEarly As Boolean
    Private _ScanOnce As Boolean

    Public Property ReadMICR() As ProcessReadMICR
        Get
            Return _ReadMICR
        End Get

        Set(ByVal value As ProcessReadMICR)
            _ReadMICR = value
        End Set
    End Property

    Public Property Endorse() As ProcessEndorse
        Get
            Return _Endorse
        End Get

        Set(ByVal value As ProcessEndorse)
            _Endorse = value
        End Set
    End Property

    Public Property DocumentFeed() As ProcessDocumentFeed
        Get
            Return _DocumentFeed
        End Get

        Set(ByVal value As ProcessDocumentFeed)
            _DocumentFeed = value
        End Set
    End Property

    Public Property DocumentFeedTimeout() As UInt32
        Get
            Return _DocumentFeedTimeout
        End Get

        Set(ByVal value As UInt32)
            _DocumentFeedTimeout = value
        End Set
    End Property

    Public Property MICRFormatCode() As String
        Get
            Return _MICRFormatCode
        End Get

        Set(ByVal value As String)
            _MICRFormatCode = value
        End Set
    End Property

    Public Property DblPickDet() As Boolean
        Get
            Return _DblPickDet
        End Get

        Set(ByVal value As Boolean)
            _DblPickDet = value
        End Set
    End Property

    Public Property RespondEarly() As Boolean
        Get
            Return _RespondEarly
        End Get

        Set(ByVal value As Boolean)
            _RespondEarly = value
        End Set
    End Property

    Public Property ScanOnce() As Boolean
        Get
            Return _ScanOnce
        End Get

        Set(ByVal value As Boolean)
            _ScanOnce = value
        End Set
    End Property

    ''' <summary>
    ''' Every option is required; all presets below pass False for DblPickDet, RespondEarly and
    ''' ScanOnce.
    ''' </summary>
    Public Sub New(ByVal ReadMICR As ProcessReadMICR, ByVal Endorse As ProcessEndorse, ByVal DocumentFeed As ProcessDocumentFeed, ByVal DocumentFeedTimeout As UInt32, ByVal MICRFormatCode As String, ByVal DblPickDet As Boolean, ByVal RespondEarly As Boolean, ByVal ScanOnce As Boolean)
        Me.ReadMICR = ReadMICR
        Me.Endorse = Endorse
        Me.DocumentFeed = DocumentFeed
        Me.DocumentFeedTimeout = DocumentFeedTimeout
        Me.MICRFormatCode = MICRFormatCode
        Me.DblPickDet = DblPickDet
        Me.RespondEarly = RespondEarly
        Me.ScanOnce = ScanOnce
    End Sub

    ''' <summary>
    ''' Reads E13B MICR with manual feed and no endorsing; CheckFrontAndBack is built with the same
    ''' arguments.
    ''' </summary>
    Public Shared ReadOnly Property CheckFront() As ProcessOptions
        Get
            Return New ProcessOptions(ProcessReadMICR.E13B, ProcessEndorse.None, ProcessDocumentFeed.Manual, DOCUMENT_FEED_TIMEOUT, "0000", False, False, False)
        End Get
    End Property

    Public Shared ReadOnly Property CheckFrontAndBack() As ProcessOptions
        Get
            Return New ProcessOptions(ProcessReadMICR.E13B, ProcessEndorse.None, ProcessDocumentFeed.Manual, DOCUMENT_FEED_TIMEOUT, "0000", False, False, False)
        End Get
    End Property

    ''' <summary>
    ''' MagStripe and IDCard both turn MICR reading off and differ only in the feed mode.
    ''' </summary>
    Public Shared ReadOnly Property MagStripe() As ProcessOptions
        Get
            Return New ProcessOptions(ProcessReadMICR.None, ProcessEndorse.None, ProcessDocumentFeed.MagStripe, DOCUMENT_FEED_TIMEOUT, "0000", False, False, False)
        End Get
    End Property

    Public Shared ReadOnly Property IDCard() As ProcessOptions
        Get
            Return New ProcessOptions(ProcessReadMICR.None, ProcessEndorse.None, ProcessDocumentFeed.IDCard, DOCUMENT_FEED_TIMEOUT, "0000", False, False, False)
        End Get
    End Property

    ''' <summary>
    ''' AnyFront reads no MICR while AnyFrontAndBack reads E13B; both accept any feed.
    ''' </summary>
    Public Shared ReadOnly Property AnyFront() As ProcessOptions
        Get
            Return New ProcessOptions(ProcessReadMICR.None, ProcessEndorse.None, ProcessDocumentFeed.Any, DOCUMENT_FEED_TIMEOUT, "0000", False, False, False)
        End Get
    End Property

    Public Shared ReadOnly Property AnyFrontAndBack() As ProcessOptions
        Get
            Return New ProcessOptions(ProcessReadMICR.E13B, ProcessEndorse.None, ProcessDocumentFeed.Any, DOCUMENT_FEED_TIMEOUT, "0000", False, False, False)
        End Get
    End Property

    ''' <summary>
    ''' Returns a ProcessOptions element for the caller to append. strMachineType must not be
    ''' Nothing, and it is compared without regard to case.
    ''' </summary>
    Friend Function Compile(ByVal xdDocument As System.Xml.XmlDocument, ByVal dpProcess As DocumentProcess, ByVal strMachineType As String) As System.Xml.XmlElement
        Dim xeElement As System.Xml.XmlElement = xdDocument.CreateElement("ProcessOptions")

        ' ReadMICR, DocFeed, MICRFmtCode and the three flags are written for every machine type;
        ' only Endorse and DocFeedTimeout depend on it.
        xeElement.AppendChild(CreateTextElement("ReadMICR", GetReadMICR(ReadMICR), xdDocument))

        ' Endorse is omitted for one machine type. For all other machine types, GetEndorse
        ' receives the machine type along with the value.
        If strMachineType.ToUpper <> "EXCELLAIMAGESAFE" Then
            xeElement.AppendChild(CreateTextElement("Endorse", GetEndorse(Endorse, strMachineType), xdDocument))
        End If

        ' A different machine type drops DocFeedTimeout. For every other type the timeout is
        ' written as a plain unsigned number, for example 10000 from the presets.
        If strMachineType.ToUpper <> "EXCELLA" Then
            xeElement.AppendChild(CreateTextElement("DocFeedTimeout", CStr(DocumentFeedTimeout), xdDocument))
        End If

        xeElement.AppendChild(CreateTextElement("DocFeed", GetDocFeed(DocumentFeed), xdDocument))
        xeElement.AppendChild(CreateTextElement("MICRFmtCode", MICRFormatCode, xdDocument))
        ' If is the short-circuit operator and returns String here, so no CStr is needed, unlike
        ' the IIf in ImageSettings.Compile; each flag is written as YES or NO.
        xeElement.AppendChild(CreateTextElement("DblPickDet", If(DblPickDet, "YES", "NO"), xdDocument))
        xeElement.AppendChild(CreateTextElement("RespondEarly", If(RespondEarly, "YES", "NO"), xdDocument))
        xeElement.AppendChild(CreateTextElement("ScanOnce", If(ScanOnce, "YES", "NO"), xdDocument))

        Return xeElement
    End Function
End Class
