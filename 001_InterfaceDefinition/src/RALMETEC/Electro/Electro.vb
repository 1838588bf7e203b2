' Defines serializable records for electro parts: items of type OE, group or product stored in a
' string-keyed sorted list, with views that select items by type. It also defines a result wrapper
' that reports status through a numeric code, and item details carrying parameters and a nested
' list of further details. Tail group records and image records round out the file.
Namespace RALMETEC.Electro

#Region "Zbozi"

    <Serializable>
    Public Class Item
        Public Property ItemType As Enums.ElectroItemType = Enums.ElectroItemType.OE
        Public Property ID As Integer = -1
        Public Property Number As String = String.Empty
        Public Property NumberEx As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property BrandName As String = String.Empty
        Public Property Parts As Integer = 0

        ''' <summary>
        ''' Joins the numeric enum value, Number and ID with underscores, so Number "AB1" and ID 5
        ''' give the type value followed by "_AB1_5". Items that share type, number and ID get the
        ''' same key.
        ''' </summary>
        Public ReadOnly Property Key As String
            Get
                Return String.Format("{0}_{1}_{2}", CInt(ItemType), Number, ID)
            End Get
        End Property

        ''' <summary>
        ''' IIf returns Object, which is converted to String here; every type other than OE yields
        ''' an empty string.
        ''' </summary>
        Public Overloads ReadOnly Property ItemTypeText As String
            Get
                Return IIf(ItemType = Enums.ElectroItemType.OE, "OE", "")
            End Get
        End Property

        Public Sub New()

        End Sub

        Public Sub New(itemType As Enums.ElectroItemType, id As Integer, oeNumber As String, oeNumberEx As String, name As String, brandName As String, parts As Integer)
            Me.ItemType = itemType
            Me.ID = id
            Me.Number = oeNumber
            Me.NumberEx = oeNumberEx
            Me.Name = name
            Me.BrandName = brandName
            Me.Parts = parts
        End Sub
    End Class

    <Serializable>
    Public Class ItemsList
        Inherits SortedList(Of String, Item)

        ''' <summary>
        ''' Rebuilt on every access. Maps "G_" or "P_" plus Number, "|" and BrandName to the item's
        ''' Key, so a group with Number "12" and brand "X" becomes "G_12|X". Items are visited in
        ''' the list's sorted key order, and the first item for each number and brand pair wins;
        ''' later duplicates are skipped. OE items are left out.
        ''' </summary>
        Public ReadOnly Property SystemItems As SortedList(Of String, String)
            Get
                Dim result As New SortedList(Of String, String)

                For Each item As Item In Me.Values
                    If item.ItemType = Enums.ElectroItemType.Group Then
                        Dim key As String = "G" & "_" & item.Number & "|" & item.BrandName
                        If result.ContainsKey(key) = False Then result.Add(key, item.Key)
                    ElseIf item.ItemType = Enums.ElectroItemType.Product Then
                        Dim key As String = "P" & "_" & item.Number & "|" & item.BrandName
                        If result.ContainsKey(key) = False Then result.Add(key, item.Key)
                    End If
                Next

                Return result
            End Get
        End Property

        ''' <summary>
        ''' Works like SystemItems but keeps only OE items, under an "OE_" prefix, so Number "12"
        ''' and brand "X" give "OE_12|X".
        ''' </summary>
        Public ReadOnly Property OeItems As SortedList(Of String, String)
            Get
                Dim result As New SortedList(Of String, String)

                For Each item As Item In Me.Values
                    If item.ItemType = Enums.ElectroItemType.OE Then
                        Dim key As String = "OE" & "_" & item.Number & "|" & item.BrandName
                        If result.ContainsKey(key) = False Then result.Add(key, item.Key)
                    End If
                Next

                Return result
            End Get
        End Property
    End Class

    ''' <summary>
    ''' With its defaults, a new result counts as OK and holds an empty item list.
    ''' </summary>
    <Serializable>
    Public Class ItemsListResult
        Public Property ResultCode As Integer = 0
        Public Property ResultDescription As String = ""
        Public Property Items As ItemsList = New ItemsList()

        Public ReadOnly Property IsOK As Boolean
            Get
                Return (ResultCode = 0)
            End Get
        End Property

        ''' <summary>
        ''' Only code -1 counts as empty; codes other than 0 and -1 are neither OK nor empty.
        ''' </summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return (ResultCode = -1)
            End Get
        End Property
    End Class

    <Serializable>
    Public Class ItemParameter
        Public Property Name As String = String.Empty
        Public Property Value As String = String.Empty
        Public Property Unit As String = String.Empty

        Public Sub New(name As String, value As String, unit As String)
            Me.Name = name
            Me.Value = value
            Me.Unit = unit
        End Sub
    End Class

    <Serializable>
    Public Class ItemParametersList
        Inherits List(Of ItemParameter)
    End Class

    ''' <summary>
    ''' The OE fields stay at -1 or empty unless the full constructor sets them. Products holds
    ''' further details of the same type, so details can nest to any depth.
    ''' </summary>
    <Serializable>
    Public Class ItemDetail
        Public Property ID As Integer = -1
        Public Property Code As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property BrandName As String = String.Empty
        Public Property OEID As Integer = -1
        Public Property OECode As String = String.Empty
        Public Property OEName As String = String.Empty
        Public Property OEBrandName As String = String.Empty
        Public Property Quantity As Decimal = 0.0
        Public Property Parameters As ItemParametersList = New ItemParametersList
        Public Property Products As ItemDetailList = New ItemDetailList

        Public Sub New()

        End Sub

        Public Sub New(id As Integer, code As String, name As String, brandName As String, oeID As Integer, oeCode As String, oeName As String, oeBrandName As String, quantity As Decimal)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.BrandName = brandName
            Me.OEID = oeID
            Me.OECode = oeCode
            Me.OEName = oeName
            Me.OEBrandName = oeBrandName
            Me.Quantity = quantity
        End Sub
    End Class

    <Serializable>
    Public Class ItemDetailList
        Inherits List(Of ItemDetail)
    End Class

#End Region

#Region "Tail - Vyklapeci pera"

    <Serializable>
    Public Class TailGroup
        Public Property IDNazev As Integer = -1
        Public Property IDSkupina As Integer = -1
        Public Property IDOem As Integer = -1
        Public Property Nazev As String = String.Empty
        Public Property TailsCount As Integer = 0

        ''' <summary>
        ''' The arguments run idNazev, nazev, idSkupina, idOem, tailsCount, which is not the
        ''' property order, so positional calls must follow this signature.
        ''' </summary>
        Public Sub New(idNazev As Integer, nazev As String, idSkupina As Integer, idOem As Integer, tailsCount As Integer)
            Me.IDSkupina = idSkupina
            Me.IDOem = idOem
            Me.IDNazev = idNazev
            Me.Nazev = nazev
            Me.TailsCount = tailsCount
        End Sub
    End Class

    <Serializable>
    Public Class TailGroupsList
        Inherits List(Of TailGroup)
    End Class

#End Region

    ''' <summary>
    ''' Both values are fixed at construction, but Img hands back the stored array itself, so a
    ''' caller that changes its bytes changes this item.
    ''' </summary>
    <Serializable>
    Public Class ImageItem
        Private _FileName As String
        Private _Img As Byte()

        Public Sub New(fileName As String, img As Byte())
            _FileName = fileName
            _Img = img
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return _FileName
            End Get
        End Property

        Public ReadOnly Property Img As Byte()
            Get
                Return _Img
            End Get
        End Property
    End Class

    <Serializable>
    Public Class ImageItemList
        Inherits List(Of ImageItem)
    End Class

End Namespace
