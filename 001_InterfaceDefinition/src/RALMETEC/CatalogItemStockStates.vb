' Holds a product's stock quantities per warehouse and answers availability questions from them.
' Sklady maps warehouse ID to quantity and is the source for the per-warehouse queries. A
' StockViewSetting passed in decides which warehouse IDs count and whether each is distributive,
' and Sklad_Dodavatel_Dispozice adds the supplier's quantity where a query includes it. Lookups of
' IDs that the setting lists but Sklady lacks throw and are caught, so such warehouses count as
' zero. The VcetneOmezeni properties turn totals into display text, capping them at 10 or 5
' according to the user's view type or, when that is UseGlobalSetting, the global one.
Namespace RALMETEC


    <Serializable()>
    Public Class CatalogItemStockStates

        Public Sklad_Hlavni_ID As Integer

        Public Sklad_Hlavni_Dispozice As Double

        Public Sklad_Hlavni_Nazev As String

        Public Sklad_Dodavatel_Dispozice As Double

        ''' <summary>
        ''' Stavy skladu. key..id akladu. value stav skladu
        ''' </summary>
        Public Sklady As New SortedList(Of Integer, Double)

        ''' <summary>
        ''' Stavy skladu distributera. key..id akladu. value stav skladu
        ''' </summary>
        Public SkladyDS As New SortedList(Of Integer, Double)

        ''' <summary>
        ''' Keyed by text rather than numeric ID; in this class only Clone reads it.
        ''' </summary>
        Public SkladyDSB As New SortedList(Of String, Double) ' 03.06.2024 pokus

        ''' <summary>
        ''' Only the constructor assigns these here; none of the queries below read them.
        ''' </summary>
        Public QtyMain As Double
        Public QtyOther As Double
        Public QtySupplier As Double

        Public Sub New()
            Me.Sklad_Hlavni_ID = -1
            Me.Sklad_Hlavni_Dispozice = 0
            Me.Sklad_Hlavni_Nazev = String.Empty
            Me.Sklad_Dodavatel_Dispozice = 0
            QtyMain = 0
            QtyOther = 0
            QtySupplier = 0
        End Sub

        ''' <summary>
        ''' Returns a copy whose three SortedLists are new instances filled entry by entry, so
        ''' adding to or changing a quantity in the clone leaves this object's lists untouched.
        ''' </summary>
        Public Function Clone() As CatalogItemStockStates
            Dim result As New CatalogItemStockStates

            result.Sklad_Hlavni_ID = Me.Sklad_Hlavni_ID
            result.Sklad_Hlavni_Dispozice = Me.Sklad_Hlavni_Dispozice
            result.Sklad_Hlavni_Nazev = Me.Sklad_Hlavni_Nazev
            result.Sklad_Dodavatel_Dispozice = Me.Sklad_Dodavatel_Dispozice

            For Each ID As Integer In Me.Sklady.Keys
                result.Sklady.Add(ID, Me.Sklady(ID))
            Next
            For Each ID As Integer In Me.SkladyDS.Keys
                result.SkladyDS.Add(ID, Me.SkladyDS(ID))
            Next
            ' 03.06.2024 pokus
            For Each ID As String In Me.SkladyDSB.Keys
                result.SkladyDSB.Add(ID, Me.SkladyDSB(ID))
            Next

            Return result
        End Function

        ''' <summary>
        ''' Vrací zda je produkt skladem. Zohledňuje zda je možné jej odebrat ze skladem distributera.
        ''' </summary>
        Default Public ReadOnly Property IsOnStock(ByVal ss As StockViewSetting, ByVal WithDistributorStock As Boolean) As Boolean
            Get
                Dim stavCeleho As Decimal = 0
                Dim stavCeleho2 As Decimal = 0

                If Me.Sklady.Count > 0 Then
                    For Each si As StockItem In ss.Items
                        If WithDistributorStock Then
                            Try
                                ' An ID missing from Sklady throws KeyNotFoundException; the empty
                                ' Catch lets it add nothing.
                                stavCeleho += Me.Sklady(si.ID)
                            Catch ex As Exception

                            End Try
                        Else
                            If Not si.Distributive Then
                                Try
                                    stavCeleho += Me.Sklady(si.ID)
                                Catch ex As Exception

                                End Try
                            End If
                        End If


                    Next

                End If

                If WithDistributorStock Then
                    Return stavCeleho + Me.Sklad_Dodavatel_Dispozice > 0
                Else
                    Return stavCeleho > 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Vrací zda je produkt skladem. Zohledňuje zda je možné jej odebrat ze skladem distributera.
        ''' </summary>
        Default Public ReadOnly Property IsOnStock(ByVal WithDistributorStock As Boolean) As Boolean
            Get
                Dim stavCeleho As Decimal = 0
                For Each stav As Double In Me.Sklady.Values
                    stavCeleho += stav
                Next

                If WithDistributorStock Then
                    Return stavCeleho + Me.Sklad_Dodavatel_Dispozice > 0
                Else
                    Return stavCeleho > 0
                End If

            End Get
        End Property

        ''' <summary>
        ''' Vrací třídící hodnotu 000 až 111
        ''' </summary>
        Public ReadOnly Property OnStockSortValue(ByVal ss As StockViewSetting, ByVal userStockID As Integer) As String
            Get

                Dim stavCeleho As Decimal = 0
                Dim stavUsera As Double = 0
                ' Stays "1" when userStockID is not among ss.Items, when Sklady is empty, or when
                ' the user's warehouse has no entry.
                Dim result As String = "1"

                If Me.Sklady.Count > 0 Then
                    For Each si As StockItem In ss.Items
                        If userStockID = si.ID Then
                            Try
                                result = IIf(Me.Sklady(si.ID) > 0, "0", "1")
                            Catch ex As Exception
                                result = "1"
                            End Try

                        Else
                            Try
                                stavCeleho += Me.Sklady(si.ID)
                            Catch ex As Exception

                            End Try
                        End If
                    Next

                End If

                Return result & IIf(stavCeleho > 0, "0", "1") & IIf(Me.Sklad_Dodavatel_Dispozice > 0, "0", "1")

            End Get
        End Property

        ''' <summary>
        ''' Vrací třídící hodnotu pro zobrazení dostupnosti pro aplikaci APSI
        ''' </summary>
        Public Function APSIOnStockSortValue(ByVal ss As StockViewSetting, ByVal userStockID As Integer) As String


            Dim result As String = "1"

            Dim stavNormal As Decimal = 0
            Dim stavDS As Decimal = 0

            If Me.Sklady.Count > 0 Then
                For Each si As StockItem In ss.Items
                    If userStockID = si.ID Then
                        Try
                            result = IIf(Me.Sklady(si.ID) > 0, "0", "1")
                        Catch ex As Exception
                            result = "1"
                        End Try

                    Else
                        If Not si.Distributive Then
                            Try
                                stavNormal += Me.Sklady(si.ID)
                            Catch ex As Exception
                                stavNormal += 0
                            End Try
                        Else
                            Try
                                stavDS += Me.Sklady(si.ID)
                            Catch ex As Exception
                                stavDS += 0
                            End Try
                        End If


                    End If
                Next
            End If

            Return result & IIf(stavNormal > 0, "0", "1") & IIf(stavDS > 0, "0", "1") & IIf(Me.Sklad_Dodavatel_Dispozice > 0, "0", "1")
        End Function

        ''' <summary>
        ''' Total of every quantity in Sklady plus the supplier quantity, with no StockViewSetting
        ''' filter; the supplier quantity is added unconditionally, so a negative value lowers the
        ''' total.
        ''' </summary>
        ReadOnly Property StavSkladu As Double
            Get
                Dim stavCeleho As Decimal = 0
                For Each stav As Double In Me.Sklady.Values
                    stavCeleho += stav
                Next

                Return CDbl(stavCeleho + Me.Sklad_Dodavatel_Dispozice)
            End Get
        End Property


        ' vrací stav skaldu podle ID - bez omezení tonera a tiskárny   22.02.2022
        ReadOnly Property StavSkladu(ID As Integer) As Double
            Get
                Dim Stav As Double
                Try

                    If Me.Sklady.ContainsKey(ID) Then
                        Stav = Me.Sklady(ID)
                    Else
                        Stav = 0
                    End If

                Catch ex As Exception
                    Stav = 0
                End Try
                Return Stav
            End Get
        End Property

        ''' <summary>
        ''' Formats one warehouse's quantity for display. It returns an empty string when the
        ''' setting marks that warehouse as icons-only or the view type is SymbolImages. NumberTo10
        ''' and NumerTo5 print values above the limit as "&gt;10" or "&gt;5", so 12 becomes "&gt;10"
        ''' while 10 stays "10"; ViewAll prints the number as is. A view type not listed leaves the
        ''' empty string.
        ''' </summary>
        ReadOnly Property StavSkladuVcetneOmezeni(ByVal ID As Integer, ByVal stockViewSetting As StockViewSetting, ByVal userStockViewType As InterfaceDefinition.Enums.StockViewTypes, ByVal globalStockViewType As InterfaceDefinition.Enums.StockViewTypes) As String
            Get
                Dim Stav As String = ""
                Dim StavI As Double

                Try
                    ' Reads through ToString and implicit conversion back to Double; a missing ID
                    ' leaves StavI at 0.
                    StavI = Me.Sklady.Item(ID).ToString
                Catch ex As Exception
                End Try

                If (stockViewSetting.ItemByID(ID).IconsOnly = True) Then
                    Stav = ""
                Else

                    ' UseGlobalSetting is replaced by the global view type before choosing a
                    ' format, so an explicit user setting takes precedence.
                    If userStockViewType = InterfaceDefinition.Enums.StockViewTypes.UseGlobalSetting Then userStockViewType = globalStockViewType
                    Select Case userStockViewType

                        Case InterfaceDefinition.Enums.StockViewTypes.NumberTo10

                            If StavI > 10 Then
                                Stav = ">10"
                            Else
                                Stav = StavI
                            End If

                        Case InterfaceDefinition.Enums.StockViewTypes.NumerTo5

                            If StavI > 5 Then
                                Stav = ">5"
                            Else
                                Stav = StavI
                            End If
                        Case InterfaceDefinition.Enums.StockViewTypes.SymbolImages
                            Stav = ""

                        Case InterfaceDefinition.Enums.StockViewTypes.ViewAll
                            Stav = StavI

                    End Select
                End If

                Return Stav

            End Get
        End Property



        ''' <summary>
        ''' Sum of every warehouse in Sklady except IDVynechat, without any StockViewSetting filter;
        ''' if IDVynechat is not in Sklady, the full sum is returned.
        ''' </summary>
        ReadOnly Property StavOstatnichSkladu(ByVal IDVynechat As Integer) As Double
            Get
                Dim result As Double = 0

                For Each ID As Integer In Me.Sklady.Keys
                    If ID <> IDVynechat Then
                        Try
                            result += Me.Sklady(ID)
                        Catch ex As Exception

                        End Try
                    End If
                Next

                Return result
            End Get
        End Property

        ''' <summary>
        ''' Like StavOstatnichSkladu but limited to the warehouses in ss.ItemsNormal; listed IDs
        ''' without an entry in Sklady add nothing.
        ''' </summary>
        ReadOnly Property StavOstatnichSkladuMimoDS(ByVal IDVynechat As Integer, ByVal ss As StockViewSetting) As Double
            Get
                Dim result As Double = 0

                For Each si As StockItem In ss.ItemsNormal
                    If si.ID <> IDVynechat Then
                        Try
                            result += Me.Sklady(si.ID)
                        Catch ex As Exception

                        End Try
                    End If
                Next

                Return result


            End Get
        End Property

        ''' <summary>
        ''' Display form of StavOstatnichSkladuMimoDS: totals the other normal warehouses, then
        ''' under NumberTo10 or NumerTo5 caps the total and prefixes "&gt;", so 7 under NumerTo5
        ''' gives "&gt;5" and 5 gives "5". Any other view type, including SymbolImages, prints the
        ''' plain total, unlike StavSkladuVcetneOmezeni.
        ''' </summary>
        ReadOnly Property StavOstatnichSkladuMimoDSVcetneOmezeni(ByVal IDVynechat As Integer, ByVal stockViewSetting As StockViewSetting, ByVal userStockViewType As InterfaceDefinition.Enums.StockViewTypes, ByVal globalStockViewType As InterfaceDefinition.Enums.StockViewTypes) As String
            Get
                Dim result As String = ""

                ' Records that the total was capped and needs the ">" prefix.
                Dim I As Boolean = False

                Dim StavI As Double = 0

                For Each si As StockItem In stockViewSetting.ItemsNormal
                    If si.ID <> IDVynechat Then
                        Try
                            Dim StavSkladu As Double = 0
                            Try
                                StavSkladu = Me.Sklady.Item(si.ID).ToString
                            Catch ex As Exception
                            End Try
                            StavI += StavSkladu
                        Catch ex As Exception

                        End Try
                    End If
                Next


                If userStockViewType = InterfaceDefinition.Enums.StockViewTypes.UseGlobalSetting Then userStockViewType = globalStockViewType
                Select Case userStockViewType

                    Case InterfaceDefinition.Enums.StockViewTypes.NumberTo10

                        If StavI > 10 Then
                            StavI = 10
                            I = True
                        End If
                    Case InterfaceDefinition.Enums.StockViewTypes.NumerTo5

                        If StavI > 5 Then
                            StavI = 5
                            I = True
                        End If
                End Select

                If I Then
                    result = ">" & StavI.ToString
                Else
                    result = StavI.ToString
                End If

                Return result


            End Get
        End Property

        ''' <summary>
        ''' Total of the warehouses in ss.ItemsNormal; unlike StavSkladu it leaves out the supplier
        ''' quantity.
        ''' </summary>
        ReadOnly Property StavSkladuMimoDS(ByVal ss As StockViewSetting) As Double
            Get
                Dim result As Double = 0

                For Each si As StockItem In ss.ItemsNormal
                    Try
                        result += Me.Sklady(si.ID)
                    Catch ex As Exception

                    End Try

                Next

                Return result
            End Get
        End Property


        ''' <summary>
        ''' Total of the warehouses in ss.ItemsDistributive plus the supplier quantity, which is
        ''' added only when positive, so a negative supplier value cannot lower it. For example,
        ''' distributive 3 and supplier -2 give 3.
        ''' </summary>
        ReadOnly Property StavDSSkladu(ByVal ss As StockViewSetting) As Double
            Get
                Dim result As Double = 0

                For Each si As StockItem In ss.ItemsDistributive
                    Try
                        result += Me.Sklady(si.ID)
                    Catch ex As Exception

                    End Try
                Next

                If Me.Sklad_Dodavatel_Dispozice > 0 Then
                    Try
                        result += Me.Sklad_Dodavatel_Dispozice
                    Catch ex As Exception

                    End Try
                End If

                Return result
            End Get
        End Property

        ''' <summary>
        ''' Display form of StavDSSkladu with the same capping as
        ''' StavOstatnichSkladuMimoDSVcetneOmezeni: distributive 8 plus supplier 4 gives "&gt;10"
        ''' under NumberTo10 and "12" under ViewAll.
        ''' </summary>
        ReadOnly Property StavDSSkladVcetneOmezeni(ByVal stockViewSetting As StockViewSetting, ByVal userStockViewType As InterfaceDefinition.Enums.StockViewTypes, ByVal globalStockViewType As InterfaceDefinition.Enums.StockViewTypes) As String
            Get
                Dim result As Double = 0
                Dim I As Boolean = False

                For Each si As StockItem In stockViewSetting.ItemsDistributive
                    Dim value As Double = 0
                    Try
                        value = Me.Sklady(si.ID)

                        result += value

                    Catch ex As Exception

                    End Try
                Next

                If Me.Sklad_Dodavatel_Dispozice > 0 Then
                    Try
                        result += Me.Sklad_Dodavatel_Dispozice
                    Catch ex As Exception

                    End Try
                End If

                If userStockViewType = InterfaceDefinition.Enums.StockViewTypes.UseGlobalSetting Then userStockViewType = globalStockViewType
                Select Case userStockViewType

                    Case InterfaceDefinition.Enums.StockViewTypes.NumberTo10

                        If result > 10 Then
                            result = 10
                            I = True
                        End If
                    Case InterfaceDefinition.Enums.StockViewTypes.NumerTo5

                        If result > 5 Then
                            result = 5
                            I = True
                        End If
                End Select

                If I Then
                    Return ">" & result.ToString
                Else
                    Return result.ToString
                End If
            End Get
        End Property
    End Class
End Namespace
