namespace RadiologyResultSampleCodeCS.RadiologyResultsWebService {
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.ComponentModel.Design;


    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")]
    public delegate void submitRadiologyResultCompletedEventHandler(object sender, submitRadiologyResultCompletedEventArgs e);
}
