Imports InterfaceDefinition
Imports InterfaceDefinition.ClassesVirtualPrintServer
Imports InterfaceDefinition.RALMETEC

' A caller of the InterfaceDefinition library: printer mappings saved to a file and loaded back,
' an item priced with VAT in a foreign currency, and a catalog page written as B2C XML.
Module Program

    Sub Main()
        ' 1. Printer mappings: save to mappings.cfg and load again (no database: the connection is Nothing).
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "mappings.cfg")
        Dim mappings As New PrinterMappings(Date.Now)
        mappings.Add(New PrinterMapping(12, "Faktura A4", "PDF", False, False, "", 0, 0, "", False, False, "",
                                        Enums.PrintCopyTypes.PrintCopyViaPrinterDriver, Enums.DuplexType.DoublesidedVertical))
        UI.SavePrinterMappings(Date.Now, file, mappings, Environment.MachineName, Nothing)
        Dim loaded As PrinterMappings = UI.LoadPrinterMappings(file)
        Console.WriteLine("Report 12 prints on: " & loaded.ItembyIDReport(12).LocalPrinter)

        ' 2. A price of 750 CZK without VAT, shown in EUR at 25 CZK/EUR with 21 % VAT.
        Dim price As New CatalogItemPrice(345) With {.CenaProdejni = 750, .DPHSazba = 21, .ExRate = 25}
        Console.WriteLine("Price: " & price.CenaProdejniCizi & " EUR, with VAT " & price.CenaProdejniCizi_SDPH & " EUR")

        ' 3. A catalog result written as B2C XML, with the product's SEO address.
        Dim item As New CatalogItem(345, "BD-12", "Brzdové destičky 12V", "", "Bosch", "", "", False, 1, 21, 0,
                                    CatalogItem.ItemStateInfoOptions._NA, CatalogItem.ItemReturnInfoOptions._Default, 1)
        Dim webItem As New WebCatalogItem(item, WebCatalogItem.WebCatalogItemSourceType.System)
        webItem.CatalogItemDetail.Cena = price
        Dim result As New WebCatalogResult(20)
        result.Add(webItem)
        Dim doc As New Xml.XmlDocument()
        doc.AppendChild(result.ToB2CXml(doc, "Products", "EUR", New List(Of Integer), 1, "System"))
        Console.WriteLine(doc.OuterXml)
    End Sub

End Module
