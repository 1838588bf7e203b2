' Holds the contact, address and account data of a basket order and turns it into XML elements.
' CustomerOrderInfo owns two Address objects and several IDNamePair values. Its ToXml asks each of
' them for its own element, so one call builds the whole nested tree under a root name the caller
' chooses. Every ToXml creates its nodes through the XmlDocument it is given and returns the root
' without attaching it, so the caller must pass the document the element will be inserted into and
' append the element there. Constructors fill strings with empty text and nested objects with new
' instances, so ToXml can run on a freshly created object.
Imports system.xml

Namespace B2C
''' <summary>
''' A numeric ID with a display name. A new pair has ID -1 and an empty Name, and ToXml writes that
''' state as it is: &lt;ID&gt;-1&lt;/ID&gt; and an empty CDATA Name.
''' </summary>
<Serializable()> Public Class IDNamePair

    Private _ID As Integer
    Public Property ID As Integer
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    Private _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Sub New()
        ID = -1
        Name = String.Empty
    End Sub

    ''' <summary>
    ''' With elementName "Country", ID 5 and Name "Slovakia", this returns
    ''' &lt;Country&gt;&lt;ID&gt;5&lt;/ID&gt;&lt;Name&gt;&lt;![CDATA[Slovakia]]&gt;&lt;/Name&gt;&lt;/Country&gt;.
    ''' ID is written as plain content, while Name is wrapped in CDATA so that markup characters in
    ''' it stay literal.
    ''' </summary>
    Public Overloads Function ToXml(ByVal elementName As String, ByVal doc As XmlDocument) As XmlElement

        Dim root As XmlElement = doc.CreateElement(elementName)

        Dim idElement As XmlElement = doc.CreateElement("ID")
        idElement.InnerXml = ID

        Dim nameElement As XmlElement = doc.CreateElement("Name")
        ' The text passes through InterfaceFunctions.RemoveCDataEnd before it is wrapped. A
        ' literal ]]> left in the text would close the CDATA section early, and the InnerXml
        ' assignment would then parse the rest as markup.
        nameElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Name) + "]]>"

        root.AppendChild(idElement)
        root.AppendChild(nameElement)

        Return root
    End Function

End Class

''' <summary>
''' A postal address. ToXml appends Name, City, Street, Zip and then Country in that fixed order,
''' and that is the element order consumers of the XML receive.
''' </summary>
<Serializable()> Public Class Address

    Private _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Private _City As String
    Public Property City As String
        Get
            Return _City
        End Get
        Set(value As String)
            _City = value
        End Set
    End Property

    Private _Street As String
    Public Property Street As String
        Get
            Return _Street
        End Get
        Set(value As String)
            _Street = value
        End Set
    End Property

    Private _Zip As String
    Public Property Zip As String
        Get
            Return _Zip
        End Get
        Set(value As String)
            _Zip = value
        End Set
    End Property

    Private _Country As IDNamePair
    Public Property Country As IDNamePair
        Get
            Return _Country
        End Get
        Set(value As IDNamePair)
            _Country = value
        End Set
    End Property

    Public Sub New()
        Name = String.Empty
        City = String.Empty
        Street = String.Empty
        Zip = String.Empty
        ' Country starts as a new pair because ToXml uses it without a null check.
        Country = New IDNamePair
    End Sub

    Public Overloads Function ToXml(ByVal elementName As String, ByVal doc As XmlDocument) As XmlElement

        Dim root As XmlElement = doc.CreateElement(elementName)

        Dim nameElement As XmlElement = doc.CreateElement("Name")
        nameElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Name) + "]]>"
        root.AppendChild(nameElement)


        Dim cityElement As XmlElement = doc.CreateElement("City")
        cityElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.City) + "]]>"
        root.AppendChild(cityElement)

        Dim streetElement As XmlElement = doc.CreateElement("Street")
        streetElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Street) + "]]>"
        root.AppendChild(streetElement)

        Dim zipElement As XmlElement = doc.CreateElement("Zip")
        zipElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Zip) + "]]>"
        root.AppendChild(zipElement)

        ' Country.ToXml is called directly, so setting Country to Nothing makes this line throw
        ' NullReferenceException.
        root.AppendChild(Country.ToXml("Country", doc))

        Return root
    End Function

End Class

