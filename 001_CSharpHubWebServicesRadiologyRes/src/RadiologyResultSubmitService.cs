/*
 * Declares SOAP-encoded data classes for submitting a radiology result and receiving the reply.
 * RadiologyResult carries the HL7 message as raw bytes. RadiologyResultResponse adds a message
 * control id and validation errors to the shared response fields of BaseHubServiceResponse.
 */
using System;

namespace CSharpHubWebServices.RadiologyResultSubmitService
{
    [Serializable]
    [System.Xml.Serialization.SoapType(Namespace = "java:com.privalix.serviceHub.radiology.webservice")]
    public class RadiologyResult
    {
        /// <summary>
        /// The byte array is written as base64 text in the SOAP body, and a null value is emitted
        /// as an explicit nil element.
        /// </summary>
        [System.Xml.Serialization.SoapElement(IsNullable = true, DataType = "base64Binary")]
        public byte[] hl7RadiologyResult { get; set; }
    }

    [Serializable]
    [System.Xml.Serialization.SoapType(Namespace = "java:com.privalix.serviceHub.framework.webservices")]
    public class ResponseProperty
    {
        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string propertyName { get; set; }

        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string propertyValue { get; set; }
    }

    [Serializable]
    [System.Xml.Serialization.SoapType(Namespace = "java:com.privalix.serviceHub.framework.webservices")]
    [System.Xml.Serialization.SoapInclude(typeof(RadiologyResultResponse))]
    public class BaseHubServiceResponse
    {
        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string responseCode { get; set; }
        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string responseMsg { get; set; }
        /// <summary>
        /// Extra name/value pairs beyond the code and message.
        /// </summary>
        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public ResponseProperty[] responseProperties { get; set; }

        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string status { get; set; }
    }

    [Serializable]
    [System.Xml.Serialization.SoapType(Namespace = "java:com.privalix.serviceHub.radiology.webservice")]
    public class RadiologyResultResponse : BaseHubServiceResponse
    {
        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string messageControlId { get; set; }

        [System.Xml.Serialization.SoapElement(IsNullable = true)]
        public string[] validationErrors { get; set; }
    }
}
