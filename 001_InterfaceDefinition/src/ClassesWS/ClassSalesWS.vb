' Defines the data-contract shapes a web service exchanges for tasks, events, partners, CRM items
' and credit figures. Each item class takes every field through one constructor. Each response
' class pairs a list of items with a status value set by whoever builds it. Only members marked
' DataMember are serialized, under their property or field names, so renaming one changes the wire
' format. DataContractSerializer does not run these constructors or the initializers when it
' deserializes, so received objects hold only what the message carried.
Imports System.Runtime.Serialization

Namespace ClassesWS
    <DataContract()>
    Public Class wsTask
#Region "Properties"
        <DataMember()> Property TaskID As Integer = -1
        <DataMember()> Property TaskName As String = ""
        ''' <summary>
        ''' CDate(Nothing) gives the default Date, midnight on 1 January 0001. The serializer still
        ''' writes it out as a real date rather than leaving the member out.
        ''' </summary>
        <DataMember()> Property Date_finish As Date = CDate(Nothing)
        <DataMember()> Property TaskPriority As Integer = 0
        ''' <summary>
        ''' Holds the VB conversion of a Boolean, where CInt(True) is -1, not 1. A task built as an
        ''' event therefore carries IsEvent = -1, and a non-event carries 0.
        ''' </summary>
        <DataMember()> Property IsEvent As Integer = 0
        <DataMember()> Property EventDate As Date = CDate(Nothing)
        <DataMember()> Property TaskGroup As String = ""
        <DataMember()> Property Description As String = ""
#End Region

        ''' <summary>
        ''' There is no parameterless constructor, so code creating a wsTask must pass all eight
        ''' values, in this order.
        ''' </summary>
        Public Sub New(task_id As Integer, task_name As String, date_finish As Date, task_priority As Integer, is_event As Boolean, event_date As Date, task_group As String, description As String)
            TaskID = task_id
            TaskName = task_name
            ' Me is required because VB identifiers are case-insensitive, so the parameter
            ' date_finish hides the property Date_finish. Without Me the parameter would be
            ' assigned to itself. The same applies to Description, Date_deadline, Priority and
            ' Date_start in the classes below.
            Me.Date_finish = date_finish
            TaskPriority = task_priority
            IsEvent = CInt(is_event)
            EventDate = event_date
            Me.Description = description
            TaskGroup = task_group
        End Sub
    End Class

    ''' <summary>
    ''' A fuller task record than wsTask: it has no task ID of its own, refers to a partner and the
    ''' creating user only by numeric ID, and its Priority starts at -1 instead of 0.
    ''' </summary>
    <DataContract()>
    Public Class wsTaskDetail
#Region "Properties"
        <DataMember()> Property TaskName As String = ""
        <DataMember()> Property TaskGroup As String = ""
        <DataMember()> Property IDpartner As Integer = -1
        <DataMember()> Property Date_finish As Date = CDate(Nothing)
        <DataMember()> Property Date_deadline As Date = CDate(Nothing)
        <DataMember()> Property TaskDescription As String = ""
        <DataMember()> Property IDUserCreated As Integer = -1
        <DataMember()> Property Priority As Integer = -1
#End Region

        Public Sub New(task_name As String, task_group As String, id_partner As Integer, date_finish As Date, date_deadline As Date, task_description As String, id_usercreated As Integer, priority As Integer)
            TaskName = task_name
            TaskGroup = task_group
            IDpartner = id_partner
            Me.Date_finish = date_finish
            Me.Date_deadline = date_deadline
            TaskDescription = task_description
            IDUserCreated = id_usercreated
            Me.Priority = priority
        End Sub
    End Class

    <DataContract()>
    Public Class wsTasksResponse
#Region "Properties"
        ''' <summary>
        ''' The caller's list reference is stored as is, not copied, so changes made to that list
        ''' before serialization appear in the response. A Nothing list is written as a nil element.
        ''' </summary>
        <DataMember()> Public Value As List(Of wsTask)
        ''' <summary>
        ''' Stays False unless the constructor is given True.
        ''' </summary>
        <DataMember()> Public Status As Boolean = False
#End Region

        Public Sub New(v As List(Of wsTask), s As Boolean)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Names the partner and group as text, while the creating and assigned users stay numeric IDs.
    ''' </summary>
    <DataContract()>
    Public Class wsEventDetail
#Region "Properties"
        <DataMember()> Property EventName As String = ""
        <DataMember()> Property EventDesc As String = ""
        <DataMember()> Property PartnerName As String = ""
        <DataMember()> Property GroupName As String = ""
        <DataMember()> Property Date_start As Date = CDate(Nothing)
        <DataMember()> Property Date_finish As Date = CDate(Nothing)
        <DataMember()> Property IDUserCreated As Integer = -1
        <DataMember()> Property IDUserAssigned As Integer = -1
#End Region

        Public Sub New(event_name As String, event_desc As String, partner_name As String, group_name As String, date_start As Date, date_finish As Date, id_user_created As Integer, id_user_assigned As Integer)
            EventName = event_name
            EventDesc = event_desc
            PartnerName = partner_name
            GroupName = group_name
            Me.Date_start = date_start
            Me.Date_finish = date_finish
            IDUserCreated = id_user_created
            IDUserAssigned = id_user_assigned
        End Sub
    End Class

    ''' <summary>
    ''' A lighter event row than wsEventDetail: it adds an EventID and drops partner and user
    ''' fields.
    ''' </summary>
    <DataContract()>
    Public Class wsEvent
