' Holds one order: header values set by the constructors, transport and branch values set
' afterwards through get/set pairs, and a keyed collection of OrderItem lines. Add stores each
' line under the key "KEY_" plus its ID. In the same step it registers the line's history
' descriptor once per HistoryKey, and the DescriptionGroup properties read those descriptors back.
' SaveToXML and SaveToXMLExtension walk the header values and then the lines in insertion order to
' build an XML document, and the extension variant also writes each line's surcharges. Both
' collections are Visual Basic Collection objects, so every positional index in this class starts
' at 1.
Imports System.Collections.Generic
Imports System.Linq

Namespace RALMETECInformation
  ''' <summary>
  ''' Marked serializable so instances can be binary-serialized. _login is excluded here, and
  ''' OrderItem excludes its stock slots and surcharges, so a round-tripped order loses those
  ''' values.
  ''' </summary>
  <Serializable()> Public Class Order

    ''' <summary>
    ''' Order lines keyed "KEY_" &amp; OrderItem.ID. Insertion order is the order used by Items,
    ''' Item(i) and both XML exports.
    ''' </summary>
    Private iList As New Collection()
    ''' <summary>
    ''' One SearchHistoryItemDescriptor per distinct HistoryKey among the added lines, keyed by that
    ''' HistoryKey and kept in order of first appearance. Only Add writes to it, and nothing in this
    ''' class removes entries.
    ''' </summary>
    Private iListHistoryGroups As New Collection()

#Region "Pomocné interní hodnoty"

    ''' <summary>
    ''' -1 is the value the parameterless constructor leaves, and the exports write it as "-1".
    ''' </summary>
    Private iID As Integer = -1
    Private iNumber As String = ""
    Private iNumberRepl As String = ""
    Private iDocumentType As String = ""
    ''' <summary>
    ''' Nothing for a Date is Date.MinValue. The parameterless constructor leaves it in place, and
    ''' the exports then write it through CStr.
    ''' </summary>
    Private iDateCreated As Date = Nothing
    Private iRecipientName As String = ""
    Private iTransportType As String = ""
    Private iValue As Double = 0
    Private iValueIncTax As Double = 0
    Private iCurrencyDefault As String = ""
    Private iOriginalUrl As String = ""
    Private _druhObjednavky As Enums.DruhObjednavky = Enums.DruhObjednavky.Bezna
    ''' <summary>
    ''' Numeric transport type, kept separate from the iTransportType text. Only the value 10 makes
    ''' the exports fill TransportSubTypeName and TransportSubTypeLink.
    ''' </summary>
    Private _TransportTypeID As Int32 = 0
    Private _TransportSubTypeID As Int32 = 0
    Private _TransportSubTypeLink As String = ""
    Private _TransportSubTypeName As String = ""
    Private iAfterDue As Boolean = False
    Private iPobockaID As String = ""
    Private iPobockaName As String = ""
    ''' <summary>
    ''' Excluded from serialization. After binary deserialization the initializer does not run, so
    ''' the field is Nothing and GetLogin returns Nothing. Trim in the exports turns that into an
    ''' empty Login attribute.
    ''' </summary>
    <NonSerialized> Private _login As String = String.Empty
    ''' <summary>
    ''' Auto-property whose backing field _Note the constructors assign directly.
    ''' </summary>
    Public Property Note As String = String.Empty

#End Region
#Region "Konstruktory"

    '#########################################################
    '##############  Konstruktory
    '#########################################################

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Sets the core header values, while DocumentType stays empty and AfterDue stays False. No
    ''' constructor sets the transport IDs, branch, login or OriginalUrl, so those need their
    ''' setters afterwards.
    ''' </summary>
    Public Sub New(ByVal ID As Integer,
                   ByVal Number As String,
                   ByVal DateCreated As DateTime,
                   ByVal RecipientName As String,
                   ByVal TransportType As String,
                   ByVal Value As Double,
                   ByVal ValueIncTax As Double,
                   ByVal CurrencyDefault As String,
                   druhObjednavky As Enums.DruhObjednavky,
                   note As String,
                   Optional NumberRepl As String = "")


      iID = ID
      iNumber = Number
      iNumberRepl = NumberRepl
      iDateCreated = DateCreated
      iRecipientName = RecipientName
      iTransportType = TransportType
      iValue = Value
      iValueIncTax = ValueIncTax
      iCurrencyDefault = CurrencyDefault
      _druhObjednavky = druhObjednavky
      _Note = note
    End Sub
    ''' <summary>
    ''' Same as the shorter overload plus the document type and the after-due flag. NumberRepl stays
    ''' the trailing optional argument in both overloads.
    ''' </summary>
    Public Sub New(ByVal ID As Integer,
                   ByVal Number As String,
                   ByVal DateCreated As DateTime,
                   ByVal RecipientName As String,
                   ByVal TransportType As String,
                   ByVal Value As Double,
                   ByVal ValueIncTax As Double,
                   ByVal CurrencyDefault As String,
                   druhObjednavky As Enums.DruhObjednavky,
                   note As String,
                   ByVal documenttype As String,
                   ByVal afterDue As Boolean,
                   Optional NumberRepl As String = "")


      iID = ID
      iNumber = Number
      iNumberRepl = NumberRepl
      iDocumentType = documenttype
      iDateCreated = DateCreated
      iRecipientName = RecipientName
      iTransportType = TransportType
      iValue = Value
      iValueIncTax = ValueIncTax
      iCurrencyDefault = CurrencyDefault
      _druhObjednavky = druhObjednavky
      _Note = note
      iAfterDue = afterDue
    End Sub
