Public Class MicrData
#Region " PRIVATE CONSTANTS AND VARIABLES "
  Private Const SYMBOL_AMOUNT As Char = "/"c
  Private Const SYMBOL_DASH As Char = "-"c
  Private Const SYMBOL_BSB As Char = "T"c
  Private Const SYMBOL_DOMESTIC As Char = "U"c
  Private Const SYMBOL_ERROR As Char = "?"c

  Private m_strRaw As String
  Private m_strAmount As String = String.Empty
  Private m_strTranCode As String = String.Empty
  Private m_strDomestic As String = String.Empty
  Private m_strBsb As String = String.Empty
  Private m_strAuxDomestic As String = String.Empty
  Private m_strExAuxDomestic As String = String.Empty
#End Region

#Region " MAIN PROPERTIES "

  Public ReadOnly Property Raw() As String
    Get
      Return m_strRaw
    End Get
  End Property

#End Region

#Region " AMOUNT PROPERTIES "

  ''' <summary>
  ''' If no amount is found, this will return an empty string.
  ''' </summary>
  Public ReadOnly Property Amount() As String
    Get
      Return m_strAmount
    End Get
  End Property
  ''' <summary>
  ''' Identical to Amount property, but spaces have been removed.
  ''' </summary>
  Public ReadOnly Property AmountClean() As String
    Get
      Return m_strAmount.Replace(" ", "").Replace("-", "")
    End Get
  End Property
  ''' <summary>
  ''' Readonly Boolean indicating whether the amount is present.
  ''' </summary>
  Public ReadOnly Property HasAmount() As Boolean
    Get
      Return Not String.IsNullOrEmpty(m_strAmount)
    End Get
  End Property

#End Region

#Region " ISO TRAN CODE PROPERTIES "

  ''' <summary>
  ''' If no transaction code is found, this will return an empty string.
  ''' </summary>
  Public ReadOnly Property TranCode() As String
    Get
      Return m_strTranCode
    End Get
  End Property
  ''' <summary>
  ''' Returns the transaction code with spaces and dashes removed.
  ''' </summary>
  Public ReadOnly Property TranCodeClean() As String
    Get
      Return m_strTranCode.Replace(" ", "").Replace("-", "")
    End Get
  End Property
  ''' <summary>
  ''' Readonly Boolean indicating whether the transaction code is present.
  ''' </summary>
  Public ReadOnly Property HasTranCode() As Boolean
    Get
      Return Not String.IsNullOrEmpty(m_strTranCode)
    End Get
  End Property

#End Region

#Region " DOMESTIC PROPERTIES "

  ''' <summary>
  ''' If no domestic is found, this will return an empty string.
  ''' </summary>
  Public ReadOnly Property Domestic() As String
    Get
      Return m_strDomestic
    End Get
  End Property
  ''' <summary>
  ''' Identical to Domestic property, but spaces have been removed.
  ''' </summary>
  Public ReadOnly Property DomesticClean() As String
    Get
      Return m_strDomestic.Replace(" ", "").Replace("-", "")
    End Get
  End Property
  ''' <summary>
  ''' Readonly Boolean indicating whether the domestic is present.
  ''' </summary>
  Public ReadOnly Property HasDomestic() As Boolean
    Get
      Return Not String.IsNullOrEmpty(m_strDomestic)
    End Get
  End Property

#End Region

#Region " BSB PROPERTIES "

  ''' <summary>
  ''' If no BSB is found, this will return an empty string.
  ''' </summary>
  Public ReadOnly Property Bsb() As String
    Get
      Return m_strBsb
    End Get
  End Property
  ''' <summary>
  ''' Identical to Bsb property, but spaces have been removed.
  ''' </summary>
  Public ReadOnly Property BsbClean() As String
    Get
      Return m_strBsb.Replace(" ", "").Replace("-", "")
    End Get
  End Property
  ''' <summary>
  ''' Readonly Boolean indicating whether the BSB is present.
  ''' </summary>
  Public ReadOnly Property HasBsb() As Boolean
    Get
      Return Not String.IsNullOrEmpty(m_strBsb)
    End Get
  End Property

#End Region

