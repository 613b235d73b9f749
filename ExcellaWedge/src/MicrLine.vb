' Parses a cheque MICR line into amount, transaction, account, BSB and auxiliary-domestic fields,
' and produces an output string for some of them. The nested NextField walker peels fields off the
' right end of the line, and each field is labelled by the symbol just before it. The constructor
' takes those fields in a fixed right-to-left order of slots and fills a slot only when the
' current delimiter is the one that slot expects. The matching entries in g_arrFieldsFormat are
' then applied through FormatField to the cheque number, BSB and account. All results are computed
' once in the constructor and exposed through read-only properties.
Option Explicit On
Option Strict On

Public Class MicrLine

    ''' <summary>
    ''' A cursor over a MICR line that is consumed from its end: Field holds the text most recently
    ''' cut off, Delimiter holds the symbol just before it, and Remaining holds whatever is still to
    ''' the left.
    ''' </summary>
    Private Class NextField
        Public Property Remaining() As String
        Public Property Delimiter() As String
        Public Property Field() As String

        ''' <summary>
        ''' Reads the right-most field at once, so the caller can inspect Delimiter straight after
        ''' construction without first calling FindNextField.
        ''' </summary>
        Public Sub New(ByVal strMicrLine As String)
            Remaining = strMicrLine
            FindNextField()
        End Sub

        ''' <summary>
        ''' True when Field holds only digits, dashes and spaces. An empty Field passes because the
        ''' loop has nothing to reject.
        ''' </summary>
        Public ReadOnly Property FieldValid() As Boolean
            Get
                For Each c As Char In Field
                    If c < "0"c Or c > "9"c Then
                        If c <> "-"c Then
                            If c <> " "c Then
                                Return False
                            End If
                        End If
                    End If
                Next
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Searches Remaining backwards from its last character for the nearest amount, BSB or
        ''' domestic symbol. The text after that symbol becomes Field, the text before it becomes
        ''' Remaining, and the symbol itself is dropped. For example, "12U34T56" gives Delimiter
        ''' "T", Field "56" and Remaining "12U34". The next call gives "U" and "34". The third call
        ''' finds no symbol, so Delimiter is Nothing, Field is "12" and Remaining is empty.
        ''' </summary>
        Public Sub FindNextField()
            For i As Integer = Remaining.Length - 1 To 0 Step -1
                If Remaining.Chars(i).Equals(SYMBOL_AMOUNT) Then
                    Delimiter = SYMBOL_AMOUNT
                    Field = Remaining.Substring(i + 1)
                    Remaining = Remaining.Substring(0, i)
                    Exit Sub
                ElseIf Remaining.Chars(i).Equals(SYMBOL_BSB) Then
                    Delimiter = SYMBOL_BSB
                    Field = Remaining.Substring(i + 1)
                    Remaining = Remaining.Substring(0, i)
                    Exit Sub
                ElseIf Remaining.Chars(i).Equals(SYMBOL_DOMESTIC) Then
                    Delimiter = SYMBOL_DOMESTIC
                    Field = Remaining.Substring(i + 1)
                    Remaining = Remaining.Substring(0, i)
                    Exit Sub
                End If
            Next
            ' With no symbol left, the whole remainder becomes the last field, and any later call
            ' returns an empty Field with no Delimiter.
            Delimiter = Nothing
            Field = Remaining
            Remaining = String.Empty
        End Sub
    End Class

    ''' <summary>
    ''' These are the symbols FindNextField splits on; a '$' in the input is turned into the amount
    ''' symbol before parsing.
    ''' </summary>
    Private Const SYMBOL_AMOUNT As Char = "/"c
    Private Const SYMBOL_DASH As Char = "-"c
    Private Const SYMBOL_BSB As Char = "T"c
    Private Const SYMBOL_DOMESTIC As Char = "U"c
    Private Const SYMBOL_ERROR As Char = "?"c

    Public ReadOnly Property MicrRaw() As String
        Get
            Return _MicrRaw
        End Get
    End Property
    Private _MicrRaw As String

    Public ReadOnly Property Amount() As String
        Get
            Return _Amount
        End Get
    End Property
    Private _Amount As String

    Public ReadOnly Property AmountValue() As Decimal
        Get
            Return _AmountValue
        End Get
    End Property
    Private _AmountValue As Decimal

    Public ReadOnly Property AmountValid() As Boolean
        Get
            Return _AmountValid
        End Get
    End Property
    Private _AmountValid As Boolean

    Public ReadOnly Property Tran() As String
        Get
            Return _Tran
        End Get
    End Property
    Private _Tran As String

    Public ReadOnly Property TranValid() As Boolean
        Get
            Return _TranValid
        End Get
    End Property
    Private _TranValid As Boolean

    Public ReadOnly Property Account() As String
        Get
            Return _Account
        End Get
    End Property
    Private _Account As String

    Public ReadOnly Property AccountValid() As Boolean
        Get
            Return _AccountValid
        End Get
    End Property
    Private _AccountValid As Boolean

    Public ReadOnly Property AccountOutput() As String
        Get
            Return _AccountOutput
        End Get
    End Property
    Private _AccountOutput As String

    Public ReadOnly Property Bsb() As String
        Get
            Return _Bsb
        End Get
    End Property
    Private _Bsb As String

    Public ReadOnly Property BsbValid() As Boolean
        Get
            Return _BsbValid
        End Get
    End Property
    Private _BsbValid As Boolean

    Public ReadOnly Property BsbOutput() As String
        Get
            Return _BsbOutput
        End Get
    End Property
    Private _BsbOutput As String

    Public ReadOnly Property AuxDomestic() As String
        Get
            Return _AuxDomestic
        End Get
    End Property
    Private _AuxDomestic As String

    Public ReadOnly Property AuxDomesticValid() As Boolean
        Get
            Return _AuxDomesticValid
        End Get
    End Property
    Private _AuxDomesticValid As Boolean

    Public ReadOnly Property AuxDomesticOutput() As String
        Get
            Return _AuxDomesticOutput
        End Get
    End Property
    Private _AuxDomesticOutput As String

    Public ReadOnly Property ExtraAuxDomestic() As String
        Get
            Return _ExtraAuxDomestic
        End Get
    End Property
    Private _ExtraAuxDomestic As String

    Public ReadOnly Property ExtraAuxDomesticValid() As Boolean
        Get
            Return _ExtraAuxDomesticValid
        End Get
    End Property
    Private _ExtraAuxDomesticValid As Boolean

    Public ReadOnly Property FieldsValid() As Boolean
        Get
            Return _FieldsValid
        End Get
    End Property
    Private _FieldsValid As Boolean

    Public Sub New(ByVal strMicrLine As String)
        ' '$' is mapped to '/' so that either amount marker is split on. DoTextOutput checks this
        ' trimmed text for emptiness and for '?' marks.
        _MicrRaw = strMicrLine.Replace("$", SYMBOL_AMOUNT).Trim

        Dim nf As New NextField(MicrRaw.Trim)

        ' The amount sits between two '/' symbols at the right end. The first field read is
        ' whatever follows the closing '/', and the enclosed text is taken as the amount only if
        ' the next delimiter is also '/'. For example, "...U/0000010000/" gives Amount
        ' "0000010000" and AmountValue 10000. A line without a trailing '/' skips this block and
        ' starts at the transaction slot.
        If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_AMOUNT Then
            nf.FindNextField()
            If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_AMOUNT Then
                If nf.FieldValid Then
                    _Amount = nf.Field.Trim
                    Dim decTemp As Decimal
                    ' AmountValid is set only when the text also parses as a Decimal under the
                    ' current culture; otherwise AmountValue stays 0.
                    If Decimal.TryParse(Amount, decTemp) Then
                        _AmountValue = decTemp
                        _AmountValid = True
                    End If
                End If
                ' Moves past the amount so the next slot sees the field to its left.
                nf.FindNextField()
            End If
        End If
        ' Each block from here handles one slot. If the current delimiter matches, the field is
        ' stored when it passes FieldValid, and the walker advances whether or not it was valid.
        ' If the delimiter doesn't match, the slot stays Nothing and the same field is offered to
        ' the next block.
        If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_DOMESTIC Then
            If nf.FieldValid Then
                _Tran = nf.Field.Trim
                ' Unlike the other slots, an empty transaction field is not counted as valid.
                If Tran.Length > 0 Then
                    _TranValid = True
                End If
            End If
            nf.FindNextField()
        End If
        ' The account is the field that follows a 'T' symbol.
        If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_BSB Then
            If nf.FieldValid Then
                _Account = nf.Field.Trim
                _AccountValid = True
            End If
            nf.FindNextField()
        End If
        ' The BSB is the next domestic-delimited field to the left of the account.
        If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_DOMESTIC Then
            If nf.FieldValid Then
                _Bsb = nf.Field.Trim
                _BsbValid = True
            End If
            nf.FindNextField()
        End If
        If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_DOMESTIC Then
            ' A field ending in three spaces is not taken as the cheque number, and the walker is
            ' not advanced. That same field therefore falls through to the ExtraAuxDomestic slot
            ' below.
            If Not nf.Field.EndsWith("   ") Then
                If nf.FieldValid Then
                    _AuxDomestic = nf.Field.Trim
                    _AuxDomesticValid = True
                End If
                nf.FindNextField()
            End If
        End If
        If nf.Delimiter IsNot Nothing AndAlso nf.Delimiter = SYMBOL_DOMESTIC Then
            If nf.FieldValid Then
                _ExtraAuxDomestic = nf.Field.Trim
                _ExtraAuxDomesticValid = True
            End If
            nf.FindNextField()
        End If

        ' Each output starts as the unformatted parsed value, which is Nothing when the slot
        ' wasn't found. It is replaced only when a format entry with the matching tag exists.
        _AuxDomesticOutput = AuxDomestic
        _BsbOutput = Bsb
        _AccountOutput = Account

        ' Tag names are compared in lower case. If several entries share a tag, the last one
        ' processed decides that output. When a format entry exists but the field is missing, the
        ' output becomes an empty string rather than Nothing.
        For Each field As clsOutputField In g_arrFieldsFormat
            Select Case field.Name.ToLower
                Case "<cheqno>"
                    If AuxDomestic IsNot Nothing Then
                        _AuxDomesticOutput = FormatField(AuxDomestic, field)
                    Else
                        _AuxDomesticOutput = ""
                    End If
                Case "<bsb>"
                    If Bsb IsNot Nothing Then
                        _BsbOutput = FormatField(Bsb, field)
                    Else
                        _BsbOutput = ""
                    End If
                Case "<accno>"
                    If Account IsNot Nothing Then
                        _AccountOutput = FormatField(Account, field)
                    Else
                        _AccountOutput = ""
                    End If
            End Select
        Next

        ' Overall validity needs the account, BSB and cheque number; the amount and transaction
        ' fields don't affect it.
        _FieldsValid = AccountValid AndAlso BsbValid AndAlso AuxDomesticValid

    End Sub

    ''' <summary>
    ''' Applies one format entry's rules in a fixed order: remove dashes, spaces, letters and
    ''' leading zeros, then truncate, then add fill, then replace a character. Fill runs after
    ''' truncation, so fill characters are never cut off. Replacement runs last, so it also changes
    ''' fill characters. Empty input is returned unchanged.
    ''' </summary>
    Private Function FormatField(ByVal strDataIn As String, ByVal fField As clsOutputField) As String

        Dim strDataOut As String

        strDataOut = strDataIn

        If strDataOut.Length > 0 Then
            'Check if Remove Dashes
            If fField.IsRemoveDashes Then
                strDataOut = strDataOut.Replace("-", "")
            End If

            'Check if Remove Spaces
            If fField.IsRemoveSpaces Then
                strDataOut = strDataOut.Replace(" ", "")
            End If

            'Check if Remove Chars
            If fField.IsRemoveChars Then
                ' For Each walks the original string while strDataOut shrinks, so intCtr is kept
                ' as the index into the shortened string. For "A1B2", 'A' is removed at index 0
                ' giving "1B2", then 'B' is removed at index 1 giving "12".
                Dim intCtr As Integer = 0
                For Each chr As Char In strDataOut
                    If Char.IsLetter(chr) Then
                        strDataOut = strDataOut.Remove(intCtr, 1)
                        intCtr -= 1
                    End If
                    intCtr += 1
                Next
            End If

            'Check if Remove Leading Zeros
            If fField.IsRemoveLeadingZeros Then
                ' All-zero input such as "000" becomes empty.
                strDataOut = strDataOut.TrimStart("0"c)
            End If

            'Truncate string based on preferences
            If Not fField.MaxLength = 999 Then
                If strDataOut.Length > fField.MaxLength Then
                    Select Case fField.TruncateFrom
                        Case Direction.Left
                            strDataOut = strDataOut.Substring(strDataOut.Length - fField.MaxLength)
                        Case Direction.Right
                            strDataOut = strDataOut.Substring(0, fField.MaxLength)
                        Case Else
                            'Do nothing
                    End Select
                End If
            End If

            'Check if Fill
            If fField.IsFill Then
                ' FillLength copies of the character with code FillChar are added whatever the
                ' current length, so this adds a prefix or suffix rather than padding to a width.
                ' For example, FillChar 48, FillLength 2 and direction Left turn "123" into
                ' "00123".
                Dim Fill As String = ""
                For Ctr As Integer = 0 To fField.FillLength - 1
                    Fill = String.Concat(Fill, Chr(fField.FillChar))
                Next
                If fField.FillDirection = Direction.Left Then
                    strDataOut = String.Concat(Fill, strDataOut)
                ElseIf fField.FillDirection = Direction.Right Then
                    strDataOut = String.Concat(strDataOut, Fill)
                ElseIf fField.FillDirection = Direction.Both Then
                    strDataOut = String.Concat(Fill, strDataOut, Fill)
                End If
            End If

            'Check if Replace
            If fField.IsReplace Then
                ' OldChar and NewChar are character codes, and every occurrence of the old
                ' character is replaced.
                strDataOut = strDataOut.Replace(Chr(fField.OldChar), Chr(fField.NewChar))
            End If
        End If

        Return strDataOut
    End Function

End Class
