// The hub's stand-in: results retrieval. One store (data/results.json: per provider account, its
// ORU^R01 messages) behind 004's SOAP document/literal service and JSON service (Bearer) and
// 008's JSON getResults (Basic). A result goes out as hl7 (its message), observation (message and
// a PDF of its OBX lines) or printable (the PDF alone, one per request); each type keeps its own
// acknowledgements, and an acknowledged result is not returned again for that type.
using System.Text;
using System.Text.Json;
using System.Xml.Linq;

namespace HubStandIn;

public static class LabResults
{
    /// <summary>A stored result: its account, result id, MSH-10 and message (segments on CR).</summary>
    record Result(string Account, string Id, string ControlId, string Text, Hl7 Message);

    /// <summary>A getResults request the stand-in handed out: whose, which type, what it returned.</summary>
    record Handed(string Owner, string Type, List<Result> Returned);

    /// <summary>What a request asks, read alike from SOAP and JSON.</summary>
    record Ask(string Type, List<string> Accounts, Dictionary<string, string> Params, string? RequestId,
        List<(string ControlId, byte[]? Message)> Acks);

    /// <summary>A reply, written as the retrieveResultsResponse of SOAP or JSON.</summary>
    record Reply(string? RequestId, bool IsMore, List<string> Errors, Account[] Accounts, string Type, List<Result> Results);

    static readonly List<Result> Store = Load();
    static readonly HashSet<(string Type, string Id)> Acked = new();
    static readonly Dictionary<string, Handed> Requests = new();
    static readonly string[] Types = { "hl7", "observation", "printable" };

