' Models a delivery document and its lines as serializable data holders. DeliveryNote keeps header
' fields (distributor, customer, delivery address, dates, currencies, totals, Sklad and Stredisko)
' and a SortedList of DeliveryNoteItem objects keyed by "KEY_" plus the item ID. Add and the
' default ItemById indexer both build that key form. Several constructor overloads fill different
' subsets of the header, and each of them first runs the parameterless constructor so the
' non-serialized status fields, OriginalUrl and Note start initialised. SaveToCSV reads the items
' in key order and writes a semicolon-separated export, while the note-level confirmation and
' invoice states and the per-item invoice number live outside serialization behind Get/Set pairs.
Namespace RALMETECInformation
''' <summary>
''' Every field not flagged NonSerialized is part of the serialized form, including the backing
''' fields of the OriginalUrl and Note auto-properties and the whole item list, whose
''' DeliveryNoteItem values are themselves marked Serializable.
''' </summary>
<Serializable()>
Public Class DeliveryNote
    ''' <summary>
    ''' Sorted by key text, not by numeric ID: with items 2 and 10 the keys "KEY_10" and "KEY_2"
    ''' compare character by character, so "KEY_10" comes first, and that is also the row order
    ''' SaveToCSV writes. The list is replaced wholesale by the Items setter and re-created by the
    ''' two short constructors.
    ''' </summary>
    Private iItems As SortedList(Of String, DeliveryNoteItem) = New SortedList(Of String, DeliveryNoteItem)

    ''' <summary>
    ''' -1 here, -1 for the other Int32 IDs, Date.MinValue and empty strings are what a field keeps
    ''' when the constructor used does not set it.
    ''' </summary>
    Private iDeliveryNoteID As Int64 = -1
    Private iNumber As String = ""

    Private iDistributorName As String = ""
    Private iDistributorAddress1 As String = ""
    Private iDistributorAddress2 As String = ""
    Private iDistributorAddress3 As String = ""
    Private iDistributorAddress4 As String = ""
    Private iDistributorRegNo1 As String = ""
    Private iDistributorRegNo2 As String = ""
    Private iDistributorVATNo As String = ""

    Private iCustomerRegNo1 As String = ""
    Private iCustomerRegNo2 As String = ""
    Private iCustomerVATNo As String = ""
    Private iCustomerName As String = ""
    Private iCustomerID_Internal As Int32 = -1
    Private iCustomerAddress1 As String = ""
    Private iCustomerAddress2 As String = ""
    Private iCustomerAddress3 As String = ""
    Private iCustomerAddress4 As String = ""

    Private iDeliveryName As String = ""
    Private iDeliveryID_Internal As Int32 = -1
    Private iDeliveryAddress1 As String = ""
    Private iDeliveryAddress2 As String = ""
    Private iDeliveryAddress3 As String = ""
    Private iDeliveryAddress4 As String = ""

    Private iDateCreated As Date = Date.MinValue
    Private iCurrencyDefault As String = ""
    Private iCurrencyOfPayment As String = ""
    Private iTransportType As String = ""

    ''' <summary>
    ''' Value and ValueWithVAT are stored exactly as given; nothing in this class derives one from
    ''' the other or from the item totals.
    ''' </summary>
    Private iValue As Double = 0.0
    Private iValueWithVAT As Double = 0.0
    Private iIDSklad As Int32 = -1
    Private iSklad As String = ""
    Private iIDStredisko As Int32 = -1
    Private iStredisko As String = ""
    ''' <summary>
    ''' Not serialized: a deserialized note runs none of its constructors, so this field and
    ''' invoiceStatus come back as 0, the same value New() assigns.
    ''' </summary>
    <NonSerialized>
    Private confirmationState As Integer
    <NonSerialized>
    Private invoiceStatus As Integer
    ''' <summary>
    ''' New() sets OriginalUrl and Note to String.Empty, so a freshly built note holds empty strings
    ''' there rather than Nothing; later assignments are stored as given.
    ''' </summary>
    Public Property OriginalUrl As String

    Public Property Note As String

    ''' <summary>
    ''' Base initialisation that every other overload runs first through Me.New(); it touches only
    ''' the two non-serialized states and the two auto-properties, leaving all other fields at their
    ''' declaration defaults.
    ''' </summary>
    Public Sub New()
        confirmationState = 0
        invoiceStatus = 0
        OriginalUrl = String.Empty
        Note = String.Empty
    End Sub

    ''' <summary>
    ''' Full-header overload without a note: forwards all 35 values unchanged to the next overload
    ''' and adds String.Empty as the note.
    ''' </summary>
    Public Sub New(ByVal _DeliveryNoteID As Int64, _
                   ByVal _Number As String, _
                   ByVal _DistributorName As String, _
                   ByVal _DistributorAddress1 As String, _
                   ByVal _DistributorAddress2 As String, _
                   ByVal _DistributorAddress3 As String, _
                   ByVal _DistributorAddress4 As String, _
                   ByVal _DistributorRegNo1 As String, _
                   ByVal _DistributorRegNo2 As String, _
                   ByVal _DistributorVATNo As String, _
                   ByVal _CustomerRegNo1 As String, _
                   ByVal _CustomerRegNo2 As String, _
                   ByVal _CustomerVATNo As String, _
                   ByVal _CustomerName As String, _
                   ByVal _CustomerID_Internal As Int32, _
                   ByVal _CustomerAddress1 As String, _
                   ByVal _CustomerAddress2 As String, _
                   ByVal _CustomerAddress3 As String, _
                   ByVal _CustomerAddress4 As String, _
                   ByVal _DeliveryName As String, _
                   ByVal _DeliveryID_Internal As Int32, _
                   ByVal _DeliveryAddress1 As String, _
                   ByVal _DeliveryAddress2 As String, _
                   ByVal _DeliveryAddress3 As String, _
                   ByVal _DeliveryAddress4 As String, _
                   ByVal _DateCreated As Date, _
                   ByVal _CurrencyDefault As String, _
                   ByVal _CurrencyOfPayment As String, _
                   ByVal _TransportType As String, _
                   ByVal _Value As Double, _
                   ByVal _ValueWithVAT As Double, _
                   ByVal _IDSklad As Int32, _
                   ByVal _Sklad As String, _
                   ByVal _IDStredisko As Int32, _
                   ByVal _Stredisko As String)

        ' Arguments are matched by position, and most are Strings, so a swapped pair would still
        ' compile and silently store values in the wrong fields.
        Me.New(_DeliveryNoteID,
               _Number,
               _DistributorName,
               _DistributorAddress1,
               _DistributorAddress2,
               _DistributorAddress3,
               _DistributorAddress4,
               _DistributorRegNo1,
               _DistributorRegNo2,
               _DistributorVATNo,
               _CustomerRegNo1,
               _CustomerRegNo2,
               _CustomerVATNo,
               _CustomerName,
               _CustomerID_Internal,
               _CustomerAddress1,
               _CustomerAddress2,
               _CustomerAddress3,
               _CustomerAddress4,
               _DeliveryName,
               _DeliveryID_Internal,
               _DeliveryAddress1,
               _DeliveryAddress2,
               _DeliveryAddress3,
               _DeliveryAddress4,
               _DateCreated,
               _CurrencyDefault,
               _CurrencyOfPayment,
               _TransportType,
               _Value,
               _ValueWithVAT,
               _IDSklad,
               _Sklad,
               _IDStredisko,
               _Stredisko,
               String.Empty)
    End Sub

    ''' <summary>
    ''' Full-header overload: after Me.New() each argument goes into the field of the matching name,
    ''' and the item list stays empty. Strings are stored as passed, so a Nothing argument replaces
    ''' the empty-string default.
    ''' </summary>
    Public Sub New(ByVal _DeliveryNoteID As Int64, _
                   ByVal _Number As String, _
                   ByVal _DistributorName As String, _
                   ByVal _DistributorAddress1 As String, _
                   ByVal _DistributorAddress2 As String, _
                   ByVal _DistributorAddress3 As String, _
                   ByVal _DistributorAddress4 As String, _
                   ByVal _DistributorRegNo1 As String, _
                   ByVal _DistributorRegNo2 As String, _
                   ByVal _DistributorVATNo As String, _
                   ByVal _CustomerRegNo1 As String, _
                   ByVal _CustomerRegNo2 As String, _
                   ByVal _CustomerVATNo As String, _
                   ByVal _CustomerName As String, _
                   ByVal _CustomerID_Internal As Int32, _
                   ByVal _CustomerAddress1 As String, _
                   ByVal _CustomerAddress2 As String, _
                   ByVal _CustomerAddress3 As String, _
                   ByVal _CustomerAddress4 As String, _
                   ByVal _DeliveryName As String, _
                   ByVal _DeliveryID_Internal As Int32, _
                   ByVal _DeliveryAddress1 As String, _
                   ByVal _DeliveryAddress2 As String, _
                   ByVal _DeliveryAddress3 As String, _
                   ByVal _DeliveryAddress4 As String, _
                   ByVal _DateCreated As Date, _
                   ByVal _CurrencyDefault As String, _
                   ByVal _CurrencyOfPayment As String, _
                   ByVal _TransportType As String, _
                   ByVal _Value As Double, _
                   ByVal _ValueWithVAT As Double, _
                   ByVal _IDSklad As Int32, _
                   ByVal _Sklad As String, _
                   ByVal _IDStredisko As Int32, _
                   ByVal _Stredisko As String, ByVal note As String)

        ' Must be the opening statement, as VB requires for a constructor call; it sets Note to
        ' empty, which the last line here then overwrites.
        Me.New()

        iDeliveryNoteID = _DeliveryNoteID
        iNumber = _Number
        iDistributorName = _DistributorName
        iDistributorAddress1 = _DistributorAddress1
        iDistributorAddress2 = _DistributorAddress2
        iDistributorAddress3 = _DistributorAddress3
        iDistributorAddress4 = _DistributorAddress4
        iDistributorRegNo1 = _DistributorRegNo1
        iDistributorRegNo2 = _DistributorRegNo2
        iDistributorVATNo = _DistributorVATNo
        iCustomerRegNo1 = _CustomerRegNo1
        iCustomerRegNo2 = _CustomerRegNo2
        iCustomerVATNo = _CustomerVATNo
        iCustomerName = _CustomerName
        iCustomerID_Internal = _CustomerID_Internal
        iCustomerAddress1 = _CustomerAddress1
        iCustomerAddress2 = _CustomerAddress2
        iCustomerAddress3 = _CustomerAddress3
        iCustomerAddress4 = _CustomerAddress4
        iDeliveryName = _DeliveryName
        iDeliveryID_Internal = _DeliveryID_Internal
        iDeliveryAddress1 = _DeliveryAddress1
        iDeliveryAddress2 = _DeliveryAddress2
        iDeliveryAddress3 = _DeliveryAddress3
        iDeliveryAddress4 = _DeliveryAddress4
        iDateCreated = _DateCreated
        iCurrencyDefault = _CurrencyDefault
        iCurrencyOfPayment = _CurrencyOfPayment
        iTransportType = _TransportType
        iValue = _Value
        iValueWithVAT = _ValueWithVAT
        iIDSklad = _IDSklad
        iSklad = _Sklad
        iIDStredisko = _IDStredisko
        iStredisko = _Stredisko
        ' Me is needed because VB names are case-insensitive: the parameter note hides the Note
        ' property, and a bare Note = note would just assign the parameter to itself.
        Me.Note = note
    End Sub

    ''' <summary>
    ''' Short overload: stores only ID, Number, DateCreated, TransportType, RecipientName, Value,
    ''' ValueIncTax and the two currencies. Druh, IDTyp, DeliveryAdviceType, ValueIncTax_Payed,
    ''' ValueIncTax_ToPay, Closed, PaymentType and dummy are accepted but not kept anywhere in the
    ''' object.
    ''' </summary>
    Public Sub New(ByVal ID As Int64, _
                   ByVal Druh As String, _
                   ByVal IDTyp As Int32, _
                   ByVal Number As String, _
                   ByVal DateCreated As Date, _
                   ByVal DeliveryAdviceType As String, _
                   ByVal TransportType As String, _
                   ByVal RecipientName As String, _
                   ByVal Value As Double, _
                   ByVal ValueIncTax As Double, _
                   ByVal ValueIncTax_Payed As Double, _
                   ByVal ValueIncTax_ToPay As Double, _
                   ByVal Closed As Boolean, _
                   ByVal CurrencyDefault As String, _
                   ByVal CurrencyOfPayment As String, _
                   ByVal PaymentType As String, ByVal dummy As String)
        Me.New()
        iDeliveryNoteID = ID
        iNumber = Number
        iDateCreated = DateCreated
        iTransportType = TransportType
        ' RecipientName fills the customer name; the delivery and distributor names keep their
        ' empty defaults.
        iCustomerName = RecipientName
        iValue = Value
        iValueWithVAT = ValueIncTax
        iCurrencyDefault = CurrencyDefault
        iCurrencyOfPayment = CurrencyOfPayment

        ' Gives the note a new, empty item list, so it holds no lines until Add is called.
        iItems = New SortedList(Of String, DeliveryNoteItem)
    End Sub

    ''' <summary>
    ''' Stores the same subset as the overload above, without that overload's unused extra
    ''' parameters.
    ''' </summary>
    Public Sub New(ByVal ID As Int64, _
                   ByVal Number As String, _
                   ByVal DateCreated As Date, _
                   ByVal TransportType As String, _
                   ByVal RecipientName As String, _
                   ByVal Value As Double, _
                   ByVal ValueIncTax As Double, _
                   ByVal CurrencyDefault As String, _
                   ByVal CurrencyOfPayment As String)
        Me.New()

        iDeliveryNoteID = ID
        iNumber = Number
        iDateCreated = DateCreated
        iTransportType = TransportType
        iCustomerName = RecipientName
        iValue = Value
        iValueWithVAT = ValueIncTax
        iCurrencyDefault = CurrencyDefault
        iCurrencyOfPayment = CurrencyOfPayment

        iItems = New SortedList(Of String, DeliveryNoteItem)
    End Sub

    ''' <summary>
    ''' Returns the live list, not a copy, so changes made through it reach Count, ItemById and
    ''' SaveToCSV directly. Entries added without the "KEY_" &amp; ItemID key form are still
    ''' exported by SaveToCSV, but ItemById cannot find them and Add cannot de-duplicate against
    ''' them. The setter accepts Nothing, after which Count, Add, ItemById and SaveToCSV throw
    ''' NullReferenceException.
    ''' </summary>
    Public Property Items() As SortedList(Of String, DeliveryNoteItem)
        Get
            Items = iItems
        End Get
        Set(ByVal Value As SortedList(Of String, DeliveryNoteItem))
            iItems = Value
        End Set
    End Property

    Public Property DeliveryNoteID() As Int64
        Get
            DeliveryNoteID = iDeliveryNoteID
        End Get
        Set(ByVal Value As Int64)
            iDeliveryNoteID = Value
        End Set
    End Property

    Public Property Number() As String
        Get
            Number = iNumber
        End Get
        Set(ByVal Value As String)
            iNumber = Value
        End Set
    End Property

    Public Property DistributorName() As String
        Get
            DistributorName = iDistributorName
        End Get
        Set(ByVal Value As String)
            iDistributorName = Value
        End Set
    End Property

    Public Property DistributorAddress1() As String
        Get
            DistributorAddress1 = iDistributorAddress1
        End Get
        Set(ByVal Value As String)
            iDistributorAddress1 = Value
        End Set
    End Property
    Public Property DistributorAddress2() As String
        Get
            DistributorAddress2 = iDistributorAddress2
        End Get
        Set(ByVal Value As String)
            iDistributorAddress2 = Value
        End Set
    End Property
    Public Property DistributorAddress3() As String
        Get
            DistributorAddress3 = iDistributorAddress3
        End Get
        Set(ByVal Value As String)
            iDistributorAddress3 = Value
        End Set
    End Property
    Public Property DistributorAddress4() As String
        Get
            DistributorAddress4 = iDistributorAddress4
        End Get
        Set(ByVal Value As String)
            iDistributorAddress4 = Value
        End Set
    End Property
    Public Property DistributorRegNo1() As String
        Get
            DistributorRegNo1 = iDistributorRegNo1
        End Get
        Set(ByVal Value As String)
            iDistributorRegNo1 = Value
        End Set
    End Property
    Public Property DistributorRegNo2() As String
        Get
            DistributorRegNo2 = iDistributorRegNo2
        End Get
        Set(ByVal Value As String)
            iDistributorRegNo2 = Value
        End Set
    End Property
    Public Property DistributorVATNo() As String
        Get
            DistributorVATNo = iDistributorVATNo
        End Get
        Set(ByVal Value As String)
            iDistributorVATNo = Value
        End Set
    End Property

    Public Property CustomerRegNo1() As String
        Get
            CustomerRegNo1 = iCustomerRegNo1
        End Get
        Set(ByVal Value As String)
            iCustomerRegNo1 = Value
        End Set
    End Property
    Public Property CustomerRegNo2() As String
        Get
            CustomerRegNo2 = iCustomerRegNo2
        End Get
        Set(ByVal Value As String)
            iCustomerRegNo2 = Value
        End Set
    End Property
    Public Property CustomerVATNo() As String
        Get
            CustomerVATNo = iCustomerVATNo
        End Get
        Set(ByVal Value As String)
            iCustomerVATNo = Value
        End Set
    End Property
    Public Property CustomerName() As String
        Get
            CustomerName = iCustomerName
        End Get
        Set(ByVal Value As String)
            iCustomerName = Value
        End Set
    End Property
    Public Property CustomerID_Internal() As Int32
        Get
            CustomerID_Internal = iCustomerID_Internal
        End Get
        Set(ByVal Value As Int32)
            iCustomerID_Internal = Value
        End Set
    End Property
    Public Property CustomerAddress1() As String
        Get
            CustomerAddress1 = iCustomerAddress1
        End Get
        Set(ByVal Value As String)
            iCustomerAddress1 = Value
        End Set
    End Property
    Public Property CustomerAddress2() As String
        Get
            CustomerAddress2 = iCustomerAddress2
        End Get
        Set(ByVal Value As String)
            iCustomerAddress2 = Value
        End Set
    End Property
    Public Property CustomerAddress3() As String
        Get
            CustomerAddress3 = iCustomerAddress3
        End Get
        Set(ByVal Value As String)
            iCustomerAddress3 = Value
        End Set
    End Property
    Public Property CustomerAddress4() As String
        Get
            CustomerAddress4 = iCustomerAddress4
        End Get
        Set(ByVal Value As String)
            iCustomerAddress4 = Value
        End Set
    End Property


    Public Property DeliveryName() As String
        Get
            DeliveryName = iDeliveryName
        End Get
        Set(ByVal Value As String)
            iDeliveryName = Value
        End Set
    End Property
    Public Property DeliveryID_Internal() As Int32
        Get
            DeliveryID_Internal = iDeliveryID_Internal
        End Get
        Set(ByVal Value As Int32)
            iDeliveryID_Internal = Value
        End Set
    End Property
    Public Property DeliveryAddress1() As String
        Get
            DeliveryAddress1 = iDeliveryAddress1
        End Get
        Set(ByVal Value As String)
            iDeliveryAddress1 = Value
        End Set
    End Property
    Public Property DeliveryAddress2() As String
        Get
            DeliveryAddress2 = iDeliveryAddress2
        End Get
        Set(ByVal Value As String)
            iDeliveryAddress2 = Value
        End Set
    End Property
    Public Property DeliveryAddress3() As String
        Get
            DeliveryAddress3 = iDeliveryAddress3
        End Get
        Set(ByVal Value As String)
            iDeliveryAddress3 = Value
        End Set
    End Property
    Public Property DeliveryAddress4() As String
        Get
            DeliveryAddress4 = iDeliveryAddress4
        End Get
        Set(ByVal Value As String)
            iDeliveryAddress4 = Value
        End Set
    End Property

    ''' <summary>
    ''' Date and DateTime are the same type in VB, so the property reads and writes the Date field
    ''' without conversion.
    ''' </summary>
    Public Property DateCreated() As DateTime
        Get
            DateCreated = iDateCreated
        End Get
        Set(ByVal Value As DateTime)
            iDateCreated = Value
        End Set
    End Property
    Public Property CurrencyDefault() As String
        Get
            CurrencyDefault = iCurrencyDefault
        End Get
        Set(ByVal Value As String)
            iCurrencyDefault = Value
        End Set
    End Property
    Public Property CurrencyOfPayment() As String
        Get
            CurrencyOfPayment = iCurrencyOfPayment
        End Get
        Set(ByVal Value As String)
            iCurrencyOfPayment = Value
        End Set
    End Property
    Public Property TransportType() As String
        Get
            TransportType = iTransportType
        End Get
        Set(ByVal Value As String)
            iTransportType = Value
        End Set
    End Property

    ''' <summary>
    ''' Inside the setter the parameter Value hides the property of the same name, so iValue
    ''' receives the argument, not the current property value.
    ''' </summary>
    Public Property Value() As Double
        Get
            Value = iValue
        End Get
        Set(ByVal Value As Double)
            iValue = Value
        End Set
    End Property
    Public Property ValueWithVAT() As Double
        Get
            ValueWithVAT = iValueWithVAT
        End Get
        Set(ByVal Value As Double)
            iValueWithVAT = Value
        End Set
    End Property

    Public Property IDSklad() As Int32
        Get
            IDSklad = iIDSklad
        End Get
        Set(ByVal Value As Int32)
            iIDSklad = Value
        End Set
    End Property
    Public Property Sklad() As String
        Get
            Sklad = iSklad
        End Get
        Set(ByVal Value As String)
            iSklad = Value
        End Set
    End Property

    Public Property IDStredisko() As Int32
        Get
            IDStredisko = iIDStredisko
        End Get
        Set(ByVal Value As Int32)
            iIDStredisko = Value
        End Set
    End Property
    Public Property Stredisko() As String
        Get
            Stredisko = iStredisko
        End Get
        Set(ByVal Value As String)
            iStredisko = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared without a type, so it returns the item count as Object.
    ''' </summary>
    Public ReadOnly Property Count()
        Get
            Count = iItems.Count
        End Get
    End Property
    ''' <summary>
    ''' Default property, so note(5) works like note.ItemById(5). It builds the same key as Add from
    ''' the Int64 ID, so ID 5 looks up "KEY_5". Because ItemID is Int32, an ID outside Int32 range
    ''' never matches. A missing key yields Nothing rather than an exception, so callers must test
    ''' the result.
    ''' </summary>
    Default Public ReadOnly Property ItemById(ByVal ID As Int64) As DeliveryNoteItem
        Get
            If iItems.ContainsKey("KEY_" & ID) = True Then
                ItemById = iItems("KEY_" & ID)
            Else
                ItemById = Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' The item is keyed by "KEY_" &amp; ItemID. A later item with the same ItemID is dropped
    ''' silently, the first one stays, and nothing reports this. Items never given an ID all carry
    ''' ItemID -1, so they share the key "KEY_-1" and only the first one is kept. Item must not be
    ''' Nothing, because its ItemID is read before any check.
    ''' </summary>
    Public Sub Add(ByVal Item As DeliveryNoteItem)
        'Vec chceme mat len jeden zaznam reprezentujuci JEDEN doklad!
        If iItems.ContainsKey("KEY_" & Item.ItemID) = False Then
            iItems.Add("KEY_" & Item.ItemID, Item)
        End If
    End Sub

    ''' <summary>
    ''' Writes a header row and then one row per item in key order. The columns are GroupKey, Mark,
    ''' Quantity and UnitPriceAfterDiscount, under the header names Code, Mark, Quantity and
    ''' UnitPriceWithoutVAT, separated by ';'. AppendLine ends every line with Environment.NewLine.
    ''' With no items the result is the header line alone.
    ''' </summary>
    Public Function SaveToCSV() As String
        Try
            'Part 1: Indicate that string builder that we want to use.
            Dim builder As New Text.StringBuilder
            builder.AppendLine("Code;Mark;Quantity;UnitPriceWithoutVAT")
            'Part 3: Loop through DataTable rows.
            '    One line is written for each row in the table.
            For Each row As DeliveryNoteItem In Items.Values
                ' Items with ItemTypeID 999 get no row; every other type ID, including the default
                ' -1, is exported.
                If row.ItemTypeID = 999 Then
                Else
                    ' String.Format uses the current culture, so the decimal separator of Quantity
                    ' and price follows the machine settings. Fields are not quoted, so GroupKey
                    ' and Mark must not contain ';' or line breaks if each row is to keep four
                    ' columns. Math.Round keeps two decimals with round-half-to-even: 12.3456 is
                    ' written as 12.35, and 7 is written as 7 with no decimals.
                    builder.AppendLine(String.Format("{0};{1};{2};{3}", row.GroupKey, row.Mark, row.Quantity, Math.Round(row.UnitPriceAfterDiscount, 2)))
                End If

            Next row

            Return builder.ToString
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This pair and the invoice-status pair below store any integer without range checks; the
    ''' values stay in memory only and are not serialized.
    ''' </summary>
    Public Sub SetConfirmationState(confirmationState As Integer)
        Me.confirmationState = confirmationState
    End Sub

    Public Function GetConfirmationState() As Integer
        Return Me.confirmationState
    End Function

    Public Sub SetInvoiceStatus(invoiceStatus As Integer)
        Me.invoiceStatus = invoiceStatus
    End Sub

    Public Function GetInvoiceStatus() As Integer
        Return Me.invoiceStatus
    End Function
End Class

''' <summary>
''' Serializable line record. Its ItemID is read once, when DeliveryNote.Add builds the key, so
''' changing ItemID after Add leaves the entry under its old key.
''' </summary>
<Serializable()>
Public Class DeliveryNoteItem

    ''' <summary>
    ''' Defaults are -1 for IDs, 0.0 for numbers and empty strings for text; an item built with
    ''' New() keeps all of them, including ItemID -1.
    ''' </summary>
    Private iItemID As Int32 = -1
    Private iItemTypeID As Int32 = -1
    Private iGroupID As Int32 = -1
    Private iProductID As Int32 = -1
    Private iGroupKey As String = ""
    Private iProductKey As String = ""
    Private iMark As String = ""
    Private iQuantity As Double = 0.0
    Private iDiscountPercent As Double = 0.0
    Private iUnitPriceAfterDiscount As Double = 0.0
    Private iUnitPriceAfterDiscountWithVAT As Double = 0.0
    Private iTotalPriceAfterDiscount As Double = 0.0
    Private iTotalPriceAfterDiscountWithVAT As Double = 0.0
    Private iTotalPriceMC As Double = 0.0
    Private iUnit As String = ""
    Private iText As String = ""

    Private iItemType As String = ""
    Private iVAT As Double = 0.0
    Private iOrderNumber_Internal As String = ""
    Private iOrderNumber_Customer As String = ""
    Private iStatus As String = ""
    ''' <summary>
    ''' Not serialized: deserialization runs no constructor, so this comes back as Nothing rather
    ''' than the "" that New() assigns.
    ''' </summary>
    <NonSerialized>
    Private invoiceNo As String

    Public Property ItemID() As Int32
        Get
            ItemID = iItemID
        End Get
        Set(ByVal Value As Int32)
            iItemID = Value
        End Set
    End Property
    Public Property ItemTypeID() As Int32
        Get
            ItemTypeID = iItemTypeID
        End Get
        Set(ByVal Value As Int32)
            iItemTypeID = Value
        End Set
    End Property
    Public Property GroupID() As Int32
        Get
            GroupID = iGroupID
        End Get
        Set(ByVal Value As Int32)
            iGroupID = Value
        End Set
    End Property
    Public Property ProductID() As Int32
        Get
            ProductID = iProductID
        End Get
        Set(ByVal Value As Int32)
            iProductID = Value
        End Set
    End Property
    Public Property GroupKey() As String
        Get
            GroupKey = iGroupKey
        End Get
        Set(ByVal Value As String)
            iGroupKey = Value
        End Set
    End Property
    Public Property ProductKey() As String
        Get
            ProductKey = iProductKey
        End Get
        Set(ByVal Value As String)
            iProductKey = Value
        End Set
    End Property

    Public Property Mark() As String
        Get
            Mark = iMark
        End Get
        Set(ByVal Value As String)
            iMark = Value
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            Quantity = iQuantity
        End Get
        Set(ByVal Value As Double)
            iQuantity = Value
        End Set
    End Property
    Public Property DiscountPercent() As Double
        Get
            DiscountPercent = iDiscountPercent
        End Get
        Set(ByVal Value As Double)
            iDiscountPercent = Value
        End Set
    End Property
    Public Property UnitPriceAfterDiscount() As Double
        Get
            UnitPriceAfterDiscount = iUnitPriceAfterDiscount
        End Get
        Set(ByVal Value As Double)
            iUnitPriceAfterDiscount = Value
        End Set
    End Property
    Public Property UnitPriceAfterDiscountWithVAT() As Double
        Get
            UnitPriceAfterDiscountWithVAT = iUnitPriceAfterDiscountWithVAT
        End Get
        Set(ByVal Value As Double)
            iUnitPriceAfterDiscountWithVAT = Value
        End Set
    End Property
    ''' <summary>
    ''' A Decimal property over a Double field: the getter converts the stored Double to Decimal,
    ''' and the setter converts back. A Decimal with more significant digits than a Double holds
    ''' loses them when stored, and reading a Double outside Decimal range raises OverflowException.
    ''' </summary>
    Public Property TotalPriceAfterDiscount() As Decimal
        Get
            TotalPriceAfterDiscount = iTotalPriceAfterDiscount
        End Get
        Set(ByVal Value As Decimal)
            iTotalPriceAfterDiscount = Value
        End Set
    End Property
    Public Property TotalPriceAfterDiscountWithVAT() As Double
        Get
            TotalPriceAfterDiscountWithVAT = iTotalPriceAfterDiscountWithVAT
        End Get
        Set(ByVal Value As Double)
            iTotalPriceAfterDiscountWithVAT = Value
        End Set
    End Property
    Public Property TotalPriceMC() As Double
        Get
            TotalPriceMC = iTotalPriceMC
        End Get
        Set(ByVal Value As Double)
            iTotalPriceMC = Value
        End Set
    End Property
    Public Property Unit() As String
        Get
            Unit = iUnit
        End Get
        Set(ByVal Value As String)
            iUnit = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Text = iText
        End Get
        Set(ByVal Value As String)
            iText = Value
        End Set
    End Property
    Public Property Status() As String
        Get
            Status = iStatus
        End Get
        Set(Value As String)
            iStatus = Value
        End Set
    End Property
    Public Property ItemType() As String
        Get
            ItemType = iItemType
        End Get
        Set(ByVal Value As String)
            iItemType = Value
        End Set
    End Property
    Public Property VAT() As Double
        Get
            VAT = iVAT
        End Get
        Set(ByVal Value As Double)
            iVAT = Value
        End Set
    End Property
    Public Property OrderNumber_Internal() As String
        Get
            OrderNumber_Internal = iOrderNumber_Internal
        End Get
        Set(ByVal Value As String)
            iOrderNumber_Internal = Value
        End Set
    End Property
    Public Property OrderNumber_Customer() As String
        Get
            OrderNumber_Customer = iOrderNumber_Customer
        End Get
        Set(ByVal Value As String)
            iOrderNumber_Customer = Value
        End Set
    End Property

    ''' <summary>
    ''' Also run first by the full constructor; it sets only invoiceNo, leaving every other field at
    ''' its declaration default.
    ''' </summary>
    Public Sub New()
        invoiceNo = ""
    End Sub

    ''' <summary>
    ''' Copies each argument into its field after Me.New(). _TotalPriceAfterDiscount arrives as a
    ''' Double and is stored directly, bypassing the Decimal conversion that the property applies.
    ''' </summary>
    Public Sub New(ByVal _ItemID As Int32, _
                   ByVal _ItemTypeID As Int32, _
                   ByVal _GroupID As Int32, _
                   ByVal _ProductID As Int32, _
                   ByVal _GroupKey As String, _
                   ByVal _ProductKey As String, _
                   ByVal _Mark As String, _
                   ByVal _Quantity As Double, _
                   ByVal _DiscountPercent As Double, _
                   ByVal _UnitPriceAfterDiscount As Double, _
                   ByVal _UnitPriceAfterDiscountWithVAT As Double, _
                   ByVal _TotalPriceAfterDiscount As Double, _
                   ByVal _TotalPriceAfterDiscountWithVAT As Double, _
                   ByVal _TotalPriceMC As Double, _
                   ByVal _Unit As String, _
                   ByVal _Text As String, _
                   ByVal _ItemType As String, _
                   ByVal _VAT As Double, _
                   ByVal _OrderNumber_Internal As String, _
                   ByVal _OrderNumber_Customer As String)

        Me.New()
        iItemID = _ItemID
        iItemTypeID = _ItemTypeID
        iGroupID = _GroupID
        iProductID = _ProductID
        iGroupKey = _GroupKey
        iProductKey = _ProductKey
        iMark = _Mark
        iQuantity = _Quantity
        iDiscountPercent = _DiscountPercent
        iUnitPriceAfterDiscount = _UnitPriceAfterDiscount
        iUnitPriceAfterDiscountWithVAT = _UnitPriceAfterDiscountWithVAT
        iTotalPriceAfterDiscount = _TotalPriceAfterDiscount
        iTotalPriceAfterDiscountWithVAT = _TotalPriceAfterDiscountWithVAT
        iTotalPriceMC = _TotalPriceMC
        iUnit = _Unit
        iText = _Text
        iItemType = _ItemType
        iVAT = _VAT
        iOrderNumber_Internal = _OrderNumber_Internal
        iOrderNumber_Customer = _OrderNumber_Customer
    End Sub

    ''' <summary>
    ''' Stores whatever string is passed, Nothing included, in the non-serialized field that
    ''' GetInvoiceNo returns.
    ''' </summary>
    Public Sub SetInvoiceNo(invoiceNo As String)
        Me.invoiceNo = invoiceNo
    End Sub

    Public Function GetInvoiceNo() As String
        Return Me.invoiceNo
    End Function
End Class
End Namespace
