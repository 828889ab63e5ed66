using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Xunit;

namespace CsTests
{
    /// <summary>The hub's stand-in, started once for the "hub" collection: http on a free port,
    /// https on 443 for the samples' constant URLs (stubs/setup must have run).</summary>
    public sealed class StandIn : IDisposable
    {
        public static readonly string Root = FindRoot();
        readonly Process process;
        public int Port { get; }

        public StandIn()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            Port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            // With several builds under bin, the most recently written DLL is started. First
            // throws when there is none.
            var dll = Directory.GetFiles(Path.Combine(Root, "stubs", "HubStandIn", "bin"), "HubStandIn.dll", SearchOption.AllDirectories)
                .OrderByDescending(File.GetLastWriteTimeUtc).First();
            process = Process.Start(new ProcessStartInfo("dotnet", $"\"{dll}\" --port {Port} --https-port 443") { UseShellExecute = false });
            // Retries every 300 ms. The filter stops catching after 100 retries (about 30 s) or
            // once the process has exited, so a failed start throws out of the fixture instead of
            // waiting forever.
            for (int i = 0; ; i++)
            {
                try { using (WebRequest.Create($"http://127.0.0.1:{Port}/").GetResponse()) return; }
                catch (WebException) when (i < 100 && !process.HasExited) { Thread.Sleep(300); }
            }
        }

        /// <summary>Runs a part's exe (built in the tests' configuration) with Mono and no standard
        /// input; returns what it printed.</summary>
        public static string RunMono(string projectDir, string exe)
        {
            // The last folder of the tests' output path names the configuration, e.g.
            // ".../bin/Debug/" gives "Debug".
            var config = Path.GetFileName(AppDomain.CurrentDomain.BaseDirectory.TrimEnd('/'));
            var info = new ProcessStartInfo("mono", $"\"{Path.Combine(Root, projectDir, "bin", config, exe)}\"")
            { UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true };
            using (var p = Process.Start(info))
            {
                // Closing standard input at once makes any console read in the sample get end of
                // input instead of waiting.
                p.StandardInput.Close();
                // All output is read before WaitForExit, so the child cannot stall on a full pipe.
                var output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return output;
            }
        }

        public void Dispose()
        {
            process.Kill();
            process.WaitForExit();
        }

        static string FindRoot()
        {
            var dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            while (!Directory.Exists(Path.Combine(dir.FullName, "stubs"))) dir = dir.Parent;
            return dir.FullName;
        }
    }

    /// <summary>
    /// Every class marked [Collection("hub")] shares this one StandIn, built before their first
    /// test and disposed after their last.
    /// </summary>
    [CollectionDefinition("hub")]
    public class HubCollection : ICollectionFixture<StandIn> { }
}
