Option Explicit On
Option Strict On
Option Infer Off

Namespace RALMETEC

    ''' <summary>
    ''' Trida obsahuji cenu, moznost pro slevu a dodateckou slevu a dalsi vstupy pro pouziti profunkcni slevy
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class CatalogItemPrice

        Public Enum StavAkce As Integer
            _NA = -1
            Povoleno = 1
            Zakazano = 2
        End Enum
        Public Enum ZpusobyStanoveniZakladniSlevy As Integer
            SlevaProdavanehoProduktu = 1
            SlevaRidicihoProduktu = 2
        End Enum
        Public Enum ZpusobyStanoveniDodatecneSlevy As Integer
            SlevaProdavanehoProduktu = 1
            SlevaRidicihoProduktu = 2
        End Enum

        ''' <summary>
        ''' Every Math.Round in this class uses this digit count, except CenaProdejni2_SDPH and
        ''' getCenaProdejni2_EshopDisplayMarze_SDPH, which always use 2. Math.Round's default rounds
        ''' midpoints to even, e.g. 2.5 becomes 2 with 0 digits.
        ''' </summary>
        Public Property CurrencyDigits As Integer = 2

        Private iIDProdukt As Integer = -1
        ''' <summary>
        ''' Fixed by the constructor. There is no setter, so a different product needs a new
        ''' instance.
        ''' </summary>
        Public ReadOnly Property IDProdukt As Integer
            Get
                Return iIDProdukt
            End Get
        End Property
        ''' <summary>
        ''' fakt. mena slevy a ceniku do ktere slevy prevadime
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IDCurrencyDefault As Integer = -1
        ''' <summary>
        ''' fakt. mena plateb
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IDCurrencyPayment As Integer = -1
        ''' <summary>
        ''' default fact. menaper code
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CurrencyDefault As String = ""

        ''' <summary>
        ''' default fact. menaper code
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CurrencyPayment As String = ""

        ''' <summary>
        ''' dph sazba
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DPHSazba As Double = 21

        ''' <summary>
        ''' dph sazba ID
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DPHSazbaID As Integer = -1

        ''' <summary>
        ''' The default 1 leaves prices unchanged on conversion.
        ''' </summary>
        Private iExRate As Double = 1
        ''' <summary>
        ''' kurz prevodu do fakt. meny
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ExRate As Double
            Get
                ' A non-positive stored rate reads as 1, so the conversions that use ExRate never
                ' divide by zero. For example, a rate set to 0 or -5 converts prices unchanged.
                If iExRate > 0 Then Return iExRate Else Return 1
            End Get
            Set(value As Double)
                iExRate = value
            End Set
        End Property

        Private iExRateActionPrice As Double = 1

        ''' <summary>
        ''' Kurz pro akční cenu
        ''' </summary>
        Public Property ExRateActionPrice As Double
            Get
                ' Fallback order for the promotional rate: a positive value is used as stored,
                ' except that the default 1 yields to a positive ExRate. A non-positive value also
                ' falls back to ExRate, and then to 1. Example: stored 1 with ExRate 25 gives 25,
                ' stored 24 gives 24, and stored 0 with ExRate 0 gives 1. A promotional rate of
                ' exactly 1 therefore cannot be kept while ExRate is positive and differs from 1.
                If iExRateActionPrice > 0 Then
                    If iExRateActionPrice = 1 And iExRate <> 1 And iExRate > 0 Then
                        Return iExRate
                    Else
                        Return iExRateActionPrice
                    End If
                Else
                    If iExRate > 0 Then Return iExRate Else Return 1
                End If
            End Get
            Set(value As Double)
                iExRateActionPrice = value
            End Set
        End Property

        ''' <summary>
        ''' priznak vynasobeni nebo vydeleni kurzem
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ExRateDivide As Boolean = False

        ''' <summary>
        ''' Idprodukt ridici
        ''' </summary>
        Public IDProduktRidici As Integer = -1

        ''' <summary>
        ''' idprodukt pouzity pro slevu
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public IDProduktOriginal As Integer = -1
        ''' <summary>
        ''' produkt code pouzity pro sleveni
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ProduktOriginal As String = String.Empty

        ''' <summary>
        ''' IDProduktOriginal2 pouzity pro sleveni
        ''' </summary>
        Public IDProduktOriginal2 As Integer = -1

        ''' <summary>
        ''' ProduktOriginal2 pouzity pro sleveni
        ''' </summary>
        Public ProduktOriginal2 As String = String.Empty

        Public Property ProduktCode As String = String.Empty

        ''' <summary>
        ''' dodavatel pouzity pro sleveni
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public IDDodavatel As Integer = -1

        Public Property IDDodavatelOrig As Integer = -1

        ''' <summary>
        ''' IDDodavatel ridiciho produktu
        ''' </summary>
        Public IDDodavatelRidici As Integer = -1

        Public IDSkupina As Integer = -1

        ''' <summary>
        ''' Globalni cenova politika - skupina nebo produkt
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public GlobalniCenovaPolitika As Boolean = False

        ''' <summary>
        ''' Globalni cenova politika nastavena na skupinu z vlastnosti ci nakupni ceny
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public GlobalniCenovaPolitikaSkupiny As Boolean = False

        ''' <summary>
        ''' zakazani vsech slev na produkty
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ZakazatSlevy As Boolean = False

        Public Property TypSkupiny As Produkty.Enums.TypKarty = Produkty.Enums.TypKarty.Produkt

        Public StanoveniZakladniSlevy As ZpusobyStanoveniZakladniSlevy = ZpusobyStanoveniZakladniSlevy.SlevaProdavanehoProduktu

        Public StanoveniDodatecneSlevy As ZpusobyStanoveniDodatecneSlevy = ZpusobyStanoveniDodatecneSlevy.SlevaProdavanehoProduktu

        ''' <summary>
        ''' Cena pultova
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaPultova As Double = 0.0#

        ''' <summary>
        ''' Cena pultová bez korekce
        ''' </summary>

        Public Property CenaPultovaBezKorekce As Double = 0

        ''' <summary>
        ''' Nabídková = prodejní bez DPH
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaProdejni As Double = 0.0#

        Public Property CenaPultova2 As Double

        Public Property CenaProdejni2 As Double


        ''' <summary>
        ''' Written only through setCenaProdejni_EshopDisplayMarze. Unlike iCenaPuvodni, it is
        ''' serialized with the object.
        ''' </summary>
        Dim CenaProdejni_EshopDisplayMarze As Double
        Public Sub setCenaProdejni_EshopDisplayMarze(value As Double)
            CenaProdejni_EshopDisplayMarze = value
        End Sub

        ''' <summary>
        ''' Cena puvodni
        ''' </summary>

        <NonSerialized()>
        Private iCenaPuvodni As Double = 0.0#

        ''' <summary>
        ''' Cena puvodni
        ''' </summary>

        Public Function GetCenaPuvodniSDPH() As Double
            ' VAT is added in the home currency and rounded first, then the result is converted
            ' and rounded again. The *Cizi_SDPH properties do it the other way round, converting
            ' before adding VAT. The two orders can differ in the last digit. Example: 100 at 21 %
            ' gives 121, and dividing by ExRate 25 gives 4.84.
            Dim c As Double = Math.Round(iCenaPuvodni * (1 + DPHSazba / 100), CurrencyDigits)
            If ExRateDivide = False Then Return Math.Round(c / ExRate, CurrencyDigits) Else Return Math.Round(c * ExRate, CurrencyDigits)
        End Function

        Public Function GetCenaPuvodni() As Double
            If ExRateDivide = False Then Return Math.Round(iCenaPuvodni / ExRate, CurrencyDigits) Else Return Math.Round(iCenaPuvodni * ExRate, CurrencyDigits)
        End Function
        ''' <summary>
        ''' iCenaPuvodni is NonSerialized. After deserialization it holds 0, and both getters return
        ''' 0 until this is called again.
        ''' </summary>
        Public Sub SetCenaPuvodni(value As Double)
            iCenaPuvodni = value
        End Sub


        ''' <summary>
        ''' -1 is the not-set marker for the VAT-inclusive price written by SetPriceWithVAT.
        ''' </summary>
        Private iCenaProdejni_SDPH As Double = -1.0#

        Public ReadOnly Property CenaPultova_SDPH As Double
            Get
                ' DPHSazba is a percentage. Example: 100 at 21 gives 100 × 1.21 = 121.
                Return Math.Round(CenaPultova * (1 + DPHSazba / 100), CurrencyDigits)
            End Get
        End Property

        Public ReadOnly Property CenaProdejni_SDPH As Double
            Get
                ' A stored value above -1 overrides the computed price, so 0 counts as set. The
                ' default -1, or anything lower, falls back to CenaProdejni plus VAT. The override
                ' is a home-currency figure. CenaProdejniCizi_SDPH and the JePodrizeny branch of
                ' CenaProdejni_sDPH_Display do not see it.
                If (iCenaProdejni_SDPH > -1) Then
                    Return iCenaProdejni_SDPH
                Else
                    Return Math.Round(CenaProdejni * (1 + DPHSazba / 100), CurrencyDigits)
                End If

            End Get
        End Property

        Public ReadOnly Property CenaProdejni2_SDPH As Double
            Get
                ' Rounds to 2 places whatever CurrencyDigits holds.
                Return Math.Round(CenaProdejni2 * (1 + DPHSazba / 100), 2)

            End Get
        End Property

        Public ReadOnly Property CenaProdejni_Display As Double
            Get
                ' When JePodrizeny is set, every *_Display member reports the second-product
                ' figures (the "2" members) instead of the main ones.
                If JePodrizeny Then Return CenaProdejni2 Else Return CenaProdejni
            End Get
        End Property

        Public ReadOnly Property CenaProdejni_sDPH_Display As Double
            Get
                If JePodrizeny Then Return CenaProdejni2_SDPH Else Return CenaProdejni_SDPH
            End Get
        End Property

        Public Property CenaPultovaCizi() As Double
            Get
                ' With ExRateDivide False the home price is divided by ExRate; with True it is
                ' multiplied. Example: CenaPultova 250 with ExRate 25 and ExRateDivide False gives
                ' 10. With ExRate 0.04 and ExRateDivide True it also gives 10.
                If ExRateDivide = False Then Return Math.Round(CenaPultova / ExRate, CurrencyDigits) Else Return Math.Round(CenaPultova * ExRate, CurrencyDigits)
            End Get
            Set(value As Double)
                ' The setter applies the inverse operation and rounds in the home currency, so a
                ' round trip can lose a unit in the last digit. Example: home 10 with ExRate 3
                ' reads as 3.33, and writing 3.33 back stores 9.99.
                If ExRateDivide = False Then CenaPultova = Math.Round(value * ExRate, CurrencyDigits) Else CenaPultova = Math.Round(value / ExRate, CurrencyDigits)
            End Set

        End Property

        Public ReadOnly Property CenaPultovaCizi(ByVal Kurz As Double) As Double
            Get
                ' Kurz is used as given, without the non-positive fallback that ExRate applies.
                ' Kurz 0 with ExRateDivide False returns infinity.
                If ExRateDivide = False Then Return Math.Round(CenaPultova / Kurz, CurrencyDigits) Else Return Math.Round(CenaPultova * Kurz, CurrencyDigits)
            End Get
        End Property


        ''' <summary>
        ''' Cena pultova u druheho produktu
        ''' </summary>

        Public ReadOnly Property CenaPultovaCizi2() As Double
            Get
                ' Outside JePodrizeny the second-product figures are 0. The _Display members never
                ' read them in that case.
                If JePodrizeny Then
                    If ExRateDivide = False Then Return Math.Round(CenaPultova2 / ExRate, CurrencyDigits) Else Return Math.Round(CenaPultova2 * ExRate, CurrencyDigits)
                Else
                    Return 0
                End If

            End Get

        End Property

        Public ReadOnly Property CenaPultovaCizi_SDph2() As Double
            Get
                If JePodrizeny Then
                    ' Built from the already rounded foreign second-product price, then rounded
                    ' again after VAT.
                    Return Math.Round(CenaPultovaCizi2 * (1 + DPHSazba / 100), CurrencyDigits)
                Else
                    Return 0
                End If

            End Get
        End Property

        Public ReadOnly Property CenaPultovaCizi_Display As Double
            Get
                If JePodrizeny Then Return CenaPultovaCizi2 Else Return CenaPultovaCizi
            End Get
        End Property

        Public ReadOnly Property CenaPultovaCizi_SDPH() As Double
            Get
                ' Converted and rounded first, then VAT is added and rounded again. Example:
                ' CenaPultova 250 with ExRate 25 gives 10, then 12.1.
                Return Math.Round(CenaPultovaCizi * (1 + DPHSazba / 100), CurrencyDigits)

            End Get

        End Property

        Public ReadOnly Property CenaPultovaCizi_SDPH_Display() As Double
            Get
                If JePodrizeny Then
                    Return CenaPultovaCizi_SDph2
                Else
                    Return CenaPultovaCizi_SDPH
                End If

            End Get

        End Property

        ''' <summary>
        ''' Nabidkova - prodejni nebo jine smluvni s rabatem a marzi
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>


        Public Property CenaProdejniCizi() As Double
            Get
                If ExRateDivide = False Then Return Math.Round(CenaProdejni / ExRate, CurrencyDigits) Else Return Math.Round(CenaProdejni * ExRate, CurrencyDigits)

            End Get
            Set(value As Double)
                If ExRateDivide = False Then CenaProdejni = Math.Round(value * ExRate, CurrencyDigits) Else CenaProdejni = Math.Round(value / ExRate, CurrencyDigits)
            End Set

        End Property
        Public ReadOnly Property CenaProdejniCizi(ByVal Kurz As Double) As Double
            Get
                ' As with CenaPultovaCizi(Kurz), the supplied rate bypasses the ExRate fallback.
                If ExRateDivide = False Then Return Math.Round(CenaProdejni / Kurz, CurrencyDigits) Else Return Math.Round(CenaProdejni * Kurz, CurrencyDigits)
            End Get

        End Property

        ''' <summary>
        ''' Cena pro druhy produkt
        ''' </summary>
        Public ReadOnly Property CenaProdejniCizi2() As Double
            Get
                If JePodrizeny Then
                    If ExRateDivide = False Then Return Math.Round(CenaProdejni2 / ExRate, CurrencyDigits) Else Return Math.Round(CenaProdejni2 * ExRate, CurrencyDigits)
                Else
                    Return 0
                End If

            End Get
        End Property

        Public ReadOnly Property CenaProdejniCizi_Display As Double
            Get
                If JePodrizeny Then Return CenaProdejniCizi2 Else Return CenaProdejniCizi
            End Get
        End Property

        Public ReadOnly Property CenaProdejniCizi_SDPH() As Double
            Get
                ' Converts before adding VAT, unlike GetCenaPuvodniSDPH, and does not use the
                ' SetPriceWithVAT override.
                Return Math.Round(CenaProdejniCizi * (1 + DPHSazba / 100), CurrencyDigits)

            End Get

        End Property

        Public ReadOnly Property CenaProdejniCizi_SDph2() As Double
            Get
                If JePodrizeny Then
                    ' Same two-step rounding as CenaPultovaCizi_SDph2.
                    Return Math.Round(CenaProdejniCizi2 * (1 + DPHSazba / 100), CurrencyDigits)
                Else
                    Return 0
                End If

            End Get
        End Property

        Public ReadOnly Property CenaProdejniCizi_SDPH_Display() As Double
            Get
                If JePodrizeny Then
                    Return CenaProdejniCizi_SDph2
                Else
                    Return CenaProdejniCizi_SDPH
                End If

            End Get

        End Property

        Public ReadOnly Property SlevaCizi2() As Double
            Get
                ' Returns 0 when JePodrizeny is False, so the division below only runs for a
                ' subordinate product.
                If JePodrizeny Then
                    ' The result is a fraction, not a percent. Example: list 10 and selling 8 give
                    ' 0.2. Rounding to CurrencyDigits 2 keeps whole percents only, so 0.125
                    ' becomes 0.12 under Math.Round's default round-half-to-even. A zero list
                    ' price makes the Double division return NaN or infinity instead of throwing.
                    Return Math.Round((CenaPultovaCizi2 - CenaProdejniCizi2) / CenaPultovaCizi2, CurrencyDigits)
                Else
                    Return 0
                End If

            End Get

        End Property

        ''' <summary>
        ''' Cena individualni
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaIndividualni As Double = 0.0#

        ''' <summary>
        ''' je nastavena individualni cena
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaIndividualniNastavena As Boolean = False

        ''' <summary>
        ''' vypnout kontrolu minimalni marže pro individuální cenu
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaIndividualniVypnoutMinMarzi As Boolean = False

        ''' <summary>
        ''' individualni cena v JM skupiny
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaIndividualniJM As Double = 0.0#


        ''' <summary>
        ''' je nastavena individualni cena JM skupiny
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaIndividualniJMNastavena As Boolean = False
        ''' <summary>
        ''' Cenovky pro slevy v ceníkové skupině, která má navázané JM automaty
        ''' </summary>
        ''' <remarks></remarks>
        Public CenyIndividualni As New SortedList(Of Decimal, IndividualPrice)
        Public CenyIndividualniNastaveny As Boolean = False

#Region "Cena individualni podle poctu kusu"
        ''' <summary>
        ''' Pokud bude cena individualni urcena podle poctu kusu v koupi
        ''' </summary>
        ''' <remarks></remarks>
        Private CenaIndividualniPodlePoctuKusu As Boolean = False

        ''' <summary>
        ''' predava max mnozstvi pro cenikovou skupinu, ktera obsahuje individualni cenu
        ''' </summary>
        ''' <remarks></remarks>
        Private CenaindividualniKusuMnozstvi As Integer = 0
#End Region

        ''' <summary>
        ''' je nastavena cena pro dealera
        ''' </summary>

        Public Property CenaDealera As Double = 0.0#

        ''' <summary>
        ''' je_nastavena cena pro dealera
        ''' </summary>

        Public Property CenaDealeraNastavena As Boolean = False

        ''' <summary>
        ''' cena dle platnosti akce
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaAkcni As Double = 0.0#

        Public ReadOnly Property CenaAkcniCizi() As Double
            Get
                ' Converts with ExRate, not ExRateActionPrice.
                If ExRateDivide = False Then Return Math.Round(CenaAkcni / ExRate, CurrencyDigits) Else Return Math.Round(CenaAkcni * ExRate, CurrencyDigits)
            End Get

        End Property

        Public ReadOnly Property CenaAkcniCizi_SDPH() As Double
            Get
                Return Math.Round(CenaAkcniCizi * (1 + DPHSazba / 100), CurrencyDigits)
            End Get

        End Property
        ''' <summary>
        ''' priznak nastaveni akcni ceny
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaAkcniNastavena As Boolean = False

        ''' <summary>
        ''' nazev akce
        ''' </summary>
        ''' <remarks></remarks>
        Public Property CenaAkcniNazevAkce As String = ""
        ''' <summary>
        ''' vypnout ochranu akcni ceny proti vypocitane marzi (dj obohaceni akcni cenou)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property CenaAkcniVypnoutOchranuMarze As Boolean = False
        ''' <summary>
        ''' pouzij vzdy tuto cenu nezavislou na nakupni
        ''' </summary>
        ''' <remarks></remarks>
        Public Property CenaAkcniVzdyPouzit As Boolean = False
        ''' <summary>
        ''' nakupni cena zvolena (nastavena)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CenaNakupni As Double = 0.0#

        Public ReadOnly Property CenaNakupniCizi As Double
            Get
                If ExRateDivide = False Then
                    ' Same direction rule and ExRate fallback as CenaPultovaCizi. The result is
                    ' rounded to CurrencyDigits.
                    Return Math.Round(CenaNakupni / ExRate, CurrencyDigits)
                Else
                    Return Math.Round(CenaNakupni * ExRate, CurrencyDigits)
                End If


            End Get

        End Property

        ''' <summary>
        ''' Cena nakupni produktu
        ''' </summary>

        Public Property CenaNakupni_Produktu As Double

        Public ReadOnly Property CenaNakupni_ProduktuCizi As Double
            Get
                If ExRateDivide = False Then
                    ' Converts the product purchase price, which is kept separately from the
                    ' chosen purchase price CenaNakupni.
                    Return Math.Round(CenaNakupni_Produktu / ExRate, CurrencyDigits)
                Else
                    Return Math.Round(CenaNakupni_Produktu * ExRate, CurrencyDigits)
                End If


            End Get

        End Property

        ''' <summary>
        ''' promenna pro predavani srovnavaciho cen pro prepocitavani marzi, zmena 30.7.2018
        ''' </summary>

        Public Property RefferencePrice1 As Double = 0


        Public Property RefferencePrice2 As Double = 0
        ''' <summary>
        ''' minimalni marze pro zakaznika (navazana treba na typ partnera)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeZakaznik As Double = 0.0#
        ''' <summary>
        ''' minimalni marze pro zakaznika nastavena
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeZakaznikNastaveno As Boolean = False
        ''' <summary>
        ''' minimalni marze pouzita pro produkt
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeZakaznikPouzito As Boolean = False

        ''' <summary>
        ''' minimalni marze podle dealerske hladiny
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeHladina As Double = 0.0#
        ''' <summary>
        ''' minimalni marze podle dealerske hladiny nastavena
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeHladinaNastaveno As Boolean = False
        ''' <summary>
        ''' minimalni marze hladiny pouzita
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeHladinaPouzito As Boolean = False

        ''' <summary>
        ''' minimalni marze
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarze As Double = 0.0#
        ''' <summary>
        ''' je nastavena minimalni marze
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeNastaveno As Boolean = False
        ''' <summary>
        ''' minimalni marze pouzita
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzePouzito As Boolean = False

        ''' <summary>
        ''' Minimalni marze aplikovaná na skupinu než produkt
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeReferencni As Double = 0.0#

        ''' <summary>
        ''' Maximální marže produktu
        ''' </summary>

        Public MaximalniMarze As Double = 0

        Public MaximalniMarzeNastaveno As Boolean = False

        Public MaximalniMarzePouzito As Boolean = False

        ''' <summary>
        ''' Minimální marže na skupinu JM automaty
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeNaSkupinuJMAuto As Double = 0.0#
        Public Property MinimalniMarzeNaSkupinuJMAutoVyjimka As Boolean = False
        ''' <summary>
        ''' Minimální marže na produkt v JM automatech
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property MinimalniMarzeNaZakaznikaJMAuto As Double = 0.0#
        Public Property MinimalniMarzeNaZakaznikaJMAutoVyjimka As Boolean = False
        ''' <summary>
        ''' minimalni rabat pouzity pro rucni upravu
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MinimalniRabatZakaznik As Double = 0.0#
        ''' <summary>
        ''' minimalni rabat pouzity pro rucni upravu nastaveno
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MinimalniRabatZakaznikNastaveno As Boolean = False

        ''' <summary>
        ''' minimalni rabat pouzity pro rucni upravu, pouzito
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MinimalniRabatZakaznikPouzito As Boolean = False


        ''' <summary>
        ''' zakladni sleva ktera je predponou dodatecne slevy
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public RabatZakladni As Double = 0.0#

        ''' <summary>
        ''' dodatecna sleva ze slevositu
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public RabatDodatecny As Double = 0.0#

        ''' <summary>
        ''' Rabat eshop
        ''' </summary>
        ''' <remarks></remarks>
        Public RabatEshop As Double = 0.0#

        ''' <summary>
        ''' rabat ze slevoveho systemu
        ''' </summary>
        Public RabatMnozstevni As Double = 0.0#

        Public RabatSpecialni As Double = 0.0#

        Public RabatSkupina As Double = 0.0#

        Public Property EndPriceCharge As Double = 0.0#

        Public Property EndPriceChargeCustomer As Double = 0.0#

        ''' <summary>
        ''' Zdali bylo provedeno sleveni podrizeneho produktu jako samostatneho nebo balickove odmeny
        ''' </summary>
        ''' <remarks></remarks>
        Public Property JePodrizeny As Boolean = False

        Public Property RabatPodrizeny As Double = 0.0#

        Public Property MarzeMinPodrizeny As Double = 0.0#

        Public Property UseRC As Boolean = False
#Region "Jine slevy"
        Public RabatIndividualni As Double = 0.0#
        ''' <summary>
        ''' Rabat individualni pro zakaznika je nastaven
        ''' </summary>
        ''' <remarks></remarks>
        Public RabatIndividualniNastaven As Boolean = False
        ''' <summary>
        ''' Cenový rajón - dealer
        ''' </summary>
        ''' <remarks></remarks>
        Public RabatDealera As Double = 0.0#
        ''' <summary>
        ''' Rabat dealer je nastaven
        ''' </summary>
        ''' <remarks></remarks>
        Public RabatDealeraNastaven As Boolean = False


        Public RabatProdSkupNaZakaznika As Double = 0.0#
        Public RabatProdSkupNaZakaznikaNastaven As Boolean = False

        Public RabatProdSkupNaDealera As Double = 0.0#
        Public RabatProdSkupNaDealeraNastaven As Boolean = False
#End Region

        Public ZarazeniIDNazev As Integer = -1

        Public ZarazeniIDSortiment As Integer = -1

        Public ZarazeniIDPodskupina As Integer = -1

        Public ZarazeniIDSkupina As Integer = -1

        ''' <summary>
        ''' Marze puvodni produktu pro vypocet ceny podle marze a nakupni ceny
        ''' </summary>

        Public MarzeProVypocet_zNC As Double = 0.0#

        ''' <summary>
        ''' Provedeni slevy nebo prirazeni balickove odmeny
        ''' </summary>
        ''' <remarks></remarks>
        Public TypSlevy As InterfaceDefinition.Enums.TypSlevy = InterfaceDefinition.Enums.TypSlevy._Standardni

        ''' <summary>
        ''' Podil marze ze slev (takto rozdeleny podil, nelze smerovat)
        ''' </summary>
        ''' <remarks></remarks>
        Public PodilMarze As Double = 0.0#

        ''' <summary>
        ''' Poplatek za uzivani slevove politiky
        ''' </summary>
        ''' <remarks></remarks>
        Public CelkovaMarzeProcenta As Double = 0.0#
        ''' <summary>
        ''' Celkova castka vyrazena v marzi ze slev
        ''' </summary>
        ''' <remarks></remarks>
        Public CelkovaMarzeCastka As Double = 0.0#

        ''' <summary>
        ''' Bonus, který se nesmí smerovat do pultové ceny
        ''' </summary>
        ''' <remarks></remarks>
        Public ZiskanyBonus As Double = 0.0#
        Public ZiskanyBonusSDph As Double = 0.0#

        Public Valid As Boolean = False

        Dim iPriplatkyPrint As Double = 0.0#
        Dim iPriplatkyDPHSazba As Double = 0.0#
        Dim iPriplatkySeznam As New PriplatkyPolozky

