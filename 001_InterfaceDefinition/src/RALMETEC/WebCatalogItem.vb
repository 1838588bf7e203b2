' Wraps one catalogue article for the web catalogue. It holds TecDoc, Laximo, own-catalogue, cross
' and detail records together with a source type, and derives display values from them. Number,
' Brand, Name, GetName and NameFunction first branch on the source type. For some sources they
' then branch on a PriorizedInformationSources value and on the records' Valid flags to choose
' which record supplies the text. CrossItemList keeps CrossItem values keyed by IDOem, and the
' small classes at the end only hold data.
Imports InterfaceDefinition.RALMETEC.WebCatalogItem
Imports InterfaceDefinition.Enums

Namespace RALMETEC
    <Serializable>
    Public Class WebCatalogItem

#Region "--- Declaration"

        ''' <summary>
        ''' Chooses which branch the numbering, brand and naming members take. A source that a
        ''' member's Select does not name falls to that member's final branch: Number gives
        ''' KodSkupiny, Brand gives an empty string, and the name members give CatalogItem.Nazev
        ''' untrimmed. Allstar, GeneiTop, BARCODE and _NA land there in all of them, and Laximo does
        ''' in the name members.
        ''' </summary>
        <Serializable>
        Public Enum WebCatalogItemSourceType
            _NA = -1
            TecDoc = 1
            System = 2
            SystemCross = 3
            ACI = 4
            Allstar = 5
            Karosarsky = 6
            Alrerex = 7
            Laximo = 8
            GeneiTop = 999
            BARCODE = 1000

        End Enum

#End Region

        ''' <summary>
        ''' Stays _NA for the parameterless constructor and the constructor that takes only a
        ''' CatalogItem, so those items always take the final branches described on the enum.
        ''' </summary>
        Private iItemSourceType As WebCatalogItemSourceType = WebCatalogItemSourceType._NA
        ''' <summary>
        ''' Each held record is created when the object is, so the members that fall back from one
        ''' record to another can read it without a Nothing check. The constructors then overwrite
        ''' only the records they are given.
        ''' </summary>
        Private iTecDocItem As New TecDocItem
        Private iLaximoItem As New InterfaceDefinition.RALMETECLaximo.LaximoItem
        Private iCatalogItem As New CatalogItem
        Private iCatalogItemDetail As New CatalogItemDetail
        Private iWebCatalogDetail As New WebCatalogItemDetail
        Private iProducts As New CatalogItemDetailResult_FullList
        Private iCrossItem As New CrossItem
        ''' <summary>
        ''' Unlike the other records this one starts as Nothing, so callers must check ParentItem
        ''' before reading through it.
        ''' </summary>
        Private iParentItem As WebCatalogItem = Nothing
        Private iTailGorupsCount As Integer = 0
        Private iViewTypeItem As ItemViewTypes = ItemViewTypes.DetailList
        Private iViewTypePrice As PriceViewTypes = PriceViewTypes.View_End_Customer
        Private iReturnsInfo As String = ""
        Private _Filtered As Boolean = False
        ''' <summary>
        ''' SetNew can only turn this on; nothing in this class turns it back off.
        ''' </summary>
        Private isNew As Boolean = False
        ''' <summary>
        ''' Only stored and returned through getLowLoad and setLowLoad; no member here reads it.
        ''' </summary>
        Private lowLoad As Boolean = False
        ''' <summary>
        ''' When True, the TecDoc branch of Name, GetName and NameFunction skips the path that
        ''' prefers TecDoc data and uses the catalogue name instead. NameFunction can still return
        ''' the TecDoc name here when UseSystemNamesDefault is False.
        ''' </summary>
        Public Property IsPostCross As Boolean = False

        Public ReadOnly Property ID As String
            Get
                ' Joins three keys. Without a cross record the default CrossItem contributes -1,
                ' so ArticleID 5 and IDSkupina 7 give "ID_5_7_-1". Unlike GetItemKey, this throws
                ' if any of the three records has been set to Nothing.
                Return "ID_" & iTecDocItem.ArticleID & "_" & CatalogItem.IDSkupina & "_" & CrossItem.IDOem
            End Get
        End Property

        Public ReadOnly Property IDElectro As String
            Get
                ' Puts the cross key first and adds the detail's IDProdukt. It uses the same -1
                ' default when no cross record was given, for example "ID_-1_7_" followed by the
                ' product id.
                Return "ID_" & CrossItem.IDOem & "_" & CatalogItem.IDSkupina & "_" & CatalogItemDetail.IDProdukt
            End Get
        End Property

#Region "--- Constructors"

        ''' <summary>
        ''' Keeps the default invalid CrossItem and gives CatalogItemDetail a new empty instance.
        ''' ItemSourceType is taken as given, so the caller decides whether the item acts as TecDoc,
        ''' Laximo or another source.
        ''' </summary>
        Public Sub New(ByVal iTecDoc As TecDocItem, ByVal iCatalog As CatalogItem, ByVal ItemType As WebCatalogItemSourceType)
            MyBase.New()

            Me.iTecDocItem = iTecDoc
            Me.iCatalogItem = iCatalog
            Me.iCatalogItemDetail = New CatalogItemDetail
            Me.iItemSourceType = ItemType

        End Sub

        ''' <summary>
        ''' TecDocItem keeps its default-constructed record here. Every member that falls back to
        ''' TecDocItem (Number, Brand and the names for the Laximo source type) reads that record
        ''' unless SetTecDocItem replaces it later.
        ''' </summary>
        Public Sub New(ByVal iLaximo As InterfaceDefinition.RALMETECLaximo.LaximoItem, ByVal iCatalog As CatalogItem, ByVal ItemType As WebCatalogItemSourceType)
            MyBase.New()

            Me.iLaximoItem = iLaximo
            Me.iCatalogItem = iCatalog
            Me.iCatalogItemDetail = New CatalogItemDetail
            Me.iItemSourceType = ItemType

        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' With the source left at _NA, Number returns the trimmed KodSkupiny, Brand returns "" and
        ''' the name members return CatalogItem.Nazev.
        ''' </summary>
        Public Sub New(ByVal iCatalog As CatalogItem)
            MyBase.New()

            Me.iCatalogItem = iCatalog
            Me.iItemSourceType = WebCatalogItemSourceType._NA

        End Sub

        Public Sub New(ByVal iCatalog As CatalogItem, ByVal ItemType As WebCatalogItemSourceType)
            MyBase.New()

            Me.iCatalogItem = iCatalog
            Me.iItemSourceType = ItemType

        End Sub

        ''' <summary>
        ''' The only constructor that accepts a cross record. With SystemCross, Number and Brand
        ''' prefer this record's KodOem and Znacka whenever it is Valid.
        ''' </summary>
        Public Sub New(ByVal iCatalog As CatalogItem, ByVal iCross As CrossItem, ByVal ItemType As WebCatalogItemSourceType)
            MyBase.New()

            Me.iCatalogItem = iCatalog
            Me.iCrossItem = iCross
            Me.iItemSourceType = ItemType

        End Sub

#End Region

#Region "--- Functions"

        Public Property FilteredIn As Boolean
            Set(value As Boolean)
                _Filtered = value
            End Set
            Get
                Return _Filtered
            End Get
        End Property

        ''' <summary>
        ''' No return type is declared, so the Boolean flag comes back boxed as Object.
        ''' </summary>
        Public Function GetNew()

            Return isNew

        End Function

        Public Sub SetNew()

            isNew = True

        End Sub

        Public Function GetItemKey() As String
            ' Builds the same string as ID but reads the TecDoc record through its property. Any
            ' exception, such as one of the records being Nothing, is turned into "", so callers
            ' must treat an empty key as "no key".
            Try
                Return "ID_" & TecDocItem.ArticleID & "_" & CatalogItem.IDSkupina & "_" & CrossItem.IDOem
            Catch ex As Exception
                Return ""
            End Try
        End Function