#End Region

    ReadOnly Property ID() As Integer
      Get
        Return iID
      End Get
    End Property

    ReadOnly Property DocumentType() As String
      Get
        Return iDocumentType
      End Get
    End Property

    ReadOnly Property AfterDue() As Boolean
      Get
        Return iAfterDue
      End Get
    End Property
    ''' <summary>
    ''' Returns AlternateText when the stored number, after trimming, is empty or exactly "0";
    ''' otherwise it returns the untrimmed stored value. For example "  0 " gives "waitingorder" by
    ''' default, while " 123 " comes back with its spaces, which the exports then remove with Trim.
    ''' </summary>
    ReadOnly Property Number(Optional ByVal AlternateText As String = "waitingorder") As String
      Get
        Return IIf(iNumber.Trim.Length = 0 Or iNumber.Trim.Equals("0"), AlternateText, iNumber)
      End Get
    End Property

    'Číslo objednávky pro UI
    ReadOnly Property OrderNumber() As String
      Get
        ' Same test as Number but with "-" as the fallback, so an order without a number shows a
        ' dash.
        Return IIf(iNumber.Trim.Length = 0 Or iNumber.Trim.Equals("0"), "-", iNumber)
      End Get
    End Property

    ReadOnly Property OrderNumberRepl() As String
      Get
        Return iNumberRepl
      End Get
    End Property
    ReadOnly Property DruhObjednavky() As Enums.DruhObjednavky
      Get
        Return _druhObjednavky
      End Get
    End Property
    ReadOnly Property DateCreated() As DateTime
      Get
        Return iDateCreated
      End Get
    End Property
    ReadOnly Property RecipientName() As String
      Get
        Return iRecipientName
      End Get
    End Property
    ReadOnly Property TransportType() As String
      Get
        Return iTransportType
      End Get
    End Property
    ReadOnly Property Value() As Double
      Get
        Return iValue
      End Get
    End Property
    ReadOnly Property ValueIncTax() As Double
      Get
        Return iValueIncTax
      End Get
    End Property
    ReadOnly Property CurrencyDefault() As String
      Get
        Return iCurrencyDefault
      End Get
    End Property
    ''' <summary>
    ''' The only header value with a public setter; neither export writes it.
    ''' </summary>
    Property OriginalUrl() As String
      Get
        Return iOriginalUrl
      End Get
      Set(ByVal value As String)
        iOriginalUrl = value
      End Set
    End Property
