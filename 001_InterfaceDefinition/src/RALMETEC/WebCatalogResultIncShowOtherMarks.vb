' Bundles a WebCatalogResult with a ShowOtherMarks flag in one serializable object.
Namespace RALMETEC
    <Serializable()>
    Public Class WebCatalogResultIncShowOtherMarks

        ''' <summary>
        ''' A new instance holds a fresh WebCatalogResult rather than Nothing, with the flag off.
        ''' </summary>
        Public Sub New()
            Me.WebCatalogResult = New WebCatalogResult
            Me.ShowOtherMarks = False
        End Sub

        Public Property WebCatalogResult As WebCatalogResult

        Public Property ShowOtherMarks As Boolean

    End Class

End Namespace
