using System;
using System.Net;
using RadiologyResultSampleCodeCS.RadiologyResultsWebService;

namespace RadiologyResultSampleCodeCS
{
	class RadiologyResultSample
	{
		// username and password required to authenticate web service.
		private const string USERNAME = "<username>";
		private const string PASSWORD = "<password>";

		// point this to the production environment when you go live.
		private const string WEB_SERVICE_URL = "https://cert.results-service.example/radiology/result/service";

		// REPLACE WITH FACILITY SETTINGS - this is your customer key issued by Hub.
		private const string SENDING_APPLICATION = "<customer-key>";
		// REPLACE WITH FACILITY SETTINGS - this is your organization key issued by Hub.
		private const string SENDING_FACILITY = "<organization-key>";
		// REPLACE WITH FACILITY SETTINGS - this is your facility key issued by Hub.
		private const string RECEIVING_FACILITY = "<facility-key>";

		// hard code to insert static test data.
		private const string RADIOLOGY_RESULT_MESSAGE = "MSH|^~\\&|{0}|{1}||{2}|{3:yyyyMMddHHmm}||ORU^R01|{4}|P|2.3\r" +
			"PID|||123456789^^^F|123456789|TEST^WIFE||19560101|F|||||(555)555-0100||*ENGLISH^E|S||9918210003|123456789\r" +
			"OBR||{4}|{4}|30070^MR CHEST W/O CONTRAST^RAD||20100514095201|20100514095201|20100514095201||||||||OTH030^DOCTOR^A^^^^^UPIN||||||20100514095201|||F|||||||999999&Transcriptionist&The&A|999999&Transcriptionist&The&A||999999&<None>\r" +
			"OBX|1|FT|RAD|| ||||||F|||||999999\r" +
			"OBX|2|FT|RAD||The findings: Frontal view of the chest compared to earlier studies of||||||F|||||999999\r" +
			"OBX|3|FT|RAD||12/11/2003 and 12/31/2003.||||||F|||||999999\r" +
			"OBX|4|FT|RAD|| ||||||F|||||999999\r" +
			"OBX|5|FT|RAD||Again, the study was obtained and a poor degree of inspiration. There||||||F|||||999999\r" +
			"OBX|6|FT|RAD||is a mild prominence of the interstitial markings particularly at the||||||F|||||999999\r" +
			"OBX|7|FT|RAD||bases and these could easily represent atelectasis. The cardiac||||||F|||||999999\r" +
			"OBX|8|FT|RAD||silhouette is borderline normal. Hilar and mediastinal silhouettes are||||||F|||||999999\r" +
			"OBX|9|FT|RAD||normal for this degree of inspiration. There is no effusion or||||||F|||||999999\r" +
			"OBX|10|FT|RAD||pneumothorax.||||||F|||||999999\r" +
			"OBX|11|FT|RAD|| ||||||F|||||999999\r" +
			"OBX|12|FT|RAD||Impression:||||||F|||||999999\r" +
			"OBX|13|FT|RAD|| ||||||F|||||999999\r" +
			"OBX|14|FT|RAD||Poor inspiration with compression of pulmonary markings. No definite||||||F|||||999999\r" +
			"OBX|15|FT|RAD||acute process is identified||||||F|||||999999\r";

		public RadiologyResultSample()
		{
			RadiologyResultService objService = null;

			// If the proxy cannot be built, the stack trace is printed and the send is skipped.
			try
			{
				objService = new RadiologyResultService();
			}
			catch(Exception exc)
			{
				Console.Write(exc.StackTrace);
				objService = null;
			}

			if (objService != null)
			{
				// This stays null when the call ends in a SOAP fault, and then the failure branch
				// below reports it.
				RadiologyResultResponse objServiceReply = null;
				RadiologyResult objRadiologyResult = null;
				string strErrMsg;

				try
				{
					objService.Credentials = new NetworkCredential(USERNAME,
						PASSWORD);
					// The credentials go with the first request instead of waiting for a 401
					// challenge.
					objService.PreAuthenticate = true;

					// The proxy's default Url is kept only when this constant is empty.
					if (WEB_SERVICE_URL.Length > 0)
					{
						objService.Url = WEB_SERVICE_URL;
					}
					objRadiologyResult = getWebServiceRadiologyResult();

					// make call to web service
					objServiceReply = objService.submitRadiologyResult(objRadiologyResult);
				}
				catch(System.Web.Services.Protocols.SoapException SoapExc)
				{
					// Server faults carry their text in the SOAP detail element; a fault without one
					// has only its message. Bare newlines are widened to CRLF so the console prints
					// them as separate lines.
					strErrMsg = (SoapExc.Detail != null ? SoapExc.Detail.InnerText : SoapExc.Message).Replace("\n", "\r\n");
					System.Console.Write(strErrMsg);
				}

				// process reply
				if (objServiceReply != null)
				{
					Console.WriteLine("Status: <{0}>.", objServiceReply.status);
					Console.WriteLine("Message Control Id: <{0}>.", objServiceReply.messageControlId);
					Console.WriteLine("Response Message: <{0}>.", objServiceReply.responseMsg);

					// The service may leave validationErrors null when there is nothing to report.
					if (null != objServiceReply.validationErrors)
					{
						foreach (string strValidateReply in objServiceReply.validationErrors)
						{
							Console.WriteLine("Validation Error: <{0}>.", strValidateReply);
						}
					}
				}
				else
				{
					Console.WriteLine("Failed to properly call submitOrder WebService method.");
				}
			}
		}
		#region "Helper Methods"

		private RadiologyResult getWebServiceRadiologyResult()
		{
			// turn test message into a byte arrary for the web service
			RadiologyResult objRtrn = new RadiologyResult();
			string strMessage = buildRadiologyResultMessage(SENDING_APPLICATION,
				SENDING_FACILITY,
				RECEIVING_FACILITY);
			// ASCII turns any non-ASCII character into '?', so the keys and report text must stay
			// plain ASCII. Segments end in \r, which HL7 uses as its separator, so these must not
			// become \n.
			byte[] aryMessage = System.Text.Encoding.ASCII.GetBytes(strMessage);
			objRtrn.hl7RadiologyResult = aryMessage;

			return objRtrn;
		}
		// build radiology result message with static values
		private string buildRadiologyResultMessage(string SENDING_APPLICATION, string SENDING_FACILITY, string RECEIVING_FACILITY)
		{
			System.DateTime dtNow = System.DateTime.Now;

			// Placeholders 0-2 are the three facility keys, 3 is the send time formatted as
			// yyyyMMddHHmm, and 4 fills the control id and both order numbers. For example,
			// 2010-05-14 09:52 gives 201005140952, and Ticks gives a 64-bit count that changes on
			// every run.
			return String.Format(RADIOLOGY_RESULT_MESSAGE,
				SENDING_APPLICATION,
				SENDING_FACILITY,
				RECEIVING_FACILITY,
				dtNow,
				dtNow.Ticks);
		}
		#endregion
	}
}
