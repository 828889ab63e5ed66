// The hub's stand-in: starts the web services the parts call.
// Arguments: --port N (http on 127.0.0.1, default 8080), --https-port N (https on 127.0.0.1 with
// the certificate stubs/setup makes in /usr/local/share/hub-stand-in; no https when not given).
using System.Net;
using System.Text.RegularExpressions;
using System.Security.Cryptography.X509Certificates;
using HubStandIn;

int port = 8080;
int? httpsPort = null;
for (int i = 0; i + 1 < args.Length; i += 2)
{
    if (args[i] == "--port") port = int.Parse(args[i + 1]);
    else if (args[i] == "--https-port") httpsPort = int.Parse(args[i + 1]);
}

var builder = WebApplication.CreateBuilder();
builder.Logging.SetMinimumLevel(LogLevel.Warning);
builder.WebHost.ConfigureKestrel(k =>
{
    k.Listen(IPAddress.Loopback, port);
    if (httpsPort is int hp) k.Listen(IPAddress.Loopback, hp, l => l.UseHttps(Certificate()));
});
var app = builder.Build();
// A hub takes repeated slashes in a path as one, as when a URL ending in / gets "/rest/..." appended.
app.Use((context, next) => { context.Request.Path = new PathString(Regex.Replace(context.Request.Path.Value ?? "", "/{2,}", "/")); return next(context); });
app.UseRouting();
app.MapGet("/", () => "hub stand-in is up");
Radiology.Map(app);
OAuth.Map(app);
Orders.Map(app);
Documents.Map(app);
Compendiums.Map(app);
Demographics.Map(app);
LabResults.Map(app);
app.Run();

// The certificate stubs/setup makes for this machine.
static X509Certificate2 Certificate() =>
    X509Certificate2.CreateFromPemFile("/usr/local/share/hub-stand-in/hub.crt", "/usr/local/share/hub-stand-in/hub.key");
