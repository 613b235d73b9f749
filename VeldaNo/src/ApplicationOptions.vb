' Holds the document units and transfer method settings and writes them as an "Application" XML
' element. Default supplies Imperial units over HTTP.
Imports System.Xml

<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> Public Class ApplicationOptions
    Public Property DocumentUnits As DocumentUnits
    Public Property TransferMethod As TransferMethod

    Public Sub New(ByVal DocumentUnits As DocumentUnits, ByVal TransferMethod As TransferMethod)
        Me.DocumentUnits = DocumentUnits
        Me.TransferMethod = TransferMethod
    End Sub

    ''' <summary>
    ''' Builds a new instance on every read, so a caller that changes the returned object does not
    ''' change later defaults.
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As ApplicationOptions
        Get
            Return New ApplicationOptions(VeldaNo.DocumentUnits.Imperial, VeldaNo.TransferMethod.HTTP)
        End Get
    End Property

    ''' <summary>
    ''' The returned element is created by xdDocument but not attached to it, so the caller must
    ''' append it. Its children come in order: Transfer, then DocUnits.
    ''' </summary>
    Friend Function Compile(ByVal xdDocument As XmlDocument, ByVal dpProcess As DocumentProcess, ByVal strMachineType As String) As XmlElement
        Dim xeElement As XmlElement

        xeElement = xdDocument.CreateElement("Application")

        xeElement.AppendChild(VeldaNo.CreateTextElement("Transfer", VeldaNo.GetTransferMethod(Me.TransferMethod), xdDocument))
        xeElement.AppendChild(VeldaNo.CreateTextElement("DocUnits", VeldaNo.GetDocumentUnits(Me.DocumentUnits), xdDocument))

        Return xeElement
    End Function
End Class
