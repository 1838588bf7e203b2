Namespace RALMETECPartners
    Public Enum PartnerPaymentType
        ''' <summary>
        ''' _NA, at -1, is the only named value of this enum.
        ''' </summary>
        _NA = -1
    End Enum
End Namespace
