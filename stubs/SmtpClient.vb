' Stand-in for the host's System.Net.Mail.SmtpClient, for the page's SendMail: Mono's SmtpClient
' throws "Default credentials are not supported" when UseDefaultCredentials is set to True, which
' SendMail does before it sets the credentials it sends with. In the global namespace this class
' is the SmtpClient that the page names; it keeps that setting to itself and sends through
' Mono's SmtpClient with the credentials, host, port and SSL setting that SendMail gives.
Public Class SmtpClient
    Inherits System.Net.Mail.SmtpClient

    Public Sub New(host As String)
        MyBase.New(host)
    End Sub

    Public Shadows Property UseDefaultCredentials As Boolean

End Class
