Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETEC.CatalogItem
Imports InterfaceDefinition.Marketing.Enums

Namespace RALMETECBasket

    ''' <summary>
    ''' Binary serialization skips every field marked NonSerialized, and field initializers do not
    ''' run on deserialization. After a round trip, _productType reads 0 rather than 1, strings read
    ''' Nothing, and the Pellanex array is Nothing.
    ''' </summary>
    <Serializable()> Public Class BasketItem
        ''' <summary>
        ''' Identifier properties start at -1 until assigned.
        ''' </summary>
        Public Property ID As Integer = -1
        Public Property IDSkupina As Integer = -1
        Public Property IDProdukt As Integer = -1
        Public Property IDProduktOriginal As Integer = -1
        Public Property ProduktOriginal As String = String.Empty
        Public Property KodSkupiny As String = ""
        Public Property KodProduktu As String = ""
        Public Property IDSuppliedByAPSI As Integer = 0
        Public Property KodOriginal As String = String.Empty
        Public Property Znacka As String = ""
        Public Property Transport As Boolean = False
        Public Property Text As String = ""
        Public Property Mj As String = ""
        Public Property IDMena As Integer = -1
        Public Property IDMenaCizi As Integer = -1
        Public Property Mnozstvi As Double = 0.0
        Public Property Kaucja As Double = 0.0
        Public Property AkcniCena As Boolean
        Public Property AkcniBonus As Boolean
        Public Property AkcniBonusIDAkce As Integer = -1
        Public Property AkcniBonusIDSpec As Integer = -1
        Public Property AkcniBonusEval As SpecItemEvaluationTypes = SpecItemEvaluationTypes._NA
        'Set id for specific item in customers order
        Public Property CustomerItemID As Integer = -1
        'Set customer branch
        Public Property CustomerBranch As String = String.Empty
        ''' <summary>
        ''' Option of displaying returns info.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ReturnInfoShow As ItemReturnInfoShowOptions = ItemReturnInfoShowOptions.Hidden

        ''' <summary>
        ''' These backing fields are serialized, so a stored negative stock value survives a round
        ''' trip even though the getters report it as 0.
        ''' </summary>
        Private iMnozstviSkladem As Double = 0.0
        Private iMnozstviSklademX As Double = 0.0
        <NonSerialized()> Private InterniKod As String = String.Empty

        ''' <summary>
        ''' Minimalne odberove mnozstvi v MJ.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinOrderMJ As Double = 1.0

        ''' <summary>
        ''' Returns merged stock quantity.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMjSklademSloucene() As Double
            Return _mjSklademSloucene
        End Function

        ''' <summary>
        ''' Sets merged stock quantity.
        ''' </summary>
        ''' <param name="value">Merged stock quantity</param>
        ''' <remarks></remarks>
        Public Sub SetMjSklademSloucene(ByVal value As Double)
            _mjSklademSloucene = value
        End Sub

        ''' <summary>
        ''' Returns product type.
        ''' </summary>
        ''' <returns>Product type</returns>
        ''' <remarks></remarks>
        Public Function GetProductType() As Integer
            Return _productType
        End Function

        ''' <summary>
        ''' Sets product type.
        ''' </summary>
        ''' <param name="value">Product type</param>
        ''' <remarks></remarks>
        Public Sub SetProductType(ByVal value As Integer)
            _productType = value
        End Sub

        ''' <summary>
        ''' These document quantities are not serialized and come back as 0 after deserialization.
        ''' </summary>
        <NonSerialized()> Private _mnozstviFaktura As Double = 0.0
        <NonSerialized()> Private _mnozstviWZ As Double = 0.0
        <NonSerialized()> Private _mnozstviFiskalniDokument As Double = 0.0

        ''' <summary>
        ''' Vraci mnozstvi na fakture.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMnozstviFaktura() As Double
            Return _mnozstviFaktura
        End Function

        ''' <summary>
        ''' Nastavi mnozstvi na fakture.
        ''' </summary>
        ''' <param name="value">Mnozstvi na fakture</param>
        ''' <remarks></remarks>
        Public Sub SetMnozstviFaktura(ByVal value As Double)
            _mnozstviFaktura = value
        End Sub

        ''' <summary>
        ''' Vraci mnozstvi na vydajce.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMnozstviWZ() As Double
            Return _mnozstviWZ
        End Function

        ''' <summary>
        ''' Nastavi mnozstvi na vydajce.
        ''' </summary>
        ''' <param name="value">Mnozstvi na vydajce</param>
        ''' <remarks></remarks>
        Public Sub SetMnozstviWZ(ByVal value As Double)
            _mnozstviWZ = value
        End Sub

        ''' <summary>
        ''' Vraci mnozstvi na fiskalnim dokumentu (uctenka pro MF).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetMnozstviFiskalniDokument() As Double
            Return _mnozstviFiskalniDokument
        End Function

        ''' <summary>
        ''' Nastavi mnozstvi na fiskalnim dokumentu (uctenka pro MF)
        ''' </summary>
        ''' <param name="value">Mnozstvi na fiskalnim dokumentu</param>
        ''' <remarks></remarks>
        Public Sub SetMnozstviFiskalniDokument(ByVal value As Double)
            _mnozstviFiskalniDokument = value
        End Sub

        ''' <summary>
        ''' Not serialized, so after deserialization this reads 0, not the initializer value of 1.
        ''' </summary>
        <NonSerialized()> Private _mjSklademSloucene As Double = 0.0
        <NonSerialized()> Private _productType As Integer = 1

        <NonSerialized()> Private _carName As String = ""

        ''' <summary>
        ''' Returns model of the car.
        ''' </summary>
        ''' <returns>Name of the car (Model)</returns>
        ''' <remarks></remarks>
        Public Function GetCarName() As String
            Return _carName
        End Function

        ''' <summary>
        ''' Sets model of the car.
        ''' </summary>
        ''' <param name="value">Model of the car.</param>
        ''' <remarks></remarks>
        Public Sub SetCarName(ByVal value As String)
            _carName = value
        End Sub

        Public Property MnozstviSkladem() As Double
            Get
                ' Reads clamp a negative stock to 0, but the setter stores the raw value. After
                ' setting -3, this returns 0 while the field still holds -3. IIf yields Object,
                ' which is converted back to Double.
                Return IIf(iMnozstviSkladem < 0, 0, iMnozstviSkladem)
            End Get
            Set(ByVal value As Double)
                iMnozstviSkladem = value
            End Set
        End Property

        Public Property MnozstviSklademX() As Double
            Get
                ' Uses the same clamp as MnozstviSkladem: negative values read as 0 and are stored
                ' unchanged.
                Return IIf(iMnozstviSklademX < 0, 0, iMnozstviSklademX)
            End Get
            Set(ByVal value As Double)
                iMnozstviSklademX = value
            End Set
        End Property

        Public Property Cena_MJ() As Double = 0.0
        Public Property Cena_MJ_Cizi() As Double = 0.0
        Public Property Cena_MJ_Cizi2() As Double = 0.0
        ''' <summary>
        ''' Computed on each read from the net price and DPHSazba, so it always follows those two
        ''' values.
        ''' </summary>
        Public ReadOnly Property Cena_MJ_sDPH() As Double
            Get
                ' DPHSazba is a percentage. A net price of 100 at a rate of 21 gives 100 * 1.21 =
                ' 121.
                Return Cena_MJ * (1 + DPHSazba / 100)
            End Get
        End Property
        Public ReadOnly Property Cena_MJ_sDPH_Cizi() As Double
            Get
                ' Derived the same way from Cena_MJ_Cizi. Cena_MJ_sDPH_Cizi2 below is stored
                ' instead and does not follow DPHSazba.
                Return Cena_MJ_Cizi * (1 + DPHSazba / 100)
            End Get
        End Property
        Public Property Cena_MJ_sDPH_Cizi2() As Double = 0.0
        Public Property Cena_MJ_PoSleve() As Double = 0.0
        Public Property Cena_MJ_PoSleve_Cizi() As Double = 0.0
        Public Property Cena_MJ_PoSleve_Cizi2() As Double = 0.0
        Public Property Cena_MJ_PoSleve_sDPH() As Double = 0.0
        Public Property Cena_MJ_PoSleve_sDPH_Cizi() As Double = 0.0
        Public Property Cena_MJ_PoSleve_sDPH_Cizi2() As Double = 0.0

        Public Property Sleva_Zaklad() As Double = 0.0
        Public Property Sleva_Zaklad_Cizi() As Double = 0.0
        Public Property Sleva_Navic() As Double = 0.0
        Public Property Sleva_Navic_Cizi() As Double = 0.0
        Public Property Sleva_Cizi2() As Double = 0.0

        Public Property IDSazbaDPH As Integer = -1
        Public Property DPHSazba As Double = 0.0

        Public Property Cena_Priplatek As Double = 0.0
        Public Property Cena_Priplatek_Cizi As Double = 0.0
        Public Property Cena_Priplatek_sDPH As Double = 0.0
        Public Property Cena_Priplatek_sDPH_Cizi As Double = 0.0

        ''' <summary>
        ''' Each item gets its own descriptor instance, so items never share one.
        ''' </summary>
        Public Property HistoryInfo As SearchHistoryItemDescriptor = New SearchHistoryItemDescriptor("", "")

        Public Property ReturnsInfo As String = String.Empty

        ''' <summary>
        ''' Nastavi pellanex stavy skladu
        ''' </summary>
        ''' <param name="value">Pole s naplněnými kódy stavy skladů</param>
        ''' <remarks></remarks>
        Public Sub setPellanexStavySkladu(value() As Integer)
            ' Stores the caller's array reference without copying it, so later changes the caller
            ' makes to that array show up here.
            iPellanexStavySkladu = value
        End Sub

        ''' <summary>
        ''' Vrací pole stavů skladů pellanexu
        ''' </summary>
        ''' <returns>Pole stavů skladů pellanexu</returns>
        ''' <remarks></remarks>
        Public Function getPellanexStavySkladu() As Integer()
            ' Returns the stored array itself, so a caller writing into it changes this item.
            Return iPellanexStavySkladu
        End Function
        ''' <summary>
        ''' Declared with upper bound 3, so the default array has four elements, indexes 0 to 3. It
        ''' is not serialized.
        ''' </summary>
        <NonSerialized()> Private iPellanexStavySkladu(3) As Integer

        ''' <summary>
        ''' Nastavi interni kod
        ''' </summary>
        ''' <param name="value">Naplneny interni kod</param>
        ''' <remarks></remarks>
        Public Sub setInterniKod(ByVal value As String)
            InterniKod = value
        End Sub

        ''' <summary>
        ''' Vrací interní kod
        ''' </summary>
        ''' <returns>Naplněný interní kod</returns>
        ''' <remarks></remarks>
        Public Function getInterniKod() As String
            Return InterniKod
        End Function
    End Class


    ''' <summary>
    ''' Public fields rather than properties. The class is not marked Serializable.
    ''' </summary>
    Public Class BasketAddItemResponse
        Public BasketID As Integer = -1
        Public Message As String = String.Empty
        ''' <summary>
        ''' Typed as Object, so the default -1 is a boxed Integer and readers must convert it.
        ''' </summary>
        Public ResponseMessageID As Object = -1
    End Class


End Namespace
