Imports System.Xml
Imports InterfaceDefinition.B2C
Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETECPartners
Imports Xunit

''' <summary>
''' L15: the B2C order form, addresses, id/name pairs, menu items and review posts write
''' themselves as XML elements for the shop front end.
''' </summary>
Public Class L15_B2CXmlTests

    ''' <summary>
    ''' Builds B2C objects in memory, has each one write itself into a fresh XmlDocument through
    ''' ToXml or ToB2CXml, and checks the element names, their order and the text that comes back.
    ''' Names turns an element's children into their names in document order, so any reordering
    ''' fails an assertion. Comment and name texts are written as CDATA sections, and "]]&gt;" is
    ''' dropped from texts such as an email, an address name and a menu title. Login and a review
    ''' body are written as escaped text instead, and menu IDs and parents are inserted as raw
    ''' markup.
    ''' </summary>
    Private Shared Function Names(e As XmlElement) As String()
        Return e.ChildNodes.Cast(Of XmlNode)().Select(Function(n) n.Name).ToArray()
    End Function

    <Fact>
    Public Sub CustomerOrderFormWritesAddressesContactTransportsAndLogin()
        ' Email ends in "]]>" and Comment holds < and &, so one order covers the terminator being
        ' removed and markup characters surviving; PwdConfirm is set but has no element in the
        ' expected list.
        Dim info As New CustomerOrderInfo With {.IsCompany = True, .Email = "jan@firma.cz]]>", .Phone = "+420 777",
                                                .IC = "12345678", .Comment = "Volat <předem> & děkuji", .Login = "a<b", .Pwd = "p&1",
                                                .PwdConfirm = "p&1"}
        info.InvoiceAddress.Name = "Firma s.r.o."
        info.InvoiceAddress.City = "Brno"
        info.InvoiceAddress.Country.ID = 1
        info.InvoiceAddress.Country.Name = "Česko"
        info.Transport.ID = 3
        info.Transport.Name = "PPL"
        info.Transports.Add(New Doprava(3, "PPL <dom>", ""))
        info.Transports.Add(New Doprava(4, "Osobní odběr", ""))

        Dim doc As New XmlDocument
        Dim e As XmlElement = info.ToXml("CustomerOrder", doc)

        ' The order is fixed, and DIC, ICDPH and DeliveryAddress are written even though they are
        ' never set.
        Assert.Equal({"InvoiceAddress", "IsCompany", "DifferentDeliveryAddress", "DeliveryAddress", "Email", "Phone", "IC", "DIC",
                      "ICDPH", "Transport", "Transports", "Comment", "Login", "Pwd"}, Names(e))
        Assert.Equal("Firma s.r.o.", e("InvoiceAddress")("Name").InnerText)
        Assert.Equal("Česko", e("InvoiceAddress")("Country")("Name").InnerText)
        ' Booleans come out as 1 and 0: IsCompany was set, DifferentDeliveryAddress kept its
        ' default.
        Assert.Equal("1", e("IsCompany").InnerText)
        Assert.Equal("0", e("DifferentDeliveryAddress").InnerText)
        ' An untouched delivery address still writes its country, with the pair's default ID of
        ' -1.
        Assert.Equal("-1", e("DeliveryAddress")("Country")("ID").InnerText)
        Assert.Equal("jan@firma.cz", e("Email").InnerText)
        ' The first child is a CDATA section, so the comment is not escaped and InnerText returns
        ' < and & exactly as given.
        Assert.IsType(Of XmlCDataSection)(e("Comment").FirstChild)
        Assert.Equal("Volat <předem> & děkuji", e("Comment").InnerText)
        Assert.Equal("PPL", e("Transport")("Name").InnerText)
        Dim ts = e("Transports").ChildNodes
        Assert.Equal(2, ts.Count)
        Assert.Equal("3", ts(0)("ID").InnerText)
        Assert.Equal("PPL <dom>", ts(0)("Name").InnerText)
        Assert.Equal("Osobní odběr", ts(1)("Name").InnerText)
        ' Login, unlike Comment, is escaped text, so its markup holds &lt; rather than a CDATA
        ' section.
        Assert.Equal("a&lt;b", e("Login").InnerXml)
        Assert.Equal("p&1", e("Pwd").InnerText)
    End Sub

    <Fact>
    Public Sub PairAndAddressWriteTextAsCData()
        Dim doc As New XmlDocument
        Dim pair As New IDNamePair
        Dim p As XmlElement = pair.ToXml("Country", doc)
        Assert.Equal("<Country><ID>-1</ID><Name><![CDATA[]]></Name></Country>", p.OuterXml)

        Dim a As New Address With {.Name = "A]]>B", .Street = "Hlavní 1", .Zip = "602 00"}
        Dim x As XmlElement = a.ToXml("Addr", doc)
        ' City is written though never set, in the writer's own order rather than the
        ' initializer's.
        Assert.Equal({"Name", "City", "Street", "Zip", "Country"}, Names(x))
        Assert.Equal("AB", x("Name").InnerText)
        Assert.Equal("602 00", x("Zip").InnerText)

        ' With Country cleared, the writer fails instead of skipping the element, so every address
        ' written needs a country object.
        a.Country = Nothing
        Assert.Throws(Of NullReferenceException)(Function() a.ToXml("Addr", doc))
    End Sub

    <Fact>
    Public Sub MenuItemsPreferTheSeoPath()
        Dim doc As New XmlDocument
        ' Arguments as used here: title first, SEO path third, plain url fourth, ID sixth and
        ' parent seventh.
        Dim l As New MenuItemsList From {
            New MenuItem("Brzdy", "Vše pro brzdy", "brzdy", "/catalog?id=5", "b.png", "5", "1"),
            New MenuItem("Filtry", "", "/filtry", "/catalog?id=6"),
            New MenuItem("Oleje ]]> a maziva", "", "", "/catalog?id=7&x=1")}
        ' This list's ToXml takes the document first and the element name second, the reverse of
        ' the order and address writers.
        Dim m As XmlElement = l.ToXml(doc, "Menu")

        Assert.Equal("Menu", m.Name)
        Assert.Equal(3, m.ChildNodes.Count)
        Dim first As XmlElement = CType(m.ChildNodes(0), XmlElement)
        Assert.Equal({"ID", "Title", "Tooltip", "Url", "Image", "Parent"}, Names(first))
        Assert.Equal("5", first("ID").InnerText)
        ' The SEO path "brzdy" gains a leading slash and "/filtry" keeps its single one; only the
        ' third item, with no SEO path, falls back to the plain url, whose & comes back intact.
        Assert.Equal("/brzdy", first("Url").InnerText)
        Assert.Equal("1", first("Parent").InnerText)
        Assert.Equal("/filtry", m.ChildNodes(1)("Url").InnerText)
        Assert.Equal("/catalog?id=7&x=1", m.ChildNodes(2)("Url").InnerText)
        ' Removing "]]>" keeps the spaces on both sides of it, hence two spaces.
        Assert.Equal("Oleje  a maziva", m.ChildNodes(2)("Title").InnerText)

        ' ID and parent go in as markup: a bare "<" is not well formed.
        Dim bad As New MenuItem("T", "", "", "", "", "a<b", "")
        Assert.Throws(Of XmlException)(Function() bad.ToXml(doc))
    End Sub

    <Fact>
    Public Sub ReviewPostsShowCompanyOrNameAndTheDate()
        Dim posts As New List(Of ReviewPost) From {
            New ReviewPost("Jan", "Autoservis Novák", "Super", "Rychlé <dodání>", New DateTime(2024, 3, 5, 14, 7, 0)),
            New ReviewPost("Eva", "", "Dobré", "OK", New DateTime(2023, 12, 24, 9, 30, 0))}
        Dim doc As New XmlDocument
        ' ToB2CXml is called on an empty ReviewPost and writes the list passed in, one Post child
        ' per entry.
        Dim r As XmlElement = New ReviewPost().ToB2CXml(doc, "Reviews", posts)

        Assert.Equal(2, r.ChildNodes.Count)
        Dim p1 As XmlElement = r("Post")
        Assert.Equal({"Name", "Subject", "Body", "Created"}, Names(p1))
        ' Jan's post has a company name, which is shown instead of the person; Eva's has none, so
        ' her own name is used.
        Assert.Equal("Autoservis Novák", p1("Name").InnerText)
        Assert.Equal("Rychlé &lt;dodání&gt;", p1("Body").InnerXml)
        Assert.Equal("5.3.2024 07:14", p1("Created").InnerText)
        Assert.Equal("Eva", r.ChildNodes(1)("Name").InnerText)
        Assert.Equal("24.12.2023 30:09", r.ChildNodes(1)("Created").InnerText)
    End Sub

End Class
