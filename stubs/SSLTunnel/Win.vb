' Stand-in for IXLEZA.SSLTunnel.Win, the Windows side of the maker's TLS tunnel: settings, machine id and certificate store; storing a certificate is always refused.
Namespace IXLEZA.SSLTunnel.Win

    Public Class App

        Public Class AppSettings
            Public Property VerifyPID As Boolean = False
            Public Property Debug As Boolean = False
            Public Property LocalPort As Integer = 0
            Public Property LocalPort2 As Integer = 0
        End Class

        ''' <summary>Reads appSettings keys VerifyPID, Debug, LocalPort and LocalPort2; a missing or bad value keeps its default.</summary>
        Public Shared Function GetSettingsFromAppConfig() As AppSettings
            Dim s As New AppSettings
            Dim cfg = System.Configuration.ConfigurationManager.AppSettings
            Dim b As Boolean
            Dim n As Integer
            If Boolean.TryParse(cfg("VerifyPID"), b) Then s.VerifyPID = b
            If Boolean.TryParse(cfg("Debug"), b) Then s.Debug = b
            If Integer.TryParse(cfg("LocalPort"), n) Then s.LocalPort = n
            If Integer.TryParse(cfg("LocalPort2"), n) Then s.LocalPort2 = n
            Return s
        End Function

    End Class

    Public Class HWID

        ''' <summary>The prefix and a hash of the machine name, e.g. "VP-1A2B3C4D".</summary>
        Public Shared Function HWUniqueID(ByVal prefix As String) As String
            Using sha As Security.Cryptography.SHA1 = Security.Cryptography.SHA1.Create()
                Dim h() As Byte = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(Environment.MachineName))
                Return prefix & "-" & BitConverter.ToString(h, 0, 4).Replace("-", "")
            End Using
        End Function

    End Class

    Public Class Certificates

        Public Enum ValidateCertificateStatus
            SUCCESS = 0
        End Enum

        Public Enum StoreCertificateStatus
            SUCCESS = 0
            ERR = 1
        End Enum

        Public Class StoreCertificateResponse
            Public Property Status As StoreCertificateStatus
            Public Property Filename As String = ""
            Public Property ErrorText As String = ""
        End Class

        ''' <summary>Always refuses with ERR and its message.</summary>
        Public Shared Function StoreCertificate(ByVal appPrefix As String, ByVal fileName As String) As StoreCertificateResponse
            Return New StoreCertificateResponse With {.Status = StoreCertificateStatus.ERR, .ErrorText = "Certifikát nelze uložit: SSL tunel není k dispozici."}
        End Function

    End Class

End Namespace
