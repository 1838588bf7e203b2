' Serializable data carriers for search history, history grouping, order records, exclusion
' triples and SPZ/VIN lookup lists. SearchHistoryItem packs its search parameters into an
' underscore-separated HistoryKey. SearchHistoryItemDescriptor pairs such a key with a
' description, reads IDs back out of it by segment position, and round-trips both as one string
' joined by "_#H#I#_". The list classes key their entries by item ID and skip duplicates. Their
' filters match a normalized search text against SPZ, Description and VIN. Parameterless
' constructors leave Valid False, which marks an empty or placeholder entry.
Namespace RALMETEC

    <Serializable()>
    Public Class SearchHistoryItem

        ''' <summary>
        ''' Every -1 default marks an ID as unset, and HistoryKey and the descriptor's parsers carry
        ''' that -1 as a literal segment.
        ''' </summary>
        Private iID As Integer = -1

        ''' <summary>
        ''' This field is set only by the constructor that takes IDSPZ; every other path leaves -1,
        ''' which becomes the last HistoryKey segment.
        ''' </summary>
        Private iIDSPZ As Integer = -1

        ''' <summary>
        ''' Together with the ID fields, the type decides both the first value segment of HistoryKey
        ''' and which branch Description takes.
        ''' </summary>
        Private iType As SearchHistoryType = SearchHistoryType._NA

        ''' <summary>
        ''' The names beside these IDs are filled only by the full constructors or the setters, and
        ''' Description's TecDoc_Application branch checks the manufacturer name to choose its
        ''' wording.
        ''' </summary>
        Private iCarTypeID As Integer = -1
        Private iCarManuID As Integer = -1
        Private iCarManuName As String = String.Empty
        Private iCarModelID As Integer = -1
        Private iCarModelName As String = String.Empty
        Private iCarEngineID As Integer = -1
        Private iCarEngineName As String = String.Empty
        Private iShortcut As Integer = -1
        Private iFiltered As Boolean = False

        Private iNodeID As Integer = -1
        Private iNodePath As String = String.Empty
        Private iNodeName As String = String.Empty

        Private iTecDocNumber As String = String.Empty
        Private iSystemNumber As String = String.Empty

        Private iDescription As String = String.Empty

        ''' <summary>
        ''' Nothing here is the default Date, so an item built without a date formats as that
        ''' minimum date in FormattedDatum.
        ''' </summary>
        Private iDatum As Date = Nothing

        ''' <summary>
        ''' Each parameterized constructor sets this flag to True, so False identifies an instance
        ''' built by the empty constructor.
        ''' </summary>
        Private iValid As Boolean = False

        ''' <summary>
        ''' The serializer fills the fields after construction, so Valid stays False unless a
        ''' serialized value sets it.
        ''' </summary>
        Public Sub New() 'Just for the autoserialization purposes

        End Sub

        ''' <summary>
        ''' This overload stores names for manufacturer, model and engine but takes no ID or
        ''' description, so ID stays -1 and iDescription stays empty.
        ''' </summary>
        Public Sub New(Type As SearchHistoryType, CarTypeID As Integer, CarManuID As Integer, CarManuName As String, CarModelID As Integer, CarModelName As String, CarEngineID As Integer, CarEngineName As String, shortcut As Integer, NodeID As Integer, NodeName As String, NodePath As String, TecDocNumber As String, SystemNumber As String, Datum As Date)
            iType = Type
            iCarTypeID = CarTypeID
            iCarManuID = CarManuID
            iCarManuName = CarManuName
            iCarModelID = CarModelID
            iCarModelName = CarModelName
            iCarEngineID = CarEngineID
            iCarEngineName = CarEngineName
            iShortcut = shortcut
            iNodeID = NodeID
            iNodeName = NodeName
            iNodePath = NodePath
            iTecDocNumber = TecDocNumber
            iSystemNumber = SystemNumber
            iDatum = Datum

            iValid = True
        End Sub

        ''' <summary>
        ''' Same as the name-based overload, but it also stores a record ID and a description.
        ''' </summary>
        Public Sub New(ID As Integer, Description As String, Type As SearchHistoryType, CarTypeID As Integer, CarManuID As Integer, CarManuName As String, CarModelID As Integer, CarModelName As String, CarEngineID As Integer, CarEngineName As String, shortcut As Integer, NodeID As Integer, NodeName As String, NodePath As String, TecDocNumber As String, SystemNumber As String, Datum As Date)
            iID = ID
            iDescription = Description
            iType = Type
            iCarTypeID = CarTypeID
            iCarManuID = CarManuID
            iCarManuName = CarManuName
            iCarModelID = CarModelID
            iCarModelName = CarModelName
            iCarEngineID = CarEngineID
            iCarEngineName = CarEngineName
            iShortcut = shortcut
            iNodeID = NodeID
            iNodeName = NodeName
            iNodePath = NodePath
            iTecDocNumber = TecDocNumber
            iSystemNumber = SystemNumber
            iDatum = Datum

            iValid = True
        End Sub

        ''' <summary>
        ''' If cartyped, engineid and modelid is known then there is no need for passing the carmanu, model and engine names.
        ''' </summary>
        ''' <param name="ID"></param>
        ''' <param name="Description"></param>
        ''' <param name="Type"></param>
        ''' <param name="CarTypeID"></param>
        ''' <param name="CarManuID"></param>
        ''' <param name="CarModelID"></param>
        ''' <param name="CarEngineID"></param>
        ''' <param name="TecDocNumber"></param>
        ''' <param name="SystemNumber"></param>
        ''' <param name="Datum"></param>
        Public Sub New(ID As Integer, Description As String, Type As SearchHistoryType, CarTypeID As Integer, CarManuID As Integer, CarModelID As Integer, CarEngineID As Integer, TecDocNumber As String, SystemNumber As String, Datum As Date)
            ' The name fields keep their empty defaults here, so for TecDoc_Application,
            ' Description falls back to iDescription.
            iID = ID
            iDescription = Description
            iType = Type
            iCarTypeID = CarTypeID
            iCarManuID = CarManuID
            iCarModelID = CarModelID
            iCarEngineID = CarEngineID
            iTecDocNumber = TecDocNumber
            iSystemNumber = SystemNumber
            iDatum = Datum

            iValid = True
        End Sub

        Public Sub New(Description As String, Type As SearchHistoryType, CarTypeID As Integer, CarManuID As Integer, CarModelID As Integer, CarEngineID As Integer, TecDocNumber As String, SystemNumber As String, IDSPZ As Integer)
            iID = ID
            iDescription = Description
            iType = Type
            iCarTypeID = CarTypeID
            iCarManuID = CarManuID
            iCarModelID = CarModelID
            iCarEngineID = CarEngineID
            iTecDocNumber = TecDocNumber
            iSystemNumber = SystemNumber
            ' The timestamp comes from the clock at construction, not from the caller.
            iDatum = Now
            iIDSPZ = IDSPZ
            iValid = True
        End Sub

        Public Sub New(ID As Integer, Description As String, Type As SearchHistoryType, CarManuID As Integer, CarModelID As Integer, CarEngineID As Integer, TecDocNumber As String, SystemNumber As String, Datum As Date)
            iID = ID
            iDescription = Description
            iType = Type
            iCarTypeID = CarTypeID
            iCarManuID = CarManuID
            iCarModelID = CarModelID
            iCarEngineID = CarEngineID
            iTecDocNumber = TecDocNumber
            iSystemNumber = SystemNumber
            iDatum = Datum
            iValid = True
        End Sub

        ''' <summary>
        ''' This overload covers a search down to the model level: it clears the engine ID, both
        ''' numbers and IDSPZ to their unset values and stamps the current time.
        ''' </summary>
        Public Sub New(Type As SearchHistoryType, CarTypeID As Integer, CarManuID As Integer, CarModelID As Integer, Description As String)
            iID = -1
            iDescription = Description
            iType = Type
            iCarTypeID = CarTypeID
            iCarManuID = CarManuID
            iCarModelID = CarModelID
            iCarEngineID = -1
            iTecDocNumber = ""
            iSystemNumber = ""
            iDatum = Now


            iIDSPZ = -1

            iValid = True
        End Sub

        ''' <summary>
        ''' Set by every parameterized constructor. Callers can test it to tell a real entry from an
        ''' empty one, such as the default history item held by EnhancedInfo_SPZ_ListItem.
        ''' </summary>
        Public ReadOnly Property Valid As Boolean
            Get
                Return iValid
            End Get
        End Property

        Public ReadOnly Property ID As Integer
            Get
                Return iID
            End Get
        End Property

        ''' <summary>
        ''' SearchHistoryItemDescriptor reads this key back by position after splitting on "_": 0
        ''' prefix, 1 type, 2 car type, 3 manufacturer, 4 model, 5 engine, 6 system number, 7 TecDoc
        ''' number, 8 IDSPZ. Spaces are removed from both numbers, but underscores are not, so an
        ''' underscore inside either number adds segments. Example: car type 5, manufacturer 10,
        ''' model 20, engine -1, system number "AB 12", empty TecDoc number and IDSPZ -1 give
        ''' "HKEY_&lt;type&gt;_5_10_20_-1_AB12__-1".
        ''' </summary>
        Public ReadOnly Property HistoryKey() As String
            Get
                Return "HKEY_" & iType & "_" & iCarTypeID & "_" & iCarManuID & "_" & iCarModelID & "_" & iCarEngineID & "_" & Replace(iSystemNumber, " ", "") & "_" & Replace(iTecDocNumber, " ", "") & "_" & iIDSPZ
            End Get
        End Property

        ReadOnly Property Description As String
            Get
                ' The branch is chosen by the stored type. Several types show the system number,
                ' TecDoc_Number shows the TecDoc number, and the car-based types build text from
                ' the names.
                Select Case Type
                    Case SearchHistoryType.System_Number
                        Return SystemNumber

                    Case SearchHistoryType.TecDoc_Application
                        ' An empty manufacturer name means the names were never supplied.
                        ' Otherwise the text reads, for example, "Manu - Model (Engine)".
                        If iCarManuName.Length = 0 Then
                            Return iDescription
                        Else
                            Return (iCarManuName & " - " & iCarModelName) & " (" & iCarEngineName & ")"
                        End If
                    Case SearchHistoryType.Universal, SearchHistoryType.Fulltext
                        Return SystemNumber
                    Case SearchHistoryType.TecDoc_Number
                        Return TecDocNumber
                    Case SearchHistoryType.TecDoc_Number_OR_System_Number
                        Return SystemNumber
                    Case SearchHistoryType.ACI
                        Return (iCarManuName & " - " & iCarModelName)
                    Case SearchHistoryType.AllstarCode, SearchHistoryType.AllstarOE
                        Return SystemNumber
                    Case SearchHistoryType.CarBody
                        Return SystemNumber
                    ' Heureka and AllstarFulltext have empty branches, so they leave the Select
                    ' and reach the "?" return below, as any unlisted type does.
                    Case SearchHistoryType.Heureka
                    Case SearchHistoryType.AllstarFulltext
                End Select

                Return "?"
            End Get
        End Property

        ReadOnly Property Type As SearchHistoryType
            Get
                Return iType
            End Get
        End Property

        Property CarTypeID As Integer
            Get
                Return iCarTypeID
            End Get
            Set(value As Integer)
                iCarTypeID = value
            End Set
        End Property

        Property CarManuID As Integer
            Get
                Return iCarManuID
            End Get
            Set(value As Integer)
                iCarManuID = value
            End Set
        End Property

        Property CarManuName As String
            Get
                Return iCarManuName
            End Get
            Set(value As String)
                iCarManuName = value
            End Set
        End Property

        Property CarModelID As Integer
            Get
                Return iCarModelID
            End Get
            Set(value As Integer)
                iCarModelID = value
            End Set
        End Property

        Property CarModelName As String
            Get
                Return iCarModelName
            End Get
            Set(value As String)
                iCarModelName = value
            End Set
        End Property

        Property CarEngineID As Integer
            Get
                Return iCarEngineID
            End Get
            Set(value As Integer)
                iCarEngineID = value
            End Set
        End Property

        Property CarEngineName As String
            Get
                Return iCarEngineName
            End Get
            Set(value As String)
                iCarEngineName = value
            End Set
        End Property

        Property Shortcut As Integer
            Get
                Return iShortcut
            End Get
            Set(value As Integer)
                iShortcut = value
            End Set
        End Property


        Property NodeID As Integer
            Get
                Return iNodeID
            End Get
            Set(value As Integer)
                iNodeID = value
            End Set
        End Property

        Property NodePath As String
            Get
                Return iNodePath
            End Get
            Set(value As String)
                iNodePath = value
            End Set
        End Property

        Property NodeName As String
            Get
                Return iNodeName
            End Get
            Set(value As String)
                iNodeName = value
            End Set
        End Property

        ReadOnly Property TecDocNumber As String
            Get
                Return iTecDocNumber
            End Get
        End Property

        ReadOnly Property SystemNumber As String
            Get
                Return iSystemNumber
            End Get
        End Property

        ReadOnly Property IDSpz As Integer
            Get
                Return iIDSPZ
            End Get
        End Property

        Property Datum As Date
            Get
                Return iDatum
            End Get
            Set(value As Date)
                iDatum = value
            End Set
        End Property

        ''' <summary>
        ''' Timestamps from today or from the previous day number in the same month show only the
        ''' time, for example "14:05". Anything else shows the full date, for example "03.02.2021".
        ''' </summary>
        Public ReadOnly Property FormattedDatum() As String
            Get
                If iDatum.Day = Now.Day And iDatum.Month = Now.Month And iDatum.Year = Now.Year Then
                    Return Format(iDatum, "HH:mm")
                ElseIf iDatum.Day = (Now.Day - 1) And iDatum.Month = Now.Month And iDatum.Year = Now.Year Then
                    Return Format(iDatum, "HH:mm")
                Else
                    Return Format(iDatum, "dd.MM.yyyy")
                End If
            End Get
        End Property

        ''' <summary>
        ''' Uses the same day test as FormattedDatum but gives a two-digit year for older dates, for
        ''' example "03.02.21".
        ''' </summary>
        Public ReadOnly Property FormattedDatumShort() As String
            Get
                If iDatum.Day = Now.Day And iDatum.Month = Now.Month And iDatum.Year = Now.Year Then
                    Return Format(iDatum, "HH:mm")
                ElseIf iDatum.Day = (Now.Day - 1) And iDatum.Month = Now.Month And iDatum.Year = Now.Year Then
                    Return Format(iDatum, "HH:mm")
                Else
                    Return Format(iDatum, "dd.MM.yy")
                End If
            End Get
        End Property

        ''' <summary>
        ''' Clears only the engine and keeps the model and manufacturer, for stepping one level back
        ''' in a car search.
        ''' </summary>
        Public Sub ResetEngine()
            iCarEngineID = -1
            iCarEngineName = String.Empty
        End Sub

        ''' <summary>
        ''' The engine is cleared along with the model, because an engine belongs to a model.
        ''' </summary>
        Public Sub ResetModel()
            iCarEngineID = -1
            iCarEngineName = String.Empty
            iCarModelID = -1
            iCarModelName = String.Empty
        End Sub

        ''' <summary>
        ''' Clears the whole manufacturer-model-engine chain but keeps CarTypeID, so HistoryKey
        ''' still carries the car type afterwards.
        ''' </summary>
        Public Sub ResetManufacturer()
            iCarEngineID = -1
            iCarEngineName = String.Empty
            iCarModelID = -1
            iCarModelName = String.Empty
            iCarManuID = -1
            iCarManuName = String.Empty
        End Sub


    End Class

    <Serializable()>
    Public Class SearchHistoryItemDescriptor

        ''' <summary>
        ''' These sentinel values stand for the ungrouped entry, and IsNoGroup compares against this
        ''' exact key text.
        ''' </summary>
        Private iHistoryKey As String = "NOGROUP_KEY"

        Private iHistoryDesc As String = "NOGROUP_KEY_DESC"

        ''' <summary>
        ''' An empty key or description is ignored, so that part keeps its NOGROUP default.
        ''' </summary>
        Public Sub New(HistoryKey As String, HistoryDesc As String)
            If HistoryKey.Length > 0 Then
                iHistoryKey = HistoryKey
            End If
            If HistoryDesc.Length > 0 Then
                iHistoryDesc = HistoryDesc
            End If
        End Sub

        ''' <summary>
        ''' Rebuilds a descriptor from the SerializedItem form. Input that does not split into
        ''' exactly two parts keeps both defaults, which includes a description that itself contains
        ''' the separator.
        ''' </summary>
        Public Sub New(SerializedItem As String)
            Dim tmp() = Split(SerializedItem, "_#H#I#_")
            If tmp.Length = 2 Then
                ' Appending "" turns a Nothing part into an empty string before Trim, and Trim
                ' removes padding added around the separator.
                iHistoryKey = Trim(tmp(0) & "")
                iHistoryDesc = Trim(tmp(1) & "")
            End If

        End Sub

        Public Property HistoryKey As String
            Get
                Return iHistoryKey
            End Get
            Set(value As String)
                iHistoryKey = value
            End Set
        End Property

        Public Property HistoryDesc As String
            Get
                Return iHistoryDesc
            End Get
            Set(value As String)
                iHistoryDesc = value
            End Set
        End Property

        ''' <summary>
        ''' Joins key and description with the same separator that the string constructor splits on,
        ''' so the two form a round trip when neither part contains that separator.
        ''' </summary>
        Public ReadOnly Property SerializedItem As String
            Get
                Return iHistoryKey & "_#H#I#_" & iHistoryDesc
            End Get
        End Property

        ''' <summary>
        ''' True when the key still holds its default, either because no key was given or because it
        ''' was set back to "NOGROUP_KEY".
        ''' </summary>
        Public ReadOnly Property IsNoGroup As Boolean
            Get
                If iHistoryKey = "NOGROUP_KEY" Then
                    Return True
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The key is expected in HistoryKey's layout, with the car type at segment 2. Val reads
        ''' the leading number, so "HKEY_3_5_10_20" gives 5. Keys with five or fewer segments return
        ''' -1.
        ''' </summary>
        Public ReadOnly Property CarTypeID As Integer
            Get
                Dim tmp() = Split(iHistoryKey, "_")
                If tmp.Length > 4 Then
                    Return Val(tmp(2))
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Segment 3 holds the manufacturer ID, and any key with at least four segments is enough
        ''' to read it.
        ''' </summary>
        Public ReadOnly Property CarManuID As Integer
            Get
                Dim tmp() = Split(iHistoryKey, "_")
                If tmp.Length > 3 Then
                    Return Val(tmp(3))
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Segment 4 holds the model ID. For "HKEY_3_5_10_20" there are five segments, so this
        ''' returns 20.
        ''' </summary>
        Public ReadOnly Property CarModelID As Integer
            Get
                Dim tmp() = Split(iHistoryKey, "_")
                If tmp.Length > 4 Then
                    Return Val(tmp(4))
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Segment 5 holds the engine ID, so at least six segments are needed, otherwise -1.
        ''' </summary>
        Public ReadOnly Property CarEngineID As Integer
            Get
                Dim tmp() = Split(iHistoryKey, "_")
                If tmp.Length > 5 Then
                    Return Val(tmp(5))
                Else
                    Return -1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Segment 8 is the last one HistoryKey writes, the IDSPZ value.
        ''' </summary>
        Public Property SPZId As Integer
            Get
                Try
                    Dim tmp() = Split(iHistoryKey, "_")
                    If tmp.Length > 4 Then
                        ' The guard checks for more than four segments, but index 8 needs nine.
                        ' Shorter keys raise an index error, which the Catch turns into -1.
                        Return Val(tmp(8))
                    Else
                        Return -1
                    End If
                Catch
                    Return -1
                End Try
            End Get
            Set(value As Integer)
                ' A key with nine or more segments is rebuilt from segments 0 to 7, each followed
                ' by "_", and then the new value. Anything after segment 8 is dropped. Example:
                ' "HKEY_3_5_10_20_-1_AB12__-1" with value 42 becomes "HKEY_3_5_10_20_-1_AB12__42".
                Dim tmp() = Split(iHistoryKey, "_")
                If tmp.Length > 8 Then
                    ' Each assignment goes through the HistoryKey property setter, which stores
                    ' straight into iHistoryKey.
                    HistoryKey = ""
                    For i As Integer = 0 To tmp.Length - 1
                        If i <> 8 Then
                            HistoryKey = HistoryKey & tmp(i) & "_"
                        Else
                            HistoryKey &= value
                            Exit For
                        End If
                    Next
                Else
                    ' Shorter keys get the value appended directly with no "_" in front, so the
                    ' result can only be read back as segment 8 when the key already ends in an
                    ' underscore after eight segments.
                    HistoryKey &= value
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A plain holder for an order's ID and total, with no checks on either value.
    ''' </summary>
    <Serializable()>
    Public Class GAOrderHeader

        Private _id As String

        Private _total As Decimal

        Public Property ID As String
            Get
                Return _id
            End Get
            Set(value As String)
                _id = value
            End Set
        End Property

        Public Property Total As Decimal
            Get
                Return _total
            End Get
            Set(value As Decimal)
                _total = value
            End Set
        End Property

        Public Sub New(id As String, total As Decimal)
            _id = id
            _total = total
        End Sub

    End Class

    ''' <summary>
    ''' A plain holder for one order line, linked to its header only by the OrderID string matching
    ''' GAOrderHeader.ID.
    ''' </summary>
    <Serializable()>
    Public Class GAOrderItem

        Private _orderId As String

        Private _sku As String

        Private _name As String

        Private _unitPrice As Decimal

        ''' <summary>
        ''' Declared as Decimal, so quantities may be fractional.
        ''' </summary>
        Private _quantity As Decimal

        Public Property OrderID As String
            Get
                Return _orderId
            End Get
            Set(value As String)
                _orderId = value
            End Set
        End Property

        Public Property SKU As String
            Get
                Return _sku
            End Get
            Set(value As String)
                _sku = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public Property UnitPrice As Decimal
            Get
                Return _unitPrice
            End Get
            Set(value As Decimal)
                _unitPrice = value
            End Set
        End Property

        Public Property Quantity As Decimal
            Get
                Return _quantity
            End Get
            Set(value As Decimal)
                _quantity = value
            End Set
        End Property

        Public Sub New(orderId As String, sku As String, name As String, unitPrice As Decimal, quantity As Decimal)
            _orderId = orderId
            _sku = sku
            _name = name
            _unitPrice = unitPrice
            _quantity = quantity
        End Sub

    End Class


    ''' <summary>
    ''' Three public integer fields with no rules of their own. The empty constructor leaves all
    ''' three at 0.
    ''' </summary>
    <Serializable()>
    Public Class CarBodyExcludeItem
        Public ID1 As Integer
        Public ID2 As Integer
        Public ID3 As Integer

        Public Sub New()

        End Sub

        Public Sub New(id1 As Integer, id2 As Integer, id3 As Integer)
            Me.ID1 = id1
            Me.ID2 = id2
            Me.ID3 = id3
        End Sub

    End Class

    ''' <summary>
    ''' For control CarSearchListStandard
    ''' </summary>	
    <Serializable()>
    Public Class EnhancedInfo_SPZ_List
        ''' <summary>
        ''' A Visual Basic Collection, so positional access is 1-based and keys are strings.
        ''' </summary>
        Private iList As New Collection

        Public Sub New()

        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return iList.Count()
            End Get
        End Property

        Public Sub Add(Item As EnhancedInfo_SPZ_ListItem)
            ' The integer ID is converted to a string key, so adding a second item with an ID
            ' already present is silently ignored. With the ID-less constructor's -1 that means
            ' only the first such item is kept.
            If Not iList.Contains(Item.ID) Then
                iList.Add(Item, Item.ID)
            End If
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As EnhancedInfo_SPZ_ListItem
            Get
                ' An Integer argument is read as a 1-based position, not as a key, which is why
                ' ItemByID converts to a string.
                Return iList(Index)
            End Get
        End Property

        Public ReadOnly Property ItemByID(ID As Integer) As EnhancedInfo_SPZ_ListItem
            Get
                If iList.Contains(ID) Then
                    ' CStr forces lookup by key, so ID 5 finds the item added with ID 5 rather
                    ' than the fifth item.
                    Return CType(iList(CStr(ID)), EnhancedInfo_SPZ_ListItem)
                End If

                ' A missing ID yields an empty item whose Valid is False, so callers test Valid
                ' instead of checking for Nothing.
                Return New EnhancedInfo_SPZ_ListItem()
            End Get
        End Property

        ReadOnly Property FilteredList(SPZ As String) As EnhancedInfo_SPZ_List
            Get
                Dim Res As New EnhancedInfo_SPZ_List()
                For i As Integer = 1 To Count
                    ' Spaces and hyphens are removed from both sides, and InStr with
                    ' CompareMethod.Text matches case-insensitively anywhere in SPZ, Description
                    ' or VIN. Each InStr gives a position or 0, so the Or is nonzero when any
                    ' field matches. Example: "ab-12" matches the SPZ "AB 123". An empty search
                    ' text matches every item, because InStr returns 1 for an empty search string.
                    If (InStr(Item(i).SPZ.Replace(" ", "").Replace("-", ""), SPZ.Replace(" ", "").Replace("-", ""), CompareMethod.Text) Or InStr(Item(i).Description.Replace(" ", "").Replace("-", ""), SPZ.Replace(" ", "").Replace("-", ""), CompareMethod.Text) Or InStr(Item(i).VIN.Replace(" ", "").Replace("-", ""), SPZ.Replace(" ", "").Replace("-", ""), CompareMethod.Text)) Then
                        Res.Add(Item(i))
                    End If
                Next
                Return Res
            End Get
        End Property

    End Class

    ''' <summary>
    ''' For control CarSearchListStandard
    ''' </summary>
    <Serializable()>
    Public Class SpzList
        Inherits SortedList(Of Integer, EnhancedInfo_SPZ_ListItem)

        ''' <summary>
        ''' The IndexerName gives this default property the name "Filter" for other .NET languages.
        ''' Results go into a new SpzList that is again keyed and sorted by item ID.
        ''' </summary>
        <System.Runtime.CompilerServices.IndexerName("Filter")>
        Default Public ReadOnly Property FilteredList(spz As String) As SpzList
            Get
                ' The search text is normalized once, before the loop, and matching follows the
                ' same rules as EnhancedInfo_SPZ_List.FilteredList.
                spz = spz.Replace(" ", "").Replace("-", "")
                Dim Res As New SpzList()
                For Each item As EnhancedInfo_SPZ_ListItem In Me.Values
                    If (InStr(item.SPZ.Replace(" ", "").Replace("-", ""), spz, CompareMethod.Text) Or InStr(item.Description.Replace(" ", "").Replace("-", ""), spz, CompareMethod.Text) Or InStr(item.VIN.Replace(" ", "").Replace("-", ""), spz, CompareMethod.Text)) Then
                        ' The source list already holds unique keys, so adding with the same IDs
                        ' cannot collide here.
                        Res.Add(item.ID, item)
                    End If
                Next
                Return Res
            End Get
        End Property

    End Class

    ''' <summary>For control CarSearchListStandard
    ''' </summary>
    <Serializable()>
    Public Class EnhancedInfo_SPZ_ListItem
        Private iID As Integer = -1
        Private iSPZ As String = ""
        Private iVIN As String = ""
        Private iDescription As String = ""
        ''' <summary>
        ''' Starts as an empty history item with Valid False, and each parameterized constructor
        ''' replaces it.
        ''' </summary>
        Private iHistoryItem As New SearchHistoryItem()

        Private iValid As Boolean = False

        Public Sub New(ID As Integer, SPZ As String, VIN As String, Description As String, HistoryItem As SearchHistoryItem)
            iID = ID
            iSPZ = SPZ
            iVIN = VIN
            iDescription = Description
            iHistoryItem = HistoryItem
            iValid = True
        End Sub

        Public Sub New(SPZ As String, VIN As String, Description As String, HistoryItem As SearchHistoryItem) 'Without ID!
            iID = -1
            iSPZ = SPZ
            iVIN = VIN
            iDescription = Description
            iHistoryItem = HistoryItem
            iValid = True
        End Sub

        ''' <summary>
        ''' This is the not-found placeholder that ItemByID returns, and its Valid is False.
        ''' </summary>
        Public Sub New()
            iValid = False
        End Sub

        Public ReadOnly Property ID As Integer
            Get
                Return iID
            End Get
        End Property

        Public Property SPZ As String
            Get
                Return iSPZ
            End Get
            Set(value As String)
                iSPZ = value
            End Set
        End Property

        Public Property VIN As String
            Get
                Return iVIN
            End Get
            Set(value As String)
                iVIN = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return iDescription
            End Get
            Set(value As String)
                iDescription = value
            End Set
        End Property

        Public ReadOnly Property HistoryItem As SearchHistoryItem
            Get
                Return iHistoryItem
            End Get
        End Property

        Public ReadOnly Property Valid As Boolean
            Get
                Return iValid
            End Get
        End Property

    End Class


    ''' <summary>For caching of history data over processcache in controls CarSearchListStandard
    ''' </summary>
    <Serializable()>
    Public Class SpzHistoryList : Inherits List(Of EnhancedInfo_SPZ_HistoryListItem)

        ''' <summary>
        ''' Contains history info translated to Spz
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

    ''' <summary>For caching of history data over processcache in controls CarSearchListStandard
    ''' </summary>
    <Serializable()>
    Public Class EnhancedInfo_SPZ_HistoryList
        ''' <summary>
        ''' As in EnhancedInfo_SPZ_List, this is a 1-based Collection with string keys.
        ''' </summary>
        Private iList As New Collection

        ''' <summary>
        ''' The property has no declared type, so Count comes back as Object.
        ''' </summary>
        Public ReadOnly Property Count
            Get
                Return iList.Count()
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As EnhancedInfo_SPZ_HistoryListItem
            Get
                Return iList(Index)
            End Get
        End Property

        Public Sub Add(Item As EnhancedInfo_SPZ_HistoryListItem)
            ' The "KEY_" prefix makes each key a non-numeric string. A repeated ID is skipped, so
            ' the first item added for an ID stays.
            If Not iList.Contains("KEY_" & Item.ID) Then
                iList.Add(Item, "KEY_" & Item.ID)
            End If
        End Sub

    End Class

End Namespace
