''' <summary>
''' Detects repeated scans by turning each scan into a key string and keeping the last five keys in
''' one list shared by every caller. CheckDuplicates asks GenerateHash for the key. For a check, the
''' key is a SHA-1 hex digest of the valid aux domestic, BSB and account fields. For a magnetic
''' stripe scan, it is a digest of track 1. A scan that yields no key is never reported as a
''' duplicate. SyncLock guards the list.
''' </summary>
Public Class ScanHistory
#Region " PRIVATE CONSTANTS AND VARIABLES "
  Private Const SCAN_HISTORY_DEPTH As Integer = 5
  Private Shared ms_lstPrevScanHashes As New List(Of String)
#End Region

#Region " MAIN METHODS "

  ''' <summary>
  ''' Returns True when the key is already among the recent keys. Otherwise it adds the key and
  ''' drops the oldest entries until at most five remain. A repeated key is not added again, so it
  ''' keeps its original position.
  ''' </summary>
  Friend Shared Function CheckDuplicates(ByVal scScan As ScanData) As Boolean
    Dim strHash As String = GenerateHash(scScan)
    If strHash IsNot Nothing Then
      SyncLock ms_lstPrevScanHashes
        If ms_lstPrevScanHashes.Contains(strHash) Then
          Return True
        Else
          ms_lstPrevScanHashes.Add(strHash)
          Do While ms_lstPrevScanHashes.Count > SCAN_HISTORY_DEPTH
            ms_lstPrevScanHashes.RemoveAt(0)
          Loop
        End If
      End SyncLock
    End If
    Return False
  End Function

#End Region

#Region " SUPPORT METHODS "

  Private Shared Function GenerateHash(ByVal sdScan As ScanData) As String
    Select Case sdScan.ResponseType
      Case "CHECK"
        ' Unread checks all share the plain key "CHECK|", so any two of them within the window
        ' count as duplicates when this setting is on.
        If sdScan.MicrDisposition = MicrDispositionEnum.NoRead Then
          If Settings.DuplicateCheckIncludeNonMicrScans Then
            Return "CHECK|"
          Else
            Return Nothing
          End If
        Else
          ' A missing or invalid field still adds its separator, so every field keeps its slot: a
          ' missing BSB gives "|aux||account", not "|aux|account".
          Dim strSource As String = String.Empty
          If sdScan.MicrLine.AuxDomesticValid Then
            strSource &= "|" & sdScan.MicrLine.AuxDomestic
          Else
            strSource &= "|"
          End If
          If sdScan.MicrLine.BsbValid Then
            strSource &= "|" & sdScan.MicrLine.Bsb
          Else
            strSource &= "|"
          End If
          If sdScan.MicrLine.AccountValid Then
            strSource &= "|" & sdScan.MicrLine.Account
          Else
            strSource &= "|"
          End If
          Return "CHECK|" & SHA1(strSource)
        End If
      Case "IDCARD"
        Return Nothing
      Case "MSR"
        If Settings.MsrEnableDuplicateDetection Then
          Return "MSR|" & SHA1(sdScan.Track1)
        Else
          Return Nothing
        End If
      Case Else
        Return Nothing
    End Select
  End Function

  Private Shared Function SHA1(ByVal strSource As String) As String
    Using sha1Hasher As New System.Security.Cryptography.SHA1Managed
      Dim abytResult() As Byte = sha1Hasher.ComputeHash(System.Text.Encoding.UTF8.GetBytes(strSource))
      Dim sbResult As New System.Text.StringBuilder(abytResult.Length * 2)
      For Each bytByte As Byte In abytResult
        sbResult.Append(bytByte.ToString("X2"))
      Next
      Return sbResult.ToString
    End Using
  End Function

#End Region

End Class
