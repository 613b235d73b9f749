Imports System
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Management
Imports System.Exception

''' <summary>
''' Holds application-wide helpers and state: Windows message constants for minimize and restore,
''' the main form and settings references, a pattern for USB device paths, a directory copy that
''' never overwrites, and a whole-string regex check.
''' </summary>
Module modGeneral
    'Windows message constants
    Public Const WM_SYSCOMMAND As Integer = &H112
    Public Const SC_MINIMIZE As Integer = &HF020
    Public Const SC_RESTORE As Integer = &HF120

    'Main form object
    Public g_objMain As frmMain

    ''' <summary>
    ''' Matches a WMI Win32_PnPEntity object path for a USB device with vendor ID 0801. Group 1
    ''' captures the four-digit product ID, and doubled quotes are VB's escape for a literal quote.
    ''' </summary>
    Public Const USB_DEVICE_REGEX As String = _
        "^\\\\.*\\root\\cimv2:Win32_PnPEntity\.DeviceID=""USB\\\\VID_0801&PID_(\d{4})\\\\([^\\])*""$"

    Sub CopyDirectory(ByVal strSource As String, ByVal strDest As String)
#Region "copy directory"
        Dim objSourceDirectory As New DirectoryInfo(strSource)
        Dim objDestDirectory As New DirectoryInfo(strDest)
        Dim objFile As FileInfo

        If Not objDestDirectory.Exists Then objDestDirectory.Create()

        ' Only the top-level files are copied; subfolders are not. A file that already exists at
        ' the destination is left unchanged.
        For Each objFile In objSourceDirectory.GetFiles
            If Not (New FileInfo(Path.Combine(objDestDirectory.FullName, objFile.Name)).Exists) Then
                FileCopy(Path.Combine(objSourceDirectory.FullName, objFile.Name), _
                   Path.Combine(objDestDirectory.FullName, objFile.Name))
            End If
        Next
#End Region
    End Sub

    Friend Function RegexValidate(ByVal strText As String, ByVal strPattern As String) As Boolean
#Region "Regex validate"
        ' Singleline lets "." match newlines as well, so a pattern can span multi-line text.
        Dim objRegEx As New Regex(strPattern, RegexOptions.Singleline)
        Dim objMatch As Match

        objMatch = objRegEx.Match(strText)
        If Not (objMatch Is Nothing) Then
            ' True only when the first match starts at index 0 and covers the whole text. For
            ' example, pattern "a|ab" on "ab" first matches "a" with length 1, not 2, so the
            ' result is False.
            If objMatch.Success _
            AndAlso objMatch.Index = 0 _
            AndAlso objMatch.Length = strText.Length Then
                Return True
            End If
        End If
        Return False
#End Region
    End Function

    Public Settings As clsSettings

End Module
