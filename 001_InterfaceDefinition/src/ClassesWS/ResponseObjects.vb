' Defines the data contracts that service operations hand back to clients, in three namespaces for
' separate service families. Most result types pair a Value member holding the payload with a
' Status member holding an outcome object (wsResponse, elResponse, Response or mResponse), while
' wsEvents2Response reports its outcome as a plain Boolean. Nested payloads are built bottom-up:
' items go into day or group containers, and those go into the list a response carries. No
' DataMember sets a Name, so every member is serialized under its own identifier and renaming one
' changes the format clients read.
Namespace ClassesWS
    '*********************************************
    'Vsetky Classy sluzacie ako response objekty
    '*********************************************

#Region "wsCustomerFavoritListResponse"
    ''' <summary>
    ''' One partner entry of the list carried by wsCustomerFavoritListResponse, holding the
    ''' partner's ID, name, ICO and address as given by the caller.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsCustomerFavoritList
        ''' <summary>
        ''' The constructor assigns every member, so these initializers are overwritten whenever the
        ''' object is built in code. DataContractSerializer skips constructors and initializers when
        ''' reading, so a missing partnerID arrives as 0, not -1.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property partnerID As Integer = -1
        <Runtime.Serialization.DataMember()> Public Property partnerName As String = ""
        <Runtime.Serialization.DataMember()> Public Property partnerICO As String = ""
        <Runtime.Serialization.DataMember()> Public Property partnerAddress As String = ""

        ''' <summary>
        ''' Copies the four arguments one-to-one with no checks, so Nothing or empty strings pass
        ''' straight through to the serialized output.
        ''' </summary>
        Public Sub New(partner_id As Integer, partner_name As String, partner_ico As String, partner_address As String)
            partnerID = partner_id
            partnerName = partner_name
            partnerICO = partner_ico
            partnerAddress = partner_address
        End Sub
    End Class


    ''' <summary>
    ''' Result for the partner list: Value holds the entries, Status holds the wsResponse outcome.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsCustomerFavoritListResponse
        ''' <summary>
        ''' Stores the reference passed to the constructor. Entries added to that list afterwards
        ''' still appear when the response is serialized.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As List(Of wsCustomerFavoritList)
        <Runtime.Serialization.DataMember()> Public Status As wsResponse

        Public Sub New(v As List(Of wsCustomerFavoritList), s As wsResponse)
            Value = v
            Status = s
        End Sub
    End Class

#End Region

