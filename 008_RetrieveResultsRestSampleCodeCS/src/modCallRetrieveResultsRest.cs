/*
 * Console entry point that builds one RetrieveResultsRestSample, runs its getResults POST request,
 * which prints the request and response, then waits for input before exiting.
 */
using System;

namespace RetrieveResultsRestSampleCodeCS
{

    class modCallRetrieveResultsRest
    {

        /// <summary>
        ///  The main entry point for the method call retrieveResultsViaRest.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            RetrieveResultsRestSample tPostResults = new RetrieveResultsRestSample();

            Console.WriteLine("Calling retrieveResultsViaRest...");

            tPostResults.retrieveResultsViaRest();

            Console.WriteLine("Press enter to close this window.");
            // Blocks until input arrives, so the console window stays open with the printed
            // response.
            Console.Read();
        }
    }
}
