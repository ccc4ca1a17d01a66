' Gives typed access to a remote license-validation SOAP service. Every constructor only picks how
' ClientBase builds the channel: from a configured endpoint, or from a binding and address given
' in code. Each call passes contractId unchanged to that channel and returns the service's
' DataTable.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel

Namespace ValidateLicenseSvc1
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ValidateLicenseSvcSoapClient
        Inherits System.ServiceModel.ClientBase(Of WelvoVex.ValidateLicenseSvc1.ValidateLicenseSvcSoap)
        Implements WelvoVex.ValidateLicenseSvc1.ValidateLicenseSvcSoap
        
        ''' <summary>
        ''' Uses the endpoint configured for this contract, which requires configuration to define
        ''' exactly one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The configured binding is kept, but the given address replaces the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, since binding and address both come from the caller.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocks until the service replies; faults and communication errors propagate to the
        ''' caller.
        ''' </summary>
        Public Function ValidateLicense(ByVal contractId As String) As System.Data.DataTable Implements WelvoVex.ValidateLicenseSvc1.ValidateLicenseSvcSoap.ValidateLicense
            Return MyBase.Channel.ValidateLicense(contractId)
        End Function
        
        ''' <summary>
        ''' The returned task completes when the reply arrives, so the caller's thread is not held
        ''' meanwhile.
        ''' </summary>
        Public Function ValidateLicenseAsync(ByVal contractId As String) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements WelvoVex.ValidateLicenseSvc1.ValidateLicenseSvcSoap.ValidateLicenseAsync
            Return MyBase.Channel.ValidateLicenseAsync(contractId)
        End Function
    End Class
End Namespace