#Region "wsCalendarData"
    ''' <summary>
    ''' One calendar entry placed inside a wsCalendarDataDays container. D, M and Y are kept as the
    ''' text given, with no parsing and no check against DateMain, DateStart or DateEnd.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsCalendarDataItems
        <Runtime.Serialization.DataMember()> Public Property D As String = ""
        <Runtime.Serialization.DataMember()> Public Property M As String = ""
        <Runtime.Serialization.DataMember()> Public Property Y As String = ""

        ''' <summary>
        ''' Type is an Integer here, unlike the String Type on wsEvents2Child, so the two contracts
        ''' carry the kind of entry differently.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property Type As Integer = -1

        <Runtime.Serialization.DataMember()> Public Property ID As Integer = -1
        <Runtime.Serialization.DataMember()> Public Property Name As String = ""

        ''' <summary>
        ''' Date.MinValue is only the initial value. The constructor always replaces it, and a
        ''' deserialized object that lacks the member gets the default Date instead.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property DateMain As Date = Date.MinValue
        <Runtime.Serialization.DataMember()> Public Property Description As String = ""
        <Runtime.Serialization.DataMember()> Public Property Priority As Integer = -1
        <Runtime.Serialization.DataMember()> Public Property DateStart As Date = Date.MinValue
        <Runtime.Serialization.DataMember()> Public Property DateEnd As Date = Date.MinValue

        ''' <summary>
        ''' Each parameter differs from its property only in letter case, and Visual Basic ignores
        ''' case. The Me. prefix is therefore what reaches the property; without it, d = d would
        ''' assign the parameter to itself and leave D unset.
        ''' </summary>
        Public Sub New(d As String, m As String, y As String, type As Integer, id As Integer, name As String, date_main As Date, description As String, priority As Integer, date_start As Date, date_end As Date)
            Me.D = d
            Me.M = m
            Me.Y = y
            Me.Type = type
            Me.ID = id
            Me.Name = name
            Me.DateMain = date_main
            Me.Description = description
            Me.Priority = priority
            Me.DateStart = date_start
            Me.DateEnd = date_end
        End Sub
    End Class

    ''' <summary>
    ''' Groups the calendar entries for one Day value. It is built with the day text alone, and
    ''' callers then add wsCalendarDataItems objects to List.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsCalendarDataDays
        <Runtime.Serialization.DataMember()> Public Property Day As String = ""
        ''' <summary>
        ''' The As New initializer runs on construction, so List is never Nothing for objects built
        ''' in code. It does not run on deserialization, so a payload without this member leaves
        ''' List as Nothing.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property List As New List(Of wsCalendarDataItems)
        ''' <summary>
        ''' Only Day is taken here; the item list starts empty and is filled after construction.
        ''' </summary>
        Public Sub New(day As String)
            Me.Day = day
        End Sub
    End Class

    ''' <summary>
    ''' Result for calendar data: Value holds one wsCalendarDataDays per day, and Status holds the
    ''' wsResponse outcome.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsCalendarDataResponse
        <Runtime.Serialization.DataMember()> Public Value As List(Of wsCalendarDataDays)
        <Runtime.Serialization.DataMember()> Public Status As wsResponse

        Public Sub New(v As List(Of wsCalendarDataDays), s As wsResponse)
            Value = v
            Status = s
        End Sub
    End Class

#End Region
#Region "wsEvents2Response"
    ' Version: 2

    <Runtime.Serialization.DataContract()> Public Class wsEvents2Child
        ''' <summary>
        ''' Type is a String here. It does not share the Integer Type of wsCalendarDataItems.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property Type As String = ""
        <Runtime.Serialization.DataMember()> Public Property ID As Integer = -1
        <Runtime.Serialization.DataMember()> Public Property Name As String = ""
        <Runtime.Serialization.DataMember()> Public Property Desc As String = ""
        <Runtime.Serialization.DataMember()> Public Property PartnerName As String = ""
        <Runtime.Serialization.DataMember()> Public Property GroupName As String = ""
        ''' <summary>
        ''' The underscores in Date_start and Date_finish are part of the serialized member names.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property Date_start As Date = Date.MinValue
        <Runtime.Serialization.DataMember()> Public Property Date_finish As Date = Date.MinValue
        <Runtime.Serialization.DataMember()> Public Property IDPartner As Integer = -1
        <Runtime.Serialization.DataMember()> Public Property Priority As Integer = -1

        ''' <summary>
        ''' The parameter order differs from the declaration order: id_partner comes after both
        ''' dates and just before priority. Positional callers must follow this signature, not the
        ''' property list.
        ''' </summary>
        Public Sub New(type As String, id As Integer, name As String, desc As String, partner_name As String, group_name As String, date_start As Date, date_finish As Date, id_partner As Integer, priority As Integer)
            Me.Type = type
            Me.ID = id
            Me.Name = name
            Me.Desc = desc
            Me.PartnerName = partner_name
            Me.GroupName = group_name
            Me.Date_start = date_start
            Me.Date_finish = date_finish
            Me.IDPartner = id_partner
            Me.Priority = priority
        End Sub
    End Class

    ''' <summary>
    ''' One named group of event children, with its count and child list passed in together.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsEvents2Group
        <Runtime.Serialization.DataMember()> Public Property GroupName As String = ""
        ''' <summary>
        ''' ChildCount is stored as given and never computed from ChildList, so the caller must keep
        ''' the two in step. For example, a group built with a list of three children should pass 3.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property ChildCount As Integer = -1
        ''' <summary>
        ''' There is no initializer, so ChildList is whatever the caller passes, including Nothing.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Property ChildList As List(Of wsEvents2Child)

        Public Sub New(group_name As String, child_count As Integer, child_list As List(Of wsEvents2Child))
            Me.GroupName = group_name
            Me.ChildCount = child_count
            Me.ChildList = child_list
        End Sub
    End Class

    ''' <summary>
    ''' Result for the grouped events. Unlike the other ws responses, its outcome is a Boolean
    ''' rather than a wsResponse object.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsEvents2Response
        <Runtime.Serialization.DataMember()> Public Value As List(Of wsEvents2Group)
        ''' <summary>
        ''' False until the constructor sets it. It carries no error text, so clients receive only
        ''' success or failure.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Status As Boolean = False

        Public Sub New(v As List(Of wsEvents2Group), s As Boolean)
            Value = v
            Status = s
        End Sub
    End Class

#End Region

End Namespace


Namespace ClassesEL
    '*********************************************
    'Vsetky Classy sluzacie ako response objekty
    '*********************************************

    <Runtime.Serialization.DataContract()> Public Class elResponse
        ''' <summary>
        ''' Starts at _NA, but the constructor always overwrites it with the Status argument.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Status As elReponseStatus = elReponseStatus._NA
        <Runtime.Serialization.DataMember()> Public ErrText As String = ""

        ''' <summary>
        ''' The ByVal parameters share the field names, so Me. is required to target the fields
        ''' instead of reassigning the parameters.
        ''' </summary>
        Public Sub New(ByVal Status As elReponseStatus, ByVal ErrText As String)
            Me.Status = Status
            Me.ErrText = ErrText
        End Sub
    End Class

    ''' <summary>
    ''' reponse for determinated values
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class elResponseServiceVersion
        ''' <summary>
        ''' Wraps a version string with its elResponse outcome; Value may be Nothing when the caller
        ''' passes none.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As String
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As String, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' reponse for determinated values
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class elResponseElectroItemsList
        ''' <summary>
        ''' The payload type is defined outside this file. The wrapper stores the reference and adds
        ''' only the elResponse status.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.ElectroItemsList
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As RALMETEC.ElectroItemsList, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Uses elResponse for its status even though its payload type comes from the Electro
    ''' namespace, whose other wrappers below use Response.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class ItemDetailListResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.Electro.ItemDetailList
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As RALMETEC.Electro.ItemDetailList, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Shares its payload type with elResponseTailGroupItems. Keeping two classes gives each
    ''' operation its own contract type while the payload format stays the same.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class elResponseWebCatalogResult
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.WebCatalogResult
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As RALMETEC.WebCatalogResult, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Carries a single image; elResponseGallery carries several as a List.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class elResponseImage
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.ImageItem
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As RALMETEC.ImageItem, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Value is a generic List here, whereas GalleryResponse below exposes ImageItemList.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class elResponseGallery
        <Runtime.Serialization.DataMember()> Public Value As List(Of RALMETEC.ImageItem)
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As List(Of RALMETEC.ImageItem), ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class


    ''' <summary>
    ''' Wraps the tail-group result for the el family; TailGroupsResponse below uses a different
    ''' payload type and the Response status.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class elResponseTailGroups
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.CatalogItemTailGroupsResult
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As RALMETEC.CatalogItemTailGroupsResult, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class elResponseTailGroupItems
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.WebCatalogResult
        <Runtime.Serialization.DataMember()> Public Status As elResponse

        Public Sub New(ByVal v As RALMETEC.WebCatalogResult, ByVal s As elResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Outcome object for the wrappers that follow. It mirrors elResponse but uses the
    ''' ReponseStatus enumeration, and ErrText starts as String.Empty.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class Response
        <Runtime.Serialization.DataMember()> Public Status As ReponseStatus = ReponseStatus._NA
        <Runtime.Serialization.DataMember()> Public ErrText As String = String.Empty

        ''' <summary>
        ''' The shadowing ByVal parameters make the Me. prefix necessary on both assignments.
        ''' </summary>
        Public Sub New(ByVal Status As ReponseStatus, ByVal ErrText As String)
            Me.Status = Status
            Me.ErrText = ErrText
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as elResponseServiceVersion, but paired with the Response status type.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class ServiceVersionResponse
        <Runtime.Serialization.DataMember()> Public Value As String
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As String, ByVal s As Response)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' The payload comes from the Electro namespace, and the outcome is a Response.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class ItemsListResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.Electro.ItemsList
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As RALMETEC.Electro.ItemsList, ByVal s As Response)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Wraps the Electro tail-group list with a Response outcome.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class TailGroupsResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.Electro.TailGroupsList
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As RALMETEC.Electro.TailGroupsList, ByVal s As Response)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Same payload and status types as ReplacementItemsResponse; the classes differ only by
    ''' contract name.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class TailGroupItemsResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.Electro.ItemDetailList
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As RALMETEC.Electro.ItemDetailList, ByVal s As Response)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Holds replacement items in the same ItemDetailList shape used for tail-group items.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class ReplacementItemsResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.Electro.ItemDetailList
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As RALMETEC.Electro.ItemDetailList, ByVal s As Response)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Single-image result paired with the Response status type.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class ImageResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.ImageItem
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As RALMETEC.ImageItem, ByVal s As Response)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Gallery result whose serialized Value is typed as ImageItemList even though the constructor
    ''' accepts a List(Of ImageItem).
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class GalleryResponse
        <Runtime.Serialization.DataMember()> Public Value As RALMETEC.ImageItemList
        <Runtime.Serialization.DataMember()> Public Status As Response

        Public Sub New(ByVal v As List(Of RALMETEC.ImageItem), ByVal s As Response)
            ' CObj turns the argument into Object, then DirectCast requires its run-time type to
            ' be ImageItemList or derived from it. Nothing passes through as Nothing; any other
            ' list object throws InvalidCastException, so callers must pass an actual
            ' ImageItemList.
            Value = DirectCast(CObj(v), RALMETEC.ImageItemList)
            Status = s
        End Sub
    End Class


