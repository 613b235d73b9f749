Imports System.IO
Imports System.Security.Cryptography.Rijndael
Imports System.Security.Cryptography

''' <summary>
''' Keeps one trial record per device serial number and saves the list to devices.dat in the local
''' machine settings folder, encrypted with Rijndael.
''' </summary>
Friend Class TrialPeriod
#Region " SINGLETON "
  Private Shared ms_tpInstance As TrialPeriod

  ''' <summary>
  ''' The list is loaded on the first access, and that instance is reused afterwards.
  ''' </summary>
  Public Shared ReadOnly Property Instance() As TrialPeriod
    Get
      If ms_tpInstance Is Nothing Then ms_tpInstance = Load()
      Return ms_tpInstance
    End Get
  End Property
#End Region

#Region " METHODS "
  ''' <summary>
  ''' Returns the days left for the device with this serial number, or -1 once its record is no
  ''' longer valid. An unknown serial gets a new record, which is added and saved to disk at once so
  ''' it persists across runs.
  ''' </summary>
  Friend Function GetTrialPeriodLeft(ByVal strSerialNumber As String) As Integer
    Dim tdpThisDevice As DeviceTrialPeriod = Nothing

    SyncLock m_lstDeviceTrialPeriods
      For Each tdpEach As DeviceTrialPeriod In m_lstDeviceTrialPeriods
        If tdpEach.SerialNumber = strSerialNumber Then
          tdpThisDevice = tdpEach
          Exit For
        End If
      Next
    End SyncLock

    If tdpThisDevice Is Nothing Then
      tdpThisDevice = New DeviceTrialPeriod(strSerialNumber)
      SyncLock m_lstDeviceTrialPeriods
        m_lstDeviceTrialPeriods.Add(tdpThisDevice)
      End SyncLock
      Save()
    End If

    If tdpThisDevice.GetValidity = True Then
      Return tdpThisDevice.GetDaysLeft
    Else
      Return -1
    End If
  End Function

#End Region

#Region " LOAD / SAVE "
  Private m_lstDeviceTrialPeriods As New List(Of DeviceTrialPeriod)

  ' 256-bit key placeholder
  Private Shared ms_abytKey() As Byte = New Byte(31) {}
  ' 128-bit IV placeholder
  Private Shared ms_abytIV() As Byte = New Byte(15) {}

  ''' <summary>
  ''' The file holds an Int32 count followed by that many records, each read by the
  ''' DeviceTrialPeriod constructor from the decrypted stream. If the file is missing or any step
  ''' throws, the exception is discarded. The instance then keeps whatever records were read before
  ''' the failure, possibly none.
  ''' </summary>
  Friend Shared Function Load() As TrialPeriod
    Dim tpData As TrialPeriod = New TrialPeriod
    Dim strPath As String = Path.Combine(clsSettings.LocalMachineSettingsFolder, "devices.dat")
    Try
      Using rij As Rijndael = Rijndael.Create
        Using crypt As ICryptoTransform = rij.CreateDecryptor(ms_abytKey, ms_abytIV)
          Using str As FileStream = New FileStream(strPath, FileMode.Open, FileAccess.Read)
            Using [cstr] As CryptoStream = New CryptoStream(str, crypt, CryptoStreamMode.Read)
              Using b As BinaryReader = New BinaryReader([cstr])
                For n As Integer = 0 To b.ReadInt32 - 1
                  tpData.m_lstDeviceTrialPeriods.Add(New DeviceTrialPeriod(b))
                Next
              End Using
            End Using
          End Using
        End Using
      End Using
      ' Writing the file again after a full read lets Save expire and persist any records that are
      ' no longer valid.
      tpData.Save()
    Catch ex As Exception

    End Try
    Return tpData
  End Function

  Friend Sub Save()
    Dim strPath As String = Path.Combine(clsSettings.LocalMachineSettingsFolder(), "devices.dat")
    Dim fi As FileInfo = New FileInfo(strPath)
    If Not fi.Directory.Exists Then fi.Directory.Create()

    Using rij As Rijndael = Rijndael.Create
      Using crypt As ICryptoTransform = rij.CreateEncryptor(ms_abytKey, ms_abytIV)
        ' FileMode.Create truncates any existing file, so the whole list is written again on every
        ' save.
        Using str As FileStream = New FileStream(strPath, FileMode.Create, FileAccess.Write)
          Using [cstr] As CryptoStream = New CryptoStream(str, crypt, CryptoStreamMode.Write)
            Using b As BinaryWriter = New BinaryWriter([cstr])
              ' expire all expired licenses before saving it out
              SyncLock m_lstDeviceTrialPeriods
                For Each tdpThisDevice As DeviceTrialPeriod In m_lstDeviceTrialPeriods
                  ' Invalid records are expired in memory before the count and records are
                  ' written, so the file stores their expired state.
                  If tdpThisDevice.GetValidity = False Then
                    tdpThisDevice.ExpireDevice()
                  End If
                Next
                ' write out list of trial periods
                b.Write(m_lstDeviceTrialPeriods.Count)
                For Each tpd As DeviceTrialPeriod In m_lstDeviceTrialPeriods
                  tpd.Save(b)
                Next
              End SyncLock
            End Using
          End Using
        End Using
      End Using
    End Using
  End Sub
#End Region
End Class
