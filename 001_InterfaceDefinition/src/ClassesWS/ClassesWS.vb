' Defines the data contracts a web service serializes as its results. Each payload class is a
' plain holder whose only constructor copies every argument into a matching member. Each response
' class pairs one payload (Value) with a wsResponse status (Status). The dashboard types nest:
' wsDashboard holds a month summary, two trend objects and a branch section, and the month and
' branch sections carry their own Status strings. Order types are built from partner IDs, a
' product code and requested units, and the same wsOrderRequest is the Value of both the create
' and verify responses. No constructor checks or derives values; each stores what it is given,
' Nothing included.
Imports System.Runtime.Serialization

Namespace ClassesWS

    ''' <summary>
    ''' měsíční výsledek TRŽBY/ZISK hlavní stránky + OBRATINFO + + EXPENSES/SALES CHARTS
    ''' </summary>
    <DataContract> Public Class wsDashboardMonth
        ''' <summary>
        ''' The constructor assigns all seven properties, so these initializers are always
        ''' overwritten. Data contract deserialization runs neither constructors nor initializers,
        ''' so a missing Status arrives as Nothing rather than an empty string.
        ''' </summary>
        <DataMember> Public Property Status As String = ""                 'stav dat
        <DataMember> Public Property MonthlyTurnover As Double = 0        'Tržby za aktuální měsíc
        <DataMember> Public Property MonthlyProfit As Double = 0        'Zisk za aktuální měsíc
        <DataMember> Public Property MonthlyServices As Double = 0        'Služby za aktuální měsíc

        ''' <summary>
        ''' Each plan value sits beside its actual counterpart (turnover, profit, services). Nothing
        ''' here computes a difference or a percentage, so any comparison happens outside these
        ''' types.
        ''' </summary>
        <DataMember> Public Property MonthlyTurnoverPlan As Double = 0        'Plán tržeb za aktuální měsíc
        <DataMember> Public Property MonthlyProfitPlan As Double = 0        'Plán zisku za aktuální měsíc
        <DataMember> Public Property MonthlyServicesPlan As Double = 0        'Plán služeb za aktuální měsíc

        ''' <summary>
        ''' After status, all six parameters are positional Doubles in property order, so swapping
        ''' two arguments, for example the profit plan and the turnover plan, still compiles and
        ''' silently stores the wrong figures.
        ''' </summary>
        Sub New(ByVal status As String, _
                ByVal monthly_turnover As Double, _
                ByVal monthly_profit As Double, _
                ByVal monthly_services As Double, _
                ByVal monthly_turnover_plan As Double, _
                ByVal monthly_profit_plan As Double, _
                ByVal monthly_services_plan As Double)

            Me.Status = status
            Me.MonthlyTurnover = monthly_turnover
            Me.MonthlyProfit = monthly_profit
            Me.MonthlyServices = monthly_services

            Me.MonthlyTurnoverPlan = monthly_turnover_plan
            Me.MonthlyProfitPlan = monthly_profit_plan
            Me.MonthlyServicesPlan = monthly_services_plan

        End Sub

    End Class

    ''' <summary>
    ''' Last branches
    ''' </summary>
    <DataContract> Public Class wsDashboardBranches
        ''' <summary>
        ''' Each dashboard section keeps its own Status, so this section can report its data state
        ''' separately from the month figures.
        ''' </summary>
        <DataMember> Public Property Status As String = ""                  'stav dat
        ''' <summary>
        ''' The caller's list is stored by reference, not copied, and has no initializer, so
        ''' Branches is Nothing whenever the constructor receives Nothing.
        ''' </summary>
        <DataMember> Public Property Branches As List(Of wsBranch)       'Ještě neobsluhnuté pobočky OBS/Reklamace/Stránka

        Sub New(ByVal status As String, _
                ByVal branches As List(Of wsBranch))

            Me.Status = status
            Me.Branches = branches

        End Sub
    End Class

    ''' <summary>
    ''' Trzby/Zisk dashboard zobrazeni
    ''' </summary>
    <DataContract> Public Class wsDashboard

        <DataMember> Public Property CurrencyName As String          'Měna
        ''' <summary>
        ''' Month, YearTrend, WeekTrend and Branches are separate contracts, and the constructor
        ''' stores whatever references it gets, so any one section can be Nothing while the others
        ''' hold data.
        ''' </summary>
        <DataMember> Public Property Month As wsDashboardMonth          'Tržby/Zisk/Služby Měsíc
        <DataMember> Public Property YearTrend As wsDashboardYearTrend       'Tržby/Služby Trend 3 roky
        <DataMember> Public Property WeekTrend As wsDashboardWeekTrend       'Tržby/Služby Trend 4 týdny
        <DataMember> Public Property Branches As wsDashboardBranches     'Poslední pobočky

        Sub New(ByVal currency_name As String, _
                ByVal month As wsDashboardMonth, _
                ByVal year_trend As wsDashboardYearTrend, _
                ByVal week_trend As wsDashboardWeekTrend, _
                ByVal branches As wsDashboardBranches)

            Me.CurrencyName = currency_name
            Me.Month = month
            Me.YearTrend = year_trend
            Me.WeekTrend = week_trend
            Me.Branches = branches

        End Sub

    End Class

    ''' <summary>
    ''' Response On wsDashboard
    ''' </summary>
    <DataContract> Public Class wsDashboardResponse
        ''' <summary>
        ''' Data contract members without an explicit Order are written alphabetically, so Status
        ''' precedes Value on the wire even though Value is declared first. No Name is set, so
        ''' renaming a member also renames its serialized element.
        ''' </summary>
        <DataMember> Public Value As wsDashboard
        <DataMember> Public Status As wsResponse

        ''' <summary>
        ''' Every response type here follows this pattern: payload and status are stored as passed,
        ''' so a response can carry a Nothing Value alongside a filled Status.
        ''' </summary>
        Sub New(ByVal v As wsDashboard, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Bonus system profile
    ''' </summary>
    <DataContract> Public Class wsBonusSystemProfile
        ''' <summary>
        ''' The constructor assigns every member, so the -1 ID and Date.MinValue dates remain only
        ''' when the caller passes those same values.
        ''' </summary>
        <DataMember> Public ID As Integer = -1                      'Id
        <DataMember> Public Name As String = ""                     'Jméno profilu
        <DataMember> Public ValidFrom As Date = Date.MinValue       'Platnost od
        <DataMember> Public ValidTo As Date = Date.MinValue         'Platnost do
        <DataMember> Public ValuePerPoint As Double = 0             'Hodnota za bod
        <DataMember> Public ValuePerPointReturn As Double = 0       'Hodnota za bod vratný
        ''' <summary>
        ''' MinimumProfit is the switch and MinimumProfitValue its amount. They are stored
        ''' independently, so an amount may be present while the switch is False.
        ''' </summary>
        <DataMember> Public MinimumProfit As Boolean = False        'Minimální zisk
        <DataMember> Public MinimumProfitValue As Double = 0        'Minimální zisk - hodnota

        ''' <summary>
        ''' SelectedBrands is only a flag; this type carries no list of brands.
        ''' </summary>
        <DataMember> Public SelectedBrands As Boolean = False        'Vybrané značky

        ''' <summary>
        ''' ValidFrom and ValidTo are not compared, so a ValidTo earlier than ValidFrom is stored as
        ''' given.
        ''' </summary>
        Sub New(ByVal id As Integer, _
                ByVal name As String, _
                ByVal validfrom As Date, _
                ByVal validto As Date, _
                ByVal value_perpoint As Double, _
                ByVal value_perpoint_return As Double, _
                ByVal minimumprofit As Boolean, _
                ByVal minimumprofit_value As Double, _
                ByVal selected_brands As Boolean)

            Me.ID = id
            Me.Name = name
            Me.ValidFrom = validfrom
            Me.ValidTo = validto
            Me.ValuePerPoint = value_perpoint
            Me.ValuePerPointReturn = value_perpoint_return
            Me.MinimumProfit = minimumprofit
            Me.MinimumProfitValue = minimumprofit
            Me.MinimumProfitValue = minimumprofit_value
            Me.SelectedBrands = selected_brands

        End Sub

    End Class

    ''' <summary>
    ''' Response On wsBonusSystemProfile
    ''' </summary>
    <DataContract> Public Class wsBonusSystemProfilesResponse
        ''' <summary>
        ''' Unlike most responses here, Value is a list, so one response returns several profiles.
        ''' </summary>
        <DataMember> Public Value As List(Of wsBonusSystemProfile)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of wsBonusSystemProfile), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Bonus stav bodů
    ''' </summary>
    <DataContract> Public Class wsBonusPointsStatus

        ''' <summary>
        ''' The three totals are stored exactly as given, and nothing checks that they agree. For
        ''' example, if 100 points were assigned and 30 used, the caller must itself pass 70 as
        ''' available.
        ''' </summary>
        <DataMember> Public AvailablePoints As Double = 0       'Body - Počet všech aktivních bodů
        <DataMember> Public AllPoints As Double = 0            'Body - Celkový počet přiřazených bodů
        <DataMember> Public UsedPoints As Double = 0           'Body - Počet uplatněných bodů

        Sub New(ByVal available_points As Double, _
                ByVal all_points As Double, _
                ByVal used_points As Double)

            Me.AvailablePoints = available_points
            Me.AllPoints = all_points
            Me.UsedPoints = used_points

        End Sub

    End Class

    ''' <summary>
    ''' Partner bonus point
    ''' </summary>
    <DataContract> Public Class wsBonusPoint
        <DataMember> Public ID As Integer = -1                      'Bod - Id
        <DataMember> Public Count As Double = 0               'Bod - Počet bodů
        <DataMember> Public Description As String = ""              'Bod - Označení
        ''' <summary>
        ''' ValidTo is text, not a Date, so its format is whatever the producer writes. NoEndDate is
        ''' a separate flag, and the constructor does not clear ValidTo when that flag is True.
        ''' </summary>
        <DataMember> Public ValidTo As String = ""                  'Bod - Platnost do
        <DataMember> Public NoEndDate As Boolean = False                 ''bez omezení

        Sub New(ByVal id As Integer, _
                ByVal count As Double, _
                ByVal desc As String, _
                ByVal valid_to As String, _
                ByVal no_end_date As Boolean)

            Me.ID = id
            Me.Count = count
            Me.Description = desc
            Me.ValidTo = valid_to
            Me.NoEndDate = no_end_date

        End Sub

    End Class

    ''' <summary>
    ''' Bonus system
    ''' </summary>
    <DataContract> Public Class wsBonusSystem
        ''' <summary>
        ''' BonusPointsStatus holds totals while BonusPointsList holds individual points. The two
        ''' are not reconciled here, so the totals need not equal the sum of the listed Count
        ''' values.
        ''' </summary>
        <DataMember> Public BonusPointsStatus As wsBonusPointsStatus
        'BONUSOVÝ PROFIL 
        <DataMember> Public BonusSystemType As Integer = -1                'Vybraný bonusový profil -1 NOT SET
        <DataMember> Public BonusSystemProfile As wsBonusSystemProfile
        'BODY
        <DataMember> Public BonusPointsList As List(Of wsBonusPoint)

        Sub New(ByVal bonus_points_status As wsBonusPointsStatus, _
                ByVal bonus_system_type As Integer, _
                ByVal bonus_system_profile As wsBonusSystemProfile, _
                ByVal bonus_points_list As List(Of wsBonusPoint))

            Me.BonusPointsStatus = bonus_points_status
            Me.BonusSystemType = bonus_system_type
            Me.BonusSystemProfile = bonus_system_profile
            Me.BonusPointsList = bonus_points_list

        End Sub

    End Class

    ''' <summary>
    ''' Response On wsBonusSystem
    ''' </summary>
    <DataContract> Public Class wsBonusSystemResponse
        <DataMember> Public Value As wsBonusSystem
        <DataMember> Public Status As wsResponse

        ''' <summary>
        ''' Status and the whole bonus payload are stored as given; the nested points status,
        ''' profile and list are not checked for Nothing.
        ''' </summary>
        Sub New(ByVal v As wsBonusSystem, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Práva pro mobilní aplikace
    ''' </summary>
    <DataContract> Public Class wsMobileRight
        ''' <summary>
        ''' The constructor's second parameter is named right and is stored in RightID, so
        ''' positional calls pass the entry ID first and the option ID second.
        ''' </summary>
        <DataMember> Public ID As Integer           'Id práva
        <DataMember> Public RightID As Integer      'Id možnosti práva

        Sub New(ByVal id As Integer, _
                ByVal right As Integer)

            Me.ID = id
            Me.RightID = right

        End Sub

    End Class

    ''' <summary>
    ''' Response On wsMobileRights
    ''' </summary>
    <DataContract> Public Class wsMobileRightsResponse
        ''' <summary>
        ''' Rights are returned as a flat list of ID and RightID pairs, with no grouping by ID.
        ''' </summary>
        <DataMember> Public Value As List(Of wsMobileRight)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of wsMobileRight), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Druhy kontaktu
    ''' </summary>
    <DataContract> Public Class wsContactType
        ''' <summary>
        ''' Name comes before ID both in the members and in the constructor, the reverse of the
        ''' other ID and name types here, so positional calls must pass the name first.
        ''' </summary>
        <DataMember> Public Contact_Name As String          'nazev druhu kontaktu
        <DataMember> Public Contact_ID As Integer           'id druhu kontaktu

        Sub New(ByVal contact_name As String, ByVal contact_id As Integer)
            Me.Contact_Name = contact_name
            Me.Contact_ID = contact_id
        End Sub

    End Class

    ''' <summary>
    ''' Druhy kontaktu
    ''' </summary>
    <DataContract> Public Class wsContactTypes
        ''' <summary>
        ''' Phone, Fax, Mobil and Email are fixed single slots, and further contact kinds go into
        ''' Other. Nothing prevents the same kind from appearing both in a slot and in Other.
        ''' </summary>
        <DataMember> Public Phone As wsContactType
        <DataMember> Public Fax As wsContactType
        <DataMember> Public Mobil As wsContactType
        <DataMember> Public Email As wsContactType
        <DataMember> Public Other As List(Of wsContactType)

        Sub New(ByVal phone As wsContactType, _
                ByVal fax As wsContactType, _
                ByVal mobil As wsContactType, _
                ByVal email As wsContactType, _
                ByVal other As List(Of wsContactType))
            Me.Phone = phone
            Me.Fax = fax
            Me.Mobil = mobil
            Me.Email = email
            Me.Other = other
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsContactTypes
    ''' </summary>
    <DataContract> Public Class wsContactTypesResponse
        <DataMember> Public Value As wsContactTypes
        <DataMember> Public Status As wsResponse

        ''' <summary>
        ''' Value is one wsContactTypes object, not a list, so one response carries the whole set of
        ''' contact kinds.
        ''' </summary>
        Sub New(ByVal v As wsContactTypes, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' PriceLevels
    ''' </summary>
    <DataContract> Public Class wsPriceLevels
        ''' <summary>
        ''' Each instance is a single price level despite the plural class name;
        ''' wsPriceLevelsResponse carries the list.
        ''' </summary>
        <DataMember> Public ID As Integer       'id
        <DataMember> Public Name As String      'jméno

        Sub New(ByVal id As Integer, _
                ByVal name As String)
            Me.ID = id
            Me.Name = name
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsPriceLevels
    ''' </summary>
    <DataContract> Public Class wsPriceLevelsResponse
        <DataMember> Public Value As List(Of wsPriceLevels)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of wsPriceLevels), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Práva přístupu
    ''' </summary>
    <DataContract> Public Class wsPartnerCardAccessRight
        <DataMember> Public ID As Integer           'Id práva
        <DataMember> Public Name As String = ""       'jméno práva
        ''' <summary>
        ''' Right is a plain Boolean, so this type can only express granted or not granted, unlike
        ''' wsMobileRight, which stores an option ID.
        ''' </summary>
        <DataMember> Public Right As Boolean = False     'právo

        Sub New(ByVal id As Integer, ByVal name As String, ByVal right As Boolean)

            Me.ID = id
            Me.Name = name
            Me.Right = right

        End Sub

    End Class


    ''' <summary>
    ''' Response On wsPartnerCardAccessRight
    ''' </summary>
    <DataContract> Public Class wsPartnerCardAccessRightsResponse
        <DataMember> Public Value As List(Of wsPartnerCardAccessRight)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of wsPartnerCardAccessRight), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Returns order types
    ''' </summary>
    <DataContract> Public Class wsResponseOrderTypes
        ''' <summary>
        ''' Value holds enumeration values themselves rather than ID and name pairs like
        ''' wsPriceLevels.
        ''' </summary>
        <DataMember> Public Value As List(Of Enums.DruhObjednavky)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of Enums.DruhObjednavky), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' wsResponseOrderCreate
    ''' </summary>
    <DataContract> Public Class wsResponseOrderCreate
        ''' <summary>
        ''' The create and verify responses have identical shapes, both wrapping a wsOrderRequest.
        ''' They are separate contracts, so each operation has its own type name on the wire.
        ''' </summary>
        <DataMember> Public Value As wsOrderRequest
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As wsOrderRequest, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' wsResponseOrderVerify
    ''' </summary>
    <DataContract> Public Class wsResponseOrderVerify
        <DataMember> Public Value As wsOrderRequest
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As wsOrderRequest, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Order request
    ''' </summary>
    <DataContract> Public Class wsOrderRequest
        ''' <summary>
        ''' The constructor sets both partner IDs from its arguments, so -1 remains only when the
        ''' caller passes -1.
        ''' </summary>
        <DataMember> Public IDPartner As Integer = -1
        <DataMember> Public IDPartnerDelivery As Integer = -1
        ''' <summary>
        ''' Items is created empty by this initializer and the constructor does not touch it, so
        ''' order lines are added after construction.
        ''' </summary>
        <DataMember> Public Items As New List(Of wsOrderItem)
        ''' <summary>
        ''' The constructor requires a decision argument, so _NA is kept only when a caller passes
        ''' _NA explicitly.
        ''' </summary>
        <DataMember> Public NotAvailableItemsDecision As wsOrderRequestNotAvailableItemsDecision = wsOrderRequestNotAvailableItemsDecision._NA
        ''' <summary>
        ''' AssignedOrderNumber and AssignedSaveDate are not constructor parameters. They stay empty
        ''' and at the default Date value until other code sets them.
        ''' </summary>
        <DataMember> Public AssignedOrderNumber As String = ""
        <DataMember> Public AssignedSaveDate As Date

        ''' <summary>
        ''' The parameters share their names with the fields, so Me. is needed to reach the fields.
        ''' Without it, each assignment would write a parameter back to itself and leave the fields
        ''' at their initial values.
        ''' </summary>
        Sub New(IDPartner As Integer, IDPartnerDelivery As Integer, NADecision As wsOrderRequestNotAvailableItemsDecision)
            Me.IDPartner = IDPartner
            Me.IDPartnerDelivery = IDPartnerDelivery
            Me.NotAvailableItemsDecision = NADecision
        End Sub
    End Class

    ''' <summary>
    ''' Order item
    ''' </summary>
    <DataContract> Public Class wsOrderItem
        ''' <summary>
        ''' ProductCode and RequestedUnits are the only values set at construction. Every other
        ''' member keeps its initializer until filled in later.
        ''' </summary>
        <DataMember> Public ProductCode As String = ""
        <DataMember> Public RequestedUnits As Double = 0

        'first iteration properties
        <DataMember> Public ProductName As String = ""
        <DataMember> Public ProductBrand As String = ""
        ''' <summary>
        ''' AvailableUnits is a single figure. The thirteen fields after it split availability by
        ''' time window from 12 hours to 3 months, and nothing here sums them or ties them to
        ''' AvailableUnits.
        ''' </summary>
        <DataMember> Public AvailableUnits As Double = 0

        <DataMember> Public AvailableUnits_12_Hour As Double = 0
        <DataMember> Public AvailableUnits_24_Hour As Double = 0
        <DataMember> Public AvailableUnits_48_Hour As Double = 0
        <DataMember> Public AvailableUnits_3_Day As Double = 0
        <DataMember> Public AvailableUnits_4_Day As Double = 0
        <DataMember> Public AvailableUnits_5_Day As Double = 0
        <DataMember> Public AvailableUnits_6_Day As Double = 0
        <DataMember> Public AvailableUnits_1_Week As Double = 0
        <DataMember> Public AvailableUnits_2_Week As Double = 0
        <DataMember> Public AvailableUnits_3_Week As Double = 0
        <DataMember> Public AvailableUnits_1_Month As Double = 0
        <DataMember> Public AvailableUnits_2_Month As Double = 0
        <DataMember> Public AvailableUnits_3_Month As Double = 0


        ''' <summary>
        ''' Both status fields start at _NA, and the constructor leaves them there.
        ''' </summary>
        <DataMember> Public CurrentVerificationStatus As wsOrderItemVerification = wsOrderItemVerification._NA
        <DataMember> Public CurrentAvailabilityStatus As wsOrderItemAvailability = wsOrderItemAvailability._NA

        'next complete properties
        <DataMember> Public PriceCustomer As Double = 0
        ''' <summary>
        ''' Both prices start at 0, so a zero price cannot be told apart from a price not yet filled
        ''' in.
        ''' </summary>
        <DataMember> Public PriceEndUser As Double = 0

        ''' <summary>
        ''' RequestedUnits is not checked, so zero or negative counts are stored as given. As in
        ''' wsOrderRequest, Me. separates the fields from the same-named parameters.
        ''' </summary>
        Sub New(ProductCode As String, RequestedUnits As Double)
            Me.ProductCode = ProductCode
            Me.RequestedUnits = RequestedUnits
        End Sub
    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocTree
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocTree
        ''' <summary>
        ''' The caller's node list is stored by reference, so later changes to that list show up in
        ''' this response.
        ''' </summary>
        <DataMember> Public Value As List(Of RALMETEC.TecDocTreeNode)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of RALMETEC.TecDocTreeNode), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseGetTecDocFavorites
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocFavorites
        ''' <summary>
        ''' This response carries only Status and no Value, so no favorites content travels in this
        ''' contract.
        ''' </summary>
        <DataMember> Public Status As wsResponse

        Sub New(ByVal s As wsResponse)
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocManufacturersList
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocManufacturersList
        <DataMember> Public Value As RALMETEC.ManufacturersList
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.ManufacturersList, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On GetTecDocModelsList3
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocModelsList
        ''' <summary>
        ''' The two model responses wrap different payload types, ModelGroupsList here and
        ''' ModelsList in wsResponseTecDocModelsList2, so each caller must use the matching
        ''' response.
        ''' </summary>
        <DataMember> Public Value As RALMETEC.ModelGroupsList
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.ModelGroupsList, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On FillTecDocModels3
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocModelsList2
        <DataMember> Public Value As RALMETEC.ModelsList
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.ModelsList, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocEnginesList
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocEnginesList
        ''' <summary>
        ''' As with the model responses, the engine responses wrap different payload types,
        ''' TecDocEngineGroupsList here and TecDocEnginesList2 in the next class.
        ''' </summary>
        <DataMember> Public Value As RALMETEC.TecDocEngineGroupsList
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocEngineGroupsList, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocEnginesList2
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocEnginesList2
        <DataMember> Public Value As RALMETEC.TecDocEnginesList2
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocEnginesList2, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocButtons
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocButtons
        ''' <summary>
        ''' This initializer runs before the constructor body, which then assigns v. The initial
        ''' empty list is therefore discarded on every construction, and a Nothing argument leaves
        ''' Value as Nothing.
        ''' </summary>
        <DataMember> Public Value As New List(Of Integer)
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As List(Of Integer), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocGroups startingGroupid
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocGroups
        ''' <summary>
        ''' As in wsResponseTecDocButtons, the object created by New is replaced by v in the
        ''' constructor, so it never reaches the caller.
        ''' </summary>
        <DataMember> Public Value As New RALMETEC.TecDocSortimentGroups
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocSortimentGroups, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocGroupsGrouped startingGroupid
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocGroupsGrouped
        ''' <summary>
        ''' The initial object is again replaced by the constructor argument, so it serves as no
        ''' default.
        ''' </summary>
        <DataMember> Public Value As New RALMETEC.TecDocSortimentGroupsGrouped
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocSortimentGroupsGrouped, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocArticleSelectorList
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocArticleSelectorList
        ''' <summary>
        ''' The constructor overwrites this freshly created selector list with v.
        ''' </summary>
        <DataMember> Public Value As New RALMETEC.TecDocArticleSelectorListNew
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocArticleSelectorListNew, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class

    ''' <summary>
    ''' This is the grouped counterpart of wsResponseTecDocArticleSelectorList, with the same Value
    ''' and Status layout around TecDocArticleSelectorListNewGrouped. Its initial Value instance is
    ''' likewise replaced in the constructor.
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocArticleSelectorListGrouped
        <DataMember> Public Value As New RALMETEC.TecDocArticleSelectorListNewGrouped
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocArticleSelectorListNewGrouped, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Response On wsResponseTecDocResult
    ''' </summary>
    <DataContract> Public Class wsResponseTecDocResult
        ''' <summary>
        ''' As with the other Value initializers here, the instance created by New is replaced by
        ''' the constructor argument.
        ''' </summary>
        <DataMember> Public Value As New RALMETEC.TecDocResult
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.TecDocResult, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

    ''' <summary>
    ''' Response On wsResponseWebCatalogResult
    ''' </summary>
    <DataContract> Public Class wsResponseWebCatalogResult
        ''' <summary>
        ''' The constructor stores v over the created WebCatalogResult, so passing Nothing yields a
        ''' response with no Value.
        ''' </summary>
        <DataMember> Public Value As New RALMETEC.WebCatalogResult
        <DataMember> Public Status As wsResponse

        Sub New(ByVal v As RALMETEC.WebCatalogResult, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

    End Class

End Namespace
