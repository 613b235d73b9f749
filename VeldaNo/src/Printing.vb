''' <summary>
''' Describes endorser print text for each side of a document and turns it into an Endorser XML
''' element whose content depends on the machine type. PrintData holds one side's message, font,
''' style and font type, and Printing pairs a Front and a Back PrintData with a print rate. Compile
''' picks which fields to write by machine type and returns Nothing for types it does not handle, so
''' callers must check the result before appending it.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class PrintData
    Private _Message As String
    Private _Font As PrintFont
    Private _Style As PrintStyle
    Private _FontType As FontType

    Public Property Message() As String
        Get
            Return _Message
        End Get

        Set(ByVal value As String)
            _Message = value
        End Set
    End Property

    Public Property Font() As PrintFont
        Get
            Return _Font
        End Get

        Set(ByVal value As PrintFont)
            _Font = value
        End Set
    End Property

    Public Property Style() As PrintStyle
        Get
            Return _Style
        End Get

        Set(ByVal value As PrintStyle)
            _Style = value
        End Set
    End Property

    Public Property FontType() As FontType
        Get
            Return _FontType
        End Get

        Set(ByVal value As FontType)
            _FontType = value
        End Set
    End Property

    Public Sub New(ByVal Message As String, ByVal Font As PrintFont, ByVal Style As PrintStyle, ByVal FontType As FontType)
        Me.Message = Message
        Me.Font = Font
        Me.Style = Style
        Me.FontType = FontType
    End Sub

    ''' <summary>
    ''' Returns a new instance on each read, with an empty message, small font, normal style and the
    ''' internal font type.
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As PrintData
        Get
            Return New PrintData(String.Empty, PrintFont.Small, PrintStyle.Normal, VeldaNo.FontType.Internal)
        End Get
    End Property
End Class

<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class Printing
    Private _Front As PrintData
    Private _Back As PrintData
    Private _PrintRate As UInt32

    Public Property Front() As PrintData
        Get
            Return _Front
        End Get

        Set(ByVal value As PrintData)
            _Front = value
        End Set
    End Property

    Public Property Back() As PrintData
        Get
            Return _Back
        End Get

        Set(ByVal value As PrintData)
            _Back = value
        End Set
    End Property

    Public Property PrintRate() As UInt32
        Get
            Return _PrintRate
        End Get

        Set(ByVal value As UInt32)
            _PrintRate = value
        End Set
    End Property

    Public Sub New(ByVal Front As PrintData, ByVal Back As PrintData, ByVal PrintRate As UInt32)
        Me.Front = Front
        Me.Back = Back
        Me.PrintRate = PrintRate
    End Sub

    Public Shared ReadOnly Property [Default]() As Printing
        Get
            ' PrintData.Default is read twice, so Front and Back are separate objects and editing
            ' one side does not change the other.
            Return New Printing(PrintData.Default, PrintData.Default, 100)
        End Get
    End Property

    ''' <summary>
    ''' For the machine types handled below, Front and Back must not be Nothing because their
    ''' members are read without a check. strMachineType must not be Nothing either.
    ''' </summary>
    Friend Function Compile(ByVal xdDocument As System.Xml.XmlDocument, ByVal dpProcess As DocumentProcess, ByVal strMachineType As String) As System.Xml.XmlElement
        Dim xeElement As System.Xml.XmlElement

        Select Case strMachineType.ToUpper
            ' This machine type uses only the Back side: its font type, message and font, with no
            ' style, rate or front data.
            Case "EXCELLA"
                xeElement = xdDocument.CreateElement("Endorser")
                xeElement.AppendChild(CreateTextElement("FontType", GetFontType(Back.FontType), xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintData", Back.Message, xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintFont", GetPrintFont(Back.Font), xdDocument))

            ' Both sides are written here, Back under the plain names and Front under the names
            ' containing Front, plus the print rate; FontType is not written.
            Case "STX", "EXCELLASTX"
                xeElement = xdDocument.CreateElement("Endorser")
                xeElement.AppendChild(CreateTextElement("PrintData", Back.Message, xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintFrontData", Front.Message, xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintFont", GetPrintFont(Back.Font), xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintFrontFont", GetPrintFont(Front.Font), xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintStyle", GetPrintStyle(Back.Style), xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintFrontStyle", GetPrintStyle(Front.Style), xdDocument))
                xeElement.AppendChild(CreateTextElement("PrintRate", CStr(PrintRate), xdDocument))

            ' Any other machine type gets no Endorser element at all.
            Case Else
                Return Nothing
        End Select

        Return xeElement
    End Function
End Class
