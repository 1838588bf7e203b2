Imports System.xml
Imports System.Xml.Serialization


Namespace RALMETEC


    ''' <summary>
    ''' A list of delivery runs. Each selector below returns Nothing when no run for the requested
    ''' IDStredisko qualifies.
    ''' </summary>
    <Serializable()> Public Class DeliveryTimesList
        Inherits List(Of DeliveryTime)
        ''' <summary>
        ''' vrati najlepsi cas dodania rozvozom na pobocku s najvyssimi zalezami
        ''' </summary>
        ''' <param name="idBranch">pobocka na ktoru dodavame</param>
        ''' <param name="ted">desired shipping time</param>
        ''' <param name="stocks">existujuce zalezy tovarov</param>
        ''' <returns>DeliveryTime</returns>
        ''' <remarks>vrati najdrazi cas dodania rozvozom, 18.4.2013</remarks>
        Function DeliveryByBranchOLD(ByVal idBranch As Integer, ByVal ted As Date, ByVal stocks As CatalogItemStockStates, ss As StockViewSetting) As DeliveryTime
            Dim vyber As DeliveryTime = Nothing
            Dim vyberM As DeliveryTime = Nothing
            For Each item As DeliveryTime In Me
                If item.IDStredisko <> idBranch Then Continue For
                Dim zalez As Double = 0

                ' Stock counts only items whose IDBranch equals the run's IDDodavatel.
                ' Non-positive StavSkladu values are left out of the sum.
                For Each si In ss.Items
                    If si.IDBranch = item.IDDodavatel Then
                        Dim qq = stocks.StavSkladu(si.ID)
                        If qq > 0 Then zalez += qq
                    End If
                Next
                ' A run whose summed stock is zero or less is never chosen.
                If zalez <= 0 Then Continue For
                Dim dt As Date = item.GetFirstValidStartStop(ted).StartTime
                If vyber Is Nothing Then
                    vyber = item
                Else
                    'najskorsie dodanie
                    If dt.AddHours(item.TimeFromHour).AddMinutes(item.TimeFromMinute) <
                        vyber.GetFirstValidStartStop(ted).StartTime Then vyber = item
                End If

                ' vyberM starts only from a run whose first slot starts after ted. After that it
                ' takes any run with an earlier start.
                If vyberM Is Nothing Then
                    If ted < dt Then vyberM = item
                Else
                    If dt < vyberM.GetFirstValidStartStop(ted).StartTime Then vyberM = item
                End If
            Next
            ' If no run starts after ted, the result falls back to vyber. The result is Nothing
            ' only when no run qualifies at all.
            If vyberM Is Nothing Then vyberM = vyber
            Return vyberM
        End Function
        ''' <summary>
        ''' vrati najlepsi cas dodania rozvozom na pobocku s najvyssimi zalezami
        ''' </summary>
        ''' <param name="idBranch">pobocka na ktoru dodavame</param>
        ''' <param name="ted">desired shipping time</param>
        ''' <param name="stocks">existujuce zalezy tovarov</param>
        ''' <returns>DeliveryTime</returns>
        ''' <remarks>vrati najdrazi cas dodania rozvozom, 18.4.2013</remarks>
        Public Function DeliveryByBranch(ByVal idBranch As Integer, ByVal ted As Date, ByVal stocks As CatalogItemStockStates, ss As StockViewSetting) As DeliveryTime
            Dim dodavkaC As DeliveryTime = Nothing
            For Each dodavka As DeliveryTime In Me
                If dodavka.IDStredisko <> idBranch Then Continue For
                Dim zalez As Double = 0

                For Each si In ss.Items
                    If si.IDBranch = dodavka.IDDodavatel Then
                        Dim qq = stocks.StavSkladu(si.ID)
                        If qq > 0 Then zalez += qq
                    End If
                Next
                If zalez <= 0 Then Continue For
                Dim dt As Date = dodavka.GetFirstValidStartStop(ted).StartTime
                ' The first qualifying run is kept until a later run wins the comparison. The
                ' comparison is strict, so ties keep the earlier run.
                If dodavkaC Is Nothing Then
                    dodavkaC = dodavka
                Else
                    'najopotrebnejsia dodavka
                    If dodavka.GetFirstValidStartStop(ted).StopTime < dodavkaC.GetFirstValidStartStop(ted).StopTime Then dodavkaC = dodavka
                End If
            Next
            Return dodavkaC
        End Function
        ''' <summary>
        ''' vrati najlepsi cas dodania rozvozom na pobocku s najvyssimi zalezami
        ''' rozvoz berie od dodavatela (iDostavat ma iba jednu pobocku!!!)
        ''' </summary>
        ''' <param name="supls">dictionary idDodavatel,zalez</param>
        ''' <param name="idBranch">pobocka na ktoru dodavame</param>
        ''' <param name="ted">desired shipping time</param>
        ''' <returns>DeliveryTime</returns>
        ''' <remarks>vrati najdrazi cas dodania rozvozom, 8.7.2014, tag 113</remarks>
        Function DeliveryBySupplierOLD(ByVal supls As SortedList(Of Integer, Double), ByVal idBranch As Integer, ByVal ted As Date) As DeliveryTime
            Dim vyber As DeliveryTime = Nothing
            Dim vyberM As DeliveryTime = Nothing
            For Each item As DeliveryTime In Me
                For Each idx As Integer In supls.Keys
                    ' Only keys equal to the run's IDDodavatel and with a non-zero value count. A
                    ' run is tested once per matching key.
                    If idx <> item.IDDodavatel Or supls(idx) = 0 Then Continue For 'hladame konkretneho dodavatela
                    If item.IDStredisko <> idBranch Then Continue For
                    Dim dt As Date = item.GetFirstValidStartStop(ted).StopTime
                    If vyber Is Nothing Then
                        vyber = item
                    Else
                        'najskorsie dodanie
                        If dt.AddHours(item.TimeFromHour).AddMinutes(item.TimeFromMinute) <
                            vyber.GetFirstValidStartStop(ted).StartTime Then vyber = item
                    End If

                    If vyberM Is Nothing Then
                        If ted < dt Then vyberM = item
                    Else
                        If dt < vyberM.GetFirstValidStartStop(ted).StartTime Then vyberM = item
                    End If

                Next idx
            Next
            ' Same fallback as in DeliveryByBranchOLD: vyber is used when vyberM was never set.
            If vyberM Is Nothing Then vyberM = vyber
            Return vyberM
        End Function


        ''' <summary>
        ''' vrati najlepsi cas dodania rozvozom na pobocku s najvyssimi zalezami
        ''' rozvoz berie od dodavatela (iDostavat ma iba jednu pobocku!!!)
        ''' </summary>
        ''' <param name="supls">dictionary idDodavatel,zalez</param>
        ''' <param name="idBranch">pobocka na ktoru dodavame</param>
        ''' <param name="ted">desired shipping time</param>
        ''' <returns>DeliveryTime</returns>
        ''' <remarks>vrati najdrazi cas dodania rozvozom, 8.7.2014, tag 113</remarks>
        Function DeliveryBySupplier(ByVal supls As SortedList(Of Integer, Double), ByVal idBranch As Integer, ByVal ted As Date) As DeliveryTime
            Dim dodavkaC As DeliveryTime = Nothing
            For Each dodavka As DeliveryTime In Me
                For Each idx As Integer In supls.Keys
                    If idx <> dodavka.IDDodavatel Or supls(idx) = 0 Then Continue For 'hladame konkretneho dodavatela
                    If dodavka.IDStredisko <> idBranch Then Continue For
                    ' On equal StopTime the earlier run in list order stays, because the
                    ' comparison is strict.
                    If dodavkaC Is Nothing Then
                        dodavkaC = dodavka
                    Else
                        'najopotrebnejsia dodavka
                        If dodavka.GetFirstValidStartStop(ted).StopTime < dodavkaC.GetFirstValidStartStop(ted).StopTime Then dodavkaC = dodavka
                    End If

                Next idx
            Next
            Return dodavkaC
        End Function
        ''' <summary>
        ''' vrati najlepsi cas dodania rozvozom na pobocku s najvyssimi zalezami
        ''' </summary>
        ''' <param name="supls">dictionary idDodavatel,zalez</param>
        ''' <param name="idStredisko">pobocka na ktoru dodavame</param>
        ''' <param name="ted">desired shipping time</param>
        ''' <returns>DeliveryTime</returns>
        ''' <remarks>vrati najdrazi cas dodania rozvozom, 6.10.2017, tag 400</remarks>
        Function DeliveryBySupplier2(ByVal supls As SortedList(Of String, Double), ByVal idStredisko As Integer, ByVal ted As Date) As DeliveryTime
            Dim dodavkaC As DeliveryTime = Nothing
            ' kontr collects the keys already matched by a run with its own IDDodavatelPobocka.
            ' The second pass uses it so those keys are not matched again by a run for the same
            ' supplier without a branch.
            Dim kontr As New System.Collections.Generic.List(Of String)
            For Each dodavka As DeliveryTime In Me
                For Each idxx As String In supls.Keys
                    If dodavka.IDStredisko <> idStredisko Then Continue For
                    ' Only an exact zero is skipped. Negative values still let the key take part.
                    If supls(idxx) = 0 Then Continue For 'hladame konkretneho dodavatela
                    ' Keys must be two parts joined by "_". RemoveEmptyEntries makes "5__2" still
                    ' split as {"5", "2"}, but a key with only one part makes ss(1) throw
                    ' IndexOutOfRangeException. Val reads the leading number, so a non-numeric
                    ' part becomes 0.
                    Dim ss As String() = idxx.Split(New String() {"_"}, StringSplitOptions.RemoveEmptyEntries)
                    Dim idss As Integer = Val(ss(0))
                    Dim idsspobk As Integer = Val(ss(1))
                    ' IDDodavatelPobocka values 0 and -1 are treated alike. Such runs add nothing
                    ' to kontr here.
                    If dodavka.IDDodavatelPobocka = 0 Or dodavka.IDDodavatelPobocka = -1 Then
                    Else
                        If idss <> dodavka.IDDodavatel Or idsspobk <> dodavka.IDDodavatelPobocka Then
                            Continue For
                        Else
                            If Not kontr.Contains(idxx) Then kontr.Add(idxx)
                        End If
                    End If
                Next idxx
            Next
            ' Second pass. For key "5_2", a run with IDDodavatel 5 and IDDodavatelPobocka 2
            ' competes. A run with IDDodavatel 5 and IDDodavatelPobocka 0 competes only if no
            ' "5_2" run was found in the first pass.
            For Each dodavka As DeliveryTime In Me
                For Each idxx As String In supls.Keys
                    If dodavka.IDStredisko <> idStredisko Then Continue For
                    If supls(idxx) = 0 Then Continue For 'hladame konkretneho dodavatela
                    Dim ss As String() = idxx.Split(New String() {"_"}, StringSplitOptions.RemoveEmptyEntries)
                    Dim idss As Integer = Val(ss(0))
                    Dim idsspobk As Integer = Val(ss(1))
                    ' A run with 0 or -1 matches on IDDodavatel alone, ignoring the branch part of
                    ' the key.
                    If dodavka.IDDodavatelPobocka = 0 Or dodavka.IDDodavatelPobocka = -1 Then
                        If kontr.Contains(idxx) Then Continue For
                        If idss <> dodavka.IDDodavatel Then
                            Continue For
                        End If
                    Else
                        If idss <> dodavka.IDDodavatel Or idsspobk <> dodavka.IDDodavatelPobocka Then
                            Continue For
                        End If
                    End If
                    ' The earliest StopTime wins. On a tie, the comparison is strict, so the run
                    ' met first stays.
                    If dodavkaC Is Nothing Then
                        dodavkaC = dodavka
                    Else
                        'najopotrebnejsia dodavka
                        If dodavka.GetFirstValidStartStop(ted).StopTime < dodavkaC.GetFirstValidStartStop(ted).StopTime Then dodavkaC = dodavka
                    End If
                Next idxx
            Next
            Return dodavkaC
        End Function

    End Class


    ''' <summary>
    ''' Each property initializer reads Date.Now on its own. A new instance is therefore a slot of
    ''' about zero length at creation time.
    ''' </summary>
    <System.Serializable()> Public Class StartStop
        Property StartTime As Date = Date.Now
        Property StopTime As Date = Date.Now
    End Class
End Namespace
