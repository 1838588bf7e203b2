Imports System.ServiceModel

Namespace RALMETECInformation
    ''' <summary>
    ''' Binary serialization of this list also requires every ShippingPackageItem it holds to be
    ''' serializable.
    ''' </summary>
    <Serializable()>
    Public Class ShippingPackageItemList
        Inherits Generic.List(Of ShippingPackageItem)
    End Class

    '''<summary>
    '''Informace o zásilce
    '''</summary>
    <Serializable()>
    Public Class ShippingPackage
        ''' <summary>
        ''' Unikátní identifikátor zásilky v databázi
        ''' </summary>
        Property PackageID() As String
        ''' <summary>
        ''' Poslední zeměna stavu zásilky
        ''' </summary>
        Property DT() As DateTime
        ''' <summary>
        ''' Výchozí stav zásilky. "PickedUpDT" => Převzetí zásilky do primární logistické jednotky
        ''' </summary>
        Property CurrentStatus() As ShippingPackageStatusValue
        ''' <summary>
        ''' Výchozí stav zásilky. "PickedUpDT" => Převzetí zásilky do primární logistické jednotky
        ''' </summary>
        Property CurrentStatusName() As String
        ''' <summary>
        ''' Identifitátor odesílatele. Pro potřeby viditelnosti zásilky je odesílatel totožný s Primární logistickou jednotkou
        ''' </summary>
        Property Sender() As String
        ''' <summary>
        ''' Identifitátor příjemce
        ''' </summary>
        Property Recipient() As String
        ''' <summary>
        ''' Identifitátor poskytovatele (carrier)
        ''' </summary>
        Property CurrentCarrierName As String
        Property Notes() As String

        ''' <summary>
        ''' Starts as an empty list so states can be added without a null check. The constructor
        ''' never fills it, and nothing here keeps it in step with CurrentStatus or DT.
        ''' </summary>
        Property AllStates() As Generic.List(Of ShippingPackageStatus) = New Generic.List(Of ShippingPackageStatus)

        ''' <summary>
        ''' This is the only constructor, so every instance needs all eight values. They are stored
        ''' as given, without validation, so Nothing passes through.
        ''' </summary>
        Public Sub New(ByVal packageID As String,
                       ByVal dt As Date,
                       ByVal currentStatus As ShippingPackageStatusValue,
                       ByVal currentStatusName As String,
                       ByVal sender As String,
                       ByVal recipient As String,
                       ByVal currentCarrierName As String,
                       ByVal notes As String)
            Me.PackageID = packageID
            Me.DT = dt
            Me.CurrentStatus = currentStatus
            Me.CurrentStatusName = currentStatusName
            Me.Sender = sender
            Me.Recipient = recipient
            Me.CurrentCarrierName = currentCarrierName
            Me.Notes = notes
        End Sub
    End Class


    <Serializable()>
    Public Class ShippingPackageList
        Inherits Generic.List(Of ShippingPackage)
    End Class

    ''' <summary>
    ''' Keyed by string, so each key holds one package. Add with an existing key throws
    ''' ArgumentException, and a Nothing key throws ArgumentNullException. Keys are ordered by the
    ''' default string comparer, which is culture-sensitive.
    ''' </summary>
    <Serializable()>
    Public Class ShippingPackageList2
        Inherits Generic.SortedList(Of String, ShippingPackage)
    End Class

    ''' <summary>
    ''' Every property has a default, so a new detail never holds Nothing until a caller assigns it.
    ''' CreatedDT defaults to the local time when the object is constructed, not when the item was
    ''' created.
    ''' </summary>
    <Serializable()>
    Public Class ShippingPackageDetail
        ''' <summary>
        ''' Adresa odesílatele
        ''' </summary>
        Property Sender As New ShippingPackageAddress

        ''' <summary>
        ''' Adresa příjemce
        ''' </summary>
        Property Recipient As New ShippingPackageAddress

        ''' <summary>
        ''' Identifikátor současného nosného média
        ''' </summary>
        Property CurrentMedia As String = String.Empty

        ''' <summary>
        ''' Čas vytvoření položky datum
        ''' </summary>
        Property CreatedDT As Date = Date.Now

        ''' <summary>
        ''' Čas vytvoření položky čas (od půlnoci)
        ''' </summary>
        Property CreatedT As String = String.Empty

        ''' <summary>
        ''' Směr expedice
        ''' </summary>
        Property Direction As String = String.Empty

        ''' <summary>
        ''' Počet jednotek v přepravní balení
        ''' </summary>
        Property Container As Integer = 0

        ''' <summary>
        ''' Číslo dokladu
        ''' </summary>
        Property DocumentNumber As String = String.Empty

        ''' <summary>
        ''' Číslo balíku v rámci dokumentu
        ''' </summary>
        Property PackageNumber As String = String.Empty

        ''' <summary>
        ''' Aktuální stav
        ''' </summary>
        Property Status As Integer = 0

        ''' <summary>
        ''' Způsob dopravy
        ''' </summary>
        Property Route As String = String.Empty

        ''' <summary>
        ''' Typ nosného média
        ''' </summary>
        Property CurrentMediaType As Integer = 0

        ''' <summary>
        ''' Typ zabalení
        ''' </summary>
        Property PackageType As String = String.Empty

        ''' <summary>
        ''' Upřesňující poznámka
        ''' </summary>
        Property Notes As String = String.Empty

        ''' <summary>
        ''' Hodnota zásilky
        ''' </summary>
        Property Value As Decimal = 0D
    End Class

    ''' <summary>
    ''' All fields start as empty strings, so formatting an address needs no null checks unless a
    ''' caller assigns Nothing.
    ''' </summary>
    <Serializable()>
    Public Class ShippingPackageAddress
        ''' <summary>
        ''' Identifikátor účtu
        ''' </summary>
        Property Account As String = String.Empty

        ''' <summary>
        ''' Vnější identifikátor
        ''' </summary>
        Property Identificator As String = String.Empty

        ''' <summary>
        ''' Vnitřní identifikátor 
        ''' </summary>
        Property InnerIdentificaror As String = String.Empty

        ''' <summary>
        ''' Název
        ''' </summary>
        Property Name As String = String.Empty

        ''' <summary>
        ''' Město/pošta
        ''' </summary>
        Property City As String = String.Empty

        ''' <summary>
        ''' Ulice
        ''' </summary>
        Property Street As String = String.Empty

        ''' <summary>
        ''' PSČ
        ''' </summary>
        Property ZipCode As String = String.Empty

        ''' <summary>
        ''' Země
        ''' </summary>
        Property Country As String = String.Empty
    End Class
End Namespace
