' Holds the name, address and contact details of a subject or establishment as a serializable
' transfer object. Each property is a plain get/set over its own private backing field, with no
' validation, conversion or shared state, so values can be set in any order and are read back
' exactly as stored.
#Region "Definice typů předávaných dat"

#Region "Drobné třídy / enum"

''' <summary>
''' Identifikační údaje daňového subjektu / provozovny 
''' </summary>
<Serializable()>
Public Class ProviderProvozovna

#Region "Identifikační údaje provozovny / subjektu"

    ''Název  (dle jména)
    Private _Nazev As String
    ''' <summary>
    ''' Because the class carries the Serializable attribute, formatters that honour it store
    ''' private fields such as _Nazev rather than the properties, so renaming or retyping a backing
    ''' field changes the serialized form exchanged with other code.
    ''' </summary>
    Public Property Nazev() As String
        Get
            Return _Nazev
        End Get
        Set(ByVal value As String)
            _Nazev = value
        End Set
    End Property

    ''AdresaSidla
    Private _AdrUlice As String
    ''' <summary>
    ''' String members such as AdrUlice stay Nothing until they are assigned, so code that reads
    ''' them must allow for a missing value.
    ''' </summary>
    Public Property AdrUlice() As String
        Get
            Return _AdrUlice
        End Get
        Set(ByVal value As String)
            _AdrUlice = value
        End Set
    End Property

    Private _AdrMesto As String
    Public Property AdrMesto() As String
        Get
            Return _AdrMesto
        End Get
        Set(ByVal value As String)
            _AdrMesto = value
        End Set
    End Property

    Private _AdrPSC As String
    Public Property AdrPSC() As String
        Get
            Return _AdrPSC
        End Get
        Set(ByVal value As String)
            _AdrPSC = value
        End Set
    End Property

    Private _AdrOkres As String
    Public Property AdrOkres() As String
        Get
            Return _AdrOkres
        End Get
        Set(ByVal value As String)
            _AdrOkres = value
        End Set
    End Property

    Private _AdrKraj As String
    Public Property AdrKraj() As String
        Get
            Return _AdrKraj
        End Get
        Set(ByVal value As String)
            _AdrKraj = value
        End Set
    End Property

    Private _AdrStat As String
    Public Property AdrStat() As String
        Get
            Return _AdrStat
        End Get
        Set(ByVal value As String)
            _AdrStat = value
        End Set
    End Property

    Private _AdrStatZkratka As String
    Public Property AdrStatZkratka() As String
        Get
            Return _AdrStatZkratka
        End Get
        Set(ByVal value As String)
            _AdrStatZkratka = value
        End Set
    End Property

    ''' <summary>
    ''' AdrIDStat is the only numeric address member; when it is never set it reads 0, which cannot
    ''' be told apart from an explicitly stored 0.
    ''' </summary>
    Private _AdrIDStat As Integer
    Public Property AdrIDStat() As Integer
        Get
            Return _AdrIDStat
        End Get
        Set(ByVal value As Integer)
            _AdrIDStat = value
        End Set
    End Property

    Private _AdrTelefon As String
    Public Property AdrTelefon() As String
        Get
            Return _AdrTelefon
        End Get
        Set(ByVal value As String)
            _AdrTelefon = value
        End Set
    End Property

    Private _AdrFax As String
    Public Property AdrFax() As String
        Get
            Return _AdrFax
        End Get
        Set(ByVal value As String)
            _AdrFax = value
        End Set
    End Property

    Private _AdrMobil As String
    Public Property AdrMobil() As String
        Get
            Return _AdrMobil
        End Get
        Set(ByVal value As String)
            _AdrMobil = value
        End Set
    End Property

    Private _AdrEmail As String
    Public Property AdrEmail() As String
        Get
            Return _AdrEmail
        End Get
        Set(ByVal value As String)
            _AdrEmail = value
        End Set
    End Property

    Private _AdrWww As String
    Public Property AdrWww() As String
        Get
            Return _AdrWww
        End Get
        Set(ByVal value As String)
            _AdrWww = value
        End Set
    End Property

    ''' <summary>
    ''' This Boolean defaults to False when it is never set; nothing in the class copies, checks or
    ''' changes the address members based on it, so any effect it has comes from callers.
    ''' </summary>
    Private _ADRJakoSidlo As Boolean
    Public Property ADRJakoSidlo() As Boolean
        Get
            Return _ADRJakoSidlo
        End Get
        Set(ByVal value As Boolean)
            _ADRJakoSidlo = value
        End Set
    End Property

#End Region

End Class

#End Region

#End Region
