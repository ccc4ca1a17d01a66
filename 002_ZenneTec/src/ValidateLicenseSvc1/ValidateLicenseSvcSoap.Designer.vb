Option Strict On
Option Explicit On

Imports System.CodeDom.Compiler
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System

Namespace ValidateLicenseSvc1
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://vendor.example", ConfigurationName:="ValidateLicenseSvc1.ValidateLicenseSvcSoap")>  _
    Public Interface ValidateLicenseSvcSoap
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://vendor.example/ValidateLicense", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateLicense(ByVal contractId As String) As System.Data.DataTable
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://vendor.example/ValidateLicense", ReplyAction:="*")>  _
        Function ValidateLicenseAsync(ByVal contractId As String) As System.Threading.Tasks.Task(Of System.Data.DataTable)
    End Interface
    
End Namespace
