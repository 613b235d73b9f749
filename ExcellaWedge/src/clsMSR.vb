''' <summary>
''' Holds the flags and counts that clsGeneral.LoadMSRFormat reads from an MSR format file; it
''' builds the object with the parameterless constructor and then sets properties line by line. Each
''' property is a plain get and set over its own private field, with no checks, so any value given
''' is stored unchanged, including the -1 that ConvertToInteger returns for unreadable text. The
''' fifteen-argument constructor sets every field at once, while the parameterless one sets only
''' some fields and leaves the rest at the language defaults.
''' </summary>
Friend Class clsMSR
    Private m_blnTrack1 As Boolean
    Private m_blnTrack2 As Boolean
    Private m_blnTrack3 As Boolean
    Private m_blnIsAddCR As Boolean
    Private m_blnIsRemoveLeadSen As Boolean
    Private m_blnIsRemoveEndSen As Boolean
    Private m_blnIsReadCardNumOnly As Boolean
    Private m_blnIsRemoveBIN As Boolean
    Private m_blnIsAddSTX As Boolean
    Private m_blnIsAddETX As Boolean
    Private m_blnIsMsgSingle As Boolean
    Private m_intCardNumberTrimStart As Integer
    Private m_intCardNumberTrimEnd As Integer
    Private m_blnSplitPan As Boolean
    Private m_intSplitPanTabs As Integer

    ''' <summary>
    ''' Arguments are stored in the order given, without checks; the parameter order differs from
    ''' the field order for IsReadCardNumOnly and IsRemoveBIN, so callers must match the signature.
    ''' </summary>
    Public Sub New(ByVal blnTrack1 As Boolean, ByVal blnTrack2 As Boolean, ByVal blnTrack3 As Boolean, _
     ByVal blnIsAddCr As Boolean, ByVal blnIsRemoveLeadSen As Boolean, ByVal blnIsRemoveEndSen As Boolean, _
      ByVal blnIsReadCardNumOnly As Boolean, ByVal blnIsRemoveBIN As Boolean, ByVal blnIsAddSTX As Boolean, _
       ByVal blnIsAddETX As Boolean, ByVal blnIsMsgSingle As Boolean, ByVal intCardNumberTrimStart As Integer, ByVal intCardNumberTrimEnd As Integer, ByVal blnSplitPan As Boolean, ByVal intSplitPanTabs As Integer)
        Me.m_blnTrack1 = blnTrack1
        Me.m_blnTrack2 = blnTrack2
        Me.m_blnTrack3 = blnTrack3
        Me.m_blnIsAddCR = blnIsAddCr
        Me.m_blnIsRemoveLeadSen = blnIsRemoveLeadSen
        Me.m_blnIsRemoveEndSen = blnIsRemoveEndSen
        Me.m_blnIsReadCardNumOnly = blnIsReadCardNumOnly
        Me.m_blnIsRemoveBIN = blnIsRemoveBIN
        Me.m_blnIsAddSTX = blnIsAddSTX
        Me.m_blnIsAddETX = blnIsAddETX
        Me.m_blnIsMsgSingle = blnIsMsgSingle
        Me.m_intCardNumberTrimStart = intCardNumberTrimStart
        Me.m_intCardNumberTrimEnd = intCardNumberTrimEnd
        Me.m_blnSplitPan = blnSplitPan
        Me.m_intSplitPanTabs = intSplitPanTabs
    End Sub

    ''' <summary>
    ''' Sets the three track flags, IsAddCR, IsRemoveLeadSen, IsRemoveEndSen and IsRemoveBIN to True
    ''' and IsReadCardNumOnly to False; IsAddSTX, IsAddETX, IsMsgSingle and SplitPan stay False, and
    ''' both trim counts and SplitPanTabs stay 0.
    ''' </summary>
    Public Sub New()
        Me.m_blnTrack1 = True
        Me.m_blnTrack2 = True
        Me.m_blnTrack3 = True
        Me.m_blnIsAddCR = True
        Me.m_blnIsRemoveLeadSen = True
        Me.m_blnIsRemoveEndSen = True
        Me.m_blnIsReadCardNumOnly = False
        Me.m_blnIsRemoveBIN = True
    End Sub

    Public Property IsTrack1() As Boolean
        Get
            Return m_blnTrack1
        End Get
        Set(ByVal value As Boolean)
            m_blnTrack1 = value
        End Set
    End Property

    Public Property IsTrack2() As Boolean
        Get
            Return m_blnTrack2
        End Get
        Set(ByVal value As Boolean)
            m_blnTrack2 = value
        End Set
    End Property

    Public Property IsTrack3() As Boolean
        Get
            Return m_blnTrack3
        End Get
        Set(ByVal value As Boolean)
            m_blnTrack3 = value
        End Set
    End Property

    Public Property IsAddCR() As Boolean
        Get
            Return m_blnIsAddCR
        End Get
        Set(ByVal value As Boolean)
            m_blnIsAddCR = value
        End Set
    End Property

    Public Property IsRemoveLeadSen() As Boolean
        Get
            Return m_blnIsRemoveLeadSen
        End Get
        Set(ByVal value As Boolean)
            m_blnIsRemoveLeadSen = value
        End Set
    End Property

    Public Property IsRemoveEndSen() As Boolean
        Get
            Return m_blnIsRemoveEndSen
        End Get
        Set(ByVal value As Boolean)
            m_blnIsRemoveEndSen = value
        End Set
    End Property

    Public Property IsReadCardNumOnly() As Boolean
        Get
            Return m_blnIsReadCardNumOnly
        End Get
        Set(ByVal value As Boolean)
            m_blnIsReadCardNumOnly = value
        End Set
    End Property

    Public Property IsRemoveBIN() As Boolean
        Get
            Return m_blnIsRemoveBIN
        End Get
        Set(ByVal value As Boolean)
            m_blnIsRemoveBIN = value
        End Set
    End Property

    Public Property IsAddSTX() As Boolean
        Get
            Return m_blnIsAddSTX
        End Get
        Set(ByVal value As Boolean)
            m_blnIsAddSTX = value
        End Set
    End Property

    Public Property IsAddETX() As Boolean
        Get
            Return m_blnIsAddETX
        End Get
        Set(ByVal value As Boolean)
            m_blnIsAddETX = value
        End Set
    End Property

    Public Property IsMsgSingle() As Boolean
        Get
            Return m_blnIsMsgSingle
        End Get
        Set(ByVal value As Boolean)
            m_blnIsMsgSingle = value
        End Set
    End Property

    ''' <summary>
    ''' May hold -1 when the file's value was not a valid integer, since LoadMSRFormat stores the
    ''' ConvertToInteger result as is.
    ''' </summary>
    Public Property CardNumberTrimStart() As Integer
        Get
            Return m_intCardNumberTrimStart
        End Get
        Set(ByVal value As Integer)
            m_intCardNumberTrimStart = value
        End Set
    End Property

    Public Property CardNumberTrimEnd() As Integer
        Get
            Return m_intCardNumberTrimEnd
        End Get
        Set(ByVal value As Integer)
            m_intCardNumberTrimEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets the variables used
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>Property</returns>
    Public Property SplitPan() As Boolean
        Get
            Return m_blnSplitPan
        End Get
        Set(ByVal value As Boolean)
            m_blnSplitPan = value
        End Set
    End Property

    ''' <summary>
    ''' Gets and sets the variables used
    ''' </summary>
    ''' <returns>Property</returns>
    Public Property SplitPanTabs() As Integer
        Get
            Return m_intSplitPanTabs
        End Get
        Set(ByVal value As Integer)
            m_intSplitPanTabs = value
        End Set
    End Property

End Class
