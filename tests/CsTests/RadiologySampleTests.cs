using System.Text.RegularExpressions;
using Xunit;

namespace CsTests
{
    [Collection("hub")]
    public class RadiologySampleTests
    {
        [Fact]
        public void SampleSendsItsResultAndPrintsTheReply()
        {
            var output = StandIn.RunMono("007_RadiologyResultSampleCodeCS/src", "RadiologyResultSampleCodeCS.exe");

            Assert.Contains("Status: <success>.", output);
            var id = Regex.Match(output, @"Message Control Id: <(\d+)>\.").Groups[1].Value;
            Assert.NotEqual("", id);
            // The order checked is the control id itself, so the sample's message must carry the
            // same value in MSH-10 and OBR-3, and must have 15 OBX segments.
            Assert.Contains($"Response Message: <Radiology result {id} accepted for order {id}: 15 OBX segment(s);", output);
        }
    }
}
