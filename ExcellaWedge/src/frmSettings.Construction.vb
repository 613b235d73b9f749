' Builds and disposes the settings form, and declares four index fields plus one index for a
' second BSB value, each starting at -1, with a load flag starting False.
Imports System.Windows.Forms.DialogResult

Partial Friend Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Class Variables"
    ''' <summary>
    ''' -1 lies outside any zero-based string index, so it cannot be mistaken for a real position.
    ''' </summary>
    Dim m_intCheqNoIndexInFormatString As Integer = -1
    Dim m_intBSBIndexInFormatString As Integer = -1
    Dim m_intBSB2IndexInFormatString As Integer = -1
    Dim m_intAccNoIndexInFormatString As Integer = -1
    Dim m_intValueIndexInFormatString As Integer = -1
    Dim m_blnLoadFinished As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True; a finalizer call passes False
            ' and skips them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form's cleanup still runs if releasing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
