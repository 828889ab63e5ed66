using System;
using System.Text;
using System.Net;
using System.IO;

namespace RetrieveResultsRestSampleCodeCS
{
    class RetrieveResultsRestSample
    {
        // Set the username and password
        private const string USERNAME = "<USERNAME>";
        private const string PASSWORD = "<PASSWORD>";

        // WARNING: Testing only !
        // The target service URLs are hard coded below for the sample, in real time applications you would use a proper Host name URL.

        // Set URL for getting results from provider
        private const string URL_GET_RESULTS = "https://results-hub.example/rest/results/v1/retrieval/getResults/";

        // Set URL to acknowledge successful preocessing of the message.
        private const string URL_ACK_RESULTS = "https://results-hub.example/rest/results/v1/retrieval/acknowledgeResults/";

        // Setting constants
        private const char CR = (char) 0x0D; // carriage return (CR or ^M)
        private const char LF = (char) 0x0A; // line Feed (LF or \n)

        private string NEWLINE = string.Format("{0}{1}", CR, LF);
        /// <summary>
        /// HL7 v2 separates segments with a lone CR, unlike the CR LF pair in NEWLINE.
        /// </summary>
        private string HL7_LINEBREAK = string.Format("{0}", CR);

        public void retrieveResultsViaRest()
        {
            HttpWebResponse response = null;
            Stream requestStream = null;

            HttpWebRequest request = getWebRequest(new Uri(URL_GET_RESULTS));

            // Set the methods needed for REST
            request.Method = "POST";

            // Set the HTTP content type
            request.ContentType = "application/json";

            // Set Username and Password
            request.Credentials = new NetworkCredential(USERNAME, PASSWORD);

            // Write the content, retrieveResults method to process
            String requestContent = "{\"resultServiceType\":\"hl7\",\"providerAccounts\":[{\"providerAccountName\":\"DYNAMIC_TEST\",\"providerName\":\"DYNAMIC_TEST\"}],\"requestParameters\":[{\"parameterName\":\"maxMessages\",\"parameterValue\":\"1\"}]}";

            Console.Write("\nRequest getResults :\n");
            Console.Write(requestContent);

            try
            {
                requestStream = request.GetRequestStream();
                // The body must be fully written and the stream closed before GetResponse is
                // called, or the request is not sent.
                requestStream.Write(Encoding.UTF8.GetBytes(requestContent), 0, requestContent.Length);
            }
            finally
            {
                if (requestStream != null)
                    requestStream.Close();
            }

            // Non-success HTTP status codes make GetResponse throw a WebException, so only
            // successful replies are printed.
            try
            {
                // Retrieve the response headers and body
                response = (HttpWebResponse)request.GetResponse();
                // ReadToEnd loads the whole reply into memory before anything is printed.
                String stringResponse = new StreamReader(response.GetResponseStream()).ReadToEnd();
                Console.Write("\n\nResponse getResults :\n");
                Console.Write(stringResponse);

            }
            finally
            {
                // Closing the response releases the connection even when reading the body throws.
                if (response != null)
                    response.Close();
            }
        }

        /// <summary>
        /// Create HttpWebRequest Object
        /// </summary>
        /// <param name="target">Target URI</param>
        /// <returns>HttpWebRequest Object with the needed headers</returns>
        private HttpWebRequest getWebRequest(Uri target)
        {
            HttpWebRequest request = null;
            try
            {
                // WebRequest.Create returns the HttpWebRequest subtype for http and https URIs,
                // which this cast relies on.
                request = (HttpWebRequest)WebRequest.Create(target);
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                // The process ends here, so callers never receive a null request. The exit code is
                // zero even on failure.
                Environment.Exit(0);
            }

            return request;
        }
    }
}
