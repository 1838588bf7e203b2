' Declares three small serializable holders for shipping packages: a timestamped status with its
' display name, a value/text pair for a package type, and an item with code, name, decimal value
' and a flag. Each is filled through its single constructor, which stores the arguments unchanged.
Namespace RALMETECInformation
<Serializable()>
Public Class ShippingPackageStatus
    Public Property DT As Date
    Public Property Status As ShippingPackageStatusValue
    Public Property StatusName As String

    Public Sub New(ByVal dt As Date, ByVal status As ShippingPackageStatusValue, ByVal statusName As String)
        Me.DT = dt
        Me.Status = status
        Me.StatusName = statusName
    End Sub
End Class

<Serializable()>
Public Class ShippingPackageType
    Public Property Value As String
    Public Property Text As String

    Public Sub New(ByVal value As String, ByVal text As String)
        Me.Value = value
        Me.Text = text
    End Sub
End Class

<Serializable()>
Public Class ShippingPackageItem
    Public Property Code As String = String.Empty
    Public Property Name As String = String.Empty
    Public Property Value As Decimal = 0D
    ''' <summary>
    ''' Value alone cannot tell an explicit 0 from its default 0; this flag carries whatever the
    ''' caller passed.
    ''' </summary>
    Public Property ValueIsSet As Boolean = False

    Public Sub New(ByVal code As String, ByVal name As String, ByVal value As Decimal, ByVal valueIsSet As Boolean)
        Me.Code = code
        Me.Name = name
        Me.Value = value
        Me.ValueIsSet = valueIsSet
    End Sub
End Class
End Namespace