#Region "Properties"
        <DataMember()> Property EventID As Integer = -1
        <DataMember()> Property EventName As String = ""
        <DataMember()> Property Date_start As Date = CDate(Nothing)
        <DataMember()> Property Date_finish As Date = CDate(Nothing)
        <DataMember()> Property GroupName As String = ""
        <DataMember()> Property EventDesc As String = ""
#End Region

        Public Sub New(event_id As Integer, event_name As String, date_start As Date, date_finish As Date, group_name As String, event_desc As String)
            EventID = event_id
            EventName = event_name
            Me.Date_start = date_start
            Me.Date_finish = date_finish
            GroupName = group_name
            EventDesc = event_desc
        End Sub
    End Class

    <DataContract()>
    Public Class wsEventsResponse
#Region "Properties"
        ''' <summary>
        ''' Same list-plus-Boolean pairing as wsTasksResponse, here for events.
        ''' </summary>
        <DataMember()> Public Value As List(Of wsEvent)
        <DataMember()> Public Status As Boolean = False
#End Region

        Public Sub New(v As List(Of wsEvent), s As Boolean)
            Value = v
            Status = s
        End Sub
    End Class

    <DataContract()>
    Public Class wsTaskDetailResponse
#Region "Properties"
        <DataMember()> Public Value As List(Of wsTaskDetail)
        <DataMember()> Public Status As Boolean = False
#End Region

        Public Sub New(v As List(Of wsTaskDetail), s As Boolean)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' An ID and name pair; PartnerID is -1 only until the constructor assigns it.
    ''' </summary>
    <DataContract()>
    Public Class wsPartner
#Region "Properties"
        <DataMember()> Property PartnerID As Integer = -1
        <DataMember()> Property PartnerName As String = ""
#End Region

        Public Sub New(partner_id As Integer, partner_name As String)
            PartnerID = partner_id
            PartnerName = partner_name
        End Sub
    End Class

    <DataContract()>
    Public Class wsPartnersResponse
#Region "Properties"
        <DataMember()> Public Value As List(Of wsPartner)
        <DataMember()> Public Status As Boolean = False
#End Region

        Public Sub New(v As List(Of wsPartner), s As Boolean)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Latitude and longitude default to 0 and are stored exactly as given, with no range check.
    ''' The member name itemAdress is kept as spelled because it is also the wire name.
    ''' </summary>
    <DataContract()>
    Public Class wsCRM
#Region "Properties"
        <DataMember()> Property itemID As Integer = -1
        <DataMember()> Property itemTitle As String = ""
        <DataMember()> Property itemNote As String = ""
        <DataMember()> Property itemUserCreateID As Integer = -1
        <DataMember()> Property itemUserCreateName As String = ""
        <DataMember()> Property itemDateCreated As Date = CDate(Nothing)
        <DataMember()> Property itemDateEnd As Date = CDate(Nothing)
        <DataMember()> Property itemLatitude As Double = 0
        <DataMember()> Property itemLongitude As Double = 0
        <DataMember()> Property itemAdress As String = ""
#End Region

        Public Sub New(item_id As Integer, item_title As String, item_note As String, item_user_create_id As Integer, item_user_create_name As String, item_date_created As Date, item_date_end As Date, item_latitude As Double, item_longitude As Double, item_adress As String)
            itemID = item_id
            itemTitle = item_title
            itemNote = item_note
            itemUserCreateID = item_user_create_id
            itemUserCreateName = item_user_create_name
            itemDateCreated = item_date_created
            itemDateEnd = item_date_end
            itemLatitude = item_latitude
            itemLongitude = item_longitude
            itemAdress = item_adress
        End Sub
    End Class

    <DataContract()>
    Public Class wsCRMResponse
#Region "Properties"
        <DataMember()> Public Value As List(Of wsCRM)
        ''' <summary>
        ''' Unlike the other responses, the status here is a wsResponse object rather than a
        ''' Boolean. It has no initializer, so it is Nothing unless the constructor receives a
        ''' value.
        ''' </summary>
        <DataMember()> Public Status As wsResponse
#End Region

        Public Sub New(v As List(Of wsCRM), s As wsResponse)
            Value = v
            Status = s
        End Sub
    End Class

    ''' <summary>
    ''' Carries seven precomputed amounts and percentages. The constructor only copies them and
    ''' derives nothing, so any relation between the totals must be kept by whoever fills them in.
    ''' </summary>
    <DataContract()>
    Public Class wsCreditAndDebts
#Region "properties"
        <DataMember()> Property CreditAfter As Double = 0
        <DataMember()> Property CreditTotal As Double = 0
        <DataMember()> Property DebtsWOInvoice As Double = 0
        <DataMember()> Property DebtsAfter As Double = 0
        <DataMember()> Property DebtsBefore As Double = 0
        <DataMember()> Property PercentageDebts As Double = 0
        <DataMember()> Property PercentageDebtsAfter As Double = 0
#End Region

        ''' <summary>
        ''' Parameters map one to one onto the properties in declaration order. Because all seven
        ''' are Double, swapping two arguments still compiles and silently stores the values under
        ''' the wrong names.
        ''' </summary>
        Public Sub New(credit_after As Double, credit_total As Double, debts_WOInvoice As Double, debts_after As Double, debts_before As Double, percentage_debts As Double, percentage_debts_after As Double)
            CreditAfter = credit_after
            CreditTotal = credit_total
            DebtsWOInvoice = debts_WOInvoice
            DebtsAfter = debts_after
            DebtsBefore = debts_before
            PercentageDebts = percentage_debts
            PercentageDebtsAfter = percentage_debts_after
        End Sub
    End Class
End Namespace
