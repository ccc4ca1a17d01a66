namespace BMScommon.ServiceReference1 {
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class ValidateLicenseSvcSoapClient : System.ServiceModel.ClientBase<BMScommon.ServiceReference1.ValidateLicenseSvcSoap>, BMScommon.ServiceReference1.ValidateLicenseSvcSoap {
        
        public ValidateLicenseSvcSoapClient() {
        }
        
        public ValidateLicenseSvcSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public ValidateLicenseSvcSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ValidateLicenseSvcSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ValidateLicenseSvcSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public System.Data.DataTable ValidateLicense(string contractId) {
            return base.Channel.ValidateLicense(contractId);
        }
        
        public System.Threading.Tasks.Task<System.Data.DataTable> ValidateLicenseAsync(string contractId) {
            return base.Channel.ValidateLicenseAsync(contractId);
        }
    }
}