#End Region

#Region "--- Properties"

        Public Property ItemSourceType() As WebCatalogItemSourceType
            Get
                Return Me.iItemSourceType
            End Get
            Set(value As WebCatalogItemSourceType)
                Me.iItemSourceType = value
            End Set
        End Property

        Public ReadOnly Property TecDocItem() As TecDocItem
            Get
                Return Me.iTecDocItem
            End Get

        End Property

        Public ReadOnly Property LaximoItem() As InterfaceDefinition.RALMETECLaximo.LaximoItem
            Get
                Return Me.iLaximoItem
            End Get
        End Property

        ''' <summary>
        ''' TecDocItem is read-only, so this is the only way to swap the TecDoc record after
        ''' construction. Items built from Laximo or catalogue data need it to give their fallbacks
        ''' real TecDoc values.
        ''' </summary>
        Public Sub SetTecDocItem(tdi As TecDocItem)
            Me.iTecDocItem = tdi
        End Sub

        Public ReadOnly Property CatalogItem() As CatalogItem
            Get
                Return Me.iCatalogItem
            End Get

        End Property

        ''' <summary>
        ''' Replacing the cross record changes ID, IDElectro, GetItemKey and, for SystemCross items,
        ''' Number, Brand and the names.
        ''' </summary>
        Public Property CrossItem() As CrossItem
            Get
                Return Me.iCrossItem
            End Get
            Set(ByVal Value As CrossItem)
                Me.iCrossItem = Value
            End Set

        End Property

        Public Property CatalogItemDetail() As CatalogItemDetail
            Get
                Return Me.iCatalogItemDetail
            End Get
            Set(ByVal Value As CatalogItemDetail)
                Me.iCatalogItemDetail = Value
            End Set

        End Property

        Public Property Products() As CatalogItemDetailResult_FullList
            Get
                Return Me.iProducts
            End Get
            Set(ByVal Value As CatalogItemDetailResult_FullList)
                Me.iProducts = Value
            End Set

        End Property

        Public Property TechnicalInformations() As WebCatalogItemDetail
            Get
                Return Me.iWebCatalogDetail
            End Get
            Set(ByVal Value As WebCatalogItemDetail)
                Me.iWebCatalogDetail = Value
            End Set

        End Property

        Public Property ReturnsInfo() As String
            Get
                Return Me.iReturnsInfo
            End Get
            Set(ByVal Value As String)
                Me.iReturnsInfo = Value
            End Set

        End Property

        Public Property ParentItem() As WebCatalogItem
            Get
                Return Me.iParentItem
            End Get
            Set(ByVal Value As WebCatalogItem)
                Me.iParentItem = Value
            End Set

        End Property

        'Gets the item number in a suitable form depending on the source.
        Default Public ReadOnly Property Number(ByVal Type As InterfaceDefinition.Enums.PriorizedInformationSources) As String
            Get
                ' For TecDoc and Laximo the catalogue code wins only when the caller passes
                ' SystemIfExistElseTecDoc and the catalogue record is Valid. Any other preference
                ' returns the TecDoc ArticleNo even for a valid catalogue record. Laximo items
                ' read TecDocItem here as well.
                If iItemSourceType = RALMETEC.WebCatalogItem.WebCatalogItemSourceType.TecDoc Or iItemSourceType = RALMETEC.WebCatalogItem.WebCatalogItemSourceType.Laximo Then
                    If Type = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc Then
                        If iCatalogItem.Valid Then
                            Return Trim(iCatalogItem.KodSkupiny)
                        Else
                            Return Trim(TecDocItem.ArticleNo)
                        End If
                    Else
                        Return Trim(TecDocItem.ArticleNo)
                    End If

                ElseIf iItemSourceType = RALMETEC.WebCatalogItem.WebCatalogItemSourceType.ACI Then 'ACI
                    ' ACI, Karosarsky and Alrerex ignore Type: they return the catalogue code
                    ' whenever that record is Valid, otherwise the TecDoc ArticleNo.
                    If iCatalogItem.Valid Then
                        Return Trim(iCatalogItem.KodSkupiny)
                    Else
                        Return Trim(TecDocItem.ArticleNo)
                    End If
                ElseIf iItemSourceType = RALMETEC.WebCatalogItem.WebCatalogItemSourceType.Karosarsky Then
                    If iCatalogItem.Valid Then
                        Return Trim(iCatalogItem.KodSkupiny)
                    Else
                        Return Trim(TecDocItem.ArticleNo)
                    End If
                ElseIf iItemSourceType = RALMETEC.WebCatalogItem.WebCatalogItemSourceType.SystemCross Then
                    ' A valid cross record wins without looking at CatalogItem.Valid. For example,
                    ' a KodOem of " 123-A " is returned as "123-A". Otherwise the catalogue code
                    ' is returned.
                    If CrossItem.Valid Then
                        Return Trim(CrossItem.KodOem)
                    Else
                        Return Trim(CatalogItem.KodSkupiny)
                    End If
                ElseIf iItemSourceType = RALMETEC.WebCatalogItem.WebCatalogItemSourceType.Alrerex Then
                    If iCatalogItem.Valid Then
                        Return Trim(iCatalogItem.KodSkupiny)
                    Else
                        Return Trim(TecDocItem.ArticleNo)
                    End If
                Else
                    ' Reached by System, SystemCross-free sources such as Allstar, GeneiTop,
                    ' BARCODE and _NA, so all of them show the own catalogue code.
                    Return Trim(iCatalogItem.KodSkupiny)
                End If
            End Get
        End Property

        Public ReadOnly Property Brand(ByVal Type As InterfaceDefinition.Enums.PriorizedInformationSources) As String
            Get
                Select Case iItemSourceType
                    Case WebCatalogItemSourceType.TecDoc, WebCatalogItemSourceType.Laximo
                        If Type = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc Then
                            ' And evaluates both operands, so Znacka must be a real string even
                            ' when Valid is False. A valid catalogue record with an empty brand
                            ' still falls back to the TecDoc BrandName.
                            If CatalogItem.Valid And CatalogItem.Znacka.Length > 0 Then
                                Return Trim(Me.CatalogItem.Znacka)
                            Else
                                Return Trim(Me.TecDocItem.BrandName)
                            End If
                        Else
                            Return Trim(Me.TecDocItem.BrandName)
                        End If
                    Case WebCatalogItemSourceType.ACI
                        If CatalogItem.Valid And CatalogItem.Znacka.Length > 0 Then
                            Return Trim(Me.CatalogItem.Znacka)
                        Else
                            Return Trim(Me.TecDocItem.BrandName)
                        End If
                    Case WebCatalogItemSourceType.Karosarsky
                        If CatalogItem.Valid And CatalogItem.Znacka.Length > 0 Then
                            Return Trim(Me.CatalogItem.Znacka)
                        Else
                            Return Trim(Me.TecDocItem.BrandName)
                        End If
                    Case WebCatalogItemSourceType.SystemCross
                        ' Reads the field directly, which is the same record the CrossItem
                        ' property returns. Only a valid cross record supplies the brand;
                        ' otherwise the catalogue brand is used.
                        If CrossItem.Valid Then
                            Return Trim(iCrossItem.Znacka)
                        Else
                            Return Trim(Me.CatalogItem.Znacka)
                        End If
                    Case WebCatalogItemSourceType.System
                        Return Trim(Me.CatalogItem.Znacka)
                    ' Alrerex always shows the TecDoc brand, although Number and the names for
                    ' Alrerex prefer own data.
                    Case WebCatalogItemSourceType.Alrerex
                        Return Trim(Me.TecDocItem.BrandName)
                    ' Allstar, GeneiTop, BARCODE and _NA get an empty brand, even though Number
                    ' gives them the catalogue code.
                    Case Else
                        Return ""
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Matches Name except in the TecDoc branch. When the TecDoc path is skipped,
        ''' UseSystemNamesDefault decides whether a valid TecDoc name still comes before the
        ''' catalogue name.
        ''' </summary>
        Public Function NameFunction(ByVal Type As InterfaceDefinition.Enums.PriorizedInformationSources, UseSystemNamesDefault As Boolean) As String

            Select Case iItemSourceType
                Case WebCatalogItemSourceType.TecDoc
                    ' The catalogue name is used only when the TecDoc record is Valid, this is not
                    ' a post-cross item, the catalogue record is Valid, ZobrazNazevSkupiny or the
                    ' SystemIfExistElseTecDoc preference holds, and Nazev is not empty. Every
                    ' other case on this path gives the TecDoc ArticleName.
                    If Me.TecDocItem.Valid And Not IsPostCross Then
                        If Me.CatalogItem.Valid Then
                            If Me.CatalogItem.ZobrazNazevSkupiny Or Type = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc Then
                                If iCatalogItem.Nazev.Length > 0 Then
                                    Return Trim(Me.CatalogItem.Nazev)
                                Else
                                    Return Trim(Me.TecDocItem.ArticleName)
                                End If
                            Else
                                Return Trim(Me.TecDocItem.ArticleName)
                            End If
                        Else
                            Return Trim(Me.TecDocItem.ArticleName)
                        End If
                    Else
                        ' Example: with IsPostCross True and a valid TecDoc record, False here
                        ' returns the TecDoc ArticleName. True skips straight to the catalogue
                        ' Nazev, or "" when it is empty.
                        If Not UseSystemNamesDefault Then
                            If Me.TecDocItem.Valid Then
                                Return Trim(Me.TecDocItem.ArticleName)
                            End If
                        End If

                        If iCatalogItem.Nazev.Length > 0 Then
                            Return Trim(Me.CatalogItem.Nazev)
                        Else
                            Return ""
                        End If
                    End If

                ' The ACI, Karosarsky, Alrerex and Case Else results are returned untrimmed,
                ' unlike the other branches.
                Case WebCatalogItemSourceType.ACI
                    If iCatalogItem.Valid Then
                        Return (Me.CatalogItem.Nazev)
                    Else
                        Return (Me.TecDocItem.ArticleName)
                    End If

                Case WebCatalogItemSourceType.Karosarsky
                    If iCatalogItem.Valid Then
                        Return (Me.CatalogItem.Nazev)
                    Else
                        Return (Me.TecDocItem.ArticleName)
                    End If
                Case WebCatalogItemSourceType.SystemCross
                    ' SystemCross names prefer the catalogue record when it is Valid, the opposite
                    ' order from Number and Brand, which prefer the cross record.
                    If Me.CatalogItem.Valid Then
                        Return Trim(Me.CatalogItem.Nazev)
                    Else
                        Return Trim(Me.CrossItem.Nazev)
                    End If

                Case WebCatalogItemSourceType.System
                    Return Trim(Me.CatalogItem.Nazev)

                Case WebCatalogItemSourceType.Alrerex
                    If iCatalogItem.Valid Then
                        Return (Me.CatalogItem.Nazev)
                    Else
                        Return (Me.TecDocItem.ArticleName)
                    End If
                ' Laximo items also land here, so their name always comes from the catalogue
                ' record.
                Case Else
                    Return Me.CatalogItem.Nazev
            End Select

        End Function

        ''' <summary>
        ''' Differs from Name only in the TecDoc branch, where the catalogue name is preferred.
        ''' There it tries Nazev2 first, then a non-empty TecDoc ArticleName, then Nazev. For
        ''' example, an empty Nazev2 and an empty ArticleName yield the trimmed Nazev.
        ''' </summary>
        Public Function GetName(ByVal Type As InterfaceDefinition.Enums.PriorizedInformationSources) As String

            Select Case iItemSourceType
                Case WebCatalogItemSourceType.TecDoc
                    If Me.TecDocItem.Valid And Not IsPostCross Then
                        If Me.CatalogItem.Valid Then
                            If Me.CatalogItem.ZobrazNazevSkupiny Or Type = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc Then
                                If Me.CatalogItem.Nazev2.Length > 0 Then
                                    Return Trim(Me.CatalogItem.Nazev2)
                                Else
                                    If Me.TecDocItem.ArticleName.Length > 0 Then
                                        Return Trim(Me.TecDocItem.ArticleName)
                                    Else
                                        Return Trim(Me.CatalogItem.Nazev)
                                    End If
                                End If
                            Else
                                Return Trim(Me.TecDocItem.ArticleName)
                            End If
                        Else
                            Return Trim(Me.TecDocItem.ArticleName)
                        End If
                    Else
                        ' Reached when the TecDoc record is not Valid or the item is post-cross;
                        ' only the catalogue Nazev is considered.
                        If Me.CatalogItem.Nazev.Length > 0 Then
                            Return Trim(Me.CatalogItem.Nazev)
                        Else
                            Return ""
                        End If
                    End If

                Case WebCatalogItemSourceType.ACI
                    If Me.CatalogItem.Valid Then
                        Return Me.CatalogItem.Nazev
                    Else
                        Return Me.TecDocItem.ArticleName
                    End If

                Case WebCatalogItemSourceType.Karosarsky
                    If Me.CatalogItem.Valid Then
                        Return Me.CatalogItem.Nazev
                    Else
                        Return Me.TecDocItem.ArticleName
                    End If
                Case WebCatalogItemSourceType.SystemCross
                    If Me.CatalogItem.Valid Then
                        Return Trim(Me.CatalogItem.Nazev)
                    Else
                        Return Trim(Me.CrossItem.Nazev)
                    End If

                Case WebCatalogItemSourceType.System
                    Return Trim(Me.CatalogItem.Nazev)

                Case WebCatalogItemSourceType.Alrerex
                    If Me.CatalogItem.Valid Then
                        Return Me.CatalogItem.Nazev
                    Else
                        Return Me.TecDocItem.ArticleName
                    End If
                Case Else
                    Return Me.CatalogItem.Nazev
            End Select

        End Function

        ''' <summary>
        ''' Gives the same result as NameFunction called with UseSystemNamesDefault set to True, in
        ''' every branch.
        ''' </summary>
        Public ReadOnly Property Name(ByVal Type As InterfaceDefinition.Enums.PriorizedInformationSources) As String
            Get

                Select Case iItemSourceType
                    Case WebCatalogItemSourceType.TecDoc
                        If Me.TecDocItem.Valid And Not IsPostCross Then
                            If Me.CatalogItem.Valid Then
                                If Me.CatalogItem.ZobrazNazevSkupiny Or Type = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc Then
                                    If Me.CatalogItem.Nazev.Length > 0 Then
                                        Return Trim(Me.CatalogItem.Nazev)
                                    Else
                                        Return Trim(Me.TecDocItem.ArticleName)
                                    End If
                                Else
                                    Return Trim(Me.TecDocItem.ArticleName)
                                End If
                            Else
                                Return Trim(Me.TecDocItem.ArticleName)
                            End If
                        Else
                            If Me.CatalogItem.Nazev.Length > 0 Then
                                Return Trim(Me.CatalogItem.Nazev)
                            Else
                                Return ""
                            End If
                        End If

                    Case WebCatalogItemSourceType.ACI
                        If Me.CatalogItem.Valid Then
                            Return Me.CatalogItem.Nazev
                        Else
                            Return Me.TecDocItem.ArticleName
                        End If

                    Case WebCatalogItemSourceType.Karosarsky
                        If Me.CatalogItem.Valid Then
                            Return Me.CatalogItem.Nazev
                        Else
                            Return Me.TecDocItem.ArticleName
                        End If
                    Case WebCatalogItemSourceType.SystemCross
                        If Me.CatalogItem.Valid Then
                            Return Trim(Me.CatalogItem.Nazev)
                        Else
                            Return Trim(Me.CrossItem.Nazev)
                        End If

                    Case WebCatalogItemSourceType.System
                        Return Trim(Me.CatalogItem.Nazev)

                    Case WebCatalogItemSourceType.Alrerex
                        If Me.CatalogItem.Valid Then
                            Return Me.CatalogItem.Nazev
                        Else
                            Return Me.TecDocItem.ArticleName
                        End If
                    Case Else
                        Return Me.CatalogItem.Nazev
                End Select

            End Get
        End Property

        ''' <summary>
        ''' Only stored and returned; nothing in this class uses the count.
        ''' </summary>
        Public Property TailGorupsCount() As Integer
            Get

                Return iTailGorupsCount

            End Get
            Set(ByVal value As Integer)

                iTailGorupsCount = value

            End Set
        End Property

        ''' <summary>
        ''' Defaults to DetailList. It is stored for callers; no member here reads it.
        ''' </summary>
        Public Property ViewTypeItem() As ItemViewTypes
            Get

                Return iViewTypeItem

            End Get
            Set(ByVal value As ItemViewTypes)

                iViewTypeItem = value

            End Set
        End Property

        ''' <summary>
        ''' Defaults to View_End_Customer and, like ViewTypeItem, is only stored here.
        ''' </summary>
        Public Property ViewTypePrice() As PriceViewTypes
            Get

                Return iViewTypePrice

            End Get
            Set(ByVal value As PriceViewTypes)

                iViewTypePrice = value

            End Set
        End Property
        ''' <summary>
        ''' Declared as Object, but SetIsReplacement only stores Booleans, so the conversion on
        ''' return in GetIsReplacement always has a Boolean to convert.
        ''' </summary>
        Private IsReplacement As Object = False
        Public Function GetIsReplacement() As Boolean
            Return IsReplacement
        End Function
        Public Sub SetIsReplacement(value As Boolean)
            IsReplacement = value
        End Sub
        Public Function getLowLoad() As Boolean
            Return lowLoad
        End Function
        Public Sub setLowLoad(value As Boolean)
            lowLoad = value
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Pairs an OE code with a brand id. The -1 and empty defaults are overwritten by the only
    ''' constructor.
    ''' </summary>
    <Serializable>
    Public Class ElectroCrossItem

        Property OE As String = String.Empty
        Property BrandID As Integer = -1

        Sub New(oe As String, brandID As Integer)

            Me.OE = oe
            Me.BrandID = brandID

        End Sub

    End Class

    ''' <summary>
    ''' Read-only after construction. Valid becomes True only through the full constructor, and the
    ''' parameterless one leaves IDOem at -1 with empty texts.
    ''' </summary>
    <Serializable>
    Public Class CrossItem
        Private iIDOem As Integer = -1
        Private iKodOem As String = ""
        Private iZnacka As String = ""
        Private iNazev As String = ""
        Private iNazev2 As String = ""
        Private iValid As Boolean = False

        Sub New(ByVal IDOem As Integer, ByVal KodOem As String, ByVal Nazev As String, ByVal Nazev2 As String, ByVal Znacka As String)
            MyBase.New()

            Me.iIDOem = IDOem
            Me.iKodOem = KodOem
            Me.iNazev = Nazev
            Me.iNazev2 = Nazev2
            Me.iZnacka = Znacka
            Me.iValid = True
        End Sub

        ''' <summary>
        ''' Creates the invalid placeholder that WebCatalogItem holds by default and that ItemByID
        ''' returns when nothing matches.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        Public ReadOnly Property Valid() As Boolean
            Get
                Return Me.iValid
            End Get
        End Property

        Public ReadOnly Property IDOem() As Integer
            Get
                Return Me.iIDOem
            End Get
        End Property

        Public ReadOnly Property KodOem() As String
            Get
                Return Me.iKodOem
            End Get
        End Property

        Public ReadOnly Property Znacka() As String
            Get
                Return Me.iZnacka
            End Get
        End Property

        Public ReadOnly Property Nazev() As String
            Get
                Return Me.iNazev
            End Get
        End Property

        Public ReadOnly Property Nazev2() As String
            Get
                Return Me.iNazev2
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Stores cross records with at most one per IDOem. Items keep their insertion order and are
    ''' indexed from 1.
    ''' </summary>
    <Serializable>
    Public Class CrossItemList
        Implements IEnumerable, IEnumerator
        Private position As Integer = 0
        ''' <summary>
        ''' A Visual Basic Collection keyed by the string form of IDOem and indexed from 1.
        ''' </summary>
        Private iList As New Collection