#Region " AUX DOMESTIC PROPERTIES "

  ''' <summary>
  ''' If no auxiliary domestic is found, this will return an empty string.
  ''' </summary>
  Public ReadOnly Property AuxDomestic() As String
    Get
      Return m_strAuxDomestic
    End Get
  End Property
  ''' <summary>
  ''' Identical to AuxDomestic property, but spaces have been removed.
  ''' </summary>
  Public ReadOnly Property AuxDomesticClean() As String
    Get
      Return m_strAuxDomestic.Replace(" ", "").Replace("-", "")
    End Get
  End Property
  ''' <summary>
  ''' Readonly Boolean indicating whether the auxiliary domestic is present.
  ''' </summary>
  Public ReadOnly Property HasAuxDomestic() As Boolean
    Get
      Return Not String.IsNullOrEmpty(m_strAuxDomestic)
    End Get
  End Property

#End Region

#Region " EXTRA AUX DOMESTIC PROPERTIES "

  ''' <summary>
  ''' If no extra auxiliary domestic is found, this will return an empty string.
  ''' </summary>
  Public ReadOnly Property ExAuxDomestic() As String
    Get
      Return m_strExAuxDomestic
    End Get
  End Property
  ''' <summary>
  ''' Identical to ExAuxDomestic property, but spaces have been removed.
  ''' </summary>
  Public ReadOnly Property ExAuxDomesticClean() As String
    Get
      Return m_strExAuxDomestic.Replace(" ", "").Replace("-", "")
    End Get
  End Property
  ''' <summary>
  ''' Readonly Boolean indicating whether the extra auxiliary domestic is present.
  ''' </summary>
  Public ReadOnly Property HasExAuxDomestic() As Boolean
    Get
      Return Not String.IsNullOrEmpty(m_strExAuxDomestic)
    End Get
  End Property

#End Region

#Region " AMOUNT VALUE PROPERTIES "

  Public ReadOnly Property AmountValue() As Decimal
    Get
      Dim decValue As Decimal
      ' if amount length cannot be parsed or amount length is 0 (ex. after removing blank spaces)
      If (Me.m_strAmount IsNot Nothing) AndAlso (Me.AmountClean.Length > 0) AndAlso Decimal.TryParse(Me.AmountClean, decValue) Then
        Return decValue / 100@
      Else
        Return 0@
      End If
    End Get
  End Property

#End Region

#Region " PRIVATE CONSTRUCTOR "

  Private Sub New()
  End Sub

#End Region

