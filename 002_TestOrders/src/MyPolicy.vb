' Decides whether web requests accept a server certificate, passing only those whose validation
' reported no problem.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Public Class MyPolicy
    Implements ICertificatePolicy

    Public Function CheckValidationResult(ByVal srvPoint As ServicePoint, ByVal cert As X509Certificate, ByVal request As WebRequest, ByVal certificateProblem As Integer) As Boolean Implements ICertificatePolicy.CheckValidationResult
        ' Any nonzero problem code rejects the certificate.
        Return certificateProblem = 0
    End Function

End Class
