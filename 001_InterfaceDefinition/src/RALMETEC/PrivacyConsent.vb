' Serializable consent record whose read-only properties only the two constructors can set: a
' short form built from a date and a Boolean type, and a full form that takes every value.
Namespace RALMETEC
<Serializable()> Public Class PrivacyConsent
    Public ReadOnly Property Id As Integer
    Public ReadOnly Property IdPartner As Integer
    Public ReadOnly Property IdBranch As Integer
    Public ReadOnly Property ConsentType As Integer
    Public ReadOnly Property Date_ As Date
    Public ReadOnly Property Ip As String
    Public ReadOnly Property Headers As String
    Public ReadOnly Property State As Boolean

    ''' <summary>
    ''' IDs stay -1, Ip and Headers empty and State False; CInt of a Boolean gives -1 for True and 0
    ''' for False, so ConsentType ends as -1 or 0.
    ''' </summary>
    Public Sub New(ByVal date_ As Date, ByVal consentType As Boolean)
        Me.Id = -1
        Me.IdPartner = -1
        Me.IdBranch = -1
        Me.ConsentType = -1
        Me.Date_ = date_
        Me.ConsentType = CInt(consentType)

        Me.Ip = String.Empty
        Me.Headers = String.Empty

        Me.State = False
    End Sub

    ''' <summary>
    ''' Every argument is stored as given, replacing the -1 placeholders set just before.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal idPartner As Integer, ByVal idBranch As Integer, ByVal consentType As Integer, ByVal date_ As Date, ByVal ip As String, ByVal headers As String, ByVal state As Boolean)
        Me.Id = -1
        Me.IdPartner = -1
        Me.IdBranch = -1
        Me.ConsentType = -1

        Me.Id = id
        Me.IdPartner = idPartner
        Me.IdBranch = idBranch
        Me.ConsentType = consentType
        Me.Date_ = date_
        Me.Ip = ip
        Me.Headers = headers

        Me.State = state
    End Sub
End Class
End Namespace
