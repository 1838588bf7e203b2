' Defines the WCF data contracts for the catalogue service: a Response carrying a status code and
' error text, the catalogue records Category, Item and ItemDetail, and wrapper classes that pair a
' payload in Value with a Response in Status. A caller builds the payload and a Response first,
' then passes both to the wrapper's constructor. Only members marked DataMember are serialized.
' DataContractSerializer runs neither constructors nor field initializers when it deserializes, so
' the defaults declared here apply only to objects built in code.
Namespace Alrerex

    <System.Runtime.Serialization.DataContractAttribute()> Public Class Response

        Public Sub New(ByVal Status As ClassesEL.ReponseStatus, ByVal ErrText As String)
            Me.Status = Status
            Me.ErrText = ErrText
        End Sub

        ''' <summary>
        ''' The constructor always overwrites this _NA default, so _NA only shows if code somewhere
        ''' else resets the field.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> Public Status As ClassesEL.ReponseStatus = ClassesEL.ReponseStatus._NA
        <System.Runtime.Serialization.DataMemberAttribute()> Public ErrText As String = ""
    End Class

    <System.Runtime.Serialization.DataContract()> Public Class Category
        ''' <summary>
        ''' Every constructor argument overwrites these defaults, so -1 and the empty strings never
        ''' survive construction in code.
        ''' </summary>
        <System.Runtime.Serialization.DataMember()> Public ID As Integer = -1
        <System.Runtime.Serialization.DataMember()> Public Name As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Folders As Integer = 0
        <System.Runtime.Serialization.DataMember()> Public Items As Integer = 0
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal folders As Integer, ByVal items As Integer)
            Me.ID = id
            Me.Name = name
            Me.Folders = folders
            Me.Items = items
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute()> Public Class CategoriesResponse
        ''' <summary>
        ''' The constructor replaces this new list with v, so passing Nothing leaves Value as
        ''' Nothing rather than an empty list.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> Public Value As New List(Of Category)
        <System.Runtime.Serialization.DataMemberAttribute()> Public Status As Response
        Public Sub New(ByVal v As List(Of Category), ByVal s As Response)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class

    <System.Runtime.Serialization.DataContract()> Public Class Item
        <System.Runtime.Serialization.DataMember()> Public ID As Integer = -1
        <System.Runtime.Serialization.DataMember()> Public Code As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Name As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Description As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Quantity As Double = 0.0
        <System.Runtime.Serialization.DataMember()> Public Order As Integer = 0
        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String, ByVal description As String, ByVal quantity As Double, ByVal order As Integer)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Description = description
            Me.Quantity = quantity
            Me.Order = order
        End Sub
    End Class

    <System.Runtime.Serialization.DataContract()> Public Class ItemDetail
        <System.Runtime.Serialization.DataMember()> Public ID As Integer = -1
        <System.Runtime.Serialization.DataMember()> Public Code As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Name As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Description As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Description2 As String = String.Empty
        <System.Runtime.Serialization.DataMember()> Public Quantity As Double = 0.0
        ''' <summary>
        ''' The constructor does not set this field, so it starts as an empty list and callers add
        ''' image strings after construction.
        ''' </summary>
        <System.Runtime.Serialization.DataMember()> Public Images As New List(Of String)
        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal name As String, ByVal description As String, ByVal description2 As String, ByVal quantity As Double)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            ' VB identifiers are case-insensitive, so Description and Description2 here resolve to
            ' the constructor parameters, not to the fields.
            Me.Description = Description
            Me.Description2 = Description2
            Me.Quantity = quantity
        End Sub
    End Class

    <System.Runtime.Serialization.DataContract()> Public Class ItemsResponse
        ''' <summary>
        ''' As in CategoriesResponse, v replaces this initial list, and passing Nothing gives a
        ''' Nothing Value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> Public Value As New List(Of Item)
        <System.Runtime.Serialization.DataMemberAttribute()> Public Status As Response
        Public Sub New(ByVal v As List(Of Item), ByVal s As Response)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute()> Public Class ItemDetailResponse
        <System.Runtime.Serialization.DataMemberAttribute()> Public Value As ItemDetail
        <System.Runtime.Serialization.DataMemberAttribute()> Public Status As Response
        Public Sub New(ByVal v As ItemDetail, ByVal s As Response)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class

    <System.Runtime.Serialization.DataContractAttribute()> Public Class ImageItemResponse
        ''' <summary>
        ''' The constructor stores the ImageItem as it is passed, so it is not copied.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> Public Value As RALMETEC.ImageItem
        <System.Runtime.Serialization.DataMemberAttribute()> Public Status As Response
        Public Sub New(ByVal v As RALMETEC.ImageItem, ByVal s As Response)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class


End Namespace