#Region "ReadOnly Property Count()"

    ''' <summary>
    ''' Number of stored lines, so valid positions for Item run from 1 to this value.
    ''' </summary>
    ReadOnly Property Count() As Integer
      Get
        Return iList.Count
      End Get
    End Property
#End Region
    ''' <summary>
    ''' Builds a fresh 0-based List on every call by copying the 1-based collection. Adding to or
    ''' removing from the returned list leaves the order unchanged, but the OrderItem objects in it
    ''' are the same instances.
    ''' </summary>
    ReadOnly Property Items() As List(Of OrderItem)
      Get
        Dim lst As New List(Of OrderItem)()
        Dim i As Integer

        For i = 1 To iList.Count
          lst.Add(CType(iList(i), OrderItem))
        Next i

        Return lst
      End Get
    End Property
    ''' <summary>
    ''' Index is 1-based like the underlying Collection, so Item(1) is the first line added. Passing
    ''' 0 or a value above Count throws.
    ''' </summary>
    ReadOnly Property Item(ByVal Index As Integer) As OrderItem
      Get
        Return CType(iList(Index), OrderItem)
      End Get
    End Property

#Region "ReadOnly Property ItemById()"

    '#########################################################
    '##########  ReadOnly Property ItemById()
    '#########################################################
    ReadOnly Property ItemById(ByVal ID As Integer) As OrderItem
      Get
        ' Looks up the same "KEY_" & ID key that Add uses, and returns Nothing instead of throwing
        ' when the key is absent.
        If iList.Contains("KEY_" & ID) Then
          Return CType(iList("KEY_" & ID), OrderItem)
        Else
          Return Nothing
        End If
      End Get
    End Property
#End Region
#Region "Public Sub Add()"

    '#########################################################
    '##########  Public Sub Add()
    '#########################################################
    Public Sub Add(ByVal Item As OrderItem)
      ' A line whose ID is already present is ignored entirely, including its history descriptor,
      ' even if that descriptor's key is new. For example, adding lines with IDs 5, 7 and 5 stores
      ' two lines, and the second ID-5 line's HistoryKey is never registered.
      If iList.Contains("KEY_" & Item.ID) = False Then
        iList.Add(Item, "KEY_" & Item.ID)

        ' Only the first descriptor seen for a HistoryKey is kept, and later lines sharing that
        ' key fall into the same group. A line whose HistoryInfo is Nothing makes this line throw
        ' after the item itself has already been stored.
        If iListHistoryGroups.Contains(Item.HistoryInfo.HistoryKey) = False Then
          iListHistoryGroups.Add(Item.HistoryInfo, Item.HistoryInfo.HistoryKey)
        End If

      End If
    End Sub
