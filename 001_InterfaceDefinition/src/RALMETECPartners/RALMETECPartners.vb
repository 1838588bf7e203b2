' Defines the data objects exchanged about partners: workshops, recipient settings, logins, bank
' accounts, addresses, partner records, transport methods and their prices, branches, registration
' results, twelve-value sales figures and debts. All classes except UserLogin and PartnerSellInfo
' are marked Serializable, so their fields travel with binary serialization. Values are either
' public fields with sentinel defaults (-1 for IDs, empty strings, False) or read-only properties
' filled only by constructors. Dopravy and Provozovny wrap a Visual Basic Collection keyed by item
' ID; items are reached by position or, for Dopravy, by a scan over IDs.
Imports System.Xml.Serialization
Namespace RALMETECPartners

    <Serializable()>
    Public Class Workshop
        Public ReadOnly Property Id As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property IdWarehouse As Integer

        ''' <summary>
        ''' The read-only auto-properties are written only here, through their backing fields, so a
        ''' Workshop cannot change after construction.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal idWarehouse As Integer)
            _Id = id
            _Name = name
            _IdWarehouse = idWarehouse
        End Sub
    End Class


    <Serializable()>
    Public Class RecipientSetting

        ''' <summary>
        ''' -1 marks a transport or recipient not yet chosen. The other fields start empty or zero,
        ''' so a fresh instance holds no Nothing strings.
        ''' </summary>
        Public IDDoprava As Integer = -1
        Public IDPrijemce As Integer = -1
        Public OdesilatPovrzovaciEmail As Boolean = False
        Public EmailProPotvrzeniObjednavky As String = ""
        Public Margin As Double = 0.0
        Public Login As String = String.Empty
        Public Heslo As String = String.Empty
        Public Heslo2 As String = String.Empty

        ''' <summary>
        ''' Excluded from serialization, so the value set through SetParentEmail lives only in the
        ''' local instance and is not carried to a deserialized copy.
        ''' </summary>
        <NonSerialized>
        Private _parentEmail As String = String.Empty

        Public Sub SetParentEmail(ByVal value As String)
            _parentEmail = value
        End Sub

        ''' <summary>
        ''' Declared without an As clause, so the string comes back typed as Object and callers must
        ''' convert it.
        ''' </summary>
        Public Function GetParentEmail()
            Return _parentEmail
        End Function
    End Class

    Public Class UserLogin

        Public ID As Integer = -1
        Public Login As String = String.Empty
        Public Heslo As String = String.Empty
        Public IsValid As Boolean = False

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Only this constructor sets IsValid to True. An instance from the empty constructor keeps
        ''' ID -1, empty Login and Heslo, and IsValid False.
        ''' </summary>
        Public Sub New(ByVal pID As Integer, ByVal pLogin As String, ByVal pHeslo As String)
            ID = pID
            Login = pLogin
            Heslo = pHeslo
            IsValid = True
        End Sub

    End Class

    <Serializable()>
    Public Class NastaveniBankovnihoUctu

        Public NazevBanky As String = ""
        Public KodBanky As String = ""
        Public ID_Mena As Integer = -1
        Public Mena As String = ""

        Public Ucet_Predcisli As String = ""
        Public Ucet_Cislo As String = ""
        ''' <summary>
        ''' Ucet_Kompletni is stored on its own and is not built from Ucet_Predcisli and Ucet_Cislo
        ''' by this class, so whoever fills the object must keep them consistent.
        ''' </summary>
        Public Ucet_Kompletni As String = ""
        Public num_Swift As String = ""
        Public num_IBAN As String = ""
        Public num_BLZ As String = ""

        Public JePlatny As Boolean = False
        Public JeHlavni As Boolean = False
        Public Popis As String = ""
        Public SystemoveCisloUctu As String = ""
        Public CisloUctuProTisk As String = ""

    End Class

    <Serializable()>
    Public Class Adresa
        Public Nazev As String = ""
        Public AdrUlice As String = ""
        Public AdrMesto As String = ""
        Public AdrPSC As String = ""
        Public AdrOkres As String = ""
        Public AdrKraj As String = ""
        Public AdrStat As String = ""
        Public AdrStatZkratka As String = ""
        Public AdrIDStat As Integer = -1
        Public AdrTelefon As String = ""
        Public AdrTelefon2 As String = ""
        Public AdrFax As String = ""
        Public AdrFax2 As String = ""
        Public AdrMobil As String = ""
        Public AdrEmail As String = ""
        Public AdrEmail2 As String = ""
        Public AdrWww As String = ""
        Public ICO As String = ""
        Public DIC As String = ""
        Public DIC2 As String = ""
        Public PlatceDPH As Boolean = False
        Public SpisZnacka As String = ""
        Public SpisZnacka1 As String = ""
        Public SpisZnacka2 As String = ""
        Public SpisZnacka3 As String = ""
        Public SpisZnacka4 As String = ""
    End Class

    <Serializable()>
    Public Class NastaveniPartnera

        Public ID As Integer = -1
        Public NazevFirmy As String = ""
        Public Adresa_Ulice As String = ""
        Public Adresa_Mesto As String = ""
        Public Adresa_Okres As String = ""
        Public Adresa_Kraj As String = ""
        Public Adresa_Stat As String = ""
        Public Adresa_StatKod As String = ""
        Public Adesa_PSC As String = ""
        Public nums_ICO As String = ""
        Public nums_DIC As String = ""
        Public nums_DIC2 As String = ""
        Public kontakt_Telefon As String = ""
        Public kontakt_Fax As String = ""
        Public kontakt_Mobil As String = ""
        Public kontakt_Email As String = ""
        Public kontakt_Www As String = ""
        Public SpisovaZnacka As String = ""
        Public Poznamka As String = ""
        Public ZkratkaDodavatele As String = ""
        Public IDStat As Integer = -1
        Public KodStatu As String = ""
        ''' <summary>
        ''' Starts False and is never changed by this class; only the code that fills the record
        ''' sets it.
        ''' </summary>
        Public Nacteno As Boolean = False
        Public PlatceDph As Boolean = False

        ''' <summary>
        ''' The only auto-property here. Unlike the fields it has no initializer, so it is Nothing
        ''' until assigned.
        ''' </summary>
        Public Property CisloPartneraPuvodni As String
    End Class

    <Serializable()>
    Public Class DopravaCena
        Public Property CenaSDph As Double = 0.0
        Public Property Dph As Double = 0.0
        ''' <summary>
        ''' Derives the net price by removing a percentage rate from the gross price. For example,
        ''' CenaSDph 121 with Dph 21 gives 121 / 1.21 = 100. With both at their defaults of 0, the
        ''' result is 0 / 1 = 0.
        ''' </summary>
        Public ReadOnly Property Cena() As Double
            Get
                Try
                    Return CenaSDph / (1 + (Dph / 100.0))
                Catch ex As Exception
                    Return 0.0
                End Try
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class Dopravy
        ''' <summary>
        ''' VB Collection keyed by each Doprava's ID in its string form; that key is what Contains
        ''' checks in Add.
        ''' </summary>
        Private iList As New Collection

        Public Sub Add(ByVal Item As InterfaceDefinition.RALMETECPartners.Doprava)
            ' Duplicates by ID are ignored silently: the first Doprava added with a given ID
            ' stays, and a later one with the same ID is dropped.
            If Not iList.Contains(Item.ID) Then
                iList.Add(Item, Item.ID)
            End If
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' Index is a 1-based position in insertion order, as with any VB Collection, not an ID;
        ''' use ItemByID to look up by ID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Doprava
            Get
                Return iList(Index)
            End Get
        End Property

        ''' <summary>
        ''' Scans the stored items one by one; since Add keeps IDs unique, at most one can match.
        ''' When none does, a new Doprava with ID -1 and empty texts is returned instead of Nothing,
        ''' so callers test for ID -1.
        ''' </summary>
        Public ReadOnly Property ItemByID(ByVal ID As Integer) As Doprava
            Get
                For Each tmpI As Doprava In iList
                    If tmpI.ID = ID Then Return tmpI
                Next
                Return New Doprava(-1, "", "")
            End Get
        End Property

    End Class

    <Serializable()> _
    Public Class Doprava
        Public Property ID() As Integer = -1
        Public Property Nazev() As String = String.Empty
        Public Property Poznamka() As String = String.Empty

        ''' <summary>
        ''' Private but not marked NonSerialized, so the flag set through SetZasilkovna is kept when
        ''' the object is serialized.
        ''' </summary>
        Private iZasilkovna As Boolean = False

        ''' <summary>
        ''' Leaves ID -1 and empty texts, the same state ItemByID returns for a missing ID.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal id As Integer, ByVal nazev As String, ByVal poznamka As String)
            Me.ID = id
            Me.Nazev = nazev
            Me.Poznamka = poznamka
        End Sub

        Public Sub SetZasilkovna(ByVal value As Boolean)
            Me.iZasilkovna = value
        End Sub

        Public Function GetZasilkovna() As Boolean
            Return Me.iZasilkovna
        End Function

    End Class

    <Serializable()>
    Public Class Provozovny
        Private iList As New Collection

        Public Sub Add(ByVal Item As Provozovna)
            ' Same keyed-by-ID scheme as Dopravy: duplicates are dropped, and Item takes a 1-based
            ' position. There is no lookup by ID here.
            If Not iList.Contains(Item.ID) Then
                iList.Add(Item, Item.ID)
            End If
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Provozovna
            Get
                Return iList(Index)
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class Provozovna
        Private iID As Integer = -1
        Private iNazev As String = ""
        Private iMesto As String = ""
        Private iUlice As String = ""
        Private iPsc As String = ""
        Private iAdrname As String = ""
        Private iStat As String = ""

        ''' <summary>
        ''' Short form: Psc, AdrName and Stat keep their empty-string defaults. Note that Ulice
        ''' comes before Mesto in both signatures.
        ''' </summary>
        Public Sub New(ByVal ID As Integer, ByVal Nazev As String, ByVal Ulice As String, ByVal Mesto As String)
            iID = ID
            iNazev = Nazev
            iMesto = Mesto
            iUlice = Ulice
        End Sub

        Public Sub New(ByVal ID As Integer, ByVal Nazev As String, ByVal Ulice As String, ByVal Mesto As String, ByVal Psc As String, ByVal AdrName As String, ByVal Stat As String)
            iID = ID
            iNazev = Nazev
            iMesto = Mesto
            iUlice = Ulice
            iPsc = Psc
            iAdrname = AdrName
            iStat = Stat
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                Return iID
            End Get
        End Property
        Public ReadOnly Property Nazev() As String
            Get
                Return iNazev
            End Get
        End Property

        Public ReadOnly Property Ulice() As String
            Get
                Return iUlice
            End Get
        End Property

        Public ReadOnly Property Mesto() As String
            Get
                Return iMesto
            End Get
        End Property
        Public ReadOnly Property Psc() As String
            Get
                Return iPsc
            End Get
        End Property
        Public ReadOnly Property AdrName() As String
            Get
                Return iAdrname
            End Get
        End Property
        Public ReadOnly Property Stat() As String
            Get
                Return iStat
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class RegistrationResponse
        Private iIDPartner As Integer = -1
        Private iIDProvozovna As Integer = -1
        Private _IDParent As Integer = -1

        Private iLogin As String = ""
        Private iGUID As String = ""
        Private iValid As Boolean = False
        Private iErrText As String = ""

        ''' <summary>
        ''' Success form: stores the new IDs, login and GUID, and sets Valid True.
        ''' </summary>
        Public Sub New(ByVal IDPartner As Integer, ByVal IDProvozovna As Integer, ByVal IDParent As Integer, ByVal Login As String, ByVal GUID As String)
            iIDPartner = IDPartner
            iIDProvozovna = IDProvozovna
            _IDParent = IDParent
            iLogin = Login
            iGUID = GUID
            iValid = True
        End Sub

        ''' <summary>
        ''' Error form: only ErrText is set, so the IDs stay -1 and Login and GUID stay empty. They
        ''' carry data only when Valid is True.
        ''' </summary>
        Public Sub New(ByVal ErrText As String)
            iErrText = ErrText
            iValid = False
        End Sub

        Public ReadOnly Property IDPartner() As Integer
            Get
                Return iIDPartner
            End Get
        End Property

        Public ReadOnly Property IDProvozovna() As Integer
            Get
                Return iIDProvozovna
            End Get
        End Property

        Public ReadOnly Property IDParent As Integer
            Get
                Return _IDParent
            End Get
        End Property

        Public ReadOnly Property Login() As String
            Get
                Return iLogin
            End Get
        End Property
        Public ReadOnly Property GUID() As String
            Get
                Return iGUID
            End Get
        End Property
        Public ReadOnly Property Valid() As Boolean
            Get
                Return iValid
            End Get
        End Property
        Public ReadOnly Property ErrText() As String
            Get
                Return iErrText
            End Get
        End Property
        ''' <summary>
        ''' Takes Object and relies on implicit conversion to Boolean, so a value that cannot be
        ''' converted throws InvalidCastException here. It changes Valid without touching ErrText or
        ''' the IDs.
        ''' </summary>
        Public Sub SetValidity(ByVal isValid As Object)
            Me.iValid = isValid
        End Sub
    End Class

    <Serializable()> _
    Public Class RegistrationValidatonResponse
        Property IDPartner As Integer = -1
        Property IDPartnerProvozovna As Integer = -1
        Property PartnerName As String = String.Empty
        Property PartnerExist As Boolean = False

        Public Sub New(ByVal idPartner As Integer, ByVal idPartnerProvozovna As Integer, ByVal partnerName As String)
            Me.IDPartner = idPartner
            Me.IDPartnerProvozovna = idPartnerProvozovna
            Me.PartnerName = partnerName
            PartnerExist = True
        End Sub

        ''' <summary>
        ''' Chains to the three-argument constructor with an empty name, so PartnerExist is True
        ''' here as well.
        ''' </summary>
        Public Sub New(ByVal idPartner As Integer, ByVal idPartnerProvozovna As Integer)
            Me.New(idPartner, idPartnerProvozovna, String.Empty)
        End Sub

        ''' <summary>
        ''' The only constructor that leaves PartnerExist False, with both IDs at -1 and an empty
        ''' name.
        ''' </summary>
        Public Sub New()
            PartnerExist = False
        End Sub

    End Class

    ' Vraci o partnerovi info ohledne prodejnosti
    Public Class PartnerSellInfo
        ''' <summary>
        ''' Set only from the constructor argument; the twelve values below are never checked
        ''' against it.
        ''' </summary>
        Public iValid As Boolean

        ''' <summary>
        ''' Twelve values, M0 to M11, that MinValue, MaxValue, Sum and Avg all read.
        ''' </summary>
        Public Property M0() As Double = 0.0
        Public Property M1() As Double = 0.0
        Public Property M2() As Double = 0.0
        Public Property M3() As Double = 0.0
        Public Property M4() As Double = 0.0
        Public Property M5() As Double = 0.0
        Public Property M6() As Double = 0.0
        Public Property M7() As Double = 0.0
        Public Property M8() As Double = 0.0
        Public Property M9() As Double = 0.0
        Public Property M10() As Double = 0.0
        Public Property M11() As Double = 0.0

        Public Sub New(ByVal Valid As Boolean)
            iValid = Valid
        End Sub

        Public ReadOnly Property MinValue() As Double
            Get
                ' Starts from the sentinel 99999999.0, so if every value is above it the sentinel
                ' itself is returned. With all values at their default of 0, the result is 0.
                Dim iValue As Double = 99999999.0
                If M0 < iValue Then iValue = M0
                If M1 < iValue Then iValue = M1
                If M2 < iValue Then iValue = M2
                If M3 < iValue Then iValue = M3
                If M4 < iValue Then iValue = M4
                If M5 < iValue Then iValue = M5
                If M6 < iValue Then iValue = M6
                If M7 < iValue Then iValue = M7
                If M8 < iValue Then iValue = M8
                If M9 < iValue Then iValue = M9
                If M10 < iValue Then iValue = M10
                If M11 < iValue Then iValue = M11
                Return iValue
            End Get
        End Property

        Public ReadOnly Property MaxValue() As Double
            Get
                ' Mirror of MinValue with the sentinel -99999999.0; if every value is below it,
                ' the sentinel is returned.
                Dim iValue As Double = -99999999.0
                If M0 > iValue Then iValue = M0
                If M1 > iValue Then iValue = M1
                If M2 > iValue Then iValue = M2
                If M3 > iValue Then iValue = M3
                If M4 > iValue Then iValue = M4
                If M5 > iValue Then iValue = M5
                If M6 > iValue Then iValue = M6
                If M7 > iValue Then iValue = M7
                If M8 > iValue Then iValue = M8
                If M9 > iValue Then iValue = M9
                If M10 > iValue Then iValue = M10
                If M11 > iValue Then iValue = M11
                Return iValue
            End Get
        End Property

        Public ReadOnly Property Avg() As Double
            Get
                ' Always divides by 12, counting values still at 0. For example, only M0 = 120
                ' gives Sum 120 and Avg 10.
                Return Sum / 12
            End Get
        End Property

        Public ReadOnly Property Sum() As Double
            Get
                Dim iValue As Double = 0.0
                iValue += M0
                iValue += M1
                iValue += M2
                iValue += M3
                iValue += M4
                iValue += M5
                iValue += M6
                iValue += M7
                iValue += M8
                iValue += M9
                iValue += M10
                iValue += M11
                Return iValue
            End Get
        End Property


    End Class

    <Serializable>
    Public Class PartnerDebt
        Public Property Partner As Integer = -1
        Public Property Disabled As Boolean = False
        Public Property NumberOfInvoices As Integer = 0
        ''' <summary>
        ''' Each instance starts with its own empty list, so DebtItems is not Nothing unless it is
        ''' replaced.
        ''' </summary>
        Public Property DebtItems As List(Of PartnerDebtItem) = New List(Of PartnerDebtItem)

        Public Sub New()

        End Sub

        ''' <summary>
        ''' The item list is not filled here; it stays empty until items are added to DebtItems.
        ''' </summary>
        Public Sub New(ByVal partner As Integer, ByVal disabled As Boolean, ByVal numberOfInvoices As Integer)
            Me.Partner = partner
            Me.Disabled = disabled
            Me.NumberOfInvoices = numberOfInvoices
        End Sub

    End Class

End Namespace
