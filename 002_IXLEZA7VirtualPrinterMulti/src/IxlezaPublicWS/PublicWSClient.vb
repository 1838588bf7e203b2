' A WCF client proxy for the IPublicWS contract: each constructor chooses how ClientBase finds the
' endpoint, and GetWANIP forwards the call over the base class's channel and returns the service's
' string reply.
Namespace IxlezaPublicWS
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class PublicWSClient
        Inherits System.ServiceModel.ClientBase(Of IXLEZA._7.VirtualPrinterMulti.IxlezaPublicWS.IPublicWS)
        Implements IXLEZA._7.VirtualPrinterMulti.IxlezaPublicWS.IPublicWS
        
        ''' <summary>
        ''' Takes the binding and address from the application's configured endpoint for this
        ''' contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint fully in code, so no configuration entry is needed.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocks until the service replies; communication or service faults surface as exceptions
        ''' here.
        ''' </summary>
        Public Function GetWANIP() As String Implements IPublicWS.GetWANIP
            Return MyBase.Channel.GetWANIP
        End Function
    End Class
    
End Namespace
