''' <summary>
''' Tracks one device's 30-day trial, which is stored as its serial number, its start date and a
''' flag that marks it as forcibly expired.
''' </summary>
Friend Class DeviceTrialPeriod

    Private Const TRIAL_PERIOD_DAYS As Integer = 30
    Private m_blnForciblyExpired As Boolean

#Region " Properties "

    Friend ReadOnly Property SerialNumber As String

    Friend ReadOnly Property TrialStart As DateTime

    Friend ReadOnly Property ForciblyExpired As Boolean
        Get
            Return m_blnForciblyExpired
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Creates a new trial period object
    ''' </summary>
    Friend Sub New(ByVal strSerialNumber As String)

        'Save serial number and trial start date
        SerialNumber = strSerialNumber
        TrialStart = DateTime.Now.Date

    End Sub

    ''' <summary>
    ''' Loads the trial period from storage
    ''' </summary>
    Friend Sub New(ByVal brReader As System.IO.BinaryReader)

        'Read in various data from the stream
        SerialNumber = brReader.ReadString()
        TrialStart = DateTime.FromBinary(brReader.ReadInt64())
        ' A Byte converts to Boolean as True for any nonzero value, so 255 and every other nonzero
        ' byte load as expired.
        m_blnForciblyExpired = brReader.ReadByte()

        'If the trial period is not valid, we will expire the device as it may have been tampered with
        If GetValidity() = False Then
            m_blnForciblyExpired = True
        End If

    End Sub

#Region " Storage "

    ''' <summary>
    ''' Saves the trial period to storage
    ''' </summary>
    Friend Sub Save(ByVal bwWriter As System.IO.BinaryWriter)

        'Write the serial number, trial start and whether or not it is forcibly expired
        bwWriter.Write(SerialNumber)
        ' The write order must match the loading constructor: string, Int64, then byte.
        bwWriter.Write(TrialStart.ToBinary())
        If m_blnForciblyExpired = True Then
            bwWriter.Write(CByte(255))
        Else
            bwWriter.Write(CByte(0))
        End If

    End Sub

#End Region

#Region " Validity Checking "

    Friend Function GetValidity() As Boolean

        If m_blnForciblyExpired = True Then Return False
        Dim intDaysLeft As Integer = GetDaysLeft()
        ' A trial started today gives 30 days left, so 1 to 31 allows a start up to 29 days ago or
        ' one day ahead. Any other start date fails.
        If intDaysLeft < 1 OrElse intDaysLeft > 31 Then Return False
        Return True

    End Function

    Friend Function GetDaysLeft() As Integer

        If m_blnForciblyExpired = True Then Return 0

        'Return the number of days remaining
        Return Math.Ceiling(TRIAL_PERIOD_DAYS - (Now.Date - TrialStart.Date).TotalDays)

    End Function

    Friend Sub ExpireDevice()
        m_blnForciblyExpired = True
    End Sub

#End Region

End Class
