''' <summary>
''' Serializable data holders exchanged by the program, with no logic beyond storing values.
''' OperatingTime records, for each weekday, an enabled flag, optional opening and closing times, an
''' optional break window, and a free-text note. PrevodyDaniPartneru holds three pairs of Double
''' values. SearchPair and InvoiceInfo take all their values through a single constructor. None of
''' the four classes refers to another.
''' </summary>
<Serializable>
Public Class OperatingTime
  ''' <summary>
  ''' Every day flag starts True while all its times start as Nothing, so a fresh instance has all
  ''' seven days enabled with no hours set; readers must cope with an enabled day whose times are
  ''' null.
  ''' </summary>
  Public Property Monday As Boolean = True
  Public Property MondayFrom As DateTime? = Nothing
  Public Property MondayTo As DateTime? = Nothing
  Public Property MondayBreakFrom As DateTime? = Nothing
  Public Property MondayBreakTo As DateTime? = Nothing

  Public Property Tuesday As Boolean = True
  Public Property TuesdayFrom As DateTime? = Nothing
  Public Property TuesdayTo As DateTime? = Nothing
  Public Property TuesdayBreakFrom As DateTime? = Nothing
  Public Property TuesdayBreakTo As DateTime? = Nothing

  Public Property Wednesday As Boolean = True
  Public Property WednesdayFrom As DateTime? = Nothing
  Public Property WednesdayTo As DateTime? = Nothing
  Public Property WednesdayBreakFrom As DateTime? = Nothing
  Public Property WednesdayBreakTo As DateTime? = Nothing

  Public Property Thursday As Boolean = True
  Public Property ThursdayFrom As DateTime? = Nothing
  Public Property ThursdayTo As DateTime? = Nothing
  Public Property ThursdayBreakFrom As DateTime? = Nothing
  Public Property ThursdayBreakTo As DateTime? = Nothing

  Public Property Friday As Boolean = True
  Public Property FridayFrom As DateTime? = Nothing
  Public Property FridayTo As DateTime? = Nothing
  Public Property FridayBreakFrom As DateTime? = Nothing
  Public Property FridayBreakTo As DateTime? = Nothing

  Public Property Saturday As Boolean = True
  Public Property SaturdayFrom As DateTime? = Nothing
  Public Property SaturdayTo As DateTime? = Nothing
  Public Property SaturdayBreakFrom As DateTime? = Nothing
  Public Property SaturdayBreakTo As DateTime? = Nothing

  Public Property Sunday As Boolean = True
  Public Property SundayFrom As DateTime? = Nothing
  Public Property SundayTo As DateTime? = Nothing
  Public Property SundayBreakFrom As DateTime? = Nothing
  Public Property SundayBreakTo As DateTime? = Nothing

  ''' <summary>
  ''' Note starts as String.Empty rather than Nothing.
  ''' </summary>
  Public Property Note As String = String.Empty
End Class

''' <summary>
''' Three Dan/DanPrevod pairs of Doubles, each defaulting to 0.
''' </summary>
<Serializable>
Public Class PrevodyDaniPartneru
  Public Property Dan1 As Double = 0
  Public Property Dan1Prevod As Double = 0
  Public Property Dan2 As Double = 0
  Public Property Dan2Prevod As Double = 0
  Public Property Dan3 As Double = 0
  Public Property Dan3Prevod As Double = 0
End Class

''' <summary>
''' Unlike the two classes above, this one is not marked Serializable, and its only constructor
''' requires all four values.
''' </summary>
Public Class SearchPair
  Property GUID As String
  ''' <summary>
  ''' These "" defaults never survive construction, since the constructor always assigns the passed
  ''' arguments, including Nothing.
  ''' </summary>
  Property Kod As String = ""
  Property Vyrobce As String = ""
  Property Amount As Integer

  Sub New(ByVal guid As String, ByVal kod As String, ByVal vyrobce As String, ByVal amount As Integer)
    Me.GUID = guid
    Me.Kod = kod
    Me.Vyrobce = vyrobce
    Me.Amount = amount
  End Sub
End Class

Public Class InvoiceInfo
  Property Name As String
  Property Street As String
  Property City As String
  Property ZIP As String
  ''' <summary>
  ''' State is a numeric value stored next to StateName; the constructor does not check that they
  ''' match.
  ''' </summary>
  Property State As Integer
  Property StateName As String
  Property IC As String
  Property DIC As String

  Sub New(ByVal name As String, ByVal street As String, ByVal city As String, ByVal zip As String, ByVal state As Integer, ByVal stateName As String, ByVal ic As String, ByVal dic As String)
    Me.Name = name
    Me.Street = street
    Me.City = city
    Me.ZIP = zip
    Me.State = state
    Me.StateName = stateName
    Me.IC = ic
    Me.DIC = dic
  End Sub
End Class
