' Plain data holders with no logic beyond constructors. The SolneTo classes describe a product
' reclamation, whose DalnedorInfo carries defect flags and a nested occurrence set. The TD classes
' are serializable records and the keyed or ordered collections that hold them.
Namespace SolneTo
''' <summary>
''' The Date properties stay at Date.MinValue until set, and DalnedorInfo is Nothing, so callers
''' must check it before reading flags.
''' </summary>
Public Class ProductReclamationItem
    Public Property ReclamationItemGUID As Guid
    Public Property IDProduct As Integer
    Public Property IDProductK2 As Integer
    Public Property Amount As Integer
    Public Property AmountUnit As String
    Public Property Notice As String
    Public Property DateSent As Date
    Public Property VariabSymbol As String
    Public Property IDSupply As String
    Public Property Vehicle As String
    Public Property AssembledOnDate As Date
    Public Property DefectOnDate As Date
    Public Property DrivenKM As Integer
    Public Property DefectDrivenKM As Integer
    Public Property DefectText As String
    Public Property AppliedByClient As String
    Public Property VendorsClaim As String
    Public Property VendorsPhone As String
    Public Property DalnedorInfo As Dalnedor
End Class

''' <summary>
''' Nothing makes these flags exclusive, so several can be True together; all start False.
''' </summary>
Public Class DalnedorVyskyt
    Public Property PodleOtacek As Boolean
    Public Property JenNekdy As Boolean
    Public Property StudenyMotor As Boolean
    Public Property ZahratyMotor As Boolean
    Public Property Neuvedeno As Boolean
End Class

''' <summary>
''' Every flag starts False.
''' </summary>
Public Class Dalnedor
    Public Property VadneLozisko As Boolean
    Public Property ZlomenaOsicka As Boolean
    Public Property SpinacStarteru As Boolean
    Public Property Nenabiha As Boolean
    Public Property Prepeti As Boolean
    Public Property Nenabiji As Boolean
    Public Property Kontrolka As Boolean
    Public Property JdeZtezka As Boolean
    Public Property PoskozeneTelo As Boolean
    Public Property NefunkcniVyveva As Boolean
    Public Property UnikaOlej As Boolean
    Public Property PoskozenaRemenice As Boolean
    Public Property ZjistenZkrat As Boolean
    Public Property Hlucne As Boolean
    Public Property Zamena As Boolean
    ''' <summary>
    ''' Vyskyt is Nothing until a DalnedorVyskyt is assigned.
    ''' </summary>
    Public Property Vyskyt As DalnedorVyskyt
End Class


End Namespace

Namespace TD
<Serializable()>
Public Class LanguagesRecord

    Public Property LanguageCode As String = String.Empty
    Public Property LanguageName As String = String.Empty

    ''' <summary>
    ''' The constructor overwrites the String.Empty initializers, so the properties hold whatever is
    ''' passed, including Nothing.
    ''' </summary>
    Public Sub New(languageCode As String, languageName As String)
        Me.LanguageCode = languageCode
        Me.LanguageName = languageName
    End Sub

End Class

''' <summary>
''' Entries stay sorted by their Long key, and adding a key already present throws
''' ArgumentException.
''' </summary>
<Serializable()>
Public Class LanguagesList
    Inherits SortedList(Of Long, LanguagesRecord)

End Class

<Serializable()>
Public Class BrandsRecord

    Public Property BrandNo As Long = -1
    Public Property BrandName As String = String.Empty

    ''' <summary>
    ''' CLng parses the text, so "42" gives BrandNo 42 and non-numeric text throws
    ''' InvalidCastException; the -1 default never survives construction.
    ''' </summary>
    Public Sub New(brandNo As String, brandName As String)
        Me.BrandNo = CLng(brandNo)
        Me.BrandName = brandName
    End Sub

End Class


''' <summary>
''' The String key is separate from the record's Long BrandNo, so the caller decides which text keys
''' each brand.
''' </summary>
<Serializable()>
Public Class BrandsList
    Inherits SortedList(Of String, BrandsRecord)

End Class

''' <summary>
''' Keeps insertion order and allows duplicate documents.
''' </summary>
<Serializable()>
Public Class TecDocDocuments
    Inherits List(Of TecDocDocument)

End Class


<Serializable()>
Public Class TecDocDocument
    Public Property DocID As String = String.Empty
    Public Property RelPath As String = String.Empty

    Public Sub New(docID As String, relPath As String)
        Me.DocID = docID
        Me.RelPath = relPath
    End Sub
End Class


End Namespace