#End Region

    ''' <summary>
    ''' Number of distinct history groups, so positions for the Index overload of DescriptionGroup
    ''' run from 1 to this value.
    ''' </summary>
    ReadOnly Property DescriptionGroupsCount() As Integer
      Get
        Return iListHistoryGroups.Count
      End Get
    End Property

    ''' <summary>
    ''' Index is 1-based. When the stored descriptor reports IsNoGroup, NoGroupText is written into
    ''' its HistoryDesc before it is returned. The write goes to the descriptor held in the group
    ''' collection, so the text from the latest call remains on it.
    ''' </summary>
    ReadOnly Property DescriptionGroup(ByVal Index As Integer, ByVal NoGroupText As String) As RALMETEC.SearchHistoryItemDescriptor
      Get
        If CType(iListHistoryGroups(Index), RALMETEC.SearchHistoryItemDescriptor).IsNoGroup Then
          CType(iListHistoryGroups(Index), RALMETEC.SearchHistoryItemDescriptor).HistoryDesc = NoGroupText
        End If
        Return CType(iListHistoryGroups(Index), RALMETEC.SearchHistoryItemDescriptor)
      End Get
    End Property

    ''' <summary>
    ''' Keyed variant of the lookup above. Unlike ItemById, an unknown HistoryKey throws rather than
    ''' returning Nothing.
    ''' </summary>
    ReadOnly Property DescriptionGroup(ByVal HistoryKey As String, ByVal NoGroupText As String) As RALMETEC.SearchHistoryItemDescriptor
      Get
        If CType(iListHistoryGroups(HistoryKey), RALMETEC.SearchHistoryItemDescriptor).IsNoGroup Then
          CType(iListHistoryGroups(HistoryKey), RALMETEC.SearchHistoryItemDescriptor).HistoryDesc = NoGroupText
        End If
        Return CType(iListHistoryGroups(HistoryKey), RALMETEC.SearchHistoryItemDescriptor)
      End Get
    End Property


    ''' <summary>
    ''' The login is kept outside the property set and outside serialization, and both exports read
    ''' it through this method.
    ''' </summary>
    Public Function GetLogin() As String
      Return _login
    End Function

    Public Sub SetLogin(value As String)
      _login = value
    End Sub


#Region "Public Function SaveToXML() As XmlDocument"

    '#########################################################
    '##########  Public Function SaveToXML() As XmlDocument
    '#########################################################
    Public Function SaveToXML() As System.Xml.XmlDocument
      ' Builds a document with an XML 1.0 declaration and an ixleza.xmlservice root. The root
      ' holds one Order element with header attributes, and that element holds an OrderItems
      ' element with one Item per line. Any exception while building yields a new empty
      ' XmlDocument with no declaration or root, so callers can spot a failure by DocumentElement
      ' being Nothing.
      Try
        Dim Doc As New System.Xml.XmlDocument
        Dim XmlDecl As System.Xml.XmlDeclaration
        Dim Attr As System.Xml.XmlAttribute
        Dim RootElement As System.Xml.XmlElement
        Dim ItemsElement As System.Xml.XmlNode
        Dim OrderElement As System.Xml.XmlElement
        Dim OrderItemElement As System.Xml.XmlNode
        Dim I As Integer

        'Hlavička
        XmlDecl = Doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
        Doc.AppendChild(XmlDecl)

        'Kořen
        RootElement = Doc.CreateElement("ixleza.xmlservice")
        Doc.AppendChild(RootElement)
        Attr = Doc.CreateAttribute("Version")
        ' The version comes from the running application's assembly, not from the order.
        Attr.Value = My.Application.Info.Version.ToString
        RootElement.Attributes.Append(Attr)

        'Order
        OrderElement = Doc.CreateElement("Order")
        RootElement.AppendChild(OrderElement)

        Attr = Doc.CreateAttribute("ID")
        Attr.Value = Trim(CStr(ID))
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Number")
        ' Writes the fallback text "waitingorder" when the order has no real number.
        Attr.Value = Trim(Number("waitingorder"))
        OrderElement.Attributes.Append(Attr)

        'Login
        Attr = Doc.CreateAttribute("Login")
        Attr.Value = Trim(GetLogin())
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("DateCreated")
        ' CStr formats dates here and doubles below with the current culture. The same Value can
        ' therefore come out as "1234.5" or "1234,5" depending on machine settings.
        Attr.Value = Trim(CStr(DateCreated))
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Name")
        Attr.Value = Trim(RecipientName)
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("TransportType")
        Attr.Value = Trim(TransportType)
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("TransportSubTypeName")
        ' The subtype name and link get values only when the numeric transport type is 10. For any
        ' other type both attributes are still written but left empty, so every Order element has
        ' the same set of attributes.
        If getTransportType() = 10 Then
          Attr.Value = Trim(getTransportSubTypeName())
        Else
          Attr.Value = ""
        End If
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("TransportSubTypeLink")
        If getTransportType() = 10 Then
          Attr.Value = Trim(getTransportSubTypeLink())
        Else
          Attr.Value = ""
        End If
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Value")
        Attr.Value = Trim(CStr(Value))
        OrderElement.Attributes.Append(Attr)

        'VAT
        Attr = Doc.CreateAttribute("ValueWithVAT")
        Attr.Value = Trim(CStr(ValueIncTax))
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Currency")
        Attr.Value = Trim(CurrencyDefault)
        OrderElement.Attributes.Append(Attr)

        'Položky
        ItemsElement = Doc.CreateElement("OrderItems")
        OrderElement.AppendChild(ItemsElement)

        'Procházení položek
        For I = 1 To Count
          With Item(I)

            OrderItemElement = Doc.CreateElement("Item")
            ItemsElement.AppendChild(OrderItemElement)

            Attr = Doc.CreateAttribute("ID")
            Attr.Value = Trim(CStr(.ID))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("ProductID")
            Attr.Value = Trim(CStr(.IDProdukt))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("GroupID")
            Attr.Value = Trim(CStr(.IDSkupina))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("ProductKey")
            Attr.Value = Trim(.KodProduktu)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("GroupKey")
            Attr.Value = Trim(.KodSkupiny)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("Mark")
            Attr.Value = Trim(.Znacka)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("DateReceived")
            ' DatumPrijeti is already text, so it is written as stored and only trimmed.
            Attr.Value = Trim(.DatumPrijeti)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("Quantity")
            Attr.Value = Trim(CStr(.Mnozstvi))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("State")
            Attr.Value = Trim(.Stav)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("Discount")
            Attr.Value = Trim(CStr(.Sleva))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("TotalPriceAfterDiscount")
            Attr.Value = Trim(CStr(.Cena_Celkem_PoSleve))
            OrderItemElement.Attributes.Append(Attr)

            'VAT
            Attr = Doc.CreateAttribute("TotalPriceAfterDiscountWithVAT")
            Attr.Value = Trim(CStr(.Cena_Celkem_PoSleve_sDPH))
            OrderItemElement.Attributes.Append(Attr)

            'Text
            Attr = Doc.CreateAttribute("Text")
            Attr.Value = Trim(.Text)
            OrderItemElement.Attributes.Append(Attr)
          End With
        Next I

        Return Doc
      Catch ex As Exception
        Return New System.Xml.XmlDocument
      Finally

      End Try
    End Function
    ''' <summary>
    ''' Builds the same document as SaveToXML, attribute for attribute, except that each Item also
    ''' carries numbered surcharge attributes. A change to the shared layout has to be made in both
    ''' methods.
    ''' </summary>
    Public Function SaveToXMLExtension() As System.Xml.XmlDocument
      Try
        Dim Doc As New System.Xml.XmlDocument
        Dim XmlDecl As System.Xml.XmlDeclaration
        Dim Attr As System.Xml.XmlAttribute
        Dim RootElement As System.Xml.XmlElement
        Dim ItemsElement As System.Xml.XmlNode
        Dim OrderElement As System.Xml.XmlElement
        Dim OrderItemElement As System.Xml.XmlNode
        Dim I As Integer

        'Hlavička
        XmlDecl = Doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
        Doc.AppendChild(XmlDecl)

        'Kořen
        RootElement = Doc.CreateElement("ixleza.xmlservice")
        Doc.AppendChild(RootElement)
        Attr = Doc.CreateAttribute("Version")
        Attr.Value = My.Application.Info.Version.ToString
        RootElement.Attributes.Append(Attr)

        'Order
        OrderElement = Doc.CreateElement("Order")
        RootElement.AppendChild(OrderElement)

        Attr = Doc.CreateAttribute("ID")
        Attr.Value = Trim(CStr(ID))
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Number")
        Attr.Value = Trim(Number("waitingorder"))
        OrderElement.Attributes.Append(Attr)

        'Login
        Attr = Doc.CreateAttribute("Login")
        Attr.Value = Trim(GetLogin())
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("DateCreated")
        Attr.Value = Trim(CStr(DateCreated))
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Name")
        Attr.Value = Trim(RecipientName)
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("TransportType")
        Attr.Value = Trim(TransportType)
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("TransportSubTypeName")
        If getTransportType() = 10 Then
          Attr.Value = Trim(getTransportSubTypeName())
        Else
          Attr.Value = ""
        End If
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("TransportSubTypeLink")
        If getTransportType() = 10 Then
          Attr.Value = Trim(getTransportSubTypeLink())
        Else
          Attr.Value = ""
        End If
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Value")
        Attr.Value = Trim(CStr(Value))
        OrderElement.Attributes.Append(Attr)

        'VAT
        Attr = Doc.CreateAttribute("ValueWithVAT")
        Attr.Value = Trim(CStr(ValueIncTax))
        OrderElement.Attributes.Append(Attr)

        Attr = Doc.CreateAttribute("Currency")
        Attr.Value = Trim(CurrencyDefault)
        OrderElement.Attributes.Append(Attr)

        'Položky
        ItemsElement = Doc.CreateElement("OrderItems")
        OrderElement.AppendChild(ItemsElement)

        'Procházení položek
        For I = 1 To Count
          With Item(I)

            OrderItemElement = Doc.CreateElement("Item")
            ItemsElement.AppendChild(OrderItemElement)

            Attr = Doc.CreateAttribute("ID")
            Attr.Value = Trim(CStr(.ID))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("ProductID")
            Attr.Value = Trim(CStr(.IDProdukt))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("GroupID")
            Attr.Value = Trim(CStr(.IDSkupina))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("ProductKey")
            Attr.Value = Trim(.KodProduktu)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("GroupKey")
            Attr.Value = Trim(.KodSkupiny)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("Mark")
            Attr.Value = Trim(.Znacka)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("DateReceived")
            Attr.Value = Trim(.DatumPrijeti)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("Quantity")
            Attr.Value = Trim(CStr(.Mnozstvi))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("State")
            Attr.Value = Trim(.Stav)
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("Discount")
            Attr.Value = Trim(CStr(.Sleva))
            OrderItemElement.Attributes.Append(Attr)

            Attr = Doc.CreateAttribute("TotalPriceAfterDiscount")
            Attr.Value = Trim(CStr(.Cena_Celkem_PoSleve))
            OrderItemElement.Attributes.Append(Attr)

            'VAT
            Attr = Doc.CreateAttribute("TotalPriceAfterDiscountWithVAT")
            Attr.Value = Trim(CStr(.Cena_Celkem_PoSleve_sDPH))
            OrderItemElement.Attributes.Append(Attr)

            ' Surcharges are numbered from 1 in the order AddPriplatek received them and are
            ' placed before Text. For example, a list of 12.5 and 3 gives Surcharge1="12.5" and
            ' Surcharge2="3". A line with no surcharges gets none of these attributes, and that
            ' includes any deserialized line.
            For j As Integer = 0 To .GetPriplatek().Count - 1
              Attr = Doc.CreateAttribute("Surcharge" & CStr(j + 1))
              Attr.Value = Trim(CStr(.GetPriplatek()(j)))
              OrderItemElement.Attributes.Append(Attr)
            Next

            'Text
            Attr = Doc.CreateAttribute("Text")
            Attr.Value = Trim(.Text)
            OrderItemElement.Attributes.Append(Attr)
          End With
        Next I

        Return Doc
      Catch ex As Exception
        Return New System.Xml.XmlDocument
      Finally

      End Try
    End Function


    Public Function LoadFromXML(Doc As System.Xml.XmlDocument) As Order
      Return Nothing

    End Function


    Public Function getPobockaName() As String
      Return iPobockaName
    End Function
    ''' <summary>
    ''' The branch ID and name are plain stored values that neither export writes.
    ''' </summary>
    Public Function getPobockaID() As String
      Return iPobockaID
    End Function

    Public Sub setPobockaName(value As String)
      iPobockaName = value
    End Sub
    Public Sub setPobockaID(value As String)
      iPobockaID = value
    End Sub

    ''' <summary>
    ''' Numeric transport type read by both exports; only the value 10 makes them write the subtype
    ''' name and link.
    ''' </summary>
    Public Sub setTransportType(value As Int32)
      _TransportTypeID = value
    End Sub

    Public Function getTransportType() As Int32
      Return _TransportTypeID
    End Function

    ''' <summary>
    ''' The subtype ID is stored for callers only; neither export writes it.
    ''' </summary>
    Public Sub setTransportSubType(value As Int32)
      _TransportSubTypeID = value
    End Sub
    Public Function getTransportSubType() As Int32
      Return _TransportSubTypeID
    End Function

    ''' <summary>
    ''' Written to XML only while getTransportType() returns 10.
    ''' </summary>
    Public Sub setTransportSubTypeLink(value As String)
      _TransportSubTypeLink = value
    End Sub

    Public Function getTransportSubTypeLink() As String
      Return _TransportSubTypeLink
    End Function

    Public Sub setTransportSubTypeName(value As String)
      _TransportSubTypeName = value
    End Sub

    Public Function getTransportSubTypeName() As String
      Return _TransportSubTypeName
    End Function
#End Region

  End Class
End Namespace
