Imports System
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Text

Module modEncryption

    Private mCSP As SymmetricAlgorithm 'Algorithm provider for symetric Secret key encryption.
    Dim m_abytKey As Byte() = System.Text.Encoding.ASCII.GetBytes("KEY_HERE")
    Dim m_abytIV As Byte() = System.Text.Encoding.ASCII.GetBytes("IV__HERE")

    Public Function DESEncryptString(ByVal strData As String) As String
        Dim strReturnValue As String = ""
        Try
            '------------------------------------------------------------------------------------------
            ' PURPOSE: Encryption routine using the Triple DES or the Basic DES algorithm.           
            ' INPUT: strData.
            ' OUTPUT: Base 64 encoded string.
            '-------------------------------------------------------------------------------------------
            Const bolTripleDES As Boolean = False
            mCSP = SetEnc(bolTripleDES)

            mCSP.Key = m_abytKey
            mCSP.IV = m_abytIV
            ' Create the Encryption Interface from the CSP
            Dim objDES As ICryptoTransform = mCSP.CreateEncryptor(mCSP.Key, mCSP.IV)

            Dim encrypted() As Byte = System.Text.Encoding.UTF8.GetBytes(strData)


            ' Encrypt this data...
            Dim objMemStream As New MemoryStream()

            Dim objDecStream As _
                New CryptoStream(objMemStream, objDES, CryptoStreamMode.Write)
            objDecStream.Write(encrypted, 0, encrypted.Length)
            objDecStream.FlushFinalBlock()
            objDecStream.Close()
            'Convert to base64
            strReturnValue = Convert.ToBase64String(objMemStream.ToArray)

        Catch exErr As Exception
        End Try
        Return strReturnValue
    End Function

    Public Function DESDecryptString(ByVal strData As String) As String
        Dim strReturnValue As String = ""
        Try
            '------------------------------------------------------------------------------------------
            ' PURPOSE: Decryyption routine using the Triple DES or the Basic DES algorithm.           
            ' INPUT: strData, a base 64 encoded string.
            ' OUTPUT: Decrypted string.
            '-------------------------------------------------------------------------------------------
            Const m_bolTripleDES As Boolean = False
            mCSP = SetEnc(m_bolTripleDES)

            mCSP.Key = m_abytKey
            mCSP.IV = m_abytIV
            ' Create the Decryption Interface from the CSP
            Dim objDES As ICryptoTransform = mCSP.CreateDecryptor(mCSP.Key, mCSP.IV)

            Dim DecryptedArray() As Byte = Convert.FromBase64String(strData)
            ' Decrypt this data...
            Dim objMemStream As New MemoryStream()

            Dim objDecStream As _
                New CryptoStream(objMemStream, objDES, CryptoStreamMode.Write)
            objDecStream.Write(DecryptedArray, 0, DecryptedArray.Length)
            objDecStream.FlushFinalBlock()
            objDecStream.Close()
            strReturnValue = Encoding.UTF8.GetString(objMemStream.ToArray())
        Catch exErr As Exception
        End Try
        Return strReturnValue
    End Function

    Private Function SetEnc(ByVal blnTripleDES As Boolean) As SymmetricAlgorithm
        Try
            If blnTripleDES = False Then
                SetEnc = New DESCryptoServiceProvider()
            Else
                SetEnc = New TripleDESCryptoServiceProvider()
            End If
        Catch ex As Exception
            SetEnc = New DESCryptoServiceProvider()
        End Try
    End Function

    'RSA crypto service provider with the default key length, one key pair for both RSA functions.
    Private mRSA As New RSACryptoServiceProvider()

    Public Function RSAEncrypt(ByVal strData As String) As String
        Try
            Dim mByteConverter As New UTF8Encoding()

            Dim plainData() As Byte = mByteConverter.GetBytes(strData)

            Dim cipherData() As Byte = _
            mRSA.Encrypt(plainData, False)
            'Take the encrypted data and convert it to a base 64 string...
            Dim ciphermsg As String = Convert.ToBase64String(cipherData)
            Return ciphermsg

        Catch Fail As Exception
        End Try
        Return ""
    End Function

    Public Function RSADecrypt(ByVal strData As String) As String
        Try
            Dim mByteConverter As New UTF8Encoding()

            Dim cipherData() As Byte = Convert.FromBase64String(strData)

            Dim plainData() As Byte = _
            mRSA.Decrypt(cipherData, False)
            'Take the decrypted data and convert it to a string...
            Dim plainmsg As String = mByteConverter.GetString(plainData)
            Return plainmsg

        Catch Fail As Exception
        End Try
        Return ""
    End Function
End Module
