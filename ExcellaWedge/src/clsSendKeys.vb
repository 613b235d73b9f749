Imports System.Runtime.InteropServices

''' <summary>
''' Types text into the window that has the keyboard focus, as a keyboard would: each character is
''' one Unicode key press and release through SendInput, so TAB, CR, STX, ETX and characters such
''' as + ^ % ~ { } are typed as they are and never read as commands. The characters of one output
''' are gathered between Begin and Finish and typed by Finish, so nothing else lands among them.
''' </summary>
Friend Class clsSendKeys

    <ThreadStatic()> Private Shared m_sbText As Text.StringBuilder

    ''' <summary>
    ''' Milliseconds between characters. It is the InterCharacterDelay setting itself, so it holds
    ''' whatever the settings were last loaded, reloaded or uploaded with.
    ''' </summary>
    Public Shared Property InterCharacterDelay As Integer
        Get
            Return Settings.InterCharacterDelay
        End Get
        Set(ByVal value As Integer)
            Settings.InterCharacterDelay = value
        End Set
    End Property

    Public Shared Sub Begin()
        m_sbText = New Text.StringBuilder
    End Sub

    Public Shared Sub SendString(ByVal strText As String)
        m_sbText.Append(strText)
    End Sub

    Public Shared Sub SendCharacter(ByVal chrKey As Char)
        m_sbText.Append(chrKey)
    End Sub

    ''' <summary>
    ''' Types what was sent since Begin: all at once, or a character at a time with
    ''' InterCharacterDelay between them (a surrogate pair is one character). Throws a
    ''' Win32Exception when SendInput types less than it was given.
    ''' </summary>
    Public Shared Sub Finish()
        Dim strText As String = m_sbText.ToString
        Dim intDelay As Integer = InterCharacterDelay
        m_sbText = Nothing

        If intDelay <= 0 Then
            TypeText(strText)
        Else
            Dim intIndex As Integer = 0
            Do While intIndex < strText.Length
                Dim intLength As Integer = If(Char.IsSurrogatePair(strText, intIndex), 2, 1)
                If intIndex > 0 Then Threading.Thread.Sleep(intDelay)
                TypeText(strText.Substring(intIndex, intLength))
                intIndex += intLength
            Loop
        End If
    End Sub

    Private Shared Sub TypeText(ByVal strText As String)
        If strText.Length = 0 Then Return
        Dim arrInputs(strText.Length * 2 - 1) As INPUT
        For intIndex As Integer = 0 To strText.Length - 1
            arrInputs(intIndex * 2) = KeyInput(strText(intIndex), KEYEVENTF_UNICODE)
            arrInputs(intIndex * 2 + 1) = KeyInput(strText(intIndex), KEYEVENTF_UNICODE Or KEYEVENTF_KEYUP)
        Next
        If SendInput(arrInputs.Length, arrInputs, Marshal.SizeOf(GetType(INPUT))) < arrInputs.Length Then
            Throw New ComponentModel.Win32Exception(Marshal.GetLastWin32Error())
        End If
    End Sub

    Private Shared Function KeyInput(ByVal chrKey As Char, ByVal intFlags As Integer) As INPUT
        Dim inpKey As New INPUT
        inpKey.type = INPUT_KEYBOARD
        inpKey.u.ki.wScan = CUShort(AscW(chrKey))
        inpKey.u.ki.dwFlags = intFlags
        Return inpKey
    End Function

#Region "WINAPI"
    Private Const INPUT_KEYBOARD As Integer = 1
    Private Const KEYEVENTF_KEYUP As Integer = &H2
    Private Const KEYEVENTF_UNICODE As Integer = &H4

    <StructLayout(LayoutKind.Sequential)> Private Structure INPUT
        Public type As Integer
        Public u As INPUTUNION
    End Structure

    ''' <summary>
    ''' As large as MOUSEINPUT and aligned for its pointer, so INPUT is 28 bytes in a 32-bit
    ''' process and 40 in a 64-bit one, as SendInput's cbSize expects.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> Private Structure INPUTUNION
        <FieldOffset(0)> Public mi As MOUSEINPUT
        <FieldOffset(0)> Public ki As KEYBDINPUT
    End Structure

    <StructLayout(LayoutKind.Sequential)> Private Structure MOUSEINPUT
        Public dx As Integer
        Public dy As Integer
        Public mouseData As Integer
        Public dwFlags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)> Private Structure KEYBDINPUT
        Public wVk As UShort
        Public wScan As UShort
        Public dwFlags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    ''' <summary>
    ''' Returns how many of the events were inserted into the input stream.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)> Private Shared Function SendInput(ByVal nInputs As Integer, ByVal pInputs() As INPUT, ByVal cbSize As Integer) As Integer
    End Function
#End Region

End Class
