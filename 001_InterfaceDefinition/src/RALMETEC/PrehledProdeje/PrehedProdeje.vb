' Sales overview data: each PrehledProdejePolozka holds one line of a sales record, and
' PrehledProdejeSeznam collects these lines in a sorted list. A line stores its document, item,
' product, group, issue slip, order, contact, warehouse, centre, document type and supplier IDs
' together with the date, goods codes, name, quantities and discounted prices. The only
' constructor takes all 23 values positionally and copies each into the matching property. The
' list keeps lines in ascending order of an Integer key that the caller chooses when adding, and
' it rejects a duplicate key.
Namespace RALMETEC.PrehledProdeje

    <Serializable()> _
    Public Class PrehledProdejePolozka

        ''' <summary>
        ''' The -1 and empty defaults are always overwritten, because the only constructor assigns
        ''' every property.
        ''' </summary>
        Public Property IDDoklad As Integer = -1
        Public Property IDPolozka As Integer = -1
        Public Property IDProdukt As Integer = -1
        Public Property IDSkupina As Integer = -1
        Public Property IDVydejka As Integer = -1
        Public Property IDObjednavka As Integer = -1
        Public Property IDKontakt As Integer = -1
        Public Property IDSklad As Integer = -1
        Public Property IDStredisko As Integer = -1
        Public Property IDTypDokladu As Integer = -1
        Public Property IDJeStorno As Integer = -1
        ''' <summary>
        ''' Date.Now is evaluated on each construction, but the constructor immediately replaces it
        ''' with the datum argument.
        ''' </summary>
        Public Property Datum As Date = Date.Now
        Public Property KodZbozi As String = String.Empty
        Public Property KodZbozi2 As String = String.Empty
        Public Property Nazev As String = String.Empty
        Public Property MnozstviVydej As Decimal = 0.0
        Public Property CenaMJPoSleve As Decimal = 0.0
        Public Property CenaCelkemPoSleve As Decimal = 0.0
        Public Property CisloDokladu As String = String.Empty
        Public Property CisloVydejky As String = String.Empty
        Public Property CisloObjednavky As String = String.Empty
        Public Property MnozstviVracene As Decimal = 0.0
        Public Property IDDodavatel As Integer = -1

        ''' <summary>
        ''' Many arguments share a type: 12 Integer, 4 Decimal and 6 String. Swapping two of the
        ''' same type, such as idSklad and idStredisko, still compiles and silently stores wrong
        ''' values, so callers must keep this exact order.
        ''' </summary>
        Public Sub New(idDoklad As Integer,
                       idPolozka As Integer,
                       idProdukt As Integer,
                       idSkupina As Integer,
                       idVydejka As Integer,
                       idObjednavka As Integer,
                       idKontakt As Integer,
                       idSklad As Integer,
                       idStredisko As Integer,
                       idTypDokladu As Integer,
                       idJeStorno As Integer,
                       datum As Date,
                       kodZbozi As String,
                       kodZbozi2 As String,
                       nazev As String,
                       mnozstviVydej As Decimal,
                       cenaMJPoSleve As Decimal,
                       cenaCelkemPoSleve As Decimal,
                       cisloDokladu As String,
                       cisloVydejky As String,
                       cisloObjednavky As String,
                       mnozstviVracene As Decimal,
                       idDodavatel As Integer)
            Me.IDDoklad = idDoklad
            Me.IDPolozka = idPolozka
            Me.IDProdukt = idProdukt
            Me.IDSkupina = idSkupina
            Me.IDVydejka = idVydejka
            Me.IDObjednavka = idObjednavka
            Me.IDKontakt = idKontakt
            Me.IDSklad = idSklad
            Me.IDStredisko = idStredisko
            Me.IDTypDokladu = idTypDokladu
            Me.IDJeStorno = idJeStorno
            Me.Datum = datum
            Me.KodZbozi = kodZbozi
            Me.KodZbozi2 = kodZbozi2
            Me.Nazev = nazev
            Me.MnozstviVydej = mnozstviVydej
            Me.CenaMJPoSleve = cenaMJPoSleve
            Me.CenaCelkemPoSleve = cenaCelkemPoSleve
            Me.CisloDokladu = cisloDokladu
            Me.CisloVydejky = cisloVydejky
            Me.CisloObjednavky = cisloObjednavky
            Me.MnozstviVracene = mnozstviVracene
            Me.IDDodavatel = idDodavatel
        End Sub

    End Class

    ''' <summary>
    ''' Adds no members of its own; lookups, ordering and duplicate-key errors all come from
    ''' SortedList(Of Integer, ...).
    ''' </summary>
    <Serializable()> _
    Public Class PrehledProdejeSeznam
        Inherits SortedList(Of Integer, PrehledProdejePolozka)

    End Class

End Namespace