#Region "--- List specific code"

        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returns the inner Collection itself. Adding through it skips the duplicate check and the
        ''' IDOem key that Add applies.
        ''' </summary>
        Public ReadOnly Property List As Collection
            Get
                Return iList
            End Get
        End Property

        Public Sub Add(ByVal item As Object)
            ' Anything that is not a CrossItem is ignored without an error. The CType makes the
            ' call resolve to the typed overload below.
            If TypeOf item Is CrossItem Then Add(CType(item, CrossItem))
        End Sub

        Public Sub Add(ByVal item As CrossItem)
            ' The first item with a given IDOem is kept and later ones are dropped. For example,
            ' two items with IDOem 42 leave one entry, and two invalid placeholders with -1 also
            ' collapse to one.
            If Not iList.Contains(CStr(item.IDOem)) Then iList.Add(item, CStr(item.IDOem))
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As CrossItem
            Get
                ' Positional and 1-based: index 1 is the first item, and 0 or anything above Count
                ' makes the Collection throw.
                Return iList(index)
            End Get
        End Property

        Public ReadOnly Property ItemByID(idOem As Integer) As CrossItem
            Get
                ' Scans in insertion order instead of using the key. It never returns Nothing, so
                ' callers test Valid on the result.
                For Each vCI As CrossItem In iList
                    If vCI.IDOem = idOem Then Return vCI
                Next
                'Not found, return a CrossItem with invalid values
                Return New CrossItem
            End Get
        End Property

        'Enumerator
        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext

            ' Current reads iList(position) from the 1-based Collection, and position starts at 0.
            position += 1
            Return (position <= iList.Count)

        End Function 'MoveNext

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset

            ' Puts the cursor before the first item, so the next MoveNext moves it to index 1.
            position = 0

        End Sub 'Reset

        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                ' Reading this before the first MoveNext, or after MoveNext returns False, indexes
                ' outside the 1-based Collection and throws.
                Return iList(position)
            End Get

        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

            ' Hands out the Collection's own enumerator, so For Each never uses MoveNext, Current
            ' or position. Those members only apply when this object is driven directly as an
            ' IEnumerator, with a single shared cursor.
            Return iList.GetEnumerator

        End Function


#End Region 'List specific code

    End Class

    Public Class InformationAboutPaymentCollection
        Property Items As List(Of InformationAboutPaymentItem)
        Property IsValid As Boolean
        Public Sub New()
            ' Items is created here and is never Nothing unless a caller reassigns it. IsValid
            ' starts as False.
            Me.Items = New List(Of InformationAboutPaymentItem)
        End Sub
    End Class

    ''' <summary>
    ''' Holds only text fields, both Nothing until a caller assigns them.
    ''' </summary>
    Public Class InformationAboutPaymentItem
        Public Sub New()

        End Sub
        Property ConfirmDate As String
        Property Status As String
    End Class

    ''' <summary>
    ''' Holds only user fields; Id starts at 0 and the strings start as Nothing.
    ''' </summary>
    Public Class AppUser

        Sub New()

        End Sub

        Property Id As Integer
        Property Email As String
        Property ApplId As String

    End Class

    ''' <summary>
    ''' Holds only a file name, which is Nothing until a caller sets it.
    ''' </summary>
    Public Class PdfResult

        Public Sub New()

        End Sub

        Property PdfName As String

    End Class

End Namespace
