' Extends WebClient so every request it makes carries a configurable timeout, a cookie container
' kept for the life of the instance, and an optional Referer header. Both are applied in
' GetWebRequest, which WebClient calls for each download or upload.
Imports System.Net

Public Class ExtendedWebClient
    Inherits WebClient

    Private m_strReferrer As String
    ''' <summary>
    ''' Shared by every request from this client, so cookies set by one response are sent with later
    ''' requests.
    ''' </summary>
    Private ReadOnly m_ccCookies As New CookieContainer
    ''' <summary>
    ''' Milliseconds; 15 * 1000 gives a 15-second default.
    ''' </summary>
    Private m_intTimeout As Integer = 15 * 1000
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The user agent is added to the default headers, which WebClient sends with each request.
    ''' </summary>
    Public Sub New(ByVal strUserAgent As String)
        MyBase.New()
        Me.Headers.Add(HttpRequestHeader.UserAgent, strUserAgent)
    End Sub
    Public Property Referrer() As String
        Get
            Return m_strReferrer
        End Get
        Set(ByVal value As String)
            m_strReferrer = value
        End Set
    End Property
    Public ReadOnly Property Cookies() As CookieContainer
        Get
            Return m_ccCookies
        End Get
    End Property
    Public Property Timeout() As Integer
        Get
            Return m_intTimeout
        End Get
        Set(ByVal value As Integer)
            m_intTimeout = value
        End Set
    End Property
    Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
        Dim wrRequest As WebRequest


        wrRequest = MyBase.GetWebRequest(address)
        ' The timeout applies to any request type, while cookies and the referrer below are set
        ' only on HTTP requests.
        wrRequest.Timeout = m_intTimeout

        If TypeOf wrRequest Is HttpWebRequest Then
            Dim hwrRequest As HttpWebRequest = DirectCast(wrRequest, HttpWebRequest)
            hwrRequest.CookieContainer = m_ccCookies
            ' An empty or unset referrer leaves the request's Referer header untouched.
            If Not String.IsNullOrEmpty(m_strReferrer) Then
                hwrRequest.Referer = Me.Referrer
            End If
        End If

        Return wrRequest
    End Function
End Class
