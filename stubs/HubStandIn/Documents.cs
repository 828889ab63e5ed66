// The hub's stand-in: document routing (SOAP rpc/encoded getProviderAccounts and routeDocument)
// and simple transcription upload (form POST), Basic auth, called by 003.
using System.Collections.Concurrent;
using System.Xml;
using System.Xml.Linq;

namespace HubStandIn;

public static class Documents
{
    /// <summary>Routed clinical documents by transaction uid: who sent them and the document.</summary>
    static readonly ConcurrentDictionary<string, (string User, XDocument Document)> Routed = new();

    /// <summary>Received transcriptions; an id is its place in the list, from 1.</summary>
    static readonly List<(string User, XDocument Document)> Transcriptions = new();

    public static void Map(WebApplication app)
    {
        app.MapPost("/document/routing/service", Service);
        app.MapPost("/document/routing/simple/simple", Simple);
    }

    static async Task Service(HttpContext ctx)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return;
        var request = await Soap.ReadAsync(ctx.Request);
        var operation = request == null ? null : Soap.Operation(request);
        var op = operation?.Name.LocalName;
        if (op == "getProviderAccounts")
        {
            var accounts = user.Accounts.Select(a => new XElement("item",
                Soap.Str("accountId", a.ProviderAccountName), Soap.Str("accountName", a.ProviderName),
                Soap.Str("description", null), Soap.Str("descriptiveName", null), Soap.Str("internalId", null),
                new XElement("provider", Soap.Str("description", null), Soap.Str("name", a.ProviderName)))).ToList();
            await Soap.WriteRpc(ctx, request!, new XElement("result",
                new XAttribute(XNamespace.Xmlns + "t", TypeNamespace(operation!.Name.Namespace)),
                new XAttribute(Soap.Xsi + "type", "soapenc:Array"),
                new XAttribute(Soap.Enc + "arrayType", $"t:ProviderAccount[{accounts.Count}]"), accounts));
            return;
        }
        var param = op == "routeDocument" ? Soap.Find(request!, "documentRoutingRequest") : null;
        if (param == null)
        {
            await Soap.WriteFault(ctx, "Client", "Not a document routing request",
                "The service takes getProviderAccounts, or routeDocument with a documentRoutingRequest parameter.");
            return;
        }

        string? reason = null, account = null;
        XDocument? document = null;
        try
        {
            var bytes = Convert.FromBase64String(Soap.Value(request!, "binaryRequest") ?? "");
            document = XDocument.Load(new MemoryStream(bytes));
            account = document.Descendants().FirstOrDefault(e => e.Name.LocalName == "accountNumber"
                && e.Parent?.Name.LocalName == "org" && e.Parent.Parent?.Name.LocalName == "docHeader")?.Value.Trim();
            if (account == null) reason = "docHeader/org/accountNumber is missing";
            else if (user.Accounts.All(a => a.ProviderAccountName != account))
                reason = $"account '{account}' is not a provider account of user {user.Name}";
        }
        catch (FormatException) { reason = "binaryRequest is not base64"; }
        catch (XmlException e) { reason = "the clinical document is not well-formed XML: " + e.Message; }

        string? uid = null;
        string code, text, status;
        if (reason == null)
        {
            uid = Guid.NewGuid().ToString();
            Routed[uid] = (user.Name, document!);
            var file = document!.Descendants().FirstOrDefault(e => e.Name.LocalName == "fileName")?.Value;
            code = "0";
            status = "success";
            text = $"Document {Local(document, "documentId") ?? "(no id)"} for account {account} routed" +
                (file == null ? "" : $" with file {file}") + $"; document {Routed.Count} received by the hub";
        }
        else
        {
            code = "1";
            status = "failure";
            text = "Document refused: " + reason;
        }
        await Soap.WriteRpc(ctx, request!, Soap.Struct("result", Soap.TypeNamespace(param), "DocumentRoutingResponse",
            Soap.Str("responseCode", code), Soap.Str("responseMsg", text), Soap.Str("responseProperties", null),
            Soap.Str("status", status), Soap.Str("transactionUid", uid),
            Soap.StrArray("validationErrors", reason == null ? Array.Empty<string>() : new[] { reason })));
    }

    /// <summary>The namespace of the service's types, as its Java package names them: for
    /// http://hubservices.a.b/x/y it is java:b.a.serviceHub.x.y.webservice.</summary>
    static string TypeNamespace(XNamespace service)
    {
        var uri = new Uri(service.NamespaceName);
        return "java:" + string.Join(".", uri.Host.Split('.').Skip(1).Reverse()) + ".serviceHub." +
            uri.AbsolutePath.Trim('/').Replace('/', '.') + ".webservice";
    }

    static string? Local(XDocument doc, string name) =>
        doc.Descendants().FirstOrDefault(e => e.Name.LocalName == name)?.Value;

    static async Task Simple(HttpContext ctx)
    {
        var user = Hub.Basic(ctx);
        if (user == null) return;
        ctx.Response.ContentType = "text/plain; charset=utf-8";
        string text = ctx.Request.HasFormContentType ? (await ctx.Request.ReadFormAsync())["document"].ToString() : "";
        try
        {
            var document = XDocument.Parse(text);
            int id;
            lock (Transcriptions)
            {
                Transcriptions.Add((user.Name, document));
                id = Transcriptions.Count;
            }
            await ctx.Response.WriteAsync($"Transcription {id} received from {user.Name}: " +
                $"<{document.Root!.Name.LocalName}> with {document.Root.Descendants().Count()} element(s)\n");
        }
        catch (XmlException e)
        {
            ctx.Response.StatusCode = 400;
            await ctx.Response.WriteAsync(text == "" ? "Transcription refused: the form field 'document' is empty or missing\n"
                : "Transcription refused: not well-formed XML: " + e.Message + "\n");
        }
    }
}
