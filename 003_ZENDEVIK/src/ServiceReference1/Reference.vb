Option Strict On
Option Explicit On


Namespace ServiceReference1
    
    ''' <summary>
    ''' ConfigurationName must match the contract name of the endpoint in the application config.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://license-service.example", ConfigurationName:="ServiceReference1.ValidateLicenseSvcSoap")>  _
    Public Interface ValidateLicenseSvcSoap
        
        ''' <summary>
        ''' ReplyAction "*" accepts any reply action, and SupportFaults lets SOAP faults surface as
        ''' FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://license-service.example/ValidateLicense", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateLicense(ByVal contractId As String) As System.Data.DataTable
    End Interface

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ValidateLicenseSvcSoapClient
        Inherits System.ServiceModel.ClientBase(Of ServiceReference1.ValidateLicenseSvcSoap)
        Implements ServiceReference1.ValidateLicenseSvcSoap
        
        ''' <summary>
        ''' Uses the endpoint defined in configuration for this contract; construction fails if none
        ''' or several match.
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
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function ValidateLicense(ByVal contractId As String) As System.Data.DataTable Implements ServiceReference1.ValidateLicenseSvcSoap.ValidateLicense
            ' Each call goes through the shared channel; once that channel faults, a new client
            ' instance is required.
            Return MyBase.Channel.ValidateLicense(contractId)
        End Function
    End Class
End Namespace
