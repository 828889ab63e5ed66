namespace RadiologyResultSampleCodeCS.RadiologyResultsWebService {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.ComponentModel.Design;


    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="RadiologyResultServicePort", Namespace="http://privalix.com/radiology/result")]
    [System.Xml.Serialization.SoapIncludeAttribute(typeof(BaseHubServiceResponse))]
    [System.Xml.Serialization.SoapIncludeAttribute(typeof(ResponseProperty))]
    public partial class RadiologyResultService : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        public RadiologyResultService() {
            this.Url = "https://cert.results-service.example/radiology/result/service";
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace="http://privalix.com/radiology/result", ResponseNamespace="http://privalix.com/radiology/result")]
        [return: System.Xml.Serialization.SoapElementAttribute("result")]
        public RadiologyResultResponse submitRadiologyResult(RadiologyResult radiologyResult) {
            object[] results = this.Invoke("submitRadiologyResult", new object[] {
                        radiologyResult});
            return ((RadiologyResultResponse)(results[0]));
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class submitRadiologyResultCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal submitRadiologyResultCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public RadiologyResultResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((RadiologyResultResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")]
    public delegate void submitRadiologyResultCompletedEventHandler(object sender, submitRadiologyResultCompletedEventArgs e);
}