#Region " STATIC FACTORY METHODS "

  Public Shared Function Parse(ByVal strMicrLine As String) As MicrData
    Dim micrReturn As New MicrData
    ' Initialize MICRData with raw micrline (trimmed)
    micrReturn.m_strRaw = strMicrLine.Trim

    Dim nfLine As New NextField(strMicrLine.Trim)

    ' ++++++++++++++++++++++++++++
    ' ++++ Amount (optional) +++++
    ' ++++++++++++++++++++++++++++

    ' Get amount
    If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_AMOUNT Then
      ' There is a possible amount: get the field before the amount delimiter
      nfLine.NextInternal()
      ' Check if the next delimiter found is also an amount delimiter
      If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_AMOUNT Then
        ' We have found a valid amount: check that the field is valid
        If Not nfLine.FieldValid Then
          Throw New Exception("Amount delimiters found, but amount invalid.")
        Else
          micrReturn.m_strAmount = nfLine.Field.Trim
          ' Get next field (the amount field is overwritten).
          nfLine.NextInternal()
        End If
      Else
        ' cannot find the second amount delimiter
        Throw New Exception("Second amount delimiter not found.")
      End If
    End If

    ' +++++++++++++++++++++++++++++++++++
    ' ++++ ISO Tran Code (optional) +++++
    ' +++++++++++++++++++++++++++++++++++

    ' Get ISO tran code (optional)
    If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_DOMESTIC Then
      If nfLine.FieldValid Then
        micrReturn.m_strTranCode = nfLine.Field.Trim
      End If
      nfLine.NextInternal()
    End If

    ' +++++++++++++++++++++++++++++++
    ' ++++ Domestic (mandatory) +++++
    ' +++++++++++++++++++++++++++++++


    ' Get domestic (mandatory)
    If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_BSB Then
      If Not nfLine.FieldValid Then
        Throw New Exception("BSB delimiter found, but domestic (account no) field invalid.")
      Else
        micrReturn.m_strDomestic = nfLine.Field.Trim
        ' get next field (the _Domestic is overwritten: we're done with it)
        nfLine.NextInternal()
      End If
    Else
      ' cannot find the expected bsb delimiter
      Throw New Exception("BSB delimiter not found.")
    End If

    ' +++++++++++++++++++++++++++++++++++
    ' ++++ BSB Key letter (mandatory) +++
    ' +++++++++++++++++++++++++++++++++++

    If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_DOMESTIC Then
      If Not nfLine.FieldValid Then
        Throw New Exception("Domestic delimiter found, but BSB field invalid.")
      Else
        micrReturn.m_strBsb = nfLine.Field.Trim
        ' Get next field (the _Bsb is overwritten: we're done with it).
        nfLine.NextInternal()
      End If
    Else
      ' cannot find the expected domestic delimiter
      Throw New Exception("Domestic delimiter not found.")
    End If

    ' ++++++++++++++++++++++++++++++++++++++++++++
    ' ++++ AUX Domestic (optional) ++++++++++++++
    ' ++++++++++++++++++++++++++++++++++++++++++++

    ' Get auxiliary domestic (optional)
    If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_DOMESTIC AndAlso Not nfLine.Field.EndsWith("   ") Then
      If Not nfLine.FieldValid Then
        Throw New Exception("Auxiliary domestic delimiter found, but field invalid.")
      Else
        micrReturn.m_strAuxDomestic = nfLine.Field.Trim
        ' Get next field (the auxiliary domestic is overwritten: we're done with it).
        nfLine.NextInternal()
      End If
    End If

    ' ++++++++++++++++++++++++++++++++++++++++++++++++++
    ' ++++ Extra aux-domestic + transaction code ++++++
    ' ++++++++++++++++++++++++++++++++++++++++++++++++++ 

    ' ++++ extra aux-domestic (optional) +++++
    If nfLine.Delimiter IsNot Nothing AndAlso nfLine.Delimiter = SYMBOL_DOMESTIC Then
      If Not nfLine.FieldValid Then
        Throw New Exception("Extra auxiliary domestic delimiter found, but field invalid.")
      Else
        micrReturn.m_strExAuxDomestic = nfLine.Field.Trim
        ' Get next field (the extra auxiliary domestic is overwritten: we're done with it).
        nfLine.NextInternal()
      End If
    End If

    Return micrReturn
  End Function

#End Region

#Region " BLANK LINE STRUCTURE "

  Private Structure NextField
    ' The following properties describe the rest of the line
    Public Property Remaining As String
    Public Property Delimiter As String
    Public Property Field As String

    Public Sub New(ByVal strMicrLine As String)
      Me.Remaining = strMicrLine
      Me.NextInternal()
    End Sub
    Public ReadOnly Property FieldValid() As Boolean
      Get
        For Each chCheck As Char In Me.Field
          If (chCheck < "0"c Or chCheck > "9"c) AndAlso chCheck <> "-"c AndAlso chCheck <> " "c Then
            Return False
          End If
        Next
        Return True
      End Get
    End Property

    Public Sub NextInternal()
      For intIndex As Integer = Me.Remaining.Length - 1 To 0 Step -1
        If Me.Remaining(intIndex).Equals(SYMBOL_AMOUNT) Then
          Me.Delimiter = SYMBOL_AMOUNT
          Me.Field = Me.Remaining.Substring(intIndex + 1)
          Me.Remaining = Me.Remaining.Substring(0, intIndex)
          Exit Sub
        ElseIf Me.Remaining(intIndex).Equals(SYMBOL_BSB) Then
          Me.Delimiter = SYMBOL_BSB
          Me.Field = Me.Remaining.Substring(intIndex + 1)
          Me.Remaining = Me.Remaining.Substring(0, intIndex)
          Exit Sub
        ElseIf Me.Remaining(intIndex).Equals(SYMBOL_DOMESTIC) Then
          Me.Delimiter = SYMBOL_DOMESTIC
          Me.Field = Me.Remaining.Substring(intIndex + 1)
          Me.Remaining = Me.Remaining.Substring(0, intIndex)
          Exit Sub
        End If
      Next

      Me.Delimiter = Nothing
      Me.Field = Me.Remaining
      Me.Remaining = String.Empty
    End Sub
  End Structure

#End Region

End Class
