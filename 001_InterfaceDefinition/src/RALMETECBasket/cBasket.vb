' Holds basket data: a flat summary of counts, prices and currencies that writes itself to XML,
' and a keyed store of basket items that also tracks the HistoryInfo descriptor of each item.
' BasketContent keeps items with and without the AkcniBonus flag apart by key prefix, so one ID
' can be stored once in each form. Only unflagged items register their descriptor. Descriptors are
' read back by position or by HistoryKey, and a no-group descriptor is given caller-supplied text.
' BasketGroup and BasketContentGrouped give a list-per-descriptor shape, kept sorted by a string
' key.
Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETECCurrency
Imports System.Globalization
Imports System.Xml

Namespace RALMETECBasket

    ''' <summary>
    ''' Value-type summary that only carries values set by callers and does no arithmetic, so its
    ''' price fields agree with each other only if the caller fills them that way.
    ''' </summary>
    Public Structure BasketInfo
        Public ItemsCount As Integer
        Public ItemsPrice, ItemsPriceInPaymentCurrency As Double
        Public ItemsPriceInclVAT, ItemsPriceInPaymentCurrencyInclVAT As Double
        Public ItemsPriceTotal, ItemsPriceTotalInPaymentCurrency As Double
        Public ItemsPriceTotalInclVAT, ItemsPriceTotalInPaymentCurrencyInclVAT As Double
        Public ItemsCurrencyDefault, ItemsCurrencyPayment As CurrencyInfo
        Public Kurz As Double

        ''' <summary>
        ''' Builds a BasketInfo element owned by doc but not attached to it, so the caller must
        ''' append it. Child order is fixed: count, eight prices, default currency, payment
        ''' currency, ExRate.
        ''' </summary>
        Public Function ToXml(ByVal doc As XmlDocument) As XmlElement
            Dim Element As XmlElement = doc.CreateElement("BasketInfo")

            Dim nItemsCount As XmlElement = doc.CreateElement("ItemsCount")
            nItemsCount.InnerXml = Me.ItemsCount.ToString
            Element.AppendChild(nItemsCount)

            Dim nItemsPrice As XmlElement = doc.CreateElement("ItemsPrice")
            ' Prices are rounded to two decimals with Math.Round's default round-half-to-even and
            ' written with the invariant culture, whatever the thread culture. So 0.125 becomes
            ' "0.12", and 1234.5 stays "1234.5" with no padding or grouping.
            nItemsPrice.InnerXml = Math.Round(Me.ItemsPrice, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPrice)

            Dim nItemsPriceInPaymentCurrency As XmlElement = doc.CreateElement("ItemsPriceInPaymentCurrency")
            nItemsPriceInPaymentCurrency.InnerXml = Math.Round(Me.ItemsPriceInPaymentCurrency, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceInPaymentCurrency)

            Dim nItemsPriceInclVAT As XmlElement = doc.CreateElement("ItemsPriceInclVAT")
            nItemsPriceInclVAT.InnerXml = Math.Round(Me.ItemsPriceInclVAT, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceInclVAT)

            Dim nItemsPriceInPaymentCurrencyInclVAT As XmlElement = doc.CreateElement("ItemsPriceInPaymentCurrencyInclVAT")
            nItemsPriceInPaymentCurrencyInclVAT.InnerXml = Math.Round(Me.ItemsPriceInPaymentCurrencyInclVAT, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceInPaymentCurrencyInclVAT)

            Dim nItemsPriceTotal As XmlElement = doc.CreateElement("ItemsPriceTotal")
            nItemsPriceTotal.InnerXml = Math.Round(Me.ItemsPriceTotal, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceTotal)

            Dim nItemsPriceTotalInPaymentCurrency As XmlElement = doc.CreateElement("ItemsPriceTotalInPaymentCurrency")
            nItemsPriceTotalInPaymentCurrency.InnerXml = Math.Round(Me.ItemsPriceTotalInPaymentCurrency, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceTotalInPaymentCurrency)

            Dim nItemsPriceTotalInclVAT As XmlElement = doc.CreateElement("ItemsPriceTotalInclVAT")
            nItemsPriceTotalInclVAT.InnerXml = Math.Round(Me.ItemsPriceTotalInclVAT, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceTotalInclVAT)

            Dim nItemsPriceTotalInPaymentCurrencyInclVAT As XmlElement = doc.CreateElement("ItemsPriceTotalInPaymentCurrencyInclVAT")
            nItemsPriceTotalInPaymentCurrencyInclVAT.InnerXml = Math.Round(Me.ItemsPriceTotalInPaymentCurrencyInclVAT, 2).ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nItemsPriceTotalInPaymentCurrencyInclVAT)

            ' Both currency blocks write the same four children, and these element names differ
            ' from the CurrencyInfo member names. Changing either side must keep this mapping.
            Dim nItemsCurrencyDefault As XmlElement = doc.CreateElement("ItemsCurrencyDefault")
            Dim nIDD As XmlElement = doc.CreateElement("ID")
            ' Values are assigned through InnerXml, which parses the text as XML markup rather
            ' than escaping it.
            nIDD.InnerXml = Me.ItemsCurrencyDefault.ID
            nItemsCurrencyDefault.AppendChild(nIDD)
            Dim nNameD As XmlElement = doc.CreateElement("Name")
            nNameD.InnerXml = Me.ItemsCurrencyDefault.Nazev
            nItemsCurrencyDefault.AppendChild(nNameD)
            Dim nSymbolD As XmlElement = doc.CreateElement("Symbol")
            nSymbolD.InnerXml = Me.ItemsCurrencyDefault.Symbol
            nItemsCurrencyDefault.AppendChild(nSymbolD)
            Dim nNameZkratkaD As XmlElement = doc.CreateElement("ShortName")
            nNameZkratkaD.InnerXml = Me.ItemsCurrencyDefault.Zkratka
            nItemsCurrencyDefault.AppendChild(nNameZkratkaD)
            Element.AppendChild(nItemsCurrencyDefault)

            Dim nItemsCurrencyPayment As XmlElement = doc.CreateElement("ItemsCurrencyPayment")
            Dim nIDP As XmlElement = doc.CreateElement("ID")
            nIDP.InnerXml = Me.ItemsCurrencyPayment.ID
            nItemsCurrencyPayment.AppendChild(nIDP)
            Dim nNameP As XmlElement = doc.CreateElement("Name")
            nNameP.InnerXml = Me.ItemsCurrencyPayment.Nazev
            nItemsCurrencyPayment.AppendChild(nNameP)
            Dim nSymbolP As XmlElement = doc.CreateElement("Symbol")
            nSymbolP.InnerXml = Me.ItemsCurrencyPayment.Symbol
            nItemsCurrencyPayment.AppendChild(nSymbolP)
            Dim nNameZkratkaP As XmlElement = doc.CreateElement("ShortName")
            nNameZkratkaP.InnerXml = Me.ItemsCurrencyPayment.Zkratka
            nItemsCurrencyPayment.AppendChild(nNameZkratkaP)
            Element.AppendChild(nItemsCurrencyPayment)

            Dim nKurz As XmlElement = doc.CreateElement("ExRate")
            ' Unlike the prices, the rate is not rounded and is written at full precision in the
            ' invariant culture.
            nKurz.InnerXml = Me.Kurz.ToString(CultureInfo.InvariantCulture)
            Element.AppendChild(nKurz)

            Return Element
        End Function

    End Structure

    ''' <summary>
    ''' Reduced summary with a count, net and VAT-inclusive price, and a currency string, defaulting
    ''' to zero and empty.
    ''' </summary>
    Public Class BasketInfo2Customer
        Public ItemsCount As Integer = 0
        Public ItemsPrice, ItemsPriceInclVAT As Double
        Public Currency As String = String.Empty
    End Class

    <Serializable>
    Public Class BasketGroup
        Inherits List(Of BasketItem)

        Private _shi As SearchHistoryItemDescriptor

        ''' <summary>
        ''' The descriptor is fixed at construction and has no setter, and no parameterless
        ''' constructor is declared.
        ''' </summary>
        Public Sub New(ByVal shi As SearchHistoryItemDescriptor)
            _shi = shi
        End Sub

        Public ReadOnly Property SHI As SearchHistoryItemDescriptor
            Get
                Return _shi
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Maps a string key to a BasketGroup, kept sorted by key with the default string comparer.
    ''' </summary>
    <Serializable>
    Public Class BasketContentGrouped
        Inherits SortedList(Of String, BasketGroup)

    End Class


    <Serializable>
    Public Class BasketContent

        ''' <summary>
        ''' Unflagged items are keyed "KEY_" &amp; ID and AkcniBonus items "KEYB_" &amp; ID, so both
        ''' forms of ID 7 can coexist as KEY_7 and KEYB_7. Sorting is by key text, so KEY_10 comes
        ''' before KEY_2.
        ''' </summary>
        Private iList As New SortedList(Of String, BasketItem)
        ''' <summary>
        ''' Distinct descriptors keyed by HistoryKey in insertion order. This VB Collection is
        ''' 1-based and is not pruned when items are removed.
        ''' </summary>
        Private iListHistoryGroups As New Collection

        ''' <summary>
        ''' The unflagged entry is removed first, so with both KEY_7 and KEYB_7 present it takes two
        ''' calls to clear ID 7. If neither key exists, the function falls through and returns
        ''' False.
        ''' </summary>
        Public Function RemoveByID(ByVal ID As Integer) As Boolean
            If iList.ContainsKey("KEY_" & ID) Then
                Return iList.Remove("KEY_" & ID)
            ElseIf iList.ContainsKey("KEYB_" & ID) Then
                Return iList.Remove("KEYB_" & ID)
            End If
        End Function

        ''' <summary>
        ''' Declared without a type, so the count comes back as Object.
        ''' </summary>
        Public ReadOnly Property Count()
            Get
                Return iList.Count
            End Get
        End Property

        ''' <summary>
        ''' A new list on each call, in key order, so adding to or removing from it leaves the
        ''' basket unchanged.
        ''' </summary>
        Public ReadOnly Property Items() As List(Of BasketItem)
            Get
                Dim l As New List(Of BasketItem)
                l.AddRange(iList.Values)
                Return l
            End Get
        End Property

        ''' <summary>
        ''' Gives the same contents and order as Items, built with a loop.
        ''' </summary>
        Public ReadOnly Property AciItems() As List(Of BasketItem)
            Get
                Dim l As New List(Of BasketItem)
                For Each b As BasketItem In iList.Values
                    l.Add(b)
                Next
                Return l
            End Get
        End Property

        ''' <summary>
        ''' Default property, so basket(7) works. The unflagged entry wins over the flagged one, and
        ''' Nothing is returned when neither exists.
        ''' </summary>
        Default Public ReadOnly Property ItemByID(ByVal ID As Integer) As BasketItem
            Get
                If iList.ContainsKey("KEY_" & ID) Then
                    Return iList("KEY_" & ID)
                ElseIf iList.ContainsKey("KEYB_" & ID) Then
                    Return iList("KEYB_" & ID)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Sub Add(ByVal Item As BasketItem)
            ' A second item with the same ID and the same flag is ignored silently, and the first
            ' one is kept.
            If Item.AkcniBonus Then
                If Not iList.ContainsKey("KEYB_" & Item.ID) Then
                    iList.Add("KEYB_" & Item.ID, Item)
                End If
            Else
                If Not iList.ContainsKey("KEY_" & Item.ID) Then
                    iList.Add("KEY_" & Item.ID, Item)
                    ' Only unflagged items register a descriptor, one per HistoryKey. Contains
                    ' checks Collection keys case-insensitively, and a later item with the same
                    ' key leaves the first descriptor in place.
                    If Not iListHistoryGroups.Contains(Item.HistoryInfo.HistoryKey) Then
                        iListHistoryGroups.Add(Item.HistoryInfo, Item.HistoryInfo.HistoryKey)
                    End If
                End If
            End If
        End Sub

        Public ReadOnly Property DescriptionGroupsCount As Integer
            Get
                Return iListHistoryGroups.Count
            End Get
        End Property

        ''' <summary>
        ''' Index is 1-based in insertion order, and an index out of range throws. When the
        ''' descriptor IsNoGroup, its HistoryDesc is overwritten with NoGroupText before it is
        ''' returned, so it shows the text from the latest call.
        ''' </summary>
        Public ReadOnly Property DescriptionGroup(ByVal Index As Integer, ByVal NoGroupText As String) As SearchHistoryItemDescriptor
            Get
                If CType(iListHistoryGroups.Item(Index), SearchHistoryItemDescriptor).IsNoGroup Then
                    CType(iListHistoryGroups.Item(Index), SearchHistoryItemDescriptor).HistoryDesc = NoGroupText
                End If
                Return CType(iListHistoryGroups.Item(Index), SearchHistoryItemDescriptor)
            End Get
        End Property

        ''' <summary>
        ''' Works like the index overload but looks up by HistoryKey, and an unknown key throws
        ''' rather than returning Nothing.
        ''' </summary>
        Public ReadOnly Property DescriptionGroup(ByVal HistoryKey As String, ByVal NoGroupText As String) As SearchHistoryItemDescriptor
            Get
                If CType(iListHistoryGroups.Item(HistoryKey), SearchHistoryItemDescriptor).IsNoGroup Then
                    CType(iListHistoryGroups.Item(HistoryKey), SearchHistoryItemDescriptor).HistoryDesc = NoGroupText
                End If
                Return CType(iListHistoryGroups.Item(HistoryKey), SearchHistoryItemDescriptor)
            End Get
        End Property

    End Class

End Namespace
