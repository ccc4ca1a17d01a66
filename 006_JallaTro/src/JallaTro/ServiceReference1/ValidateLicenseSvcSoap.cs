namespace BMScommon.ServiceReference1 {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://licensing.example", ConfigurationName="ServiceReference1.ValidateLicenseSvcSoap")]
    public interface ValidateLicenseSvcSoap {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/ValidateLicense", ReplyAction="*")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        System.Data.DataTable ValidateLicense(string contractId);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://licensing.example/ValidateLicense", ReplyAction="*")]
        System.Threading.Tasks.Task<System.Data.DataTable> ValidateLicenseAsync(string contractId);
    }
}
