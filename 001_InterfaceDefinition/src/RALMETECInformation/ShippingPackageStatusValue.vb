Namespace RALMETECInformation
    ''' <summary>State of a shipping package (ShippingPackage.CurrentStatus, ShippingPackageStatus.Status)</summary>
    Public Enum ShippingPackageStatusValue
        _NA = -1
    End Enum
End Namespace
