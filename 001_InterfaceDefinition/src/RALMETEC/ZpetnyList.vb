' Holds one return slip together with one of its items as a serializable record of identifiers,
' flags, text fields, quantity, price, and enum-typed state and solution. Every property starts at
' a default: -1 for IDs, String.Empty for strings, False, zero, or the _NA enum member. An
' instance from the parameterless constructor therefore has no Nothing strings. The shorter
' parameterized constructor forwards to the full one, supplying idReseni -1 and cenaOdkup 0, and
' the full constructor copies each argument into its property. Instances are collected in
' ZpetneListySeznam and looked up there by IDPolozka.
Namespace RALMETEC
	<Serializable()> Public Class ZpetnyList
		''' <summary>
		''' ID z tabulky ZPETNE_LISTY
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property ID As Integer = -1 ' Z dbo.ZPETNE_LISTY

		''' <summary>
		''' ID polozky z tabulky ZPETNE_LISTY_POLOZKA
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property IDPolozka As Integer = -1

		Public Property V As Boolean = False


		Public Property D As Boolean = False


		Public Property P As Boolean = False


		''' <summary>
		''' Cislo zpetneho listu
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property CisloListu As String = String.Empty


		''' <summary>
		''' The date is kept as text; nothing here parses it or checks its format, so callers must
		''' convert it themselves.
		''' </summary>
		Public Property DatumZavedeni As String = String.Empty


		Public Property CisloSkupiny As String = String.Empty


		Public Property Dodavatel As String = String.Empty

		Public Property Vyrobce As String = String.Empty


		''' <summary>
		''' Defaults to zero; the full constructor accepts any Decimal, including negative values,
		''' without checks.
		''' </summary>
		Public Property Mnozstvi As Decimal = Decimal.Zero


		Public Property Nazev As String = String.Empty


		Public Property Duvod As String = String.Empty


		Public Property Posouzeni As String = String.Empty


		''' <summary>
		''' Enum code of the solution, kept alongside the text in ZpusobReseni; the constructors set
		''' the two independently, so nothing keeps them consistent.
		''' </summary>
		Public Property IDReseni As InterfaceDefinition.RALMETEC.ZpetneListy.Enums.Solution =
				InterfaceDefinition.RALMETEC.ZpetneListy.Enums.Solution._NA


		''' <summary>
		''' Hodnota v sloupci CZ_NAME tabulky LIST_OF_SOLUTIONS
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property ZpusobReseni As String = String.Empty


		''' <summary>
		''' Text form of the state; StavID holds the enum form, and both are taken from separate
		''' constructor arguments.
		''' </summary>
		Public Property Stav As String = String.Empty

		Public Property StavID As InterfaceDefinition.RALMETEC.ZpetneListy.Enums.State =
				InterfaceDefinition.RALMETEC.ZpetneListy.Enums.State._NA


		Public Property CisloDokladu As String = String.Empty

		Public Property CisloVydejky As String = String.Empty


		Public Property CisloDobropisu As String = String.Empty


		Public Property Poznamka As String = String.Empty


		''' <summary>
		''' Poznamka pouze k tehle polozce z tabulky ZPETNE_LISTY_POLOZKA
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property PoznamkaPolozka As String = String.Empty


		Public Property IdentifA As String = String.Empty


		Public Property IdentifB As String = String.Empty


		Public Property IdentifC As String = String.Empty

		''' <summary>
		''' -1 is the default when no value is set; the constructors store whatever integer they are
		''' given here and in IDPrijemce.
		''' </summary>
		Public Property IDKontakt As Integer = -1

		Public Property IDPrijemce As Integer = -1
		''' <summary>
		''' Double defaulting to 0; the shorter constructor also passes 0.
		''' </summary>
		Public Property CenaOdkup As Double = 0

		Public Property Z As Boolean = False

		''' <summary>
		''' Leaves every property at its declared default, for example ID = -1, CisloListu =
		''' String.Empty and StavID = _NA.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Convenience overload without idReseni and cenaOdkup; it forwards to the full constructor
		''' by named arguments, passing idReseni -1 and cenaOdkup 0.
		''' </summary>
		Public Sub New(ByVal id As Integer, ByVal idPolozka As Integer, ByVal v As Boolean, ByVal d As Boolean, ByVal p As Boolean,
					   ByVal cisloListu As String, ByVal datumZavedeni As String, ByVal cisloSkupiny As String, ByVal dodavatel As String,
					   ByVal vyrobce As String, ByVal mnozstvi As Decimal, ByVal nazev As String, ByVal duvod As String, ByVal posouzeni As String,
					   ByVal zpusobReseni As String, ByVal stavID As InterfaceDefinition.RALMETEC.ZpetneListy.Enums.State, ByVal stav As String,
					   ByVal cisloDokladu As String, ByVal cisloVydejky As String, ByVal cisloDobropisu As String,
					   ByVal poznamka As String, ByVal poznamkaPolozka As String,
					   ByVal identifA As String, ByVal identifB As String, ByVal identifC As String,
					   ByVal idKontakt As Integer, ByVal idPrijemce As Integer,
					   ByVal z As Boolean)

			' The named arguments bind to the overload that has idReseni and cenaOdkup, because
			' only that overload declares those parameters.
			Me.New(id:=id, idPolozka:=idPolozka, v:=v, d:=d, p:=p, cisloListu:=cisloListu,
				   datumZavedeni:=datumZavedeni, cisloSkupiny:=cisloSkupiny, dodavatel:=dodavatel,
				   vyrobce:=vyrobce, mnozstvi:=mnozstvi, nazev:=nazev, duvod:=duvod, posouzeni:=posouzeni,
				   zpusobReseni:=zpusobReseni, stavID:=stavID, stav:=stav,
				  cisloDokladu:=cisloDokladu, cisloVydejky:=cisloVydejky, cisloDobropisu:=cisloDobropisu,
				   poznamka:=poznamka, poznamkaPolozka:=poznamkaPolozka,
				   identifA:=identifA, identifB:=identifB, identifC:=identifC,
				   idKontakt:=idKontakt, idPrijemce:=idPrijemce, idReseni:=-1, cenaOdkup:=0, z:=z)
		End Sub

		''' <summary>
		''' Copies each argument into its property as given, so a Nothing string argument replaces
		''' the String.Empty default with Nothing.
		''' </summary>
		Public Sub New(ByVal id As Integer, ByVal idPolozka As Integer, ByVal v As Boolean, ByVal d As Boolean, ByVal p As Boolean,
					   ByVal cisloListu As String, ByVal datumZavedeni As String, ByVal cisloSkupiny As String, ByVal dodavatel As String,
					   ByVal vyrobce As String, ByVal mnozstvi As Decimal, ByVal nazev As String, ByVal duvod As String, ByVal posouzeni As String,
					   ByVal zpusobReseni As String, ByVal stavID As InterfaceDefinition.RALMETEC.ZpetneListy.Enums.State, ByVal stav As String,
					   ByVal cisloDokladu As String, ByVal cisloVydejky As String, ByVal cisloDobropisu As String,
					   ByVal poznamka As String, ByVal poznamkaPolozka As String,
					   ByVal identifA As String, ByVal identifB As String, ByVal identifC As String,
					   ByVal idKontakt As Integer, ByVal idPrijemce As Integer, ByVal idReseni As Integer, ByVal cenaOdkup As Double,
					   ByVal z As Boolean)

			Me.ID = id
			Me.IDPolozka = idPolozka
			Me.V = v
			Me.D = d
			Me.P = p
			Me.CisloListu = cisloListu
			Me.DatumZavedeni = datumZavedeni
			Me.CisloSkupiny = cisloSkupiny
			Me.Dodavatel = dodavatel
			Me.Vyrobce = vyrobce
			Me.Mnozstvi = mnozstvi
			Me.Nazev = nazev
			Me.Duvod = duvod
			Me.Posouzeni = posouzeni
			' CType converts the integer to Solution without a range check, so -1 from the shorter
			' overload, or any other value, is stored even if Solution names no such member.
			Me.IDReseni = CType(idReseni, InterfaceDefinition.RALMETEC.ZpetneListy.Enums.Solution)
			Me.ZpusobReseni = zpusobReseni
			Me.StavID = stavID
			Me.Stav = stav
			Me.CisloDokladu = cisloDokladu
			Me.CisloVydejky = cisloVydejky
			Me.CisloDobropisu = cisloDobropisu
			Me.Poznamka = poznamka
			Me.PoznamkaPolozka = poznamkaPolozka
			Me.IdentifA = identifA
			Me.IdentifB = identifB
			Me.IdentifC = identifC
			Me.IDKontakt = idKontakt
			Me.IDPrijemce = idPrijemce

			Me.IDReseni = CType(idReseni, InterfaceDefinition.RALMETEC.ZpetneListy.Enums.Solution)
			Me.CenaOdkup = cenaOdkup
			Me.Z = z
		End Sub
	End Class
End Namespace
