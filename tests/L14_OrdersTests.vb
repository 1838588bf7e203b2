Imports System.Globalization
Imports System.Threading
Imports System.Xml
Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETECInformation
Imports InterfaceDefinition.WSExchange
Imports Xunit
Imports Req = InterfaceDefinition.WSExchange.WSExchangeOrders.OrderRequest

''' <summary>
''' L14: an order numbers itself, keeps its lines and search groups and exports as XML (with
''' surcharges in the extended form); a delivery note exports its lines as CSV; an exchange order
''' request splits its lines into imported and not imported.
''' </summary>
Public Class L14_OrdersTests

    ''' <summary>
    ''' Line sets product id 900 + id, pads the product key and the text with spaces so the tests
    ''' can check trimming, and sets totals of 100 × qty and 121 × qty.
    ''' </summary>
    Private Shared Function Line(id As Integer, qty As Double, Optional historyKey As String = "") As OrderItem
        Return New OrderItem With {.ID = id, .IDProdukt = 900 + id, .IDSkupina = 40, .KodProduktu = " P" & id & " ", .KodSkupiny = "G40",
                                   .Znacka = "Bosch", .DatumPrijeti = "", .Mnozstvi = qty, .Stav = "OK", .Sleva = 10,
                                   .Cena_Celkem_PoSleve = 100 * qty, .Cena_Celkem_PoSleve_sDPH = 121 * qty, .Text = " line " & id,
                                   .HistoryInfo = New SearchHistoryItemDescriptor(historyKey, "Search " & historyKey)}
    End Function

    Private Shared Function NewOrder(number As String) As Order
        Return New Order(5, number, #1/15/2024 10:30:00 AM#, "Jan Novák", "Courier", 1234.5, 1493.75, "CZK",
                         InterfaceDefinition.Enums.DruhObjednavky.Bezna, "note")
    End Function

    ''' <summary>
    ''' Runs the body in invariant culture and restores the previous culture even when an assertion
    ''' fails, so the expected date and number text stay fixed.
    ''' </summary>
    Private Shared Sub InInvariantCulture(body As Action)
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Try
            body()
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub OrderExportsHeaderAndLinesAsXml()
        InInvariantCulture(
            Sub()
                Dim o As Order = NewOrder("OBJ-2024-001")
                ' Items are added as 2 then 1, and the XML keeps that order.
                o.Add(Line(2, 3))
                o.Add(Line(1, 1))
                ' The login is written trimmed.
                o.SetLogin(" novak ")
                o.setTransportType(10)
                o.setTransportSubTypeName("Z-Point")
                o.setTransportSubTypeLink("https://example.test/z")

                Dim doc As XmlDocument = o.SaveToXML()
                Dim root As XmlElement = doc.DocumentElement
                Assert.Equal("ixleza.xmlservice", root.Name)
                ' The Version attribute comes from the entry assembly, or from the assembly that
                ' defines Order when there is no entry assembly.
                Dim expectedVersion As String = If(Reflection.Assembly.GetEntryAssembly(), GetType(Order).Assembly).GetName().Version.ToString()
                Assert.Equal(expectedVersion, root.GetAttribute("Version"))

                Dim ord As XmlElement = root("Order")
                Assert.Equal("5", ord.GetAttribute("ID"))
                Assert.Equal("OBJ-2024-001", ord.GetAttribute("Number"))
                Assert.Equal("novak", ord.GetAttribute("Login"))
                ' DateCreated uses the invariant general format, month first.
                Assert.Equal("01/15/2024 10:30:00", ord.GetAttribute("DateCreated"))
                Assert.Equal("Z-Point", ord.GetAttribute("TransportSubTypeName"))
                Assert.Equal("https://example.test/z", ord.GetAttribute("TransportSubTypeLink"))
                Assert.Equal("1234.5", ord.GetAttribute("Value"))
                Assert.Equal("1493.75", ord.GetAttribute("ValueWithVAT"))

                Dim items As XmlNodeList = ord("OrderItems").ChildNodes
                Assert.Equal(2, items.Count)
                Dim first As XmlElement = CType(items(0), XmlElement)
                Assert.Equal("2", first.GetAttribute("ID"))
                ' The product key is written trimmed; for quantity 3 the totals are 300 and 363,
                ' and the plain export writes no surcharge attribute.
                Assert.Equal("P2", first.GetAttribute("ProductKey"))
                Assert.Equal("300", first.GetAttribute("TotalPriceAfterDiscount"))
                Assert.Equal("363", first.GetAttribute("TotalPriceAfterDiscountWithVAT"))
                Assert.Equal("line 2", first.GetAttribute("Text"))
                Assert.Equal("", first.GetAttribute("Surcharge1"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ExtendedExportAddsSurchargesBeforeText()
        InInvariantCulture(
            Sub()
                Dim o As Order = NewOrder("0")
                Dim l As OrderItem = Line(1, 1)
                ' AddPriplatek adds surcharges in order, written as Surcharge1, Surcharge2 and so
                ' on, and only the extended export writes them, just before Text.
                l.AddPriplatek(12.5)
                l.AddPriplatek(3)
                o.Add(l)
                ' With transport type 3 the sub-type name is not written although it was set,
                ' whereas type 10 in the previous test wrote it.
                o.setTransportType(3)
                o.setTransportSubTypeName("ignored")

                Dim ord As XmlElement = o.SaveToXMLExtension().DocumentElement("Order")
                Assert.Equal("waitingorder", ord.GetAttribute("Number"))
                Assert.Equal("", ord.GetAttribute("TransportSubTypeName"))
                Dim item As XmlElement = ord("OrderItems")("Item")
                Dim names = item.Attributes.Cast(Of XmlAttribute)().Select(Function(a) a.Name).ToArray()
                Assert.Equal({"Surcharge1", "Surcharge2", "Text"}, names.Skip(names.Length - 3).ToArray())
                Assert.Equal("12.5", item.GetAttribute("Surcharge1"))
                Assert.Equal("3", item.GetAttribute("Surcharge2"))
            End Sub)
    End Sub

    <Fact>
    Public Sub OrderNumberItemsAndGroups()
        ' A "0" (even padded) becomes "waitingorder", a blank number gives the caller's default,
        ' OrderNumber shows "-" for an empty one, and any other number is returned untrimmed.
        Assert.Equal("waitingorder", NewOrder(" 0 ").Number)
        Assert.Equal("new", NewOrder("  ").Number("new"))
        Assert.Equal("-", NewOrder("").OrderNumber)
        Assert.Equal(" 123", NewOrder(" 123").Number)

        Dim o As Order = NewOrder("1")
        ' The repeated id 7 is dropped, so the first quantity of 1 is kept; Item is one-based, and
        ' "hkey_a" falls into the HKEY_A group while item 8 forms the no-group entry.
        For Each i In {Line(7, 1, "HKEY_A"), Line(8, 2), Line(7, 9, "HKEY_B"), Line(9, 1, "hkey_a")}
            o.Add(i)
        Next
        Assert.Equal(3, o.Count)
        Assert.Equal({7, 8, 9}, o.Items.Select(Function(i) i.ID).ToArray())
        Assert.Equal(8, o.Item(2).ID)
        Assert.Equal(1.0, o.ItemById(7).Mnozstvi)
        Assert.Null(o.ItemById(6))
        Assert.Equal(2, o.DescriptionGroupsCount)
        Assert.Equal("Search HKEY_A", o.DescriptionGroup(1, "Other").HistoryDesc)
        Assert.Equal("Other", o.DescriptionGroup("NOGROUP_KEY", "Other").HistoryDesc)
    End Sub

    <Fact>
    Public Sub ExportFailureGivesAnEmptyDocument()
        ' With no number, both exports fail and return an empty XmlDocument instead of throwing.
        Dim o As Order = NewOrder(Nothing)
        Assert.Null(o.SaveToXML().DocumentElement)
        Assert.Null(o.SaveToXMLExtension().DocumentElement)
    End Sub

    <Fact>
    Public Sub DeliveryNoteExportsItsLinesAsCsv()
        InInvariantCulture(
            Sub()
                Dim n As New DeliveryNote(1, "DL-1", Date.Today, "Courier", "Jan", 100, 121, "CZK", "CZK")
                ' The CSV column Code uses GroupKey, not ProductKey; the line with item type 999
                ' is not written, and the repeated ItemID 9 is dropped but the type-999 line still
                ' counts toward Count.
                n.Add(New DeliveryNoteItem With {.ItemID = 9, .GroupKey = "G9", .Mark = "Bosch", .Quantity = 2.5, .UnitPriceAfterDiscount = 0.125})
                n.Add(New DeliveryNoteItem With {.ItemID = 10, .GroupKey = "G10", .ProductKey = "P10", .Mark = "TRW", .Quantity = 1, .UnitPriceAfterDiscount = 12.346})
                n.Add(New DeliveryNoteItem With {.ItemID = 11, .ItemTypeID = 999, .GroupKey = "FREIGHT", .Quantity = 1})
                n.Add(New DeliveryNoteItem With {.ItemID = 9, .GroupKey = "dup"})

                Dim nl As String = Environment.NewLine
                ' G10 comes before G9 although it was added later, and prices are written with two
                ' decimals: 12.346 gives 12.35 and 0.125 gives 0.12.
                Assert.Equal("Code;Mark;Quantity;UnitPriceWithoutVAT" & nl & "G10;TRW;1;12.35" & nl & "G9;Bosch;2.5;0.12" & nl, n.SaveToCSV())
                Assert.Equal(3, CInt(n.Count))
                Assert.Equal("G10", n(10).GroupKey)
                Assert.Null(n(12))
                ' A note without lines writes only the header.
                Assert.Equal("Code;Mark;Quantity;UnitPriceWithoutVAT" & nl, New DeliveryNote().SaveToCSV())
            End Sub)
    End Sub

    <Fact>
    Public Sub OrderRequestSplitsItemsByState()
        ' OK items are counted as imported, and _NA and NotFound items as not imported.
        Dim r As New Req("Objednávka", "G1", "2024-01-15")
        Dim states = {Req.OrderRequestItem.ItemStates.OK, Req.OrderRequestItem.ItemStates._NA,
                      Req.OrderRequestItem.ItemStates.NotFound, Req.OrderRequestItem.ItemStates.OK}
        For i As Integer = 0 To states.Length - 1
            r.Items.Add(New Req.OrderRequestItem(i, "S" & i, "B", 1, "ORD", "", "", "C" & i, "") With {.ItemState = states(i)})
        Next
        Assert.Equal({0, 3}, r.ItemsImported.Select(Function(i) i.CustomerItemID).ToArray())
        Assert.Equal({1, 2}, r.ItemsNonImported.Select(Function(i) i.CustomerItemID).ToArray())
        ' ItemsImported returns a separate list, so clearing it leaves Items with all four
        ' entries.
        r.ItemsImported.Clear()
        Assert.Equal(4, r.Items.Count)
    End Sub

End Class
