Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Xml.Serialization

Namespace ValidateLicenseSvc1
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://licensing.example", ConfigurationName:="ValidateLicenseSvc1.ValidateLicenseSvcSoap")>  _
    Public Interface ValidateLicenseSvcSoap
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://licensing.example/ValidateLicense", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateLicense(ByVal contractId As String) As System.Data.DataTable
        
        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="http://licensing.example/ValidateLicense", ReplyAction:="*")>  _
        Function ValidateLicenseAsync(ByVal contractId As String) As System.Threading.Tasks.Task(Of System.Data.DataTable)
    End Interface
    
End Namespace