End Namespace

Namespace ClassesM

    ''' <summary>
    ''' Outcome object for the mobile wrappers below: a mReponseStatus value starting at _NA plus an
    ''' error text starting as empty.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class mResponse
        <Runtime.Serialization.DataMember()> Public Status As mReponseStatus = mReponseStatus._NA
        <Runtime.Serialization.DataMember()> Public ErrText As String = ""

        ''' <summary>
        ''' Me. is required because the ByVal parameters have the same names as the fields.
        ''' </summary>
        Public Sub New(ByVal Status As mReponseStatus, ByVal ErrText As String)
            Me.Status = Status
            Me.ErrText = ErrText
        End Sub
    End Class

    ''' <summary>
    ''' reponse for determinated values
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class mResponseServiceVersion
        ''' <summary>
        ''' Version string for the mobile family, paired with an mResponse outcome.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As String
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As String, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Wraps basket information with its mResponse outcome.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class mResponseBasketInfo
        <Runtime.Serialization.DataMember()> Public Value As Mobile.Basket.BasketInfo
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Mobile.Basket.BasketInfo, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseBasketContent
        ''' <summary>
        ''' Holds the basket content object by reference as passed in.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As Mobile.Basket.BasketContent
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Mobile.Basket.BasketContent, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class


    <Runtime.Serialization.DataContract()> Public Class mResponseBasketRemoveItem
        ''' <summary>
        ''' For remove, clear, add, update and order-create, Value is a Boolean result of the
        ''' operation, kept separate from the mResponse outcome held in Status.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As Boolean
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Boolean, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseBasketClear
        <Runtime.Serialization.DataMember()> Public Value As Boolean
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Boolean, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseBasketAddItem
        <Runtime.Serialization.DataMember()> Public Value As Boolean
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Boolean, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseBasketUpdateItem
        <Runtime.Serialization.DataMember()> Public Value As Boolean
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Boolean, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class


    <Runtime.Serialization.DataContract()> Public Class mResponseOrderCreate
        ''' <summary>
        ''' Reports whether the order was created through the Boolean Value; error details, if any,
        ''' travel in Status.ErrText.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As Boolean
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Boolean, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseOrderUserInfo
        ''' <summary>
        ''' Wraps the user information returned for an order.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As Mobile.Order.ResponseOrderUserInfo
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Mobile.Order.ResponseOrderUserInfo, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseProductsList
        ''' <summary>
        ''' Wraps a product list object for the mobile family.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As Mobile.Products.ProductList
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Mobile.Products.ProductList, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseProductDetail
        ''' <summary>
        ''' A single product detail paired with its mResponse outcome.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As Mobile.Products.ProductItem
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As Mobile.Products.ProductItem, ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

    <Runtime.Serialization.DataContract()> Public Class mResponseStocksList
        ''' <summary>
        ''' A plain List of stock entries. It may be Nothing or empty, and the wrapper adds nothing
        ''' beyond the status.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Value As List(Of Mobile.Products.Stock)
        <Runtime.Serialization.DataMember()> Public Status As mResponse

        Public Sub New(ByVal v As List(Of Mobile.Products.Stock), ByVal s As mResponse)
            Value = v
            Status = s
        End Sub
    End Class

End Namespace
