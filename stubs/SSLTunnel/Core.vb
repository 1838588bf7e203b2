' Stand-in for IXLEZA.SSLTunnel.Core, the maker's certificate-bound TLS tunnel (a sign-in service): certificates are always refused and no tunnel starts.
Imports System.Security.Cryptography.X509Certificates

Namespace IXLEZA.SSLTunnel.Core

    Public Class Certificates

        ''' <summary>OK is never returned; the refusals are numbered apart from OK and from Win's SUCCESS (both 0).</summary>
        Public Enum ValidationFileCertificateStatus
            OK = 0
            FILE_NOT_FOUND = 2
            INVALID_CERTIFICATE = 3
        End Enum

        Public Class ValidationFileCertificateResponse
            Public Property Status As ValidationFileCertificateStatus
        End Class

        ''' <summary>Always refuses: FILE_NOT_FOUND for a missing file, else INVALID_CERTIFICATE.</summary>
        Public Shared Function ValidateCertificateFile(ByVal file As String, ByVal hwid As String) As ValidationFileCertificateResponse
            Dim resp As New ValidationFileCertificateResponse
            If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) Then
                resp.Status = ValidationFileCertificateStatus.FILE_NOT_FOUND
            Else
                resp.Status = ValidationFileCertificateStatus.INVALID_CERTIFICATE
            End If
            Return resp
        End Function

        ''' <summary>No certificate can be read: returns Nothing.</summary>
        Public Shared Function GetX509CertificateFromCryptedFile(ByVal file As String, ByVal hwid As String) As X509Certificate2
            Return Nothing
        End Function

    End Class

    Public Class SSLTunnel

        Public Enum OSType
            Unix = 0
            WINDOWS = 1
        End Enum

        Public Enum TlsVersions
            TLS12 = 0
        End Enum

        Public Class InitResponse
            Public Property Started As Boolean = False
            Public Property ErrorText As String = ""
            Public Property LocalListenerPort As Integer = 0
            Public Property Listener As System.Net.Sockets.Socket = Nothing
        End Class

        Public Sub New(ByVal appPrefix As String, ByVal logName As String, ByVal remoteServer As String, ByVal remotePort As Integer, ByVal certificate As X509Certificate2, ByVal verifyPID As Boolean, ByVal localPort As Integer, ByVal debug As Boolean, ByVal os As OSType, ByVal tlsVersion As TlsVersions)
        End Sub

        ''' <summary>Never starts: Started is False with the reason in ErrorText.</summary>
        Public Function Init() As InitResponse
            Return New InitResponse With {.Started = False, .ErrorText = "SSL tunnel is not available (no valid certificate)."}
        End Function

        Public Sub [Stop]()
        End Sub

    End Class

End Namespace
