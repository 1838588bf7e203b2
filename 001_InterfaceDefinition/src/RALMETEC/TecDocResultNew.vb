' Collects TecDocItem results and keeps a parallel TecDocArticleSelectorListNew holding one
' TecDocArticleNew built from each item. Add, Add2 and AddOem have identical bodies. Each appends
' to both lists, so Items and ArticleList stay in step only while entries go through these methods
' and not through the list returned by Items. The lookups scan Items in linear order.
Namespace RALMETEC
  ''' <summary>
  ''' Serializovateny this.item
  ''' </summary>
<Serializable()> _
  Public Class TecDocResultNew

    ''' <summary>
    ''' The field initialisers and the constructor both create fresh collections, so every instance
    ''' starts with empty, unshared lists.
    ''' </summary>
    Dim iList As New Generic.List(Of TecDocItem)
    Dim iArticleSelectorList As New TecDocArticleSelectorListNew(-1, -1)
    Dim iGenericArticleID As Integer = -1
    Public Status As ResultStatus = ResultStatus.OK
    Dim iResultTime As Long = 0

    Sub New()
      iList = New Generic.List(Of TecDocItem)
      iArticleSelectorList = New TecDocArticleSelectorListNew(-1, -1)
    End Sub

    Public Sub Add(Item As TecDocItem)
      iList.Add(Item)
      iArticleSelectorList.Articles.Add(New TecDocArticleNew(Item.ArticleID, Item.ArticleNo, Item.ArticleName, Item.BrandID, Item.BrandName, Item.ArticleSearchNo, Item.GenericArticleID))
    End Sub
    Public Sub Add2(Item As TecDocItem)
      iList.Add(Item)
      iArticleSelectorList.Articles.Add(New TecDocArticleNew(Item.ArticleID, Item.ArticleNo, Item.ArticleName, Item.BrandID, Item.BrandName, Item.ArticleSearchNo, Item.GenericArticleID))
    End Sub

    Public Sub AddOem(Item As TecDocItem)
      iList.Add(Item)
      iArticleSelectorList.Articles.Add(New TecDocArticleNew(Item.ArticleID, Item.ArticleNo, Item.ArticleName, Item.BrandID, Item.BrandName, Item.ArticleSearchNo, Item.GenericArticleID))
    End Sub

    Public Property GenericArticleID As Integer
      Set(value As Integer)
        Me.iGenericArticleID = value
      End Set
      Get
        Return iGenericArticleID
      End Get
    End Property

    Public ReadOnly Property Items As Generic.List(Of TecDocItem)
      Get
        Return Me.iList
      End Get
    End Property

    ''' <summary>
    ''' This returns the first item whose ArticleID matches, or Nothing when there is no match.
    ''' </summary>
    Default Public ReadOnly Property ItemByArticleID(ArticleID As Integer) As TecDocItem
      Get
        If Me.iList.Count >= 1 Then
          For Each item In iList
            If item.ArticleID = ArticleID Then Return item
          Next
        End If
        Return Nothing
      End Get
    End Property


    Public Property ResultTime As Long
      Set(value As Long)
        Me.iResultTime = value
      End Set
      Get
        Return iResultTime
      End Get
    End Property

    ''' <summary>
    ''' This counts distinct ArticleName values using List.Contains equality, which is
    ''' case-sensitive for strings. For example, "Filter", "Filter", "Pad" gives 2.
    ''' </summary>
    Public ReadOnly Property ArticleNamesCount As Integer
      Get
        Dim iStringList As New Generic.List(Of String)
        For Each item In Items
          If Not iStringList.Contains(item.ArticleName) Then iStringList.Add(item.ArticleName)
        Next
        Return iStringList.Count
      End Get
    End Property

    Public ReadOnly Property ArticleList As TecDocArticleSelectorListNew
      Get
        Return Me.iArticleSelectorList
      End Get
    End Property

    ''' <summary>
    ''' The new result is filled through Add, so its ArticleList matches its Items. Status,
    ''' ResultTime and GenericArticleID are not copied and stay at OK, 0 and -1.
    ''' </summary>
    ReadOnly Property ResultByGenericArticleID(TecDocNameID As Integer) As TecDocResultNew
      Get
        Dim iNewResult As New TecDocResultNew
        For Each item In Items
          If item.GenericArticleID = TecDocNameID Then
            iNewResult.Add(item)
          End If
        Next
        Return iNewResult
      End Get
    End Property


  End Class
End Namespace