''' <summary>
''' Marked Serializable, so binary serialization carries every field except the two marked
''' NonSerialized. Those two come back holding their type defaults.
''' </summary>
<Serializable()> Public Class CustomerOrderInfo
    ''' <summary>
    ''' This field is excluded from serialization. Deserialization runs no field initializers, so
    ''' after a binary round trip the value is Nothing, not the empty string. It is reached only
    ''' through getCaptchaCode and setCaptchaCode.
    ''' </summary>
    <NonSerialized()>
    Dim CaptchaCode As String = String.Empty

#Region "BasketСontact"

    Private _InvoiceAddress As Address
    Public Property InvoiceAddress As Address
        Get
            Return _InvoiceAddress
        End Get
        Set(value As Address)
            _InvoiceAddress = value
        End Set
    End Property


    Private _IsCompany As Boolean = False
    Public Property IsCompany As Boolean
        Get
            Return _IsCompany
        End Get
        Set(value As Boolean)
            _IsCompany = value
        End Set
    End Property

    ''' <summary>
    ''' This is only a flag. ToXml writes DeliveryAddress whatever its value, so a reader of the XML
    ''' must check DifferentDeliveryAddress to know which address applies.
    ''' </summary>
    Private _DifferentDeliveryAddress As Boolean = False
    Public Property DifferentDeliveryAddress As Boolean
        Get
            Return _DifferentDeliveryAddress
        End Get
        Set(value As Boolean)
            _DifferentDeliveryAddress = value
        End Set
    End Property

    Private _DeliveryAddress As Address
    Public Property DeliveryAddress As Address
        Get
            Return _DeliveryAddress
        End Get
        Set(value As Address)
            _DeliveryAddress = value
        End Set
    End Property

    Private _Email As String
    Public Property Email As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property

    Private _Phone As String
    Public Property Phone As String
        Get
            Return _Phone
        End Get
        Set(value As String)
            _Phone = value
        End Set
    End Property

    Private _IC As String
    Public Property IC As String
        Get
            Return _IC
        End Get
        Set(value As String)
            _IC = value
        End Set
    End Property

    Private _DIC As String
    Public Property DIC As String
        Get
            Return _DIC
        End Get
        Set(value As String)
            _DIC = value
        End Set
    End Property

    Private _ICDPH As String
    Public Property ICDPH As String
        Get
            Return _ICDPH
        End Get
        Set(value As String)
            _ICDPH = value
        End Set
    End Property

    Private _Transport As IDNamePair
    Public Property Transport As IDNamePair
        Get
            Return _Transport
        End Get
        Set(value As IDNamePair)
            _Transport = value
        End Set
    End Property

    ''' <summary>
    ''' ToXml reads this collection by index from 1 through Count and uses each item's ID and Nazev.
    ''' Any replacement must support that indexing.
    ''' </summary>
    Private _Transports As InterfaceDefinition.RALMETECPartners.Dopravy
    Public Property Transports As InterfaceDefinition.RALMETECPartners.Dopravy
        Get
            Return _Transports
        End Get
        Set(value As InterfaceDefinition.RALMETECPartners.Dopravy)
            _Transports = value
        End Set
    End Property

    Private _Comment As String
    Public Property Comment As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property

    ''' <summary>
    ''' OrderKind defaults to Bezna and Payment to Faktura. Neither one is written by ToXml.
    ''' </summary>
    Private _OrderKind As Enums.DruhObjednavky = Enums.DruhObjednavky.Bezna
    Public Property OrderKind As Enums.DruhObjednavky
        Get
            Return _OrderKind
        End Get
        Set(value As Enums.DruhObjednavky)
            _OrderKind = value
        End Set
    End Property

    Private _Payment As Enums.ObjednavkaPlatba = Enums.ObjednavkaPlatba.Faktura
    Public Property Payment As Enums.ObjednavkaPlatba
        Get
            Return _Payment
        End Get
        Set(value As Enums.ObjednavkaPlatba)
            _Payment = value
        End Set
    End Property

    Private _Login As String = String.Empty
    Public Property Login As String
        Get
            Return _Login
        End Get
        Set(value As String)
            _Login = value
        End Set
    End Property


    Private _Pwd As String = String.Empty
    Public Property Pwd As String
        Get
            Return _Pwd
        End Get
        Set(value As String)
            _Pwd = value
        End Set
    End Property

    Private _PwdConfirm As String = String.Empty
    Public Property PwdConfirm As String
        Get
            Return _PwdConfirm
        End Get
        Set(value As String)
            _PwdConfirm = value
        End Set
    End Property
    ''' <summary>
    ''' Excluded from serialization and from ToXml. It is 0 until SetStredisko is called, and again
    ''' 0 after a binary round trip.
    ''' </summary>
    <NonSerialized()>
    Private _stredisko As Integer
    Private _PaymentType As InterfaceDefinition.RALMETECPartners.PartnerPaymentType = RALMETECPartners.PartnerPaymentType._NA
    Public Property PaymentType As InterfaceDefinition.RALMETECPartners.PartnerPaymentType
        Get
            Return _PaymentType
        End Get
        Set(value As InterfaceDefinition.RALMETECPartners.PartnerPaymentType)
            _PaymentType = value
        End Set
    End Property
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Creates InvoiceAddress, DeliveryAddress, Transport and Transports, which ToXml dereferences
    ''' without null checks. Login, Pwd and PwdConfirm already get empty strings from their field
    ''' initializers.
    ''' </summary>
    Public Sub New()
        Me.InvoiceAddress = New Address()
        Me.IsCompany = False
        Me.DifferentDeliveryAddress = False
        Me.DeliveryAddress = New Address()
        Me.Email = String.Empty
        Me.Phone = String.Empty
        Me.IC = String.Empty
        Me.DIC = String.Empty
        Me.ICDPH = String.Empty
        Me.Transport = New IDNamePair
        Me.Transports = New RALMETECPartners.Dopravy
        Me.Comment = String.Empty
    End Sub
#End Region

    ''' <summary>
    ''' Appends InvoiceAddress, IsCompany, DifferentDeliveryAddress, DeliveryAddress, Email, Phone,
    ''' IC, DIC, ICDPH, Transport, Transports, Comment, Login and Pwd, in that order. OrderKind,
    ''' Payment, PaymentType, PwdConfirm, the stredisko value and the captcha code get no element.
    ''' </summary>
    Public Overloads Function ToXml(ByVal elementName As String, ByVal doc As XmlDocument) As XmlElement

        Dim root As XmlElement = doc.CreateElement(elementName)
        root.AppendChild(Me.InvoiceAddress.ToXml("InvoiceAddress", doc))

        Dim isCompanyElement As XmlElement = doc.CreateElement("IsCompany")
        ' Booleans are written as "1" or "0" rather than True or False. For example, a company
        ' order gives <IsCompany>1</IsCompany>.
        isCompanyElement.InnerXml = IIf(Me.IsCompany = True, "1", "0")
        root.AppendChild(isCompanyElement)

        Dim differentDeliveryAddressElement As XmlElement = doc.CreateElement("DifferentDeliveryAddress")
        differentDeliveryAddressElement.InnerXml = IIf(Me.DifferentDeliveryAddress = True, "1", "0")
        root.AppendChild(differentDeliveryAddressElement)

        root.AppendChild(Me.DeliveryAddress.ToXml("DeliveryAddress", doc))

        Dim emailElement As XmlElement = doc.CreateElement("Email")
        emailElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Email) + "]]>"
        root.AppendChild(emailElement)

        Dim phoneElement As XmlElement = doc.CreateElement("Phone")
        phoneElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Phone) + "]]>"
        root.AppendChild(phoneElement)

        Dim icElement As XmlElement = doc.CreateElement("IC")
        icElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.IC) + "]]>"
        root.AppendChild(icElement)

        Dim dicElement As XmlElement = doc.CreateElement("DIC")
        dicElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.DIC) + "]]>"
        root.AppendChild(dicElement)

        Dim icdphElement As XmlElement = doc.CreateElement("ICDPH")
        icdphElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.ICDPH) + "]]>"
        root.AppendChild(icdphElement)

        ' The selected transport is written through IDNamePair.ToXml. The list of choices that
        ' follows is built by hand, with a Name that is escaped rather than wrapped in CDATA.
        root.AppendChild(Me.Transport.ToXml("Transport", doc))

        Dim transportsElement = doc.CreateElement("Transports")

        ' The loop runs from 1 through Count inclusive. With an empty collection the body never
        ' runs, but an empty Transports element is still appended, so the element is present in
        ' every output.
        For index As Integer = 1 To Me.Transports.Count
            Dim transportElement = doc.CreateElement("Transport")

            Dim _id = doc.CreateElement("ID")
            _id.InnerXml = Me.Transports(index).ID
            transportElement.AppendChild(_id)

            Dim _name = doc.CreateElement("Name")
            ' InnerText escapes characters such as & and <, so Nazev needs no CDATA wrapper or
            ' RemoveCDataEnd call here.
            _name.InnerText = Me.Transports(index).Nazev
            transportElement.AppendChild(_name)

            transportsElement.AppendChild(transportElement)
        Next

        root.AppendChild(transportsElement)

        Dim commentElement As XmlElement = doc.CreateElement("Comment")
        commentElement.InnerXml = "<![CDATA[" + InterfaceFunctions.RemoveCDataEnd(Me.Comment) + "]]>"
        root.AppendChild(commentElement)

        Dim loginElement As XmlElement = doc.CreateElement("Login")
        ' Login and Pwd are also set through InnerText, so their text is escaped and never parsed
        ' as markup.
        loginElement.InnerText = Me.Login
        root.AppendChild(loginElement)

        Dim pwdElement As XmlElement = doc.CreateElement("Pwd")
        pwdElement.InnerText = Me.Pwd
        root.AppendChild(pwdElement)

        Return root
    End Function


    Public Function GetStredisko() As Integer
        Return _stredisko
    End Function

    Public Sub SetStredisko(value As Integer)
        _stredisko = value
    End Sub

    ''' <summary>
    ''' The captcha code is kept only in memory. It is outside serialization and ToXml.
    ''' </summary>
    Public Function getCaptchaCode() As String
        Return CaptchaCode
    End Function

    Public Sub setCaptchaCode(code As String)
        CaptchaCode = code
    End Sub

End Class


End Namespace
