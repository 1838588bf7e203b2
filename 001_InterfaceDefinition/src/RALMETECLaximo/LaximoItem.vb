' Serializable data holder for one item with a code, brand, name and a Quality number.
Namespace RALMETECLaximo
    <Serializable()> _
    Public Class LaximoItem
        Public Property Code As String
        Public Property Brand As String
        Public Property BrandID As Int32
        Public Property Name As String
        Public Property Quality As Double

        ''' <summary>
        ''' Leaves every property at its default, for callers that fill the properties afterwards.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(code As String, brand As String, brandID As Int32, name As String, quality As Double)
            Me.Code = code
            Me.Brand = brand
            Me.BrandID = brandID
            Me.Name = name
            Me.Quality = quality
        End Sub
    End Class
End Namespace
