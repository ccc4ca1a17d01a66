' WCF client proxy for the license validation SOAP service. Each constructor passes its endpoint
' details to ClientBase, which builds the channel. Both operations send the contract id straight
' to that channel and return the service's DataTable.
Imports System.ServiceModel

Namespace ValidateLicenseSvc1

    <System.Diagnostics.DebuggerStepThrough(),
     System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")>
    Public Class ValidateLicenseSvcSoapClient
        Inherits System.ServiceModel.ClientBase(Of ZenneTec.ValidateLicenseSvc1.ValidateLicenseSvcSoap)
        Implements ZenneTec.ValidateLicenseSvc1.ValidateLicenseSvcSoap


        ''' <summary>
        ''' Needs the application configuration to hold an endpoint for this contract.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The given address overrides the one in the named endpoint configuration, and that
        ''' configuration's binding is kept.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' The endpoint is built wholly in code, with no configuration lookup.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Blocks until the service replies, and channel faults or timeouts surface as exceptions.
        ''' </summary>
        Public Function ValidateLicense(ByVal contractId As String) As System.Data.DataTable Implements ZenneTec.ValidateLicenseSvc1.ValidateLicenseSvcSoap.ValidateLicense
            Return MyBase.Channel.ValidateLicense(contractId)
        End Function

        ''' <summary>
        ''' Returns at once, and the Task completes with the table or the fault.
        ''' </summary>
        Public Function ValidateLicenseAsync(ByVal contractId As String) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements ZenneTec.ValidateLicenseSvc1.ValidateLicenseSvcSoap.ValidateLicenseAsync
            Return MyBase.Channel.ValidateLicenseAsync(contractId)
        End Function

    End Class

End Namespace
