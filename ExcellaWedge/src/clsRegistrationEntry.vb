''' <summary>
''' Holds one device registration parsed from a licence key. Register checks a newly entered key,
''' whose decrypted text splits on null characters into serial, version and an optional yyyyMMdd
''' expiry, and keeps the whole encrypted key as Key. Serialize encrypts serial, version, that key
''' and any expiry into the stored form. Deserialize reverses this, rechecking version and expiry
''' and validating the key against the serial it is stored under.
''' </summary>
Public Class clsRegistrationEntry
  Private m_strSerial As String
  Private m_intVersion As Integer
  Private m_strKey As String
  Private m_blnHasExpiry As Boolean
  Private m_dExpiry As Date

  Public Sub New()

  End Sub

  Public ReadOnly Property Serial As String
    Get
      Return m_strSerial
    End Get
  End Property

  Public ReadOnly Property Version As Integer
    Get
      Return m_intVersion
    End Get
  End Property

  Public ReadOnly Property Key As String
    Get
      Return m_strKey
    End Get
  End Property

  Public ReadOnly Property HasExpiry As Boolean
    Get
      Return m_blnHasExpiry
    End Get
  End Property

  Public ReadOnly Property Expiry As Date
    Get
      Return m_dExpiry
    End Get
  End Property

  Public Function IsExpired() As Boolean
    If m_blnHasExpiry Then
      ' A parsed expiry is midnight at the start of its day, so an entry expiring today already
      ' counts as expired here, even though Register and Deserialize, which compare against
      ' Date.Now.Date, still accept it.
      Return (m_dExpiry < Date.Now)
    End If

    Return False
  End Function

  ''' <summary>
  ''' Only moves the date; IsExpired reports the change only for entries whose HasExpiry is already
  ''' True.
  ''' </summary>
  Public Sub DebugExpireLicence()
    m_dExpiry = Date.Now.AddDays(-1)
  End Sub

  Public Shared Function Deserialize(strSerial As String, strData As String) As clsRegistrationEntry
    Dim kvp As New clsRegistrationEntry

    Dim astrParts As String() = Split(modEncryption.DESDecryptString(strData), vbNullChar)
    ' Three parts without an expiry or four with one: serial, version, key and date.
    If astrParts.Length < 3 Or astrParts.Length > 4 Then Throw New ApplicationException("Registration key corrupt.")

    Dim strRegistrationSerial As String = astrParts(0)
    Dim versionNumber As Integer
    If Integer.TryParse(astrParts(1), versionNumber) = False Then Throw New ApplicationException("Registration key corrupt.")
    Dim strRegistrationKey As String = astrParts(2)
    Dim blnHasExpiry As Boolean
    Dim dtExpiry As Date
    If astrParts.Length > 3 Then
      If Date.TryParseExact(astrParts(3), "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtExpiry) = False Then Throw New ApplicationException("Registration key corrupt.")
      blnHasExpiry = True
    Else
      blnHasExpiry = False
    End If

    If ValidateKeyVersionIsAcceptable(versionNumber) = False Then
      Throw New ApplicationException("Key version mismatch.")
    End If

    If blnHasExpiry Then
      If dtExpiry < Date.Now.Date Then Throw New ApplicationException("Registration key expired.")
    End If

    ' The key is checked against the serial passed in, the dictionary key, not against the serial
    ' inside the data.
    If ValidateKey(strSerial, strRegistrationKey) = False Then
      ' Key validation error.
      Throw New ApplicationException("Key validation error.")
    End If

    kvp.m_strSerial = strRegistrationSerial
    kvp.m_strKey = strRegistrationKey
    kvp.m_intVersion = versionNumber
    kvp.m_blnHasExpiry = blnHasExpiry
    kvp.m_dExpiry = dtExpiry

    Return kvp
  End Function

  Public Shared Function Register(strSerial As String, strData As String) As clsRegistrationEntry
    Dim kvp As New clsRegistrationEntry

    Dim astrParts As String() = Split(modEncryption.DESDecryptString(strData), vbNullChar)
    ' Two parts without an expiry or three with one; unlike the stored form, there is no separate
    ' key part.
    If astrParts.Length < 2 Or astrParts.Length > 3 Then Throw New ApplicationException("Key corrupt.")

    Dim strRegistrationSerial As String = astrParts(0)
    Dim versionNumber As Integer
    If Integer.TryParse(astrParts(1), versionNumber) = False Then Throw New ApplicationException("Key corrupt.")
    Dim blnHasExpiry As Boolean
    Dim dtExpiry As Date
    If astrParts.Length > 2 Then
      If Date.TryParseExact(astrParts(2), "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtExpiry) = False Then Throw New ApplicationException("Key corrupt.")
      blnHasExpiry = True
    Else
      blnHasExpiry = False
    End If

    If strRegistrationSerial <> strSerial Then
      ' Key serial number mismatch.
      Throw New ApplicationException("Key serial mismatch.")
    End If

    If ValidateKeyVersionIsAcceptable(versionNumber) = False Then
      Throw New ApplicationException("Key version mismatch.")
    End If

    If blnHasExpiry Then
      If dtExpiry < Date.Now.Date Then Throw New ApplicationException("Key expired.")
    End If

    kvp.m_strSerial = strRegistrationSerial
    ' The still-encrypted input is kept, and Deserialize later passes it to ValidateKey.
    kvp.m_strKey = strData
    kvp.m_intVersion = versionNumber
    kvp.m_blnHasExpiry = blnHasExpiry
    kvp.m_dExpiry = dtExpiry

    Return kvp
  End Function

  Public Function Serialize() As String
    Dim s As String
    If m_blnHasExpiry Then
      s = (m_strSerial & vbNullChar & CStr(m_intVersion) & vbNullChar & m_strKey & vbNullChar & m_dExpiry.ToString("yyyyMMdd"))
    Else
      s = (m_strSerial & vbNullChar & CStr(m_intVersion) & vbNullChar & m_strKey)
    End If

    Return modEncryption.DESEncryptString(s)
  End Function

  Public Overrides Function ToString() As String
    Return m_strSerial
  End Function
End Class
