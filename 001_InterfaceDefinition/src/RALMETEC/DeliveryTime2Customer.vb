' Works out when the next delivery window for one customer delivery-time row opens and closes,
' starting from a given moment. Seven weekday flags, a start time of day (TimeOnHour/TimeOnMinute)
' and a duration (DeliveryHour/DeliveryMinute) describe the row. GetFirstValidStartStop first asks
' ValidAll and ValidNone to pick one of three strategies: every day, the Monday–Friday fallback,
' or a scan of the allowed weekdays. It then places the start on the chosen day and adds the
' duration to get the stop. ToString and ValidDaysToString render the same fields as a one-line
' summary.
Namespace RALMETEC
''' <summary>
''' Marked Serializable, so its state is just the public auto-properties below. No method changes
''' them, so each call works only from their current values and the moment passed in.
''' </summary>
<Serializable> Public Class DeliveryTime2Customer
    ''' <summary>
    ''' Defaults to 1 rather than 0. It is carried through the constructor and kept as data; no
    ''' method in this class reads it when computing times or building text.
    ''' </summary>
    Public Property IDDoprava As Integer = 1
    ''' <summary>
    ''' Hours of the time of day at which a window starts, added to midnight of the chosen date. The
    ''' same value is the cutoff for using today. No range check is made, so 25 would, through
    ''' DateTime arithmetic, land at 01:00 on the following day.
    ''' </summary>
    Public Property TimeOnHour As Integer = 0
    Public Property TimeOnMinute As Integer = 0
    ''' <summary>
    ''' A duration, not a clock time: it is added to StartTime to produce StopTime. For example, a
    ''' 15:00 start with DeliveryHour 2 and DeliveryMinute 30 gives a stop at 17:30.
    ''' </summary>
    Public Property DeliveryHour As Integer = 0
    Public Property DeliveryMinute As Integer = 0

    ''' <summary>
    ''' Popis řádku jako takového
    ''' </summary>
    Public Property Name As String = String.Empty
    ''' <summary>
    ''' Popis varianty, časový úsek v textové podobě - např. 5min, 10min, 20min ...
    ''' </summary>
    Public Property VariantName As String = String.Empty

    ''' <summary>
    ''' One flag per weekday, all False by default. With every flag False, ValidNone is true, so a
    ''' row built that way is scheduled Monday to Friday rather than never.
    ''' </summary>
    Public Property ValidMonday As Boolean = False
    Public Property ValidTuesday As Boolean = False
    Public Property ValidWednesday As Boolean = False
    Public Property ValidThursday As Boolean = False
    Public Property ValidFriday As Boolean = False
    Public Property ValidSaturday As Boolean = False
    Public Property ValidSunday As Boolean = False

#Region "Validity"

    ''' <summary>
    ''' The only declared constructor, so the compiler adds no parameterless one and every instance
    ''' must supply all fourteen values. The property initializers run first and are then
    ''' overwritten here. The seven Booleans are in Monday-to-Sunday order, matching the Valid*
    ''' properties.
    ''' </summary>
    Public Sub New(idDoprava As Integer, timeOnHour As Integer, timeOnMinute As Integer, deliveryHour As Integer,
                   deliveryMinute As Integer, name As String, variantName As String, mo As Boolean, tu As Boolean,
                   we As Boolean, th As Boolean, fr As Boolean, sa As Boolean, su As Boolean)
        Me.IDDoprava = idDoprava
        Me.TimeOnHour = timeOnHour
        Me.TimeOnMinute = timeOnMinute
        Me.DeliveryHour = deliveryHour
        Me.DeliveryMinute = deliveryMinute
        Me.Name = name
        Me.VariantName = variantName
        Me.ValidMonday = mo
        Me.ValidTuesday = tu
        Me.ValidWednesday = we
        Me.ValidThursday = th
        Me.ValidFriday = fr
        Me.ValidSaturday = sa
        Me.ValidSunday = su
    End Sub
    ''' <summary>
    ''' Declared without an As clause, so it returns Object wrapping a Boolean. The If tests in
    ''' GetFirstValidStartStop convert it back. The non-short-circuit And evaluates all seven flags,
    ''' which is harmless because they are plain properties.
    ''' </summary>
    Public ReadOnly Property ValidAll()
        Get
            If Me.ValidMonday And Me.ValidTuesday And Me.ValidWednesday And Me.ValidThursday And Me.ValidFriday And Me.ValidSaturday And Me.ValidSunday Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' True only when all seven flags are False. It is checked after ValidAll, so the final Else
    ''' branch of GetFirstValidStartStop always sees a mix with at least one allowed and at least
    ''' one disallowed day.
    ''' </summary>
    Public ReadOnly Property ValidNone()
        Get
            If Not Me.ValidMonday And Not Me.ValidTuesday And Not Me.ValidWednesday And Not Me.ValidThursday And Not Me.ValidFriday And Not Me.ValidSaturday And Not Me.ValidSunday Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a new StartStop whose StartTime is the first allowed day at TimeOnHour:TimeOnMinute
    ''' that is strictly later than ted, and whose StopTime follows by the delivery duration. The
    ''' time of day in ted matters only when today itself is allowed; every other day is accepted
    ''' whatever the hour.
    ''' </summary>
    Public Function GetFirstValidStartStop(ted As DateTime) As StartStop
        ' Midnight of the reference day. Every candidate start is built as this date plus a whole
        ' number of days plus the start time, so any time of day in ted never leaks into the
        ' result.
        Dim datum = ted.Date
        ' The DayOfWeek enum numbers Sunday as 0 and Saturday as 6. That is why Sunday is handled
        ' under Case 0 and appears last in each Select.
        Dim dayOfWeek As Integer = CInt(datum.DayOfWeek)
        Dim ss As New StartStop
        If Me.ValidAll Then
            'Pokud jsou přístupné všechny termíny, pokud je to ve stejný den, zkontroluji jen zda je ted < než X, pokud je větší, tak to bude zítaro
            If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
            Else
                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
            End If
        ElseIf Me.ValidNone Then
            ' Treats a row with no days ticked as valid Monday to Friday. A weekday before the
            ' cutoff gets today. Otherwise the start goes to the next working day.
            Select Case dayOfWeek
                Case 1 To 4
                    If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                        ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    Else
                        ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    End If
                ' Friday after the cutoff skips the weekend. For example, Friday 16:00 with a
                ' 14:00 start gives Monday 14:00, three days ahead.
                Case 5
                    If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                        ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    Else
                        ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    End If
                ' Saturday always moves to Monday, two days ahead, whatever the time, because the
                ' weekend is never allowed in this fallback.
                Case 6
                    ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                ' Sunday always moves to Monday, one day ahead, whatever the time.
                Case 0
                    ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
            End Select
        Else
            ' Mixed flags: each case first tries today, if allowed and still before the cutoff.
            ' Otherwise it walks forward through the following weekdays in calendar order,
            ' wrapping past Sunday, and takes the first allowed one at an offset of 1 to 6 days.
            Select Case dayOfWeek
                ' Example with Monday, Wednesday and Friday allowed and a 15:00 start. At Monday
                ' 14:30 the result is today at 15:00. At Monday 15:00 or later it is Wednesday at
                ' 15:00, two days ahead.
                Case 1
                    If Me.ValidMonday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            ' The order of these ElseIf tests encodes the offsets. Tuesday is +1
                            ' through Sunday at +6, so reordering them would return a later day
                            ' than the nearest allowed one.
                            If Me.ValidTuesday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidWednesday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidThursday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidFriday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSaturday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSunday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ' Reached when Monday is the only allowed day and its cutoff has
                                ' passed, giving the same weekday one week later.
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If

                        End If

                    Else
                        ' Today is not allowed, so no cutoff is checked. Tomorrow is taken if
                        ' allowed, even when ted is late in the evening.
                        If Me.ValidTuesday Then
                            ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidWednesday Then
                            ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidThursday Then
                            ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidFriday Then
                            ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidSaturday Then
                            ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidSunday Then
                            ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        End If
                    End If
                ' Tuesday follows the Monday pattern shifted by one day. Monday is now the last
                ' day tried, at +6 days.
                Case 2
                    If Me.ValidTuesday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            If Me.ValidWednesday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidThursday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidFriday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSaturday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSunday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidMonday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If
                        End If
                    Else
                        ' With Tuesday excluded, the search starts at Wednesday (+1) and wraps
                        ' round to Monday (+6).
                        If Me.ValidWednesday Then
                            ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidThursday Then
                            ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidFriday Then
                            ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidSaturday Then
                            ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidSunday Then
                            ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidMonday Then
                            ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        End If
                    End If
                ' Example with only Monday and Thursday allowed: Wednesday at any time gives
                ' Thursday (+1). If Thursday were also excluded, Wednesday would give Monday (+5).
                Case 3
                    If Me.ValidWednesday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            If Me.ValidThursday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidFriday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSaturday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSunday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidMonday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidTuesday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If
                        End If
                    Else
                        If Me.ValidThursday Then
                            ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidFriday Then
                            ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidSaturday Then
                            ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidSunday Then
                            ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidMonday Then
                            ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        ElseIf Me.ValidTuesday Then
                            ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        End If
                    End If
                ' Thursday writes the disallowed-today path as a flat ElseIf chain instead of a
                ' nested If. The offsets and the order of checks match the other days.
                Case 4
                    If Me.ValidThursday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            If Me.ValidFriday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSaturday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSunday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidMonday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidTuesday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidWednesday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If
                        End If
                    ElseIf Me.ValidFriday Then
                        ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidSaturday Then
                        ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidSunday Then
                        ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidMonday Then
                        ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidTuesday Then
                        ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidWednesday Then
                        ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    Else
                        ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    End If

                ' Example with only Monday allowed: Friday at any time gives Monday, three days
                ' ahead.
                Case 5
                    If Me.ValidFriday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            If Me.ValidSaturday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSunday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidMonday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidTuesday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidWednesday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidThursday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If
                        End If
                    ElseIf Me.ValidSaturday Then
                        ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidSunday Then
                        ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidMonday Then
                        ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidTuesday Then
                        ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidWednesday Then
                        ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidThursday Then
                        ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    Else
                        ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    End If
                ' Saturday wraps early: Sunday is +1 and Monday is +2, so a Monday-to-Friday row
                ' without Saturday or Sunday yields Monday at +2 from Saturday.
                Case 6
                    If Me.ValidSaturday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            If Me.ValidSunday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidMonday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidTuesday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidWednesday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidThursday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidFriday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If
                        End If
                    ElseIf Me.ValidSunday Then
                        ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidMonday Then
                        ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidTuesday Then
                        ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidWednesday Then
                        ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidThursday Then
                        ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidFriday Then
                        ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    Else
                        ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    End If
                ' Sunday is DayOfWeek 0 but is handled here last. Its search runs Monday (+1)
                ' through Saturday (+6).
                Case 0
                    If Me.ValidSunday Then
                        If ted < datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute) Then
                            ss.StartTime = datum.AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                        Else
                            If Me.ValidMonday Then
                                ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidTuesday Then
                                ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidWednesday Then
                                ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidThursday Then
                                ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidFriday Then
                                ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            ElseIf Me.ValidSaturday Then
                                ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            Else
                                ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                            End If
                        End If
                    ElseIf Me.ValidMonday Then
                        ss.StartTime = datum.AddDays(1).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidTuesday Then
                        ss.StartTime = datum.AddDays(2).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidWednesday Then
                        ss.StartTime = datum.AddDays(3).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidThursday Then
                        ss.StartTime = datum.AddDays(4).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidFriday Then
                        ss.StartTime = datum.AddDays(5).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    ElseIf Me.ValidSaturday Then
                        ss.StartTime = datum.AddDays(6).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    Else
                        ss.StartTime = datum.AddDays(7).AddHours(Me.TimeOnHour).AddMinutes(Me.TimeOnMinute)
                    End If
            End Select

        End If
        ' StopTime is derived only from StartTime plus the duration, so it can fall on the next
        ' calendar day. For example, a 22:00 start plus 3 hours gives 01:00 the following day.
        ' AddDays, AddHours and AddMinutes throw ArgumentOutOfRangeException if the result passes
        ' the DateTime range.
        ss.StopTime = ss.StartTime.AddHours(Me.DeliveryHour).AddMinutes(Me.DeliveryMinute)


        ' A fresh StartStop is created on every call, so callers do not share results between
        ' calls.
        Return ss

    End Function

#End Region

    Public Overrides Function ToString() As String
        ' Example: Name "A", VariantName "10min", Monday, Wednesday and Friday allowed, start
        ' 15:00, duration 2 h 30 min produce "A / 10min; P-S-P-- 15:00 - 02:30". The last pair is
        ' the duration, padded to two digits each.
        Return $"{Name} / {VariantName}; {ValidDaysToString()} {TimeOnHour:00}:{TimeOnMinute:00} - {DeliveryHour:00}:{DeliveryMinute:00}"
    End Function

    ''' <summary>
    ''' Builds a fixed seven-character mask in Monday-to-Sunday order, with a letter for an allowed
    ''' day and "-" for a disallowed one.
    ''' </summary>
    Private Function ValidDaysToString() As String
        Try
            Dim sb As New System.Text.StringBuilder
            ' Monday and Friday share the letter P, and Wednesday and Saturday share S, so only
            ' the position in the mask tells which day is meant. IIf returns Object, so Append
            ' receives the chosen string as an Object.
            sb.Append(IIf(ValidMonday, "P", "-"))
            sb.Append(IIf(ValidTuesday, "Ú", "-"))
            sb.Append(IIf(ValidWednesday, "S", "-"))
            sb.Append(IIf(ValidThursday, "Č", "-"))
            sb.Append(IIf(ValidFriday, "P", "-"))
            sb.Append(IIf(ValidSaturday, "S", "-"))
            sb.Append(IIf(ValidSunday, "N", "-"))
            Return sb.ToString
        Catch ex As Exception
            Return "-------"
        End Try
    End Function
End Class
End Namespace
