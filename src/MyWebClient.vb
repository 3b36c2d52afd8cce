' Extends WebClient so that each request it creates uses a timeout in milliseconds, 30000 (30
' seconds) by default. GetWebRequest reads m_timeout for every request, so changing Timeout
' affects later calls.
Imports System.Net
Public Class MyWebClient : Inherits WebClient
    Private m_timeout As Integer = 30000

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal timeout As Integer)
        MyBase.New()
        m_timeout = timeout
    End Sub

    Public Property Timeout() As Integer
        Get
            Return m_timeout
        End Get
        Set(ByVal value As Integer)
            m_timeout = value
        End Set
    End Property

    Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
        Dim objRequest As System.Net.WebRequest = MyBase.GetWebRequest(address)
        objRequest.Timeout = m_timeout
        Return objRequest
    End Function

End Class
