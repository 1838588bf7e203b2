Imports System.Windows.Forms
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

Namespace Core
Public Module Current
    ''' <summary>
    ''' Stays Nothing until the ServerSettings setter runs, so it must be assigned before
    ''' GetPCIdentifikator is read.
    ''' </summary>
    Private iServerSettings As ServerSettings

    Public ReadOnly Property GetPCIdentifikator() As String
        Get
            ' Trim turns Nothing into an empty string, so blank or whitespace-only identifiers
            ' fall back to the machine name; "  PC7 " returns "PC7".
            If Trim(ServerSettings.AlternativniIdentifikator).Length > 0 Then
                Return Trim(ServerSettings.AlternativniIdentifikator)
            Else
                Return My.Computer.Name.ToString
            End If
        End Get
    End Property

    Public Property ServerSettings() As ServerSettings
        Get
            Return iServerSettings
        End Get
        Set(value As ServerSettings)
            iServerSettings = value
        End Set
    End Property
End Module
End Namespace
