Imports InterfaceDefinition
Imports InterfaceDefinition.RALMETEC
Imports Xunit

''' <summary>
''' L7: DeliveryTime, DeliveryTimesList, DeliveryTime2Customer, DeliveryTimes2CustomerList.
''' </summary>
Public Class L07_DeliveryTimeTests

    ' Monday 3 June 2024; Wednesday is 5 June, Saturday 8 June.
    Private Shared ReadOnly Monday As New Date(2024, 6, 3)
    Private Shared ReadOnly Wednesday As New Date(2024, 6, 5)

    ''' <summary>
    ''' Builds a run of type 2, which ToString labels as a supplier run. h:m is the window start and
    ''' dh:dm its length: a 10:00 run with 1:00 gives a 10:00–11:00 slot. days(0) is Monday.
    ''' </summary>
    Private Shared Function Run(branch As Integer, supplier As Integer, h As Integer, m As Integer, dh As Integer, dm As Integer, days As String, Optional supplierBranch As Integer = -1) As DeliveryTime
        ' days: seven characters Monday to Sunday, "x" for a delivery day.
        Return New DeliveryTime(2, branch, supplier, h, m, dh, dm, days(0) = "x"c, days(1) = "x"c, days(2) = "x"c, days(3) = "x"c, days(4) = "x"c, days(5) = "x"c, days(6) = "x"c, supplierBranch)
    End Function

    <Fact>
    Public Sub SupplierRunWithTheEarliestDeliveryIsChosen()
        Dim runs As New DeliveryTimesList()
        runs.Add(Run(5, 12, 14, 0, 2, 0, "xxxxx--"))
        runs.Add(Run(5, 14, 10, 0, 1, 0, "xxxxxxx"))
        runs.Add(Run(5, 13, 9, 30, 0, 30, "xxxxxxx"))
        runs.Add(Run(6, 12, 9, 15, 0, 30, "xxxxxxx"))
        Dim stock As New SortedList(Of Integer, Double) From {{12, 3}, {13, 0}, {14, 1}}

        ' At Wednesday 9:00 for branch 5, supplier 13 has the earliest window (9:30) but 0 stock,
        ' so it is skipped. Supplier 14 at 10:00 beats supplier 12 at 14:00. The branch 6 run is
        ' ignored.
        Dim best As DeliveryTime = runs.DeliveryBySupplier(stock, 5, Wednesday.AddHours(9))

        Assert.Equal(14, best.IDDodavatel)
        Dim slot As StartStop = best.GetFirstValidStartStop(Wednesday.AddHours(9))
        Assert.Equal(Wednesday.AddHours(10), slot.StartTime)
        Assert.Equal(Wednesday.AddHours(11), slot.StopTime)
        ' Branch 7 has no runs, so the result is Nothing.
        Assert.Null(runs.DeliveryBySupplier(stock, 7, Wednesday))
    End Sub

    ''' <summary>
    ''' The day rules, checked for every set of delivery days on every weekday, before, at and after
    ''' the cut-off: a flagged today before the cut-off, else the next flagged day (a week later when
    ''' today is the only one); with no day flagged, Monday to Friday, and on Saturday and Sunday
    ''' always the coming Monday.
    ''' </summary>
    <Fact>
    Public Sub FirstWindowFollowsTheDayRules()
        ' All 128 combinations of the seven weekday flags.
        For mask As Integer = 0 To 127
            Dim flags(6) As Boolean ' Monday first
            For i As Integer = 0 To 6
                ' Bit i of the mask is day i, Monday being bit 0.
                flags(i) = (mask And (1 << i)) <> 0
            Next
            ' Both types get the same 13:30 start and a 1:45 window, which is why every StopTime
            ' is 105 minutes after its StartTime.
            Dim run As New DeliveryTime(1, 1, 1, 13, 30, 1, 45, flags(0), flags(1), flags(2), flags(3), flags(4), flags(5), flags(6), -1)
            Dim slot As New DeliveryTime2Customer(1, 13, 30, 1, 45, "", "", flags(0), flags(1), flags(2), flags(3), flags(4), flags(5), flags(6))
            For d As Integer = 0 To 6
                Dim day As Date = Monday.AddDays(d)
                ' Three times are tested: 13:00 before the cut-off, 13:30 exactly at it, and 20:00
                ' after it.
                For Each minutes As Integer In {13 * 60, 13 * 60 + 30, 20 * 60}
                    Dim ted As Date = day.AddMinutes(minutes)
                    ' The comparison uses >=, so an order placed exactly at 13:30 already counts
                    ' as past the cut-off.
                    Dim expected As Date = ExpectedStart(flags, d, ted >= day.AddHours(13).AddMinutes(30))
                    Dim a As StartStop = run.GetFirstValidStartStop(ted)
                    Dim b As StartStop = slot.GetFirstValidStartStop(ted)
                    Assert.True(expected = a.StartTime, $"DeliveryTime mask {mask} day {d} {ted:HH:mm}: {a.StartTime} instead of {expected}")
                    Assert.True(expected = b.StartTime, $"DeliveryTime2Customer mask {mask} day {d} {ted:HH:mm}: {b.StartTime} instead of {expected}")
                    Assert.Equal(expected.AddMinutes(105), a.StopTime)
                    Assert.Equal(expected.AddMinutes(105), b.StopTime)
                Next
            Next
        Next
    End Sub

    Private Shared Function ExpectedStart(flags As Boolean(), d As Integer, cutoffPassed As Boolean) As Date
        Dim noneSet As Boolean = Not flags.Contains(True)
        ' With no day flagged, Monday to Friday stand in. So on Saturday (d = 5) the loop stops at
        ' k = 2, giving the coming Monday.
        If noneSet Then flags = {True, True, True, True, True, False, False}
        Dim offset As Integer = -1
        If flags(d) AndAlso Not cutoffPassed Then
            offset = 0
        Else
            ' k runs up to 7. When today is the only flagged day and the cut-off has passed, k = 7
            ' lands on the same weekday a week later. The loop always finds a day, because flags
            ' holds at least one True here.
            For k As Integer = 1 To 7
                If flags((d + k) Mod 7) Then offset = k : Exit For
            Next
        End If
        ' d + offset can exceed 6; AddDays then simply moves into the following week.
        Return Monday.AddDays(d + offset).AddHours(13).AddMinutes(30)
    End Function

    <Fact>
    Public Sub RunTextNamesTypeDaysAndTimes()
        ' Type 1 prints the branch and the supplier. The days P-S-P-- show Monday, Wednesday and
        ' Friday, with "-" for days without delivery. Then come the start time and the window
        ' length.
        Dim branch As New DeliveryTime(1, 5, 12, 7, 5, 2, 0, True, False, True, False, True, False, False, -1)
        Assert.Equal("stredisko:5, dodavatel:12: P-S-P-- 07:05 - 02:00", branch.ToString())
        Dim supplier As New DeliveryTime(2, 5, 12, 14, 30, 0, 45, False, True, False, True, False, True, True, 3)
        ' Type 2 prints the supplier joined to its supplier branch as "12_3;", and no branch.
        Assert.Equal("dodavatel:12_3; -Ú-Č-SN 14:30 - 00:45", supplier.ToString())
        Assert.Equal("spatny typ:9", New DeliveryTime(9, 5, 12, 0, 0, 0, 0, False, False, False, False, False, False, False, -1).ToString())
    End Sub

    <Fact>
    Public Sub BranchRunNeedsStockOfItsSupplier()
        Dim ss As New StockViewSetting(True)
        ' The fourth argument ties warehouses 101, 102 and 103 to suppliers 1, 2 and 3, whose
        ' stock decides whether a branch run may be used.
        ss.Items.Add(New StockItem(False, False, 101, 1, "", "Sklad 1", "", "", True, False, 0, False, False, 0))
        ss.Items.Add(New StockItem(False, False, 102, 2, "", "Sklad 2", "", "", True, False, 0, False, False, 0))
        ss.Items.Add(New StockItem(False, False, 103, 3, "", "Sklad 3", "", "", True, False, 0, False, False, 0))
        Dim stock As New CatalogItemStockStates()
        stock.Sklady.Add(101, 2)
        stock.Sklady.Add(102, 1)
        stock.Sklady.Add(103, 0)

        Dim runs As New DeliveryTimesList()
        runs.Add(Run(5, 1, 14, 0, 2, 0, "xxxxxxx"))
        runs.Add(Run(5, 2, 10, 0, 1, 0, "xxxxxxx"))
        runs.Add(Run(5, 3, 9, 30, 0, 15, "xxxxxxx"))
        runs.Add(Run(6, 2, 9, 15, 0, 15, "xxxxxxx"))

        ' At 9:00, supplier 3's 9:30 run would be earliest, but warehouse 103 holds 0. Supplier
        ' 2's 10:00 run is chosen over supplier 1's 14:00 run.
        Assert.Equal(2, runs.DeliveryByBranch(5, Wednesday.AddHours(9), stock, ss).IDDodavatel)
        ' After 10:00 supplier 2 delivers tomorrow, and supplier 1 today.
        Assert.Equal(1, runs.DeliveryByBranch(5, Wednesday.AddHours(11), stock, ss).IDDodavatel)
        ' With 0 and a negative quantity, no supplier of branch 5 has stock left, so no run
        ' qualifies.
        stock.Sklady(101) = 0
        stock.Sklady(102) = -4
        Assert.Null(runs.DeliveryByBranch(5, Wednesday.AddHours(9), stock, ss))
    End Sub

    <Fact>
    Public Sub SupplierBranchRunsTakePrecedenceOverPlainSupplierRuns()
        Dim runs As New DeliveryTimesList()
        ' Stock keys passed to DeliveryBySupplier2 have the form "supplier_branch", matching the
        ' last Run argument.
        runs.Add(Run(5, 7, 16, 0, 1, 0, "xxxxxxx", 2))
        runs.Add(Run(5, 7, 10, 0, 1, 0, "xxxxxxx", 0))
        runs.Add(Run(5, 8, 9, 0, 1, 0, "xxxxxxx", 1))
        Dim ted As Date = Wednesday.AddHours(8)

        ' Key 7_2 has its own run, and that run is used although supplier 7's plain branch-0 run
        ' at 10:00 would come earlier.
        Assert.Equal(2, runs.DeliveryBySupplier2(New SortedList(Of String, Double) From {{"7_2", 1}}, 5, ted).IDDodavatelPobocka)
        ' Supplier branch 3 has no run, so the plain branch-0 run of supplier 7 is used instead.
        Assert.Equal(0, runs.DeliveryBySupplier2(New SortedList(Of String, Double) From {{"7_3", 1}}, 5, ted).IDDodavatelPobocka)
        ' Supplier 8 has 0 stock, so its 9:00 run is skipped.
        Assert.Equal(7, runs.DeliveryBySupplier2(New SortedList(Of String, Double) From {{"7_2", 1}, {"8_1", 0}}, 5, ted).IDDodavatel)
        ' With stock, supplier 8's 9:00 run beats supplier 7's 16:00 run.
        Assert.Equal(8, runs.DeliveryBySupplier2(New SortedList(Of String, Double) From {{"7_2", 1}, {"8_1", 5}}, 5, ted).IDDodavatel)
        ' A key without the "_" separator makes the call throw IndexOutOfRangeException.
        Assert.Throws(Of IndexOutOfRangeException)(Function() runs.DeliveryBySupplier2(New SortedList(Of String, Double) From {{"7", 1}}, 5, ted))
    End Sub

    <Fact>
    Public Sub CustomerGetsTheNextSlotOfTheChosenDelivery()
        Dim slots As New DeliveryTimes2CustomerList()
        ' The first argument is the transport id that MyDelivery matches. The next four give a
        ' start of 8:00 and a 30-minute window.
        slots.Add(New DeliveryTime2Customer(1, 8, 0, 0, 30, "Ráno", "30 min", True, True, True, True, True, True, True))
        slots.Add(New DeliveryTime2Customer(1, 14, 0, 1, 0, "Odpoledne", "1 h", True, True, True, True, True, False, False))
        slots.Add(New DeliveryTime2Customer(2, 9, 0, 0, 0, "Jiná doprava", "", True, True, True, True, True, True, True))

        ' At 10:00 the 8:00 slot has passed until Thursday, so today's 14:00 afternoon slot is
        ' sooner.
        Assert.Equal("Odpoledne", slots.MyDelivery(1, Wednesday.AddHours(10)).Name)
        ' At 15:00 both slots have passed, and Thursday 8:00 comes before Thursday 14:00.
        Assert.Equal("Ráno", slots.MyDelivery(1, Wednesday.AddHours(15)).Name)
        ' On Saturday at 10:00 the morning slot moves to Sunday 8:00. The afternoon slot runs on
        ' weekdays only and would be Monday, so the morning slot wins.
        Assert.Equal("Ráno", slots.MyDelivery(1, Monday.AddDays(5).AddHours(10)).Name)
        ' No slot has transport id 3.
        Assert.Null(slots.MyDelivery(3, Wednesday))
    End Sub

End Class
