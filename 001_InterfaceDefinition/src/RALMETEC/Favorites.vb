' Serializable data holders, most of them set by their constructors, with little logic of their
' own. FavoritesList and WebPageList keep their entries sorted by an integer key. BonusContract
' and ActionProgress set Valid to true only when built with their full data. MenuItem builds its
' own XML element, and MenuItemsList gathers those elements under one parent element. Every
' element comes from the XmlDocument the caller passes in.
Namespace RALMETEC
  <Serializable()> _
  Public Class FavoriteItem

    '    <ID: Integer> <Nazev: String> 
    Public Property ID() As Integer = -1
    Public Property Name() As String = String.Empty

    Public Sub New(id As Integer, name As String)
      Me.ID = id
      Me.Name = name
    End Sub
  End Class
  ''' <summary>
  ''' The key of each entry is given by whoever adds it, and nothing here forces it to match the
  ''' FavoriteItem's ID.
  ''' </summary>
  <Serializable()> _
  Public Class FavoritesList
    Inherits Generic.SortedList(Of Integer, FavoriteItem)

    ''' <summary>
    ''' This stays -1 only if the value is assigned later, because the sole constructor overwrites
    ''' it.
    ''' </summary>
    Public Property CarType() As Integer = -1

    Public Sub New(carType As Integer)
      Me.CarType = carType
    End Sub

    ''' <summary>
    ''' SortedList keeps its keys in ascending order, so keys added as 7, 3, 5 come back as 3, 5, 7.
    ''' The result is a new list, so changing it does not change this collection, and an empty
    ''' collection gives an empty list.
    ''' </summary>
    Public Function ToListOfInt() As Generic.List(Of Integer)
      Dim iList As New Generic.List(Of Integer)
      For Each fav As Integer In Me.Keys
        iList.Add(fav)
      Next
      Return iList
    End Function

  End Class


  <Serializable()> _
  Public Class BonusContract

    ''' <summary>
    ''' No member has a setter, so these values are fixed once a constructor has run.
    ''' </summary>
    Private _valid As Boolean = False
    Private _partnerID As Integer = -1
    Private _period As Integer = 1
    Private _plan As Integer = 0
    Private _fulfilled As Integer = 0
    Private _bonus As Integer = 0

    ''' <summary>
    ''' Only the partner is known here, so Valid stays false and the other fields keep their
    ''' defaults: period 1, plan 0, fulfilled 0, bonus 0.
    ''' </summary>
    Public Sub New(partnerID As Integer)
      Me._partnerID = partnerID
      Me._valid = False
    End Sub

    ''' <summary>
    ''' Supplying the full figures is the only way to get Valid true.
    ''' </summary>
    Public Sub New(partnerID As Integer, period As Integer, plan As Integer, fulfilled As Integer, bonus As Integer)
      Me._valid = True
      Me._partnerID = partnerID
      Me._period = period
      Me._plan = plan
      Me._fulfilled = fulfilled
      Me._bonus = bonus
    End Sub

    ReadOnly Property Valid As Boolean
      Get
        Return Me._valid
      End Get
    End Property

    ReadOnly Property PartnerID As Integer
      Get
        Return Me._partnerID
      End Get
    End Property

    ReadOnly Property Period As Integer
      Get
        Return Me._period
      End Get
    End Property

    ReadOnly Property Plan As Integer
      Get
        Return Me._plan
      End Get
    End Property

    ReadOnly Property Fulfilled As Integer
      Get
        Return Me._fulfilled
      End Get
    End Property

    ReadOnly Property Bonus As Integer
      Get
        Return Me._bonus
      End Get
    End Property

  End Class

  <Serializable()> _
  Public Class ActionProgressItem

    Private _limit As Integer = 0
    Private _name As String = String.Empty
    Private _description As String = String.Empty

    ''' <summary>
    ''' All three values are fixed here, because the item exposes only read-only properties.
    ''' </summary>
    Public Sub New(limit As Integer, name As String, description As String)
      Me._limit = limit
      Me._name = name
      Me._description = description
    End Sub

    ReadOnly Property Limit As Integer
      Get
        Return Me._limit
      End Get
    End Property

    ReadOnly Property Name As String
      Get
        Return Me._name
      End Get
    End Property

    ReadOnly Property Desciption As String
      Get
        Return Me._description
      End Get
    End Property

  End Class

  <Serializable()> _
  Public Class ActionProgress

    Private _id As Integer = -1
    Private _title As String = String.Empty
    Private _description As String = String.Empty
    Private _items As New Generic.List(Of ActionProgressItem)
    Private _points As Integer = 0
    Private _valid As Boolean = False

    ''' <summary>
    ''' This builds an empty record with Valid false and no items.
    ''' </summary>
    Public Sub New()
      Me._id = -1
      Me._title = String.Empty
      Me._description = String.Empty
      Me._items = New Generic.List(Of ActionProgressItem)
      Me._points = 0
      Me._valid = False
    End Sub

    ''' <summary>
    ''' Valid becomes true, but Items starts empty, so callers fill it or replace it afterwards
    ''' through the Items setter.
    ''' </summary>
    Public Sub New(id As Integer, title As String, description As String, points As Integer)
      Me._id = id
      Me._title = title
      Me._description = description
      Me._items = New Generic.List(Of ActionProgressItem)
      Me._points = points
      Me._valid = True
    End Sub

    ReadOnly Property ID As Integer
      Get
        Return Me._id
      End Get
    End Property

    ReadOnly Property Title As String
      Get
        Return Me._title
      End Get
    End Property

    ReadOnly Property Desciption As String
      Get
        Return Me._description
      End Get
    End Property

    ''' <summary>
    ''' This is the only member that can be written after construction, and the setter swaps in the
    ''' caller's list object.
    ''' </summary>
    Property Items As Generic.List(Of ActionProgressItem)
      Get
        Return Me._items
      End Get
      Set(value As Generic.List(Of ActionProgressItem))
        Me._items = value
      End Set
    End Property

    ReadOnly Property Points As Integer
      Get
        Return Me._points
      End Get
    End Property

    ReadOnly Property Valid As Boolean
      Get
        Return Me._valid
      End Get
    End Property

  End Class


  <Serializable()> _
  Public Class MenuItem
    Public Property Title() As String = String.Empty
    Public Property Tooltip() As String = String.Empty
    Public Property Seo() As String = String.Empty
    Public Property Url() As String = String.Empty
    Public Property Image() As String = String.Empty
    Public Property ID() As String = String.Empty
    Public Property IDParent() As String = String.Empty

    ''' <summary>
    ''' Image, ID and IDParent keep their empty-string defaults unless the seven-argument
    ''' constructor is used.
    ''' </summary>
    Public Sub New(title As String, tooltip As String, seo As String, url As String)
      Me.Title = title
      Me.Tooltip = tooltip
      Me.Seo = seo
      Me.Url = url
    End Sub

    Public Sub New(title As String, tooltip As String, seo As String, url As String, Image As String)
      Me.Title = title
      Me.Tooltip = tooltip
      Me.Seo = seo
      Me.Url = url
      Me.Image = Image
    End Sub

    Public Sub New(title As String, tooltip As String, seo As String, url As String, Image As String, id As String, IDParent As String)
      Me.Title = title
      Me.Tooltip = tooltip
      Me.Seo = seo
      Me.Url = url
      Me.Image = Image
      Me.ID = id
      Me.IDParent = IDParent
    End Sub

    ''' <summary>
    ''' The element is created through doc but not attached to it, so the caller must append it. ID
    ''' and Parent are assigned as raw inner XML, while the text fields pass through
    ''' InterfaceFunctions.RemoveCDataEnd and are wrapped in CDATA.
    ''' </summary>
    Public Function ToXml(doc As Xml.XmlDocument) As Xml.XmlElement
      Dim newElement As Xml.XmlElement = doc.CreateElement("MenuItem")

      Dim newID As Xml.XmlElement = doc.CreateElement("ID")
      newID.InnerXml = Me.ID
      newElement.AppendChild(newID)

      Dim newTitle As Xml.XmlElement = doc.CreateElement("Title")
      newTitle.InnerXml = "<![CDATA[" & InterfaceFunctions.RemoveCDataEnd(Title) & "]]>"
      newElement.AppendChild(newTitle)

      Dim newTooltip As Xml.XmlElement = doc.CreateElement("Tooltip")
      newTooltip.InnerXml = "<![CDATA[" & InterfaceFunctions.RemoveCDataEnd(Tooltip) & "]]>"
      newElement.AppendChild(newTooltip)

      Dim newLink As Xml.XmlElement = doc.CreateElement("Url")
      ' The Seo value wins over Url when it is not empty, and it always gets a leading slash. For
      ' example, Seo "contact" gives "/contact", "/contact" stays as it is, and an empty Seo falls
      ' back to Url.
      newLink.InnerXml = "<![CDATA[" & InterfaceFunctions.RemoveCDataEnd(IIf(String.IsNullOrEmpty(Me.Seo), Me.Url, IIf(Me.Seo.StartsWith("/"), Me.Seo, "/" & Me.Seo))) & "]]>"
      newElement.AppendChild(newLink)

      Dim newImage As Xml.XmlElement = doc.CreateElement("Image")
      newImage.InnerXml = "<![CDATA[" & InterfaceFunctions.RemoveCDataEnd(Image) & "]]>"
      newElement.AppendChild(newImage)

      Dim iParent As Xml.XmlElement = doc.CreateElement("Parent")
      iParent.InnerXml = Me.IDParent
      newElement.AppendChild(iParent)

      Return newElement
    End Function

  End Class

  <Serializable()> _
  Public Class MenuItemsList
    Inherits Generic.List(Of MenuItem)

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The caller names the wrapper element, children follow the list order, and an empty list
    ''' gives an empty element.
    ''' </summary>
    Public Function ToXml(doc As Xml.XmlDocument, elementName As String) As Xml.XmlElement
      Dim newElement As Xml.XmlElement = doc.CreateElement(elementName)
      For Each item As MenuItem In Me
        newElement.AppendChild(item.ToXml(doc))
      Next
      Return newElement
    End Function

  End Class

  <Serializable()> _
  Public Class SeoInfo
    ''' <summary>
    ''' The parameterless constructor leaves ID at -1 and Lang at CZ, while Jkpov, Dodal and SeoType
    ''' keep their type defaults.
    ''' </summary>
    Public Property ID() As Integer = -1
    Public Property Lang() As Enums.Languages = Enums.Languages.CZ
    Public Property Jkpov() As String
    Public Property Dodal() As String
    Public Property SeoType() As SEOType

    Public Sub New()

    End Sub

    Public Sub New(id As Integer, Lang As Enums.Languages)
      Me.ID = id
      Me.Lang = Lang
    End Sub
  End Class

  <Serializable()> _
  Public Class WebPage
    Public Property ID() As Integer = -1
    Public Property Title() As String = String.Empty
    Public Property Seo() As String = String.Empty
    Public Property Content() As String = String.Empty

    Public Sub New()

    End Sub

    Public Sub New(id As Integer, title As String, seo As String, content As String)
      Me.ID = id
      Me.Title = title
      Me.Seo = seo
      Me.Content = content
    End Sub

  End Class

  ''' <summary>
  ''' Pages are ordered by their integer key, which is supplied separately from WebPage.ID.
  ''' </summary>
  <Serializable()> _
  Public Class WebPageList
    Inherits Generic.SortedList(Of Integer, WebPage)
  End Class

End Namespace
