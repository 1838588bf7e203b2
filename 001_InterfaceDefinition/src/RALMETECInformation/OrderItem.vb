' Defines an order line and a small stock record attached to it. OrderItem is a serializable set
' of line values that Order stores keyed by ID and groups by HistoryInfo.HistoryKey. Its three
' stock slots and its surcharge list are excluded from serialization and exist only in memory. A
' deserialization callback recreates the surcharge list so that Order.SaveToXMLExtension can still
' iterate it.
Imports System.Collections.Generic
Imports System.Runtime.Serialization

Namespace RALMETECInformation
  ''' <summary>
  ''' Stock level for one stock ID, attached to an order line through the PellanexSklad01..03
  ''' slots.
  ''' </summary>
  Public Class PellanexStock
    Public IDStock As System.Int32
    Public Value As System.Int32
    Public Sub New(idStock As System.Int32, value As System.Int32)
      Me.IDStock = idStock
      Me.Value = value
    End Sub
  End Class
  <Serializable()> Public Class OrderItem
    'POMOCNE INTERNI PROMENNE
    Private iID As Integer = -1
    ''' <summary>
    ''' -1 is the unset default for both numeric IDs, and the exports write it as "-1".
    ''' </summary>
    Private iIDSkupina As Integer = -1
    Private iIDProdukt As Integer = -1
    Private iKodSkupiny As String = ""
    Private iKodProduktu As String = ""
    Private iZnacka As String = ""
    Private iText As String = ""
    Private iMnozstvi As Double = 0
    Private iCena_Celkem_PoSleve As Double = 0
    Private iCena_Celkem_PoSleve_sDPH As Double = 0
    Private iSleva As Double = 0
    Private iStav As String = ""
    Private iDatumPrijeti As String = ""
    ''' <summary>
    ''' Each line starts with its own descriptor built from two empty strings, so Order.Add has a
    ''' HistoryInfo to read unless a caller assigns Nothing.
    ''' </summary>
    Private iHistoryInfo As New RALMETEC.SearchHistoryItemDescriptor("", "")
    ''' <summary>
    ''' Stock slots and surcharges are not serialized, so a deserialized item has Nothing in the
    ''' stock slots and an empty surcharge list.
    ''' </summary>
    <NonSerialized> Private iPellanexSklad01 As PellanexStock
    <NonSerialized> Private iPellanexSklad02 As PellanexStock
    <NonSerialized> Private iPellanexSklad03 As PellanexStock
    <NonSerialized> Private iPriplatek As New List(Of Double)

    ''' <summary>
    ''' Field initializers do not run for NonSerialized fields during deserialization, so iPriplatek
    ''' would otherwise be Nothing. Without this callback, AddPriplatek and the surcharge loop in
    ''' Order.SaveToXMLExtension would fail on a deserialized line.
    ''' </summary>
    <OnDeserialized>
    Private Sub OnDeserializedPriplatek(context As StreamingContext)
      If iPriplatek Is Nothing Then iPriplatek = New List(Of Double)
    End Sub

    ''' <summary>
    ''' Returns the live list, not a copy, so later AddPriplatek calls show up through a reference
    ''' obtained earlier.
    ''' </summary>
    Public Function GetPriplatek() As IReadOnlyList(Of Double)
      Return iPriplatek
    End Function

    ''' <summary>
    ''' Duplicates are kept, and the order of calls fixes the SurchargeN numbering in the XML
    ''' export.
    ''' </summary>
    Public Sub AddPriplatek(ByVal value As Double)
      iPriplatek.Add(value)
    End Sub

    Public Function GetPellanexSklad01() As PellanexStock
      Return iPellanexSklad01
    End Function
    Public Sub SetPellanexSklad01(value As PellanexStock)
      iPellanexSklad01 = value
    End Sub

    Public Function GetPellanexSklad02() As PellanexStock
      Return iPellanexSklad02
    End Function
    Public Sub SetPellanexSklad02(value As PellanexStock)
      iPellanexSklad02 = value
    End Sub

    Public Function GetPellanexSklad03() As PellanexStock
      Return iPellanexSklad03
    End Function
    Public Sub SetPellanexSklad03(value As PellanexStock)
      iPellanexSklad03 = value
    End Sub

    ''' <summary>
    ''' Order.Add keys the line by this value at the moment it is added. Changing it afterwards does
    ''' not rekey the stored entry, so ItemById finds the line only under the old ID.
    ''' </summary>
    Property ID() As Integer
      Get
        Return iID
      End Get
      Set(ByVal Value As Integer)
        iID = Value
      End Set
    End Property
    Property IDSkupina() As Integer
      Get
        Return iIDSkupina
      End Get
      Set(ByVal Value As Integer)
        iIDSkupina = Value
      End Set
    End Property
    Property IDProdukt() As Integer
      Get
        Return iIDProdukt
      End Get
      Set(ByVal Value As Integer)
        iIDProdukt = Value
      End Set
    End Property
    Property KodSkupiny() As String
      Get
        Return iKodSkupiny
      End Get
      Set(ByVal Value As String)
        iKodSkupiny = Value
      End Set
    End Property
    Property KodProduktu() As String
      Get
        Return iKodProduktu
      End Get
      Set(ByVal Value As String)
        iKodProduktu = Value
      End Set
    End Property
    Property Znacka() As String
      Get
        Return iZnacka
      End Get
      Set(ByVal Value As String)
        iZnacka = Value
      End Set
    End Property
    Property Text() As String
      Get
        Return iText
      End Get
      Set(ByVal Value As String)
        iText = Value
      End Set
    End Property
    Property Mnozstvi() As Double
      Get
        Return iMnozstvi
      End Get
      Set(ByVal Value As Double)
        iMnozstvi = Value
      End Set
    End Property
    Property Cena_Celkem_PoSleve() As Double
      Get
        Return iCena_Celkem_PoSleve
      End Get
      Set(ByVal Value As Double)
        iCena_Celkem_PoSleve = Value
      End Set
    End Property
    Property Cena_Celkem_PoSleve_sDPH() As Double
      Get
        Return iCena_Celkem_PoSleve_sDPH
      End Get
      Set(ByVal Value As Double)
        iCena_Celkem_PoSleve_sDPH = Value
      End Set
    End Property
    Property Sleva() As Double
      Get
        Return iSleva
      End Get
      Set(ByVal Value As Double)
        iSleva = Value
      End Set
    End Property
    Property Stav() As String
      Get
        Return iStav
      End Get
      Set(ByVal Value As String)
        iStav = Value
      End Set
    End Property
    ''' <summary>
    ''' The received date is kept as free text; nothing here parses or checks it.
    ''' </summary>
    Property DatumPrijeti() As String
      Get
        Return iDatumPrijeti
      End Get
      Set(ByVal Value As String)
        iDatumPrijeti = Value
      End Set
    End Property

    ''' <summary>
    ''' Order.Add reads HistoryKey from this descriptor, so assigning Nothing makes adding the line
    ''' to an Order throw.
    ''' </summary>
    Property HistoryInfo() As RALMETEC.SearchHistoryItemDescriptor
      Get
        Return iHistoryInfo
      End Get
      Set(ByVal Value As RALMETEC.SearchHistoryItemDescriptor)
        iHistoryInfo = Value
      End Set
    End Property

  End Class
End Namespace
