namespace RadiologyResultSampleCodeCS.RadiologyResultsWebService {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.ComponentModel;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17929")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="java:com.privalix.serviceHub.radiology.webservice")]
    public partial class RadiologyResult {
        
        private byte[] hl7RadiologyResultField;

        /// <remarks/>
        [System.Xml.Serialization.SoapElementAttribute(DataType="base64Binary", IsNullable=true)]
        public byte[] hl7RadiologyResult {
            get {
                return this.hl7RadiologyResultField;
            }
            set {
                this.hl7RadiologyResultField = value;
            }
        }
    }
}
