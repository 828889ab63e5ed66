/*
 * Runs the REST results sample under Mono and checks its printed request and reply: it asks for
 * hl7 results of DYNAMIC_TEST and gets exactly one message while more are waiting.
 */
using System;
using System.Text;
using System.Text.RegularExpressions;
using Xunit;

namespace CsTests
{
    [Collection("hub")]
    public class RetrieveResultsSampleTests
    {
        [Fact]
        public void SamplePrintsOneDynamicTestResultWithMoreWaiting()
        {
            var output = StandIn.RunMono("008_RetrieveResultsRestSampleCodeCS/src", "RetrieveResultsRestSampleCodeCS.exe");

            Assert.Contains("Request getResults :\n{\"resultServiceType\":\"hl7\",\"providerAccounts\":[{\"providerAccountName\":\"DYNAMIC_TEST\"", output);
            // Only the text from the reply's heading on is searched, so nothing printed with the
            // request can match.
            var reply = output.Substring(output.IndexOf("Response getResults :\n", StringComparison.Ordinal));
            Assert.Contains("\"isMore\":true,\"errorMessages\":[]", reply);
            var message = Regex.Matches(reply, "\"hl7Message\":\\{\"controlId\":\"(\\d+)\",\"message\":\"([^\"]+)\"");
            Assert.Single(message);
            var hl7 = Encoding.UTF8.GetString(Convert.FromBase64String(message[0].Groups[2].Value));
            Assert.StartsWith("MSH|^~\\&|LAB|TEST LAB|RESULTS|DYNAMIC_TEST|", hl7);
            // The decoded message's MSH-10 must equal the controlId printed beside it in the
            // reply.
            Assert.Contains("|ORU^R01|" + message[0].Groups[1].Value + "|", hl7);
        }
    }
}
