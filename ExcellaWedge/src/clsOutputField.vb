''' <summary>
''' Holds formatting settings for one output field. Character settings are stored as Short character
''' codes rather than Char.
''' </summary>
Class clsOutputField
    ''' <summary>
    ''' Name starts empty and is set only by the String constructors or the Name setter, so a field
    ''' built with New(Boolean) reads "" until a caller assigns it.
    ''' </summary>
    Private m_strName As String = ""
    ''' <summary>
    ''' The 999 default applies whichever short constructor runs; nothing in this class clamps
    ''' MaxLength, so zero or negative values are kept exactly as given.
    ''' </summary>
    Private m_intMaxLength As Integer = 999
    ''' <summary>
    ''' IsFill and FillLength are stored independently: turning IsFill on does not give FillLength a
    ''' value, so it stays 0 unless set separately.
    ''' </summary>
    Private m_blnFill As Boolean = False
    Private m_intFillLength As Integer = 0
    ''' <summary>
    ''' The default fill code 32 matches the OldChar and NewChar defaults below.
    ''' </summary>
    Private m_charFillChar As Short = 32
    ''' <summary>
    ''' FillDirection is a plain Integer defaulting to -1, and no range is checked here, so any
    ''' value passes through to code that reads it.
    ''' </summary>
    Private m_intFillDirection As Integer = -1
    ''' <summary>
    ''' These five switches are independent, all start False, and no setter here changes another.
    ''' </summary>
    Private m_blnRemoveDashes As Boolean = False
    Private m_blnRemoveSpaces As Boolean = False
    Private m_blnRemoveLeadingZeros As Boolean = False
    Private m_blnRemoveChars As Boolean = False
    Private m_blnReplace As Boolean = False
    ''' <summary>
    ''' OldChar and NewChar share the default 32, so turning IsReplace on without setting either
    ''' leaves the old and new codes equal.
    ''' </summary>
    Private m_charOld As Short = 32
    Private m_charNew As Short = 32
    ''' <summary>
    ''' The delimiter and FormatsBetweenSplits keep their defaults (45 and "&lt;9&gt;") even while
    ''' IsSplit is False, so they are already present if splitting is turned on later.
    ''' </summary>
    Private m_blnIsSplit As Boolean = False
    Private m_charSplitDelimeter As Short = 45
    Private m_strFormatsBetweenSplits As String = "<9>"
    Private m_blnIsDefault As Boolean = False
    ''' <summary>
    ''' TruncateFrom defaults to 0, and like the other Integer settings it is stored without a range
    ''' check.
    ''' </summary>
    Private m_intTruncateFrom As Integer = 0

    ''' <summary>
    ''' New(True) and New("name") pick different overloads by argument type. The Boolean one leaves
    ''' Name empty.
    ''' </summary>
    Public Sub New(ByVal blnIsDefault As Boolean)
        ' Only IsDefault is set, so every other setting keeps its field initializer, for example
        ' MaxLength 999 and FormatsBetweenSplits "<9>".
        m_blnIsDefault = blnIsDefault
    End Sub
    Public Sub New(ByVal strName As String)
        ' IsDefault stays False on this path, so only the Boolean overload or the full constructor
        ' can create a default field.
        m_strName = strName
    End Sub
    ''' <summary>
    ''' All settings are passed by position. Callers must keep this exact argument order, because
    ''' several neighbouring parameters share a type and a swap would not be caught.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal intMaxlength As Integer, ByVal blnFill As Boolean, _
                   ByVal intFillLenth As Integer, ByVal charFillChar As Short, ByVal intFillDirection As Integer, _
                   ByVal blnRemoveDashes As Boolean, ByVal blnRemoveSpaces As Boolean, ByVal blnRemoveLeadingZeros As Boolean, _
                   ByVal blnRemoveChars As Boolean, ByVal blnReplace As Boolean, ByVal charOld As Short, ByVal charNew As Short, _
                   ByVal blnIsSplit As Boolean, ByVal charSplitDelimeter As Short, ByVal strFormatsBetweenSplits As String, _
                   ByVal blnIsDefault As Boolean, ByVal intTruncateFrom As Integer)

        ' All 18 fields are assigned here, so none of the initializers above survive this
        ' constructor; passing Nothing for strFormatsBetweenSplits, for instance, replaces "<9>"
        ' with Nothing.
        m_strName = strName
        m_intMaxLength = intMaxlength
        m_blnFill = blnFill
        m_intFillLength = intFillLenth
        m_charFillChar = charFillChar
        m_intFillDirection = intFillDirection
        m_blnRemoveDashes = blnRemoveDashes
        m_blnRemoveSpaces = blnRemoveSpaces
        m_blnRemoveLeadingZeros = blnRemoveLeadingZeros
        m_blnRemoveChars = blnRemoveChars
        m_blnReplace = blnReplace
        m_charOld = charOld
        m_charNew = charNew
        m_blnIsSplit = blnIsSplit
        m_charSplitDelimeter = charSplitDelimeter
        m_strFormatsBetweenSplits = strFormatsBetweenSplits
        m_blnIsDefault = blnIsDefault
        m_intTruncateFrom = intTruncateFrom

    End Sub

    ''' <summary>
    ''' Every property in this class is a direct pass-through to its field with no validation or
    ''' side effects, so a new value is simply returned by the next Get.
    ''' </summary>
    Public Property Name() As String
        Get
            Return m_strName
        End Get
        Set(ByVal strValue As String)
            m_strName = strValue
        End Set
    End Property
    Public Property IsFill() As Boolean
        Get
            Return m_blnFill
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnFill = blnValue
        End Set
    End Property
    Public Property MaxLength() As Integer
        Get
            Return m_intMaxLength
        End Get
        Set(ByVal intValue As Integer)
            m_intMaxLength = intValue
        End Set
    End Property
    Public Property FillLength() As Integer
        Get
            Return m_intFillLength
        End Get
        Set(ByVal intValue As Integer)
            m_intFillLength = intValue
        End Set
    End Property
    ''' <summary>
    ''' The value is a Short code rather than a Char, so callers must convert it themselves when
    ''' they need the character, e.g. with ChrW.
    ''' </summary>
    Public Property FillChar() As Short
        Get
            Return m_charFillChar
        End Get
        Set(ByVal charValue As Short)
            m_charFillChar = charValue
        End Set
    End Property
    Public Property FillDirection() As Integer
        Get
            Return m_intFillDirection
        End Get
        Set(ByVal intValue As Integer)
            m_intFillDirection = intValue
        End Set
    End Property
    Public Property IsRemoveDashes() As Boolean
        Get
            Return m_blnRemoveDashes
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnRemoveDashes = blnValue
        End Set
    End Property
    Public Property IsRemoveSpaces() As Boolean
        Get
            Return m_blnRemoveSpaces
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnRemoveSpaces = blnValue
        End Set
    End Property
    Public Property IsRemoveLeadingZeros() As Boolean
        Get
            Return m_blnRemoveLeadingZeros
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnRemoveLeadingZeros = blnValue
        End Set
    End Property
    Public Property IsRemoveChars() As Boolean
        Get
            Return m_blnRemoveChars
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnRemoveChars = blnValue
        End Set
    End Property
    Public Property IsReplace() As Boolean
        Get
            Return m_blnReplace
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnReplace = blnValue
        End Set
    End Property
    Public Property OldChar() As Short
        Get
            Return m_charOld
        End Get
        Set(ByVal charValue As Short)
            m_charOld = charValue
        End Set
    End Property
    Public Property NewChar() As Short
        Get
            Return m_charNew
        End Get
        Set(ByVal charValue As Short)
            m_charNew = charValue
        End Set
    End Property
    Public Property IsSplit() As Boolean
        Get
            Return m_blnIsSplit
        End Get
        Set(ByVal blnIsSplit As Boolean)
            m_blnIsSplit = blnIsSplit
        End Set
    End Property
    ''' <summary>
    ''' A character code, like FillChar, OldChar and NewChar.
    ''' </summary>
    Public Property SplitDelimeter() As Short
        Get
            Return m_charSplitDelimeter
        End Get
        Set(ByVal charValue As Short)
            m_charSplitDelimeter = charValue
        End Set
    End Property
    ''' <summary>
    ''' Defaults to "&lt;9&gt;" when not set through the full constructor.
    ''' </summary>
    Public Property FormatsBetweenSplits() As String
        Get
            Return m_strFormatsBetweenSplits
        End Get
        Set(ByVal strValue As String)
            m_strFormatsBetweenSplits = strValue
        End Set
    End Property
    ''' <summary>
    ''' IsDefault can also be changed after construction, so the constructor argument does not fix
    ''' it permanently.
    ''' </summary>
    Public Property IsDefault() As Boolean
        Get
            Return m_blnIsDefault
        End Get
        Set(ByVal blnValue As Boolean)
            m_blnIsDefault = blnValue
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes m_intTruncateFrom unchanged; the full constructor is the only other place
    ''' that sets it.
    ''' </summary>
    Public Property TruncateFrom() As Integer
        Get
            Return m_intTruncateFrom
        End Get
        Set(ByVal intValue As Integer)
            m_intTruncateFrom = intValue
        End Set
    End Property
End Class
