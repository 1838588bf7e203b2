' Holds one delivery-schedule rule and works out from it the next delivery window for a given
' moment. The rule is a cutoff time of day, a delivery duration and seven weekday flags, tied to a
' category, a centre, a supplier and a supplier branch. GetFirstValidStartStop uses ValidAll and
' ValidNone to pick one of three strategies. It then walks forward from the given date to the
' first allowed day whose cutoff has not passed, and returns a StartStop whose StopTime is
' StartTime plus the duration. ToString and ValidDaysToString render the rule as one compact line
' whose layout depends on the category value. The constructor fills every property, and the
' computation only reads them, so one instance can be asked repeatedly for different moments.
Imports InterfaceDefinition.DeliveryTerms
Imports InterfaceDefinition.DeliveryTerms.Enums
Namespace RALMETEC
''' <summary>
''' Marked Serializable for .NET serialization. The only constructor takes a value for every
''' property, so the property initializers below are overwritten whenever an instance is built with
''' New.
''' </summary>
<Serializable()>Public Class DeliveryTime

    'Identifikace záznamu
    '--------------------------------------------------------------------
    'Kategorie záznamu
    Public Property IDTyp As Integer = 1
    'Středisko
    Public Property IDStredisko As Integer = -1
    'Dodavatel pokud je platný rozpis pro zadaného libovolného dodavatele v rámci střediska uvádí se zde -1
    Public Property IDDodavatel As Integer = -1

    'Časy dodání
    '--------------------------------------------------------------------
    'Čas pro objednání doprava v odpoledních hodinách bude první rozvoz v další den
    '   čas v hodinách od 0 00 do 23 00
    Public Property TimeFromHour As Integer = 0
    ''' <summary>
    ''' TimeFromHour and TimeFromMinute together form the daily cutoff. An order placed strictly
    ''' before today's cutoff is served today; otherwise it moves to the next allowed day at the
    ''' same clock time. Nothing clamps these values, and AddHours accepts any number, so an hour of
    ''' 25 would push the cutoff into the following day.
    ''' </summary>
    Public Property TimeFromMinute As Integer = 0
    'Čas dodání doby od dodání
    Public Property DeliveryHour As Integer = 0
    ''' <summary>
    ''' DeliveryHour and DeliveryMinute are used as a duration, not a clock time:
    ''' GetFirstValidStartStop adds them to StartTime to get StopTime, so start 14:00 with 2 and 30
    ''' gives 16:30. ToString prints them in the same two-digit form as the cutoff.
    ''' </summary>
    Public Property DeliveryMinute As Integer = 0

    'Prvky pro zadání časů dodání podle dnů
    '--------------------------------------------------------------------
    'Den dodání
    Public Property ValidMonday As Boolean = False
    ''' <summary>
    ''' The flags run Monday through Sunday. GetFirstValidStartStop scans them in calendar order
    ''' starting after the current day, wrapping from Sunday back to Monday.
    ''' </summary>
    Public Property ValidTuesday As Boolean = False
    Public Property ValidWednesday As Boolean = False
    Public Property ValidThursday As Boolean = False
    Public Property ValidFriday As Boolean = False

    'Naplánování doby rozvozu o víkendu
    '--------------------------------------------------------------------

    Public Property ValidSaturday As Boolean = False
    ''' <summary>
    ''' Saturday and Sunday take part in the scan like any weekday. They get special handling only
    ''' when no flag at all is set, where the weekend is skipped.
    ''' </summary>
    Public Property ValidSunday As Boolean = False

    'prvek pobočky dodavatele
    Public Property IDDodavatelPobocka As Integer = -1

    ''' <summary>
    ''' Parameters map one to one onto the properties, and mo through su are Monday through Sunday.
    ''' No value is validated, so out-of-range times or negative ids are stored as given.
    ''' </summary>
    Public Sub New(ByVal idTyp As Integer, ByVal idStredisko As Integer, ByVal idDodavatel As Integer, ByVal timeFromHour As Integer, ByVal timeFromMinute As Integer, ByVal deliveryHour As Integer, ByVal deliveryMinute As Integer, ByVal mo As Boolean, ByVal tu As Boolean, ByVal we As Boolean, ByVal th As Boolean, ByVal fr As Boolean, ByVal sa As Boolean, ByVal su As Boolean, ByVal idDodavatelPobocka As Integer)
        Me.IDTyp = idTyp
        Me.IDStredisko = idStredisko
        Me.IDDodavatel = idDodavatel

        'Čas pro objednání doprava v odpoledních hodinách bude první rozvoz v další den
        '   čas v hodinach od 0 00 do 23 00
        Me.TimeFromHour = timeFromHour
        Me.TimeFromMinute = timeFromMinute
        'Čas dodání doby od dodání
        Me.DeliveryHour = deliveryHour
        Me.DeliveryMinute = deliveryMinute

        ' The day flags are copied straight from the arguments, and together they decide which of
        ' the three branches GetFirstValidStartStop takes.
        ValidMonday = mo
        ValidTuesday = tu
        ValidWednesday = we
        ValidThursday = th
        ValidFriday = fr
        ValidSaturday = sa
        ValidSunday = su

        ' The supplier branch id appears only in the supplier form of ToString; the schedule
        ' computation never reads it.
        Me.IDDodavatelPobocka = idDodavatelPobocka
    End Sub

    ''' <summary>
    ''' True only when all seven flags are set. GetFirstValidStartStop then ignores the weekday and
    ''' just chooses between today and tomorrow.
    ''' </summary>
    Public ReadOnly Property ValidAll As Boolean
        Get
            If ValidMonday And ValidTuesday And ValidWednesday And ValidThursday And ValidFriday And ValidSaturday And ValidSunday Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' True only when no flag is set. GetFirstValidStartStop does not treat this as never
    ''' delivering but as a Monday-to-Friday schedule, so a rule with every flag cleared still
    ''' yields a date.
    ''' </summary>
    Public ReadOnly Property ValidNone As Boolean
        Get
            If ValidMonday = False And ValidTuesday = False And ValidWednesday = False And ValidThursday = False And ValidFriday = False And ValidSaturday = False And ValidSunday = False Then Return True Else Return False
        End Get
    End Property

    'Po velke diskuzi je dohodnuto tyden zacina po nedeli
    Public Function GetFirstValidStartStop(ByVal ted As DateTime) As StartStop
        ' Returns the first delivery window at or after ted. StartTime is an allowed day at the
        ' cutoff clock time, and today counts only when ted is strictly earlier than today's
        ' cutoff. So ted exactly at 14:00 with a 14:00 cutoff already moves to a later day.
        ' Dropping the time of day lets every cutoff be built by adding hours and minutes to
        ' midnight.
        Dim today = ted.Date
        ' DayOfWeek numbers Sunday 0 and Monday through Saturday 1 to 6, and every Select Case
        ' below relies on that numbering. The cases together cover 0 to 6, so StartTime is
        ' assigned on every path.
        Dim den = CInt(today.DayOfWeek)

        ' StartStop carries the result; this method sets only StartTime and StopTime on it.
        Dim startstop As New StartStop

        'Pokud je den validni
        If Me.ValidAll Then
            ' With every day allowed, Tuesday 09:00 and a 10:00 cutoff gives Tuesday 10:00, while
            ' Tuesday 11:00 gives Wednesday 10:00.
            If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Else startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)

            'Pokud v jakýkoliv den kromě soboty a neděle - nejedou, tak je to vytáhnuto jako výjimka
        ElseIf Me.ValidNone Then
            ' With no flags, the schedule behaves as Monday to Friday. Saturday, Sunday and Friday
            ' after the cutoff all land on the coming Monday at the cutoff time.
            Select Case den
                Case 1, 2, 3, 4
                    ' Monday to Thursday gives today if before the cutoff, otherwise tomorrow,
                    ' which is still a weekday in every one of these cases.
                    If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Else startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                Case 5 ' Pátek
                    ' Friday after the cutoff skips the weekend, because three days ahead is
                    ' Monday.
                    If ted < today.AddHours(TimeFromHour).AddMinutes(TimeFromMinute) Then startstop.StartTime = today.AddHours(TimeFromHour).AddMinutes(TimeFromMinute) Else startstop.StartTime = today.AddDays(3).AddHours(TimeFromHour).AddMinutes(TimeFromMinute)
                Case 6 ' Sobota
                    ' Saturday always moves two days ahead to Monday, whatever the time of day.
                    startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                Case 0 ' Neděle
                    ' Sunday always moves one day ahead to Monday, whatever the time of day.
                    startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
            End Select

        Else
            ' With mixed flags, each case first checks whether today is allowed and before the
            ' cutoff. If not, it tests the following days in calendar order and uses the offset of
            ' the first allowed one, from 1 for tomorrow up to 6. The offsets are written out by
            ' hand in all seven cases, so any change to the scan must be repeated consistently in
            ' each of them.
            Select Case den
                ' Take Monday 15:00 with a 14:00 cutoff and only Monday and Thursday allowed.
                ' Today is too late, Tuesday and Wednesday are off, and Thursday is found at
                ' offset 3, so StartTime is Thursday 14:00.
                Case 1 ' Pondělí
                    ' jestli je podminka splnena pro dnešek
                    If Me.ValidMonday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            ' Today is allowed but its cutoff has passed, so the scan begins with
                            ' tomorrow.
                            If Me.ValidTuesday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidWednesday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidThursday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidFriday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSaturday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSunday Then
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                ' If today is allowed but past its cutoff and no other day is
                                ' allowed, offset 7 lands on the same weekday next week, which is
                                ' allowed.
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                        ' jestli je uterek v podminkach pro dobu dodání
                    Else
                        ' Today is not allowed, so the time of day does not matter and the scan
                        ' starts from tomorrow straight away.
                        If Me.ValidTuesday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidWednesday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidThursday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidFriday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSaturday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSunday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If

                ' The Tuesday case follows the Monday pattern shifted by one day. The scan runs
                ' Wednesday to Sunday and then wraps to Monday at offset 6.
                Case 2 ' Úterý
                    If Me.ValidTuesday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            If Me.ValidWednesday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidThursday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidFriday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSaturday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSunday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidMonday Then
                                ' Monday is reached here only after the scan has wrapped past
                                ' Sunday into the next week.
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                    Else
                        If Me.ValidWednesday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidThursday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidFriday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSaturday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSunday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidMonday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If
                ' In the Wednesday case, Thursday is offset 1, and the wrap reaches Monday at 5
                ' and Tuesday at 6.
                Case 3 ' Středa
                    If Me.ValidWednesday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            If Me.ValidThursday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidFriday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSaturday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSunday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidMonday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidTuesday Then
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                    Else
                        ' Take Wednesday 15:30 with only Monday and Friday allowed. Wednesday and
                        ' Thursday are off, and Friday is found at offset 2, so StartTime is
                        ' Friday at the cutoff.
                        If Me.ValidThursday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidFriday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSaturday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSunday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidMonday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidTuesday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If
                ' In the Thursday case the offsets run Friday 1, Saturday 2, Sunday 3, Monday 4,
                ' Tuesday 5 and Wednesday 6.
                Case 4 ' Čtvrtek
                    If Me.ValidThursday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            If Me.ValidFriday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSaturday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSunday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidMonday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidTuesday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidWednesday Then
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                    Else
                        If Me.ValidFriday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSaturday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSunday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidMonday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidTuesday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidWednesday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If
                ' In the Friday case, unlike the no-flag branch, the weekend counts when its flags
                ' are set. Friday after the cutoff with Saturday allowed gives Saturday, not
                ' Monday.
                Case 5 ' Pátek
                    If Me.ValidFriday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            If Me.ValidSaturday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSunday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidMonday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidTuesday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidWednesday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidThursday Then
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                    Else
                        ' Friday is not allowed, so Saturday is tried first at offset 1, and
                        ' Monday follows at 3 only if both weekend flags are clear.
                        If Me.ValidSaturday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSunday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidMonday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidTuesday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidWednesday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidThursday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If
                ' In the Saturday case, Sunday is offset 1 and Friday is offset 6.
                Case 6 ' Sobota
                    If Me.ValidSaturday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            If Me.ValidSunday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidMonday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidTuesday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidWednesday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidThursday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidFriday Then
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                    Else
                        If Me.ValidSunday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidMonday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidTuesday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidWednesday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidThursday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidFriday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If
                ' In the Sunday case, Monday is offset 1 because the scan wraps into the new week
                ' straight after Sunday.
                Case 0 ' Neděle
                    If Me.ValidSunday Then
                        If ted < today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute) Then
                            startstop.StartTime = today.AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            If Me.ValidMonday Then
                                startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidTuesday Then
                                startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidWednesday Then
                                startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidThursday Then
                                startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidFriday Then
                                startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            ElseIf Me.ValidSaturday Then
                                startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            Else
                                startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                            End If
                        End If
                    Else
                        If Me.ValidMonday Then
                            startstop.StartTime = today.AddDays(1).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidTuesday Then
                            startstop.StartTime = today.AddDays(2).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidWednesday Then
                            startstop.StartTime = today.AddDays(3).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidThursday Then
                            startstop.StartTime = today.AddDays(4).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidFriday Then
                            startstop.StartTime = today.AddDays(5).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        ElseIf Me.ValidSaturday Then
                            startstop.StartTime = today.AddDays(6).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        Else
                            startstop.StartTime = today.AddDays(7).AddHours(Me.TimeFromHour).AddMinutes(Me.TimeFromMinute)
                        End If
                    End If
            End Select
        End If
        ' StopTime is derived once after all branches, so every strategy uses the same duration.
        ' Because it is an offset from StartTime, a duration past midnight gives a StopTime on the
        ' following day: start 22:00 plus 3 hours gives 01:00.
        startstop.StopTime = startstop.StartTime.AddHours(DeliveryHour).AddMinutes(DeliveryMinute)

        Return startstop
    End Function

    'Reprezentace do stringu
    Public Overrides Function ToString() As String
        ' The category is compared with the DeliveryTimeTypes members through Val. The branch form
        ' prints centre, supplier, day mask, cutoff and duration, and the {3:00} style formats pad
        ' each number to two digits, so 7 and 5 print as 07:05.
        If IDTyp = Val(DeliveryTimeTypes.Branch) Then Return String.Format("stredisko:{0}, dodavatel:{1}: {2} {3:00}:{4:00} - {5:00}:{6:00}", Me.IDStredisko, Me.IDDodavatel, Me.ValidDaysToString, Me.TimeFromHour, Me.TimeFromMinute, Me.DeliveryHour, Me.DeliveryMinute)
        ' The supplier form joins the supplier and supplier-branch ids with an underscore and
        ' leaves the centre out.
        If IDTyp = Val(DeliveryTimeTypes.Supplier) Then Return String.Format("dodavatel:{0}_{1}; {2} {3:00}:{4:00} - {5:00}:{6:00}", Me.IDDodavatel, Me.IDDodavatelPobocka, Me.ValidDaysToString, Me.TimeFromHour, Me.TimeFromMinute, Me.DeliveryHour, Me.DeliveryMinute)
        ' Any other category value yields a text naming that value instead of throwing.
        Return String.Format("spatny typ:{0}", IDTyp)
    End Function

    ''' <summary>
    ''' Builds a seven-character mask, Monday first, with a Czech day initial for each allowed day
    ''' and a dash otherwise. Monday and Friday both print P, and Wednesday and Saturday both print
    ''' S, so the position identifies the day, not the letter. Monday, Wednesday and Friday give
    ''' P-S-P--.
    ''' </summary>
    Private Function ValidDaysToString() As String
        Try
            Dim str As New System.Text.StringBuilder
            ' IIf evaluates both of its branches and returns Object, which Append converts to
            ' text.
            str.Append(IIf(Me.ValidMonday, "P", "-"))
            str.Append(IIf(Me.ValidTuesday, "Ú", "-"))
            str.Append(IIf(Me.ValidWednesday, "S", "-"))
            str.Append(IIf(Me.ValidThursday, "Č", "-"))
            str.Append(IIf(Me.ValidFriday, "P", "-"))
            str.Append(IIf(Me.ValidSaturday, "S", "-"))
            str.Append(IIf(Me.ValidSunday, "N", "-"))
            Return str.ToString
        Catch ex As Exception
            ' On any exception the mask falls back to seven dashes, the same width as a normal
            ' mask, so the ToString output keeps its shape.
            Return "-------"
        End Try
    End Function

End Class
End Namespace
