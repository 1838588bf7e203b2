' Defines the data contracts that DataContractSerializer reads and writes for feedback, articles,
' article images, supplier and demand-list text, and sales dashboards. Each payload class only
' holds data, and its single constructor copies every argument into the matching member. Each
' ...Response class pairs one payload in Value with a wsResponse in Status, so a reader gets both
' from one message. The dashboard data nests: wsDashboard2 holds month, year-trend and week-trend
' objects for three scopes (all, branch, salesman) plus a list of wsBranch.
Imports System.Runtime.Serialization

Namespace ClassesWS

    ''' <summary>
    ''' Field initializers run before the constructor body, and that body assigns every field, so a
    ''' constructed instance holds only the passed values. DataContractSerializer runs neither
    ''' initializers nor constructors when it deserializes. A member missing from the message is
    ''' therefore left at its type default (0, Nothing), not -1 or "".
    ''' </summary>
    <DataContract()> _
    Public Class wsFeedback
        <DataMember()> Public ID As Integer = -1
        <DataMember()> Public UserID As Integer = -1
        <DataMember()> Public AppName As String = ""
        <DataMember()> Public AppVersion As String = -1
        ''' <summary>
        ''' Nothing for a Date is DateTime.MinValue, not a null reference. A Date member can never
        ''' be null, so a feedback with no answer yet still serializes a concrete date value in
        ''' DateAnswered.
        ''' </summary>
        <DataMember()> Public DateCreated As Date = Nothing
        <DataMember()> Public DateAnswered As Date = Nothing
        <DataMember()> Public Category As Integer = -1
        <DataMember()> Public Subject As String = ""
        <DataMember()> Public Text As String = ""
        <DataMember()> Public Answer As String = ""

        ''' <summary>
        ''' This is the only constructor, and all ten parameters are positional. Several neighbours
        ''' share a type (id and user_id; subject, text and answer), so swapping two of them
        ''' compiles without any warning.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal user_id As Integer, ByVal app_name As String, ByVal app_version As String, ByVal date_created As Date, ByVal date_answered As Date, ByVal category As Integer, ByVal [subject] As String, ByVal text As String, ByVal answer As String)
            Me.ID = id
            Me.UserID = user_id
            Me.AppName = app_name
            Me.AppVersion = app_version
            Me.DateCreated = date_created
            Me.DateAnswered = date_answered
            Me.Category = category
            Me.Subject = [subject]
            Me.Text = text
            Me.Answer = answer
        End Sub
    End Class

    ''' <summary>
    ''' Nothing in this class requires Value to be non-Nothing. Status travels beside it so a reader
    ''' does not depend on Value alone.
    ''' </summary>
    <DataContract()> _
    Public Class wsSendFeedbackResponse
        Public Sub New(ByVal v As wsFeedback, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As wsFeedback
        <DataMember()> Public Status As wsResponse
    End Class

    ''' <summary>
    ''' The list argument is stored by reference. Changes made to the caller's list after
    ''' construction, but before serialization, show up in what is sent.
    ''' </summary>
    <DataContract()> _
    Public Class wsGetFeedbacksResponse
        Public Sub New(ByVal v As List(Of wsFeedback), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As List(Of wsFeedback)
        <DataMember()> Public Status As wsResponse
    End Class

    ''' <summary>
    ''' DataMember without a Name uses the member name as written, so the lowercase articleID and
    ''' articleVersion are the element names on the wire. Renaming either one changes the contract.
    ''' </summary>
    <DataContract()> _
    Public Class wsArticleVersion
        <DataMember()> Public articleID As Integer = -1
        <DataMember()> Public articleVersion As Integer = -1

        Public Sub New(ByVal article_id As Integer, ByVal article_version As Integer)
            Me.articleID = article_id
            Me.articleVersion = article_version
        End Sub
    End Class

    ''' <summary>
    ''' Value is a list of id and version pairs. Nothing here checks that articleID values are
    ''' unique within the list.
    ''' </summary>
    <DataContract()> _
    Public Class wsCheckNewArticlesResponse
        Public Sub New(ByVal v As List(Of wsArticleVersion), ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As List(Of wsArticleVersion)
        <DataMember()> Public Status As wsResponse
    End Class

    ''' <summary>
    ''' All fifteen members are DataMember fields. Each is set positionally by the constructor
    ''' below, so the initializer defaults never survive construction.
    ''' </summary>
    <DataContract()> _
    Public Class wsArticle
        <DataMember()> Public articleID As Integer = -1
        <DataMember()> Public AppName As String = ""
        <DataMember()> Public AppVersion As String = ""
        <DataMember()> Public DateCreated As Date = Nothing
        <DataMember()> Public DateEdited As Date = Nothing
        <DataMember()> Public Version As Integer = -1
        <DataMember()> Public Lang As Integer = -1
        <DataMember()> Public Category As Integer = -1
        <DataMember()> Public ShowOnStartup As Integer = -1
        <DataMember()> Public Title As String = ""
        <DataMember()> Public Text1 As String = ""
        <DataMember()> Public Text2 As String = ""
        <DataMember()> Public Action As String = ""
        <DataMember()> Public IDImageMain As Integer = -1
        <DataMember()> Public MainImageScale As Double = 0

        ''' <summary>
        ''' Version, lang, category and show_on_startup are four adjacent Integer parameters. A
        ''' wrong argument order among them still compiles and silently stores values in the wrong
        ''' members.
        ''' </summary>
        Public Sub New(ByVal article_id As Integer, ByVal app_name As String, ByVal app_version As String, ByVal date_created As Date, ByVal date_edited As Date, ByVal version As Integer, ByVal lang As Integer, ByVal category As Integer, ByVal show_on_startup As Integer, ByVal title As String, ByVal text1 As String, ByVal text2 As String, ByVal action As String, ByVal id_imagemain As Integer, ByVal main_image_scale As Double)
            Me.articleID = article_id
            Me.AppName = app_name
            Me.AppVersion = app_version
            Me.DateCreated = date_created
            Me.DateEdited = date_edited
            Me.Version = version
            Me.Lang = lang
            Me.Category = category
            Me.ShowOnStartup = show_on_startup
            Me.Title = title
            Me.Text1 = text1
            Me.Text2 = text2
            Me.Action = action
            Me.IDImageMain = id_imagemain
            Me.MainImageScale = main_image_scale
        End Sub
    End Class

    ''' <summary>
    ''' This wraps a single wsArticle, unlike wsCheckNewArticlesResponse, which returns only id and
    ''' version pairs.
    ''' </summary>
    <DataContract()> _
    Public Class wsGetArticleResponse
        Public Sub New(ByVal v As wsArticle, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As wsArticle
        <DataMember()> Public Status As wsResponse
    End Class


    ''' <summary>
    ''' This holds an image as raw bytes along with its dimensions and a file extension string.
    ''' Width and height are Doubles and are stored exactly as passed, with no check against the
    ''' bytes.
    ''' </summary>
    <DataContract()> _
    Public Class wsArticleImage
        <DataMember()> Public ID As Integer = -1
        <DataMember()> Public ImageID As Integer = -1
        <DataMember()> Public ImageWidth As Double = 0
        <DataMember()> Public ImageHeight As Double = 0
        ''' <summary>
        ''' DataContractSerializer writes a Byte array as one base64 element. A Nothing array is
        ''' written as a null element, not as an empty one.
        ''' </summary>
        <DataMember()> Public Image() As Byte = Nothing
        <DataMember()> Public Extension As String = ""

        ''' <summary>
        ''' The byte array is stored by reference, so changing the caller's buffer before
        ''' serialization changes the image that is sent.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal image_id As Integer, ByVal image_width As Double, _
                                           ByVal image_height As Double, ByVal image As Byte(), _
                                           ByVal extension As String)
            Me.ID = id
            Me.ImageID = image_id
            Me.ImageWidth = image_width
            Me.ImageHeight = image_height
            Me.Image = image
            Me.Extension = extension
        End Sub
    End Class

    <DataContract()> _
    Public Class wsGetArticleImageResponse
        Public Sub New(ByVal v As wsArticleImage, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As wsArticleImage
        <DataMember()> Public Status As wsResponse
    End Class


    ''' <summary>
    ''' Value is a plain String, and this class imposes no structure on its content.
    ''' </summary>
    <DataContract()> _
    Public Class wsNPGetSuppliersResponse
        Public Sub New(ByVal v As String, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As String
        <DataMember()> Public Status As wsResponse
    End Class

    ''' <summary>
    ''' This has the same shape as wsNPGetSuppliersResponse but is a separate contract type, so each
    ''' one serializes under its own name.
    ''' </summary>
    <DataContract()> _
    Public Class wsNPGetDemandListResponse
        Public Sub New(ByVal v As String, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As String
        <DataMember()> Public Status As wsResponse
    End Class

    ''' <summary>
    ''' These are auto-properties marked DataMember, so the serializer reads and writes them through
    ''' their property accessors. Every property is reference-typed, so any of them can be Nothing
    ''' when the matching argument was.
    ''' </summary>
    <DataContract()> _
    Public Class wsDashboard2
        <DataMember()> Public Property CurrencyName As String
        <DataMember()> Public Property Month_All As wsDashboardMonth
        <DataMember()> Public Property Month_Branch As wsDashboardMonth
        <DataMember()> Public Property Month_Salesman As wsDashboardMonth
        <DataMember()> Public Property YearTrend_All As wsDashboardYearTrend
        <DataMember()> Public Property YearTrend_Branch As wsDashboardYearTrend
        <DataMember()> Public Property YearTrend_Salesman As wsDashboardYearTrend
        <DataMember()> Public Property WeekTrend_All As wsDashboardWeekTrend
        <DataMember()> Public Property WeekTrend_Branch As wsDashboardWeekTrend
        <DataMember()> Public Property WeekTrend_Salesman As wsDashboardWeekTrend
        <DataMember()> Public Property Branches As List(Of wsBranch)

        ''' <summary>
        ''' This takes eleven positional arguments, grouped as the currency name, then three month,
        ''' three year-trend and three week-trend objects in all/branch/salesman order, then the
        ''' branches. Within each group the types are identical, so mixing up scopes compiles.
        ''' </summary>
        Public Sub New(ByVal currency_name As String, ByVal month_all As wsDashboardMonth, _
                       ByVal month_branch As wsDashboardMonth, ByVal month_salesman As wsDashboardMonth, _
                       ByVal year_trend_all As wsDashboardYearTrend, ByVal year_trend_branch As wsDashboardYearTrend, ByVal year_trend_salesman As wsDashboardYearTrend, _
                       ByVal week_trend_all As wsDashboardWeekTrend, ByVal week_trend_branch As wsDashboardWeekTrend, ByVal week_trend_salesman As wsDashboardWeekTrend, _
                       ByVal branches As List(Of wsBranch))
            Me.CurrencyName = currency_name
            Me.Month_All = month_all
            Me.Month_Branch = month_branch
            Me.Month_Salesman = month_salesman
            Me.YearTrend_All = year_trend_all
            Me.YearTrend_Branch = year_trend_branch
            Me.YearTrend_Salesman = year_trend_salesman
            Me.WeekTrend_All = week_trend_all
            Me.WeekTrend_Branch = week_trend_branch
            Me.WeekTrend_Salesman = week_trend_salesman
            Me.Branches = branches
        End Sub
    End Class


    ''' <summary>
    ''' The data contract name defaults to the class name. This class and wsDashboardResponse2 are
    ''' two distinct contracts even though their members match.
    ''' </summary>
    <DataContract()> _
    Public Class wsDashboard2Response
        Public Sub New(ByVal v As wsDashboard2, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As wsDashboard2
        <DataMember()> Public Status As wsResponse
    End Class


    ''' <summary>
    ''' This has the same members and constructor as wsDashboard2Response. Code that expects one
    ''' type will not accept the other.
    ''' </summary>
    <DataContract()> _
    Public Class wsDashboardResponse2
        Public Sub New(ByVal v As wsDashboard2, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As wsDashboard2
        <DataMember()> Public Status As wsResponse
    End Class

    ''' <summary>
    ''' Unlike the other dashboard responses, Value here is a wsDashboardBranches rather than a full
    ''' wsDashboard2.
    ''' </summary>
    <DataContract()> _
    Public Class wsDashboard2RefreshBranchResponse
        Public Sub New(ByVal v As wsDashboardBranches, ByVal s As wsResponse)
            Me.Value = v
            Me.Status = s
        End Sub

        <DataMember()> Public Value As wsDashboardBranches
        <DataMember()> Public Status As wsResponse
    End Class


    ''' <summary>
    ''' Auto-property initializers behave like field initializers: the constructor overwrites them,
    ''' and deserialization skips them.
    ''' </summary>
    <DataContract()> _
    Public Class wsBranch
        <DataMember()> Public Property BranchID As Integer = -1
        <DataMember()> Public Property BranchName As String = ""
        <DataMember()> Public Property BranchTurnover As Double = 0

        Public Sub New(ByVal branch_id As Integer, ByVal branch_name As String, ByVal branch_turnover As Double)
            Me.BranchID = branch_id
            Me.BranchName = branch_name
            Me.BranchTurnover = branch_turnover
        End Sub
    End Class


    ''' <summary>
    ''' This Status is a String inside the payload, separate from the wsResponse carried by the
    ''' enclosing response. Nothing here checks that the six lists have equal lengths or are
    ''' non-Nothing.
    ''' </summary>
    <DataContract()> _
    Public Class wsDashboardYearTrend
        <DataMember()> Public Property Status As String = ""
        <DataMember()> Public Property YearTurnover As List(Of Double)
        <DataMember()> Public Property YearProfit As List(Of Double)
        <DataMember()> Public Property YearServices As List(Of Double)
        <DataMember()> Public Property YearTurnoverPlan As List(Of Double)
        <DataMember()> Public Property YearProfitPlan As List(Of Double)
        <DataMember()> Public Property YearServicesPlan As List(Of Double)

        Public Sub New(ByVal status As String, ByVal year_turnover As List(Of Double), ByVal year_profit As List(Of Double), ByVal year_services As List(Of Double), _
                       ByVal year_turnover_plan As List(Of Double), ByVal year_profit_plan As List(Of Double), ByVal year_services_plan As List(Of Double))
            Me.Status = status
            Me.YearTurnover = year_turnover
            Me.YearProfit = year_profit
            Me.YearServices = year_services
            Me.YearTurnoverPlan = year_turnover_plan
            Me.YearProfitPlan = year_profit_plan
            Me.YearServicesPlan = year_services_plan
        End Sub
    End Class

    ''' <summary>
    ''' This holds eight independent lists covering last week and this week, each with actual and
    ''' plan values for turnover and profit. The class does not enforce any length or pairing
    ''' between them.
    ''' </summary>
    <DataContract()> _
    Public Class wsDashboardWeekTrend
        <DataMember()> Public Property Status As String = ""
        <DataMember()> Public Property LastWeekTurnover As List(Of Double)
        <DataMember()> Public Property LastWeekProfit As List(Of Double)
        <DataMember()> Public Property ThisWeekTurnover As List(Of Double)
        <DataMember()> Public Property ThisWeekProfit As List(Of Double)
        <DataMember()> Public Property LastWeekTurnoverPlan As List(Of Double)
        <DataMember()> Public Property LastWeekProfitPlan As List(Of Double)
        <DataMember()> Public Property ThisWeekTurnoverPlan As List(Of Double)
        <DataMember()> Public Property ThisWeekProfitPlan As List(Of Double)

        ''' <summary>
        ''' The parameter order is actuals first (last week, then this week) and then plans in the
        ''' same order, which is not the order in which the properties are declared. Matching
        ''' arguments to parameters by name avoids a silent mix-up.
        ''' </summary>
        Public Sub New(ByVal status As String, ByVal lastweek_turnover As List(Of Double), ByVal lastweek_profit As List(Of Double), _
                       ByVal thisweek_turnover As List(Of Double), ByVal thisweek_profit As List(Of Double), _
                       ByVal lastweek_turnover_plan As List(Of Double), ByVal lastweek_profit_plan As List(Of Double), _
                       ByVal thisweek_turnover_plan As List(Of Double), ByVal thisweek_profit_plan As List(Of Double))

            Me.Status = status
            Me.LastWeekTurnover = lastweek_turnover
            Me.LastWeekProfit = lastweek_profit
            Me.ThisWeekTurnover = thisweek_turnover
            Me.ThisWeekProfit = thisweek_profit
            Me.LastWeekTurnoverPlan = lastweek_turnover_plan
            Me.LastWeekProfitPlan = lastweek_profit_plan
            Me.ThisWeekTurnoverPlan = thisweek_turnover_plan
            Me.ThisWeekProfitPlan = thisweek_profit_plan
        End Sub
    End Class

End Namespace
