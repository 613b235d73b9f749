' Parses XML reply elements into plain result objects. CommandStatus, DocumentInfo, ImagesInfo and
' MSRInfo each take an XmlElement in a Friend constructor and copy the child elements they
' recognise into public properties, while KVError and ImageInfo only hold values taken from
' numbered children. Named children are read in one pass, so unknown names are ignored and a
' repeated name keeps its last value. Lists are then built in a second pass that relies on a count
' read in the first pass and looks up children whose names end in a 1-based suffix.
Imports System.Xml

''' <summary>
''' Error storage class
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class KVError
    ''' <summary>
    ''' Numeric code read from a KVErrCodeN element by CommandStatus; ErrorValue holds the matching
    ''' KVErrValN text.
    ''' </summary>
    Public Property ErrorNo As UInt32
    Public Property ErrorValue As String

    ''' <summary>
    ''' Friend, so entries are only created inside this assembly, in practice by the CommandStatus
    ''' parser.
    ''' </summary>
    Friend Sub New(ByVal uintNumber As UInt32, ByVal strValue As String)
        Me.ErrorNo = uintNumber
        Me.ErrorValue = strValue
    End Sub
End Class

''' <summary>
''' Command status class
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class CommandStatus
    Public Property BadData As String
    Public Property CheckDS As Boolean
    Public Property ResponseType As String
    Public Property ReturnCode As UInt32
    Public Property ReturnMsg As String
    ''' <summary>
    ''' Comes from the KVErrCnt element, not from counting error children, and it sets how many
    ''' KVError entries the constructor reads.
    ''' </summary>
    Public Property ErrorCount As UInt32
    Public Property Errors As List(Of KVError)

    Friend Sub New(ByVal xeElement As XmlElement)
        Dim xeChild As XmlElement
        ' Each child node is cast to XmlElement. Names not listed below are skipped, and a
        ' repeated name overwrites the earlier value.
        For Each xeChild In xeElement
            Select Case xeChild.Name
                Case "BadData" : BadData = xeChild.InnerText
                Case "CheckDS" : CheckDS = ParseTrueFalse(xeChild.InnerText)
                Case "ResponseType" : ResponseType = xeChild.InnerText
                ' UInt32.Parse throws FormatException on non-numeric text and OverflowException on
                ' negative or too-large values, which aborts construction.
                Case "KVErrCnt" : ErrorCount = UInt32.Parse(xeChild.InnerText)
                Case "ReturnCode" : ReturnCode = UInt32.Parse(xeChild.InnerText)
                Case "ReturnMsg" : ReturnMsg = xeChild.InnerText
            End Select
        Next
        Errors = New List(Of KVError)
        ' UInteger minus Integer is evaluated as Long, so a count of 0, or a missing KVErrCnt,
        ' gives an upper bound of -1 and no passes. A count of 2 reads KVErrCode1/KVErrVal1 and
        ' then KVErrCode2/KVErrVal2.
        For i As Integer = 0 To ErrorCount - 1
            ' Item returns the first direct child with that exact name. If any pair up to the
            ' count is absent, Item gives Nothing and reading InnerText throws.
            Errors.Add(New KVError(UInt32.Parse(xeElement.Item("KVErrCode" & (i + 1)).InnerText), _
                        xeElement.Item("KVErrVal" & (i + 1)).InnerText))
        Next
    End Sub
End Class

''' <summary>
''' Document info class
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class DocumentInfo
    Public Property DocUnits As DocumentUnits
    Public Property DocHeight As UInt32
    Public Property DocWidth As UInt32
    Public Property MICRFont As MICRFont
    Public Property MICRRaw As String

    Friend Sub New(ByVal xeElement As XmlElement)
        Dim xeChild As XmlElement
        ' Uses the same one-pass name match as CommandStatus. An absent child leaves its property
        ' at the type's default value.
        For Each xeChild In xeElement
            Select Case xeChild.Name
                Case "DocUnits" : DocUnits = ParseDocumentUnits(xeChild.InnerText)
                Case "DocHeight" : DocHeight = UInt32.Parse(xeChild.InnerText)
                Case "DocWidth" : DocWidth = UInt32.Parse(xeChild.InnerText)
                Case "MICRFont" : MICRFont = ParseMICRFont(xeChild.InnerText)
                Case "MICRRaw" : MICRRaw = xeChild.InnerText
            End Select
        Next
    End Sub
End Class

''' <summary>
''' Image info
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ImageInfo
    Public Property SHAKey As String
    Public Property ImageSize As UInt32
    Public Property ImageURL As String

    Friend Sub New(ByVal strSHAKey As String, ByVal uintImageSize As UInt32, ByVal strImageURL As String)
        Me.SHAKey = strSHAKey
        Me.ImageSize = uintImageSize
        Me.ImageURL = strImageURL
    End Sub
End Class

''' <summary>
''' Image infos
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ImagesInfo
    Public Property NumImages As UInt32
    Public Property Images As List(Of ImageInfo)

    Friend Sub New(ByVal xeElement As XmlElement)
        ' The count comes only from the child named Number. Without that child, NumImages stays 0
        ' and the list stays empty.
        Images = New List(Of ImageInfo)
        Dim xeChild As XmlElement
        For Each xeChild In xeElement
            Select Case xeChild.Name
                Case "Number" : NumImages = UInt32.Parse(xeChild.InnerText)
            End Select
        Next
        Images.Clear()

        ' With Number = 2 this reads ImageSHA1Key1, ImageSize1 and ImageURL1, then the same three
        ' names with suffix 2.
        For i As Integer = 0 To (NumImages) - 1
            ' All three numbered children must exist for every index up to the count. ImageSize
            ' must also parse as a UInt32, or construction fails.
            Images.Add(New ImageInfo(xeElement.Item("ImageSHA1Key" & (i + 1)).InnerText, _
                                                      UInt32.Parse(xeElement.Item("ImageSize" & (i + 1)).InnerText), _
                                                      xeElement.Item("ImageURL" & (i + 1)).InnerText))
        Next
    End Sub

End Class

''' <summary>
''' Represents all magstripe data and status from the device.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class MSRInfo
    Public Property CardType As CardType
    Public Property MagnePrintData As String
    Public Property MagnePrintStatus As String
    Public Property TrackData1 As String
    Public Property TrackData2 As String
    Public Property TrackData3 As String
    Public Property TrackStatus1 As TrackStatus
    Public Property TrackStatus2 As TrackStatus
    Public Property TrackStatus3 As TrackStatus

    ''' <summary>
    ''' Properties whose element is missing stay at their type's default, for example Nothing for
    ''' the string fields.
    ''' </summary>
    Friend Sub New(ByVal xeElement As XmlElement)
        For Each xeChild As XmlElement In xeElement
            Select Case xeChild.Name
                ' The child named Number, not an element called CardType, supplies the card type.
                Case "Number" : Me.CardType = ParseCardType(xeChild.InnerText)
                Case "MPData" : MagnePrintData = xeChild.InnerText
                Case "MPStatus" : MagnePrintStatus = xeChild.InnerText
                Case "TrackData1" : TrackData1 = xeChild.InnerText
                Case "TrackData2" : TrackData2 = xeChild.InnerText
                Case "TrackData3" : TrackData3 = xeChild.InnerText
                Case "TrackStatus1" : TrackStatus1 = ParseTrackStatus(xeChild.InnerText)
                Case "TrackStatus2" : TrackStatus2 = ParseTrackStatus(xeChild.InnerText)
                Case "TrackStatus3" : TrackStatus3 = ParseTrackStatus(xeChild.InnerText)
            End Select
        Next
    End Sub
End Class
