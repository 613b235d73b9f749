''' <summary>
''' Immutable pair of an image's bytes and the device's follow-up ProcessResult, which may be
''' Nothing, built inside the assembly and handed to callers.
''' </summary>
Public Class ExpressImage
    Private m_abytImage As Byte()
    Private m_prProcessResult As ProcessResult

    Public ReadOnly Property Image() As Byte()
        Get
            Return m_abytImage
        End Get
    End Property
    Public ReadOnly Property ProcessResult() As ProcessResult
        Get
            Return m_prProcessResult
        End Get
    End Property
    Friend Sub New(ByVal abytImage As Byte(), ByVal prProcessResult As ProcessResult)
        m_abytImage = abytImage
        m_prProcessResult = prProcessResult
    End Sub
End Class
