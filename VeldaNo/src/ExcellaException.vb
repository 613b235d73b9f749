''' <summary>
''' Application exception type for Excella device failures, optionally wrapping the exception that
''' caused them.
''' </summary>
Public Class ExcellaException
    Inherits ApplicationException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
