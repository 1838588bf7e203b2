' Holds order-submission data as plain data objects with no behavior of their own.
' OrderSendConfigurate is built either empty or through one long constructor, and it carries
' partner, currency, payment, two address blocks, warehouse and order-identity values.
' DeliveryAddress is a settable address record. ProviderAdressNameTranslation is an immutable
' name, address, phone and email record whose values are fixed once it is constructed.
Imports System.Collections.Generic
''' <summary>
''' Carries every setting for one order send. The ODB and PRJ prefixes separate two independent
''' address blocks with identical street, city, PSC and Stat fields, but only the ODB block has ICO,
''' DIC and tel.
''' </summary>
Public Class OrderSendConfigurate

    Property Maloobchod As Boolean

    Property IDPartner As Integer

    Property IDPrijemce As Integer

    Property IDDoprava As Integer

    Property Doprava As String

    Property IDMena As Integer

    Property KodMeny As String

    Property IDMenaCizi As Integer


    Property KodMenyCizi As String

    Property IDTypUhrady As RALMETECPartners.PartnerPaymentType

    Property TypUhrady As String

    Property Castka As Double

    Property CastkaCizi As Double

    Property Adresa_ODB_Nazev As String

    Property Adresa_ODB_Ulice As String

    Property Adresa_ODB_Mesto As String

    Property Adresa_ODB_PSC As String

    Property Adresa_ODB_Stat As String

    Property Adresa_ODB_ICO As String

    Property Adresa_ODB_DIC As String

    Property Adresa_ODB_tel As String

    Property Adresa_PRJ_Nazev As String

    Property Adresa_PRJ_Ulice As String

    Property Adresa_PRJ_Mesto As String

    Property Adresa_PRJ_PSC As String

    Property Adresa_PRJ_Stat As String

    Property Poznamka As String

    Property IDStredisko As Integer

    Property IDSklad As Integer

    Property PolozkyObjednatChybejici As Boolean


    Property DruhObjednavky As Enums.DruhObjednavky

    Property Platba As Enums.ObjednavkaPlatba

    ''' <summary>
    ''' Nullable, so Nothing means no date was supplied, as distinct from a default DateTime.
    ''' </summary>
    Property Termin As DateTime?

    Property SeparateOnSingleDocument As Boolean
    Property ObjednavkaZpusobPlatby As Boolean
    Property TransportPersonalPickID As Integer
    ''' <summary>
    ''' Properties from here down have initializers and are not touched by either constructor, so
    ''' they keep these starting values until set explicitly.
    ''' </summary>
    Public Property OrderStockApa As Boolean = False
    Public Property CurrentUrlHost As String = String.Empty
    Public Property OrderFromHeadquarters As Boolean = False
    Public Property IDZasilkovna As Integer = -1

    Public Property WaitForNextOrder As Boolean = False

    ''' <summary>
    ''' OrderID and OrderNumber, like IDZasilkovna, start at -1 rather than 0, so a caller can tell
    ''' "not assigned" apart from any nonnegative value.
    ''' </summary>
    Public Property OrderID As Integer = -1
    Public Property OrderNumber As Integer = -1

    Public Property pausedItemIsAlowed As Boolean = False

    Public Property CustomOrderID As String = ""
    ''' <summary>
    ''' Stays Nothing unless assigned, so readers must null-check it before looking up the per-key
    ''' lists.
    ''' </summary>
    Public Property ConfirmStockByItems As Dictionary(Of String, List(Of RALMETEC.PotvrzeneSklady)) = Nothing

    ''' <summary>
    ''' Leaves every property without an initializer at its type default: Integer 0, Boolean False,
    ''' Double 0 and String Nothing. KodMeny is therefore Nothing here, while CurrentUrlHost is
    ''' String.Empty.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the 36 core properties positionally, and neighbouring parameters share types, so
    ''' swapping two arguments such as iDPartner and iDPrijemce still compiles silently. The
    ''' initialized properties from OrderStockApa onward are not parameters.
    ''' </summary>
    Sub New(maloobchod As Boolean, iDPartner As Integer, iDPrijemce As Integer, iDDoprava As Integer, doprava As String, iDMena As Integer, kodMeny As String, iDMenaCizi As Integer, kodMenyCizi As String, iDTypUhrady As RALMETECPartners.PartnerPaymentType, typUhrady As String, castka As Double, castkaCizi As Double, adresa_ODB_Nazev As String, adresa_ODB_Ulice As String, adresa_ODB_Mesto As String, adresa_ODB_PSC As String, adresa_ODB_Stat As String, adresa_ODB_ICO As String, adresa_ODB_DIC As String, adresa_ODB_tel As String, adresa_PRJ_Nazev As String, adresa_PRJ_Ulice As String, adresa_PRJ_Mesto As String, adresa_PRJ_PSC As String, adresa_PRJ_Stat As String, poznamka As String, iDStredisko As Integer, iDSklad As Integer, polozkyObjednatChybejici As Boolean, druhObjednavky As Enums.DruhObjednavky, platba As Enums.ObjednavkaPlatba, termin As DateTime?, separateOnSingleDocument As Boolean, objednavkaZpusobPlatby As Boolean, transportPersonalPickID As Integer)
        Me.Maloobchod = maloobchod
        Me.IDPartner = iDPartner
        Me.IDPrijemce = iDPrijemce
        Me.IDDoprava = iDDoprava
        Me.Doprava = doprava
        Me.IDMena = iDMena
        Me.KodMeny = kodMeny
        Me.IDMenaCizi = iDMenaCizi
        Me.KodMenyCizi = kodMenyCizi
        Me.IDTypUhrady = iDTypUhrady
        Me.TypUhrady = typUhrady
        Me.Castka = castka
        Me.CastkaCizi = castkaCizi
        Me.Adresa_ODB_Nazev = adresa_ODB_Nazev
        Me.Adresa_ODB_Ulice = adresa_ODB_Ulice
        Me.Adresa_ODB_Mesto = adresa_ODB_Mesto
        Me.Adresa_ODB_PSC = adresa_ODB_PSC
        Me.Adresa_ODB_Stat = adresa_ODB_Stat
        Me.Adresa_ODB_ICO = adresa_ODB_ICO
        Me.Adresa_ODB_DIC = adresa_ODB_DIC
        Me.Adresa_ODB_tel = adresa_ODB_tel
        Me.Adresa_PRJ_Nazev = adresa_PRJ_Nazev
        Me.Adresa_PRJ_Ulice = adresa_PRJ_Ulice
        Me.Adresa_PRJ_Mesto = adresa_PRJ_Mesto
        Me.Adresa_PRJ_PSC = adresa_PRJ_PSC
        Me.Adresa_PRJ_Stat = adresa_PRJ_Stat
        Me.Poznamka = poznamka
        Me.IDStredisko = iDStredisko
        Me.IDSklad = iDSklad
        Me.PolozkyObjednatChybejici = polozkyObjednatChybejici
        Me.DruhObjednavky = druhObjednavky
        Me.Platba = platba
        Me.Termin = termin
        Me.SeparateOnSingleDocument = separateOnSingleDocument
        Me.ObjednavkaZpusobPlatby = objednavkaZpusobPlatby
        Me.TransportPersonalPickID = transportPersonalPickID
    End Sub

End Class

''' <summary>
''' Stores State as an integer code with StateName beside it, and nothing here keeps the two
''' consistent.
''' </summary>
Public Class DeliveryAddress

    Property ID As Integer
    Property Name As String

    Property Street As String

    Property City As String

    Property ZIP As String

    Property State As Integer

    Property StateName As String
    Sub New()
        ' pro XML serilizaci
    End Sub

    ''' <summary>
    ''' Does not set ID, so an address built this way has ID 0 until it is assigned.
    ''' </summary>
    Sub New(name As String, street As String, city As String, zip As String, state As Integer, stateName As String)
        Me.Name = name
        Me.Street = street
        Me.City = city
        Me.ZIP = zip
        Me.State = state
        Me.StateName = stateName
    End Sub

End Class

''' <summary>
''' Only the four private fields hold state, and with no setters the values can't change after
''' construction.
''' </summary>
<Serializable()> Public Class ProviderAdressNameTranslation
    Private _Nazev As String
    Private _Adress As String
    Private _Phone As String
    Private _Email As String

    ''' <summary>
    ''' The parameters have no As clause, so they are typed Object and converted to String on
    ''' assignment. A value that can't be converted throws InvalidCastException at runtime, and
    ''' Nothing passes through as a Nothing string.
    ''' </summary>
    Public Sub New(ByVal nazev, ByVal adress, ByVal phone, ByVal email)
        _Nazev = nazev
        _Adress = adress
        _Phone = phone
        _Email = email

    End Sub

    Public ReadOnly Property Nazev As String
        Get
            Return _Nazev
        End Get
    End Property
    Public ReadOnly Property Adress As String
        Get
            Return _Adress
        End Get
    End Property
    Public ReadOnly Property Phone As String
        Get
            Return _Phone
        End Get
    End Property
    Public ReadOnly Property Email As String
        Get
            Return _Email
        End Get
    End Property
End Class