    static List<Result> Load()
    {
        var data = JsonSerializer.Deserialize<Dictionary<string, string[][]>>(
            File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "data", "results.json")))!;
        return data.SelectMany(a => a.Value.Select((segments, i) =>
        {
            var text = string.Join("\r", segments) + "\r";
            var m = Hl7.Parse(text);
            return new Result(a.Key, $"{a.Key}-R{i + 1:D3}", m.ControlId, text, m);
        })).ToList();
    }

    public static void Map(WebApplication app)
    {
        app.MapPost("/hub-ws-resource-server/oauth2/results/retrieval/service", SoapService);
        app.MapPost("/hub-resource-server/oauth2/result/getProviderAccounts", async ctx =>
        {
            var client = Hub.Bearer(ctx);
            if (client != null) await WriteJson(ctx, new Reply(null, false, new(), client.Accounts, "", new()));
        });
        app.MapPost("/hub-resource-server/oauth2/result/getResults", ctx => JsonService(ctx, false, true));
        app.MapPost("/hub-resource-server/oauth2/result/acknowledgeResults", ctx => JsonService(ctx, true, true));
        app.MapPost("/rest/results/v1/retrieval/getResults/", ctx => JsonService(ctx, false, false));
    }

    /// <summary>The caller as owner name and accounts (Bearer client or Basic user), or null after a 401.</summary>
    static (string Owner, Account[] Accounts)? Caller(HttpContext ctx, bool bearer)
    {
        if (bearer) return Hub.Bearer(ctx) is Client c ? ("client " + c.ClientId, c.Accounts) : null;
        return Hub.Basic(ctx) is User u ? ("user " + u.Name, u.Accounts) : null;
    }

    /// <summary>getResults: the asked accounts' results not yet acknowledged for the type, at most
    /// maxMessages (printable: one), under a new request id.</summary>
    static Reply GetResults(string owner, Account[] mine, Ask ask)
    {
        var errors = new List<string>();
        if (!Types.Contains(ask.Type)) errors.Add($"resultServiceType '{ask.Type}' is not hl7, observation or printable");
        if (ask.Accounts.Count == 0) errors.Add("no provider accounts were asked for");
        foreach (var a in ask.Accounts.Where(a => mine.All(m => m.ProviderAccountName != a)))
            errors.Add($"provider account '{a}' is not an account of {owner}");
        int max = 100;
        if (ask.Params.TryGetValue("maxMessages", out var v) && (!int.TryParse(v, out max) || max < 1))
            errors.Add($"maxMessages '{v}' is not a positive number");
        if (ask.Type == "printable") max = 1;
        if (errors.Count > 0) return new Reply(null, false, errors, Array.Empty<Account>(), ask.Type, new());
        lock (Requests)
        {
            var waiting = Store.Where(r => ask.Accounts.Contains(r.Account) && !Acked.Contains((ask.Type, r.Id))).ToList();
            var returned = waiting.Take(max).ToList();
            var id = Guid.NewGuid().ToString("N");
            Requests[id] = new Handed(owner, ask.Type, returned);
            return new Reply(id, waiting.Count > returned.Count, errors, Array.Empty<Account>(), ask.Type, returned);
        }
    }

    /// <summary>acknowledgeResults: hl7 acks name results by control id, observation acks by result
    /// id, each with an ACK whose MSA-2 is the result's control id; printable names one by the
    /// messageControlId and providerAcctId parameters. Named results the request returned become
    /// acknowledged; the rest get errors.</summary>
    static Reply Acknowledge(string owner, Ask ask)
    {
        var errors = new List<string>();
        lock (Requests)
        {
            if (ask.RequestId == null || !Requests.TryGetValue(ask.RequestId, out var req) || req.Owner != owner)
                errors.Add($"requestId '{ask.RequestId}' is not a request of {owner}");
            else if (req.Type != ask.Type)
                errors.Add($"requestId '{ask.RequestId}' asked for {req.Type} results, not '{ask.Type}'");
            else if (ask.Type == "printable")
            {
                ask.Params.TryGetValue("messageControlId", out var ctl);
                ask.Params.TryGetValue("providerAcctId", out var acct);
                var r = req.Returned.FirstOrDefault(x => x.ControlId == ctl && x.Account == acct);
                if (r == null) errors.Add($"request {ask.RequestId} returned no document with messageControlId '{ctl}' and providerAcctId '{acct}'");
                else Acked.Add((ask.Type, r.Id));
            }
            else
            {
                if (ask.Acks.Count == 0) errors.Add("no ackMessages were sent");
                foreach (var (key, message) in ask.Acks)
                {
                    var r = req.Returned.FirstOrDefault(x => (ask.Type == "hl7" ? x.ControlId : x.Id) == key);
                    var ack = Hl7.Parse(message == null ? "" : Encoding.UTF8.GetString(message));
                    if (r == null)
                        errors.Add($"request {ask.RequestId} returned no result with {(ask.Type == "hl7" ? "control id" : "result id")} '{key}'");
                    else if (!ack.Type.StartsWith("ACK") || ack.Field("MSA", 2) != r.ControlId)
                        errors.Add($"the ack for '{key}' is not an ACK with MSA-2 {r.ControlId}");
                    else Acked.Add((ask.Type, r.Id));
                }
            }
        }
        return new Reply(ask.RequestId ?? "", false, errors, Array.Empty<Account>(), ask.Type, new());
    }

    /// <summary>004 JAX-WS: getProviderAccounts, getResults, acknowledgeResults.</summary>
    static async Task SoapService(HttpContext ctx)
    {
        var client = Hub.Bearer(ctx);
        if (client == null) return;
        var owner = "client " + client.ClientId;
        var doc = await Soap.ReadAsync(ctx.Request);
        var op = doc == null ? null : Soap.Operation(doc)?.Name.LocalName;
        if (op == "getProviderAccounts")
        {
            await Soap.WriteLiteral(ctx, doc!, "ProviderAccounts", Xml(new Reply(null, false, new(), client.Accounts, "", new())));
            return;
        }
        if (op != "getResults" && op != "acknowledgeResults")
        {
            await Soap.WriteFault(ctx, "Client", "Not a results retrieval request",
                "The service takes getProviderAccounts, getResults and acknowledgeResults.");
            return;
        }
        var ask = new Ask(Soap.Value(doc!, "resultServiceType") ?? "",
            doc!.Descendants().Where(e => e.Name.LocalName == "providerAccounts").Select(e => Child(e, "providerAccountName")).ToList(),
            doc.Descendants().Where(e => e.Name.LocalName == "requestParameters")
                .GroupBy(e => Child(e, "parameterName")).ToDictionary(g => g.Key, g => Child(g.First(), "parameterValue")),
            Soap.Value(doc, "requestId"),
            doc.Descendants().Where(e => e.Name.LocalName == "ackMessages")
                .Select(e => (Child(e, "controlId"), Base64(Child(e, "message")))).ToList());
        if (op == "acknowledgeResults")
        {
            await Soap.WriteLiteral(ctx, doc, "AckResult", Xml(Acknowledge(owner, ask)));
            return;
        }
        var reply = GetResults(owner, client.Accounts, ask);
        if (reply.Errors.Count > 0)
            await Soap.WriteFault(ctx, "Client", string.Join("; ", reply.Errors), "getResults refused");
        else
            await Soap.WriteLiteral(ctx, doc, "Results", Xml(reply));
    }

    /// <summary>004 JAX-RS getResults and acknowledgeResults (Bearer), 008 getResults (Basic): JSON.</summary>
    static async Task JsonService(HttpContext ctx, bool ack, bool bearer)
    {
        var caller = Caller(ctx, bearer);
        if (caller == null) return;
        var (owner, mine) = caller.Value;
        Ask ask;
        try
        {
            using var json = await JsonDocument.ParseAsync(ctx.Request.Body);
            var root = json.RootElement;
            IEnumerable<JsonElement> Array(string name) =>
                root.TryGetProperty(name, out var a) && a.ValueKind == JsonValueKind.Array ? a.EnumerateArray() : Enumerable.Empty<JsonElement>();
            string Text(JsonElement e, string name) => e.TryGetProperty(name, out var p) ? p.ToString() : "";
            ask = new Ask(Text(root, "resultServiceType"),
                Array("providerAccounts").Select(a => Text(a, "providerAccountName")).ToList(),
                Array("requestParameters").GroupBy(p => Text(p, "parameterName")).ToDictionary(g => g.Key, g => Text(g.First(), "parameterValue")),
                root.TryGetProperty("requestId", out var id) ? id.ToString() : null,
                Array("ackMessages").Select(a => (Text(a, "controlId"), Base64(Text(a, "message")))).ToList());
        }
        catch (Exception e) when (e is JsonException or InvalidOperationException)
        {
            ctx.Response.StatusCode = 400;
            await WriteJson(ctx, new Reply(null, false, new() { "the body is not a JSON request: " + e.Message }, Array.Empty<Account>(), "", new()));
            return;
        }
        await WriteJson(ctx, ack ? Acknowledge(owner, ask) : GetResults(owner, mine, ask));
    }

    static string Child(XElement e, string name) => e.Elements().FirstOrDefault(c => c.Name.LocalName == name)?.Value ?? "";

    static byte[]? Base64(string s)
    {
        try { return Convert.FromBase64String(s); }
        catch (FormatException) { return null; }
    }

    /// <summary>The result's PDF: its id, patient, test and one line per OBX.</summary>
    static byte[] PdfOf(Result r)
    {
        var m = r.Message;
        string F(string[] s, int i) => i < s.Length ? s[i] : "";
        var lines = new[]
        {
            $"Result {r.Id}   Account {r.Account}   Control id {r.ControlId}",
            $"Patient: {m.Field("PID", 5).Replace('^', ' ').Trim()}   Born: {m.Field("PID", 7)}",
            $"Test: {m.Field("OBR", 4).Split('^').Last()}   Collected: {m.Field("OBR", 7)}", "",
        }.Concat(m.All("OBX").Select(o =>
            $"{F(o, 3).Split('^').Last(),-28} {F(o, 5)} {F(o, 6)}   ref {F(o, 7)}   {(F(o, 8) is "" or "N" ? "" : "flag " + F(o, 8))}"));
        return Pdf.Render(string.Join("\n", lines));
    }

    /// <summary>The documents of a result for the reply's type (none for hl7).</summary>
    static IEnumerable<(string Id, string FileName, byte[] Data, Result Of)> Documents(Reply reply, Result r) =>
        reply.Type == "hl7" ? Enumerable.Empty<(string, string, byte[], Result)>()
            : new[] { ($"{r.Id}-D1", $"Result_{r.Id}", PdfOf(r), r) };

    /// <summary>The retrieveResultsResponse's members, unqualified, in the proxy's order.</summary>
    static object[] Xml(Reply reply) => new object[]
    {
        reply.Errors.Select(e => new XElement("errorMessages", e)),
        new XElement("isMore", reply.IsMore ? "true" : "false"),
        reply.Accounts.Select(a => new XElement("providerAccounts",
            new XElement("providerAccountName", a.ProviderAccountName), new XElement("providerName", a.ProviderName))),
        reply.RequestId == null ? null! : new XElement("requestId", reply.RequestId),
        reply.Results.Select(r => new XElement("results",
            reply.Type == "printable" ? null : new XElement("HL7Message",
                new XElement("controlId", r.ControlId), new XElement("message", Convert.ToBase64String(Encoding.UTF8.GetBytes(r.Text)))),
            Documents(reply, r).Select(d => new XElement("documents",
                new XElement("documentData", Convert.ToBase64String(d.Data)), new XElement("documentId", d.Id),
                new XElement("fileMimeType", "application/pdf"), new XElement("fileName", d.FileName),
                new XElement("resultInfo", new XElement("messageControlId", r.ControlId), new XElement("providerAcctId", r.Account)))),
            new XElement("resultId", r.Id))),
    };

    static Task WriteJson(HttpContext ctx, Reply reply) => ctx.Response.WriteAsJsonAsync(new
    {
        requestId = reply.RequestId,
        isMore = reply.IsMore,
        errorMessages = reply.Errors,
        providerAccounts = reply.Accounts.Select(a => new { providerAccountName = a.ProviderAccountName, providerName = a.ProviderName }),
        results = reply.Results.Select(r => new
        {
            resultId = r.Id,
            hl7Message = reply.Type == "printable" ? null : new { controlId = r.ControlId, message = Encoding.UTF8.GetBytes(r.Text) },
            documents = Documents(reply, r).Select(d => new
            {
                documentId = d.Id, fileName = d.FileName, fileMimeType = "application/pdf", documentData = d.Data,
                resultInfo = new { messageControlId = r.ControlId, providerAcctId = r.Account },
            }),
        }),
    });
}
