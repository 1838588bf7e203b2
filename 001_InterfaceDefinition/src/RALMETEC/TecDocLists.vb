Namespace RALMETEC

    ''' <summary>
    ''' Articles of a TecDoc result in the order they were added (TecDocResultNew.ArticleList).
    ''' </summary>
    <Serializable()> Public Class TecDocArticleSelectorListNew
        ''' <summary>
        ''' Both IDs stay -1 when the parameterless constructor is used. The two-argument
        ''' constructor sets them and leaves Articles empty.
        ''' </summary>
        Public Property AssemblyGroupID As Integer = -1
        Public Property LinkingTargetID As Integer = -1
        ''' <summary>
        ''' Each instance gets its own empty list at construction, so Articles is not Nothing unless
        ''' a caller assigns it. A List keeps the order in which articles are appended.
        ''' </summary>
        Public Property Articles As New List(Of TecDocArticleNew)

        Public Sub New()
        End Sub

        Public Sub New(ByVal AssemblyGroupID As Integer, ByVal LinkingTargetID As Integer)
            Me.AssemblyGroupID = AssemblyGroupID
            Me.LinkingTargetID = LinkingTargetID
        End Sub
    End Class

    ''' <summary>
    ''' Only the seven-argument constructor is declared, so the type has no parameterless one and
    ''' each instance is built with all seven values. The -1 and empty-string initializers run first
    ''' and are then overwritten.
    ''' </summary>
    <Serializable()> Public Class TecDocArticleNew
        Public Property ArticleID As Integer = -1
        Public Property ArticleNo As String = ""
        Public Property ArticleName As String = ""
        Public Property BrandID As Integer = -1
        Public Property BrandName As String = ""
        Public Property ArticleSearchNo As String = ""
        Public Property GenericArticleID As Integer = -1

        Public Sub New(ByVal ArticleID As Integer, ByVal ArticleNo As String, ByVal ArticleName As String, ByVal BrandID As Integer, ByVal BrandName As String, ByVal ArticleSearchNo As String, ByVal GenericArticleID As Integer)
            Me.ArticleID = ArticleID
            Me.ArticleNo = ArticleNo
            Me.ArticleName = ArticleName
            Me.BrandID = BrandID
            Me.BrandName = BrandName
            Me.ArticleSearchNo = ArticleSearchNo
            Me.GenericArticleID = GenericArticleID
        End Sub
    End Class

    ' The web service envelopes in ClassesWS carry these lists; the library itself fills none of
    ' them, so they hold no members yet.
    <Serializable()> Public Class TecDocArticleSelectorListNewGrouped
    End Class

    ''' <summary>
    ''' Like the lists below it, this type has no members, so an instance carries no data when
    ''' serialized.
    ''' </summary>
    <Serializable()> Public Class ManufacturersList
    End Class

    <Serializable()> Public Class ModelGroupsList
    End Class

    <Serializable()> Public Class ModelsList
    End Class

    <Serializable()> Public Class TecDocEngineGroupsList
    End Class

    <Serializable()> Public Class TecDocEnginesList2
    End Class

    <Serializable()> Public Class TecDocSortimentGroups
    End Class

    <Serializable()> Public Class TecDocSortimentGroupsGrouped
    End Class

End Namespace
