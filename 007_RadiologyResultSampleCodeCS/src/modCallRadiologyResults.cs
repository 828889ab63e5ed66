/*
 * Submits one sample radiology result through the sample's constructor, then waits for Enter
 * before exiting.
 */
using System;

namespace RadiologyResultSampleCodeCS
{
	class modCallRadiologyResults
	{
		[STAThread]
		static void Main(string[] args)
		{
			new RadiologyResultSample();
			Console.WriteLine("Press enter to close this window.");
			// Blocks until Enter is pressed, keeping the printed reply visible.
			Console.Read();
		}
	}
}
