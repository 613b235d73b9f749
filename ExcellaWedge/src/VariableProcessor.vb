' Expands a format string by replacing each "%" followed by one character with the value stored
' under that character. Values are set through the default indexer before calling Process, which
' walks the format once from left to right.
Imports System.Text
Imports System.Collections.Generic

Public Class VariableProcessor

    Private m_dicVariables As New Dictionary(Of Char, String)

    Public Property Format As String

    ''' <summary>
    ''' Reading a name that was never set gives an empty string rather than throwing, and setting a
    ''' name either adds it or replaces its value.
    ''' </summary>
    Default Public Property Variables(ByVal chrName As Char) As String
        Get
            If m_dicVariables.ContainsKey(chrName) = True Then
                Return m_dicVariables(chrName)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal strValue As String)
            If m_dicVariables.ContainsKey(chrName) = False Then
                m_dicVariables.Add(chrName, strValue)
            Else
                m_dicVariables(chrName) = strValue
            End If
        End Set
    End Property

    Public Sub New(strFormat As String)
        Format = strFormat
    End Sub

    Public Function Process() As String

        'Cycle through each character in the format
        Dim qCharacters As New Queue(Of Char)(Format.ToCharArray)
        Dim sbOutput As New Text.StringBuilder
        While qCharacters.Count > 0

            Dim chrCurrent As Char = qCharacters.Dequeue

            'If we hit a % character, this is a variable
            If chrCurrent = "%"c Then

                'Dequeue the next character if we have one and work out what it is
                If qCharacters.Count > 0 Then
                    chrCurrent = qCharacters.Dequeue

                    ' An unknown name is written back unchanged. For example, with only 'd' set to
                    ' "5", "%d-%x" becomes "5-%x". A lone "%" at the very end is dropped, since no
                    ' character follows it.
                    If m_dicVariables.ContainsKey(chrCurrent) = True Then
                        sbOutput.Append(m_dicVariables(chrCurrent))
                    Else
                        sbOutput.Append("%" & chrCurrent)
                    End If
                End If

            Else
                'Regular character
                sbOutput.Append(chrCurrent)
            End If

        End While

        Return sbOutput.ToString

    End Function

End Class
