' Carries the identifiers, codes, supplier, basket count, stock states and price of one catalog
' product as a serializable object. The parameterless constructor sets every ID to -1 and the
' codes and ReturnInfo to empty strings. Each shorter parameterized constructor forwards to the
' eight-argument one, filling the missing supplier ID with -1 and, in the shortest, the group code
' with an empty string.
Namespace RALMETEC

    ''' <summary>
    ''' Detaily ke katalogovému produktu
    ''' </summary>
    <Serializable()>
    Public Class CatalogItemDetail

        Public Property IDSkupina As Integer

        Public Property IDProdukt As Integer

        Public Property KodSkupiny As String

        Public Property KodProduktu As String

        Public Property IDDodavatel As Integer

        Public Property Dodavatel As String = ""

        Public Property SkrytPokudNeniSkladem As Boolean

        ''' <summary>
        ''' Počet produktu v košíku uživatele. Vyplňuje zbozi.aspx a to z položky v košíku o které se zjišťuje zda ještě jde vložit nebo ne
        ''' </summary>
        Public Property CountInBasket As Integer

        ''' <summary>
        ''' Each instance gets its own stock-state object at construction, so filling its lists
        ''' never affects another item.
        ''' </summary>
        Public Property StavySkladu As New CatalogItemStockStates

        Public Property Cena As New CatalogItemPrice(-1)

        Public Property MinPrice As Boolean = False

        Public Property ReturnInfo As String

        Public Sub New()
            IDSkupina = -1
            IDProdukt = -1
            KodSkupiny = String.Empty
            KodProduktu = String.Empty
            IDDodavatel = -1

            Me.SkrytPokudNeniSkladem = False
            Me.CountInBasket = 0
            MinPrice = False

            ReturnInfo = String.Empty

        End Sub

        Public Sub New(ByVal idSkupina As Integer, ByVal idProdukt As Integer, ByVal kodSkupiny As String, ByVal kodProduktu As String, ByVal idDodavatel As Integer, ByVal dodavatel As String, ByVal skrytPokudNeniSkladem As Boolean, pocetvKosiku As Integer)
            ' Runs the parameterless constructor first so that fields the arguments do not cover,
            ' such as MinPrice and ReturnInfo, keep their defaults; the arguments then overwrite
            ' the auto-property backing fields.
            Me.New()
            Me._IDSkupina = idSkupina
            Me._IDProdukt = idProdukt
            Me._KodSkupiny = kodSkupiny
            Me._KodProduktu = kodProduktu
            Me._IDDodavatel = idDodavatel
            Me._Dodavatel = dodavatel
            Me._SkrytPokudNeniSkladem = skrytPokudNeniSkladem
            ' The basket count is stored as given with no range check, so a negative count is kept
            ' unchanged.
            Me._CountInBasket = pocetvKosiku
        End Sub

        ''' <summary>
        ''' Nastavuje ID_dodavatele -1
        ''' </summary>
        Public Sub New(ByVal idSkupina As Integer, ByVal idProdukt As Integer, ByVal kodSkupiny As String, ByVal kodProduktu As String, ByVal dodavatel As String, ByVal skrytPokudNeniSkladem As Boolean, pocetvKosiku As Integer)
            Me.New(idSkupina, idProdukt, kodSkupiny, kodProduktu, -1, dodavatel, skrytPokudNeniSkladem, pocetvKosiku)
        End Sub

        ''' <summary>
        ''' Nastavuje ID_dodavatele -1 a prázdný kód skupiny
        ''' </summary>
        Public Sub New(ByVal idSkupina As Integer, ByVal idProdukt As Integer, ByVal kodProduktu As String, ByVal dodavatel As String, ByVal skrytPokudNeniSkladem As Boolean, pocetvKosiku As Integer)
            Me.New(idSkupina, idProdukt, String.Empty, kodProduktu, -1, dodavatel, skrytPokudNeniSkladem, pocetvKosiku)
        End Sub

    End Class

End Namespace
