Imports InterfaceDefinition.RALMETEC
Imports Xunit

''' <summary>
''' L12: a search history entry builds its key and display text, SearchHistoryItemDescriptor
''' stores key and text together and reads the car ids back from the key, and the SPZ lists filter
''' vehicles by plate, description or VIN.
''' </summary>
Public Class L12_SearchHistoryTests

    ''' <summary>
    ''' CarSearch builds a TecDoc application entry for car type 1, manufacturer 121, model 5,
    ''' engine 9000, two texts with spaces and a fixed past date, so that only the manufacturer name
    ''' and the date vary between tests.
    ''' </summary>
    Private Shared Function CarSearch(manuName As String, Optional datum As Date = #3/5/2020 14:07:00#) As SearchHistoryItem
        Return New SearchHistoryItem(SearchHistoryType.TecDoc_Application, 1, 121, manuName, 5, "Octavia", 9000, "1.9 TDI",
                                     -1, -1, "", "", "0 986 ", "AB 12", datum)
    End Function

    <Fact>
    Public Sub HistoryEntryKeyAndTextReadBackThroughTheDescriptor()
        Dim h As SearchHistoryItem = CarSearch("Škoda")
        ' The key is "HKEY_" followed by the ids in order, then the two texts with their spaces
        ' removed (AB12 before 0986, the reverse of the constructor order), and the SPZ id -1
        ' last.
        Assert.Equal("HKEY_1_1_121_5_9000_AB12_0986_-1", h.HistoryKey)
        Assert.Equal("Škoda - Octavia (1.9 TDI)", h.Description)
        ' For a past date FormattedDatum gives day.month.year with four digits and the short form
        ' gives two; for a date from today it shows the time instead, as the next test checks.
        Assert.Equal("05.03.2020", h.FormattedDatum)
        Assert.Equal("05.03.20", h.FormattedDatumShort)

        Dim d As New SearchHistoryItemDescriptor(h.HistoryKey, h.Description)
        ' SerializedItem packs key and text into one string; the one-argument constructor splits
        ' it again and parses the car ids out of the key.
        Dim back As New SearchHistoryItemDescriptor(d.SerializedItem)
        Assert.Equal(h.HistoryKey, back.HistoryKey)
        Assert.Equal("Škoda - Octavia (1.9 TDI)", back.HistoryDesc)
        Assert.False(back.IsNoGroup)
        Assert.Equal(1, back.CarTypeID)
        Assert.Equal(121, back.CarManuID)
        Assert.Equal(5, back.CarModelID)
        Assert.Equal(9000, back.CarEngineID)
        Assert.Equal(-1, back.SPZId)
    End Sub

    <Fact>
    Public Sub DescriptionDependsOnTheSearchType()
        ' This constructor takes the stored description, the ids, a TecDoc number and a system
        ' number, and Description chooses among them by search type.
        Dim t = Function(type As SearchHistoryType) New SearchHistoryItem(7, "stored", type, 1, 2, 3, 4, "TD-1", "SYS-1", Date.Today).Description
        Assert.Equal("SYS-1", t(SearchHistoryType.System_Number))
        Assert.Equal("TD-1", t(SearchHistoryType.TecDoc_Number))
        Assert.Equal("SYS-1", t(SearchHistoryType.AllstarOE))
        Assert.Equal("stored", t(SearchHistoryType.TecDoc_Application))   ' no manufacturer name
        ' Heureka has no text of its own and shows "?".
        Assert.Equal("?", t(SearchHistoryType.Heureka))
        ' With engine -1 and an empty engine name, the description leaves out the part in
        ' brackets.
        Dim aci As New SearchHistoryItem(SearchHistoryType.ACI, 1, 121, "Škoda", 5, "Octavia", -1, "", -1, -1, "", "", "", "", Date.Today)
        Assert.Equal("Škoda - Octavia", aci.Description)
    End Sub

    <Fact>
    Public Sub RecentEntriesShowTimeAndResetsClearLowerLevels()
        Dim today As SearchHistoryItem = CarSearch("Škoda", Date.Today.AddHours(8).AddMinutes(5))
        Assert.Equal("08:05", today.FormattedDatum)

        ' ResetModel sets model and engine to -1 and clears the model name but keeps the
        ' manufacturer; ResetManufacturer then clears the manufacturer as well.
        today.ResetModel()
        Assert.Equal({121, -1, -1}, {today.CarManuID, today.CarModelID, today.CarEngineID})
        Assert.Equal("", today.CarModelName)
        today.ResetManufacturer()
        Assert.Equal(-1, today.CarManuID)

        Dim quick As New SearchHistoryItem(SearchHistoryType.TecDoc_Application, 1, 121, 5, "desc")
        ' The short constructor leaves the engine at -1 and both texts empty, which produces the
        ' empty segments "___" in the key.
        Assert.Equal("HKEY_1_1_121_5_-1___-1", quick.HistoryKey)
        Assert.True(quick.Valid)
        Assert.False(New SearchHistoryItem().Valid)
    End Sub

    <Fact>
    Public Sub DescriptorDefaultsAndSpzPart()
        ' An empty key gives a no-group descriptor with a fixed description and all ids at -1; one
        ' string without the marker, or with the marker twice, is also treated as no group.
        Dim none As New SearchHistoryItemDescriptor("", "")
        Assert.True(none.IsNoGroup)
        Assert.Equal("NOGROUP_KEY_DESC", none.HistoryDesc)
        Assert.Equal({-1, -1, -1}, {none.CarTypeID, none.CarManuID, none.SPZId})
        Assert.True(New SearchHistoryItemDescriptor("only text").IsNoGroup)
        Assert.True(New SearchHistoryItemDescriptor("a_#H#I#_b_#H#I#_c").IsNoGroup)

        ' On a key too short to hold an SPZ id, the id is appended as it is; on a full history
        ' key, setting SPZId replaces the last segment, and the getter reads it back.
        none.SPZId = 7   ' short key: appended
        Assert.Equal("NOGROUP_KEY7", none.HistoryKey)

        Dim d As New SearchHistoryItemDescriptor(CarSearch("Škoda").HistoryKey, "x")
        d.SPZId = 42
        Assert.Equal("HKEY_1_1_121_5_9000_AB12_0986_42", d.HistoryKey)
        Assert.Equal(42, d.SPZId)
    End Sub

    <Fact>
    Public Sub SpzListsFilterByPlateDescriptionOrVin()
        Dim a As New EnhancedInfo_SPZ_ListItem(1, "AB 12-34", "VIN111", "Octavia", Nothing)
        Dim b As New EnhancedInfo_SPZ_ListItem(2, "XY 99", "TMB-ab1", "Fabia", Nothing)
        Dim c As New EnhancedInfo_SPZ_ListItem(3, "CC 00", "", "Golf ab", Nothing)
        Dim l As New EnhancedInfo_SPZ_List
        For Each i In {a, b, c, New EnhancedInfo_SPZ_ListItem(1, "dup", "", "", Nothing)}
            l.Add(i)
        Next
        Assert.Equal(3, l.Count)
        Assert.Equal("AB 12-34", l(1).SPZ)
        Assert.Equal("Fabia", l.ItemByID(2).Description)
        Assert.False(l.ItemByID(9).Valid)

        Dim f As EnhancedInfo_SPZ_List = l.FilteredList("ab-1")
        Assert.Equal(2, f.Count)   ' plate "AB1234" and VIN "TMBab1"
        Assert.Equal(2, f(2).ID)
        Assert.Equal(1, l.FilteredList("golfab").Count)
        Assert.Equal(3, l.FilteredList("").Count)

        Dim s As New SpzList
        For Each i In {c, a, b}
            s.Add(i.ID, i)
        Next
        Assert.Equal({1, 2}, s("AB 1").Keys.ToArray())
        Assert.Empty(s("zz"))

        Dim h As New EnhancedInfo_SPZ_HistoryList
        h.Add(New EnhancedInfo_SPZ_HistoryListItem With {.ID = 4})
        h.Add(New EnhancedInfo_SPZ_HistoryListItem With {.ID = 4})
        Assert.Equal(1, CInt(h.Count))
    End Sub

End Class
