Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates


Public Class clsSSL

    Public Function AcceptAllCertifications(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Accepts a certificate only when validation reported no policy errors, whatever the
        ' method name suggests.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

End Class
