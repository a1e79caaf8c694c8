Imports System.IdentityModel.Selectors
Imports System.Security.Cryptography.X509Certificates
Imports System.IdentityModel.Tokens

Public Class MyX509Validator
    Inherits X509CertificateValidator

    Public Overrides Sub Validate(certificate As X509Certificate2)
        If certificate Is Nothing Then
            Throw New ArgumentNullException("certificate")
        End If
        'This code is just an example. It teaches you
        'how to implement a custom certificate validation.
        If certificate.SubjectName.Name <> "CN=HyDrawDataServiceCertificate" Then
            Throw New SecurityTokenValidationException("Certificate was not issued by thrusted issuer")
        End If
    End Sub

End Class
