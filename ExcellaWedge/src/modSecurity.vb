''' <summary>
''' Licence key checks. A device key is modEncryption's DES text of the device serial, the key
''' version and an optional yyyyMMdd expiry, separated by NUL characters, as
''' clsRegistrationEntry.Register reads it. An enterprise key is the DES text of "Enterprise", the
''' licensee's name, the key version and an optional expiry, so a device key is never taken for
''' one. An empty, malformed, expired or foreign key is refused; nothing here throws.
''' </summary>
Module modSecurity

    Private Const ENTERPRISE_KEY_MARK As String = "Enterprise"

    ''' <summary>
    ''' A key is accepted only for the major version of the program that reads it.
    ''' </summary>
    Public Function ValidateKeyVersionIsAcceptable(ByVal intVersion As Integer) As Boolean
        Return intVersion = Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major
    End Function

    ''' <summary>
    ''' True for just the keys that clsRegistrationEntry.Register accepts for this serial.
    ''' </summary>
    Public Function ValidateKey(ByVal strSerial As String, ByVal strKey As String) As Boolean
        Dim astrParts() As String = Nothing
        Dim blnHasExpiry As Boolean
        Dim dtExpiry As Date

        If Not ParseKeyText(strKey, 0, astrParts, blnHasExpiry, dtExpiry) Then Return False
        Return astrParts(0) = strSerial
    End Function

    Public Function ValidateEnterpriseKey(ByVal strKey As String) As Boolean
        Return ParseEnterpriseKey(strKey).Valid
    End Function

    ''' <summary>
    ''' Never returns Nothing: a key that does not validate gives a licence whose Valid is False.
    ''' </summary>
    Public Function ParseEnterpriseKey(ByVal strKey As String) As EnterpriseLicense
        Dim astrParts() As String = Nothing
        Dim blnHasExpiry As Boolean
        Dim dtExpiry As Date

        If ParseKeyText(strKey, 1, astrParts, blnHasExpiry, dtExpiry) AndAlso astrParts(0) = ENTERPRISE_KEY_MARK Then
            Return New EnterpriseLicense(True, astrParts(1), blnHasExpiry, dtExpiry)
        End If
        Return New EnterpriseLicense(False, "", False, Date.MinValue)
    End Function

    ''' <summary>
    ''' The licensee's name, or an empty string when the key does not validate.
    ''' </summary>
    Public Function GetEnterpriseKeyName(ByVal strKey As String) As String
        Return ParseEnterpriseKey(strKey).Name
    End Function

    ''' <summary>
    ''' Decrypts the key and checks its fields: intLeading marks, the serial or name (none of them
    ''' empty), the version, then an optional expiry that must not have passed.
    ''' </summary>
    Private Function ParseKeyText(ByVal strKey As String, ByVal intLeading As Integer, ByRef astrParts() As String, ByRef blnHasExpiry As Boolean, ByRef dtExpiry As Date) As Boolean
        Dim intVersion As Integer

        If String.IsNullOrEmpty(strKey) Then Return False
        ' DESDecryptString gives an empty string for text that is not a key.
        astrParts = Split(modEncryption.DESDecryptString(strKey), vbNullChar)
        If astrParts.Length < intLeading + 2 Or astrParts.Length > intLeading + 3 Then Return False
        For i As Integer = 0 To intLeading
            If String.IsNullOrEmpty(astrParts(i)) Then Return False
        Next
        If Integer.TryParse(astrParts(intLeading + 1), intVersion) = False Then Return False
        If ValidateKeyVersionIsAcceptable(intVersion) = False Then Return False

        blnHasExpiry = (astrParts.Length > intLeading + 2)
        If blnHasExpiry Then
            If Date.TryParseExact(astrParts(intLeading + 2), "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtExpiry) = False Then Return False
            If dtExpiry < Date.Now.Date Then Return False
        End If

        Return True
    End Function

End Module

''' <summary>
''' An enterprise licence as read from its key by modSecurity.ParseEnterpriseKey.
''' </summary>
Public Class EnterpriseLicense
    Public ReadOnly Property Valid As Boolean
    Public ReadOnly Property Name As String
    Public ReadOnly Property HasExpiry As Boolean
    Public ReadOnly Property Expiry As Date

    Public Sub New(ByVal blnValid As Boolean, ByVal strName As String, ByVal blnHasExpiry As Boolean, ByVal dtExpiry As Date)
        _Valid = blnValid
        _Name = strName
        _HasExpiry = blnHasExpiry
        _Expiry = dtExpiry
    End Sub
End Class
