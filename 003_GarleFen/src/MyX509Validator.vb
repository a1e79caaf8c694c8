Imports System.IdentityModel.Selectors
Imports System.Security.Cryptography.X509Certificates
Imports System.IdentityModel.Tokens

Public Class MyX509Validator
    Inherits X509CertificateValidator

    Public Overrides Sub Validate(certificate As X509Certificate2)
        If certificate Is Nothing Then
            Throw New ArgumentNullException("certificate")
        End If
        ' The certificate must chain to a trusted root, unrevoked and within its validity period,
        ' before its subject name is checked.
        X509CertificateValidator.ChainTrust.Validate(certificate)
        If certificate.SubjectName.Name <> "CN=HyDrawDataServiceCertificate" Then
            Throw New SecurityTokenValidationException("Certificate was not issued by thrusted issuer")
        End If
    End Sub

End Class