#Region "Functions"

        ''' <summary>
        ''' The product ID is the only required input. Every other field starts at its declared
        ''' default, with rates at 1, VAT at 21 and IDs at -1.
        ''' </summary>
        Public Sub New(ByVal IDProdukt As Integer)
            iIDProdukt = IDProdukt
        End Sub

        ''' <summary>
        ''' Leaves the e-shop, group, individual, dealer and subordinate rates untouched.
        ''' </summary>
        Public Sub RabatClear()
            RabatSpecialni = 0
            RabatDodatecny = 0
            RabatZakladni = 0
            RabatMnozstevni = 0
        End Sub

        Public ReadOnly Property RabatCelkem As Double
            Get
                ' Only these four rates are summed. RabatEshop, RabatSkupina, RabatIndividualni,
                ' RabatDealera and RabatPodrizeny are not part of the total. RabatClear resets
                ' exactly these four, so the two lists should stay the same.
                Return Math.Round(RabatZakladni + RabatDodatecny + RabatMnozstevni + RabatSpecialni, CurrencyDigits)
            End Get

        End Property

        Public ReadOnly Property MinimalniMarzeProduktu() As Double
            Get
                ' Precedence is customer minimum, then dealer-level minimum, then the general
                ' minimum. Only a value whose Nastaveno flag is set counts, so a value without its
                ' flag is ignored and the result is 0 when no flag is set.
                If MinimalniMarzeZakaznikNastaveno Then
                    Return MinimalniMarzeZakaznik
                ElseIf MinimalniMarzeHladinaNastaveno Then
                    Return MinimalniMarzeHladina
                ElseIf MinimalniMarzeNastaveno Then
                    Return MinimalniMarze
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property MinimalniRabatProduktu() As Double
            Get
                ' Only the customer minimum discount is consulted, and it is 0 unless its flag is
                ' set.
                If MinimalniRabatZakaznikNastaveno Then
                    Return MinimalniRabatZakaznik
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' soucet vsech priplatku k produktu
        ''' </summary>
        Public ReadOnly Property Priplatky() As Double
            Get

                ' Accumulates in Double without rounding, so many fractional items can carry small
                ' binary rounding error.
                Dim value As Double = 0
                ' Sum of Value times Qty over all items, so an empty list gives 0. PriplatkySeznam
                ' must not be Nothing here, because For Each over Nothing throws.
                For Each p As PriplatekPolozka In PriplatkySeznam
                    value = value + (p.Value * p.Qty)
                Next
                Return value

            End Get
        End Property
        Public Property PriplatkyPrint As Double
            Get
                Return iPriplatkyPrint
            End Get
            Set(value As Double)
                iPriplatkyPrint = value
            End Set
        End Property
        Public Property PriplatkyDPHSazba As Double
            Get
                ' 0 means not set and reads back as DPHSazba. A stored 0 can never be returned as
                ' the surcharge rate.
                If iPriplatkyDPHSazba = 0 Then Return DPHSazba Else Return iPriplatkyDPHSazba
            End Get
            Set(value As Double)
                iPriplatkyDPHSazba = value
            End Set
        End Property
        Public ReadOnly Property Priplatky_SDPH() As Double
            Get
                ' Unlike the price properties, the surcharge totals here and in PriplatkyCizi are
                ' not rounded.
                Return Priplatky * (1 + PriplatkyDPHSazba / 100)

            End Get
        End Property
        Public ReadOnly Property PriplatkyCizi() As Double
            Get
                ' Uses the same direction rule and ExRate fallback as the price conversions.
                If ExRateDivide = False Then Return Priplatky / ExRate Else Return Priplatky * ExRate


            End Get
        End Property
        Public ReadOnly Property PriplatkyCizi_SDPH() As Double
            Get
                Return PriplatkyCizi * (1 + PriplatkyDPHSazba / 100)
            End Get
        End Property

        Public Property PriplatkySeznam() As PriplatkyPolozky
            Get
                Return iPriplatkySeznam
            End Get
            Set(value As PriplatkyPolozky)
                iPriplatkySeznam = value
            End Set
        End Property


        ''' <summary>
        ''' predava zvolenou cenu B2C dopocitanou podle marze, zmena 4.4.2016
        ''' </summary>
        ''' <param name="value"></param>
        ''' <remarks></remarks>

        Public Sub SetPriceWithVAT(value As Double)
            ' Any value above -1, including 0, replaces the computed VAT-inclusive selling price
            ' in CenaProdejni_SDPH and getCenaProdejni_EshopDisplayMarze_SDPH. Passing -1 or less
            ' restores the computed figure.
            iCenaProdejni_SDPH = value
        End Sub

        Public Sub SetCenaIndividualniPodlePoctuKusu(value As Boolean)
            CenaIndividualniPodlePoctuKusu = value
        End Sub

        Public Sub SetCenaindividualniKusuMnozstvi(value As Integer)
            CenaindividualniKusuMnozstvi = value
        End Sub

        Public Function GetCenaIndividualniPodlePoctuKusu() As Boolean
            Return CenaIndividualniPodlePoctuKusu
        End Function

        Public Function GetCenaindividualniKusuMnozstvi() As Integer
            Return CenaindividualniKusuMnozstvi
        End Function


        Public Function getCenaProdejni_EshopDisplayMarze_SDPH() As Double
            ' Follows the same override rule as CenaProdejni_SDPH. Once SetPriceWithVAT has been
            ' called, the e-shop margin price and the selling price report the same VAT-inclusive
            ' figure.
            If (iCenaProdejni_SDPH > -1) Then
                Return iCenaProdejni_SDPH
            Else
                ' Falls back to the e-shop margin price plus VAT when no override is stored.
                Return Math.Round(CenaProdejni_EshopDisplayMarze * (1 + DPHSazba / 100), CurrencyDigits)
            End If
        End Function

        Public Function getCenaProdejni2_EshopDisplayMarze_SDPH() As Double
            ' Rounds to 2 places. It reads the same field as the non-2 version but ignores the
            ' SetPriceWithVAT override.
            Return Math.Round(CenaProdejni_EshopDisplayMarze * (1 + DPHSazba / 100), 2)

        End Function


        Public Function getCenaProdejni_EshopDisplayMarze_Cizi_Display() As Double
            ' Both branches convert the same stored margin price. The choice only decides whether
            ' 0 is possible.
            If JePodrizeny Then Return getCenaProdejni_EshopDisplayMarze_Cizi2() Else Return getCenaProdejni_EshopDisplayMarze_Cizi()
        End Function
        Public Function getCenaProdejni_EshopDisplayMarze_Cizi() As Double
            If ExRateDivide = False Then
                Return Math.Round(CenaProdejni_EshopDisplayMarze / ExRate, CurrencyDigits)
            Else
                Return Math.Round(CenaProdejni_EshopDisplayMarze * ExRate, CurrencyDigits)
            End If
        End Function
        ''' <summary>
        ''' Kurz is used as given, without the ExRate fallback to 1.
        ''' </summary>
        Public Function getCenaProdejni_EshopDisplayMarze_Cizi(Kurz As Double) As Double
            If ExRateDivide = False Then
                Return Math.Round(CenaProdejni_EshopDisplayMarze / Kurz, CurrencyDigits)
            Else
                Return Math.Round(CenaProdejni_EshopDisplayMarze * Kurz, CurrencyDigits)
            End If
        End Function
        ''' <summary>
        ''' Reads the same field as getCenaProdejni_EshopDisplayMarze_Cizi. The only difference is
        ''' the 0 returned when JePodrizeny is False.
        ''' </summary>
        Public Function getCenaProdejni_EshopDisplayMarze_Cizi2() As Double
            If JePodrizeny Then
                If ExRateDivide = False Then
                    Return Math.Round(CenaProdejni_EshopDisplayMarze / ExRate, CurrencyDigits)
                Else
                    Return Math.Round(CenaProdejni_EshopDisplayMarze * ExRate, CurrencyDigits)
                End If
            Else
                Return 0
            End If

        End Function
        Public Function getCenaProdejni_EshopDisplayMarze_sDPH_Display() As Double
            If JePodrizeny Then Return getCenaProdejni2_EshopDisplayMarze_SDPH() Else Return getCenaProdejni_EshopDisplayMarze_SDPH()

        End Function
#End Region


    End Class

End Namespace
