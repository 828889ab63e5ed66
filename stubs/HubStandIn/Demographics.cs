// The hub's stand-in: patient demographics (JSON {"adtMessage": base64 HL7}, Bearer), called by
// 011: one ADT message in real time, or a batch of them split at each MSH.
using System.Collections.Concurrent;
using System.Text;
using System.Text.Json;

namespace HubStandIn;

public static class Demographics
{
    const string Base = "/hub-resource-server/oauth2/demographics/";

    /// <summary>Accepted ADT messages: the client that sent them and the message.</summary>
    static readonly ConcurrentQueue<(string Client, Hl7 Message)> Accepted = new();

    public static void Map(WebApplication app)
    {
        app.MapPost(Base + "submitRealTimeADTMessage", RealTime);
        app.MapPost(Base + "submitBatchADTMessage", Batch);
    }

    /// <summary>The client of the Bearer token and the decoded adtMessage text; null (after
    /// answering 401 or 400 with the reason) when either is missing or wrong.</summary>
    static async Task<(Client, string)?> Read(HttpContext ctx)
    {
        var client = Hub.Bearer(ctx);
        if (client == null)
        {
            var token = ctx.Request.Headers.Authorization.ToString().Replace("Bearer", "").Trim();
            await ctx.Response.WriteAsJsonAsync(new { status = "failure",
                responseMsg = token == "" ? "No bearer token was sent" : "The bearer token is unknown" });
            return null;
        }
        string? error;
        try
        {
            using var json = await JsonDocument.ParseAsync(ctx.Request.Body);
            if (json.RootElement.ValueKind == JsonValueKind.Object
                && json.RootElement.TryGetProperty("adtMessage", out var adt) && adt.ValueKind == JsonValueKind.String)
                return (client, Encoding.UTF8.GetString(Convert.FromBase64String(adt.GetString()!)));
            error = "The body has no adtMessage string";
        }
        catch (JsonException) { error = "The body is not JSON"; }
        catch (FormatException) { error = "adtMessage is not base64"; }
        ctx.Response.StatusCode = 400;
        await ctx.Response.WriteAsJsonAsync(new { status = "failure", responseMsg = error });
        return null;
    }

    /// <summary>The reasons one ADT message is refused (none when it is accepted).</summary>
    static List<string> Check(Hl7 m)
    {
        if (m.Segments.Count == 0) return new() { "the message is empty" };
        var errors = new List<string>();
        if (m.Segments[0][0] != "MSH") errors.Add("the message does not start with MSH");
        if (!m.Type.StartsWith("ADT")) errors.Add($"MSH-9 message type is '{m.Type}', not ADT");
        if (!m.All("PID").Any()) errors.Add("segment PID is missing");
        return errors;
    }

    /// <summary>Stores an accepted message; the text telling of it.</summary>
    static string Accept(Client client, Hl7 m)
    {
        Accepted.Enqueue((client.ClientId, m));
        int n = Accepted.Count(a => a.Client == client.ClientId);
        return $"{m.Type} message {m.ControlId} accepted for patient {m.Field("PID", 5)} ({m.Field("PID", 3)}); " +
               $"ADT message {n} received from {client.ClientId}";
    }

    static async Task RealTime(HttpContext ctx)
    {
        var read = await Read(ctx);
        if (read == null) return;
        var (client, text) = read.Value;
        var m = Hl7.Parse(text);
        var errors = Check(m);
        int messages = m.All("MSH").Count();
        if (messages > 1) errors.Add($"real time takes one message, this text holds {messages}: send it in batch mode");
        await ctx.Response.WriteAsJsonAsync(new
        {
            status = errors.Count == 0 ? "success" : "failure",
            messageControlId = m.ControlId,
            responseMsg = errors.Count == 0 ? Accept(client, m) : $"ADT message refused: {string.Join("; ", errors)}",
        });
    }

    static async Task Batch(HttpContext ctx)
    {
        var read = await Read(ctx);
        if (read == null) return;
        var (client, text) = read.Value;
        // Each message runs from one MSH to the next; batch header and trailer segments are left out.
        var messages = new List<List<string[]>>();
        foreach (var seg in Hl7.Parse(text).Segments.Where(s => s[0] is not ("FHS" or "BHS" or "BTS" or "FTS")))
        {
            if (seg[0] == "MSH" || messages.Count == 0) messages.Add(new());
            messages[^1].Add(seg);
        }
        var accepted = new List<string>();
        var errors = new List<string>();
        for (int i = 0; i < messages.Count; i++)
        {
            var m = Hl7.Parse(string.Join("\r", messages[i].Select(s => string.Join("|", s))));
            var refused = Check(m);
            if (refused.Count == 0)
            {
                Accept(client, m);
                accepted.Add(m.ControlId);
            }
            else errors.Add($"message {i + 1} ({(m.ControlId == "" ? "no control id" : m.ControlId)}): {string.Join("; ", refused)}");
        }
        if (messages.Count == 0) errors.Add("the batch holds no message");
        await ctx.Response.WriteAsJsonAsync(new
        {
            status = errors.Count == 0 ? "success" : accepted.Count > 0 ? "partial" : "failure",
            messagesReceived = messages.Count,
            messagesAccepted = accepted.Count,
            acceptedControlIds = accepted,
            errors,
            responseMsg = $"{accepted.Count} of {messages.Count} ADT message(s) accepted from {client.ClientId}",
        });
    }
}
