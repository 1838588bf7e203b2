Namespace IxlezaPublicWS
    ''' <summary>
    ''' Contract of the public web service; GetWANIP answers with the caller's public address.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IxlezaPublicWS.IPublicWS")>
    Public Interface IPublicWS
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IPublicWS/GetWANIP", ReplyAction:="http://tempuri.org/IPublicWS/GetWANIPResponse")>
        Function GetWANIP() As String
    End Interface
End Namespace
